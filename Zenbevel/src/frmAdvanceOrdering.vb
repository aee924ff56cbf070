' Enters, browses and maintains the current shop's advance orders on one tabbed form.
' GetAllRecords fills the list grid (grdAllRecord) using the shop, date and customer filters.
' Selecting or navigating a row runs ShowDetail, which copies the header into the entry controls
' and loads that order's lines into grdDtlRecord. Lines are added one product at a time through
' GetDetailRecords or in bulk through LoadProducts. Save, Update and Delete each run IsValidate,
' which calls FillModel to rebuild mobjModel from the controls and detail table before
' AdvanceOrderingDAL gets it. Mode (0 new, 1 existing order), intPkId, strDeletedIds and
' mobjControlList are shared by all of these and decide which buttons and paths are active.
#Region "Imports"

Imports Model
Imports DAL
Imports Utility
Imports System.Data.SqlClient

#End Region
Public Class frmAdvanceOrdering
    Implements IGeneral, IReportsInterface

#Region "Constants"

    ''' <summary>
    ''' The enum values serve as column indexes into grdAllRecord after RetrieveStructure, so their
    ''' order must match the column order of the table AdvanceOrderingDAL.GetAll returns.
    ''' </summary>
    Private Enum EnumGridAll
        Shop
        orderID
        orderDate
        OrderNo
        RefNo
        MemberId
        MemberName
        DueDate
        OrderQty
        OrderValue
        Status
        Comments
    End Enum

    ''' <summary>
    ''' These values index grdDtlRecord's columns. GetDetailRecords, grdDtlRecord_CellUpdated and
    ''' grdDtlRecord_ColumnButtonClick also use raw positions that line up with this order: 0
    ''' OrderDetailID, 1 ProductItemID, 6 ProductRate, 7 OrderQty, 8 Total.
    ''' </summary>
    Private Enum EnumDtlGrid
        OrderDetailID
        ProductItemID
        ProductCode
        ProductName
        Size
        Color
        ProductRate
        OrderQty
        Total
        ProductType
    End Enum
#End Region

#Region "Implements"

#Region "ApplyGridSettings"

    ''' <summary>
    ''' Runs after every RetrieveStructure in GetAllRecords, because rebuilding the structure
    ''' replaces the columns and loses these settings. Captions are applied first and then
    ''' overridden per column.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            'Apply the Grid Setting of Grid All Record
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecord", grdAllRecord, "")
            With grdAllRecord.RootTable
                ' The order ID and member ID stay in the grid for ShowDetail, Save and Update to
                ' read, but are hidden from the user.
                .Columns(EnumGridAll.orderID).Visible = False
                .Columns(EnumGridAll.orderID).FormatString = ""
                .Columns(EnumGridAll.MemberId).Visible = False
                .Columns(EnumGridAll.MemberId).FormatString = ""
                .Columns(EnumGridAll.Comments).Visible = False
                .Columns(EnumGridAll.Shop).Width = 160
                .Columns(EnumGridAll.orderDate).Width = 150
                ' FillModel stores the server's time of day with the order date, so the list shows
                ' the time as well as the date.
                .Columns(EnumGridAll.orderDate).FormatString = Utility.gstrDisplayDateFormat & " hh:mm:ss tt"
                .Columns(EnumGridAll.OrderNo).Width = 70
                .Columns(EnumGridAll.OrderNo).FormatString = ""
                .Columns(EnumGridAll.RefNo).Width = 60
                .Columns(EnumGridAll.RefNo).FormatString = ""
                .Columns(EnumGridAll.MemberName).Width = 230
                .Columns(EnumGridAll.DueDate).Width = 90
                .Columns(EnumGridAll.OrderQty).Width = 70
                .Columns(EnumGridAll.OrderQty).FormatString = ""
                .Columns(EnumGridAll.OrderValue).Width = 80
                .Columns(EnumGridAll.OrderValue).FormatString = ""
                .Columns(EnumGridAll.Status).Width = 60
                .TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
                .TotalRowFormatStyle.BackColor = ModUtlVariables.gobjRequiredFieldtBKColor
            End With
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "ApplySecurity"

    ''' <summary>
    ''' Navigation is reset to the New state first, and each mode then sets its own buttons. A
    ''' button counts as permitted only when its name is a key in mobjControlList. A missing key
    ''' gives Nothing from the NameValueCollection indexer, and the button is disabled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            SetNavigationButtons(Utility.EnumDataMode.New)
            If Mode.ToString = Utility.EnumDataMode.View.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
            ElseIf Mode.ToString = Utility.EnumDataMode.New.ToString Then
                btnNew.Enabled = False
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                ' Printing is off for an unsaved order, and product bulk selection is only
                ' available while building a new order.
                grpPrint.Enabled = False
                ctrlProductSelection.Enabled = True
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Utility.EnumDataMode.New)
            ElseIf Mode.ToString = Utility.EnumDataMode.Edit.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnCancel.Enabled = False
                grpPrint.Enabled = True
                ' Bulk product selection is locked while an existing order is loaded.
                ' TabAdvanceOrdering_Selecting blocks the selection tab in that state as well.
                ctrlProductSelection.Enabled = False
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
                SetNavigationButtons(Utility.EnumDataMode.Edit)
                If mobjControlList("btnPrint") Is Nothing Then
                    UiCtrlGridBarRecord.btnPrint.Enabled = False
                Else
                    UiCtrlGridBarRecord.btnPrint.Enabled = True
                End If
                If mobjControlList("btnExport") Is Nothing Then
                    UiCtrlGridBarRecord.btnExport.Enabled = False
                Else
                    UiCtrlGridBarRecord.btnExport.Enabled = True
                End If
            ElseIf Mode.ToString = Utility.EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Utility.EnumDataMode.Edit)
                ctrlProductSelection.Enabled = False
            End If
            ' This final check runs for every mode, so export and print stay disabled for users
            ' without those rights even after the branches above.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBarRecord.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBarRecord.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            ' The exception goes back to the caller. ReSetControls, ShowDetail and the event
            ' handlers wrap their calls and show the message.
            Throw ex
        End Try
    End Sub

#End Region

#Region "Delete"

    ''' <summary>
    ''' Mode is forced to 1 so that FillModel, run inside IsValidate, keeps the loaded order's ID.
    ''' With "BackEndDeleteValidation" the field checks in IsValidate are skipped, and only the
    ''' closed-status check and the DAL delete check apply.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            Mode = 1
            ' When tab index 1 is showing, the order is reloaded from the selected list row first,
            ' so the model is built from saved values rather than unsaved edits.
            If TabAdvanceOrdering.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If
            If IsValidate(Utility.EnumDataMode.Edit, "BackEndDeleteValidation") = True Then
                Dim MyResult As DialogResult = DialogResult.Yes
                ' The confirmation defaults to the second button, so pressing Enter does not
                ' delete.
                MyResult = ModUtlGlobalFunctions.ShowConfirmationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If MyResult = DialogResult.Yes Then
                    Dim objDal As New AdvanceOrderingDAL
                    If objDal.Deleted(mobjModel) = True Then
                        ' The detail grid's current row is remembered and then clamped against the
                        ' reloaded grid. For example, row 5 with 3 rows after reload becomes 2.
                        ' With no rows, RowCount-1 is -1 and the row is left unset.
                        Dim intCRG As Integer = grdDtlRecord.Row
                        GetAllRecords()
                        ShowDetail()
                        If intCRG > grdDtlRecord.RowCount - 1 Then
                            intCRG = grdDtlRecord.RowCount - 1
                        End If
                        If intCRG >= 0 Then
                            grdDtlRecord.Row = intCRG
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure in validation, confirmation or the DAL call ends up here and reports
            ' False.
            txtRefNo.Focus()
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region "FillCombos"

    ''' <summary>
    ''' Each combo gets its own customer table. Two controls bound to one table share a single
    ''' position under the form's binding context, so separate tables keep the entry selection and
    ''' the filter selection independent.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim dt, dtFilter As DataTable
        Dim dr, drFilter As DataRow
        dt = (New CustomerDAL).GetAll("", "")
        dr = dt.NewRow
        dr.Item("Member ID") = 0
        dr.Item("Member Name") = gstrComboZeroIndexString
        ' The placeholder row at index 0 has Member ID 0. IsValidate rejects index 0 as "no
        ' customer", and GetAllRecords only filters by customer when the index is above 0.
        dt.Rows.InsertAt(dr, 0)

        With cboCustomer
            .DisplayMember = "Member Name"
            .ValueMember = "Member ID"
            .DataSource = dt
        End With
        dtFilter = (New CustomerDAL).GetAll("", "")
        drFilter = dtFilter.NewRow()
        With drFilter
            .Item("Member ID") = 0
            .Item("Member Name") = gstrComboZeroIndexString
        End With
        dtFilter.Rows.InsertAt(drFilter, 0)
        With cboCustomerRecord
            .DisplayMember = "Member Name"
            .ValueMember = "Member ID"
            .DataSource = dtFilter
        End With

    End Sub

#End Region

#Region "FillModel"

    ''' <summary>
    ''' Builds a fresh mobjModel on every call, so each caller gets a model matching the controls at
    ''' that moment. New orders draw the next number from the DAL. Existing orders keep their
    ''' displayed number and intPkId.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

            Dim tmeDate As DateTime = CBOCollectionDAL.GetServerDateTime
            mobjModel = New AdvanceOrdering
            With mobjModel
                If Mode = 0 Then
                    .OrderNo = CInt(AdvanceOrderingDAL.GetOrderNo)
                Else
                    .OrderNo = Convert.ToInt32(lblOrderNo.Text)
                    .OrderID = intPkId
                End If
                ' The picker's date and the server's time of day are joined as text and converted
                ' back. The order keeps the chosen day but the server's clock time.
                .OrderDate = dtpOrderDate.Value.Date & " " & Format(tmeDate, "hh:mm:ss tt")
                .DueDate = dtpDeliveryDate.Value.Date
                .MemberID = cboCustomer.SelectedValue
                .RefNo = txtRefNo.Text
                .Comments = txtComments.Text
                .ShopID = gObjUserInfo.ShopInfo.ShopID
                .Status = chkOrderStatus.Checked
                ' Detail IDs removed with the grid's Delete button are sent only when editing an
                ' existing order. FillModelDetail may then append zero-quantity lines to this
                ' list.
                If (Mode = 1 And Not strDeletedIds = "") Then
                    .DeletedIDs = strDeletedIds
                End If
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = TabPgAdvanceOrdering.Text
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.UserID = gObjUserInfo.UserID
                Dim dtDetail As DataTable
                dtDetail = grdDtlRecord.DataSource
                ' A new order sends every grid row as "Add". An existing order sends only Modified
                ' rows as "Edit" and Added rows as "Add", so unchanged lines are not resent.
                ' GetChanges returns Nothing when no row has that state, which is why both results
                ' are checked. Deleted rows match neither filter and reach the DAL only through
                ' DeletedIDs.
                If (Mode = 0) Then
                    FillModelDetail(mobjModel, dtDetail, "Add")
                Else
                    Dim dt As DataTable = dtDetail.GetChanges(DataRowState.Modified)
                    Dim dt1 As DataTable = dtDetail.GetChanges(DataRowState.Added)
                    If dt IsNot Nothing Then
                        If (dt.Rows.Count <> 0) Then
                            FillModelDetail(mobjModel, dt, "Edit")
                        End If
                    End If
                    If dt1 IsNot Nothing Then
                        If (dt1.Rows.Count <> 0) Then
                            FillModelDetail(mobjModel, dt1, "Add")
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "GetAllRecords"

    ''' <summary>
    ''' The filter is built as SQL text. The shop filter always applies. The date range applies
    ''' unless View All or All Dates is checked. The customer filter applies only when a real
    ''' customer is chosen.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim dtRecord As DataTable
        Dim strWhereClause As String = ""
        Try
            'Fill Grid All Record With Actual Data 
            strWhereClause = " Where (tblAdvanceOrder.shop_id='" & gObjUserInfo.ShopInfo.ShopID & "')"
            If chkViewAll.Checked = False Then
                If chkAllDates.Checked = False Then
                    ' The range runs from midnight of the first day to 11:59:59 PM of the end day,
                    ' so orders on both end days are included whatever their time.
                    strWhereClause &= " And tblAdvanceOrder.order_date >= '" + dtpFirst.Value.Date.ToString("yyyy-MM-dd") + " 12:00 AM' And tblAdvanceOrder.Order_date <= '" + dtpEnd.Value.Date.ToString("yyyy-MM-dd") & " 11:59:59 PM'"
                End If
            End If
            If cboCustomerRecord.SelectedIndex > 0 Then
                strWhereClause += " And (tblAdvanceOrder.Member_ID=" & CInt(cboCustomerRecord.SelectedValue) & ")"
            End If
            dtRecord = (New AdvanceOrderingDAL).GetAll(strWhereClause)
            grdAllRecord.DataSource = dtRecord
            ' RetrieveStructure rebuilds the columns from the new table, and ApplyGridSettings
            ' then restores widths, formats and hidden columns.
            grdAllRecord.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "IsValidate"

    ''' <summary>
    ''' The field checks run only for New or Edit with condition "" or "BackEndUpdateValidation".
    ''' They run in this order: shop, customer, at least one line, positive total quantity,
    ''' closed-order rule, date order. The first failure shows a message, sets focus and returns
    ''' False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If (Mode = Utility.EnumDataMode.New Or Mode = Utility.EnumDataMode.Edit) And (Condition = "" Or Condition = "BackEndUpdateValidation") Then
                If gObjUserInfo.ShopInfo.ShopID = 0 Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgShopSelectionValidation"))
                    Return False
                End If
                If cboCustomer.SelectedIndex <= 0 Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgCustomerValidation")) 'please select Customer
                    cboCustomer.Focus()
                    Return False
                End If
                If grdDtlRecord.RecordCount = 0 Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgOneRecordValidation"))
                    uiCtrlProductCode.Focus()
                    Return False
                End If

                ' Reads the total row's sum of OrderQty, which exists because
                ' ApplyDetailGridSettings sets a Sum aggregate. For example, a total of "0" gives
                ' 0 and the order is rejected.
                If CInt(Val(grdDtlRecord.GetTotalRow.Cells(EnumDtlGrid.OrderQty).Text)) <= 0 Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgQtyZeroValidation"))
                    grdDtlRecord.Row = 0
                    grdDtlRecord.Col = EnumDtlGrid.OrderQty
                    Return False
                End If
                If Mode = Utility.EnumDataMode.Edit Then
                    ' A saved status of "Close" with the checkbox still checked means the order
                    ' would be saved as closed again, so the update is refused. Unchecking the box
                    ' to reopen the order lets it through.
                    If grdAllRecord.GetValue(EnumGridAll.Status).ToString = "Close" Then
                        If chkOrderStatus.Checked = True Then
                            ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgCntUpdClosedOrder"))
                            Return False
                        End If
                    End If
                End If
                ' Only the order date is truncated to midnight, so a delivery on the same day
                ' passes, and a delivery on any earlier day is rejected.
                If dtpOrderDate.Value.Date > dtpDeliveryDate.Value Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgDeliveryDateMustGrtThenOrderDate"))
                    dtpDeliveryDate.Focus()
                    Return False
                End If
            End If
            ' FillModel runs for every mode that reaches this point, including delete, so the DAL
            ' checks and calls below all see a model built from the current controls.
            FillModel()

            If Condition = "BackEndDeleteValidation" Then
                ' Closed orders cannot be deleted. For open orders the DAL decides whether the
                ' delete may go ahead.
                If grdAllRecord.GetValue(EnumGridAll.Status) = "Close" Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgCntDelClosedOrder"))
                    Return False
                End If
                Return (New AdvanceOrderingDAL).IsValidateForDelete(mobjModel)
            End If
            Return True
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
            Return False
        End Try

    End Function
