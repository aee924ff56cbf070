' Renumbers products: the user picks an old product code, or an old range, and types the new code,
' and Save passes a Model.ChangeProductNo to DAL.ChangePorductNoDal for validation and then for
' update. The focus handlers set input masks and zero-pad codes according to the
' "variable_length_code" configuration value and the line item's "With Size color" flag, which is
' kept in blnAssortmentEnabled between handlers. Save depends on IsValidate having run first,
' because IsValidate calls FillModel to build mobjModel and Save then sends that same object to
' the DAL. Load must fetch mobjControlList before ReSetControls, because ReSetControls calls
' ApplySecurity, which reads it.
Imports Utility

Public Class frmChangeProductNo
    Implements IGeneral


    ''' <summary>
    ''' Security entries for this form, loaded in Load; ApplySecurity enables Save only when it
    ''' holds a "btnSave" key.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Built again on each FillModel call; Save reads it straight after IsValidate has filled it.
    ''' </summary>
    Private mobjModel As Model.ChangeProductNo
    Private intProductCodeLength As Integer
    Private intProductDataType As Integer
    ''' <summary>
    ''' Set from the line item's "With Size color" column in the GotFocus and LostFocus handlers.
    ''' When no row is found it keeps its last value, so it can carry over from a product entered
    ''' earlier.
    ''' </summary>
    Private blnAssortmentEnabled As Boolean = False

    ''' <summary>
    ''' Used in single-product mode, where only the From codes are entered.
    ''' </summary>
    Public Sub HidToSection()
        lblOldProductTo.Visible = False
        txtOldProductTo.Visible = False
        lblNewProductTo.Visible = False
        txtNewProductTo.Visible = False

    End Sub

    Public Sub ShowToSection()
        lblOldProductTo.Visible = True
        txtOldProductTo.Visible = True
        lblNewProductTo.Visible = True
        txtNewProductTo.Visible = True
    End Sub

    ''' <summary>
    ''' Single mode hides the To fields; any other option shows them again for a range.
    ''' </summary>
    Private Sub optSelectedProducts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelectedProducts.CheckedChanged
        If optSelectedProducts.Checked = True Then
            HidToSection()
        Else
            ShowToSection()
        End If
    End Sub

    ''' <summary>
    ''' Clears the new code whenever the old-code control raises GetProduct, so a new code typed for
    ''' an earlier product is not kept.
    ''' </summary>
    Private Sub txtOldProductFrom_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles txtOldProductFrom.GetProduct
        txtNewProductFrom.Text = String.Empty
    End Sub

    Private Sub txtOldProductFrom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOldProductFrom.Leave
        Dim strRefCode As String

        strRefCode = txtOldProductFrom.Text
        ' Copies the old From code into old To. In single mode the To field is hidden, so this
        ' gives FillModel the same value for both ends.
        txtOldProductTo.Text = txtOldProductFrom.txtProductCode.Text

    End Sub

    ''' <summary>
    ''' Picks the masks for both new-code fields once an old code has been typed and its control
    ''' reports a line item ID above zero. Otherwise the masks set in Load stay.
    ''' </summary>
    Private Sub txtNewProductFrom_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewProductFrom.GotFocus
        Dim objDataView As DataView

        If txtOldProductFrom.txtProductCode.TextLength > 0 Then
            If txtOldProductFrom.LineItemID > 0 Then

                ' Filters the cached line-item table from the global hash table down to the row
                ' for the old product's line item.
                objDataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Filter_LineItems.ToString), DataTable), "[Line Item ID] = " & txtOldProductFrom.LineItemID, "")

                If objDataView.Count > 0 Then
                    ' Converts the column's text to Boolean, so the text must read as True or
                    ' False.
                    blnAssortmentEnabled = CType(objDataView.ToTable.Rows(0)("With Size color").ToString, Boolean)
                End If

                Dim blnCodeLength As Boolean = CType(GetSystemConfigurationValue("variable_length_code"), Boolean)

                ' Only the case where variable-length codes and size/colour assortment are both on
                ' gets GetProductCodeMask(True). Every other case gets the False mask.
                If blnCodeLength Then
                    If blnAssortmentEnabled Then
                        Me.txtNewProductFrom.Mask = GetProductCodeMask(True)
                        Me.txtNewProductTo.Mask = GetProductCodeMask(True)
                    Else
                        Me.txtNewProductFrom.Mask = GetProductCodeMask(False)
                        Me.txtNewProductTo.Mask = GetProductCodeMask(False)
                    End If
                Else
                    Me.txtNewProductFrom.Mask = GetProductCodeMask(False)
                    Me.txtNewProductTo.Mask = GetProductCodeMask(False)
                End If

                ' Falls back to an upper-casing mask of fifteen alphanumeric positions when no
                ' mask was configured.
                If txtNewProductFrom.Mask = "" Then
                    Me.txtNewProductFrom.Mask = ">AAAAAAAAAAAAAAA"
                End If

                If txtNewProductTo.Mask = "" Then
                    Me.txtNewProductTo.Mask = ">AAAAAAAAAAAAAAA"
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the assortment flag, zero-pads the new code, copies it to new To, and in range mode
    ''' shifts new To by the width of the old range. Any exception is swallowed, so a failure leaves
    ''' the fields as far as they got.
    ''' </summary>
    Private Sub txtNewProductFrom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewProductFrom.LostFocus
        Try

            Dim strRefCode As String

            Dim objDataView As DataView


            strRefCode = txtNewProductFrom.Text

            objDataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Filter_LineItems.ToString), DataTable), "[Line Item ID] = " & txtOldProductFrom.LineItemID, "")
            ' When the line item has no row or a null flag, the previous value is kept.
            If objDataView.Count > 0 AndAlso Not IsDBNull(objDataView.ToTable().Rows(0)("With Size color")) Then
                blnAssortmentEnabled = objDataView.ToTable().Rows(0)("With Size color")
            End If

            If blnAssortmentEnabled = True Then
                ' The minus one leaves out one mask character, such as the leading ">" in the
                ' fallback mask. With a mask of ">AAAAAA", "42" becomes "000042".
                txtNewProductFrom.Text = strRefCode.PadLeft(txtNewProductFrom.Mask.Length - 1, "0")
            End If

            txtNewProductTo.Text = txtNewProductFrom.Text

            If optProductRange.Checked Then
                ' Late-bound arithmetic: both old codes convert to numbers and are subtracted, and
                ' the difference is added numerically to new To. For example, new "000100", old 50
                ' to 60 gives 110, and the leading zeros are lost. Non-numeric codes throw here,
                ' and the catch below leaves new To equal to new From.
                txtNewProductTo.Text = txtNewProductTo.Text + (txtOldProductTo.Text - txtOldProductFrom.Text)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Zero-pads the old To code only for fixed-length codes. The length comes from the mask of the
    ''' inner code box, less one character.
    ''' </summary>
    Private Sub txtOldProductTo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOldProductTo.Leave
        Dim strRefCode As String

        strRefCode = txtOldProductTo.txtProductCode.Text
        Dim blnCodeLength As Boolean = CType(GetSystemConfigurationValue("variable_length_code"), Boolean)

        If blnCodeLength = False Then
            txtOldProductTo.Text = strRefCode.PadLeft(txtOldProductTo.txtProductCode.Mask.Length - 1, "0")
        End If

    End Sub
    Private Sub txtNewProductTo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewProductTo.LostFocus
        Dim strRefCode As String

        strRefCode = txtNewProductTo.Text
        'Check whether Variable Length Code is set to true

        Dim blnCodeLength As Boolean = CType(GetSystemConfigurationValue("variable_length_code"), Boolean)

        ' Fixed-length codes are padded to the mask length less one. Variable-length codes are
        ' padded only to a minimum of three characters, so "7" becomes "007", which matches the
        ' CodeLength of 3 set in FillModel.
        If blnCodeLength = False Then
            txtNewProductTo.Text = strRefCode.PadLeft(txtNewProductTo.Mask.Length - 1, "0")
        Else
            If Len(txtNewProductTo.Text) < 3 Then
                txtNewProductTo.Text = strRefCode.PadLeft(3, "0")
            End If
        End If

    End Sub


