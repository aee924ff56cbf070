' Loads every shop from tblDefShops into an editable grid where credit card and franchise opening
' amounts start at zero, and saves the rows the user gives a nonzero amount. On load the form
' reads its security control list, applies New-mode security, then runs LoadShops, which binds the
' query result and calls ApplyGridSettings to lay out the columns. Save, from the button or
' Ctrl+S, calls IsValidate, which checks the grid and calls FillModel to rebuild mobjModel from
' the bound DataTable. The rebuilt list is then passed in one call to the DAL Add method.
' mobjControlList must be loaded before ApplySecurity runs, because ApplySecurity reads it.
Imports System.Text
Public Class frmShopOpenningBalanceForCreditCardAndFrenchise
    Implements IGeneral

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Values are used as grid column indexes, so their order must match the column order of the
    ''' LoadShops query (ShopID, ShopName, ShopType, CC, Franchise). RetrieveStructure builds the
    ''' columns in that order, and Owner sits in the ShopType position.
    ''' </summary>
    Private Enum EnumGridShop
        ShopID
        ShopName
        Owner
        CreditCard
        Franchise
    End Enum

    ''' <summary>
    ''' Names of the controls this user may use on the form. A key missing from it, where Item
    ''' returns Nothing, is treated as no permission.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Rows to be saved. Rebuilt by FillModel on every validation and passed whole to the DAL.
    ''' </summary>
    Private mobjModel As List(Of Model.ShopCreditCardFranchiseOpenning)
    ''' <summary>
    ''' Set to True by LoadShops only when the query returned at least one shop.
    ''' </summary>
    Dim blnDataLoaded As Boolean = False
