' Lets a user link each supplier and each customer (member) record to a general-ledger account,
' and save those links. Each tab has a Janus grid loaded from GLAccountsConfigDAL, filtered to
' all, mapped or unmapped rows by option buttons. The user types an account code or presses F1 to
' pick one, and the cell handlers resolve it into the hidden account ID and the title. On save,
' FillModel gathers only the rows the bound DataTable marks as modified into a Supplier or
' Customer model. Save hands that model to the DAL when at least one row changed. The entity being
' handled travels through these methods as the Condition string, compared with
' EnumOperatingOnEntity.
#Region "Inclusions"
Imports Janus.Windows.GridEX
Imports DAL
Imports Model
Imports SMSUtility
Imports System.Data.SqlClient
Imports Utility.Utility
#End Region

#Region "Class/Interfaces Implemented, Control InheritsFrom etc"
''' <summary>
''' Form behind the GL mapping screen, plugged into the shared IGeneral form contract. Only the
''' load, save, grid-setup and fill-model members of that contract do work here.
''' </summary>
Public Class frmGLAccountsConfig
    Implements IGeneral

#Region " Windows Form Designer generated code "

#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Picks which grid a shared IGeneral method works on. Passed as Condition, an enum value
    ''' arrives as its numeric text ("0" for Supplier, "1" for Customer) and is compared back
    ''' numerically.
    ''' </summary>
    Private Enum EnumOperatingOnEntity
        Supplier
        Customer
    End Enum

    ''' <summary>
    ''' Column positions of the supplier grid, in the order the DAL's supplier query returns them.
    ''' FillModel reads the same positions by number (1 for CSuppID, 4 for GLSuppID), so the query's
    ''' column order must not change.
    ''' </summary>
    Private Enum EnumSuppGrid
        SNo
        CSuppID
        CSuppCode
        CSuppName
        GLSuppID
        GLSuppCode
        GLSuppName
    End Enum

    ''' <summary>
    ''' Column positions of the customer grid, matching the DAL's customer query order. FillModel
    ''' reads positions 1, 2, 5 and 7 (ShopID, MemberID, MemberCNo, MemberGLID) by number, so
    ''' reordering the query breaks both the grid setup and the save.
    ''' </summary>
    Private Enum EnumCustGrid
        SNo
        ShopID
        MemberID
        ShopName
        MemeberNo
        MemberCNo
        MemberCName
        MemberGLID
        MemberGLCode
        MemberGLName
    End Enum

#End Region

#Region "Private variables"
    ''' <summary>
    ''' Security control list for this form, fetched by name when the form loads.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt from scratch by each customer FillModel call, then handed to SaveCustMapping.
    ''' </summary>
    Private mobjModelCust As Model.Customer
    ''' <summary>
    ''' Rebuilt from scratch by each supplier FillModel call, then handed to SaveSuppMapping.
    ''' </summary>
    Private mobjModelSupp As Model.Supplier
    Private intPKID As Integer
    ''' <summary>
    ''' Number of modified rows gathered by the last FillModel call. Save reads it to skip the DAL
    ''' when nothing changed.
    ''' </summary>
    Private intCountTran As Integer
#End Region

#Region "Methods & Functions"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Runs after each RetrieveStructure on the supplier grid, because rebuilding the structure
    ''' regenerates the columns and drops earlier settings. It hides the ID columns and the supplier
    ''' code, and leaves only the GL code cell editable.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            grdSupplierM.RootTable.Columns(EnumSuppGrid.CSuppID).Visible = False
            grdSupplierM.RootTable.Columns(EnumSuppGrid.GLSuppID).Visible = False
            grdSupplierM.RootTable.Columns(EnumSuppGrid.CSuppCode).Visible = False
            grdSupplierM.RootTable.Columns(EnumSuppGrid.SNo).Width = 40
            grdSupplierM.RootTable.Columns(EnumSuppGrid.CSuppCode).Width = 120
            grdSupplierM.RootTable.Columns(EnumSuppGrid.CSuppName).Width = 340
            grdSupplierM.RootTable.Columns(EnumSuppGrid.GLSuppCode).Width = 120
            grdSupplierM.RootTable.Columns(EnumSuppGrid.GLSuppName).Width = 360

            ' Captions are applied after the widths and visibility are set, and before editing is
            ' switched on, so the column set they target is final.
            ApplyGridCaptions(Me.Name, "grdSupplierM", grdSupplierM, "")
            grdSupplierM.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
            grdSupplierM.RootTable.Columns(EnumSuppGrid.SNo).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdSupplierM.RootTable.Columns(EnumSuppGrid.CSuppCode).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdSupplierM.RootTable.Columns(EnumSuppGrid.CSuppName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdSupplierM.RootTable.Columns(EnumSuppGrid.GLSuppName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            ' The mask limits the GL code entry to digit groups of 2, 3, 3 and 5. The CellUpdated
            ' handler then looks up the typed code as text.
            grdSupplierM.RootTable.Columns(EnumSuppGrid.GLSuppCode).InputMask = "99-999-999-99999"
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Customer twin of ApplyGridSettings, called after each RetrieveStructure on grdCustomerM. It
    ''' hides the shop, member and account IDs, and the member number column MemberCNo. Only
    ''' MemberGLCode remains editable.
    ''' </summary>
    Public Sub ApplyCustomerGridSettings(Optional ByVal Condition As String = "")
        Try

            grdCustomerM.RootTable.Columns(EnumCustGrid.ShopID).Visible = False
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemberID).Visible = False
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemberGLID).Visible = False
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemberCNo).Visible = False
            ' Hides the grid's error indicators.
            grdCustomerM.ShowErrors = False
            grdCustomerM.RootTable.Columns(EnumCustGrid.SNo).Width = 30
            grdCustomerM.RootTable.Columns(EnumCustGrid.ShopName).Width = 90
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemberCName).Width = 250
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemberGLName).Width = 260
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemeberNo).Width = 110
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemberGLCode).Width = 120

            ApplyGridCaptions(Me.Name, "grdCustomerM", grdCustomerM, "")
            grdCustomerM.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
            grdCustomerM.RootTable.Columns(EnumCustGrid.SNo).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdCustomerM.RootTable.Columns(EnumCustGrid.ShopName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdCustomerM.RootTable.Columns(EnumCustGrid.SNo).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemberCName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemeberNo).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemberGLName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdCustomerM.RootTable.Columns(EnumCustGrid.MemberGLCode).InputMask = "99-999-999-99999"
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Disables the generic toolbar buttons whatever Mode is passed. On this form, saving goes
    ''' through btnSaveSuppMapping and btnSaveCusMapping instead.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Turns the bound DataTable's modified rows into a model list for the entity in Condition,
    ''' counting them in intCountTran. With no modified rows, GetChanges returns Nothing, the model
    ''' stays empty and the count stays 0, so Save skips the DAL.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

            ' Reset first, so a count left from an earlier save never triggers a save of an empty
            ' model.
            intCountTran = 0
            If Condition = EnumOperatingOnEntity.Supplier Then
                Dim dtblChages As DataTable
                mobjModelSupp = New Model.Supplier
                ' Only rows in the Modified state are sent. A row whose GL code the user never
                ' touched keeps its stored mapping and is not written again.
                dtblChages = CType(grdSupplierM.DataSource, DataTable).GetChanges(DataRowState.Modified)

                If Not dtblChages Is Nothing Then
                    With mobjModelSupp
                        For Each dtrow As DataRow In dtblChages.Rows
                            ' Keeps the UI (including the progress bar shown by Save) responsive
                            ' while many rows are copied.
                            Application.DoEvents()
                            Dim objSupplierList As New SuppAcList
                            With objSupplierList
                                intCountTran += 1
                                .SuppZenbevelID = CInt(dtrow.Item(1).ToString())
                                ' Val turns an empty or non-numeric ID into 0, so a cleared
                                ' mapping is sent as GL ID 0 instead of failing in CInt. For
                                ' example, "" gives 0, while "57" gives 57.
                                If Val(dtrow.Item(4).ToString()) = 0 Then
                                    .SuppGLID = 0
                                Else
                                    .SuppGLID = CInt(dtrow.Item(4).ToString())
                                End If


                            End With
                            .SuppList.Add(objSupplierList)
                        Next
                    End With
                    Return
                End If

            ElseIf Condition = EnumOperatingOnEntity.Customer Then
                Dim dtblChages As DataTable
                mobjModelCust = New Model.Customer
                ' Same Modified-only collection as the supplier branch. Member ID, member number
                ' and shop ID are sent together with the account, presumably to identify the
                ' member row being updated.
                dtblChages = CType(grdCustomerM.DataSource, DataTable).GetChanges(DataRowState.Modified)
                If Not dtblChages Is Nothing Then
                    With mobjModelCust
                        For Each dtrow As DataRow In dtblChages.Rows
                            Application.DoEvents()
                            Dim objCustomerList As New CustAccList
                            With objCustomerList
                                intCountTran += 1
                                .CustCID = CInt(dtrow.Item(2).ToString())
                                .CustCNo = dtrow.Item(5).ToString()
                                .CustCShopID = CInt(dtrow.Item(1).ToString())
                                ' A blank or cleared account cell becomes GL ID 0, as in the
                                ' supplier branch. For example, a row cleared by CellUpdated holds
                                ' "0" and is sent as 0.
                                If Val(dtrow.Item(7).ToString()) = 0 Then
                                    .CustGLID = 0
                                Else
                                    .CustGLID = CInt(dtrow.Item(7).ToString())
                                End If
                            End With
                            .CustList.Add(objCustomerList)
                        Next
                    End With

                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reloads one grid from the DAL using the filter chosen by that tab's option buttons, then
    ''' rebinds it and reapplies the column settings. Each call replaces the DataSource with a fresh
    ''' DataTable, so any edits not yet saved are discarded.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim strCondition As String = String.Empty
        Try
            ' The fragment is a WHERE clause that the DAL adds to its query. An empty string (the
            ' All option, or no option checked) returns every supplier. The mapped and unmapped
            ' options test the supplier's GL column for NULL.
            If Condition = EnumOperatingOnEntity.Supplier Then
                If optAllSupp.Checked Then
                    strCondition = ""
                ElseIf optMappedAccSupp.Checked Then
                    strCondition = " where gl_acc_supplier is not null"
                ElseIf optUnMappedAccSupp.Checked Then
                    strCondition = " where gl_acc_supplier is null"
                End If
                ' The table bound here is the same object FillModel later casts back from
                ' DataSource to find modified rows.
                Dim dtblAccounts As DataTable = (New GLAccountsConfigDAL).GetListOfSuppliers(strCondition)
                grdSupplierM.DataSource = dtblAccounts
                ' The structure is rebuilt from the new table before ApplyGridSettings, because
                ' the settings address columns that exist only after this step.
                grdSupplierM.RetrieveStructure()
                ApplyGridSettings()
                AddEmployeeTypeListToHashTable()

            ElseIf Condition = EnumOperatingOnEntity.Customer Then
                If optAllCustomers.Checked Then
                    strCondition = ""
                ElseIf optMappedCustomers.Checked Then
                    ' The customer filter names tblMemberInfo explicitly, so the customer query
                    ' must expose that table under that name.
                    strCondition = " where tblMemberInfo.gl_acc_member  is not null"
                ElseIf optUnMappedCustomers.Checked Then
                    strCondition = " where tblMemberInfo.gl_acc_member  is null"
                End If
                Dim dtblCustAccounts As DataTable = (New GLAccountsConfigDAL).GetListOfCustomers(strCondition)
                grdCustomerM.DataSource = dtblCustAccounts
                grdCustomerM.RetrieveStructure()
                ApplyCustomerGridSettings()
                AddEmployeeTypeListToHashTable()

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim blnRetValue As Boolean = False
        Try

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation (unless confirmations are globally off), shows a progress bar, builds
    ''' the model, and saves it only if some row changed. Exceptions are rethrown to the calling
    ''' button handler, which shows the message.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim enumResponse As DialogResult

        Try
            If Condition = EnumOperatingOnEntity.Supplier Then
                ' Defaults to Yes, so that with confirmations turned off the save goes ahead
                ' without asking.
                enumResponse = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    enumResponse = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If enumResponse = DialogResult.Yes Then
                    Application.DoEvents()
                    ShowProgressBar(GetMessageString("gMsgSavingRecInfo"), Me)
                    Application.DoEvents()
                    ' Must run before the count check below, because FillModel both fills
                    ' mobjModelSupp and sets intCountTran.
                    FillModel(Condition)
                    Application.DoEvents()
                    ' Zero modified rows means the DAL is never called. The user sees the progress
                    ' bar close with nothing written.
                    If intCountTran > 0 Then
                        Dim objDAL As New GLAccountsConfigDAL
                        objDAL.SaveSuppMapping(mobjModelSupp)
                    End If
                End If
            ElseIf Condition = EnumOperatingOnEntity.Customer Then
                enumResponse = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    enumResponse = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If enumResponse = DialogResult.Yes Then
                    Application.DoEvents()
                    ShowProgressBar(GetMessageString("gMsgSavingRecInfo"), Me)
                    Application.DoEvents()
                    ' Same order as the supplier branch: build the customer model, then save it
                    ' only if at least one row was modified.
                    FillModel(Condition)
                    Application.DoEvents()
                    If intCountTran > 0 Then
                        Dim objDAL As New GLAccountsConfigDAL
                        objDAL.SaveCustMapping(mobjModelCust)
                    End If
                End If
            End If
            EndProgressBar(Me)
        Catch ex As Exception
            Throw ex
        Finally
            ' Also runs when FillModel or the DAL throws, so the progress bar is always closed
            ' before the error reaches the click handler.
            EndProgressBar(Me)
        End Try
    End Function

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub SetNavigation()
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Of the Ctrl shortcuts tested here, only Ctrl+X acts: it closes the form when btnExit is
    ''' enabled. In each test, And is a Boolean And of e.Control and the key comparison.
    ''' </summary>
    Private Sub frmGLAccountsConfig_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then

            ElseIf e.Control And e.KeyCode = Keys.U Then

            ElseIf e.Control And e.KeyCode = Keys.D Then

            ElseIf e.Control And e.KeyCode = Keys.N Then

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

    Private Sub frmEmployeeType_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub frmCustomerReceipt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Both mapping save buttons stay enabled only when the decrypted integrated_with_gl
            ' setting equals "1". Any other value leaves the grids viewable but not saveable.
            If Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") <> "1" Then
                btnSaveCusMapping.Enabled = False
                btnSaveSuppMapping.Enabled = False
            End If
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            ' Setting this option can raise optAllSupp_CheckedChanged, which loads the supplier
            ' grid on its own. The explicit load below then runs with the All filter already
            ' selected.
            optAllSupp.Checked = True

            GetAllRecords(EnumOperatingOnEntity.Supplier)

            ' Runs after the grid is loaded. It disables the generic buttons whatever mode is
            ' passed.
            ApplySecurity(EnumDataMode.[New])
            ReSetControls()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update


    End Function

#End Region

    ''' <summary>
    ''' When a supplier's GL code cell is edited, the typed code is looked up in the chart of
    ''' accounts. A match fills in the account's ID, its stored code and its title. An unknown or
    ''' blank code resets the ID to 0 and clears the code and title. Either way the row becomes
    ''' Modified, so FillModel will send it on save.
    ''' </summary>
    Private Sub grdSupplierM_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdSupplierM.CellUpdated
        Try

            If Not e.Column Is Nothing Then
                If e.Column.Index = EnumSuppGrid.GLSuppCode Then
                    If Not grdSupplierM.GetValue(EnumSuppGrid.GLSuppCode) Is Nothing Then
                        If grdSupplierM.GetValue(EnumSuppGrid.GLSuppCode).ToString() <> "" Then
                            Dim dtblGLCode As DataTable = New DataTable
                            ' The lookup is by code text. Only the first returned row is used if
                            ' several match.
                            dtblGLCode = (New GLAccountsConfigDAL).GetDetailofAccCode(grdSupplierM.GetValue(EnumSuppGrid.GLSuppCode).ToString())
                            If dtblGLCode.Rows.Count > 0 Then
                                grdSupplierM.SetValue(EnumSuppGrid.GLSuppID, dtblGLCode.Rows(0).Item("COA Dtl ID").ToString())
                                ' The code is rewritten from the lookup result, so the cell shows
                                ' the account's stored form of the code rather than the raw typed
                                ' text.
                                grdSupplierM.SetValue(EnumSuppGrid.GLSuppCode, dtblGLCode.Rows(0).Item("Dtl Code").ToString())
                                grdSupplierM.SetValue(EnumSuppGrid.GLSuppName, dtblGLCode.Rows(0).Item("Dtl Title").ToString())
                            Else
                                ' With an unknown code, ID 0 is stored. Val("0") in FillModel then
                                ' sends it as GL ID 0, the same as a cleared mapping.
                                grdSupplierM.SetValue(EnumSuppGrid.GLSuppID, 0)
                                grdSupplierM.SetValue(EnumSuppGrid.GLSuppCode, String.Empty)
                                grdSupplierM.SetValue(EnumSuppGrid.GLSuppName, String.Empty)

                            End If
                        Else
                            grdSupplierM.SetValue(EnumSuppGrid.GLSuppID, 0)
                            grdSupplierM.SetValue(EnumSuppGrid.GLSuppCode, String.Empty)
                            grdSupplierM.SetValue(EnumSuppGrid.GLSuppName, String.Empty)
                        End If
                    End If
                End If


            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing F1 in the GL code cell of a data row opens frmAccountHelp as a modal dialog. The
    ''' account chosen there is copied into the row. Keys other than F1 pass the guards but do
    ''' nothing, because the dialog opens only for F1.
    ''' </summary>
    Private Sub grdSupplierM_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSupplierM.KeyUp
        Try
            If e.KeyData = Keys.F1 Then
                ' The total row holds no supplier, so F1 there is ignored.
                If grdSupplierM.GetRow().RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                    Return
                End If
                If grdSupplierM.Col <> EnumSuppGrid.GLSuppCode Then
                    Return
                End If
            End If
            Dim uiGL As New uiCtrlGLAccount
            If e.KeyData = Keys.F1 Then
                Dim frm As New frmAccountHelp
                frm.ShowDialog()

                ' The dialog hands back the chosen GridEXRow through its Tag. Cells 0, 2 and 3 are
                ' taken as the account ID, code and title. If Tag stays Nothing, the row is left
                ' unchanged.
                If Not frm.Tag Is Nothing Then
                    grdSupplierM.SetValue(EnumSuppGrid.GLSuppID, CType(frm.Tag, GridEXRow).Cells(0).Value)
                    grdSupplierM.SetValue(EnumSuppGrid.GLSuppCode, CType(frm.Tag, GridEXRow).Cells(2).Value)
                    grdSupplierM.SetValue(EnumSuppGrid.GLSuppName, CType(frm.Tag, GridEXRow).Cells(3).Value)
                End If
                frm.Dispose()
                frm = Nothing
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSaveSuppMapping_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveSuppMapping.Click
        Try
            Save(EnumOperatingOnEntity.Supplier)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each tab switch reloads its grid from the database, so edits not yet saved on either tab are
    ''' lost.
    ''' </summary>
    Private Sub tabMapping_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabMapping.Selected
        Try
            If e.TabPageIndex = 0 Then
                GetAllRecords(EnumOperatingOnEntity.Supplier)
            ElseIf e.TabPageIndex = 1 Then
                ' Resets the customer filter to All. This can also raise
                ' optAllCustomers_CheckedChanged, which loads the customer grid on its own before
                ' the explicit load.
                optAllCustomers.Checked = True
                GetAllRecords(EnumOperatingOnEntity.Customer)

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Customer version of the supplier GL code lookup. A code that resolves fills in MemberGLID,
    ''' the stored code and the title. An unknown or blank code resets them to 0 and empty, which
    ''' leaves the row Modified for FillModel.
    ''' </summary>
    Private Sub grdCustomerM_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdCustomerM.CellUpdated
        Try

            If Not e.Column Is Nothing Then
                If e.Column.Index = EnumCustGrid.MemberGLCode Then

                    If Not grdCustomerM.GetValue(EnumCustGrid.MemberGLCode) Is Nothing Then
                        If grdCustomerM.GetValue(EnumCustGrid.MemberGLCode).ToString() <> "" Then
                            Dim dtblGLCode As DataTable = New DataTable
                            dtblGLCode = (New GLAccountsConfigDAL).GetDetailofAccCode(grdCustomerM.GetValue(EnumCustGrid.MemberGLCode).ToString())
                            If dtblGLCode.Rows.Count > 0 Then
                                grdCustomerM.SetValue(EnumCustGrid.MemberGLID, dtblGLCode.Rows(0).Item("COA Dtl ID").ToString())
                                grdCustomerM.SetValue(EnumCustGrid.MemberGLCode, dtblGLCode.Rows(0).Item("Dtl Code").ToString())
                                grdCustomerM.SetValue(EnumCustGrid.MemberGLName, dtblGLCode.Rows(0).Item("Dtl Title").ToString())
                            Else
                                grdCustomerM.SetValue(EnumCustGrid.MemberGLID, 0)
                                grdCustomerM.SetValue(EnumCustGrid.MemberGLCode, String.Empty)
                                grdCustomerM.SetValue(EnumCustGrid.MemberGLName, String.Empty)

                            End If
                        Else
                            ' Only on the blank-code path is the grid refetched before its cells
                            ' are cleared.
                            grdCustomerM.Refetch()
                            grdCustomerM.SetValue(EnumCustGrid.MemberGLID, 0)
                            grdCustomerM.SetValue(EnumCustGrid.MemberGLCode, String.Empty)
                            grdCustomerM.SetValue(EnumCustGrid.MemberGLName, String.Empty)
                        End If
                    End If
                End If


            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Customer version of the F1 account picker. It ignores the total row and any column other
    ''' than MemberGLCode, and copies cells 0, 2 and 3 of the picked row into the ID, code and title
    ''' columns.
    ''' </summary>
    Private Sub grdCustomerM_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCustomerM.KeyUp
        Try
            If e.KeyData = Keys.F1 Then
                If grdCustomerM.GetRow().RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                    Return
                End If
                If grdCustomerM.Col <> EnumCustGrid.MemberGLCode Then
                    Return
                End If
            End If
            Dim uiGL As New uiCtrlGLAccount
            If e.KeyData = Keys.F1 Then
                Dim frm As New frmAccountHelp
                frm.ShowDialog()

                If Not frm.Tag Is Nothing Then
                    grdCustomerM.SetValue(EnumCustGrid.MemberGLID, CType(frm.Tag, GridEXRow).Cells(0).Value)
                    grdCustomerM.SetValue(EnumCustGrid.MemberGLCode, CType(frm.Tag, GridEXRow).Cells(2).Value)
                    grdCustomerM.SetValue(EnumCustGrid.MemberGLName, CType(frm.Tag, GridEXRow).Cells(3).Value)
                End If
                frm.Dispose()
                frm = Nothing
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSaveCusMapping_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveCusMapping.Click
        Try
            Save(EnumOperatingOnEntity.Customer)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the option that gets checked and for the one that gets
    ''' unchecked. Switching options can therefore reload twice, and each reload reads whichever
    ''' option is checked at that moment.
    ''' </summary>
    Private Sub optAllCustomers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllCustomers.CheckedChanged
        Try
            GetAllRecords(EnumOperatingOnEntity.Customer)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The supplier options share one loader. GetAllRecords works out the filter from the option
    ''' that is checked, not from which option raised the event.
    ''' </summary>
    Private Sub optAllSupp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllSupp.CheckedChanged
        Try
            GetAllRecords(EnumOperatingOnEntity.Supplier)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub optMappedAccSupp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMappedAccSupp.CheckedChanged
        Try
            GetAllRecords(EnumOperatingOnEntity.Supplier)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub optMappedCustomers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMappedCustomers.CheckedChanged
        Try
            GetAllRecords(EnumOperatingOnEntity.Customer)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub optUnMappedAccSupp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUnMappedAccSupp.CheckedChanged
        Try
            GetAllRecords(EnumOperatingOnEntity.Supplier)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub optUnMappedCustomers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUnMappedCustomers.CheckedChanged
        Try
            GetAllRecords(EnumOperatingOnEntity.Customer)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This handler is wired only to btnExit, so of its name branches only the final one, closing
    ''' the form, takes effect.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Dim b As Button = DirectCast(sender, Button)
            If b.Name = btnNew.Name Then
            ElseIf b.Name = btnSave.Name Then
            ElseIf b.Name = btnUpdate.Name Then
            ElseIf b.Name = btnDelete.Name Then
            ElseIf b.Name = btnCancel.Name Then
            ElseIf b.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try
    End Sub

End Class
#End Region
