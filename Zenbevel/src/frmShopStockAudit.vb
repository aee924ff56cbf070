' Maintains shop stock audits. A Records tab lists a shop's audits, and an entry tab holds one
' audit's per-product counts, entered in four count columns and set against the system quantity.
' Products are added one at a time by code or in bulk from a selection filter, and editing a count
' recalculates the row's total quantity, difference and value. Save, Update and Delete validate by
' rebuilding the model in FillModel, call the audit DAL, then post a matching sale adjustment
' through procMarkSales before the list and detail are reloaded. The Mode field decides how the
' model, row deletions and row changes are handled: ReSetControls sets it to 0 for a new audit,
' and ShowDetail and Delete set it to 1 for an existing one.
Imports System.Configuration
Imports System.Collections.Specialized
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.DataTable
Imports Janus.Windows.GridEX
Public Class frmShopStockAudit
    Implements IGeneral, IReportsInterface

#Region "Enum"
    ''' <summary>
    ''' Member order is the column position in the detail table returned by the audit DAL.
    ''' ApplyDetailGridSettings and GetDetailRecords index columns through it, and
    ''' grdDtlRecord_CellUpdated uses the same positions as plain numbers (ProductRate 6 through
    ''' Total 14), so a reorder must change all three. Delete (15) is the button column that
    ''' ApplyDetailGridSettings appends after the data columns.
    ''' </summary>
    Private Enum EnumDtlGrid
        AuditDetailID
        ProductItemID
        ProductCode
        ProductName
        Size
        Color
        ProductRate
        SystemQty
        Inv1
        Inv2
        Inv3
        Inv4
        TotalQty
        Difference
        Total
        Delete
    End Enum
    ''' <summary>
    ''' Positions of the columns in the audit list returned by ShopStockAuditDAL.GetAll.
    ''' ApplyGridSettings, Save, Update and ShowDetail read cells by these ordinals, so the query's
    ''' column order has to match.
    ''' </summary>
    Private Enum EnumGridAll
        ShopID
        Shop
        AuditID
        AuditDate
        AuditNo
        Qty
        Value
        Comments
    End Enum
#End Region

#Region "Class Level Variables"


    ''' <summary>
    ''' Names of the controls the current user has rights to, loaded in Load before ReSetControls. A
    ''' missing key (Nothing) disables the matching button and sets the report's rights flags to
    ''' "False".
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Audit model rebuilt from the screen by FillModel on each validation and each print. The DAL
    ''' calls, procMarkSales and the report parameters all read this instance.
    ''' </summary>
    Dim mobjModel As Model.ShopStockAudit
    Dim mobjSaleModel As Model.SaleAndReturn
    ''' <summary>
    ''' Comma-separated ids of saved detail rows removed with the grid's Delete button while an
    ''' existing audit is open, e.g. "12,15". ShowDetail and ReSetControls clear it, and FillModel
    ''' sends it as DeletedIDs only in Mode 1.
    ''' </summary>
    Dim strDeletedIds As String
    ''' <summary>
    ''' Id of the audit loaded by ShowDetail; 0 for a new audit.
    ''' </summary>
    Dim intPkId As Integer
    ''' <summary>
    ''' Id of the sale adjustment linked to the loaded audit, from GetSaleID. procMarkSales uses it
    ''' as the SaleID so that an update or delete targets the same sale; it is 0 for a new audit.
    ''' </summary>
    Dim intSaleID As Integer
    ''' <summary>
    ''' 0 while entering a new audit, 1 once an existing audit is shown or being deleted. FillModel,
    ''' FillModelDetail and the grid's delete button all branch on it.
    ''' </summary>
    Dim Mode As Integer
    ''' <summary>
    ''' Distinct_items_in_Sales setting. When True, scanning a product that is already in the grid
    ''' adds to its count instead of adding a second row.
    ''' </summary>
    Dim blnDistinctItem As Boolean = False
#End Region

#Region "Grid Setting"
    ''' <summary>
    ''' Runs after each RetrieveStructure in GetAllRecords, because rebuilding the structure resets
    ''' widths, visibility and formats. Captions come from ApplyGridCaptions first; then the id
    ''' columns are hidden and the date is shown with its time.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try

            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecord", grdAllRecord, "")
            With grdAllRecord.RootTable
                .Columns(EnumGridAll.ShopID).Visible = False
                .Columns(EnumGridAll.ShopID).FormatString = ""
                .Columns(EnumGridAll.AuditID).Visible = False
                .Columns(EnumGridAll.AuditID).FormatString = ""
                .Columns(EnumGridAll.Shop).Width = 160
                .Columns(EnumGridAll.AuditDate).Width = 160
                .Columns(EnumGridAll.AuditDate).FormatString = Utility.gstrDisplayDateFormat & " hh:mm:ss tt"
                .Columns(EnumGridAll.AuditNo).Width = 80
                .Columns(EnumGridAll.AuditNo).FormatString = ""
                .Columns(EnumGridAll.Qty).Width = 80
                .Columns(EnumGridAll.Qty).FormatString = ""
                .Columns(EnumGridAll.Value).Width = 100
                .Columns(EnumGridAll.Value).FormatString = ""
                .Columns(EnumGridAll.Comments).Width = 200

                .TotalRow = Janus.Windows.GridEX.InheritableBoolean.[False]
                .TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor


            End With

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try

    End Sub
#End Region

#Region "Security Settings"
    ''' <summary>
    ''' Sets button states for the given mode. The navigation buttons are first disabled and are
    ''' re-enabled only by the Edit and Delete branches. Rights from mobjControlList are applied on
    ''' top, so a button the user lacks rights for stays off even when the mode would enable it.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try

            SetNavigationButtons(Utility.EnumDataMode.New_)
            ' Modes are compared by name, so a mode that matches no branch gets only the
            ' navigation reset and the final rights checks.
            If Mode.ToString = Utility.EnumDataMode.Class.ToString Then

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

            ElseIf Mode.ToString = Utility.EnumDataMode.New_.ToString Then

                btnNew.Enabled = False

                ' Save is enabled only when the user holds btnSave rights.
                If mobjControlList("btnSave") Is Nothing Then btnSave.Enabled = False Else btnSave.Enabled = True
                grpPrint.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True

                SetNavigationButtons(Utility.EnumDataMode.New_)
                ' New mode also brings the entry tab forward.
                TabShopStockAduit.SelectedTab = TabPgShopStockAudit

            ElseIf Mode.ToString = Utility.EnumDataMode.Edit.ToString Then

                btnNew.Enabled = True
                btnSave.Enabled = False
                btnCancel.Enabled = False
                grpPrint.Enabled = True
                If mobjControlList("btnUpdate") Is Nothing Then btnUpdate.Enabled = False Else btnUpdate.Enabled = True
                If mobjControlList("btnDelete") Is Nothing Then btnDelete.Enabled = False Else btnDelete.Enabled = True

                SetNavigationButtons(Utility.EnumDataMode.Edit)
                If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBarRecord.btnPrint.Enabled = False Else UiCtrlGridBarRecord.btnPrint.Enabled = True
                If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBarRecord.btnExport.Enabled = False Else UiCtrlGridBarRecord.btnExport.Enabled = True

            ElseIf Mode.ToString = Utility.EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                SetNavigationButtons(Utility.EnumDataMode.Edit)
            End If

            ' These run after every branch, so export and print stay off without rights even in
            ' modes whose branch doesn't touch them.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBarRecord.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBarRecord.btnPrint.Enabled = False


        Catch ex As Exception

            ' Rethrown so that the caller's own handler shows the error.
            Throw ex

        End Try

    End Sub
#End Region

#Region "Interface Method"

    ''' <summary>
    ''' Deletes the loaded audit after backend validation and a confirmation that defaults to No. It
    ''' then posts the sale adjustment with action 3 and reloads the list and the detail.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

        Try
            ' Set before validation so that FillModel treats the audit as existing and uses
            ' intPkId and the number shown in lblAuditNo.
            Mode = 1
            ' Only from the Records tab is the selected audit loaded first before validation.
            If TabShopStockAduit.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If

            If IsValidate(Utility.EnumDataMode.Edit, "BackEndDeleteValidation") Then
                Dim stConfirmationMessage As System.Windows.Forms.DialogResult = DialogResult.Yes
                stConfirmationMessage = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If stConfirmationMessage = DialogResult.Yes Then
                    If New DAL.ShopStockAuditDAL().Deleted(mobjModel) = True Then
                        ' Called before GetAllRecords and ShowDetail replace the detail grid,
                        ' because procMarkSales totals the grid rows of the audit just deleted.
                        procMarkSales(mobjModel, 3)
                        ' The detail grid's row position is kept and clamped to the reloaded row
                        ' count: row 5 with 3 rows left becomes row 2. When no rows remain, the
                        ' position is left as it is.
                        Dim intRow As Integer = grdDtlRecord.Row
                        GetAllRecords()
                        ShowDetail()
                        If intRow > grdDtlRecord.RowCount - 1 Then intRow = grdDtlRecord.RowCount - 1
                        If intRow >= 0 Then grdDtlRecord.Row = intRow
                    End If
                End If
            End If

        Catch ex As Exception
            ' Focus moves to the comments box before the error is shown.
            txtComments.Focus()
            ShowErrorMessage(ex.Message)
        End Try

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Builds a new mobjModel from the header controls and the detail grid; it runs inside
    ''' IsValidate and before printing. In Mode 0 every detail row is sent as an add. In Mode 1 only
    ''' rows with pending modifications or additions are sent, and rows removed from the grid travel
    ''' in DeletedIDs instead.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim dtAdded, dtModified As DataTable
        Dim dtCurDate As Date
        Dim dtDetail As DataTable
        Try
            dtCurDate = DAL.CBOCollectionDAL.GetServerDateTime
            mobjModel = New Model.ShopStockAudit
            With mobjModel
                If Mode = 0 Then
                    ' A new audit takes the next number from the DAL. An existing audit keeps the
                    ' number shown in lblAuditNo, which must therefore be numeric in Mode 1.
                    .ShopStockAuditNo = CInt(DAL.ShopStockAuditDAL.GetStockAuditNo())
                Else
                    .ShopStockAuditNo = Convert.ToInt32(lblAuditNo.Text)
                    .ShopStockAuditID = intPkId
                End If
                ' Joins the picker's date with its 12-hour time text, seconds included, so the
                ' stored time matches what the list shows.
                .ShopStockAuditDate = dtpAuditDate.Value.Date & " " & Format(dtpAuditDate.Value, "hh:mm:ss tt")
                .Comments = txtComments.Text
                .ShopID = gObjUserInfo.ShopInfo.ShopID
                .POSCode = gObjUserInfo.POSCode
                ' Deletions are sent only for an existing audit; a new audit has no saved rows to
                ' remove.
                If Mode = 1 And strDeletedIds <> "" Then
                    .DeletedIDs = strDeletedIds
                End If
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.UserID = gObjUserInfo.UserID

                dtDetail = grdDtlRecord.DataSource
                If Mode = 0 Then
                    FillModelDetail(mobjModel, dtDetail, "Add")
                Else
                    ' GetChanges returns Nothing when no row has that state, hence the Nothing
                    ' checks. Both calls rely on the row states not having been accepted since
                    ' ShowDetail bound the table.
                    dtModified = dtDetail.GetChanges(DataRowState.Modified)
                    dtAdded = dtDetail.GetChanges(DataRowState.Added)
                    If dtModified IsNot Nothing AndAlso dtModified.Rows.Count <> 0 Then
                        FillModelDetail(mobjModel, dtModified, "Edit")
                    End If
                    If dtAdded IsNot Nothing AndAlso dtAdded.Rows.Count <> 0 Then
                        FillModelDetail(mobjModel, dtAdded, "Add")
                    End If
                End If
            End With

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the audit list for the current shop and selects its last row. Unless View All or All
    ''' Dates is checked, it keeps audits from midnight of the start date to 11:59:59 PM of the end
    ''' date, both ends inclusive.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim strWhere As String = ""
        Try

            strWhere &= " Where (SSA.shop_id='" & gObjUserInfo.ShopInfo.ShopID & "')"
            If chkViewAll.Checked = False And chkAllDates.Checked = False Then
                strWhere &= " And SSA.shop_stock_audit_date >= '" & dtpFirst.Value.Date.ToString("yyyy-MM-dd") & " 12:00 AM' And SSA.shop_stock_audit_date <= '" & dtpEnd.Value.Date.ToString("yyyy-MM-dd") & " 11:59:59 PM'"
            End If


            Dim dtWO As DataTable = New DAL.ShopStockAuditDAL().GetAll(strWhere)
            grdAllRecord.DataSource = dtWO

            ' RetrieveStructure rebuilds the columns from the new table, so ApplyGridSettings must
            ' follow it.
            grdAllRecord.RetrieveStructure()
            ApplyGridSettings()
            If (grdAllRecord.RowCount > 0) Then grdAllRecord.MoveLast()

        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Returns False with a message on any failure, including exceptions thrown by the DAL. For
    ''' New_ and Edit it first requires a selected shop and at least one detail row. It then
    ''' rebuilds mobjModel through FillModel, runs AuditValidation, and finally runs the backend
    ''' check named by Condition; an empty or unrecognized Condition returns True once
    ''' AuditValidation passes.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = Utility.EnumDataMode.New_ Or Mode = Utility.EnumDataMode.Edit Then

                If gObjUserInfo.ShopInfo.ShopID = 0 Then
                    ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgShopSelectionValidation"))
                    Return False
                End If

                If grdDtlRecord.RecordCount = 0 Then
                    ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgOneRecordValidation"))
                    Me.uiCtrlProductCode.txtProductCode.Focus()
                    Return False
                End If
            End If

            ' FillModel runs in every mode, so callers get a fresh mobjModel whenever validation
            ' reaches this point.
            FillModel()

            Dim objDAl As New DAL.ShopStockAuditDAL
            objDAl.AuditValidation(mobjModel)

            If Condition = "BackEndInsertValidation" Then
                Return New DAL.ShopStockAuditDAL().IsValidateForInsert(mobjModel)
            ElseIf Condition = "BackEndUpdateValidation" Then
                Return New DAL.ShopStockAuditDAL().IsValidateForUpdate(mobjModel)
            ElseIf Condition = "BackEndDeleteValidation" Then
                Return New DAL.ShopStockAuditDAL().IsValidateForDelete(mobjModel)
            End If
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the form to a blank new audit. Mode becomes 0, the ids and pending deletions are
    ''' cleared, the date picker gets the server time and the product control is emptied.
    ''' GetDetailRecords then rebinds the grid with the detail table fetched for product item 0,
    ''' which supplies the grid's columns.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

        Try
            Mode = 0
            intPkId = 0
            intSaleID = 0
            strDeletedIds = String.Empty

            ' Cleared first so that GetDetailRecords sees zero rows and binds its result directly
            ' instead of appending to it.
            grdDtlRecord.DataSource = Nothing
            txtComments.Text = String.Empty
            lblAuditNo.Text = String.Empty
            dtpAuditDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
            With Me.uiCtrlProductCode
                .Text = String.Empty
                .ProductCode = String.Empty
                .ProductID = 0
                .SizeID = 0
                .CombinitionID = 0
                .ProductItemID = 0
                .EditMask = ModUtlGlobalFunctions.GetProductCodeMask(False)
            End With
            gboxProduct.Enabled = True

            dtpAuditDate.Focus()
            GetDetailRecords()
            ApplySecurity(Mode)
            ' Moves back to the entry tab when the reset is triggered from the Records tab.
            If TabShopStockAduit.SelectedIndex <> 0 Then TabShopStockAduit.SelectTab(0)

        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a new audit after backend insert validation and a confirmation that is shown only
    ''' when gblnShowSaveConfirmationMessages is on. It posts the sale adjustment with action 1,
    ''' reselects the new audit in the list by id, and then resets the form to a blank entry.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Try

            If IsValidate(Utility.EnumDataMode.New_, "BackEndInsertValidation") Then
                Dim stConfirmationMessage As System.Windows.Forms.DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then stConfirmationMessage = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                If stConfirmationMessage = DialogResult.Yes Then
                    If New DAL.ShopStockAuditDAL().Add(mobjModel) = True Then
                        ' Must run while the grid still holds the saved rows, because
                        ' procMarkSales totals them. Both this call and the search below read
                        ' mobjModel.ShopStockAuditID after Add.
                        procMarkSales(mobjModel, 1)
                        GetAllRecords()
                        For i As Int16 = 0 To grdAllRecord.RowCount - 1
                            If grdAllRecord.GetRow(i).Cells(EnumGridAll.AuditID).Value = mobjModel.ShopStockAuditID Then
                                grdAllRecord.Row = i
                                Exit For
                            End If
                        Next
                        ShowDetail()
                        ' Leaves the form ready for the next audit after ShowDetail has briefly
                        ' loaded the saved one.
                        ReSetControls(0)

                    End If
                End If
            End If
            Exit Function

        Catch ex As Exception
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)

                txtComments.Focus()
            Else
                txtComments.Focus()
                ShowErrorMessage(ex.Message)

            End If

        End Try

    End Function

    ''' <summary>
    ''' The print button uses the big image list; the search loader buttons use the operation-bar
    ''' list.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

        Me.btnPrintAudit.ImageList = gobjMyBigImageListForOperationBar
        Me.btnPrintAudit.ImageKey = "Print"


        Me.btnCriteriaLoader.ImageList = gobjMyImageListForOperationBar
        Me.btnCriteriaLoader.ImageKey = "OpenPopUP"
        Me.btnExecute.ImageList = gobjMyImageListForOperationBar
        Me.btnExecute.ImageKey = "Eexecute"

        Me.btnCancelSearch.ImageList = gobjMyImageListForOperationBar
        Me.btnCancelSearch.ImageKey = "Exit"
    End Sub
    ''' <summary>
    ''' Read once at load; GetDetailRecords checks it on each scan.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        blnDistinctItem = GetSystemConfigurationValue("Distinct_items_in_Sales")
    End Sub
    ''' <summary>
    ''' Any mode other than New_ or Edit leaves the navigation buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        Try

            If Mode = Utility.EnumDataMode.New_ Then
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
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Updates the loaded audit. When started from the Records tab it first loads the selected
    ''' audit; it then validates, asks for confirmation (default Yes) and saves. After saving it
    ''' posts the sale adjustment again with action 2, reselects the audit in the list and reloads
    ''' it.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

        Try

            ' ShowDetail skips loading while the Records tab is active unless it is given
            ' "ButtonClick".
            If TabShopStockAduit.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If

            If IsValidate(Utility.EnumDataMode.Edit, "BackEndUpdateValidation") Then

                Dim stConfirmationMessage As System.Windows.Forms.DialogResult = DialogResult.Yes
                stConfirmationMessage = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If stConfirmationMessage = DialogResult.Yes Then
                    If New DAL.ShopStockAuditDAL().Update(mobjModel) = True Then
                        ' Also runs before the grid is reloaded, because procMarkSales reads the
                        ' grid totals.
                        procMarkSales(mobjModel, 2)
                        GetAllRecords()
                        For i As Int16 = 0 To grdAllRecord.RowCount - 1
                            If grdAllRecord.GetRow(i).Cells(EnumGridAll.AuditID).Value = mobjModel.ShopStockAuditID Then
                                grdAllRecord.Row = i
                                Exit For
                            End If
                        Next
                        ShowDetail()
                        ' Shown only when gblnShowAfterUpdateMessages is on.
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            End If
            Exit Function

        Catch ex As Exception
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)

                txtComments.Focus()

            Else
                txtComments.Focus()

                ShowErrorMessage(ex.Message)

            End If
        End Try

    End Function

#End Region

#Region "Reports Interface"
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
        Return ""
    End Function
    ''' <summary>
    ''' Collects the report path, the stored-procedure parameters and the display options into one
    ''' table, stored in gObjMyAppHashTable under the ShopStockAudit key. btnPrintAudit calls
    ''' FillModel just before this, so the audit id and shop come from the current screen.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

        Try

            Dim objHashTable As New Hashtable
            objHashTable.Add("ReportPath", "\Shop Activiites\crptShopStockAudit.rpt")
            ' 0 when product_code_only reads TRUE in any letter case, otherwise 1.
            objHashTable.Add("@Flag", IIf(UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1))
            objHashTable.Add("@AuditId", mobjModel.ShopStockAuditID)
            objHashTable.Add("@ShopID", mobjModel.ShopID)
            ' Passes the quantity decimal places from gintQtyRound to the report.
            objHashTable.Add("blnEnablePointInQty", gintQtyRound)
            objHashTable.Add("LogicalShop", GetSystemConfigurationValue("LogicalShopName"))
            If chkProductPrice.Checked Then objHashTable.Add("ShowPrice", True) Else objHashTable.Add("ShowPrice", False)

            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                objHashTable.Add("ShowHeader", True)
            Else
                objHashTable.Add("ShowHeader", False)
            End If

            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) Then
                objHashTable.Add("ShowAddress", True)
            Else
                objHashTable.Add("ShowAddress", False)
            End If

            objHashTable.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            objHashTable.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))

            ' Rights are passed as the strings "True" and "False", not as Booleans.
            If mobjControlList("btnPrint") Is Nothing Then objHashTable.Add("PrintRights", "False") Else objHashTable.Add("PrintRights", "True")
            If mobjControlList("btnExport") Is Nothing Then objHashTable.Add("ExportRights", "False") Else objHashTable.Add("ExportRights", "True")

            gObjMyAppHashTable.Add(Utility.EnumHashTableKeyConstants.ShopStockAudit, objHashTable)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
#End Region

#Region "Form Events"

    ''' <summary>
    ''' Hides the product selection panel without loading anything.
    ''' </summary>
    Private Sub btnCancelSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelSearch.Click
        Try

            Me.grpSearchLoader.Visible = False

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each time the panel opens, the selection control is reconfigured and its first line item is
    ''' preselected.
    ''' </summary>
    Private Sub btnCriteriaLoader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCriteriaLoader.Click
        Try

            With ctrlProductSelection
                .ConfigureControl()
                .lstLineItems.ListItem.SelectedIndex = 0
            End With

            Me.grpSearchLoader.Visible = True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Bulk-loads detail rows for every product matching the selection filter and replaces whatever
    ''' the detail grid held. When the query finds nothing, a message is shown and the grid is left
    ''' as it was.
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Try
            Me.grpSearchLoader.Visible = False

            ShowProgressBar("Loading Data.......", Me)
            Application.DoEvents()
            ' When nothing is chosen, the first line item is selected so that WhereString is built
            ' from it.
            If Me.ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                Me.ctrlProductSelection.lstLineItems.ListItem.SelectedIndex = 0
            End If
            Application.DoEvents()

            Dim stDefaultCursor As Object = System.Windows.Forms.Cursors.WaitCursor
            Application.DoEvents()
            Application.DoEvents()

            Dim dtAuditDetail As DataTable = New DAL.ShopStockAuditDAL().GetDetail(gObjUserInfo.ShopInfo.ShopID, Me.ctrlProductSelection.WhereString)
            If dtAuditDetail.Rows.Count = 0 Then
                ShowInformationMessage("No data found")
                EndProgressBar(Me)
                Exit Sub
            Else
                ' Cleared before rebinding so the grid drops its old structure before
                ' RetrieveStructure.
                grdDtlRecord.DataSource = Nothing
                grdDtlRecord.DataSource = dtAuditDetail
                grdDtlRecord.RetrieveStructure()
                Me.ApplyDetailGridSettings()

            End If
            stDefaultCursor = System.Windows.Forms.Cursors.Arrow


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            EndProgressBar(Me)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four navigation buttons, told apart by Name. Previous and Next stop
    ''' at the ends of the list; afterwards ShowDetail loads whichever row is now selected.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click, btnNext.Click, btnLast.Click, btnFirst.Click

        Try
            Dim btn As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
            If btn.Name = btnFirst.Name Then
                grdAllRecord.Row = 0
            ElseIf btn.Name = btnPrevious.Name Then
                If grdAllRecord.Row > 0 Then grdAllRecord.Row -= 1
            ElseIf btn.Name = btnNext.Name Then
                If grdAllRecord.Row < grdAllRecord.RowCount - 1 Then grdAllRecord.Row += 1
            ElseIf btn.Name = btnLast.Name Then
                grdAllRecord.Row = grdAllRecord.RowCount - 1
            End If

            ShowDetail()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shared handler for the bottom buttons, dispatched by Name. Update and Delete do nothing when
    ''' the list is empty, and Cancel reloads the selected audit, dropping any unsaved edits.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnUpdate.Click, btnDelete.Click, btnSave.Click, btnNew.Click, btnExit.Click
        Try


            Dim btn As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
            If btn.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btn.Name = btnSave.Name Then
                Save()
            ElseIf btn.Name = btnUpdate.Name Then
                If grdAllRecord.RecordCount = 0 Then Exit Sub
                Update()
            ElseIf btn.Name = btnDelete.Name Then
                If grdAllRecord.RecordCount = 0 Then Exit Sub
                Delete()
            ElseIf btn.Name = btnCancel.Name Then
                ShowDetail()
            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Requires at least one detail row. It refreshes mobjModel with FillModel, registers the
    ''' report parameters and then opens a report viewer window titled like this form.
    ''' </summary>
    Private Sub btnPrintAudit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintAudit.Click
        Try
            If grdDtlRecord.RowCount <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Exit Sub
            End If
            FillModel()
            FunAddReportPramaters()
            Dim objRptViewer_Bottel As New rptViewer
            objRptViewer_Bottel.Text = Me.Text
            objRptViewer_Bottel.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The date pickers are disabled while all dates are shown, and the list reloads on every
    ''' change.
    ''' </summary>
    Private Sub chkAllDates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllDates.CheckedChanged
        Try
            If Me.chkAllDates.Checked Then
                dtpFirst.Enabled = False
                dtpEnd.Enabled = False
            Else
                dtpFirst.Enabled = True
                dtpEnd.Enabled = True
            End If
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkHoldProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHoldProduct.CheckedChanged
        Try
            Me.uiCtrlProductCode.AllowHold = Me.chkHoldProduct.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkKeepFocus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepFocus.CheckedChanged
        Try
            If Me.chkKeepFocus.Checked Then Me.uiCtrlProductCode.Focus()
            Me.uiCtrlProductCode.KeepFocus = Me.chkKeepFocus.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            grdDtlRecord.RootTable.Columns(EnumDtlGrid.ProductName).Visible = Me.chkProductDetail.Checked
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = Me.chkProductDetail.Checked
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = Me.chkProductDetail.Checked
            Else
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = False
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checking View All also checks All Dates, whose own handler reloads the list whenever its
    ''' value changes, before this handler reloads it again.
    ''' </summary>
    Private Sub chkViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewAll.CheckedChanged
        Try
            If Me.chkViewAll.Checked = True Then
                Me.chkAllDates.Checked = True
            End If
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both date pickers. A start date later than the end date leaves the list unchanged
    ''' until the range is valid again.
    ''' </summary>
    Private Sub dtpFirst_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles dtpFirst.LostFocus, dtpEnd.LostFocus
        Try
            If Me.dtpFirst.Value.Date > Me.dtpEnd.Value.Date Then
                Exit Sub
            End If

            GetAllRecords()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the MDI shop combo each time the form becomes active. When no shop is chosen, it
    ''' points the user at the combo, since validation refuses shop 0.
    ''' </summary>
    Private Sub frmShopStockAudit_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(True)
            If gObjUserInfo.ShopInfo.ShopID = 0 Then
                ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgNoShopSelected"))
                DirectCast(Me.MdiParent, MDIParent1).ddlShop.Visible = True
                DirectCast(Me.MdiParent, MDIParent1).ddlShop.Focus()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Keyboard shortcuts mirror the buttons and act only while the matching button is enabled, so
    ''' rights and mode still apply.
    ''' </summary>
    Private Sub frmShopStockAudit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        Try
            If e.Control And e.KeyCode = Keys.S Then 'Save
                If btnSave.Enabled = True Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then 'Update
                If Me.btnUpdate.Enabled = True Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then 'Delete
                If Me.btnDelete.Enabled = True Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then 'New
                If Me.btnNew.Enabled = True Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then 'Cancel
                ' Ctrl+E only switches to the entry tab; unlike the Cancel button, it does not
                ' reload the audit.
                If Me.btnCancel.Enabled = True Then Me.TabShopStockAduit.SelectedTab = Me.TabPgShopStockAudit
            ElseIf e.Control And e.KeyCode = Keys.X Then 'Exit
                If Me.btnExit.Enabled = True Then Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters. Configuration and mobjControlList must load before ReSetControls, whose
    ''' ApplySecurity call reads the control list, and the list dates must be set before
    ''' GetAllRecords filters on them.
    ''' </summary>
    Private Sub frmShopStockAudit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetConfigurationBaseSetting()
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            SetButtonImages()


            With ctrlProductSelection
                .ConfigureControl()
                With .lstLineItems
                    .ShowResetAllButton = False
                    .ShowAddNewButton = False
                End With
            End With


            Me.uiCtrlProductCode.EditMask = ModUtlGlobalFunctions.GetProductCodeMask(False)
            ReSetControls()
            dtpFirst.Value = DAL.CBOCollectionDAL.GetServerDateTime
            dtpEnd.Value = DAL.CBOCollectionDAL.GetServerDateTime
            ' Setting this raises chkProductDetail_CheckedChanged when the value differs from the
            ' current one.
            chkProductDetail.Checked = GetSystemConfigurationValue("Product_Detail")
            GetAllRecords()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the clicked audit. The entry tab is selected first so that ShowDetail's Records-tab
    ''' guard lets it load.
    ''' </summary>
    Private Sub grdAllRecord_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grdAllRecord.DoubleClick
        Try
            TabShopStockAduit.SelectedIndex = 0
            ShowDetail()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Pressing Enter in the list does the same as a double-click.
    ''' </summary>
    Private Sub grdAllRecord_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdAllRecord.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                TabShopStockAduit.SelectedIndex = 0
                ShowDetail()

            Catch ex As Exception
                ShowErrorMessage(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the row after one of the four count columns (8 to 11, Inv1 to Inv4) changes.
    ''' Total qty is the sum of the counts, difference is total qty minus system qty (column 7), and
    ''' value is difference times rate (column 6). For example, counts 3, 2, 0 and 1 give 6; a
    ''' system qty of 8 gives −2; a rate of 50 gives −100.
    ''' </summary>
    Private Sub grdDtlRecord_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecord.CellUpdated
        Try
            Const lngTotalCol As Int32 = 14
            Const lngChangeQty As Int32 = 12
            Const lngDifference As Int32 = 13
            With grdDtlRecord
                If (e.Column.Index = 8 Or e.Column.Index = 9 Or e.Column.Index = 10 Or e.Column.Index = 11) Then
                    ' Each step reads the cell written by the step before it, so the three
                    ' SetValue calls must stay in this order.
                    .SetValue(lngChangeQty, Convert.ToDouble(.GetValue(8)) + Convert.ToDouble(.GetValue(9)) + Convert.ToDouble(.GetValue(10)) + Convert.ToDouble(.GetValue(11)))
                    .SetValue(lngDifference, Convert.ToDouble(.GetValue(12)) - Convert.ToDouble(.GetValue(7)))
                    .SetValue(lngTotalCol, Convert.ToDouble(.GetValue(13)) * Convert.ToDouble(.GetValue(6)))
                End If
            End With

        Catch ex As Exception
            ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Removes the current detail row. In Mode 1, a row with a saved detail id is added to
    ''' strDeletedIds and left as a pending delete. In Mode 0, the deletion is accepted at once, so
    ''' the row leaves the table. AllowDelete is switched on only around this call and switched off
    ''' again at the end.
    ''' </summary>
    Private Sub grdDtlRecord_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecord.ColumnButtonClick
        Try

            Me.grdDtlRecord.AllowDelete = InheritableBoolean.True

            If Mode = 1 And Convert.ToInt32(grdDtlRecord.GetValue(0)) <> 0 Then
                If strDeletedIds = String.Empty Then
                    strDeletedIds = grdDtlRecord.GetValue(0).ToString
                Else
                    strDeletedIds = strDeletedIds & "," & grdDtlRecord.GetValue(0).ToString
                End If
            End If

            grdDtlRecord.Delete()
            Dim dtDetail As DataTable = grdDtlRecord.DataSource

            If Mode = 0 Then dtDetail.AcceptChanges()

            Me.grdDtlRecord.AllowDelete = InheritableBoolean.False

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Checks a count before it is stored. A cleared cell reverts to its old value, while a single
    ''' space or any non-numeric text reverts and cancels the edit; for example "abc" is rejected,
    ''' and "2.5" passes on to CellUpdated.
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
            ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raised when the product code control resolves a product. The product is added to the grid,
    ''' and focus then moves to the hold checkbox unless Keep Focus is on.
    ''' </summary>
    Private Sub uiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct
        Try
            GetDetailRecords()
            If Not chkKeepFocus.Checked Then chkHoldProduct.Focus()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "User Defined Methods"

    ''' <summary>
    ''' Fetches the detail row for the product in uiCtrlProductCode and adds it to the grid. An
    ''' empty grid takes the fetched table as its source, which also binds the column structure.
    ''' Otherwise the first fetched row is copied into the grid's own table, and nothing happens if
    ''' the fetch returned no rows.
    ''' </summary>
    Private Sub GetDetailRecords(Optional ByVal Condition As String = "")
        Try
            Dim dtDetail As DataTable = New DAL.ShopStockAuditDAL().GetDetail(gObjUserInfo.ShopInfo.ShopID, Me.uiCtrlProductCode.ProductItemID, "")

            If grdDtlRecord.RowCount = 0 Then
                grdDtlRecord.DataSource = dtDetail
            Else
                If dtDetail.Rows.Count = 0 Then Exit Sub
                Dim dtAuditDetail As DataTable = New DataTable()
                dtAuditDetail = grdDtlRecord.DataSource

                ' When Distinct_items_in_Sales is on and the product is already listed, the first
                ' matching row's Inv1 count goes up by 1, its totals are recalculated and no
                ' second row is added.
                If blnDistinctItem Then
                    Dim dr As DataRow() = dtAuditDetail.Select("[" & dtAuditDetail.Columns(EnumDtlGrid.ProductItemID).ColumnName & "] = " & Me.uiCtrlProductCode.ProductItemID)
                    If dr.Length > 0 Then
                        dr(0)(EnumDtlGrid.Inv1) = Convert.ToDouble(dr(0)(EnumDtlGrid.Inv1)) + 1
                        dr(0)(EnumDtlGrid.TotalQty) = Convert.ToDouble(dr(0)(EnumDtlGrid.Inv1)) + Convert.ToDouble(dr(0)(EnumDtlGrid.Inv2)) + Convert.ToDouble(dr(0)(EnumDtlGrid.Inv3)) + Convert.ToDouble(dr(0)(EnumDtlGrid.Inv4))
                        dr(0)(EnumDtlGrid.Difference) = Convert.ToDouble(dr(0)(EnumDtlGrid.TotalQty)) - Convert.ToDouble(dr(0)(EnumDtlGrid.SystemQty))
                        dr(0)(EnumDtlGrid.Total) = Convert.ToDouble(dr(0)(EnumDtlGrid.Difference)) * Convert.ToDouble(dr(0)(EnumDtlGrid.ProductRate))
                        grdDtlRecord.Refetch()
                        Exit Sub
                    End If
                End If

                ' ImportRow copies the row into the bound table, so rows already counted keep
                ' their values.
                dtAuditDetail.ImportRow(dtDetail.Rows(0))
                grdDtlRecord.DataSource = dtAuditDetail

            End If

            ' Reached only when rows were bound or appended; the distinct-item path refreshes with
            ' Refetch and skips this step.
            grdDtlRecord.RetrieveStructure()
            Me.ApplyDetailGridSettings()

            ' Keeps the newest product in view.
            If grdDtlRecord.RecordCount > 1 Then

                grdDtlRecord.MoveLast()

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Formats the detail grid after each RetrieveStructure. It hides the ids, right-aligns and
    ''' formats quantities, makes only the four count columns editable and highlighted, adds sum
    ''' totals and appends the Delete button column. With gintQtyRound 2 the quantity format is
    ''' "###,###,##0.00", and with 0 it has no decimals. ProductRate also uses the quantity
    ''' rounding, while Total uses gintAmountRound.
    ''' </summary>
    Private Sub ApplyDetailGridSettings(Optional ByVal Condition As String = "")

        Try
            Dim lstrItemCode As String
            Dim dtAllHashTable As DataView
            With Me.grdDtlRecord.RootTable
                .Columns(EnumDtlGrid.AuditDetailID).FormatString = ""
                .Columns(EnumDtlGrid.AuditDetailID).Visible = False


                .Columns(EnumDtlGrid.ProductItemID).FormatString = ""
                .Columns(EnumDtlGrid.ProductItemID).Visible = False
                .Columns(EnumDtlGrid.ProductName).Visible = chkProductDetail.Checked
                .Columns(EnumDtlGrid.Size).Visible = chkProductDetail.Checked
                .Columns(EnumDtlGrid.Color).Visible = chkProductDetail.Checked

                .Columns(EnumDtlGrid.SystemQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.SystemQty).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.SystemQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.SystemQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))


                .Columns(EnumDtlGrid.Inv1).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Inv1).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Inv1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.Inv1).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                ' Each count entry is limited to nine characters.
                .Columns(EnumDtlGrid.Inv1).MaxLength = 9
                .Columns(EnumDtlGrid.Inv1).Caption = "Cooked"

                .Columns(EnumDtlGrid.Inv2).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Inv2).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Inv2).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.Inv2).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.Inv2).MaxLength = 9
                .Columns(EnumDtlGrid.Inv2).Caption = "UnCooked"

                .Columns(EnumDtlGrid.Inv3).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Inv3).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Inv3).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.Inv3).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.Inv3).MaxLength = 9
                .Columns(EnumDtlGrid.Inv3).Caption = "Shred"

                .Columns(EnumDtlGrid.Inv4).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Inv4).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Inv4).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.Inv4).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.Inv4).MaxLength = 9
                .Columns(EnumDtlGrid.Inv4).Caption = "Other"

                .Columns(EnumDtlGrid.TotalQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.TotalQty).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.TotalQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.TotalQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.Difference).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Difference).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Difference).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumDtlGrid.Difference).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                .Columns(EnumDtlGrid.ProductRate).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.ProductRate).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.ProductRate).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                .Columns(EnumDtlGrid.Total).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Total).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Total).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumDtlGrid.Total).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                .Columns(EnumDtlGrid.ProductItemID).Selectable = False
                .Columns(EnumDtlGrid.ProductCode).Selectable = False
                .Columns(EnumDtlGrid.ProductName).Selectable = False
                .Columns(EnumDtlGrid.Color).Selectable = False
                .Columns(EnumDtlGrid.Size).Selectable = False
                .Columns(EnumDtlGrid.ProductRate).Selectable = False
                .Columns(EnumDtlGrid.SystemQty).Selectable = False
                .Columns(EnumDtlGrid.Difference).Selectable = False
                .Columns(EnumDtlGrid.TotalQty).Selectable = False
                .Columns(EnumDtlGrid.Total).Selectable = False

                .Columns(EnumDtlGrid.Inv1).Selectable = True
                .Columns(EnumDtlGrid.Inv1).CellStyle.BackColor = gobjRequiredFieldtBKColor

                .Columns(EnumDtlGrid.Inv2).Selectable = True
                .Columns(EnumDtlGrid.Inv2).CellStyle.BackColor = gobjRequiredFieldtBKColor

                .Columns(EnumDtlGrid.Inv3).Selectable = True
                .Columns(EnumDtlGrid.Inv3).CellStyle.BackColor = gobjRequiredFieldtBKColor

                .Columns(EnumDtlGrid.Inv4).Selectable = True
                .Columns(EnumDtlGrid.Inv4).CellStyle.BackColor = gobjRequiredFieldtBKColor

                .Columns(EnumDtlGrid.SystemQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .Columns(EnumDtlGrid.Inv1).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .Columns(EnumDtlGrid.Inv2).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .Columns(EnumDtlGrid.Inv3).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .Columns(EnumDtlGrid.Inv4).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .Columns(EnumDtlGrid.Difference).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .Columns(EnumDtlGrid.Total).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                ' Added by name after the data columns, so it takes the Delete position in
                ' EnumDtlGrid.
                .Columns.Add("Delete", Janus.Windows.GridEX.ColumnType.Button)
                .Columns("Delete").ButtonStyle = Janus.Windows.GridEX.ButtonStyle.TransparentAlways
                ' The button text comes from the DataDictionary entry for btnGridDelete in the
                ' current language column. If that entry is missing, the exception is swallowed
                ' and the text stays unset.
                dtAllHashTable = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.All.ToString), DataTable), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
                Try
                    .Columns("Delete").ButtonText = dtAllHashTable(0)(gstrSystemLanguage).ToString
                Catch ex As Exception

                End Try

            End With

            grdDtlRecord.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor

            ' Size and color show only when product_code_only is exactly "False"; any other text
            ' hides them regardless of the Product Detail checkbox.
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = chkProductDetail.Checked
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = chkProductDetail.Checked
            Else
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = False
                grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = False
            End If

            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdDtlRecord.Name, Me.grdDtlRecord, "")
            lstrItemCode = GetSystemConfigurationValue("LogicalShopName")
            ' Set after ApplyGridCaptions so that the logical shop's name plus " Qty" replaces the
            ' stored caption.
            grdDtlRecord.RootTable.Columns(EnumDtlGrid.SystemQty).Caption = lstrItemCode & " Qty"

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Appends one ShopStockAuditDetail per non-deleted row to objModel.StockAuditDetailList.
    ''' Columns are read by name, so the DAL table's column names must match these strings. The
    ''' detail id is read only in Mode 1, and a DBNull id (a row added to an existing audit) becomes
    ''' 0.
    ''' </summary>
    Private Sub FillModelDetail(ByRef objModel As Model.ShopStockAudit, ByVal dtSet As DataTable, ByVal RowState As String)
        Try
            Dim dtCurDate As Date = DAL.CBOCollectionDAL.GetServerDateTime
            With objModel
                For Each Row As System.Data.DataRow In dtSet.Rows
                    ' Deleted rows are skipped, because their current values can't be read.
                    If Row.RowState <> System.Data.DataRowState.Deleted Then
                        .StockAuditDetail = New Model.ShopStockAuditDetail
                        With .StockAuditDetail
                            If Mode = 1 Then
                                .ShopStockDetailID = IIf(IsDBNull(Row("ShopAuditDetailID")), 0, Row("ShopAuditDetailID"))
                            End If

                            .ProductItemID = Convert.ToInt32(Row("Product Item ID"))
                            .ProductRate = Convert.ToDouble(Row("Product Rate"))
                            .SystemQty = Convert.ToDouble(Row("System Qty"))
                            .Inventory1 = Convert.ToDouble(Row("Inv1"))
                            .Inventory2 = Convert.ToDouble(Row("Inv2"))
                            .Inventory3 = Convert.ToDouble(Row("Inv3"))
                            .Inventory4 = Convert.ToDouble(Row("Inv4"))
                            .TotalQty = Convert.ToDouble(Row("Total Qty"))
                            .ShopID = gObjUserInfo.ShopInfo.ShopID
                        End With
                        ' StockAuditDetail is overwritten on each row; the list keeps every
                        ' instance.
                        .StockAuditDetailList.Add(.StockAuditDetail)
                    End If
                Next
            End With


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the selected audit from the list into the entry tab. An empty list resets the form to
    ''' a new audit. On the Records tab nothing loads unless Condition is "ButtonClick", and a group
    ''' footer row moves the selection up one row and stops. Mode is set to 1 before those two
    ''' exits, so it changes even when nothing is loaded.
    ''' </summary>
    Private Sub ShowDetail(Optional ByVal Condition As String = "")

        Try
            If grdAllRecord.RowCount = 0 Then
                ReSetControls("")
                Exit Sub
            End If
            Mode = 1
            If TabShopStockAduit.SelectedIndex = 1 And Condition <> "ButtonClick" Then Exit Sub
            If grdAllRecord.GetRow.RowType = RowType.GroupFooter Then
                grdAllRecord.Row = grdAllRecord.Row - 1
                Exit Sub
            End If
            intPkId = IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.AuditID).ToString), 0, Convert.ToInt32(grdAllRecord.GetValue(EnumGridAll.AuditID).ToString))
            ' The linked sale id is looked up here so that procMarkSales can later update or
            ' reverse the same sale.
            intSaleID = GetSaleID(intPkId, gObjUserInfo.ShopInfo.ShopID)
            ' Date, number and comments are copied from the list row into the header controls;
            ' FillModel later reads the number back from lblAuditNo.
            dtpAuditDate.Value = CDate(IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.AuditDate).ToString), " ", grdAllRecord.GetValue(EnumGridAll.AuditDate).ToString))
            lblAuditNo.Text = IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.AuditNo).ToString), " ", grdAllRecord.GetValue(EnumGridAll.AuditNo).ToString)
            txtComments.Text = IIf(IsDBNull(grdAllRecord.GetValue(EnumGridAll.Comments).ToString), "", grdAllRecord.GetValue(EnumGridAll.Comments).ToString)
            strDeletedIds = String.Empty
            ' Detail rows are fetched with the list row's own ShopID rather than the user's shop.
            Dim dtDetail As DataTable = New DAL.ShopStockAuditDAL().RetrieveRecord(intPkId, Convert.ToInt32(grdAllRecord.GetValue(EnumGridAll.ShopID)))
            grdDtlRecord.DataSource = dtDetail

            grdDtlRecord.RetrieveStructure()
            ApplyDetailGridSettings()

            ' The edit buttons are enabled only when the audit has detail rows.
            If grdDtlRecord.RecordCount > 0 Then ApplySecurity(Utility.EnumDataMode.Edit)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Wraps the DAL lookup of the sale linked to an audit; errors are rethrown to ShowDetail's
    ''' handler.
    ''' </summary>
    Private Function GetSaleID(ByVal AuditID As Integer, ByVal ShopID As Integer) As Integer

        Try

            Dim intSaleID As Integer

            intSaleID = New DAL.ShopStockAuditDAL().GetSaleID(AuditID, ShopID)

            Return intSaleID

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Posts the audit's value as a sale adjustment through SaleAndReturnDAL, passing MyAction: 1
    ''' after Save, 2 after Update, 3 after Delete. Totals and items come from the detail grid, so
    ''' this must run before the grid is reloaded. It returns the DAL result and rethrows any error
    ''' to the Save, Update or Delete handler.
    ''' </summary>
    Private Function procMarkSales(ByVal objSSA As Model.ShopStockAudit, ByVal MyAction As Utility.EnumActions) As Boolean

        Try
            Dim dtCurrentDate As Date = DAL.CBOCollectionDAL.GetServerDateTime

            ' A new sale model is built on every call.
            mobjSaleModel = New Model.SaleAndReturn

            With mobjSaleModel
                .SaleID = intSaleID
                .POSInvoiceNo = 0
                .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                .SaleDateTime = dtpAuditDate.Value.Date & " " & Format(dtpAuditDate.Value, "hh:mm:ss tt")
                .CreditCard.CreditCardID = 0
                ' Net and gross are the negated, rounded sum of the Total column, while
                ' AdjustmentAmount below keeps its sign. A grid total of −100 therefore gives net
                ' and gross of 100 and an adjustment of −100.
                .NetTotal = Math.Round(grdDtlRecord.GetTotal(grdDtlRecord.RootTable.Columns(EnumDtlGrid.Total), AggregateFunction.Sum), gintAmountRound) * -1
                .GrossTotal = Math.Round(grdDtlRecord.GetTotal(grdDtlRecord.RootTable.Columns(EnumDtlGrid.Total), AggregateFunction.Sum), gintAmountRound) * -1
                .UserInfo.UserID = gObjUserInfo.UserID
                .UserInfo.POSCode = gObjUserInfo.POSCode
                .Customer.MemberName = ""
                ' Ties the sale to the audit in the form "shop-audit"; for example, shop 4 and
                ' audit 17 give "4-17".
                .ExternalRefID = gObjUserInfo.ShopInfo.ShopID & "-" & objSSA.ShopStockAuditID
                .ExternalRefType = "Shop Audit"
                .TransactionType = Utility.EnumSaleTransactionType.SaleAdjustment
                .CreditCardAmount = 0
                .BalanceAmount = 0
                .CashAmount = 0
                .Comments = txtComments.Text
                .AdjustmentAmount = Math.Round(grdDtlRecord.GetTotal(grdDtlRecord.RootTable.Columns(EnumDtlGrid.Total), AggregateFunction.Sum), gintAmountRound)
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.UserID = gObjUserInfo.UserID
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
            End With

            Dim dt As DataTable = CType(grdDtlRecord.DataSource, DataTable)
            ' Accepting changes finalizes pending deletes, so the loop below never reads a deleted
            ' row. It also clears the row states that FillModel relies on, which is why this runs
            ' only after the audit has been written.
            dt.AcceptChanges()

            Dim objSaleInvoiceItem As Model.SaleAndReturnItems

            Dim dblGrossTotal As Double
            For Each Row As DataRow In dt.Rows

                ' Rows without a detail id in column 0, and rows whose difference (column 13) is
                ' zero, produce no sale item.
                If IsDBNull(Row(0)) Then Continue For
                If Convert.ToDouble(Row(13).ToString) = 0 Then Continue For
                ' The item quantity is the negated difference: a shortfall of 2 becomes a quantity
                ' of 2, and a surplus of 3 becomes −3. The item is built from the detail id
                ' (column 0), the product item id (column 1), that quantity and the rate (column
                ' 6).
                dblGrossTotal = Convert.ToDouble(Row(13).ToString) * -1
                objSaleInvoiceItem = New Model.SaleAndReturnItems(CInt(Row(0).ToString), CInt(Row(1).ToString), _
                                    dblGrossTotal, CDbl(Row(6).ToString), _
                                    0)

                Dim dbldisc As Double = 0

                With objSaleInvoiceItem
                    .ProductUnitDiscount = 0
                    .ProductDiscountID = 0
                    .ProductBatchNo = String.Empty
                End With

                mobjSaleModel.ListOfSaleItems.Add(objSaleInvoiceItem)
            Next

            Dim strDocRef As String = ""
            Dim dalSale As DAL.SaleAndReturnDAL = New DAL.SaleAndReturnDAL()

            If dalSale.Add(mobjSaleModel, MyAction, strDocRef, "") = True Then

                Return True
            End If

            Return False

        Catch ex As Exception
            Throw ex

        End Try

    End Function



#End Region


End Class