#Region "Interface Menthods"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub
    ''' <summary>
    ''' Ignores Mode. Every action button is disabled except Save, which follows the security list,
    ''' and navigation is set to View, which turns all four navigation buttons off.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            If IsNothing(mobjControlList("btnSave")) Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If

            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            Call SetNavigationButtons(EnumDataMode.View)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Builds a fresh model from the four code fields. CodeLength is the new From mask length less
    ''' one for fixed-length codes, and 3 when codes are variable length. ChangeType is "Single"
    ''' when the selected-products option is checked and "Range" otherwise.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            Dim blnCodeLength As Boolean = CType(GetSystemConfigurationValue("variable_length_code"), Boolean)

            mobjModel = New Model.ChangeProductNo

            With mobjModel
                If blnCodeLength = False Then
                    .CodeLength = Me.txtNewProductFrom.Mask.Length - 1
                Else
                    .CodeLength = 3
                End If

                .OldProductIdFrom = txtOldProductFrom.txtProductCode.Text
                .OldProductIdTo = txtOldProductTo.txtProductCode.Text
                .NewProductIdFrom = txtNewProductFrom.Text
                .NewProductIdTo = txtNewProductTo.Text

                If optSelectedProducts.Checked = True Then
                    .ChangeType = "Single"
                Else
                    .ChangeType = "Range"
                End If

                ' Logs the change in the "Utilities" group under the current user, with shop ID -1
                ' and the tab caption as the screen title.
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = TabPgChangeProductNo.Text
                .ActivityLog.LogGroup = "Utilities"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    ''' <summary>
    ''' Required-field checks run only in New or Edit mode; Save passes New. The new From code is
    ''' checked before the old one, so focus goes to the first empty field in that order.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If Mode = EnumDataMode.New Or Mode = EnumDataMode.Edit Then
                If txtNewProductFrom.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    txtNewProductFrom.Focus()
                    Return False
                End If
                If txtOldProductFrom.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    txtOldProductFrom.Focus()
                    Return False
                End If


            End If
            ' Runs in every mode, so mobjModel is current before the DAL check and before Save
            ' uses it.
            FillModel()

            If Condition = "BackEndDeleteValidation" Then
            End If

            Dim objDALChangePorductNo As New DAL.ChangePorductNoDal()
            ' The result is not inspected, so only an exception from the DAL stops the save.
            ' IsValidate rethrows it to Save, which matches it by message.
            objDALChangePorductNo.IsValidateForSave(mobjModel)

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Clears all four code fields, applies security again, and puts focus in the inner text box of
    ''' old From.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        txtOldProductFrom.ResetText()
        txtOldProductTo.ResetText()
        txtNewProductFrom.ResetText()
        txtNewProductTo.ResetText()
        ApplySecurity(Utility.EnumDataMode.Edit)
        txtOldProductFrom.txtProductCode.Focus()
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Try
            If IsValidate(EnumDataMode.New) Then
                ' Defaults to Yes, so when the global confirmation flag is off the update runs
                ' without asking.
                Dim intYesNo As DialogResult = DialogResult.Yes

                If gblnShowSaveConfirmationMessages Then
                    intYesNo = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If intYesNo = DialogResult.Yes Then
                    Dim objDALChangePorductNo As New DAL.ChangePorductNoDal()
                    ' The form resets only when the DAL reports success. A False result leaves the
                    ' entered codes in place.
                    If objDALChangePorductNo.Update(mobjModel) Then
                        ShowInformationMessage(GetMessageString("gMsgRecordSaveConfirm"))
                        Call ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            ' DAL failures are recognised by comparing the exception text with the localized
            ' messages. Duplicate name and duplicate code show an error and return focus to new
            ' From. The two range messages are shown as information. Anything else refocuses and
            ' is rethrown to the caller, which shows it.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                Call ShowErrorMessage(ex.Message)
                Me.txtNewProductFrom.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                Call ShowErrorMessage(ex.Message)
                Me.txtNewProductFrom.Focus()
            ElseIf ex.Message = GetMessageString("gMsgSourceRangeValidation") Then
                Call ShowInformationMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gMsgCodeInGivenRangeValidation") Then
                Call ShowInformationMessage(ex.Message)
            Else
                Me.txtNewProductFrom.Focus()
                Throw ex
            End If
        End Try
    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
    ''' <summary>
    ''' New and View disable all four navigation buttons, and Edit enables them. Any other mode
    ''' leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region


    Private Sub frmChangeProductNo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


    End Sub
    ''' <summary>
    ''' The security list is loaded before ReSetControls because ApplySecurity reads it. The initial
    ''' masks are the assortment ones until the GotFocus handler picks new ones for the chosen
    ''' product.
    ''' </summary>
    Private Sub frmChangeProductNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            Call ReSetControls()

            Me.txtNewProductFrom.Mask = GetProductCodeMask(True)
            Me.txtNewProductTo.Mask = GetProductCodeMask(True)

            ' Hiding the range option leaves only single-product changes reachable from the
            ' screen.
            optProductRange.Visible = False

            ' Keeps each new-code box as wide as the inner code box of the old-code control beside
            ' it.
            txtNewProductFrom.Width = txtOldProductFrom.txtProductCode.Width
            txtNewProductTo.Width = txtOldProductTo.txtProductCode.Width

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    Private Sub frmChangeProductNo_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' One handler for six buttons, chosen by the sender's Name. Cancel does nothing, and any
    ''' exception raised is shown as an error instead of propagating.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnNew.Click, btnExit.Click, btnDelete.Click, btnCancel.Click
        Try

            Dim objButtonControl As Button
            objButtonControl = CType(sender, Button)

            If objButtonControl.Name = btnNew.Name Then
                Call GetAllRecords()
                Call ReSetControls()

            ElseIf objButtonControl.Name = btnSave.Name Then
                Call Save()


            ElseIf objButtonControl.Name = btnUpdate.Name Then
                Call Update()

            ElseIf objButtonControl.Name = btnDelete.Name Then
                Call Delete()

            ElseIf objButtonControl.Name = btnCancel.Name Then

            ElseIf objButtonControl.Name = btnExit.Name Then
                Me.Close()

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try
    End Sub
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnNext.Click, btnPrevious.Click, btnLast.Click

    End Sub

    Private Sub cmbLineItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmChangeProductNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each Ctrl shortcut acts only when its button is enabled. Ctrl+N resets the controls
            ' without calling GetAllRecords, and Ctrl+E does nothing.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Call Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Call Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Call Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    Call ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then

            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Drops the space key, character code 32, in both new-code fields so codes cannot contain
    ''' typed spaces.
    ''' </summary>
    Private Sub txtNewProductFrom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNewProductTo.KeyPress, txtNewProductFrom.KeyPress
        If Asc(e.KeyChar) = 32 Then
            e.Handled = True
            e.KeyChar = ""
        End If
    End Sub
End Class
