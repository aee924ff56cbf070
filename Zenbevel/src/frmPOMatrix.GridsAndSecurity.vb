' Implements the IGeneral grid, security, delete, combo and model-building steps of the
' purchase-order matrix form, where grdResults holds one row per product with a quantity column
' per size and grdAll lists saved orders. FillCombos binds line-item, shop and supplier lists from
' tables cached in gObjMyAppHashTable. ApplyGridSettings formats whichever grid is named in
' Condition, and ApplySecurity enables buttons by mode and by entries in mobjControlList.
' FillModel turns the matrix into one PurchaseOrder per selected shop in mobjModels, looking up
' each product item with one query per nonzero size cell. Delete removes the order held in
' mobjModel and reloads grdAll. Each method rethrows any exception it does not handle itself.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Collections.Specialized
Imports C1.Win.C1TrueDBGrid.ColumnDropDown.DropDownControl
Imports Janus.Windows.GridEX
Imports Model

Imports Utility.Utility

Partial Public Class frmPOMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Local Declarations"

    ''' <summary>
    ''' The fixed columns of grdResults, in the order btnMoveNext_Click and ShowRecord select them;
    ''' the size columns, Total and Delete follow, so the member count is the index of the first
    ''' size column.
    ''' </summary>
    Private Enum EnumResultsGrid
        ProductItemID
        ProductNumber
        ProductName
        Size
        Combination
        PurchaseUnitFactor
        Purchaseunit
        Cat
        Supp_Article_Code
        Avg_Sale
        Cost_Price
        Theme
        ProductID
    End Enum

    ''' <summary>
    ''' The columns of grdAll in the order GetAllRecords selects them (po_id, shop, PO date, PO
    ''' number, ref no, supplier id, vendor, delivery, order qty, order value, level, status, status
    ''' text, change-status button, shop id, address, user type), under the names the screen uses.
    ''' </summary>
    Private Enum EnumGrdAllPurchaseOrder
        pm_id
        Shop
        Issue_Date
        PO_Number
        po_no
        product_item_id
        Vendor_Name
        Expected_Delivery
        Quantity
        Amount
        product_number
        Status
        PO_Status
        DeleteButton
        Product_Name
        [Date]
        Entery_Date
    End Enum

#End Region

