' Plans a transfer of stock from one source shop to many destination shops, driven by each
' destination's inventory levels. btnSetInvLevel fills grd with one row per product item and
' destination, where up to three level choices (Min, Opt, Max or Clear) are set per row, either in
' bulk or per shop. btnStep then reads source stock (FillSourceShop) and destination stock, blocks
' and levels (FillDestinationShops), and Merge_STRQty allocates units in three passes into
' dtProductHelp. That table goes with dtSourceShop to frmSTRBeforeGeneration. Because btnStep
' reads grd's table, btnSetInvLevel must run first.
Imports System.Windows.Forms
Imports Utility
Public Class frmSTRByInvLevel
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    ''' <summary>
    ''' Copy of the cached shop list. FillCombos fills it with the placeholder row kept, and both
    ''' source-shop handlers overwrite it with a copy that has the placeholder removed.
    ''' </summary>
    Dim dtShop As DataTable
    ''' <summary>
    ''' Product rows for the current run. btnStep replaces it with Validate_SelectionCriteria's
    ''' result, and Merge_STRQty then appends source, per-shop and total columns. The index-based
    ''' loops in Merge_STRQty and FillSourceShop depend on its column order.
    ''' </summary>
    Dim dtProductHelp As DataTable = New DataTable
    ''' <summary>
    ''' Request model for the DAL calls. FillModel, FillSourceShop and FillDestinationShops each
    ''' assign a new instance, so it holds only what the last of them set.
    ''' </summary>
    Private objModel As Model.STROneToOne
    ''' <summary>
    ''' Destination shops keyed by shop code. Merge_STRQty rebuilds it through CreateSourceShop, and
    ''' btnStep passes it on to frmSTRBeforeGeneration.
    ''' </summary>
    Dim dtSourceShop As DataTable
    ''' <summary>
    ''' Column positions of grd's table, in the same order as the select list in
    ''' FillProductsAndShops. btnApply, btnApplyShop and chkShowPrdDetail index by these values, so
    ''' the enum and that query must change together.
    ''' </summary>
    Enum GridCols
        Product_Item_ID
        Product_Code
        Product_Name
        Size
        Color
        shop_ID
        Shop
        Shop_Code
        First
        Second
        Third
    End Enum
#Region " Control List "
    ''' <summary>
    ''' Security control list, loaded by form name in frmSTRByInvLevel_Load.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