#End Region

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ' Columns are addressed by enum index, so this relies on RetrieveStructure having been
            ' called on the current DataTable first.
            With grdAllRecords.RootTable.Columns(EnumGridShop.ShopID)
                .Caption = "Shop ID"
                .EditType = Janus.Windows.GridEX.EditType.NoEdit
                .FormatString = String.Empty
                .CellStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
            End With

            With grdAllRecords.RootTable.Columns(EnumGridShop.ShopName)
                .Caption = "Shop Description"
                .EditType = Janus.Windows.GridEX.EditType.NoEdit
            End With

            ' Hidden from the user, but the ShopType value is still in the bound DataTable and
            ' FillModel reads it from there.
            With grdAllRecords.RootTable.Columns(EnumGridShop.Owner)
                .Caption = "Shop Type"
                .FormatString = String.Empty
                .Visible = False
            End With

            With grdAllRecords.RootTable.Columns(EnumGridShop.CreditCard)
                .Caption = "Credit Card"
                .EditType = Janus.Windows.GridEX.EditType.TextBox
                ' The "#" custom format shows zero as blank and hides decimals. For example, 0
                ' displays empty and 1250.6 displays as 1251, while the cell still holds the full
                ' value.
                .FormatString = "#"
                .CellStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            End With

            With grdAllRecords.RootTable.Columns(EnumGridShop.Franchise)
                .Caption = "Franchise"
                .EditType = Janus.Windows.GridEX.EditType.TextBox
                .FormatString = "#"
                .CellStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            End With

            UiCtrlGridBar1.txtGridTitle.Text = ""

            For Each gridCol As Janus.Windows.GridEX.GridEXColumn In grdAllRecords.RootTable.Columns
                gridCol.AutoSize()
            Next

            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            grdAllRecords.Enabled = True
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Modes are compared by name. Only Browse and New change the main buttons; any other
            ' mode leaves them as they were and only runs the export and print checks.
            If Mode.ToString() = Utility.Utility.EnumDataMode.Browse.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                Me.SetNavigationButtons(Utility.Utility.EnumDataMode.Browse)
                Me.grdAllRecords.Enabled = True
            ElseIf Mode.ToString() = Utility.Utility.EnumDataMode.[New].ToString Then
                btnNew.Enabled = False
                ' In New mode Save is enabled only when the security list grants btnSave.
                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                Me.SetNavigationButtons(Utility.Utility.EnumDataMode.Browse)
                ' The grid is disabled here, but when shops are found LoadShops calls
                ' ApplyGridSettings afterwards, which enables it again. With no shops loaded it
                ' stays disabled.
                Me.grdAllRecords.Enabled = False
            End If
            ' These checks run in every mode and can only disable the export and print buttons,
            ' never enable them.
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            ' Rethrown so the caller reports the error. During load that is the catch in the Load
            ' handler.
            Throw (ex)
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        ' Rows are collected here first and assigned to mobjModel only at the end.
        Dim mobjopeningCreditCardFranchise As New List(Of Model.ShopCreditCardFranchiseOpenning)
        Dim dttable As New DataTable
        Try
            mobjModel = New List(Of Model.ShopCreditCardFranchiseOpenning)
            ' The DataSource is the DataTable bound by LoadShops, so edits typed into the grid are
            ' read from it.
            dttable = grdAllRecords.DataSource
            Dim i As Double
            For i = 0 To dttable.Rows.Count - 1
                ' Val returns 0 for empty or non-numeric text, and DBNull gives empty text. For
                ' example, CC "1500" with Franchise null is kept, while a row with both amounts at
                ' 0 is skipped.
                If (Val(dttable.Rows(i).Item("CC").ToString) <> 0) Or (Val(dttable.Rows(i).Item("Franchise").ToString) <> 0) Then
                    Dim objModel As New Model.ShopCreditCardFranchiseOpenning()
                    With objModel
                        ' Convert.ToInt32 throws on a null ShopID, which ends the loop and goes to
                        ' the catch.
                        .ShopID = Convert.ToInt32(dttable.Rows(i).Item("ShopID"))
                        .OwnerShop = Convert.ToString(dttable.Rows(i).Item("ShopType"))
                        .CreditCard = Val(dttable.Rows(i).Item("CC").ToString)
                        ' A null Franchise is stored as 0, so a row kept for its credit card
                        ' amount still carries a numeric franchise value.
                        If IsDBNull(dttable.Rows(i).Item("Franchise")) Then
                            .Frenchise = 0
                        Else
                            .Frenchise = Val(dttable.Rows(i).Item("Franchise").ToString)
                        End If
                    End With
                    mobjopeningCreditCardFranchise.Add(objModel)
                End If

            Next

            ' mobjModel is replaced only after the whole loop finishes. If a row throws, the error
            ' is shown, mobjModel stays the empty list set above, and IsValidate returns
            ' False.
            mobjModel = mobjopeningCreditCardFranchise

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        ' An empty grid fails before any row is read.
        If grdAllRecords.RecordCount = 0 Then
            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgOneRecordValidation"))
            Return False
        End If


        Dim dttable As New DataTable
        Dim isNoAmount As Boolean = True
        dttable = grdAllRecords.DataSource
        ' Uses the same nonzero test as FillModel and stops at the first row that has any amount.
        For i As Integer = 0 To dttable.Rows.Count - 1
            If (Val(dttable.Rows(i).Item("CC").ToString) <> 0) Or (Val(dttable.Rows(i).Item("Franchise").ToString) <> 0) Then
                isNoAmount = False
                Exit For
            End If
        Next

        If isNoAmount Then
            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgOneRecordValidation"))
            Return False
        End If
        ' FillModel shows its own error message, so a False returned from the next line adds no
        ' second message.
        FillModel()
        If mobjModel Is Nothing OrElse mobjModel.Count = 0 Then Return False
        Return True
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    ''' <summary>
    ''' Returns True only after the DAL Add succeeds. Failed validation, a declined confirmation,
    ''' Add returning False, or an exception all fall through to the default False.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If Me.IsValidate(Utility.Utility.EnumDataMode.[New]) = False Then Exit Function

            ' Defaults to Yes so that, with confirmation messages turned off, the save goes ahead
            ' without asking.
            Dim result As DialogResult = DialogResult.Yes

            If ModUtlVariables.gblnShowSaveConfirmationMessages Then
                result = ModUtlGlobalFunctions.ShowConfirmationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)

            End If
            If result = DialogResult.Yes Then
                Dim objShopCreditCardFrenchiseOpenningDAL As New DAL.ShopCreditCardFranchiseOpenningDAL
                If objShopCreditCardFrenchiseOpenningDAL.Add(mobjModel) Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgRecordSaveConfirm"))
                    Return True
                End If

            End If

        Catch ex As Exception
            ' Both branches show the same message. The duplicate-name message is matched by its
            ' exact text.
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)

            Else
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
            End If
        End Try

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' New and Browse disable all record navigation and Edit enables it. Any other mode
            ' leaves the buttons unchanged.
            If Mode = Utility.Utility.EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.Utility.EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = Utility.Utility.EnumDataMode.Browse Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            End If

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function
#Region "Form_Activated"
    Private Sub frmShopOpenningBalanceForCreditCardAndFrenchise_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Runs each time the form becomes active, not only the first time it opens.
            ModUtlGlobalFunctions.SetShopComboOnMDI(False)
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Form_KeyDown"
    Private Sub frmShopOpenningBalanceForCreditCardAndFrenchise_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Each shortcut acts only when its button is enabled, so keyboard use follows the same
            ' security as the buttons.
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    Me.Save()
                End If
            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Form_Load"
    Private Sub frmShopOpenningBalanceForCreditCardAndFrenchise_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Lets the form's KeyDown handler see Ctrl+X and Ctrl+S even while a grid cell has
            ' focus.
            Me.KeyPreview = True
            ' Must come before ApplySecurity, which reads this list.
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            SetConfigurationBaseSetting()
            Me.ApplySecurity(Utility.Utility.EnumDataMode.[New])
            ' Errors thrown by LoadShops are caught and shown by the handler below.
            Call LoadShops()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Exit Button"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
#End Region

#Region "Save Button"
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub
#End Region

#Region "Grid Events"
    Private Sub grdAllRecords_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdAllRecords.CellUpdated
        Try
            ' Redraws the grid only after an amount column is edited.
            If e.Column.Index = EnumGridShop.CreditCard Or e.Column.Index = EnumGridShop.Franchise Then
                grdAllRecords.Refresh()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    Private Sub LoadShops()
        Try
            Dim dtbItem As DataTable
            Dim objRptDal As New DALReports
            Dim strQuery As New Text.StringBuilder

            blnDataLoaded = False

            Call ModUtlGlobalFunctions.ShowProgressBar("", Me)
            Application.DoEvents()

            ' Returns every shop with literal zero amounts, so no existing balances are shown. The
            ' aliases are the names FillModel and IsValidate read, and their order fixes the
            ' column indexes in EnumGridShop.
            strQuery.AppendLine("Select shop_id ShopID,shop_name ShopName,ownership ShopType," & _
                       "0 CC,0 Franchise from tblDefShops")
            Application.DoEvents()

            dtbItem = objRptDal.GetDataTable(strQuery.ToString)

            ' The grid is cleared before the new table is bound.
            grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = dtbItem

            ' Rebuilds the grid columns from the new DataTable. ApplyGridSettings depends on this
            ' column order.
            grdAllRecords.RetrieveStructure()

            ' Grid settings, and with them the grid being enabled, are applied only when shops
            ' were found. Otherwise the user gets a no-records message.
            If grdAllRecords.RecordCount > 0 Then
                blnDataLoaded = True

                Me.Cursor = Cursors.Default
                Application.DoEvents()
                Application.DoEvents()
                Call ApplyGridSettings()

                ModUtlGlobalFunctions.EndProgressBar(Me)
            Else
                ModUtlGlobalFunctions.EndProgressBar(Me)
                ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            ' The progress bar is closed before rethrowing so it is not left on screen when
            ' loading fails.
            ModUtlGlobalFunctions.EndProgressBar(Me)
            Throw ex
        End Try
    End Sub


End Class
