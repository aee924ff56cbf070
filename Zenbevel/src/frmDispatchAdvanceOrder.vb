' Manages dispatch records for the current shop, checked against customer orders. The Records tab
' grid (grdAllRecord) lists dispatch headers filtered by shop, date range and member, and
' ShowDetail loads the selected header and its lines into the entry tab. In add mode the customer
' combo filters the cached order table dtOrder, and choosing an order or ticking dispatch-all
' loads order lines into the detail grid, where only Qty can be edited. Save, Update and Delete
' each go through IsValidate, which calls FillModel to rebuild mobjModel from the controls and the
' grid's row states, so validation must run before any DAL write. The Mode field (0 add, 1 edit)
' and strDeletedIds are shared by the handlers and reset by ReSetControls and ShowDetail.
Imports Utility.Utility
Imports DAL
Imports System.IO
Imports Janus.Windows.GridEX
Imports System.Text
''' <summary>
''' IGeneral supplies the reset, fill, validate, save, update and delete lifecycle used by the
''' buttons and shortcut keys. IReportsInterface supplies the report parameters that the print paths
''' build before opening rptViewer.
''' </summary>
Public Class frmDispatchAdvanceOrder
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Loaded once in the Load handler from GetFormSecurityControls. A right counts as granted when
    ''' the button name is present as a key, because a missing key yields Nothing; ApplySecurity and
    ''' FunAddReportPramaters both test for Nothing.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection 'Used for screen related security 
    ''' <summary>
    ''' Rebuilt from scratch by every FillModel call. Its DispatchID and ShopID feed the report
    ''' parameters, and Save and Update search the refreshed list for its DispatchID.
    ''' </summary>
    Private mobjModel As Model.DispatchAdvanceOrder
    Private strDeletedIds As String
    ''' <summary>
    ''' DispatchID of the record loaded by ShowDetail, or 0 in add mode. FillModel sends it on
    ''' update, and the export handler uses it to set the status and to reselect the row.
    ''' </summary>
    Private intPkId As Integer
    ''' <summary>
    ''' 0 means a new dispatch and 1 means a loaded record. ReSetControls sets 0, and ShowDetail and
    ''' Delete set 1. ApplySecurity, SetNavigationButtons and IsValidate each have a parameter also
    ''' called Mode that hides this field inside those methods.
    ''' </summary>
    Private Mode As Integer
    ''' <summary>
    ''' Full order list from GetOrder plus a placeholder row with order_id 0 at index 0. The
    ''' customer combo handler re-filters it without a new query and does nothing while it is still
    ''' Nothing.
    ''' </summary>
    Private dtOrder As DataTable
    ''' <summary>
    ''' Ordinal column positions in the detail grid. RetrieveStructure builds columns in the order
    ''' of the DAL table, so these values must match the column order returned by RetrieveRecord and
    ''' GetDetail. The hard-coded 10, 11 and 12 in the cell handlers are the BalQty, Qty and Total
    ''' positions here.
    ''' </summary>
    Private Enum EnumDtlGrid
        DispatchDetailID
        ProductItemID
        ProductID
        ProductCode
        ProductName
        Size
        Color
        ProductRate
        OrderQty
        DispatchQty
        BalQty
        Qty
        Total
        [Delete]
    End Enum
    ''' <summary>
    ''' Ordinal column positions of the table returned by DispatchAdvanceOrderDAL.GetAll, used both
    ''' for grid settings and for reading values of the current row.
    ''' </summary>
    Private Enum EnumGridAll
        ShopID
        Shop
        DispatchID
        DispatchDate
        DispatchNo
        RefNo
        MemberId
        MemberName
        OrderNo
        Qty
        Value
        Status
        Comments
    End Enum
#Region " IGeneral Implementation"
    ''' <summary>
    ''' GetAllRecords calls this after each RetrieveStructure, because rebuilding the structure
    ''' discards earlier column settings. Captions are applied first and the column tweaks after.
    ''' Empty format strings make the ID, number and quantity columns show their raw values.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ApplyGridCaptions(Me.Name, "grdAllRecord", grdAllRecord, "")
            With grdAllRecord.RootTable
                .Columns(EnumGridAll.ShopID).Visible = False
                .Columns(EnumGridAll.ShopID).FormatString = ""
                .Columns(EnumGridAll.DispatchID).Visible = False
                .Columns(EnumGridAll.DispatchID).FormatString = ""
                .Columns(EnumGridAll.MemberId).Visible = False
                .Columns(EnumGridAll.MemberId).FormatString = ""
                .Columns(EnumGridAll.Comments).Visible = False
                .Columns(EnumGridAll.Shop).Width = 160
                .Columns(EnumGridAll.DispatchDate).Width = 150
                ' Appends a 12-hour time to the configured display date format, because the stored
                ' dispatch date carries the server time of day set by FillModel.
                .Columns(EnumGridAll.DispatchDate).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"
                .Columns(EnumGridAll.DispatchNo).Width = 80
                .Columns(EnumGridAll.DispatchNo).FormatString = ""
                .Columns(EnumGridAll.OrderNo).FormatString = ""
                .Columns(EnumGridAll.RefNo).Width = 70
                .Columns(EnumGridAll.RefNo).FormatString = ""
                .Columns(EnumGridAll.MemberName).Width = 220
                .Columns(EnumGridAll.OrderNo).Width = 60
                .Columns(EnumGridAll.Qty).Width = 80
                .Columns(EnumGridAll.Qty).FormatString = ""
                .Columns(EnumGridAll.Value).Width = 100
                .Columns(EnumGridAll.Value).FormatString = ""
                .Columns(EnumGridAll.Status).Width = 50

                .TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
                .TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ' Apply Security to all the items
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Navigation starts disabled. Only the Edit and Lock branches turn it back on, so in
            ' None and Add mode the First, Previous, Next and Last buttons stay off.
            SetNavigationButtons(Utility.Utility.EnumDataMode.Add)
            ' Modes are compared by enum name through ToString. The Add and Edit branches enable
            ' Save, Update and Delete only when the user holds that right in mobjControlList.
            If Mode.ToString = Utility.Utility.EnumDataMode.None.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Add.ToString() Then
                btnNew.Enabled = False


                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                ' A new dispatch has no saved record yet, so print and export stay off until a
                ' record is loaded in Edit mode.
                grpPrint.Enabled = False
                btnExportDispatch.Enabled = False

                btnUpdate.Enabled = False

                btnDelete.Enabled = False
                btnCancel.Enabled = True

                SetNavigationButtons(Utility.Utility.EnumDataMode.Add)
                TabDispatchOrder.SelectedTab = TabPgDispatchOrder
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Edit.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnCancel.Enabled = False
                grpPrint.Enabled = True
                btnExportDispatch.Enabled = True
                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If

                SetNavigationButtons(Utility.Utility.EnumDataMode.Edit)

                If mobjControlList("btnPrint") Is Nothing Then
                    Me.UiCtrlGridBarRecord.btnPrint.Enabled = False
                Else
                    Me.UiCtrlGridBarRecord.btnPrint.Enabled = True
                End If
                If mobjControlList("btnExport") Is Nothing Then
                    Me.UiCtrlGridBarRecord.btnExport.Enabled = False
                Else
                    Me.UiCtrlGridBarRecord.btnExport.Enabled = True
                End If
            ElseIf Mode.ToString = EnumDataMode.Lock.ToString() Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Edit)
            End If
            ' The None, Add and Lock branches never touch the grid bar's Export and Print buttons,
            ' so these checks turn them off in every mode when the right is missing.
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBarRecord.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBarRecord.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            ' Unlike the other lifecycle methods, errors here are rethrown to the caller instead
            ' of being shown.
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected dispatch after validation and confirmation, then reloads the list. Mode
    ''' is forced to 1 first so FillModel builds an edit-style model carrying the existing
    ''' DispatchID and number.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            Mode = 1
            ' On the entry tab the controls may hold unsaved edits, so the form is first reloaded
            ' from the highlighted list row and the model reflects the stored record.
            If TabDispatchOrder.SelectedIndex = 0 Then
                ShowDetail("ButtonClick")
            End If

            ' The non-empty Condition makes IsValidate skip the field checks and run only the
            ' closed-status, dispatch-all confirmation and DAL delete checks.
            If IsValidate(EnumDataMode.Edit, "BackEndDeleteValidation") = True Then
                Dim oResult As DialogResult = DialogResult.Yes
                ' Button2 makes No the default answer, so pressing Enter does not delete.
                oResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If oResult = DialogResult.Yes Then
                    Dim objDispatchAdvanceOrderDAL As New DAL.DispatchAdvanceOrderDAL
                    If objDispatchAdvanceOrderDAL.Deleted(mobjModel) Then

                        ' The detail grid position is remembered and then clamped after reloading.
                        ' For example, if row 5 was current and only 3 rows remain, row 2 is
                        ' selected; with no rows the value becomes -1 and nothing is set.
                        Dim intRowIndex As Integer = grdDtlRecord.Row
                        GetAllRecords()
                        ShowDetail("")
                        If intRowIndex > grdDtlRecord.RowCount - 1 Then
                            intRowIndex = grdDtlRecord.RowCount - 1
                        End If
                        If intRowIndex >= 0 Then
                            grdDtlRecord.Row = intRowIndex
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            txtRefNo.Focus()
            ShowErrorMessage(ex.Message)
        End Try


    End Function

    ' Bind the list data with the dropdown list

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        ' Each combo gets its own DataTable from a separate GetAll call. Binding both to one table
        ' would make them share a currency position, so choosing a member in one combo would move
        ' the other. Both get a placeholder with Member ID 0 at index 0, which the validation and
        ' filters treat as no member chosen.
        Dim dtMember As DataTable
        Dim dRowMember As DataRow
        Dim dtMemberForRecord As DataTable
        Dim dRowMemberForRecord As DataRow
        dtMember = New CustomerDAL().GetAll("", "")
        dRowMember = dtMember.NewRow
        dRowMember.Item("Member ID") = 0
        dRowMember.Item("Member Name") = gstrComboZeroIndexString
        dtMember.Rows.InsertAt(dRowMember, 0)

        With cboCustomer
            .DisplayMember = "Member Name"
            .ValueMember = "Member ID"
            .DataSource = dtMember
        End With

        dtMemberForRecord = New CustomerDAL().GetAll("", "")

        dRowMemberForRecord = dtMemberForRecord.NewRow

        With dRowMemberForRecord
            .Item("Member ID") = 0
            .Item("Member Name") = gstrComboZeroIndexString
        End With

        dtMemberForRecord.Rows.InsertAt(dRowMemberForRecord, 0)

        With cboCustomerRecord
            .DisplayMember = "Member Name"
            .ValueMember = "Member ID"
            .DataSource = dtMemberForRecord
        End With

    End Sub
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            ' Server time is used instead of the workstation clock, so the time stored on a
            ' dispatch does not depend on the client machine.
            Dim dtCurrentServerDateTime As Date = CBOCollectionDAL.GetServerDateTime()
            mobjModel = New Model.DispatchAdvanceOrder
            With mobjModel
                ' A new dispatch gets a fresh number from the DAL. An existing one keeps the
                ' number shown in the label and sends intPkId so the DAL knows which row to
                ' change.
                If Mode = 0 Then
                    .DispatchNo = CInt(DispatchAdvanceOrderDAL.GetDispatchNo())

                Else
                    .DispatchNo = Convert.ToInt32(lblDispatchNo.Text)
                    .DispatchID = intPkId
                End If
                ' The date part comes from the picker and the time of day from the server clock,
                ' so the user chooses the day while the time records when the save happened.
                .DispatchDate = dtpDispatchDate.Value.Date & " " & Format(dtCurrentServerDateTime, "hh:mm:ss tt")
                .MemberID = cboCustomer.SelectedValue
                ' Dispatch-all sends orderID 0. Otherwise the combo text is parsed, and
                ' Convert.ToInt32 throws on text that is not a number.
                If chkDispatchAllOrder.Checked = True Then
                    .orderID = 0
                Else
                    .orderID = Convert.ToInt32(cboOrder.Text)
                End If

                .RefNo = txtRefNo.Text
                .Comments = txtComments.Text
                .ShopID = gObjUserInfo.ShopInfo.ShopID
                .Status = chkDispatchStatus.Checked

                ' Ids queued by the grid's delete button travel only on updates, and only when at
                ' least one was queued.
                If Mode = 1 And Not strDeletedIds = "" Then
                    .DeleteIds = strDeletedIds
                End If

                With .ActivityLog
                    .ShopID = gObjUserInfo.ShopInfo.ShopID
                    .ScreenTitle = TabPgDispatchOrder.Text
                    .LogGroup = "Shop Activities"
                    .UserID = gObjUserInfo.UserID
                End With

                ' In add mode every grid row goes to FillModelDetail tagged "Add". On update only
                ' rows the DataTable marks Modified or Added are sent, each with its own tag, and
                ' unchanged rows are not sent again. GetChanges returns Nothing when no row has
                ' that state, which is why both results are checked before use.
                Dim dtGrid As DataTable = grdDtlRecord.DataSource
                Dim dtAdded As DataTable
                Dim dtModified As DataTable

                If Mode = 0 Then ' Add
                    FillModelDetail(mobjModel, dtGrid, "Add")
                Else    ' Update
                    dtModified = dtGrid.GetChanges(DataRowState.Modified)
                    dtAdded = dtGrid.GetChanges(DataRowState.Added)

                    If dtModified IsNot Nothing AndAlso dtModified.Rows.Count <> 0 Then
                        FillModelDetail(mobjModel, dtModified, "Edit")
                    End If
                    If dtAdded IsNot Nothing AndAlso dtAdded.Rows.Count <> 0 Then
                        FillModelDetail(mobjModel, dtAdded, "Add")
                    End If
                End If
            End With
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ' Fetching all the records from the database & binding with grid
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        ' Every query is limited to the logged-in shop. The other filters are appended to that
        ' single WHERE clause as literal text.
        Dim strCondition As String = ""
        Try
            strCondition = " Where (tblDispatchOrder.shop_id='" & gObjUserInfo.ShopInfo.ShopID & "')"
            ' The range runs from midnight of the first date to 11:59:59 PM of the end date, so
            ' both end days are included. Ticking View All or All Date drops the date filter
            ' completely.
            If chkViewAll.Checked = False AndAlso chkAllDates.Checked = False Then

                strCondition += " And tblDispatchOrder.dispatch_date >= '" & dtpFirst.Value.Date.ToString("yyyy-MM-dd") & " 12:00 AM' And tblDispatchOrder.dispatch_date <= '" & dtpEnd.Value.Date.ToString("yyyy-MM-dd") & " 11:59:59 PM'"

            End If

            ' Index 0 is the placeholder, so the member filter applies only when a real member is
            ' chosen.
            If cboCustomerRecord.SelectedIndex > 0 Then
                strCondition += " And (tblDispatchOrder.Member_ID=" & cboCustomerRecord.SelectedValue & ")"
            End If

            ' RetrieveStructure rebuilds the columns from the new table, which is why
            ' ApplyGridSettings has to follow it every time.
            Dim dt As DataTable = New DispatchAdvanceOrderDAL().GetAll(strCondition)
            grdAllRecord.DataSource = dt
            grdAllRecord.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ' Validate the controls
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            ' Field checks run for Add, and for Edit only when Condition is empty. The delete path
            ' passes a Condition and skips them. Checks stop at the first failure: shop, customer,
            ' at least one line, positive total Qty, closed status in edit, and an order choice.
            If Mode = Utility.Utility.EnumDataMode.Add Or (Mode = Utility.Utility.EnumDataMode.Edit And Condition = "") Then
                If gObjUserInfo.ShopInfo.ShopID = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgShopSelectionValidation"))
                    Return False
                End If
                If cboCustomer.SelectedIndex <= 0 Then
                    ShowInformationMessage(GetMessageString("gMsgCustomerValidation"))
                    cboCustomer.Focus()
                    Return False
                End If

                If grdDtlRecord.RecordCount = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgOneRecordValidation"))
                    If cboOrder.Enabled Then cboOrder.Focus()
                    Return False
                End If

                ' Reads the grid's total row, which exists because ApplyDetailGridSettings sets a
                ' Sum aggregate on Qty. Val reads only the leading numeric part of the text, so a
                ' blank total counts as 0 and is rejected.
                If Val(grdDtlRecord.GetTotalRow().Cells(EnumDtlGrid.Qty).Text) <= 0 Then
                    ShowInformationMessage(GetMessageString("gMsgQtyZeroValidation"))
                    grdDtlRecord.Focus()
                    grdDtlRecord.Row = 0
                    grdDtlRecord.Col = EnumDtlGrid.Qty
                    Return False
                End If
                ' The status compared is the one on the highlighted list row. A record stored as
                ' "Close" cannot be updated while the status box is still ticked.
                If Mode = Utility.Utility.EnumDataMode.Edit Then
                    If grdAllRecord.GetValue(EnumGridAll.Status).ToString = "Close" AndAlso chkDispatchStatus.Checked = True Then
                        ShowInformationMessage(GetMessageString("gMsgCntUpdClosedDispatch"))
                        Return False
                    End If
                End If

                ' Unless dispatch-all is ticked, an order must be chosen; the placeholder text
                ' means none was.
                If chkDispatchAllOrder.Checked = False And cboOrder.Text = gstrComboZeroIndexString Then
                    ShowInformationMessage(GetMessageString("gMsgCntUpdClosedDispatch"))

                    Return False
                End If

            End If


            ' Every successful pass leaves mobjModel freshly built for the caller's DAL call. If
            ' FillModel throws, the catch below shows the message and the function returns its
            ' default value, False.
            FillModel()

            ' Delete-only checks run on the model just built. A stored "Close" status blocks the
            ' delete, a dispatch-all record needs an extra confirmation, and the DAL gives the
            ' final answer.
            If Condition = "BackEndDeleteValidation" Then
                If grdAllRecord.GetValue(EnumGridAll.Status) = "Close" Then
                    ShowInformationMessage(GetMessageString("gMsgCntDelClosedDispatch"))
                    Return False
                End If
                If chkDispatchAllOrder.Checked = True Then
                    Dim ree As MessageBoxButtons
                    ree = ShowConfirmationMessage("Dispatch without order, therefore so no orders are Open. Do you want to continue", MessageBoxDefaultButton.Button2)
                    If ree = DialogResult.No Then
                        Return False
                    End If
                End If
                Return New DispatchAdvanceOrderDAL().IsValidateForDelete(mobjModel)
            End If
            Return (True)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Function
    'Clear the controls
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' Returns the form to add mode. The mode, key and deleted-id list are cleared before
            ' the controls so any handler raised by the control changes sees add-mode state.
            Mode = 0
            intPkId = 0
            strDeletedIds = String.Empty
            grdDtlRecord.DataSource = Nothing
            cboCustomer.SelectedIndex = 0
            txtRefNo.Text = String.Empty
            txtComments.Text = String.Empty
            lblDispatchNo.Text = String.Empty
            dtpDispatchDate.Value = CBOCollectionDAL.GetServerDateTime
            cboCustomer.Enabled = True
            chkDispatchStatus.Checked = False
            chkDispatchAllOrder.Checked = False
            chkOrderHistory.Checked = False
            cboOrder.Enabled = True
            chkDispatchAllOrder.Enabled = True
            chkOrderHistory.Enabled = True
            gboxProduct.Enabled = True
            cboCustomer.Focus()

            ' Detail lines are reloaded and the order list is rebuilt before security is applied,
            ' so ApplySecurity sees the final add-mode state of the form.
            GetDetailRecords()
            GetOrder()
            ApplySecurity(Mode)
            ' Always ends on the entry tab, so New and the form's Load both leave the user ready
            ' to type.
            If TabDispatchOrder.SelectedIndex <> 0 Then
                TabDispatchOrder.SelectTab(0)
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            ' IsValidate also builds mobjModel, so the DAL Add below receives the values that were
            ' just validated.
            If IsValidate(EnumDataMode.Add) = True Then
                Dim oResult As DialogResult = DialogResult.Yes
                ' The save prompt appears only when the global setting asks for it; otherwise the
                ' answer stays Yes.
                If gblnShowSaveConfirmationMessages = True Then

                    oResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If oResult = DialogResult.Yes Then
                    Dim objDispatchAdvanceOrderDAL As New DispatchAdvanceOrderDAL
                    If objDispatchAdvanceOrderDAL.Add(mobjModel) = True Then
                        GetAllRecords()
                        Dim shpi As Int16
                        ' After the list reloads, the row whose DispatchID matches the saved model
                        ' is selected and shown. ReSetControls then returns the form to a blank
                        ' add state.
                        For shpi = 0 To grdAllRecord.RowCount - 1
                            If grdAllRecord.GetRow(shpi).Cells(EnumGridAll.DispatchID).Value = mobjModel.DispatchID Then
                                grdAllRecord.Row = shpi
                                Exit For
                            End If
                        Next
                        ShowDetail()
                        ReSetControls(0)
                    End If
                Else
                    Exit Function
                End If
            End If
        Catch ex As Exception
            ' Both branches show the message and focus the reference box; they differ only in
            ' which happens first.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtRefNo.Focus()
            Else
                txtRefNo.Focus()
                ShowErrorMessage(ex.Message)
            End If
        End Try

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnPrintDispatch.ImageList = gobjMyBigImageListForOperationBar
        btnPrintDispatch.ImageKey = "Print"
        btnPrintDispatchNew.ImageList = gobjMyBigImageListForOperationBar
        btnPrintDispatchNew.ImageKey = "Print"

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ' Set the navigation button visibility according to the mode. 
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.Utility.EnumDataMode.Add Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.Utility.EnumDataMode.Edit Then

                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

        Try
            ' On the Records tab the entry controls are reloaded from the highlighted row first,
            ' so the update uses that record's values.
            If TabDispatchOrder.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If
            If IsValidate(EnumDataMode.Edit) = True Then
                Dim oResult As DialogResult = DialogResult.Yes
                oResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If oResult = DialogResult.Yes Then
                    Dim objDispatchAdvanceOrderDAL As New DispatchAdvanceOrderDAL

                    ' Unlike Save, the form stays on the updated record in edit mode after
                    ' reloading and reselecting it.
                    If objDispatchAdvanceOrderDAL.Update(mobjModel) = True Then

                        GetAllRecords()
                        Dim shpi As Int16
                        For shpi = 0 To grdAllRecord.RowCount - 1
                            If grdAllRecord.GetRow(shpi).Cells(EnumGridAll.DispatchID).Value = mobjModel.DispatchID Then
                                grdAllRecord.Row = shpi
                                Exit For
                            End If
                        Next
                        ShowDetail()


                        If gblnShowAfterUpdateMessages = True Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If
                Else
                    Exit Function
                End If
            End If
        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtRefNo.Focus()
            Else
                txtRefNo.Focus()
                ShowErrorMessage(ex.Message)
            End If
        End Try

    End Function

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try


            ' Builds the sub-table of report parameters and stores it in the global table under
            ' ReportSubHashtable. Both print paths call FillModel just before this so the
            ' DispatchID and ShopID are current.
            Dim objMyAppSubHashTable As New Hashtable

            'Static Paramaters
            objMyAppSubHashTable.Add("ReportPath", "\Shop Activiites\crptDispatchOrder.rpt")
            ' The setting is upper-cased before the comparison, so "true" or "True" gives flag 0
            ' and any other value gives 1.
            objMyAppSubHashTable.Add("@Flag", IIf(UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1))


            objMyAppSubHashTable.Add("@DispatchId", mobjModel.DispatchID)
            objMyAppSubHashTable.Add("@ShopID", mobjModel.ShopID)

            objMyAppSubHashTable.Add("blnEnablePointInQty", gintQtyRound)
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                objMyAppSubHashTable.Add("ShowHeader", True)
            Else
                objMyAppSubHashTable.Add("ShowHeader", False)
            End If

            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) Then
                objMyAppSubHashTable.Add("ShowAddress", True)
            Else
                objMyAppSubHashTable.Add("ShowAddress", False)
            End If

            objMyAppSubHashTable.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            objMyAppSubHashTable.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            ' Print and export rights are passed to the report as the strings "True" or "False",
            ' not as Boolean values.
            If mobjControlList("btnPrint") Is Nothing Then
                objMyAppSubHashTable.Add("PrintRights", "False")
            Else
                objMyAppSubHashTable.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                objMyAppSubHashTable.Add("ExportRights", "False")
            Else
                objMyAppSubHashTable.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add( _
                 EnumHashTableKeyConstants.ReportSubHashtable, objMyAppSubHashTable)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
    Private Sub btnExportDispatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExportDispatch.Click
        Dim blnStatusUpdated As Boolean
        Try
            ' Export needs a loaded record (Mode 1) and at least one line. In edit, a record
            ' stored as "Close" with the status box ticked is refused.
            If Mode = 0 Then
                Exit Sub
            End If
            If grdDtlRecord.RecordCount = 0 Then
                ShowInformationMessage(GetMessageString("gMsgOneRecordValidation"))

                Exit Sub
            End If
            If Mode = 1 Then
                If grdAllRecord.GetValue(EnumGridAll.Status).ToString = "Close" AndAlso chkDispatchStatus.Checked = True Then
                    ShowInformationMessage(GetMessageString("gMsgExportClosedDispatch"))

                    Exit Sub
                End If
            End If

            ShowProgressBar("Exporting Dispatch Order", Me)
            Dim strBuilder As New StringBuilder

            Dim strValue As String
            Dim dr As DataRow
            Dim Objdl As DataTable
            Objdl = grdDtlRecord.DataSource
            ' Only live lines with a positive Qty are written. Convert.ToInt32 rounds, so a Qty of
            ' 0.4 becomes 0 and the line is left out.
            For Each dr In Objdl.Rows
                If dr.RowState <> DataRowState.Deleted AndAlso Convert.ToInt32(dr("Qty")) > 0 Then
                    Dim strSql As String
                    Dim drSku As DataRow


                    ' One lookup per line decides which code to write. It reads the product's code
                    ' and whether its line item uses size and colour assortment.
                    strSql = "SELECT tblDefProducts.Product_code,tblDefLineItems.IsAssortmentEnabled IsSizeColor FROM tblDefLineItems " & _
                                "INNER JOIN tblDefProducts ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id " & _
                                "WHERE tblDefProducts.product_id = " & dr("Product_id")
                    Dim objReports As New DALReports
                    drSku = objReports.ReturnDataRow(strSql, Nothing)

                    ' Each output line is "code,qty". Assortment items use the Product Code shown
                    ' in the grid, and other items use the Product_code from the products table.
                    ' For example, a line with Qty 3 becomes "<code>,3".
                    If drSku("IsSizeColor") Then strValue = dr("Product Code").ToString & "," & dr("Qty").ToString Else strValue = drSku("Product_Code").ToString & "," & dr("Qty").ToString

                    strBuilder.AppendLine(strValue)
                End If
            Next

            ' The file is written only when at least one line qualified. The Dispatch folder under
            ' the application's startup path is created on demand.
            If strBuilder.ToString() <> "" Then
                If Not My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\Dispatch").Exists Then
                    My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Dispatch")
                End If
                Dim sWriter As StreamWriter

                ' The file name is Dispatch_, then the trimmed dispatch number, then " .txt". The
                ' StreamWriter(path) constructor replaces any existing content, so both branches
                ' start from an empty file.
                If Not File.Exists(Application.StartupPath & "\Dispatch\Dispatch_" & lblDispatchNo.Text.Trim & " .txt") Then
                    sWriter = New StreamWriter(Application.StartupPath & "\Dispatch\Dispatch_" & lblDispatchNo.Text.Trim & " .txt")
                Else
                    sWriter = New StreamWriter(Application.StartupPath & "\Dispatch\Dispatch_" & lblDispatchNo.Text.Trim & " .txt")
                    sWriter.Write("")
                End If


                sWriter.Write(strBuilder.ToString())
                sWriter.AutoFlush = True

                sWriter.Close()


                EndProgressBar(Me)
                ShowInformationMessage("Dispatch Order exported complete at " & Application.StartupPath & "\Dispatch\Dispatch_" & lblDispatchNo.Text.Trim & " .txt")

            Else
                EndProgressBar(Me)
            End If
            ' The status update runs whenever the earlier checks passed, whether or not a file was
            ' written. It sets dispatch_status to 1 for this dispatch in the current shop.
            Dim objReports1 As New DALReports
            blnStatusUpdated = objReports1.ExecuteQuery("Update tblDispatchOrder Set dispatch_status = 1 Where dispatch_id=" & intPkId & " And shop_id=" & gObjUserInfo.ShopInfo.ShopID, "", Nothing)
            GetAllRecords()
            ' The row is reselected by intPkId before ReSetControls clears that key. The form then
            ' ends in add mode.
            Dim shpi As Int16
            For shpi = 0 To grdAllRecord.RowCount - 1
                If grdAllRecord.GetRow(shpi).Cells(EnumGridAll.DispatchID).Value = intPkId Then
                    grdAllRecord.Row = shpi
                    Exit For
                End If
            Next
            ReSetControls(0)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            EndProgressBar(Me)
        End Try

    End Sub
    ''' <summary>
    ''' One handler serves all four navigation buttons and tells them apart by the sender's name.
    ''' Previous and Next stop at the first and last rows, and ShowDetail then loads whichever row
    ''' is current.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim ObjCtl As Button
            ObjCtl = CType(sender, Button)

            If ObjCtl.Name = btnFirst.Name Then
                grdAllRecord.Row = 0
            ElseIf ObjCtl.Name = btnPrevious.Name Then
                If grdAllRecord.Row > 0 Then
                    grdAllRecord.Row = grdAllRecord.Row - 1
                End If
            ElseIf ObjCtl.Name = btnNext.Name Then
                If grdAllRecord.Row < grdAllRecord.RowCount - 1 Then
                    grdAllRecord.Row = grdAllRecord.Row + 1
                End If
            ElseIf ObjCtl.Name = btnLast.Name Then
                grdAllRecord.Row = grdAllRecord.RowCount - 1
            End If
            ShowDetail()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub btnPrintDispatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintDispatch.Click


        Try
            ' Printing needs at least one detail line. FillModel runs first so the report
            ' parameters carry the current DispatchID and ShopID.
            If grdDtlRecord.RowCount <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Exit Sub
            End If
            FillModel()
            FunAddReportPramaters()
            Dim FormFrmReportViewParameters As New rptViewer
            FormFrmReportViewParameters.Text = Me.Text
            FormFrmReportViewParameters.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves every operation button and tells them apart by name. Update and Delete do
    ''' nothing when the record list is empty.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim objCtl As Button
            objCtl = CType(sender, Button)
            If objCtl.Name = btnNew.Name Then
                ReSetControls()

            ElseIf objCtl.Name = btnSave.Name Then
                Save()
            ElseIf objCtl.Name = btnUpdate.Name Then
                If grdAllRecord.RecordCount = 0 Then
                    Exit Sub
                End If
                Update()
            ElseIf objCtl.Name = btnDelete.Name Then
                If grdAllRecord.RecordCount = 0 Then

                    Exit Sub
                End If
                Delete()
            ElseIf objCtl.Name = btnCancel.Name Then
                ' Cancel discards unsaved edits by reloading the highlighted record. If the list
                ' is empty, ShowDetail resets to add mode instead.
                ShowDetail()
            ElseIf objCtl.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    Private Sub cboCustomer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomer.SelectedIndexChanged
        Try
            ' dtOrder is still Nothing while FillCombos binds the customer combo during Load,
            ' because GetOrder has not run yet.
            If dtOrder Is Nothing Then
                Exit Sub
            End If
            ' Lines loaded for a previously chosen order belong to that order, so they are dropped
            ' when the customer changes.
            If cboOrder.Text <> "" And cboOrder.Text <> gstrComboZeroIndexString Then
                grdDtlRecord.DataSource = Nothing
            End If
            Dim dr As DataRow = dtOrder.NewRow

            ' Shows this member's orders plus the placeholder row with order_id 0, limited to the
            ' current shop, and then puts the combo back on the placeholder.
            Dim dv As DataView = GetFilterDataFromDataTable(dtOrder, "(member_id=" & cboCustomer.SelectedValue & " or order_id = 0) And shop_id=" & gObjUserInfo.ShopInfo.ShopID & "", "")
            cboOrder.DataSource = dv
            ApplyMultiComboCaptions(Me.Name, cboOrder.Name, cboOrder)
            cboOrder.Text = gstrComboZeroIndexString

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub cboCustomerRecord_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomerRecord.SelectedIndexChanged
        Try
            ' Reloads only while the Records tab is shown, so binding during Load and changes made
            ' from the entry tab do not query the list.
            If TabDispatchOrder.SelectedIndex <> 1 Then Exit Sub
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub cboOrder_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOrder.LostFocus
        Try
            ' An empty or placeholder choice loads nothing. Non-numeric typed text is cleared
            ' instead of being looked up.
            If cboOrder.Text = "" Or cboOrder.Text = gstrComboZeroIndexString Then Exit Sub

            If Not IsNumeric(cboOrder.Text) Then
                cboOrder.Text = ""
                Exit Sub
            End If


            GetDetailRecords()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkDispatchAllOrder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispatchAllOrder.CheckedChanged
        ' Dispatch-all needs a customer. Without one the box stays ticked and nothing loads. With
        ' a customer, the order combo is disabled and all of that customer's lines are loaded.
        If chkDispatchAllOrder.Checked = True Then
            If cboCustomer.SelectedIndex <= 0 Then
                ShowInformationMessage(GetMessageString("gMsgCustomerValidation"))
                cboCustomer.Focus()
                Exit Sub
            End If
            cboOrder.Enabled = False
            GetDetailRecords()

        Else
            cboOrder.Enabled = True
            cboOrder.Focus()
            cboOrder.Text = gstrComboZeroIndexString
            grdDtlRecord.DataSource = Nothing


        End If
    End Sub


    Private Sub chkOrderHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOrderHistory.CheckedChanged
        Try
            With grdDtlRecord.RootTable
                ' Order Qty, Dispatch Qty and Balance Qty columns appear only while the box is
                ' ticked. ShowDetail unticks and disables it for saved records.
                .Columns(EnumDtlGrid.OrderQty).Visible = chkOrderHistory.Checked
                .Columns(EnumDtlGrid.DispatchQty).Visible = chkOrderHistory.Checked
                .Columns(EnumDtlGrid.BalQty).Visible = chkOrderHistory.Checked
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try

            grdDtlRecord.RootTable.Columns(EnumDtlGrid.ProductName).Visible = chkProductDetail.Checked
            ' This comparison is case-sensitive, so only the exact text False lets Size and Color
            ' follow the box. ApplyDetailGridSettings sets them from the box alone each time the
            ' grid is rebuilt.
            If GetSystemConfigurationValue("product_code_only") = "False" Then

                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = chkProductDetail.Checked
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = chkProductDetail.Checked
            Else
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = False
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = False
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewAll.CheckedChanged, chkAllDates.CheckedChanged
        Try
            Dim chk As CheckBox
            chk = CType(sender, CheckBox)

            ' The two boxes are told apart by caption text, so changing either caption stops its
            ' branch from running. When All Date was unticked, ticking View All ticks All Date,
            ' whose branch unticks View All again. The result is All Date ticked, the pickers
            ' disabled, the member filter reset, and the list reloaded more than once.
            If chk.Text = "View All" Then
                cboCustomerRecord.SelectedIndex = 0
                chkAllDates.Checked = True

            ElseIf chk.Text = "All Date" Then
                chkViewAll.Checked = False
                If chk.Checked = True Then
                    dtpFirst.Enabled = False
                    dtpEnd.Enabled = False

                Else
                    dtpFirst.Enabled = True
                    dtpEnd.Enabled = True

                End If

            End If

            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub dtpFirst_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd.LostFocus, dtpFirst.LostFocus

        ' Reloads only when the first date is not later than the end date, so equal dates
        ' reload a one-day range on leaving the picker.
        If Not chkAllDates.Checked = True Then
            If DateTime.Compare(dtpFirst.Value.Date, dtpEnd.Value.Date) <= 0 Then
                GetAllRecords()
            End If
        End If
    End Sub

    Private Sub frmDispatchAdvanceOrder_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Each time the form is activated, the parent's shop combo is shown. With no shop
            ' chosen, the user is warned and focus moves to the parent's shop dropdown.
            SetShopComboOnMDI(True)
            If gObjUserInfo.ShopInfo.ShopID = 0 Then

                ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
                DirectCast(Me.MdiParent, MDIParent1).ddlShop.Visible = True
                DirectCast(Me.MdiParent, MDIParent1).ddlShop.Focus()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmDispatchAdvanceOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' Each shortcut runs only when its matching button is enabled, so mode and security
            ' rules apply to the keys as well. And is evaluated after the = comparison here.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
                Exit Sub
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
                Exit Sub
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
                Exit Sub
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
                Exit Sub
            ElseIf e.Control And e.KeyCode = Keys.E Then
                ' Ctrl+E switches to the entry tab instead of reloading the record the way the
                ' Cancel button does.
                If btnCancel.Enabled = True Then
                    TabDispatchOrder.SelectedTab = TabPgDispatchOrder
                End If
                Exit Sub
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
                Exit Sub
            ElseIf e.Control And e.KeyCode = Keys.P Then

                FillModel()
                FunAddReportPramaters()

                Dim FormFrmReportViewParameters As New rptViewer
                FormFrmReportViewParameters.Text = Me.Text
                FormFrmReportViewParameters.Show()
                Exit Sub
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    Private Sub frmDispatchAdvanceOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The security list must be loaded first because ReSetControls calls ApplySecurity,
            ' which reads it. FillCombos must run before ReSetControls selects customer index 0.
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            FillCombos()
            ReSetControls()
            dtpFirst.Value = CBOCollectionDAL.GetServerDateTime()
            dtpEnd.Value = CBOCollectionDAL.GetServerDateTime()
            ' CBool throws on a setting that is not Boolean text; the catch below shows the
            ' message.
            chkProductDetail.Checked = CBool(GetSystemConfigurationValue("Product_Detail"))
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub grdAllRecord_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecord.DoubleClick
        Try

            ' Moving to the entry tab does not raise a reload, because the Selecting handler acts
            ' only on the Records tab, so the record is loaded here.
            TabDispatchOrder.SelectedIndex = 0
            ShowDetail()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub grdAllRecord_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecord.SelectionChanged
        Try
            ' Acts only while the Records tab is shown. Rows selected from code on the entry tab,
            ' such as after Save or Update, are loaded by those methods themselves.
            If Me.TabDispatchOrder.SelectedIndex <> 1 Then Exit Sub
            If grdAllRecord.RecordCount = 0 Then
                grdDtlRecord.DataSource = Nothing
                ApplySecurity(Utility.Utility.EnumDataMode.Add)
                Exit Sub
            Else
                ShowDetail()
                ApplySecurity(Utility.Utility.EnumDataMode.Edit)

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.ToString())
        End Try
    End Sub


    Private Sub grdDtlRecord_CellUpdated(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecord.CellUpdated
        Dim intAmountPos As Integer
        Try

            ' 12 is the Total position in EnumDtlGrid. Editing Qty recalculates the line total as
            ' Qty times rate; for example, Qty 4 at rate 250 gives 1000.
            intAmountPos = 12
            If e.Column.Index = EnumDtlGrid.Qty Then
                With grdDtlRecord
                    ' Qty is read as a double, the same type FillModelDetail saves.
                    .SetValue(intAmountPos, Convert.ToDouble(.GetValue(EnumDtlGrid.Qty)) * Convert.ToDouble(.GetValue(EnumDtlGrid.ProductRate)))

                End With
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub

    Private Sub grdDtlRecord_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecord.ColumnButtonClick
        Try

            ' Row deletion is allowed only around this call, so grid rows can be removed only
            ' through the delete button.
            grdDtlRecord.AllowDelete = InheritableBoolean.True

            ' In edit mode, saved lines (DispatchDetailID not 0) are queued for the DAL, because
            ' rows removed from the grid are not seen by GetChanges.
            If Mode = 1 And Not Convert.ToInt32(grdDtlRecord.GetValue(EnumDtlGrid.DispatchDetailID)) = 0 Then
                If strDeletedIds = String.Empty Then
                    strDeletedIds = grdDtlRecord.GetValue(EnumDtlGrid.DispatchDetailID).ToString
                Else
                    strDeletedIds = strDeletedIds & "," & grdDtlRecord.GetValue(EnumDtlGrid.DispatchDetailID).ToString
                End If
            End If

            grdDtlRecord.Delete()

            Dim dtTmpTable As DataTable = grdDtlRecord.DataSource
            ' Add mode accepts the delete at once, since FillModel sends every row anyway. Edit
            ' mode must not accept changes here, because that would clear the Modified and Added
            ' states that FillModel reads through GetChanges.
            If Mode = 0 Then
                dtTmpTable.AcceptChanges()
            End If
            grdDtlRecord.AllowDelete = InheritableBoolean.False

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdDtlRecord_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdDtlRecord.UpdatingCell
        Dim intValue As Integer
        Dim intMaxQty As Integer
        Try
            intValue = 11
            intMaxQty = 10
            ' A null entry reverts to the old value without cancelling. A single space or a
            ' non-numeric value reverts and cancels the edit.
            If IsDBNull(e.Value) = True Then
                e.Value = e.InitialValue
            ElseIf e.Value.ToString = " " Then
                e.Value = e.InitialValue
                e.Cancel = True
            ElseIf (Not IsNumeric(e.Value)) Then
                e.Value = e.InitialValue
                e.Cancel = True
            End If
            With grdDtlRecord
                ' 10 is the BalQty position in EnumDtlGrid, so the entered quantity cannot exceed
                ' the remaining balance. For example, with a balance of 5, typing 7 shows the
                ' message and restores the old value.
                If e.Value > .GetValue(intMaxQty) Then
                    ShowValidationMessage(GetMessageString("gMsgQtyMustLessEqlToBalanceQty"))
                    e.Value = e.InitialValue
                    e.Cancel = True
                End If
            End With

        Catch ex As Exception
            ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub

    Private Sub TabDispatchOrder_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabDispatchOrder.Selecting
        Try

            ' Only moving to the Records tab is handled. An empty list clears the lines and
            ' applies add-mode security; otherwise the current row is loaded in edit mode.
            If e.TabPage Is tabPgRecords Then
                If grdAllRecord.RecordCount = 0 Then
                    grdDtlRecord.DataSource = Nothing
                    ApplySecurity(Utility.Utility.EnumDataMode.Add)
                    Exit Sub
                Else
                    ShowDetail()
                    ApplySecurity(Utility.Utility.EnumDataMode.Edit)

                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub GetDetailRecords(Optional ByVal Condition As String = "")
        Try
            Dim intLoadOrderNo As Integer
            ' A numeric combo value is used as the order key; anything else, including the
            ' placeholder, becomes 0.
            intLoadOrderNo = IIf(IsNumeric(cboOrder.Value), cboOrder.Value, 0)
            ' The DAL result is kept as intShopId and passed on to GetDetail. A result of zero or
            ' less means nothing can be dispatched, so the lines and order text are cleared, with
            ' a message for the single-order or dispatch-all case.
            Dim intShopId As Integer = New DispatchAdvanceOrderDAL().GetOrderSKUs(gObjUserInfo.ShopInfo.ShopID, CInt(cboCustomer.SelectedValue), intLoadOrderNo, chkDispatchAllOrder.Checked)
            If intShopId <= 0 Then
                If intLoadOrderNo <> 0 Then
                    ShowInformationMessage(GetMessageString("gMsgOrderDispatchValidation"))
                End If
                If chkDispatchAllOrder.Checked = True Then
                    ShowInformationMessage(GetMessageString("gMsgAllOrderDispatchValidation"))

                End If
                cboOrder.Text = ""
                grdDtlRecord.DataSource = Nothing
                Exit Sub
            End If
            ' Choosing a real order clears the grid columns so RetrieveStructure below rebuilds
            ' them from the new table.
            If cboOrder.Text <> gstrComboZeroIndexString Then
                grdDtlRecord.ClearStructure()
            End If
            If grdDtlRecord.RecordCount > 0 Then
                grdDtlRecord.MoveFirst()
            End If
            Dim dt As DataTable
            Dim dv As DataView

            If chkDispatchAllOrder.Checked = False Then
                dt = New DispatchAdvanceOrderDAL().GetDetail(gObjUserInfo.ShopInfo.ShopID, intShopId, intLoadOrderNo, "")
            Else
                dt = New DispatchAdvanceOrderDAL().GetDetail(gObjUserInfo.ShopInfo.ShopID, intShopId, CInt(cboCustomer.SelectedValue), True, "")
            End If

            ' For non-English languages, each line's Delete text is replaced with the data
            ' dictionary caption for btnGridDelete. If that entry is missing, dv(0) throws and the
            ' catch shows the error.
            If gstrSystemLanguage <> EnumLanguagConstants.eng.ToString() Then
                If dt.Rows.Count > 0 Then
                    dv = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.DataDictionary.ToString()), _
                                    "[Control Type] = 'DataDictionary' AND [Control Name] =" & "'btnGridDelete'", "")

                    For Each dr As DataRow In dt.Rows
                        dr("Delete") = dv(0).Item(gstrSystemLanguage).ToString()
                    Next
                End If
            End If
            Dim dtTmpTable As DataTable
            dtTmpTable = New DataTable
            ' An empty grid takes the whole result. Otherwise only the first row of the result is
            ' appended to the existing table, and an empty result leaves the grid unchanged.
            If grdDtlRecord.RowCount = 0 Then
                grdDtlRecord.DataSource = dt
            Else
                If dt.Rows.Count = 0 Then
                    Exit Sub
                End If
                dtTmpTable = grdDtlRecord.DataSource
                dtTmpTable.ImportRow(dt.Rows(0))
                grdDtlRecord.DataSource = dtTmpTable

            End If
            grdDtlRecord.RetrieveStructure()

            ApplyDetailGridSettings()

            ' Ends on the last line with the Qty column current, so the user can type the quantity
            ' directly.
            If grdDtlRecord.RecordCount > 1 Then
                grdDtlRecord.MoveLast()
            End If
            grdDtlRecord.Focus()
            grdDtlRecord.Col = EnumDtlGrid.Qty
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Must follow every RetrieveStructure on the detail grid, because rebuilding the columns loses
    ''' these settings. Captions are applied last.
    ''' </summary>
    Private Sub ApplyDetailGridSettings(Optional ByVal Condition As String = "")
        Try
            With grdDtlRecord.RootTable
                .Columns(EnumDtlGrid.DispatchDetailID).FormatString = ""
                .Columns(EnumDtlGrid.DispatchDetailID).Visible = False
                .Columns(EnumDtlGrid.ProductItemID).FormatString = ""
                .Columns(EnumDtlGrid.ProductItemID).Visible = False
                .Columns(EnumDtlGrid.ProductID).FormatString = ""
                .Columns(EnumDtlGrid.ProductID).Visible = False
                .Columns(EnumDtlGrid.OrderQty).FormatString = ""
                .Columns(EnumDtlGrid.OrderQty).Visible = chkOrderHistory.Checked
                .Columns(EnumDtlGrid.OrderQty).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.DispatchQty).FormatString = ""
                .Columns(EnumDtlGrid.DispatchQty).Visible = chkOrderHistory.Checked
                .Columns(EnumDtlGrid.DispatchQty).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.BalQty).FormatString = ""
                .Columns(EnumDtlGrid.BalQty).Visible = chkOrderHistory.Checked
                .Columns(EnumDtlGrid.BalQty).TextAlignment = TextAlignment.Far

                .Columns(EnumDtlGrid.ProductName).Visible = chkProductDetail.Checked
                .Columns(EnumDtlGrid.Size).Visible = chkProductDetail.Checked
                .Columns(EnumDtlGrid.Color).Visible = chkProductDetail.Checked

                ' Decimal places come from the global rounding settings. For example, gintQtyRound
                ' 2 gives "###,###,##0.00", so 1234.5 shows as 1,234.50, and 0 gives whole numbers
                ' with grouping.
                .Columns(EnumDtlGrid.OrderQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
                .Columns(EnumDtlGrid.DispatchQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
                .Columns(EnumDtlGrid.BalQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
                .Columns(EnumDtlGrid.Qty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
                .Columns(EnumDtlGrid.Qty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
                .Columns(EnumDtlGrid.ProductRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
                .Columns(EnumDtlGrid.Total).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
                .Columns(EnumDtlGrid.Total).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
                .Columns(EnumDtlGrid.ProductCode).Width = 130
                .Columns(EnumDtlGrid.ProductName).Width = 250
                .Columns(EnumDtlGrid.Size).Width = 80
                .Columns(EnumDtlGrid.Color).Width = 80
                .Columns(EnumDtlGrid.ProductRate).Width = 80
                .Columns(EnumDtlGrid.OrderQty).Width = 60
                .Columns(EnumDtlGrid.DispatchQty).Width = 75
                .Columns(EnumDtlGrid.BalQty).Width = 70
                .Columns(EnumDtlGrid.Qty).Width = 50
                .Columns(EnumDtlGrid.Total).Width = 100

                ' Only Qty can be selected, and it is coloured as a required field; every other
                ' column is read-only to the user.
                .Columns(EnumDtlGrid.ProductItemID).Selectable = False
                .Columns(EnumDtlGrid.ProductCode).Selectable = False
                .Columns(EnumDtlGrid.ProductName).Selectable = False
                .Columns(EnumDtlGrid.Color).Selectable = False
                .Columns(EnumDtlGrid.Size).Selectable = False
                .Columns(EnumDtlGrid.Total).Selectable = False
                .Columns(EnumDtlGrid.ProductRate).Selectable = False
                .Columns(EnumDtlGrid.OrderQty).Selectable = False
                .Columns(EnumDtlGrid.DispatchQty).Selectable = False
                .Columns(EnumDtlGrid.BalQty).Selectable = False

                .Columns(EnumDtlGrid.Qty).Selectable = True
                .Columns(EnumDtlGrid.Qty).CellStyle.BackColor = gobjRequiredFieldtBKColor


                .Columns(EnumDtlGrid.Delete).ButtonStyle = ButtonStyle.TextButton

                ' These sums produce the total row that IsValidate reads to reject a zero total
                ' quantity.
                .Columns(EnumDtlGrid.Qty).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumDtlGrid.Total).AggregateFunction = AggregateFunction.Sum

            End With
            ApplyGridCaptions(Me.Name, grdDtlRecord.Name, grdDtlRecord, "")

        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads every order into dtOrder and puts the placeholder row at index 0. DisplayMember and
    ''' ValueMember are set before binding, and the combo then shows only the selected member's
    ''' orders in the current shop.
    ''' </summary>
    Private Sub GetOrder()
        Try
            dtOrder = Nothing
            dtOrder = New DispatchAdvanceOrderDAL().GetOrder()

            Dim dr As DataRow = dtOrder.NewRow
            cboOrder.DisplayMember = "order_no"
            cboOrder.ValueMember = "order_id"

            dr("order_id") = 0
            dr("order_no") = gstrComboZeroIndexString

            dtOrder.Rows.InsertAt(dr, 0)


            Dim dv As DataView = GetFilterDataFromDataTable(dtOrder, "(member_id=" & cboCustomer.SelectedValue & " or order_id = 0) And shop_id=" & gObjUserInfo.ShopInfo.ShopID & "", "")
            cboOrder.DataSource = dv
            ApplyMultiComboCaptions(Me.Name, cboOrder.Name, cboOrder)


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Appends one detail object to the model for each live row with a positive Qty, tagged with
    ''' RowState ("Add" or "Edit"). Errors are rethrown to FillModel.
    ''' </summary>
    Private Sub FillModelDetail(ByRef objDispatchModel As Model.DispatchAdvanceOrder, ByVal dtSet As DataTable, ByVal RowState As String)
        Try

            Dim dtCurrentServerDateTime As Date = CBOCollectionDAL.GetServerDateTime()
            With objDispatchModel
                For Each obj As DataRow In dtSet.Rows
                    If obj.RowState <> DataRowState.Deleted Then
                        ' Convert.ToInt32 rounds, so a Qty of 0.4 counts as zero here and is not
                        ' sent as a line, although kept lines store the unrounded double.
                        If Convert.ToInt32(obj("Qty")) > 0 Then
                            .DODetail = New Model.DispatchAdvanceOrderDetail
                            ' Only edit mode carries existing detail ids; a null id becomes 0 for
                            ' a line added during the edit.
                            If Mode = 1 Then
                                .DODetail.Dispatch_Detail_ID = IIf(IsDBNull(obj("DispatchDetailID")), 0, obj("DispatchDetailID"))
                            End If
                            .DODetail.Product_Item_ID = Convert.ToInt32(obj("Product_Item_ID"))
                            .DODetail.Qty = Convert.ToDouble(obj("Qty"))
                            .DODetail.Price = Convert.ToDouble(obj("R Price"))
                            .DODetail.shop_ID = gObjUserInfo.ShopInfo.ShopID
                            .DODetail.RowState = RowState

                            ' DODetail is reassigned to a new object before each Add, so each list
                            ' entry is a separate object.
                            .DispatchAdvanceOrderDetail.Add(.DODetail)
                        ElseIf Mode = 1 And obj("DispatchDetailID") > 0 Then
                            If .DeleteIds = String.Empty Then
                                .DeleteIds = obj("DispatchDetailID").ToString
                            Else
                                .DeleteIds = .DeleteIds & "," & obj("DispatchDetailID").ToString
                            End If

                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ' Showing Detail Data

    Private Sub ShowDetail(Optional ByVal Condition As String = "")
        Try
            ' An empty list falls back to add mode instead of loading a record.
            If grdAllRecord.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If
            Mode = 1
            ' The total row has no record behind it, so the selection steps back one row and
            ' nothing is loaded.
            If grdAllRecord.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecord.Row = grdAllRecord.Row - 1
                Exit Sub
            End If
            intPkId = IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.DispatchID).ToString()), 0, Convert.ToInt32(grdAllRecord.GetValue(EnumGridAll.DispatchID).ToString()))
            txtRefNo.Text = IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.RefNo).ToString()), " ", grdAllRecord.GetValue(EnumGridAll.RefNo).ToString())
            ' The customer is set before the order because the customer combo's handler re-filters
            ' the order list and resets it to the placeholder. Setting the order afterwards keeps
            ' the stored value.
            cboCustomer.Text = IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.MemberName).ToString()), " ", grdAllRecord.GetValue(EnumGridAll.MemberName).ToString())
            dtpDispatchDate.Value = CDate(IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.DispatchDate).ToString()), " ", grdAllRecord.GetValue(EnumGridAll.DispatchDate).ToString()))
            chkDispatchAllOrder.Enabled = False

            cboOrder.Value = IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.OrderNo).ToString()), gstrComboZeroIndexString, grdAllRecord.GetValue(EnumGridAll.OrderNo).ToString())
            cboOrder.Enabled = False

            ' Any stored status other than "Open" ticks the status box.
            chkDispatchStatus.Checked = IIf(grdAllRecord.GetValue(EnumGridAll.Status).ToString() = "Open", False, True)
            lblDispatchNo.Text = IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.DispatchNo).ToString()), " ", grdAllRecord.GetValue(EnumGridAll.DispatchNo).ToString())
            txtComments.Text = IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.Comments).ToString()), "", grdAllRecord.GetValue(EnumGridAll.Comments).ToString())
            chkOrderHistory.Checked = False
            ' A saved dispatch's customer, order, history and dispatch-all choices are locked.
            ' Queued deletions are cleared so none carry over from another record.
            chkOrderHistory.Enabled = False

            cboCustomer.Enabled = False

            strDeletedIds = String.Empty

            ' Lines are fetched with the row's own ShopID, and edit-mode security is applied only
            ' when the record has at least one line.
            Dim dt As DataTable = New DispatchAdvanceOrderDAL().RetrieveRecord(intPkId, Convert.ToInt32(grdAllRecord.GetValue(EnumGridAll.ShopID)))
            grdDtlRecord.DataSource = dt
            grdDtlRecord.RetrieveStructure()
            ApplyDetailGridSettings()
            If grdDtlRecord.RecordCount > 0 Then
                ApplySecurity(Utility.Utility.EnumDataMode.Edit)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