#End Region

#Region "ReSetControls"

    ''' <summary>
    ''' Returns the form to a blank new order: Mode 0, no key, no pending deletions, and today's
    ''' server date in both pickers. The product code control is also cleared.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            Mode = 0
            intPkId = 0
            strDeletedIds = String.Empty
            grdDtlRecord.DataSource = Nothing
            cboCustomer.SelectedIndex = 0
            txtRefNo.Text = String.Empty
            txtComments.Text = String.Empty
            lblOrderNo.Text = String.Empty

            dtpOrderDate.Value = CBOCollectionDAL.GetServerDateTime
            dtpDeliveryDate.Value = CBOCollectionDAL.GetServerDateTime
            chkOrderStatus.Checked = False
            With uiCtrlProductCode
                .Text = String.Empty
                .ProductCode = String.Empty
                .ProductID = 0
                .SizeID = 0
                .CombinitionID = 0
                .ProductItemID = 0
                .EditMask = ModUtlGlobalFunctions.GetProductCodeMask(False)
            End With
            gboxProduct.Enabled = True
            cboCustomer.Focus()
            ' With an empty grid and ProductItemID 0, this rebinds the detail grid to whatever
            ' GetDetail returns for item 0 and reapplies the detail grid settings.
            GetDetailRecords()
            ' Mode is 0 here, so this passes the EnumDataMode value 0 to ApplySecurity, which sets
            ' the buttons for that mode.
            ApplySecurity(Mode)
            ' The form ends on tab index 1, the same tab ShowDetail's callers, LoadProducts and
            ' grdAllRecord_DoubleClick switch to for entry.
            If TabAdvanceOrdering.SelectedIndex <> 1 Then
                TabAdvanceOrdering.SelectTab(1)
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub



#End Region

#Region "Save"

    ''' <summary>
    ''' Validates as a new order, which also builds mobjModel. Confirmation is asked only when the
    ''' global save-confirmation flag is on. Without it, MyResult stays Yes.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(Utility.EnumDataMode.New, "") = True Then
                Dim MyResult As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    MyResult = ModUtlGlobalFunctions.ShowConfirmationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If MyResult = DialogResult.Yes Then
                    If (New AdvanceOrderingDAL).Add(mobjModel) = True Then
                        Dim i As Int16
                        GetAllRecords()
                        ' After reloading the list, the loop finds the row whose order ID equals
                        ' the model's OrderID after Add and selects it, so ShowDetail loads the
                        ' saved order.
                        For i = 0 To grdAllRecord.RowCount - 1
                            If grdAllRecord.GetRow(i).Cells(EnumGridAll.orderID).Value = mobjModel.OrderID Then
                                grdAllRecord.Row = i
                                Exit For
                            End If
                        Next
                        ShowDetail()
                        ' The list stays on the saved order while the entry controls go back to a
                        ' blank new order. The "0" argument only fills the unused Condition
                        ' parameter.
                        ReSetControls(0)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Both branches show the message and focus the reference number. They differ only in
            ' which happens first.
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
                txtRefNo.Focus()
            Else
                txtRefNo.Focus()
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
            End If
        End Try
    End Function

