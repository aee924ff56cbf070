' A Windows Forms dialog for quickly adding a supplier from just a name, a code and, when the
' general ledger link is switched on, a GL account; every other supplier field gets a default.
' Saving runs from a button or Ctrl+S: Save calls IsValidate, which checks the inputs, calls
' FillModel to build mobjModel and asks SupplierDAL to check it; SupplierDAL.Add then stores that
' same model. After a successful add the form resets its fields and sets DialogResult to OK. Most
' IGeneral members are empty here, since the form only adds records.
Imports Utility
Imports Utility.ModGlobalFunctions
Imports Utility.modArabicEnglish
Imports Utility.Utility.CustomMesseges
Imports Utility.Utility.DataBaseOperations
Imports Utility.ModUtilityFunctions
Imports Utility.Utility

Public Class frmAddSupplier
    Implements Utility.IGeneral

#Region "Implemets Igeneral"


    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Built by FillModel during validation and then passed to SupplierDAL.Add by Save; the button
    ''' handler sets it to Nothing after each click.
    ''' </summary>
    Private mobjModel As Model.Supplier
    ''' <summary>
    ''' Always 0 in this form (ReSetControls sets it) and copied into SupplierID, so the model
    ''' always describes a new supplier.
    ''' </summary>
    Private intPkId As Integer

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords

    End Sub
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
        Try
            ' The integrated_with_gl setting is stored encrypted, so it is decrypted and then
            ' passed to CBool; any failure is rethrown and reaches the Load handler's message box.
            If CBool(Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f")) Then
                Me.pnlGLAccount.Visible = True
            Else
                Me.pnlGLAccount.Visible = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        'can not implement for this form
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try
            intPkId = 0
            Me.txtName.Text = String.Empty
            Me.txtName.Tag = Nothing
            Me.txtCode.Text = String.Empty
            ' The account code and ID are cleared only when the panel is enabled; visibility is
            ' set again by the call that follows.
            If Me.pnlGLAccount.Enabled Then
                Me.txtGLAccount.txtACCode.Text = String.Empty
                Me.txtGLAccount.GLAccountID = 0
            End If
            Me.txtName.Focus()
            ' Re-reading the configuration on each reset keeps the GL panel's visibility in line
            ' with the current setting.
            SetConfigurationBaseSetting()

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity

    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            If Mode = EnumDataMode.Add Or Mode = EnumDataMode.Edit Then
                If Me.txtName.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    Me.txtName.Focus()
                    Return False
                End If
                'code based setting start
                If Me.txtCode.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    Me.txtCode.Focus()
                    Return False
                End If
                ' The GL account is required only when its panel is shown and the control's Tag
                ' holds "IsRequired"; otherwise a blank account passes.
                If Me.pnlGLAccount.Visible And Me.txtGLAccount.Tag = "IsRequired" Then
                    If Me.txtGLAccount.txtACCode.Text.Trim = String.Empty Then
                        ShowValidationMessage(GetMessageString("gstrValueRequired"))
                        Me.txtGLAccount.txtACCode.Focus()
                        Return False
                    End If
                End If
                'end
            End If
            ' Validation also builds the model, so Save can rely on mobjModel being current once
            ' this returns True.
            FillModel()
            Dim objDAL As New DAL.SupplierDAL
            ' The return value of this check is not used; IsValidate returns True whenever
            ' FillModel and this call finish without throwing.
            objDAL.IsValidateForSave(mobjModel)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
        Try
            mobjModel = New Model.Supplier
            With mobjModel
                .SupplierID = intPkId
                .SupplierName = Me.txtName.Text.Trim
                .SupplierCode = Me.txtCode.Text.Trim
                ' The dialog collects none of these fields, so they are set to empty strings, a
                ' zero balance and a city with an empty name.
                .ContactPerson = String.Empty
                .Address = String.Empty
                .SupplierCity = New Model.City
                .SupplierCity.CityName = String.Empty
                .OpeningBalance = 0
                ' The opening date is the day before the server date, at 23:59:00; for example, a
                ' server time of 15 March 10:30 gives 14 March 23:59:00.
                .OpeningDate = New DateTime(DAL.CBOCollectionDAL.GetServerDateTime.AddDays(-1).Year, DAL.CBOCollectionDAL.GetServerDateTime.AddDays(-1).Month, DAL.CBOCollectionDAL.GetServerDateTime.AddDays(-1).Day, 23, 59, 0)
                .Phone1 = String.Empty
                .Phone2 = String.Empty
                .Mobile = String.Empty
                .EMail = String.Empty
                .Fax = String.Empty
                .SupplierNTN = String.Empty
                .Comments = String.Empty
                .SupplierGLAccount = New Model.GLAccount
                .SupplierGLAccount.ID = Me.txtGLAccount.GLAccountID
                .SupplierGLAccount.Code = Me.txtGLAccount.txtACCode.Text.Trim
                ' The activity log records the current shop and user, the form's title as the
                ' screen name and the fixed group "Definition".
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Definition"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save
        Try
            ' Validation always uses Add mode, so the name and code checks always run. Save
            ' returns False if the user declines or Add returns False.
            If IsValidate(EnumDataMode.Add) Then
                Dim ResponseResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    ResponseResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If ResponseResult = System.Windows.Forms.DialogResult.Yes Then
                    If New DAL.SupplierDAL().Add(mobjModel) Then
                        ReSetControls()
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Save = True
                    End If

                End If
            End If
        Catch ex As Exception
            ' Duplicate names and codes are recognised by matching the exception text against the
            ' localized messages. They are shown here with focus on the field at fault, while any
            ' other error is rethrown for the caller to show.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                Me.txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                Me.txtCode.Focus()
            Else
                Me.txtName.Focus()
                Throw ex
            End If


        End Try
    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

#End Region

    Private Sub frmCalendarSeason_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' KeyPreview lets the form's KeyDown handler see Ctrl+S and Ctrl+X before the focused
            ' control does.
            Me.KeyPreview = True

            SetConfigurationBaseSetting()
            ' Permissions are read under the supplier definition form's name, so this dialog
            ' follows that screen's rights; if the list has no "btnSave" entry, the save button is
            ' disabled, and this also blocks Ctrl+S.
            Dim objControlList As System.Collections.Specialized.NameValueCollection = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefSupplier.Name)
            If objControlList("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
            ' Any failure while setting the icon is ignored, so the form still loads.
            Try
                SetZenbevelIcon(Me)
            Catch ex As Exception
                'No icon required
            End Try
            SetButtonImages()
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmCalendarSeason_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Save and Exit buttons share this handler, which tells them apart by the sender's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnSave.Click
        Try
            Dim clickedButton As Button = DirectCast(sender, Button)
            If clickedButton.Name = btnSave.Name Then
                Save()
            ElseIf clickedButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Clearing the model after every click means a later save cannot reuse a stale model;
            ' FillModel rebuilds it on the next validation.
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+S moves focus to the save button before saving; this fires txtName's Validating
            ' event if the name box had focus, so the code default is filled in first.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    btnSave.Focus()
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        ' When the code box is empty, it takes the trimmed name as the user leaves the name box; a
        ' code that has already been typed is never overwritten.
        If Me.txtCode.Text.Trim.Length = 0 Then
            Me.txtCode.Text = Me.txtName.Text.Trim
        End If
    End Sub
End Class