#End Region
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub

    ''' <summary>
    ''' With nothing assigned, this returns False, the default Boolean value.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Fills the selection controls the form starts with: line items, source shop, destination
    ''' shops, source inventory-level modes and shop priority templates. Every list is bound to a
    ''' Copy of a cached table, so removing placeholder rows or adding columns here leaves the
    ''' cached tables untouched.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim strQty As String = ""

            ' The copy receives a computed column below; the cached table keeps its own shape.
            Dim dtProducts As DataTable = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.lstLineItems.ToString()), DataTable).Copy
            ' Expression column that builds display text such as "(P01)   Item" from the product
            ' code and the line item name.
            dtProducts.Columns.Add("Name", GetType(System.String), "'(' + [Product Code] + ')   ' + [Line Item Name]")
            ' Drops the combo placeholder row when it comes first. Reading Rows(0) requires the
            ' cached list to hold at least one row.
            If dtProducts.Rows(0)("Line Item Name") = gstrComboZeroIndexString Then dtProducts.Rows.RemoveAt(0)
            Dim dvLineItems As DataView = dtProducts.DefaultView
            ' Items sort by the sort order column first and then by the display text.
            dvLineItems.Sort = "[Sort Order], Name"
            lstLineItems.ListItem.DisplayMember = dtProducts.Columns("Name").ColumnName
            lstLineItems.ListItem.ValueMember = dtProducts.Columns("Line Item ID").ColumnName
            lstLineItems.ListItem.DataSource = dvLineItems
            ' With no line items the form has nothing to work on, so it shows a message and closes
            ' itself.
            If lstLineItems.ListItem.Items.Count > 0 Then
                lstLineItems.ListItem.SelectedIndex = 0
            Else
                MessageBox.Show(GetMessageString("gMsgNoLineItemDefined"))
                Me.Close()
            End If


            ' Warehouse and head office users may pick any shop as source. The source combo keeps
            ' the placeholder row, which IsValidate rejects by its text.
            If (gObjUserInfo.GroupInfo.GroupType = EnumGroupType.WareHouse) Or (gObjUserInfo.GroupInfo.GroupType = EnumGroupType.HeadOffice) Then
                dtShop = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.ShopList.ToString()), DataTable).Copy
                cboSourceShop.DataSource = dtShop
                cboSourceShop.DisplayMember = "Shop"
                cboSourceShop.ValueMember = "Shop ID"
                ' Clearing the data source first lets the display and value members be set before
                ' the new table is bound.
                lstDestinationShops.ListItem.DataSource = Nothing
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"

                ' A second copy of the shop list, held in the reused dtProducts variable, feeds
                ' the destination list without the placeholder row.
                dtProducts = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.ShopList.ToString()), DataTable).Copy

                If dtProducts.Rows(0)("Shop") = gstrComboZeroIndexString Then dtProducts.Rows.RemoveAt(0)

                lstDestinationShops.ListItem.DataSource = dtProducts
                ' No destination is preselected, and IsValidate fails until at least one
                ' destination is chosen.
                lstDestinationShops.ListItem.SelectedIndex = -1

            ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Shop Then
                ' for SDA users
                dtShop = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.ShopList.ToString()), DataTable).Copy
                ' Shop users get only their own shop as source, because the view filters the copy
                ' to their shop ID.
                Dim dv As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                cboSourceShop.DataSource = dv
                cboSourceShop.DisplayMember = "Shop"
                cboSourceShop.ValueMember = "Shop ID"
                lstDestinationShops.ListItem.DataSource = Nothing
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"

                ' Destinations still list every shop. The source shop is taken out only when the
                ' source combo's drop-down closes or a key changes the source.
                dtProducts = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.ShopList.ToString()), DataTable).Copy

                If dtProducts.Rows(0)("Shop") = gstrComboZeroIndexString Then dtProducts.Rows.RemoveAt(0)
                lstDestinationShops.ListItem.DataSource = dtProducts
                lstDestinationShops.ListItem.SelectedIndex = -1
            End If

            ' FillSourceShop compares these exact texts to choose the level kept back at the
            ' source. Index 0, "Send All", is the default and maps to "0".
            cboSourceShopInvLevel.Items.Add("Send All")
            cboSourceShopInvLevel.Items.Add("Keep Min")
            cboSourceShopInvLevel.Items.Add("Keep Opt")
            cboSourceShopInvLevel.Items.Add("Keep Max")
            cboSourceShopInvLevel.SelectedIndex = 0

            ' Shop priority templates. A placeholder row inserted at index 0 stands for "no
            ' template", which is why the destination handlers test SelectedIndex > 0.
            Dim objDAL As New DAL.STROneToManyDAL
            Dim dtStrTemp As New DataTable
            Dim drow As DataRow
            dtStrTemp = objDAL.GetAll()
            drow = dtStrTemp.NewRow
            drow("template_name") = gstrComboZeroIndexString
            dtStrTemp.Rows.InsertAt(drow, 0)
            cboShopPriority.DataSource = dtStrTemp
            cboShopPriority.DisplayMember = "template_name"

        Catch ex As Exception
            ' Rethrows the error to the caller. On the load path it ends up in
            ' frmSTRByInvLevel_Load's error message.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets the source shop and the product item from the product code control. btnStep calls this
    ''' just before FillSourceShop, which then starts a model of its own.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        objModel = New Model.STROneToOne
        objModel.FromShopID = cboSourceShop.SelectedValue
        objModel.Product_Item_ID = UiCtrlProductCode.ProductItemID
        objModel.Inc_SourceQty = False
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Checks the selections in screen order and stops at the first gap, showing that gap's message
    ''' and focusing its control, so each click reports only one error. btnSetInvLevel and btnStep
    ''' both call it.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        If lstCodes.ListItem.SelectedIndex = -1 Then
            ShowErrorMessage(GetMessageString("gMsgProductCodeValidation"))
            lstCodes.Focus()
            Return False
        End If
        If lstSizes.ListItem.SelectedIndex = -1 Then
            ShowErrorMessage(GetMessageString("gMsgProductSizeValidation"))
            lstSizes.Focus()
            Return False
        End If
        ' The first check has already passed by this point, so a combination is required whenever
        ' this check runs.
        If lstCodes.ListItem.SelectedIndex >= 0 And lstCombinitions.ListItem.SelectedIndex = -1 Then
            ShowErrorMessage(GetMessageString("gMsgProductCombValidation"))
            lstCombinitions.Focus()
            Return False
        End If
        ' The source shop counts as missing when nothing is selected or when the shown text is the
        ' placeholder string, which warehouse and head office users can still pick.
        If cboSourceShop.SelectedIndex < 0 OrElse cboSourceShop.GetItemText(cboSourceShop.SelectedItem) = gstrComboZeroIndexString Then
            ShowErrorMessage(GetMessageString("gMsgSourceShopValidation"))
            cboSourceShop.Focus()
            Return False
        End If

        ' At least one destination shop must be selected.
        If lstDestinationShops.ListItem.SelectedIndex = -1 Then
            ShowErrorMessage(GetMessageString("gMsgDestShopValidation"))
            lstDestinationShops.Focus()
            Return False
        End If
        Return True
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Turns every navigation and editing button off, whatever the mode. As a result, the Ctrl
    ''' shortcuts for save, update, delete and new in frmSTRByInvLevel_KeyDown find their buttons
    ''' disabled.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        btnFirst.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
        btnLast.Enabled = False
        btnSave.Enabled = False
        btnDelete.Enabled = False
        btnUpdate.Enabled = False
        btnNew.Enabled = False
        btnCancel.Enabled = False
    End Sub

    ''' <summary>
    ''' Overloads is needed because Form already has an Update method. With nothing assigned, this
    ''' returns False.
    ''' </summary>
    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
    ''' <summary>
    ''' Builds grdShopInv's table with one row per selected destination shop and blank First, Second
    ''' and Third choices. btnApplyShop later copies these choices into grd for every row of the
    ''' matching shop.
    ''' </summary>
    Private Sub FillShopInvLevel()
        Dim drow As DataRow
        Dim dtShopInv As New DataTable
        dtShopInv.Columns.Add("Shop_ID", GetType(System.Int32))
        dtShopInv.Columns.Add("Shop", GetType(System.String))
        dtShopInv.Columns.Add("First", GetType(System.String))
        dtShopInv.Columns.Add("Second", GetType(System.String))
        dtShopInv.Columns.Add("Third", GetType(System.String))
        ' Each selected item is a DataRowView, because the destination list is bound to a
        ' DataTable or a DataView.
        For i As Integer = 0 To lstDestinationShops.ListItem.SelectedItems.Count - 1
            Dim dr As DataRowView = CType(lstDestinationShops.ListItem.SelectedItems.Item(i), DataRowView)
            drow = dtShopInv.NewRow
            drow("Shop_ID") = dr("Shop ID")
            drow("Shop") = dr("Shop")
            drow("First") = ""
            drow("Second") = ""
            drow("Third") = ""
            dtShopInv.Rows.Add(drow)
        Next
        ' Makes Shop_ID the primary key. Adding the key fails if the selection holds the same shop
        ' twice.
        Dim uniqueConstaint As New UniqueConstraint("ShopID", dtShopInv.Columns("Shop_ID"), True)
        dtShopInv.Constraints.Add(uniqueConstaint)
        grdShopInv.DataSource = dtShopInv
        ' Formatting has to follow binding, because it addresses the grid's columns by index.
        GridFormating_ForShopLevel()
    End Sub
    ''' <summary>
    ''' Hides column 0 (Shop_ID) and turns columns 2 to 4, which are First, Second and Third, into
    ''' radio-button sets of Min, Opt, Max and Clear. Validate limits those cells to the four listed
    ''' values.
    ''' </summary>
    Private Sub GridFormating_ForShopLevel()
        grdShopInv.Splits(0).DisplayColumns(0).Visible = False
        grdShopInv.RowHeight = 60
        grdShopInv.Splits(0).DisplayColumns(1).Merge = C1.Win.C1TrueDBGrid.ColumnMergeEnum.Restricted
        grdShopInv.Splits(0).DisplayColumns(2).Width = 50
        grdShopInv.Splits(0).DisplayColumns(3).Width = 50
        grdShopInv.Splits(0).DisplayColumns(4).Width = 50

        grdShopInv.Columns(2).ValueItems.Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.RadioButton
        grdShopInv.Columns(2).ValueItems.Translate = True
        grdShopInv.Columns(2).ValueItems.Validate = True
        grdShopInv.Columns(2).ValueItems.Values.Clear()
        grdShopInv.Columns(2).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Min", "Min"))
        grdShopInv.Columns(2).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Opt", "Opt"))
        grdShopInv.Columns(2).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Max", "Max"))
        grdShopInv.Columns(2).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Clear", "Clear"))

        grdShopInv.Columns(3).ValueItems.Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.RadioButton
        grdShopInv.Columns(3).ValueItems.Translate = True
        grdShopInv.Columns(3).ValueItems.Validate = True
        grdShopInv.Columns(3).ValueItems.Values.Clear()
        grdShopInv.Columns(3).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Min", "Min"))
        grdShopInv.Columns(3).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Opt", "Opt"))
        grdShopInv.Columns(3).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Max", "Max"))
        grdShopInv.Columns(3).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Clear", "Clear"))

        grdShopInv.Columns(4).ValueItems.Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.RadioButton
        grdShopInv.Columns(4).ValueItems.Translate = True
        grdShopInv.Columns(4).ValueItems.Validate = True
        grdShopInv.Columns(4).ValueItems.Values.Clear()
        grdShopInv.Columns(4).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Min", "Min"))
        grdShopInv.Columns(4).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Opt", "Opt"))
        grdShopInv.Columns(4).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Max", "Max"))
        grdShopInv.Columns(4).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Clear", "Clear"))
    End Sub
    ''' <summary>
    ''' When the product_code_only setting reads "TRUE" in any letter case, every size and
    ''' combination is selected and both lists are hidden. Selection then works by product code
    ''' alone, and IsValidate's size and combination checks are met without user input.
    ''' </summary>
    Private Sub ShowHideSizeColor()
        If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
            lstSizes.SelectAll()
            lstCombinitions.SelectAll()
            lstSizes.Visible = False
            lstCombinitions.Visible = False
        Else
            lstSizes.Visible = True
            lstCombinitions.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Loads the product rows that become dtProductHelp for the selected codes, sizes and
    ''' combinations. Only products with nonzero status and a price row without an end date are
    ''' included. The select list yields eleven columns with PrdItemID at index 4. FillSourceShop
    ''' reads index 4, and Merge_STRQty expects shop columns to start at index 12 after it appends
    ''' Source Qty, so the column order must stay as it is.
    ''' </summary>
    Private Function Validate_SelectionCriteria() As DataTable
        Dim dtTempOS As DataTable
        Dim strSQL As String
        ' Unlike the query in FillProductsAndShops, this one always filters on combination IDs and
        ' has no fallback for an empty combination selection.
        strSQL = "SELECT '' as [Sr No], tblDefProducts.Product_Pic, tblDefProducts.Product_number PrdCode, tblDefProducts.Item_Name as PrdName, tblProductItem.Product_Item_ID as PrdItemID, tblProductItem.Combinition_ID as ColorID, tblDefSizes.field_code AS SizeCode, tblDefSizes.field_name AS SizeName, tblDefCombinitions.field_code AS ColorCode, tblDefCombinitions.field_name AS ColorName, " & _
                 " tblProductItem.Size_ID as SizeID" & _
             " FROM tblDefCombinitions INNER JOIN tblDefSizes INNER JOIN tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID " & _
             " ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID RIGHT OUTER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  " & _
             " INNER JOIN tblDefProductPrice ON        tblDefProductPrice.product_item_id = tblProductItem.product_item_id " & _
             " WHERE tblProductItem.Product_ID IN ( " & lstCodes.SelectedIDs & " ) " & _
             " And (tblDefProducts.Status <> 0) And (tblDefProductPrice.end_date Is Null)" & _
              " AND tblProductItem.Size_ID IN (" & lstSizes.SelectedIDs & ") " & _
             " AND tblProductItem.Combinition_ID IN (" & lstCombinitions.SelectedIDs & ") " & _
             " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefCombinitions.field_code, tblDefSizes.sort_order, tblDefSizes.field_name"

        Dim daTemp As New DALReports
        dtTempOS = daTemp.GetDataTable(strSQL)
        ' Numbers Sr No as 1..n in the query's sort order; three rows read 1, 2 and 3.
        If dtTempOS.Rows.Count > 0 Then
            For i As Integer = 0 To dtTempOS.Rows.Count - 1
                dtTempOS.Rows(i).Item(0) = i + 1
            Next
        End If
        Return dtTempOS
    End Function
    ''' <summary>
    ''' Builds a table of the selected destination shops with their ID, code and name. ShopCode is
    ''' the primary key because Merge_STRQty looks a shop up by a column caption, and that caption
    ''' is the shop code.
    ''' </summary>
    Private Function CreateSourceShop() As DataTable
        Dim dtSourceShop As New DataTable
        ' The table was just created, so this condition always holds and all three columns are
        ' added.
        If dtSourceShop.Columns.Count <= 0 Then
            Dim dcShopID As New DataColumn("ShopID", GetType(System.Int32))
            dtSourceShop.Columns.Add(dcShopID)
            Dim dcShopCode As New DataColumn("ShopCode", GetType(System.String))
            dtSourceShop.Columns.Add(dcShopCode)
            Dim dcShopName As New DataColumn("ShopName", GetType(System.String))
            dtSourceShop.Columns.Add(dcShopName)
        End If
        ' With this key in place, adding a row whose shop code is already present fails.
        Dim uniqueConstaint As New UniqueConstraint("ShopCode", dtSourceShop.Columns("ShopCode"), True)
        dtSourceShop.Constraints.Add(uniqueConstaint)
        For Each objShop As Object In lstDestinationShops.ListItem.SelectedItems
            Dim drow As DataRow = dtSourceShop.NewRow
            Dim dr As DataRowView = CType(objShop, DataRowView)
            drow("ShopID") = dr("Shop ID")
            drow("ShopName") = dr("Shop")
            drow("ShopCode") = dr("Shop Code")
            dtSourceShop.Rows.Add(drow)
        Next
        Return dtSourceShop
    End Function
    ''' <summary>
    ''' Allocates transfer quantities into dtProductHelp. It adds Source Qty, then for each
    ''' destination shop a quantity column named by shop code plus a "&lt;code&gt;-Prev Bal" column,
    ''' then two trailing total columns. It copies each item's source stock in and can give one unit
    ''' to empty destinations. Three passes then raise each destination toward its First, Second and
    ''' Third level, spending dtSrcShop's Source Qty along the way. The method returns the same
    ''' dtProductHelp instance.
    ''' </summary>
    Private Function Merge_STRQty(ByVal dtSrcShop As DataTable, ByVal dtDestShop As DataTable) As DataTable
        Dim dcDestTotalOrderQty As DataColumn = New DataColumn
        dcDestTotalOrderQty.DataType = GetType(System.Double)
        ' Columns are checked by name before adding, because the table may already carry them from
        ' an earlier call; btnStep normally replaces the table first.
        If dtProductHelp.Columns.Contains("Source Qty") = False Then
            dcDestTotalOrderQty.ColumnName = "Source Qty"
            dtProductHelp.Columns.Add(dcDestTotalOrderQty)
        End If
        ' Assigns the field rather than a local, so frmSTRBeforeGeneration later receives this
        ' same shop table.
        dtSourceShop = CreateSourceShop()

        For i As Integer = 0 To dtSourceShop.Rows.Count - 1
            Dim dcSrcPrevBal As DataColumn = New DataColumn
            dcSrcPrevBal.DataType = GetType(System.Int32)
            Dim dcDestCrntQty As DataColumn = New DataColumn
            dcDestCrntQty.DataType = GetType(System.Double)
            Dim dcDestBalQty As DataColumn = New DataColumn
            dcDestBalQty.DataType = GetType(System.Double)
            ' For shops A1 and B2, columns 12 to 15 become A1, A1-Prev Bal, B2 and B2-Prev Bal.
            If dtProductHelp.Columns.Contains(dtSourceShop.Rows(i).Item("ShopCode").ToString) = False Then
                dcDestCrntQty.ColumnName = dtSourceShop.Rows(i).Item("ShopCode").ToString
                dtProductHelp.Columns.Add(dcDestCrntQty)
            End If

            If dtProductHelp.Columns.Contains(dtSourceShop.Rows(i).Item("ShopCode").ToString & "-Prev Bal") = False Then
                dcDestBalQty.ColumnName = dtSourceShop.Rows(i).Item("ShopCode").ToString & "-Prev Bal"
                dtProductHelp.Columns.Add(dcDestBalQty)
            End If
        Next

        ' These two columns must stay last. The allocation loops stop at Count - 3, so the two are
        ' never visited as shop columns.
        Dim dcBalCol As DataColumn = New DataColumn
        Dim dcSourceBal As DataColumn = New DataColumn
        dcBalCol.DataType = GetType(System.Double)
        dcSourceBal.DataType = GetType(System.Double)
        dcBalCol.ColumnName = "Total Order Qty"
        dcSourceBal.ColumnName = "Src.Bal Qty"
        If dtProductHelp.Columns.Contains("Total Order Qty") = False Then dtProductHelp.Columns.Add(dcBalCol)
        If dtProductHelp.Columns.Contains("Src.Bal Qty") = False Then dtProductHelp.Columns.Add(dcSourceBal)
        Dim daSTR As New DAL.STROneToOneDAL()
        ' Copies each item's starting source stock before any allocation. Items with no source row
        ' keep DBNull.
        For i As Integer = 0 To dtProductHelp.Rows.Count - 1
            Dim drSrc As DataRow = dtSrcShop.Rows.Find(dtProductHelp.Rows(i).Item("PrdItemID"))
            If drSrc IsNot Nothing Then
                dtProductHelp.Rows(i).Item("Source Qty") = drSrc.Item("Source Qty")
            End If
        Next

        ' Runs before the priority passes. Every unblocked destination with current quantity of 0 or less
        ' gets 1 unit while the source has spare stock. That unit then counts as already allocated
        ' when the targets are applied.
        If chkAtLeastOne.Checked = True Then
            For j As Integer = 0 To dtProductHelp.Rows.Count - 1
                ' Visits only shop quantity columns. For two shops Count is 18, so i takes 12 and
                ' 14, and i + 1 is the matching Prev Bal column.
                For i As Integer = 12 To dtProductHelp.Columns.Count - 3 Step 2

                    Dim drSrc As DataRow = dtSrcShop.Rows.Find(dtProductHelp.Rows(j).Item("PrdItemID"))
                    If drSrc IsNot Nothing Then
                        ' Spare stock is Source Qty minus InvLevelQty, the quantity the source
                        ' keeps back. A blank InvLevelQty reads as 0 through Val of the value
                        ' joined with "".
                        If drSrc.Item("Source Qty") - Val(drSrc.Item("InvLevelQty") & "") > 0 Then
                            ' The column caption is the shop code, which matches
                            ' CreateSourceShop's key.
                            Dim drShop As DataRow = dtSourceShop.Rows.Find(dtProductHelp.Columns.Item(i).Caption)
                            Dim arr(1) As String
                            arr(0) = dtProductHelp.Rows(j).Item("PrdItemID")
                            arr(1) = drShop.Item("ShopID")
                            ' dtDestShop is keyed on item and shop ID, so this pair finds at most
                            ' one row. Find converts the strings to the key column types.
                            Dim drDest As DataRow = dtDestShop.Rows.Find(arr)
                            If drDest IsNot Nothing AndAlso Val(drDest.Item("IsBlocked") & "") <> 1 Then
                                If Val(drDest.Item("Current Qty") & "") <= 0 Then
                                    ' The cell is set to 1 rather than added to, because nothing
                                    ' has been allocated to it at this stage.
                                    dtProductHelp.Rows(j).Item(i) = 1
                                    ' Column lookup by name falls back to ignoring case, so
                                    ' "Source qty" refers to the Source Qty column.
                                    drSrc.Item("Source qty") = drSrc.Item("Source qty") - 1
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End If
        Dim decCrntQty As Double
        Dim decOrderQty As Double
        Dim decQty As Double
        ' Runs three passes: pass 0 reads First, pass 1 reads Second and pass 2 reads Third. Each
        ' pass covers every row and shop before the next starts, so later passes add only what
        ' earlier passes left short of their own target.
        For _layer As Integer = 0 To 2
            For j As Integer = 0 To dtProductHelp.Rows.Count - 1
                For i As Integer = 12 To dtProductHelp.Columns.Count - 3 Step 2
                    Dim drSrc As DataRow = dtSrcShop.Rows.Find(dtProductHelp.Rows(j).Item("PrdItemID"))
                    If drSrc IsNot Nothing Then
                        Dim drShop As DataRow = dtSourceShop.Rows.Find(dtProductHelp.Columns.Item(i).Caption)
                        Dim arr(1) As String
                        arr(0) = dtProductHelp.Rows(j).Item("PrdItemID")
                        arr(1) = drShop.Item("ShopID")
                        Dim drDest As DataRow = dtDestShop.Rows.Find(arr)
                        If drDest IsNot Nothing Then
                            If Val(drDest.Item("IsBlocked") & "") <> 1 Then
                                If _layer = 0 Then
                                    ' A DBNull, blank or "Clear" choice skips allocation for this
                                    ' pass, but current stock is still recorded below.
                                    If Not IsDBNull(drDest.Item("First")) Then
                                        If drDest.Item("First") <> "Clear" And drDest.Item("First") <> "" Then
                                            Select Case CStr(drDest.Item("First"))
                                                Case "Min"
                                                    decCrntQty = Val(drDest.Item("Min") & "")
                                                Case "Opt"
                                                    decCrntQty = Val(drDest.Item("Opt") & "")
                                                Case "Max"
                                                    decCrntQty = Val(drDest.Item("Max") & "")
                                            End Select
                                            ' The order quantity is the target minus what this
                                            ' cell already holds. Example: Max 10, cell 1 from the
                                            ' at-least-one pass, current 3, Source qty 20,
                                            ' InvLevelQty 5. The order is 9 and the need is 9 - 3
                                            ' = 6. Spare is 15, which covers 6, so 6 is added: the
                                            ' cell becomes 7 and Source qty becomes 14.
                                            decOrderQty = decCrntQty - Val(dtProductHelp.Rows(j).Item(i) & "")
                                            ' With chkEnforce on and a nonzero reorder point, a
                                            ' destination gets stock only when its current
                                            ' quantity is below that point. Otherwise the ElseIf
                                            ' branch applies the same rule without that gate.
                                            If chkEnforce.Checked And Val(drDest.Item("ReOrder Point").ToString & "") <> 0 Then
                                                If Val(drDest.Item("Current Qty").ToString & "") < Val(drDest.Item("ReOrder Point").ToString & "") Then
                                                    ' Stock is allocated only while current stock is
                                                    ' below the remaining order quantity.
                                                    If Val(drDest.Item("Current Qty").ToString & "") < decOrderQty AndAlso decOrderQty > 0 Then
                                                        ' Takes the full shortfall when spare stock covers
                                                        ' it; otherwise takes whatever spare remains, but
                                                        ' never less than 0. Example: a need of 6 with a
                                                        ' spare of 4 allocates 4.
                                                        If drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") >= decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Then decQty = decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Else decQty = IIf(drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") > 0, drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & ""), 0)
                                                        dtProductHelp.Rows(j).Item(i) = Val(dtProductHelp.Rows(j).Item(i) & "") + decQty
                                                        drSrc.Item("Source qty") = drSrc.Item("Source qty") - decQty
                                                    End If
                                                End If
                                            ElseIf Val(drDest.Item("Current Qty").ToString & "") < decOrderQty AndAlso decOrderQty > 0 Then
                                                If drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") >= decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Then decQty = decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Else decQty = IIf(drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") > 0, drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & ""), 0)
                                                dtProductHelp.Rows(j).Item(i) = Val(dtProductHelp.Rows(j).Item(i) & "") + decQty
                                                drSrc.Item("Source qty") = drSrc.Item("Source qty") - decQty
                                            End If
                                        End If
                                    End If
                                    ' Records the destination's current stock in the Prev Bal
                                    ' column. Blocked or missing destinations leave that column
                                    ' empty.
                                    dtProductHelp.Rows(j).Item(i + 1) = Val(drDest.Item("Current Qty") & "")
                                ElseIf _layer = 1 Then
                                    If Not IsDBNull(drDest.Item("Second")) Then
                                        If drDest.Item("Second") <> "Clear" And drDest.Item("Second").ToString <> "" Then
                                            Select Case CStr(drDest.Item("Second"))
                                                Case "Min"
                                                    decCrntQty = Val(drDest.Item("Min") & "")
                                                Case "Opt"
                                                    decCrntQty = Val(drDest.Item("Opt") & "")
                                                Case "Max"
                                                    decCrntQty = Val(drDest.Item("Max") & "")
                                            End Select
                                            decOrderQty = decCrntQty - Val(dtProductHelp.Rows(j).Item(i) & "")
                                            If chkEnforce.Checked And Val(drDest.Item("ReOrder Point").ToString & "") <> 0 Then
                                                If Val(drDest.Item("Current Qty").ToString & "") < Val(drDest.Item("ReOrder Point").ToString & "") Then
                                                    If Val(drDest.Item("Current Qty").ToString & "") < decOrderQty AndAlso decOrderQty > 0 Then
                                                        If drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") >= decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Then decQty = decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Else decQty = IIf(drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") > 0, drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & ""), 0)
                                                        dtProductHelp.Rows(j).Item(i) = Val(dtProductHelp.Rows(j).Item(i) & "") + decQty
                                                        drSrc.Item("Source qty") = drSrc.Item("Source qty") - decQty
                                                    End If
                                                End If
                                            ElseIf Val(drDest.Item("Current Qty").ToString & "") < decOrderQty AndAlso decOrderQty > 0 Then
                                                If drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") >= decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Then decQty = decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Else decQty = IIf(drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") > 0, drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & ""), 0)
                                                dtProductHelp.Rows(j).Item(i) = Val(dtProductHelp.Rows(j).Item(i) & "") + decQty
                                                drSrc.Item("Source qty") = drSrc.Item("Source qty") - decQty
                                            End If
                                        End If
                                    End If
                                    dtProductHelp.Rows(j).Item(i + 1) = Val(drDest.Item("Current Qty") & "")
                                ElseIf _layer = 2 Then
                                    If Not IsDBNull(drDest.Item("Third")) Then
                                        If drDest.Item("Third") <> "Clear" And drDest.Item("Third") <> "" Then
                                            Select Case CStr(drDest.Item("Third"))
                                                Case "Min"
                                                    decCrntQty = Val(drDest.Item("Min") & "")
                                                Case "Opt"
                                                    decCrntQty = Val(drDest.Item("Opt") & "")
                                                Case "Max"
                                                    decCrntQty = Val(drDest.Item("Max") & "")
                                            End Select
                                            decOrderQty = decCrntQty - Val(dtProductHelp.Rows(j).Item(i) & "")
                                            If chkEnforce.Checked And Val(drDest.Item("ReOrder Point").ToString & "") <> 0 Then
                                                If Val(drDest.Item("Current Qty").ToString & "") < Val(drDest.Item("ReOrder Point").ToString & "") Then
                                                    If Val(drDest.Item("Current Qty").ToString & "") < decOrderQty AndAlso decOrderQty > 0 Then
                                                        If drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") >= decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Then decQty = decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Else decQty = IIf(drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") > 0, drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & ""), 0)
                                                        dtProductHelp.Rows(j).Item(i) = Val(dtProductHelp.Rows(j).Item(i) & "") + decQty
                                                        drSrc.Item("Source qty") = drSrc.Item("Source qty") - decQty
                                                    End If
                                                End If
                                            ElseIf Val(drDest.Item("Current Qty").ToString & "") < decOrderQty AndAlso decOrderQty > 0 Then
                                                If drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") >= decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Then decQty = decOrderQty - Val(drDest.Item("Current Qty").ToString & "") Else decQty = IIf(drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & "") > 0, drSrc.Item("Source qty") - Val(drSrc.Item("InvLevelQty") & ""), 0)
                                                dtProductHelp.Rows(j).Item(i) = Val(dtProductHelp.Rows(j).Item(i) & "") + decQty
                                                drSrc.Item("Source qty") = drSrc.Item("Source qty") - decQty
                                            End If
                                        End If
                                    End If
                                    dtProductHelp.Rows(j).Item(i + 1) = Val(drDest.Item("Current Qty") & "")
                                End If
                            End If
                        End If
                    End If
                Next
            Next  'For J As Integer = 0 To dtProductHelp.Rows.Count - 1
        Next  'For _layer As Integer = 0 To 2

        ' Returns dtProductHelp itself, so btnStep's dtFinal and the field passed to the next form
        ' are the same object.
        Return dtProductHelp
    End Function
    ''' <summary>
    ''' Builds grd's table: each matching product item, repeated once per selected destination shop,
    ''' with blank level choices. It needs at least one destination shop and at least one item row,
    ''' and shows a message and stops early otherwise. btnSetInvLevel does not use the returned
    ''' value.
    ''' </summary>
    Private Function FillProductsAndShops() As Boolean
        If lstDestinationShops.SelectedIDs = "" Then
            MessageBox.Show(GetMessageString("gMsgShopSelectionValidation"))
            Return False
        End If
        Dim drSOS_Temp As DataRow
        Dim dtTemp As DataTable
        Dim dtTempOS As DataTable
        FillProductsAndShops = New Boolean
        ' Product Code joins the product number, size code and combination code with "-". The
        ' blank shop and choice columns give the cloned table the layout that GridCols assumes.
        ' With no combination selected, the filter becomes "And 1=1", so every combination passes.
        Dim SQL As String = "SELECT  tblProductItem.Product_Item_ID, " & _
                 "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], tblDefProducts.Item_Name as [Product Name]," & _
                 "tblDefSizes.Field_Name as Size, tblDefCombinitions.field_name as Color, null as shop_id, '' as Shop, '' as Shop_Code, '' as [First], '' as [Second], '' as [Third]   " & _
                 " FROM tblDefCombinitions INNER JOIN tblDefSizes INNER JOIN tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID " & _
                 " ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID RIGHT OUTER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  " & _
                 " INNER JOIN tblDefProductPrice ON        tblDefProductPrice.product_item_id = tblProductItem.product_item_id " & _
                 " WHERE tblProductItem.Product_ID IN ( " & lstCodes.SelectedIDs & " ) " & _
                 " And (tblDefProducts.Status <> 0) And (tblDefProductPrice.end_date Is Null)" & _
                 " AND tblProductItem.Size_ID IN (" & lstSizes.SelectedIDs & ") " & _
                 " " & IIf(Len(lstCombinitions.SelectedIDs) > 0, " AND tblProductItem.Combinition_ID IN (" & lstCombinitions.SelectedIDs & ")", " And 1=1") & _
                "  " & _
                " ORDER BY tblProductItem.Product_Item_ID,tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefCombinitions.field_code, tblDefSizes.sort_order, tblDefSizes.field_name"
        Dim daTemp As New DALReports
        dtTemp = daTemp.GetDataTable(SQL)
        If dtTemp.Rows.Count = 0 Then
            MessageBox.Show(GetMessageString("gMsgSTRSizeValidation"))
            Return False
        End If
        ' DoEvents processes pending window messages, so the screen updates around the creation of
        ' the progress bar.
        Application.DoEvents()
        dtTempOS = New DataTable
        Application.DoEvents()
        Application.DoEvents()
        ' The progress bar is sized to the item count, and PB.Value advances once per item.
        Dim ProgressBar As Utility.frmProgressBar_Dynamic = CType(Utility.ShowProgressBar_Dynamic(Me.Name, dtTemp.Rows.Count, "Inventory Level STR"), Utility.frmProgressBar_Dynamic)
        Application.DoEvents()
        Application.DoEvents()

        ' Clone copies the columns without the rows, so the First, Second and Third cells of new
        ' rows start as DBNull.
        dtTempOS = dtTemp.Clone

        For I As Integer = 0 To dtTemp.Rows.Count - 1
            ProgressBar.PB.Value = I
            ' Adds one row per selected shop for each item. Example: 3 items and 2 shops give 6
            ' rows, grouped item by item.
            For J As Integer = 0 To lstDestinationShops.ListItem.SelectedItems.Count - 1
                Dim dr As DataRowView = CType(lstDestinationShops.ListItem.SelectedItems.Item(J), DataRowView)
                drSOS_Temp = dtTempOS.NewRow
                drSOS_Temp("Product_Item_ID") = dtTemp.Rows(I).Item("Product_Item_ID")
                drSOS_Temp("Product Code") = dtTemp.Rows(I).Item("Product Code")
                drSOS_Temp("Size") = dtTemp.Rows(I).Item("Size")
                drSOS_Temp("Color") = dtTemp.Rows(I).Item("Color")
                drSOS_Temp("Shop_ID") = dr.Item("Shop ID")
                drSOS_Temp("Shop_Code") = dr.Item("Shop Code")
                drSOS_Temp("Shop") = dr.Item("Shop")
                drSOS_Temp("Product Name") = dtTemp.Rows(I).Item("Product name")
                dtTempOS.Rows.Add(drSOS_Temp)
            Next
        Next

        ' Sorting by Product_Item_ID keeps each item's shop rows next to each other under the
        ' merged Product Code column.
        Dim sortName As String = dtTempOS.Columns("Product_Item_Id").ToString
        dtTempOS.DefaultView.Sort = sortName
        grd.DataSource = dtTempOS
        GridFormating()
        ' Switches to the inventory level tab, where the choices are set next.
        TabSTRInvLevel.SelectTab(TabPgInvLevel)
        Application.DoEvents()
        Application.DoEvents()
        ' The progress bar is disposed only on this path; the early returns above happen before it
        ' is created.
        ProgressBar.Dispose()
    End Function
    ''' <summary>
    ''' Leaves Product Code, Shop and the three choice columns visible, with indices following
    ''' GridCols. First, Second and Third become radio sets of Min, Opt, Max and Clear, and Validate
    ''' restricts their input to those values.
    ''' </summary>
    Private Sub GridFormating()
        grd.Splits(0).DisplayColumns(0).Visible = False
        grd.Splits(0).DisplayColumns(5).Visible = False
        grd.Splits(0).DisplayColumns(3).Visible = False
        grd.Splits(0).DisplayColumns(4).Visible = False
        grd.Splits(0).DisplayColumns(2).Visible = False

        grd.Splits(0).DisplayColumns(7).Visible = False
        grd.RowHeight = 20
        ' Product Code cells are merged; the sort in FillProductsAndShops keeps each item's rows
        ' adjacent.
        grd.Splits(0).DisplayColumns(1).Merge = C1.Win.C1TrueDBGrid.ColumnMergeEnum.Restricted

        grd.Splits(0).DisplayColumns(8).Width = 180
        grd.Splits(0).DisplayColumns(9).Width = 180
        grd.Splits(0).DisplayColumns(10).Width = 180

        grd.Splits(0).AlternatingRowStyle = True
        grd.Splits(0).EvenRowStyle.BackColor = Color.AliceBlue
        grd.Columns(8).ValueItems.Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.RadioButton
        grd.Columns(8).ValueItems.Translate = True
        grd.Columns(8).ValueItems.Validate = True
        grd.Columns(8).ValueItems.Values.Clear()
        grd.Columns(8).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Min", "Min"))
        grd.Columns(8).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Opt", "Opt"))
        grd.Columns(8).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Max", "Max"))
        grd.Columns(8).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Clear", "Clear"))

        grd.Columns(9).ValueItems.Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.RadioButton
        grd.Columns(9).ValueItems.Translate = True
        grd.Columns(9).ValueItems.Validate = True
        grd.Columns(9).ValueItems.Values.Clear()
        grd.Columns(9).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Min", "Min"))
        grd.Columns(9).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Opt", "Opt"))
        grd.Columns(9).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Max", "Max"))
        grd.Columns(9).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Clear", "Clear"))

        grd.Columns(10).ValueItems.Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.RadioButton
        grd.Columns(10).ValueItems.Translate = True
        grd.Columns(10).ValueItems.Validate = True
        grd.Columns(10).ValueItems.Values.Clear()
        grd.Columns(10).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Min", "Min"))
        grd.Columns(10).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Opt", "Opt"))
        grd.Columns(10).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Max", "Max"))
        grd.Columns(10).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("Clear", "Clear"))
    End Sub



    ''' <summary>
    ''' Reads the source shop's stock for every item in dtProductHelp. chkIncludeSourceQty decides
    ''' which DAL call is used, and cboSourceShopInvLevel decides the level kept back at the source.
    ''' A primary key on Product_Item_ID lets Merge_STRQty find an item's row; adding the key fails
    ''' if an item appears twice.
    ''' </summary>
    Private Function FillSourceShop() As DataTable
        Dim objDAL_Str As New DAL.STROneToOneDAL
        Dim dtSourceShopsProductQty As New DataTable
        ' Starts a new model, so only the fields set below reach the DAL call; the product item
        ' set by FillModel does not carry over.
        objModel = New Model.STROneToOne
        objModel.FromShopID = cboSourceShop.SelectedValue
        ' A checked box becomes 1 and an unchecked box becomes 0.
        objModel.Inc_SourceQty = IIf(chkIncludeSourceQty.Checked = True, 1, 0)
        Dim strPrdItem As String
        ' Column 4 is PrdItemID. The string starts as Nothing, so items 11 and 12 build ",11,12",
        ' and Mid from position 2 gives "11,12".
        For i As Integer = 0 To dtProductHelp.Rows.Count - 1
            strPrdItem = strPrdItem & "," & dtProductHelp.Rows(i).Item(4).ToString
        Next
        objModel.Product_Item_IDs = Mid(strPrdItem, 2, Len(strPrdItem))

        ' Maps the mode text to a level column name. "Send All", or any other text, gives "0".
        If cboSourceShopInvLevel.SelectedItem.ToString = "Keep Min" Then
            objModel.InvLevel_ColName = "Min_Level"
        ElseIf cboSourceShopInvLevel.SelectedItem.ToString = "Keep Opt" Then
            objModel.InvLevel_ColName = "Opt_Level"
        ElseIf cboSourceShopInvLevel.SelectedItem.ToString = "Keep Max" Then
            objModel.InvLevel_ColName = "Max_Level"
        Else
            objModel.InvLevel_ColName = "0"
        End If

        If chkIncludeSourceQty.Checked = True Then
            dtSourceShopsProductQty = objDAL_Str.ShopOrderedQty_InvLevel(objModel)
        Else
            dtSourceShopsProductQty = objDAL_Str.GetShopProductQtyCrnt_invLevel(objModel)
        End If

        Dim uniqueConstaint As New UniqueConstraint("SKUID", dtSourceShopsProductQty.Columns("Product_Item_ID"), True)
        dtSourceShopsProductQty.Constraints.Add(uniqueConstaint)
        Return dtSourceShopsProductQty
    End Function
    ''' <summary>
    ''' Extends grd's table, which has one row per item and destination shop, with Current Qty,
    ''' IsBlocked, Min, Opt, Max, Str Qty and ReOrder Point. It then keys the table on
    ''' (Product_Item_ID, Shop_ID) for Merge_STRQty. Three queries supply the data: current stock,
    ''' blocked items and inventory levels. Each is keyed on the same pair, so every row needs one
    ''' Find per table.
    ''' </summary>
    Private Function FillDestinationShops() As DataTable
        ' This is the same table that is bound to grd, so columns added here also appear in the
        ' grid's data.
        Dim dtDestination As DataTable = grd.DataSource
        objModel = New Model.STROneToOne
        Dim dtShopQty, dtBlockedSKU, dtInvLevel As DataTable
        Dim dcCurrentQty As DataColumn = New DataColumn
        dcCurrentQty.DataType = GetType(System.Double)
        dcCurrentQty.ColumnName = "Current Qty"

        Dim dcIsBlocked As DataColumn = New DataColumn
        dcIsBlocked.DataType = GetType(System.Int16)
        dcIsBlocked.ColumnName = "IsBlocked"

        Dim dcMin As DataColumn = New DataColumn
        dcMin.DataType = GetType(System.Int16)
        dcMin.ColumnName = "Min"
        Dim dcOpt As DataColumn = New DataColumn
        dcOpt.DataType = GetType(System.Int16)
        dcOpt.ColumnName = "Opt"
        Dim dcMax As DataColumn = New DataColumn
        dcMax.DataType = GetType(System.Int16)
        dcMax.ColumnName = "Max"

        Dim dcStrQty As DataColumn = New DataColumn
        dcStrQty.DataType = GetType(System.Int16)
        dcStrQty.ColumnName = "Str Qty"
        Dim dcReOrderPoint As DataColumn = New DataColumn
        dcReOrderPoint.DataType = GetType(System.Int16)
        dcReOrderPoint.ColumnName = "ReOrder Point"

        ' Current stock is the shop inventory quantity plus the dispatched quantities of transfers
        ' to that shop that are still Open, Dispatched and Awaited, summed per item and shop.
        ' Example: 4 on hand and 6 in transit give 10.
        Dim strSQL As String = "Select Product_Item_ID, sum(CurrentQty) as CurrentQty , Shop_ID from( SELECT " & _
                      "    Inv.Product_Item_ID, Inv.shop_id, ISNULL(Inv.quantity, 0)  AS  CurrentQty " & _
                      " FROM tblShopProductInventory AS Inv WHERE " & _
                      "    (Inv.shop_id IN (" & lstDestinationShops.SelectedIDs & "))" & _
                      " " & _
                      " UNION All" & _
                      " SELECT " & _
                      "  tblStrItems.Product_Item_ID,  " & _
                      " tblStrs.receive_shop_id shop_ID, SUM(tblStrItems.dispatch_quantity) AS  CurrentQty " & _
                            " FROM tblStrs INNER JOIN" & _
                            " tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN  " & _
                            " tblProductItem AS tblProductItem_1 ON tblStrItems.Product_Item_ID = tblProductItem_1.Product_Item_ID  " & _
                            "WHERE      (tblStrs.str_status = 'Open') AND (tblStrs.dispatch_status = 'Dispatched') AND (tblStrs.receive_status = 'Awaited') AND " & _
                            " (tblProductItem_1.Size_ID IN (" & lstSizes.SelectedIDs & "))" & _
                            " AND (tblProductItem_1.Combinition_id IN (" & lstCombinitions.SelectedIDs & "))" & _
                            " AND (tblProductItem_1.Product_ID IN (" & lstCodes.SelectedIDs & "))" & _
                            " AND " & _
                            " (tblStrs.receive_shop_id IN (" & lstDestinationShops.SelectedIDs & "))" & _
                            " GROUP BY tblStrs.receive_shop_id, tblStrItems.Product_Item_ID" & _
                            ") a " & _
                            " group by product_item_id, shop_id order by product_item_id, shop_id  "
        Dim daTemp As New DALReports
        dtShopQty = daTemp.GetDataTable(strSQL)
        'create primary key...
        Dim pk(1) As DataColumn
        pk(0) = dtShopQty.Columns("Product_Item_ID")
        pk(1) = dtShopQty.Columns("Shop_ID")
        ' Key used by Find below. The outer GROUP BY yields one row per pair.
        dtShopQty.Constraints.Add("PK", pk, True)

        strSQL = "Select Product_Item_ID, Shop_ID from tblProductsBlocked where Shop_ID in (" & lstDestinationShops.SelectedIDs & ") order by product_item_id, shop_id "
        daTemp = New DALReports
        dtBlockedSKU = daTemp.GetDataTable(strSQL)
        'create primary key...
        Dim pkBlk(1) As DataColumn
        pkBlk(0) = dtBlockedSKU.Columns("Product_Item_ID")
        pkBlk(1) = dtBlockedSKU.Columns("Shop_ID")
        dtBlockedSKU.Constraints.Add("PKBlk", pkBlk, True)

        ' Levels per item and shop. A missing reorder point reads as 0, which turns off the
        ' reorder gate in Merge_STRQty.
        strSQL = "SELECT tblDefProductInvLevelNBlock.Product_Item_ID, tblDefProductInvLevelNBlock.shop_id, tblDefProductInvLevelNBlock.min_level, " & _
               " tblDefProductInvLevelNBlock.opt_level, tblDefProductInvLevelNBlock.max_level, ISNULL(tblDefProductInvLevelNBlock.ReOrder_Point,0) ReOrder_Point " & _
                 " FROM tblDefProductInvLevelNBlock  INNER JOIN tblProductItem ON tblDefProductInvLevelNBlock.Product_Item_ID = tblProductItem.Product_Item_ID " & _
                 " WHERE tblProductItem.Size_ID IN (" & lstSizes.SelectedIDs & ") " & _
                 "AND tblProductItem.Combinition_ID  IS  NOT NULL AND " & _
                 " tblProductItem.Product_ID IN (" & lstCodes.SelectedIDs & ") " & _
                 "AND tblDefProductInvLevelNBlock.shop_id IN (" & lstDestinationShops.SelectedIDs & ")"
        daTemp = New DALReports
        dtInvLevel = daTemp.GetDataTable(strSQL)
        'create primary key...
        Dim pkLevel(1) As DataColumn
        pkLevel(0) = dtInvLevel.Columns("Product_Item_ID")
        pkLevel(1) = dtInvLevel.Columns("Shop_ID")
        dtInvLevel.Constraints.Add("PKLevel", pkLevel, True)
        ' Each column is added only if it is absent, because the same grid table returns on every
        ' btnStep click.
        If dtDestination.Columns.Contains("Current Qty") = False Then dtDestination.Columns.Add(dcCurrentQty)
        If dtDestination.Columns.Contains("IsBlocked") = False Then dtDestination.Columns.Add(dcIsBlocked)
        If dtDestination.Columns.Contains("Min") = False Then dtDestination.Columns.Add(dcMin)
        If dtDestination.Columns.Contains("Opt") = False Then dtDestination.Columns.Add(dcOpt)
        If dtDestination.Columns.Contains("Max") = False Then dtDestination.Columns.Add(dcMax)
        If dtDestination.Columns.Contains("Str Qty") = False Then dtDestination.Columns.Add(dcStrQty)
        If dtDestination.Columns.Contains("ReOrder Point") = False Then dtDestination.Columns.Add(dcReOrderPoint)
        Dim uniqueConst(1) As String
        Dim uniqueBlockConst(1) As String
        Dim uniqueLevelConst() As String
        Dim drInv As DataRow
        Dim drBlk As DataRow
        Dim drLevel As DataRow
        Application.DoEvents()
        Application.DoEvents()
        Dim ProgressBar As Utility.frmProgressBar_Dynamic = CType(Utility.ShowProgressBar_Dynamic(Me.Name, dtDestination.Rows.Count, "Filling Destination Shops"), Utility.frmProgressBar_Dynamic)

        For p As Integer = 0 To dtDestination.Rows.Count - 1
            ProgressBar.PB.Value = p
            uniqueConst(0) = dtDestination.Rows(p).Item("Product_Item_ID")
            uniqueConst(1) = dtDestination.Rows(p).Item("Shop_ID")
            ' With no stock row, Current Qty stays DBNull, which Merge_STRQty reads as 0 through
            ' Val.
            drInv = dtShopQty.Rows.Find(uniqueConst)
            If drInv IsNot Nothing Then
                dtDestination.Rows(p).Item("Current Qty") = drInv.Item("CurrentQty")
            End If

            uniqueBlockConst(0) = dtDestination.Rows(p).Item("Product_Item_ID")
            uniqueBlockConst(1) = dtDestination.Rows(p).Item("Shop_ID")
            drBlk = dtBlockedSKU.Rows.Find(uniqueBlockConst)
            ' Set to 1 when the item is blocked at the shop, otherwise 0. Blocked rows also skip
            ' the level lookup, leaving Min, Opt and Max empty.
            dtDestination.Rows(p).Item("IsBlocked") = IIf(drBlk Is Nothing, 0, 1)
            If drBlk Is Nothing Then
                uniqueLevelConst = {dtDestination.Rows(p).Item("Product_Item_ID"), dtDestination.Rows(p).Item("Shop_ID")}
                drLevel = dtInvLevel.Rows.Find(uniqueLevelConst)
                ' A row without a level record keeps empty levels. These read as a target of 0 and
                ' lead to no allocation.
                If drLevel IsNot Nothing Then
                    dtDestination.Rows(p).Item("Min") = drLevel.Item("min_level")
                    dtDestination.Rows(p).Item("opt") = drLevel.Item("opt_level")
                    dtDestination.Rows(p).Item("max") = drLevel.Item("max_level")
                    dtDestination.Rows(p).Item("ReOrder Point") = drLevel.Item("ReOrder_Point")
                End If
            End If

        Next
        Application.DoEvents()

        ProgressBar.Dispose()
        Application.DoEvents()

        Dim pk1(1) As DataColumn
        pk1(0) = dtDestination.Columns("Product_Item_ID")
        pk1(1) = dtDestination.Columns("Shop_ID")
        ' The constraint is checked by name, so repeated runs on the same table do not add the key
        ' twice.
        If Not dtDestination.Constraints.Contains("PKShop") Then
            dtDestination.Constraints.Add("PKShop", pk1, True)
        End If
        Return dtDestination
    End Function
    ''' <summary>
    ''' Calls SetShopComboOnMDI(False) each time the form is activated, and shows any error instead
    ''' of raising it.
    ''' </summary>
    Private Sub frmSTRByInvLevel_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Ctrl shortcuts mirror the buttons and act only when the matching button is enabled.
    ''' SetNavigationButtons disables the buttons behind save, update, delete and new; Ctrl+X closes
    ''' the form when btnExit is enabled, and Ctrl+E does nothing.
    ''' </summary>
    Private Sub frmSTRByInvLevel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then '' Check Save Click
                If btnSave.Enabled = True Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then ''Update Click
                If btnUpdate.Enabled = True Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then '' Delete
                If btnDelete.Enabled = True Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then '' New
                If btnNew.Enabled = True Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then ''Search
            ElseIf e.Control And e.KeyCode = Keys.X Then ''Exit
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the security controls and the product code mask, then fills the lists before
    ''' ShowHideSizeColor applies the product-code-only setting. KeyPreview lets the form's KeyDown
    ''' see keys before the focused control does.
    ''' </summary>
    Private Sub frmSTRByInvLevel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.mobjControlList = GetFormSecurityControls(Me.Name)
            UiCtrlProductCode.EditMask = GetProductCodeMask() ' set productcode mask
            FillCombos()
            ShowHideSizeColor()
            SetNavigationButtons(EnumDataMode.None)
            ApplySecurity(EnumDataMode.None)
            Me.KeyPreview = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads product codes, sizes and combinations for the selected line items. With none
    ''' selected, each IN list becomes (0). Each list shows "(code)   name" text and binds its ID as
    ''' the value.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned
        Try
            Dim SQL As String
            SQL = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as [Product_number], tblDefProducts.product_id " & _
            "FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id  " & _
            "WHERE (tblDefProducts.status <> 0 and tblDefLineItems.line_item_id in (" & IIf(Len(lstLineItems.SelectedIDs) > 0, lstLineItems.SelectedIDs, 0) & "))" & _
            " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
            Dim daTemp As New DALReports
            Dim dtTemp As DataTable = daTemp.GetDataTable(SQL)
            lstCodes.ListItem.DisplayMember = "Product_number"
            lstCodes.ListItem.ValueMember = "product_id"
            lstCodes.ListItem.DataSource = dtTemp

            ' Size entries show the line item's product code, then the size code and the size
            ' name.
            SQL = "SELECT     '(' + tblDefLineItems.product_code + ')   ' + '(' + tblDefSizes.field_code + ')   ' + tblDefSizes.field_name AS Sizes, " & _
                  "tblDefSizes.size_id FROM         tblDefSizes INNER JOIN                       tblDefLineItems ON tblDefSizes.line_item_id = tblDefLineItems.line_item_id " & _
                  "WHERE     (tblDefLineItems.line_item_id IN (" & IIf(Len(lstLineItems.SelectedIDs) > 0, lstLineItems.SelectedIDs, 0) & ")) " & _
                  "ORDER BY tblDefLineItems.sort_order, tblDefLineItems.field_name, tblDefSizes.sort_order, tblDefSizes.field_name"
            daTemp = New DALReports
            dtTemp = daTemp.GetDataTable(SQL)
            lstSizes.ListItem.DisplayMember = "Sizes"
            lstSizes.ListItem.ValueMember = "size_id"
            lstSizes.ListItem.DataSource = dtTemp

            SQL = " select '(' + tblDefLineItems.product_code + ')   ' + '(' + tblDefCombinitions.field_code + ')   ' + tblDefCombinitions.field_name AS field_name," & _
                  " tblDefCombinitions.combinition_id FROM         tblDefCombinitions " & _
                  "INNER JOIN tblDefLineItems ON tblDefCombinitions.line_item_id = tblDefLineItems.line_item_id " & _
                  "where (tblDefCombinitions.line_item_id in (" & IIf(Len(lstLineItems.SelectedIDs) > 0, lstLineItems.SelectedIDs, 0) & ")) " & _
                  "ORDER BY tblDefLineItems.sort_order, tblDefCombinitions.sort_order, tblDefCombinitions.field_name"
            daTemp = New DALReports
            dtTemp = daTemp.GetDataTable(SQL)
            ' The source is set to Nothing first, so the new members apply before the new table is
            ' bound.
            lstCombinitions.ListItem.DataSource = Nothing
            lstCombinitions.ListItem.DisplayMember = "field_name"
            lstCombinitions.ListItem.ValueMember = "combinition_id"
            lstCombinitions.ListItem.DataSource = dtTemp
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSTRByInvLevel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' One handler serves six buttons and routes by the sender's name. Errors are shown rather than
    ''' raised.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnNew.Click, btnDelete.Click, btnSave.Click, btnUpdate.Click, btnCancel.Click
        Dim objButton As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        Try
            If objButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnSave.Name Then
                Save()
            ElseIf objButton.Name = btnUpdate.Name Then
                Update()
            ElseIf objButton.Name = btnDelete.Name Then
                Delete()
            ElseIf objButton.Name = btnCancel.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the source shop combo's drop-down closes and from
    ''' cboShopPriority_SelectedIndexChanged, and rebuilds the destination list. With a template
    ''' chosen above the placeholder, the DAL returns shops for the user's group, user ID, source
    ''' shop and template name. Otherwise the list holds all cached shops except the placeholder and
    ''' the source shop. Either way the selection is cleared, so destinations must be picked again.
    ''' </summary>
    Private Sub cboDestinationShop_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSourceShop.DropDownClosed
        Dim objDALSS As New DAL.STROneToManyDAL
        If cboShopPriority.SelectedIndex > 0 Then
            Dim dtShopPriority As New DataTable
            dtShopPriority = objDALSS.GetShop_ShopPriority(gObjUserInfo.GroupInfo.GroupType, gObjUserInfo.UserID, cboSourceShop.SelectedValue, cboShopPriority.Text)
            lstDestinationShops.ListItem.DataSource = dtShopPriority
            lstDestinationShops.ListItem.DisplayMember = "Shop"
            lstDestinationShops.ListItem.ValueMember = "Shop ID"
        Else
            dtShop = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.ShopList.ToString()), DataTable).Copy
            If dtShop.Rows(0)("Shop") = gstrComboZeroIndexString Then dtShop.Rows.RemoveAt(0)
            ' Example: source shop 5 gives the filter "[Shop ID] not in (5)".
            Dim dv As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & cboSourceShop.SelectedValue & ")", "")
            lstDestinationShops.ListItem.DataSource = dv
            lstDestinationShops.ListItem.DisplayMember = "Shop"
            lstDestinationShops.ListItem.ValueMember = "Shop ID"
        End If
        lstDestinationShops.ListItem.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Opens the attribute selection dialog for the chosen line items and, on OK, reloads product
    ''' codes from its WhereClause. That text is appended straight after the column list, so it must
    ''' supply the FROM part as well. The dialog is disposed whatever the result.
    ''' </summary>
    Private Sub lstCodes_Magnifire(ByVal sender As Object, ByVal e As EventArgs) Handles lstCodes.Magnifire
        Try
            ' Does nothing when no line item is selected.
            If lstLineItems.ListItem.SelectedItems.Count > 0 Then
                Dim objAttributeSelection As frmAttributeSelectionHelp = New frmAttributeSelectionHelp(lstLineItems.SelectedIDs)
                ApplyStyleSheet(objAttributeSelection, StyleSheetConstants.ProjectForms, StyleSheetConstants.Form)
                If objAttributeSelection.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim SQL As String
                    Dim dtTemp As DataTable
                    SQL = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as [Product_number], tblDefProducts.product_id" & _
                          objAttributeSelection.WhereClause & " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
                    Dim daTemp As New DALReports
                    dtTemp = daTemp.GetDataTable(SQL)
                    lstCodes.ListItem.DisplayMember = "Product_number"
                    lstCodes.ListItem.ValueMember = "product_id"
                    lstCodes.ListItem.DataSource = dtTemp
                End If
                objAttributeSelection.Dispose()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads product codes with the same query as the line-item change handler, using the current
    ''' line-item selection.
    ''' </summary>
    Private Sub lstCodes_OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.OnRefresh
        Try
            Dim SQL As String
            Dim dtTemp As DataTable
            SQL = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as [Product_number], tblDefProducts.product_id " & _
            "FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id  " & _
            "WHERE (tblDefProducts.status <> 0 and tblDefLineItems.line_item_id in (" & IIf(Len(lstLineItems.SelectedIDs) > 0, lstLineItems.SelectedIDs, 0) & ")) ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
            Dim daTemp As New DALReports

            dtTemp = daTemp.GetDataTable(SQL)
            lstCodes.ListItem.DisplayMember = "Product_number"
            lstCodes.ListItem.ValueMember = "product_id"
            lstCodes.ListItem.DataSource = dtTemp
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the product, size and combination found by the code control into the three lists.
    ''' Each value is set while the list is in single-selection mode, and multi-extended selection
    ''' is restored afterwards.
    ''' </summary>
    Private Sub UiCtrlProductCode_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles UiCtrlProductCode.GetProduct
        Try
            lstCodes.ListItem.SelectionMode = SelectionMode.One
            lstCodes.ListItem.SelectedValue = sender.ProductID
            lstCodes.ListItem.SelectionMode = SelectionMode.MultiExtended

            lstSizes.ListItem.SelectionMode = SelectionMode.One
            lstSizes.ListItem.SelectedValue = sender.SizeID
            lstSizes.ListItem.SelectionMode = SelectionMode.MultiExtended

            lstCombinitions.ListItem.SelectionMode = SelectionMode.One
            lstCombinitions.ListItem.SelectedValue = sender.CombinitionID
            lstCombinitions.ListItem.SelectionMode = SelectionMode.MultiExtended


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the allocation and opens the result form. It needs grd already filled by
    ''' btnSetInvLevel, since the destination rows and level choices come from grd's table. The
    ''' steps run in a fixed order: validate, rebuild dtProductHelp, read source stock, read
    ''' destination data, then Merge_STRQty. Each step reads what the step before it built.
    ''' </summary>
    Private Sub btnStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep.Click
        If IsValidate() Then
            ' The lists reload on every line-item change, so in product-code-only mode all sizes
            ' and combinations are selected again here.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                lstSizes.SelectAll()
                lstCombinitions.SelectAll()
            End If
            dtProductHelp = Validate_SelectionCriteria()
            If dtProductHelp.Rows.Count <= 0 Then
                ShowErrorMessage(GetMessageString("gMsgSTRRecNotExisitValidation"))
                Exit Sub
            End If
            ' grd has no data until btnSetInvLevel has run.
            If grd.DataSource Is Nothing Then
                ShowErrorMessage(GetMessageString("gMsgSTRRecNotExisitValidation"))
                Exit Sub
            End If

            Dim daSTR As New DAL.STROneToOneDAL()
            FillModel()
            Dim dtSrcShop As DataTable = FillSourceShop()
            Dim dtDestShop As DataTable = FillDestinationShops()
            ' dtFinal is dtProductHelp itself; the form opened below receives the field.
            Dim dtFinal As DataTable = Merge_STRQty(dtSrcShop, dtDestShop)
            Dim objSourceShop As New Model.Shop
            ' The selected item is a DataRowView whether the combo is bound to a table or to a
            ' view.
            Dim dr As DataRowView = CType(cboSourceShop.SelectedItem, DataRowView)
            objSourceShop.ShopID = dr.Item("Shop ID").ToString
            objSourceShop.ShopName = dr.Item("Shop").ToString
            objSourceShop.ShopCode = dr.Item("Shop Code").ToString
            objSourceShop.IncludeSourceQty = False
            objSourceShop.STRMode = "OneToMany"

            Dim frmMDI As MDIParent1
            ' Finds the MDI parent by form name so it can host the result form.
            For Each obj As Form In Application.OpenForms
                If obj.Name = MDIParent1.Name Then
                    frmMDI = CType(obj, MDIParent1)
                End If
            Next

            '' Check Form Already Open OR Not
            For Each objForm As Form In Application.OpenForms
                ' If a result form is already open, it is brought forward and this click stops
                ' there without passing the new figures to it.
                If objForm.Name = frmSTRBeforeGeneration.Name Then
                    objForm.BringToFront()
                    Exit Sub
                End If
            Next
            ' Passes dtProductHelp, the shop-code table built by Merge_STRQty and the source shop.
            Dim frmMainSTR As New frmSTRBeforeGeneration(dtProductHelp, dtSourceShop, objSourceShop)
            ApplyStyleSheet(frmMainSTR, StyleSheetConstants.ProjectForms, StyleSheetConstants.Form)
            frmMainSTR.ControlBox = True
            frmMainSTR.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            frmMainSTR.MaximizeBox = True
            frmMainSTR.WindowState = FormWindowState.Maximized
            frmMainSTR.MdiParent = frmMDI
            ' The Load handler is detached before Show, so showing the form does not run it. It is
            ' then re-attached and called directly once the form is visible and pending messages
            ' have been processed, so the load routine runs once, after display.
            RemoveHandler frmMainSTR.Load, AddressOf frmMainSTR.frmSTRBeforeGeneration_Load
            frmMainSTR.Show()
            Application.DoEvents()
            AddHandler frmMainSTR.Load, AddressOf frmMainSTR.frmSTRBeforeGeneration_Load
            frmMainSTR.frmSTRBeforeGeneration_Load(Nothing, Nothing)
        End If


    End Sub

    Private Sub cboSourceShopInvLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSourceShopInvLevel.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Changing the template rebuilds the destination list in the same way as closing the source
    ''' drop-down.
    ''' </summary>
    Private Sub cboShopPriority_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShopPriority.SelectedIndexChanged
        cboDestinationShop_DropDownClosed(sender, e)
    End Sub

    ''' <summary>
    ''' Builds the inventory-level grid after the same checks that btnStep uses.
    ''' </summary>
    Private Sub btnSetInvLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetInvLevel.Click
        If IsValidate() Then FillProductsAndShops()
    End Sub

    ''' <summary>
    ''' Shows the panel for setting the same choices on every row.
    ''' </summary>
    Private Sub btnInvLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvLevel.Click
        grpInvLevel.Visible = True
    End Sub

    Private Sub btnCancelInvLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelInvLevel.Click
        grpInvLevel.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the three radio selections to every row of grd's table through the GridCols indices.
    ''' A group with no option checked writes "Clear". Example: Max first, Opt second and nothing
    ''' third give "Max", "Opt" and "Clear" on every row.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim strFirst, strSecond, strThird As String
        If optMin_First.Checked = True Then
            strFirst = "Min"
        ElseIf optOpt_First.Checked = True Then
            strFirst = "Opt"
        ElseIf optMax_First.Checked = True Then
            strFirst = "Max"
        Else
            strFirst = "Clear"
        End If

        If optMin_Second.Checked = True Then
            strSecond = "Min"
        ElseIf optOpt_Second.Checked = True Then
            strSecond = "Opt"
        ElseIf optMax_Second.Checked = True Then
            strSecond = "Max"
        Else
            strSecond = "Clear"
        End If

        If optMin_Third.Checked = True Then
            strThird = "Min"
        ElseIf optOpt_Third.Checked = True Then
            strThird = "Opt"
        ElseIf optMax_Third.Checked = True Then
            strThird = "Max"
        Else
            strThird = "Clear"
        End If

        Dim dtS As DataTable = grd.DataSource
        For i As Integer = 0 To dtS.Rows.Count - 1
            ' GridCols.First, Second and Third are 8, 9 and 10.
            dtS.Rows(i).Item(GridCols.First) = strFirst
            dtS.Rows(i).Item(GridCols.Second) = strSecond
            dtS.Rows(i).Item(GridCols.Third) = strThird
        Next
        ' Rebinds the table, moves to the first row and hides the panel.
        grd.DataSource = dtS
        grd.Row = 0
        grpInvLevel.Visible = False
    End Sub

    ''' <summary>
    ''' Shows or hides product name, size and color together. The change applies only when the grid
    ''' has rows, because those columns exist only after FillProductsAndShops has bound its table.
    ''' </summary>
    Private Sub chkShowPrdDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPrdDetail.CheckedChanged
        If grd.RowCount > 0 Then
            grd.Splits(0).DisplayColumns(GridCols.Product_Name).Visible = chkShowPrdDetail.Checked
            grd.Splits(0).DisplayColumns(GridCols.Size).Visible = chkShowPrdDetail.Checked
            grd.Splits(0).DisplayColumns(GridCols.Color).Visible = chkShowPrdDetail.Checked
        End If
    End Sub

    ''' <summary>
    ''' Shows the per-shop panel and rebuilds its table from the current destination selection,
    ''' which resets all per-shop choices to blank.
    ''' </summary>
    Private Sub btnInvLevelByShop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvLevelByShop.Click
        grpInvLevelByShop.Visible = True
        FillShopInvLevel()
    End Sub

    Private Sub btnCancelShop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelShop.Click
        grpInvLevelByShop.Visible = False
    End Sub

    ''' <summary>
    ''' Copies each shop's three choices from grdShopInv to every grd row with the same shop ID,
    ''' comparing every grid row with every shop row. The current row is set first because
    ''' Column.Value writes to the current row. The method ends on the first row and hides the
    ''' panel.
    ''' </summary>
    Private Sub btnApplyShop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyShop.Click
        For i As Integer = 0 To grd.RowCount - 1
            For j As Integer = 0 To grdShopInv.RowCount - 1
                ' Column 0 of grdShopInv is Shop_ID.
                If grd.Columns(GridCols.shop_ID).CellValue(i) = grdShopInv.Columns(0).CellValue(j) Then
                    grd.Row = i
                    grd.Columns(GridCols.First).Value = grdShopInv.Columns(2).CellValue(j)
                    grd.Columns(GridCols.Second).Value = grdShopInv.Columns(3).CellValue(j)
                    grd.Columns(GridCols.Third).Value = grdShopInv.Columns(4).CellValue(j)
                End If
            Next
        Next
        grd.Row = 0
        grpInvLevelByShop.Visible = False
    End Sub

    ''' <summary>
    ''' Keyboard counterpart of cboDestinationShop_DropDownClosed, run when arrow, paging or typed keys
    ''' change the source shop without opening the list.
    ''' </summary>
    Private Sub cboSourceShop_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboSourceShop.KeyUp
        Dim objDALSS As New DAL.STROneToManyDAL
        ' e.KeyValue is the key code, so ChrW of it matches the letter and digit keys on the main
        ' keyboard. Numeric keypad keys have other codes, for example NumPad0 is 96, and do not
        ' match.
        If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.PageDown OrElse e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End OrElse Char.IsLetterOrDigit(ChrW(e.KeyValue)) Then
            If cboShopPriority.SelectedIndex > 0 Then
                Dim dtShopPriority As New DataTable
                dtShopPriority = objDALSS.GetShop_ShopPriority(gObjUserInfo.GroupInfo.GroupType, gObjUserInfo.UserID, cboSourceShop.SelectedValue, cboShopPriority.Text)
                lstDestinationShops.ListItem.DataSource = dtShopPriority
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"
            Else
                dtShop = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.ShopList.ToString()), DataTable).Copy
                If dtShop.Rows(0)("Shop") = gstrComboZeroIndexString Then dtShop.Rows.RemoveAt(0)
                Dim dv As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & cboSourceShop.SelectedValue & ")", "")
                lstDestinationShops.ListItem.DataSource = dv
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"
            End If
            lstDestinationShops.ListItem.SelectedIndex = -1
        End If

    End Sub
End Class