#End Region

#Region "SetButtonImages"

    ''' <summary>
    ''' Both print buttons use the shared large operation-bar image list, which must already hold a
    ''' "Print" key.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnPrintOrder.ImageList = gobjMyBigImageListForOperationBar
        btnPrintOrder.ImageKey = "Print"
        btnPrintOrderNew.ImageList = gobjMyBigImageListForOperationBar
        btnPrintOrderNew.ImageKey = "Print"
    End Sub

#End Region

#Region "SetConfigurationBaseSetting"

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

#End Region

#Region "SetNavigationButtons"

    ''' <summary>
    ''' Only New and Edit change the buttons. Any other mode leaves them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            'Set the Navigation Buttons With Respect To Modes
            If Mode = Utility.EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Update"

    ''' <summary>
    ''' When tab index 2 is showing, the order is reloaded from the list row first, so validation
    ''' and the model start from the selected record.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If TabAdvanceOrdering.SelectedIndex = 2 Then
                ShowDetail("ButtonClick")
            End If
            ' "BackEndUpdateValidation" runs the full field checks, including the closed-order
            ' rule, and builds mobjModel.
            If IsValidate(Utility.EnumDataMode.Edit, "BackEndUpdateValidation") = True Then
                Dim MyResult As DialogResult = DialogResult.Yes
                MyResult = ModUtlGlobalFunctions.ShowConfirmationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If MyResult = DialogResult.Yes Then
                    Dim i As Int16
                    If (New AdvanceOrderingDAL).Update(mobjModel) = True Then
                        GetAllRecords()
                        ' The updated order is found again by ID in the refreshed list and
                        ' reloaded, because GetAllRecords rebinds the grid and loses the current
                        ' row.
                        For i = 0 To grdAllRecord.RowCount - 1
                            If grdAllRecord.GetRow(i).Cells(EnumGridAll.orderID).Value = mobjModel.OrderID Then
                                grdAllRecord.Row = i
                                Exit For
                            End If
                        Next
                        ShowDetail()
                        If gblnShowAfterUpdateMessages Then
                            ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
                txtRefNo.Focus()
            Else
                txtRefNo.Focus()
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
            End If
        End Try
    End Function