#Region "Helping Methods"
    ''' <summary>
    ''' Condition names the grid to format; any other value, including the default, changes nothing.
    ''' Column settings go by position, so the grid's columns must already be bound in
    ''' EnumResultsGrid or EnumGrdAllPurchaseOrder order before this is called.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            If Condition = grdResults.Name Then


                ' Fixed columns are hidden or locked by enum position. The separate If further
                ' down catches every column from index 13 (the enum's member count) onward, so one
                ' column can get settings from both tests.
                For Each ocol As GridEXColumn In grdResults.RootTable.Columns
                    If ocol.Index = EnumResultsGrid.ProductItemID Then
                        ocol.EditType = EditType.NoEdit
                        ocol.Visible = False
                        ocol.FormatString = String.Empty
                    ElseIf ocol.Index = EnumResultsGrid.Size Then
                        ocol.Selectable = False
                        ocol.EditType = EditType.NoEdit
                        ocol.Visible = False
                        ocol.FormatString = String.Empty
                    ElseIf ocol.Index = EnumResultsGrid.Cat Then
                        ocol.Selectable = False
                        ocol.EditType = EditType.NoEdit
                        ocol.Visible = False
                        ocol.FormatString = String.Empty
                    ElseIf ocol.Index = EnumResultsGrid.Theme Then
                        ocol.Selectable = False
                        ocol.EditType = EditType.NoEdit
                        ocol.Visible = False
                        ocol.FormatString = String.Empty
                    ElseIf ocol.Index = EnumResultsGrid.Combination Then
                        ocol.Selectable = False
                        ocol.EditType = EditType.NoEdit
                        ocol.Visible = False
                        ocol.FormatString = String.Empty
                    ElseIf ocol.Index = EnumResultsGrid.ProductID Then
                        ocol.Selectable = False
                        ocol.EditType = EditType.NoEdit
                        ocol.Visible = False
                        ocol.FormatString = String.Empty

                    ElseIf ocol.Index = EnumResultsGrid.ProductNumber Then
                        ocol.Selectable = False
                        ocol.EditType = EditType.NoEdit
                        ocol.FormatString = String.Empty

                    ElseIf ocol.Index = EnumResultsGrid.ProductName Then
                        ocol.Selectable = False
                        ocol.EditType = EditType.NoEdit
                        ocol.FormatString = String.Empty

                    ElseIf ocol.Index = EnumResultsGrid.Purchaseunit Then
                        ocol.Selectable = False
                        ocol.EditType = EditType.NoEdit
                        ocol.FormatString = String.Empty

                    ElseIf ocol.Index = EnumResultsGrid.PurchaseUnitFactor Then
                        ocol.Selectable = False
                        ocol.EditType = EditType.NoEdit
                        ocol.FormatString = String.Empty

                    ElseIf ocol.Index = EnumResultsGrid.Avg_Sale Then
                        ocol.Visible = False
                        ocol.EditType = EditType.NoEdit
                        ocol.FormatString = String.Empty

                    ElseIf ocol.Key = "Total" Then
                        ocol.EditType = EditType.NoEdit
                        ocol.Selectable = False

                    ElseIf ocol.Index = EnumResultsGrid.Supp_Article_Code Then
                        ocol.EditType = EditType.NoEdit
                        ocol.Visible = False
                        ' Amounts use gintAmountRound decimals: 0 gives "###,###,##0", 2 gives
                        ' "###,###,##0.00".
                        ocol.FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)).ToString
                    ElseIf ocol.Index = EnumResultsGrid.Cost_Price Then
                        ocol.FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)).ToString
                    End If


                    ' Size columns, Total and Delete all sit at or past index 13 and are summed
                    ' with quantity rounding, e.g. gintQtyRound 3 gives "###,###,##0.000". The
                    ' Delete column's Sum is undone after the loop, so that reset must stay after
                    ' it.
                    If ocol.Index >= [Enum].GetValues(GetType(EnumResultsGrid)).Length Then
                        ocol.AggregateFunction = AggregateFunction.Sum
                        ocol.TextAlignment = TextAlignment.Far
                        ocol.FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)).ToString
                    End If

                Next

                ' Cost_Price's selectability depends on EditablePOM; the loop does not set
                ' Selectable for it.
                If EditablePOM Then
                    grdResults.RootTable.Columns(EnumResultsGrid.Cost_Price).Selectable = True

                Else
                    grdResults.RootTable.Columns(EnumResultsGrid.Cost_Price).Selectable = False

                End If


                ' The last column is taken to be Delete and is shown as a button cell.
                grdResults.RootTable.Columns(grdResults.RootTable.Columns.Count - 1).ButtonStyle = ButtonStyle.ButtonCell
                grdResults.RootTable.Columns(grdResults.RootTable.Columns.Count - 1).Visible = True
                grdResults.RootTable.Columns(grdResults.RootTable.Columns.Count - 1).ButtonText = "Delete"
                grdResults.RootTable.Columns(grdResults.RootTable.Columns.Count - 1).AggregateFunction = AggregateFunction.None
                ' MaxLength 8 caps how many characters can be typed into Cost_Price.
                grdResults.RootTable.Columns(EnumResultsGrid.Cost_Price).MaxLength = 8

                ' Captions are looked up by form name and grid name.
                ApplyGridCaptions(Me.Name, grdResults.Name, grdResults)

            ElseIf Condition = grdAll.Name Then
                ApplyGridCaptions(Me.Name, "grdAll", grdAll)
                ' Every grdAll column is first cleared of formatting and made read-only. The
                ' specific formats below are then layered on, so this reset must come first.
                For Each ocol As GridEXColumn In grdAll.RootTable.Columns
                    ocol.FormatString = String.Empty
                    ocol.EditType = Janus.Windows.GridEX.EditType.NoEdit
                Next

                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.pm_id).Visible = False
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.po_no).Visible = False
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.product_item_id).Visible = False
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.product_number).Visible = False
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Product_Name).Visible = False
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Date).Visible = False
                ' Index 11 is the Status position in EnumGrdAllPurchaseOrder, so that column is
                ' hidden while PO_Status stays visible.
                grdAll.RootTable.Columns(11).Visible = False


                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.DeleteButton).ButtonStyle = ButtonStyle.ButtonCell
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.DeleteButton).Caption = String.Empty


                ' Issue dates also show the time, in 12-hour form with AM/PM, matching the time
                ' part FillModel writes into po_date.
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Issue_Date).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"

                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Expected_Delivery).FormatString = gstrDisplayDateFormat

                ' Quantity and Amount get footer totals, formatted with the same rounding as their
                ' cells.
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Quantity).AggregateFunction = AggregateFunction.Sum
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Amount).AggregateFunction = AggregateFunction.Sum
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)).ToString
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)).ToString
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)).ToString
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)).ToString
                ' Moves Entery_Date to display position 13, the DeleteButton's enum value, so it
                ' is shown where the button column would otherwise start.
                grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Entery_Date).Position = EnumGrdAllPurchaseOrder.DeleteButton

                ' Defaults to False. A setting Convert.ToBoolean cannot parse throws, and the
                ' empty Catch keeps False, which leaves the entry-date column hidden.
                Dim EnableDateLogEntery As Boolean
                Try
                    EnableDateLogEntery = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
                Catch ex As Exception
                End Try

                If EnableDateLogEntery = False Then
                    grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Entery_Date).Visible = False
                Else
                    grdAll.RootTable.Columns(EnumGrdAllPurchaseOrder.Entery_Date).Visible = True
                End If

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Sets the form's buttons for Mode, comparing modes by enum name. LastMode is recorded first,
    ''' and SetNavigationButtons runs with Mode before the per-mode branches, some of which call it
    ''' again. A button can be enabled only if mobjControlList has an entry under that button's
    ''' name.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            LastMode = Mode
            SetNavigationButtons(Mode)

            ' Delete mode disables every record button, Cancel included.
            If Mode.ToString = EnumDataMode.Delete.ToString Then

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

            ElseIf Mode.ToString = EnumDataMode.[New].ToString Then

                btnNew.Enabled = False

                ' Save is enabled only when mobjControlList has a "btnSave" entry.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

                grpPrintOption.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(EnumDataMode.[New])
                ' New entries start on the criteria tab, and printing stays disabled until an
                ' order exists.
                TabPOMatrix.SelectedTab = TabPgCriteria
            ElseIf Mode.ToString = EnumDataMode.Update.ToString Then
                grpPONo.Visible = True
                grpPrintOption.Enabled = True
                ' Without a "btnUpdate" entry, only Update is disabled and the other buttons keep
                ' their previous state. With it, the form offers New and Update but not Save.
                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    btnUpdate.Enabled = True
                    btnCancel.Enabled = False
                End If

                If mobjControlList("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If

                ' Cancel ends disabled in Update mode, whichever branch ran.
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Update)

                ' Print and Export on the saved-orders grid bar follow their entries only in
                ' Update mode.
                If mobjControlList("btnPrint") Is Nothing Then
                    UiCtrlGridBarAll.btnPrint.Enabled = False
                Else
                    UiCtrlGridBarAll.btnPrint.Enabled = True
                End If

                If mobjControlList("btnExport") Is Nothing Then
                    UiCtrlGridBarAll.btnExport.Enabled = False
                Else
                    UiCtrlGridBarAll.btnExport.Enabled = True
                End If
            ElseIf Mode.ToString = EnumDataMode.None.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' None mode enables only New, yet navigation is set as for Update.
                SetNavigationButtons(EnumDataMode.Update)
            End If

            ' In every mode, the results grid bar's Export and Print and the btnPrintCR button are
            ' disabled when the matching entry is absent; this method never re-enables them.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBarResults.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBarResults.btnPrint.Enabled = False
                btnPrintCR.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when validation passes, the user confirms (or confirmations are off) and
    ''' the DAL reports the delete; any other path returns the default False. The order removed is
    ''' the one in mobjModel, so it must hold the selected order before the call.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If IsValidate(EnumDataMode.Delete) = True Then
                ' Yes is the default, so deletion proceeds without a prompt when
                ' gblnShowSaveConfirmationMessages is False.
                Dim Result As DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages = True Then
                    Result = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"))
                End If
                If Result = Windows.Forms.DialogResult.Yes Then


                    Dim objPBLL As New DAL.PurchaseOrderDAL
                    If objPBLL.Deleted(mobjModel) Then
                        ' After a delete, grdAll is reloaded and its selection handler runs with
                        ' no sender or args, refreshing the form from whatever row is now
                        ' selected.
                        GetAllRecords()
                        grdAll_SelectionChanged(Nothing, Nothing)
                        Delete = True
                    End If

                End If

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' Cached tables are copied so the computed Name column and the removed placeholder row
            ' do not change the shared cache. Rows(0) is read without a row-count check, so an
            ' empty table throws and the error is rethrown.
            Dim dtShop As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.AllMasters.ToString), DataTable).Copy
            ' Name is a DataColumn expression: Product Code "A12" with Line Item Name "Shirt"
            ' gives "(A12)   Shirt".
            dtShop.Columns.Add("Name", GetType(String), "'(' + [Product Code] + ')   ' + [Line Item Name]")
            ' Only the first row is dropped, and only when it holds the combo placeholder text;
            ' later rows are not checked.
            If dtShop.Rows(0)("Line Item Name") = gstrComboZeroIndexString Then
                dtShop.Rows.RemoveAt(0)
            End If
            Dim dtc1 As DataView = dtShop.DefaultView
            ' Rows are sorted by Sort Order, then by Name within equal sort orders.
            dtc1.Sort = "[Sort Order], Name"

            lstLineItems.DisplayMember = dtShop.Columns("Name").ColumnName
            lstLineItems.ValueMember = dtShop.Columns("Line Item ID").ColumnName
            lstLineItems.DataSource = dtc1
            If lstLineItems.Items.Count > 0 Then
                lstLineItems.SelectedIndex = 0
            End If
            lstLineItems.HorizontalScrollbar = True

            cmbLineItems.DisplayMember = dtShop.Columns("Name").ColumnName
            cmbLineItems.ValueMember = dtShop.Columns("Line Item ID").ColumnName
            ' lstLineItems and cmbLineItems bind the same DataView. On the form's BindingContext
            ' they therefore share one position, so selecting in one moves the other.
            cmbLineItems.DataSource = dtc1


            lstShops.ListItem.DataSource = Nothing
            lstShops.ListItem.DisplayMember = "Shop"
            lstShops.ListItem.ValueMember = "Shop ID"

            dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.User_Shop.ToString), DataTable).Copy
            If dtShop.Rows(0)("Shop") = gstrComboZeroIndexString Then
                dtShop.Rows.RemoveAt(0)
            End If
            lstShops.ListItem.DataSource = dtShop
            lstShops.ListItem.HorizontalScrollbar = True

            Dim dtMe As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.AllSuppliers.ToString), DataTable).Copy()

            cmbVendors.DisplayMember = "Supplier Name"
            cmbVendors.ValueMember = "Supplier ID"
            cmbVendors.DataSource = dtMe

            Dim acsc As New AutoCompleteStringCollection()
            For Each tmrow As DataRow In dtMe.Rows
                ' Rows with Supplier ID 0 are left out of autocomplete but stay in the combo
                ' lists.
                If tmrow("Supplier ID") <> 0 Then
                    acsc.Add(tmrow("Supplier Name"))
                End If
            Next
            cmbVendors.AutoCompleteCustomSource = acsc

            cmbSupplier.DisplayMember = "Supplier Name"
            cmbSupplier.ValueMember = "Supplier ID"
            ' cmbSupplier gets its own copy, so its selection is independent of cmbVendors; both
            ' still share the one autocomplete collection.
            cmbSupplier.DataSource = dtMe.Copy
            cmbSupplier.AutoCompleteCustomSource = acsc

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds one PurchaseOrder into mobjModels for each comma-separated ID in
    ''' lstShops.SelectedIDs, and after the loop mobjModel refers to the last shop's order. Every
    ''' order gets the same header fields and the same detail lines from grdResults, differing only
    ''' in shop ID.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

            Dim shopids As String() = lstShops.SelectedIDs.Split(",")
            mobjModels = New List(Of PurchaseOrder)

            ' Server time is read once, so every shop's order carries the same time of day beside
            ' the issue date from the picker.
            Dim currentDateTime As DateTime = DAL.CBOCollectionDAL.GetServerDateTime()
            For Each sID As String In shopids
                mobjModel = New PurchaseOrder
                With mobjModel

                    ' po_date is text: the picker's date, a space, and the server time formatted
                    ' "hh:mm:ss tt", a 12-hour time with AM/PM.
                    .po_date = CStr(dtpIssueDate.Value.Date) + " " + Format(currentDateTime, "hh:mm:ss tt")
                    .po_inv_level = "Min"
                    .supplier_id = cmbVendors.SelectedValue
                    .status = 1
                    .po_type = "PurchaseSS"
                    .Delivery_Date = dtpDeliveryDate.Value.Date
                    .Destination_address = txtAddress.Text.Trim
                    .po_ref_no = txtRefNo.Text
                    .comments = String.Empty
                    .shop_id = CInt(sID)
                    .ActivityLog.ShopID = CInt(sID)
                    .ActivityLog.ScreenTitle = Me.Text
                    .ActivityLog.LogGroup = "Purchase"
                    .ActivityLog.UserID = gObjUserInfo.UserID()
                    ' Users in a Shop group are tagged "Shop"; all others are tagged "HO".
                    .UserType = IIf(gObjUserInfo.GroupInfo.GroupType = UserGroupType.Shop, "Shop", "HO")

                    Dim sqobjRow As GridEXRow
                    Dim sqobjCell As GridEXCell
                    Dim sintProductID As Integer
                    Dim strSql As String

                    ' A grid row adds detail lines only when its Total is above 0, and then one
                    ' line for each size cell above 0.
                    For Each sqobjRow In grdResults.GetRows()

                        If Val(sqobjRow.Cells("Total").Value.ToString()) > 0 Then

                            For Each sqobjCell In sqobjRow.Cells
                                ' Skips the 13 fixed columns and index Count - 2, which is the
                                ' Total column since Delete is last; the remaining cells are size
                                ' quantities.
                                If sqobjCell.Column.Index < [Enum].GetValues(GetType(EnumResultsGrid)).Length Or sqobjCell.Column.Index = sqobjRow.Cells.Count - 2 Then
                                Else

                                    If Val(sqobjCell.Value.ToString()) > 0 Then
                                        ' The product item is found by product number (the text
                                        ' before the first "-" in cell 1, so "P100-RED" matches
                                        ' "P100"), by the combination field_code from cell 11, and
                                        ' by the size field_code equal to the column caption.
                                        ' Single quotes are doubled, so "O'B" becomes "O''B".
                                        strSql = "SELECT     tblProductItem.product_item_id       FROM         tblDefProducts INNER JOIN   tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id  INNER JOIN   tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN                      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id WHERE     (tblDefProducts.Product_number ='" & Replace(sqobjRow.Cells(1).Value.ToString.Split(CChar("-"))(0), "'", "''") & "')  AND tblDefCombinitions.field_code = '" & Replace(sqobjRow.Cells(11).Value.ToString, "'", "''") & "' and (tblDefSizes.field_Code = '" & Replace(sqobjCell.Column.Caption, "'", "''") & "')"



                                        Dim rptdal As New DALReports()
                                        ' The first field of the returned row is the
                                        ' product_item_id; a value CInt cannot convert throws and
                                        ' is rethrown.
                                        sintProductID = CInt(rptdal.ReturnDataRow(strSql)(0))

                                        ' A new PurchaseOrderDetail is created for each cell
                                        ' before being added, so each line is a separate object.
                                        .PODetail = New PurchaseOrderDetail
                                        .PODetail.product_item_id = sintProductID
                                        .PODetail.po_qty = Val(sqobjCell.Value.ToString())
                                        .PODetail.Comments = ""
                                        ' Cells 5, 6, 8, 9 and 10 are PurchaseUnitFactor,
                                        ' Purchaseunit, Supp_Article_Code, Avg_Sale and Cost_Price
                                        ' in EnumResultsGrid order; Val turns text such as "12.5"
                                        ' into 12.5.
                                        .PODetail.Purchase_Unit = sqobjRow.Cells(6).Text.ToString()
                                        .PODetail.Purchase_factor = Val(sqobjRow.Cells(5).Value.ToString())
                                        .PODetail.SaleTax = 0
                                        .PODetail.Net_Unit_Rate = 0
                                        .PODetail.Product_Retail_Price = Val(sqobjRow.Cells(9).Text.ToString())
                                        .PODetail.Supplier_Article_code = sqobjRow.Cells(8).Value.ToString()
                                        ' Each detail line repeats its order's shop ID.
                                        .PODetail.shop_id = .shop_id
                                        .PODetail.Product_Unit_Price = Val(sqobjRow.Cells(10).Value.ToString())
                                        .PurchaseOrderDetail.Add(.PODetail)
                                    End If
                                End If
                            Next
                        End If
                    Next
                End With
                ' The order is added only after its details are filled, so mobjModels ends with
                ' one complete order per selected shop.
                mobjModels.Add(mobjModel)
            Next


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region


#Region "Designer Form code"

#End Region

End Class