#End Region

#Region "IReportInterface"

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Collects the report file path, the stored procedure arguments and display flags into one
    ''' Hashtable. The table is stored under the ReportParameters key of the shared application
    ''' hashtable. It reads mobjModel, so FillModel must run first. btnPrintOrder_Click calls
    ''' FillModel first and opens rptViewer after this method.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim htParameters As New Hashtable
            htParameters.Add("ReportPath", "\Shop Activiites\crptAdvanceOrder.rpt")
            ' @Flag is 0 when product_code_only is "TRUE" in any letter case, otherwise 1.
            htParameters.Add("@Flag", IIf(UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1))
            htParameters.Add("@OrderId", mobjModel.OrderID)
            htParameters.Add("@ShopID", mobjModel.ShopID)
            ' The quantity decimal count is passed under this key as is.
            htParameters.Add("blnEnablePointInQty", gintQtyRound)
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                htParameters.Add("ShowHeader", True)
            Else
                htParameters.Add("ShowHeader", False)
            End If
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) Then
                htParameters.Add("ShowAddress", True)
            Else
                htParameters.Add("ShowAddress", False)
            End If
            htParameters.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            htParameters.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            ' Print and export rights are passed as the strings "True" or "False", using the same
            ' mobjControlList test as ApplySecurity.
            If mobjControlList("btnPrint") Is Nothing Then
                htParameters.Add("PrintRights", "False")
            Else
                htParameters.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                htParameters.Add("ExportRights", "False")
            Else
                htParameters.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportParameters, htParameters)
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#End Region

#Region "Functions"

    ''' <summary>
    ''' Adds the product currently in uiCtrlProductCode to the detail grid. If a line with the same
    ''' Product Item ID already exists, it can raise that line's quantity by one instead of adding
    ''' another line.
    ''' </summary>
    Private Sub GetDetailRecords(Optional ByVal Condition As String = "")
        Dim intShopID As Integer
        Dim dtRecord, dtsource, dtTemp As DataTable
        ' MyResult starts at 0, which is not DialogResult.Yes (6). When the duplicate prompt is
        ' turned off in configuration, the loop exits on the first match and a second line for the
        ' same product is added below.
        Dim MyResult As New MessageBoxButtons
        Dim dr As DataRow
        Try
            'Below Code Used for Select Existing Record In Grid and Increase the Qty By One.

            If grdDtlRecord.RecordCount > 0 Then
                dtsource = grdDtlRecord.DataSource
                For Each dr In dtsource.Rows
                    ' Rows deleted in edit mode stay in the table with Deleted state, and reading
                    ' their values would fail, so they are skipped.
                    If dr.RowState <> DataRowState.Deleted Then
                        If uiCtrlProductCode.ProductItemID = CInt(dr.Item("Product Item ID").ToString) Then
                            If CType(GetSystemConfigurationValue("IsShowMessageonduplicateEntry"), Boolean) = True Then
                                MyResult = MessageBox.Show("This product is already entered. Current Qty is " & dr.Item("Order Qty").ToString & ", Do you want to add more quantity?", "Confirmation", MessageBoxButtons.YesNo)
                            End If
                            If MyResult = Windows.Forms.DialogResult.Yes Then
                                ' For example, quantity 2 at rate 150 becomes quantity 3 and total
                                ' 450. Exit Sub then skips the database lookup completely.
                                dr.Item("Order Qty") = CInt(dr.Item("Order Qty").ToString) + 1
                                dr.Item("Total") = dr.Item("Order Qty").ToString * dr.Item("Product Rate").ToString
                                grdDtlRecord.Refresh()
                                Exit Sub
                            Else
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
            intShopID = gObjUserInfo.ShopInfo.ShopID
            ' Fetches the product's row for this shop. Columns 6, 7 and 8 are ProductRate,
            ' OrderQty and Total in EnumDtlGrid order.
            dtRecord = (New AdvanceOrderingDAL).GetDetail(intShopID, uiCtrlProductCode.ProductItemID, "")
            If dtRecord.Rows.Count > 0 Then
                If uiCtrlProductCode.WhichKeyPressed = uiCtrlProductCode.SKUShopWiseHelpKeyWithQty Then
                    'and product help key with qty is pressed
                    'it means that qty is available in txtQty.text
                    dtRecord.Rows(0).Item(7) = uiCtrlProductCode.Qty
                    ' The help key with quantity supplies the typed quantity. For example, 4 at
                    ' rate 25.5 gives a total of 102.
                    dtRecord.Rows(0).Item(8) = CDbl(dtRecord.Rows(0).Item(7)) * CDbl(dtRecord.Rows(0).Item(6))
                Else
                    'help key is pressed
                    dtRecord.Rows(0).Item(7) = 1
                    ' Any other way of choosing the product starts the line at quantity 1, so its
                    ' total equals the rate.
                    dtRecord.Rows(0).Item(8) = CDbl(dtRecord.Rows(0).Item(7)) * CDbl(dtRecord.Rows(0).Item(6))
                End If
            End If
            ' The first product binds the fetched table directly. Later products import its first
            ' row into the existing table, so earlier lines and their row states are kept.
            If grdDtlRecord.RowCount = 0 Then
                grdDtlRecord.DataSource = dtRecord
            Else
                ' An unknown product adds nothing and leaves the grid as it is.
                If dtRecord.Rows.Count = 0 Then Exit Sub
                dtTemp = New DataTable
                dtTemp = grdDtlRecord.DataSource
                dtTemp.ImportRow(dtRecord.Rows(0))
                grdDtlRecord.DataSource = dtTemp
            End If
            grdDtlRecord.RetrieveStructure()
            ApplyDetailGridSettings()
            ' Moves to the newest line so the user can see what was just added.
            If grdDtlRecord.RecordCount > 1 Then
                grdDtlRecord.MoveLast()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Formats the detail grid after each RetrieveStructure and after a re-login. It hides the key
    ''' columns and sets number formats from the global decimal counts. Only OrderQty is editable. A
    ''' Delete button column is added, and the captions are applied last.
    ''' </summary>
    Private Sub ApplyDetailGridSettings(Optional ByVal Condition As String = "") 'will apply the grid settings of the detail grid

        Dim dv As DataView
        Try
            With grdDtlRecord.RootTable

                .Columns(EnumDtlGrid.OrderDetailID).FormatString = ""
                .Columns(EnumDtlGrid.OrderDetailID).Visible = False
                .Columns(EnumDtlGrid.ProductItemID).FormatString = ""
                .Columns(EnumDtlGrid.ProductItemID).Visible = False
                .Columns(EnumDtlGrid.ProductType).FormatString = ""
                .Columns(EnumDtlGrid.ProductType).Visible = False

                ' The checkbox controls name, size and color here, but the product_code_only
                ' setting below overrides size and color.
                .Columns(EnumDtlGrid.ProductName).Visible = chkProductDetail.Checked
                .Columns(EnumDtlGrid.Size).Visible = chkProductDetail.Checked
                .Columns(EnumDtlGrid.Color).Visible = chkProductDetail.Checked

                .Columns(EnumDtlGrid.OrderQty).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                .Columns(EnumDtlGrid.OrderQty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                ' With gintQtyRound 0 the format is "###,###,##0". With 2 it is "###,###,##0.00".
                .Columns(EnumDtlGrid.OrderQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                .Columns(EnumDtlGrid.OrderQty).MaxLength = 8
                .Columns(EnumDtlGrid.OrderQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))

                .Columns(EnumDtlGrid.ProductRate).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                .Columns(EnumDtlGrid.ProductRate).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                .Columns(EnumDtlGrid.ProductRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                .Columns(EnumDtlGrid.ProductRate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))

                .Columns(EnumDtlGrid.Total).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                .Columns(EnumDtlGrid.Total).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                .Columns(EnumDtlGrid.Total).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                .Columns(EnumDtlGrid.Total).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))

                .Columns(EnumDtlGrid.ProductItemID).Selectable = False
                .Columns(EnumDtlGrid.ProductCode).Selectable = False
                .Columns(EnumDtlGrid.ProductName).Selectable = False
                .Columns(EnumDtlGrid.Color).Selectable = False
                .Columns(EnumDtlGrid.Size).Selectable = False
                .Columns(EnumDtlGrid.Total).Selectable = False
                .Columns(EnumDtlGrid.ProductRate).Selectable = False
                ' OrderQty is the only selectable column, so grdDtlRecord_CellUpdated only has to
                ' recompute Total when a quantity changes.
                .Columns(EnumDtlGrid.OrderQty).Selectable = True
                .Columns(EnumDtlGrid.OrderQty).CellStyle.BackColor = gobjRequiredFieldtBKColor
                ' These sums fill the total row, and IsValidate reads the OrderQty total from it.
                .Columns(EnumDtlGrid.OrderQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .Columns(EnumDtlGrid.Total).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .Columns.Add("Delete", Janus.Windows.GridEX.ColumnType.Text)
                .Columns("Delete").ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ButtonCell
                'Added to change the caption according to Language Selection
                dv = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataDictionary.ToString), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
                ' If the dictionary has no entry, the failure is swallowed and the button keeps
                ' its default text.
                Try
                    .Columns("Delete").ButtonText = dv(0)(gstrSystemLanguage).ToString()
                Catch ex As Exception

                End Try
            End With
            grdDtlRecord.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            ' Any value other than exactly "False" hides size and color.
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = True
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = True
            Else
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = False
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = False
            End If
            ' Captions are applied after all the settings above, so configured captions replace
            ' the data table's column names.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, grdDtlRecord.Name, grdDtlRecord, "")
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected list row into the entry controls and that order's lines into the detail
    ''' grid. An empty list resets the form to a new order, and a loaded order switches Mode to 1.
    ''' </summary>
    Private Sub ShowDetail(Optional ByVal Condition As String = "") 'Shows Grid data into Screen Controls
        Dim dtDetailRecord As DataTable
        Try
            If grdAllRecord.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If
            Mode = 1
            ' On a total row, the selection moves up one row and the method returns without
            ' loading anything.
            If grdAllRecord.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecord.Row = grdAllRecord.Row - 1
                Exit Sub
            End If
            With grdAllRecord
                intPkId = IIf(IsDBNull((grdAllRecord.GetValue(EnumGridAll.orderID).ToString)), 0, Convert.ToInt32(grdAllRecord.GetValue(EnumGridAll.orderID).ToString))
                txtRefNo.Text = IIf(IsDBNull((grdAllRecord.GetValue(EnumGridAll.RefNo).ToString)), " ", grdAllRecord.GetValue(EnumGridAll.RefNo).ToString)
                txtComments.Text = IIf(IsDBNull((grdAllRecord.GetValue(EnumGridAll.Comments).ToString)), " ", grdAllRecord.GetValue(EnumGridAll.Comments).ToString)
                ' The customer is selected by display name rather than ID, so FillModel's MemberID
                ' comes from the combo item with that name.
                cboCustomer.Text = IIf(IsDBNull((grdAllRecord.GetValue(EnumGridAll.MemberName).ToString)), " ", grdAllRecord.GetValue(EnumGridAll.MemberName).ToString)
                dtpOrderDate.Value = CDate(IIf(IsDBNull((grdAllRecord.GetValue(EnumGridAll.orderDate).ToString)), " ", grdAllRecord.GetValue(EnumGridAll.orderDate).ToString))
                dtpDeliveryDate.Value = CDate(IIf(IsDBNull((grdAllRecord.GetValue(EnumGridAll.DueDate).ToString)), " ", grdAllRecord.GetValue(EnumGridAll.DueDate).ToString))
                ' Only the status text "Open" leaves the box unchecked. Any other status checks
                ' it.
                chkOrderStatus.Checked = IIf(grdAllRecord.GetValue(EnumGridAll.Status).ToString = "Open", False, True)
                lblOrderNo.Text = IIf(IsDBNull((grdAllRecord.GetValue(EnumGridAll.OrderNo).ToString)), " ", grdAllRecord.GetValue(EnumGridAll.OrderNo).ToString)
                uiCtrlProductCode.ProductCode = String.Empty
                uiCtrlProductCode.Text = String.Empty
                ' A fresh copy of the lines is loaded next, so deletions still pending from the
                ' previous order are discarded.
                strDeletedIds = String.Empty
            End With

            'Show Detail On Running basis and Fill the Detail Grid With Actual Data on Same basis
            dtDetailRecord = (New AdvanceOrderingDAL).RetrieveRecord(intPkId, gObjUserInfo.ShopInfo.ShopID)
            grdDtlRecord.DataSource = dtDetailRecord
            grdDtlRecord.RetrieveStructure()
            ApplyDetailGridSettings()
            ' Edit rights are applied only when the order has lines.
            If grdDtlRecord.RecordCount > 0 Then
                ApplySecurity(Utility.EnumDataMode.Edit)
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the detail grid with every product matching ctrlProductSelection's filter for this
    ''' shop. Each line comes back as its own row.
    ''' </summary>
    Private Sub LoadProducts()
        Dim intShopID As Integer
        Dim dt As DataTable
        Try
            intShopID = gObjUserInfo.ShopInfo.ShopID
            ModUtlGlobalFunctions.ShowProgressBar("", Me)
            ' DoEvents lets the progress bar draw before the blocking query.
            System.Windows.Forms.Application.DoEvents()
            dt = New AdvanceOrderingDAL().GetDetail(intShopID, ctrlProductSelection.WhereString)
            ' An empty result is still bound, so the grid is cleared and keeps its columns, and
            ' the user stays on the current tab.
            If dt.Rows.Count = 0 Then
                grdDtlRecord.DataSource = dt
                ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgRecordNoFoundValidatin"))
                Cursor = Cursors.Default
            Else
                'if records found show first screen
                grdDtlRecord.DataSource = dt
                Cursor = Cursors.Default
                TabAdvanceOrdering.SelectedIndex = 1
            End If
            grdDtlRecord.RetrieveStructure()
            ApplyDetailGridSettings()
            If grdDtlRecord.RecordCount > 1 Then
                grdDtlRecord.MoveLast()
            End If
            ModUtlGlobalFunctions.EndProgressBar(Me)
        Catch ex As Exception
            ' The progress bar is closed before the error goes back to the caller, so a failure
            ' does not leave it open.
            ModUtlGlobalFunctions.EndProgressBar(Me)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Turns each live grid row into an AdvanceOrderingDetail tagged with RowState ("Add" or
    ''' "Edit"). In edit mode a row whose quantity is 0 is treated as a removal instead.
    ''' </summary>
    Private Sub FillModelDetail(ByRef objModel As Model.AdvanceOrdering, ByVal dtSet As DataTable, ByVal RowState As String)
        Dim tmeDateTime As DateTime
        Try
            tmeDateTime = CBOCollectionDAL.GetServerDateTime
            Dim dr As DataRow
            With objModel
                For Each dr In dtSet.Rows
                    If dr.RowState <> DataRowState.Deleted Then
                        ' In new mode a zero-quantity line is simply skipped.
                        If CInt(dr.Item("Order Qty")) > 0 Then
                            .AODetail = New AdvanceOrderingDetail
                            If Mode = 1 Then
                                ' A missing detail ID becomes 0, which marks a line that has not
                                ' been saved yet.
                                .AODetail.Order_Detail_ID = IIf(IsDBNull(dr.Item("OrderDetailID")), 0, dr.Item("OrderDetailID"))
                            End If
                            .AODetail.Product_Item_ID = CInt(dr.Item("Product Item ID"))
                            .AODetail.order_Qty = CDbl(dr.Item("Order Qty"))
                            .AODetail.Product_Unit_Price = CDbl(dr.Item("Product Rate"))
                            .AODetail.shop_ID = gObjUserInfo.ShopInfo.ShopID
                            .AODetail.RowState = RowState
                            ' A new AODetail is created for each row, so each entry in the list is
                            ' a separate object.
                            .AdvanceOrderDetail.Add(.AODetail)
                        ElseIf Mode = 1 And dr.Item("OrderDetailID") > 0 Then
                            If .DeletedIDs = String.Empty Then
                                .DeletedIDs = dr.Item("OrderDetailID").ToString
                            Else
                                .DeletedIDs &= "," & dr.Item("OrderDetailID").ToString
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four navigation buttons and tells them apart by name. Previous and
    ''' Next stop at the ends. ShowDetail then loads whichever row is current.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btn As Button = CType(sender, Button)
            If btn.Name = btnFirst.Name Then
                grdAllRecord.Row = 0
            ElseIf btn.Name = btnPrevious.Name Then
                If grdAllRecord.Row > 0 Then
                    grdAllRecord.Row = grdAllRecord.Row - 1
                End If
            ElseIf btn.Name = btnNext.Name Then
                If grdAllRecord.Row < grdAllRecord.RowCount - 1 Then
                    grdAllRecord.Row = grdAllRecord.Row + 1
                End If
            ElseIf btn.Name = btnLast.Name Then
                grdAllRecord.Row = grdAllRecord.RowCount - 1
            End If
            ShowDetail()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnLoadProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadProduct.Click
        ' An existing order cannot be bulk-loaded, so the button only switches to the entry tab.
        If Mode = 1 Then
            TabAdvanceOrdering.SelectedIndex = 1
        Else
            ' A new order needs at least one selected line item before products can be loaded.
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgValueRequired")) 'Value Required
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Exit Sub
            End If
            LoadProducts()
        End If
    End Sub

    Private Sub btnPrintOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintOrder.Click
        Dim objrptView As rptViewer
        Try

            ' Printing needs at least one line in the detail grid.
            If grdDtlRecord.RowCount <= 0 Then
                ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgRecordNoFoundValidatin")) 'No Record Found for Printing.
                Exit Sub
            End If
            ' The model is rebuilt from the controls so the report parameters use the values
            ' currently shown.
            FillModel()
            FunAddReportPramaters()
            objrptView = New rptViewer
            objrptView.Text = Me.Text
            objrptView.Show()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all six action buttons and tells them apart by name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, btnUpdate.Click, btnNew.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btn As Button = CType(sender, Button)
            If btn.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btn.Name = btnSave.Name Then
                Me.Save()
            ElseIf btn.Name = btnUpdate.Name Then
                ' Update and Delete need a selected order in the list, so they do nothing when the
                ' list is empty.
                If grdAllRecord.RecordCount = 0 Then Exit Sub
                Me.Update()
            ElseIf btn.Name = btnDelete.Name Then
                If grdAllRecord.RecordCount = 0 Then
                    Exit Sub
                End If
                Me.Delete()
            ElseIf btn.Name = btnCancel.Name Then
                ' Cancel reloads the selected order and drops unsaved edits. With an empty list,
                ' ShowDetail resets to a blank order.
                ShowDetail()
            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The list is refreshed only while it is showing, at tab index 2.
    ''' </summary>
    Private Sub cboCustomerRecord_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomerRecord.SelectedIndexChanged
        Try
            If TabAdvanceOrdering.SelectedIndex = 2 Then
                GetAllRecords()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The branch is chosen by the checkbox caption, so only boxes captioned exactly "View All" and
    ''' "All Date" get special handling. The list is refreshed in every case.
    ''' </summary>
    Private Sub chkViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewAll.CheckedChanged, chkAllDates.CheckedChanged
        Try
            Dim ChkBox As CheckBox = CType(sender, CheckBox)
            If ChkBox.Text = "View All" Then
                cboCustomerRecord.SelectedIndex = 0
                ' Setting chkAllDates re-enters this handler through its CheckedChanged event, and
                ' that branch clears chkViewAll.
                chkAllDates.Checked = True
            ElseIf ChkBox.Text = "All Date" Then
                chkViewAll.Checked = False
                If ChkBox.Checked Then
                    ' With all dates selected, the pickers are disabled because GetAllRecords
                    ' ignores them.
                    dtpFirst.Enabled = False
                    dtpEnd.Enabled = False
                Else
                    dtpFirst.Enabled = True
                    dtpEnd.Enabled = True
                End If
            End If
            GetAllRecords()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkHoldProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHoldProduct.CheckedChanged
        Try
            uiCtrlProductCode.AllowHold = chkHoldProduct.Checked
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkKeepFocus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepFocus.CheckedChanged
        Try
            uiCtrlProductCode.KeepFocus = chkKeepFocus.Checked
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same visibility rule as ApplyDetailGridSettings: the checkbox controls name,
    ''' size and color unless product_code_only hides size and color.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            grdDtlRecord.RootTable.Columns(EnumDtlGrid.ProductName).Visible = chkProductDetail.Checked
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = chkProductDetail.Checked
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = chkProductDetail.Checked
            Else
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = False
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = False
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The list is refreshed on leaving a date picker only when the range is not inverted and the
    ''' list tab is showing.
    ''' </summary>
    Private Sub dtpFirst_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFirst.LostFocus
        Try
            If dtpFirst.Value.Date > dtpEnd.Value.Date Then
                Exit Sub
            End If
            If TabAdvanceOrdering.SelectedIndex = 2 Then
                GetAllRecords()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub dtpEnd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd.LostFocus
        Try
            If dtpFirst.Value.Date > dtpEnd.Value.Date Then
                Exit Sub
            End If
            If TabAdvanceOrdering.SelectedIndex = 2 Then
                GetAllRecords()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each time the form is activated it shows the MDI shop combo. With no shop chosen, it prompts
    ''' the user and focuses the parent's shop dropdown. That requires MdiParent to be MDIParent1.
    ''' </summary>
    Private Sub frmAdvanceOrdering_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ModUtlGlobalFunctions.SetShopComboOnMDI(True)
            If gObjUserInfo.ShopInfo.ShopID = 0 Then
                ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgNoShopSelected"))
                CType(MdiParent, MDIParent1).ddlShop.Visible = True
                CType(MdiParent, MDIParent1).ddlShop.Focus()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The keyboard shortcuts mirror the buttons and run only when the matching button is enabled,
    ''' so ApplySecurity governs them too. Ctrl+E switches to the entry tab instead of reloading the
    ''' order.
    ''' </summary>
    Private Sub frmAdvanceOrdering_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then
                    TabAdvanceOrdering.SelectedTab = TabPgAdvanceOrdering
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order. Rights are loaded first because ReSetControls calls
    ''' ApplySecurity, which reads mobjControlList. Combos are filled before ReSetControls selects
    ''' index 0.
    ''' </summary>
    Private Sub frmAdvanceOrdering_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            ctrlProductSelection.ConfigureControl()
            With ctrlProductSelection
                .lstLineItems.ShowResetAllButton = False
                .lstLineItems.ShowAddNewButton = False
            End With
            uiCtrlProductCode.EditMask = ModUtlGlobalFunctions.GetProductCodeMask(False)
            FillCombos()
            ReSetControls()
            ' Both filter dates start at the server's current date, so the first list covers that
            ' single day unless All Dates is checked.
            dtpFirst.Value = CBOCollectionDAL.GetServerDateTime
            dtpEnd.Value = CBOCollectionDAL.GetServerDateTime
            ' Setting this box raises its CheckedChanged handler, which updates the detail grid's
            ' column visibility.
            chkProductDetail.Checked = CBool(GetSystemConfigurationValue("Product_Detail"))
            GetAllRecords()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click opens the selected order on the entry tab.
    ''' </summary>
    Private Sub grdAllRecord_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecord.DoubleClick
        Try
            TabAdvanceOrdering.SelectedIndex = 1
            ShowDetail()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAllRecord_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecord.SelectionChanged
        Try
            ' The detail grid follows the list selection only while the list tab, index 2, is
            ' showing.
            If TabAdvanceOrdering.SelectedIndex <> 2 Then Exit Sub
            If grdAllRecord.RecordCount = 0 Then
                grdDtlRecord.DataSource = Nothing
                ApplySecurity(Utility.EnumDataMode.New)
            Else
                ShowDetail()
                ApplySecurity(Utility.EnumDataMode.Edit)
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only quantity cells are editable, so this keeps Total equal to OrderQty × ProductRate. For
    ''' example, quantity 3 at rate 40 gives 120. Column 8 is EnumDtlGrid.Total.
    ''' </summary>
    Private Sub grdDtlRecord_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecord.CellUpdated
        Try
            'update the Total col of DetailRecord grid if the Qty of any Row is changed.
            Const intTotalCol As Integer = 8
            If e.Column.Index = EnumDtlGrid.OrderQty Then
                With grdDtlRecord
                    .SetValue(intTotalCol, CDbl(.GetValue(EnumDtlGrid.OrderQty)) * CDbl(.GetValue(EnumDtlGrid.ProductRate)))
                End With
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the current detail line. For a saved line of an existing order, the DAL is asked
    ''' first whether the item may be removed. Its arguments are the order ID, the shop and the
    ''' Product Item ID from column 1.
    ''' </summary>
    Private Sub grdDtlRecord_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecord.ColumnButtonClick
        'delets the record from the detail grid when clicked on "Delete" button
        Try
            If Mode = 1 Then
                If CInt(grdDtlRecord.GetValue(0)) > 0 Then
                    Dim objDal As New DAL.AdvanceOrderingDAL
                    If Not objDal.IsValidateForDeleteItem(CDbl(intPkId), gObjUserInfo.ShopInfo.ShopID, CDbl(grdDtlRecord.GetValue(1))) Then
                        Exit Sub
                    End If
                End If
            End If
            ' Deletion is allowed only for the duration of this call, so users cannot delete lines
            ' by any other means.
            grdDtlRecord.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            If (Mode = 1 And Not (CInt(grdDtlRecord.GetValue(0)) = 0)) Then
                If strDeletedIds = String.Empty Then
                    strDeletedIds = grdDtlRecord.GetValue(0).ToString
                Else
                    strDeletedIds = strDeletedIds & "," & grdDtlRecord.GetValue(0).ToString
                End If
            End If
            grdDtlRecord.Delete()
            Dim dtSource As DataTable
            dtSource = CType(grdDtlRecord.DataSource, DataTable)
            'Accept changes in data table
            If Mode = 0 Then
                dtSource.AcceptChanges()
            End If
            grdDtlRecord.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks every key except digits, the decimal point and backspace (character code 8). InStr
    ''' returns 0 when the character is not in the allowed list, and setting Handled discards it.
    ''' </summary>
    Private Sub grdDtlRecord_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdDtlRecord.KeyPress
        'Asc function returns the character values of its ANSI character code
        If Asc(e.KeyChar) <> 8 Then
            Dim strNumber As String = "0123456789."
            'Now the InStr function returns a value which shows weather user has entered any character other then backspace and decimal passed or not
            If Not InStr(1, strNumber, e.KeyChar) <> 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A null value quietly falls back to the previous value. A single space or non-numeric text is
    ''' reverted and the edit is cancelled, so quantities stay numeric for grdDtlRecord_CellUpdated
    ''' and FillModelDetail.
    ''' </summary>
    Private Sub grdDtlRecord_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdDtlRecord.UpdatingCell
        Try
            If IsDBNull(e.Value) Then
                e.Value = e.InitialValue
            ElseIf e.Value.ToString = " " Then
                e.Value = e.InitialValue
                e.Cancel = True
            ElseIf Not IsNumeric(e.Value) Then
                e.Value = e.InitialValue
                e.Cancel = True
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub

    Private Sub TabAdvanceOrdering_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabAdvanceOrdering.Selecting
        Try
            ' Opening tabPgRecord loads the selected order, or clears the detail grid and sets
            ' new-order rights when the list is empty.
            If e.TabPage Is tabPgRecord Then
                If grdAllRecord.RecordCount = 0 Then
                    grdDtlRecord.DataSource = Nothing
                    ApplySecurity(Utility.EnumDataMode.New)
                Else
                    ShowDetail()
                    ApplySecurity(Utility.EnumDataMode.Edit)
                End If
            ElseIf e.TabPage Is tabPgSelect And Mode = Utility.EnumDataMode.Edit Then
                e.Cancel = True
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the product code control once a product is chosen, and adds it to the order.
    ''' </summary>
    Private Sub uiCtrlProductCode_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct
        Try
            GetDetailRecords()
            If chkKeepFocus.Checked Then
                ' Focus goes to the label and a Tab key is sent, so focus moves on to the next
                ' control in tab order.
                Me.ActiveControl = lblProduct
                SendKeys.Send("{Tab}")
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' After the screen is unlocked, rights are reloaded for the user who logged in and the detail
    ''' grid settings are reapplied. The parent's product information is refreshed.
    ''' </summary>
    Private Sub UiCtrlScreenLock_GetLogIn() Handles UiCtrlScreenLock.GetLogIn
        mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
        ApplyDetailGridSettings()
        CType(MdiParent, MDIParent1).SetProductInformation()
    End Sub

#End Region

#Region "Declarations"

    ''' <summary>
    ''' Holds the names of the controls the user may use. ApplySecurity and FunAddReportPramaters
    ''' test each name, and a missing name means not permitted.
    ''' </summary>
    Dim mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt by FillModel and read by the DAL calls, the delete check and the report parameters.
    ''' </summary>
    Dim mobjModel As Model.AdvanceOrdering
    ''' <summary>
    ''' A comma-separated list of saved detail IDs removed with the grid's Delete button. It is
    ''' cleared by ReSetControls and ShowDetail.
    ''' </summary>
    Private strDeletedIds As String
    ''' <summary>
    ''' The order ID of the order loaded by ShowDetail. It is 0 for a new order.
    ''' </summary>
    Private intPkId As Integer
    ''' <summary>
    ''' 0 while building a new order and 1 once an existing order is loaded.
    ''' </summary>
    Private Mode As Int32

#End Region

End Class
