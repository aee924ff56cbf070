' Builds a per-shop stock and sales report for one product and its color combinations, showing net
' sales, total stock, stock per size, year-to-date sales and a sale-to-stock percentage for every
' shop. Loading the form sets the date pickers and security list, then fills the color combo,
' which is reloaded each time a product is picked. Pressing Fill runs ShowResult, which validates
' the filters and gathers item IDs, closing balances, period sales and year sales from separate
' queries. It then merges these into one shop table built by CreateShopsANDSizes.
' ApplyGridSettings formats the grid by column position, so it depends on the column order
' ShowResult creates.
Imports Utility.Utility
Imports System.Data.SqlClient
Imports DAL
Imports Model
Imports Model.Model

Public Class frmRptStockMasterReportForMultiStore

    Implements IGeneral

    ''' <summary>
    ''' Keys are the control names the current user may use on this form, loaded in the Load
    ''' handler; ApplySecurity reads it, so it must be filled before ApplySecurity runs or the
    ''' lookup fails on a null collection.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection

#Region "Buttons ..."
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub


#End Region

#Region "Fill Combos ..."

    ''' <summary>
    ''' Loads the distinct color combinations of the selected product, labelled "(code) name", into
    ''' cmbColors; when no product is chosen yet the query matches nothing and only the placeholder
    ''' row remains.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim strsql As String = ""
            Dim dr As DataRow
            ' The product ID is concatenated straight into the SQL, so it must be a number; a
            ' ProductID of 0 simply returns no rows.
            strsql = "SELECT distinct '(' + tblDefCombinitions.field_code + ') ' +  tblDefCombinitions.field_name as ColorName , tblDefCombinitions.combinition_id FROM         tblProductItem INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id  WHERE tblProductItem.Product_ID = " & UiCtrlProductCode1.ProductID & " order by colorname"
            Dim dt As DataTable
            Dim ObjReport As New DAL.DALReports

            dt = ObjReport.GetDataTable(strsql)
            ' A placeholder row with value 0 is inserted at index 0; IsValidate treats
            ' SelectedIndex 0 as "nothing chosen" and ShowResult removes row 0 from its copy, so
            ' both rely on this row staying first.
            dr = dt.NewRow
            dr(0) = gstrComboZeroIndexString
            dr(1) = 0
            dt.Rows.InsertAt(dr, 0)

            cmbColors.DisplayMember = "ColorName"
            cmbColors.ValueMember = "combinition_id"
            cmbColors.DataSource = dt

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Get All Records ..."

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

#End Region

#Region "Apply Grid Settings, Permissions and Visibility ..."

    ''' <summary>
    ''' Formats grdAllRecords by column position, so it must run after RetrieveStructure and assumes
    ''' ShowResult's order: ShopID, ShopCode, ShopName, NetSales, Stock, one column per size, "Year
    ''' to date sale", "Sale to stock %".
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ' EnumGrid values map to those first five positions (0 to 4), so Shop captions
            ' ShopName and Inventory captions the Stock column.
            grdAllRecords.RootTable.Columns(EnumGrid.ShopID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.ShopCode).Visible = False
            grdAllRecords.EmptyRows = False
            grdAllRecords.RootTable.Columns(EnumGrid.NetSales).Caption = "Sale"
            grdAllRecords.RootTable.Columns(EnumGrid.NetSales).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGrid.Shop).Caption = "Shop"
            grdAllRecords.RootTable.Columns(EnumGrid.Inventory).Caption = "Total Stock"
            grdAllRecords.RootTable.Columns(EnumGrid.Inventory).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGrid.NetSales).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' Quantity columns get gintQtyRound decimals; for example, gintQtyRound = 2 gives
            ' "###,###,##0.00", and 0 gives a whole-number mask with no decimal point.
            grdAllRecords.RootTable.Columns(EnumGrid.NetSales).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns(EnumGrid.NetSales).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns(EnumGrid.NetSales).CellStyle.BackColor = Color.Pink
            grdAllRecords.RootTable.Columns(EnumGrid.Inventory).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.Inventory).CellStyle.BackColor = Color.Aqua
            grdAllRecords.RootTable.Columns(EnumGrid.Inventory).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns(EnumGrid.Inventory).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
            ' Count - 2 is the "Year to date sale" column, which comes just before the computed
            ' percentage column.
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).CellStyle.BackColor = Color.Pink


            ' The loop starts at 5, the number of EnumGrid names, and ends at Count - 2. With
            ' three sizes the table has 10 columns, so positions 5 to 7 (sizes) and 8 (year sale)
            ' get right alignment, a sum total and the quantity format.
            For intCtr As Integer = System.Enum.GetNames(GetType(EnumGrid)).Length To grdAllRecords.RootTable.Columns.Count - 2
                grdAllRecords.RootTable.Columns(intCtr).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                grdAllRecords.RootTable.Columns(intCtr).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(intCtr).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                grdAllRecords.RootTable.Columns(intCtr).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
            Next


            ' The last column is the sale-to-stock percentage, so it uses the amount rounding
            ' setting instead of the quantity one.
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))

            grdAllRecords.GroupByBoxVisible = False

            ' Called last so captions saved for this form and grid are applied over the defaults
            ' set above.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Navigation buttons stay disabled in every mode because the report has no record-by-record
    ''' browsing.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        btnFirst.Enabled = False : btnNext.Enabled = False : btnPrevious.Enabled = False : btnLast.Enabled = False
    End Sub

#End Region

#Region "Reset Controls ..."

    ''' <summary>
    ''' Resets both range pickers to the date part of the server's current date.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            dtpFrom.Value = CBOCollectionDAL.GetServerDateTime.Date
            dtpEnd.Value = CBOCollectionDAL.GetServerDateTime.Date
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Apply Security ..."

    ''' <summary>
    ''' Disables the data-entry buttons, and enables the grid bar's Export and Print only when their
    ''' names appear in mobjControlList. Exceptions are rethrown, so the caller's handler (the Load
    ''' handler on startup) reports them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            btnNew.Enabled = False : btnSave.Enabled = False : btnUpdate.Enabled = False : btnDelete.Enabled = False : btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Browse, "")

            grdAllRecords.Enabled = True


            ' A missing key returns Nothing, which is read here as "no permission".
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Validate .."

    ''' <summary>
    ''' Checks the filters in order and stops at the first failure, showing the message, focusing
    ''' the offending control and returning False; it returns True only when all four checks pass.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try


            If dtpFrom.Value.Date > dtpEnd.Value.Date Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFrom.Focus()
                Return False
            End If


            ' dtpYear is the start of the year-to-date window, whose end is dtpEnd, so it may not
            ' fall after the end date.
            If dtpYear.Value > dtpEnd.Value.Date Then

                ShowValidationMessage("Year sale date should be less than to date")
                dtpYear.Focus()
                Return False
            End If


            If UiCtrlProductCode1.ProductID = 0 Then
                ShowValidationMessage(GetMessageString("gMsgSelectProductCode"))
                UiCtrlProductCode1.txtProductCode.Focus()
                Return False
            End If

            ' Index 0 is the placeholder row added by FillCombos, so a real combination must be
            ' chosen.
            If cmbColors.SelectedIndex = 0 Then
                ShowValidationMessage(GetMessageString("gMsgSelectProCombination"))
                cmbColors.Focus()
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Fill Model .. "


    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
#End Region

#Region "Save.Edit,Delete ..."

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function


    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
#End Region

#Region "Your Methods ..."

    ''' <summary>
    ''' Positions of the fixed leading grid columns; the name count (5) is also where
    ''' ApplyGridSettings starts treating columns as size or year-sale columns.
    ''' </summary>
    Private Enum EnumGrid
        ShopID
        ShopCode
        Shop
        NetSales
        Inventory
    End Enum

    ''' <summary>
    ''' Produces the report. It builds the product/combination filter, validates, and collects the
    ''' current-price item IDs. It then loads closing balances for all shops, period and
    ''' year-to-date net sales per shop, and size columns, merges them into one row per shop and
    ''' binds the result to the grid.
    ''' </summary>
    Private Sub ShowResult()
        Try

            ' Starting with "1=1" lets every later condition be appended uniformly with " and".
            Dim strWhere As String = "Where 1=1"
            Dim strArrIDs As String
            Dim LIItemSizes As uiListControl

            strWhere = strWhere & " and tblProductItem.Product_ID = " & UiCtrlProductCode1.ProductID

            ' A chosen combination filters by its single ID; otherwise every combination in the
            ' combo is listed in an IN clause.
            If cmbColors.SelectedIndex > 0 Then
                strWhere = strWhere & " and tblProductItem.Combinition_ID = " & cmbColors.SelectedValue
            Else

                ' A temporary list control is used only to turn all combo rows into a
                ' comma-separated ID list through SelectAll and SelectedIDs.
                LIItemSizes = New uiListControl

                LIItemSizes.ListItem.ValueMember = cmbColors.ValueMember
                LIItemSizes.ListItem.DisplayMember = cmbColors.DisplayMember
                ' The combo's table is copied before row 0 (the placeholder) is removed, so the
                ' combo itself keeps its placeholder.
                Dim dtSites As DataTable = CType(cmbColors.DataSource, DataTable).Copy
                dtSites.Rows.RemoveAt(0)

                LIItemSizes.ListItem.DataSource = dtSites : LIItemSizes.SelectAll()

                strWhere = strWhere & " and tblProductItem.Combinition_ID in (" & LIItemSizes.SelectedIDs & ")"

            End If

            ' Validation runs after the filter string is built but before the progress bar or any
            ' query, so a failed check leaves nothing to close.
            If IsValidate() = False Then Exit Sub
            ShowProgressBar("", Me)

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            'filling datatable for grid datasource:: 1 for .. select combinition_id 2. filling initial sales dt then current stock main dt
            Dim strsql As String = "SELECT distinct    PI.Product_Item_ID  FROM   dbo.tblProductItem PI INNER JOIN   dbo.tblDefProducts ON PI.Product_ID = tblDefProducts.product_id  INNER JOIN dbo.tblDefProductPrice ON PI.Product_Item_ID = dbo.tblDefProductPrice.product_item_id  " & strWhere.Replace("tblProductItem", "PI") & " AND tblDefProductPrice.end_date Is Null"
            Dim dt1 As DataTable
            Application.DoEvents()
            Application.DoEvents()

            ' The IDs are joined into a comma list by prefixing each with a comma and then
            ' dropping the first character; for example, IDs 11 and 12 give ",11,12", then
            ' "11,12". With no rows the list stays empty.
            dt1 = (New DALReports).GetDataTable(strsql)
            For intCtr As Integer = 0 To dt1.Rows.Count - 1
                Application.DoEvents()
                strArrIDs = strArrIDs & "," & dt1.Rows(intCtr)("Product_Item_id")
            Next
            If Len(strArrIDs) > 0 Then strArrIDs = Mid(strArrIDs, 2, Len(strArrIDs))

            Dim list As uiListControl
            list = New uiListControl
            ' A shop-search list with every shop selected supplies the shop IDs and count for the
            ' closing-balance procedure and the rows of the report.
            list.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            list.ConfigureControl()
            list.SelectAll()

            ' The procedure receives the end date as yyyy-MM-dd, the selected shop IDs, the shop
            ' count and 'All'; the closing stock is therefore as of dtpEnd.
            strsql = "Exec SP_Get_ItemClosingBalance_MultipleShops '" & Format(dtpEnd.Value, "yyyy-MM-dd") & "', '" & list.SelectedIDs & "'," & list.ListItem.SelectedItems.Count & ", 'All'"

            Dim objDT As DataTable

            objDT = (New DALReports).GetDataTable(strsql)
            objDT.TableName = "objInv"

            ' The composite key (Product_Item_ID, ShopID) requires one balance row per item per
            ' shop; a duplicate pair raises a constraint error, which the Catch below reports.
            Dim objPKArray(1) As DataColumn
            objPKArray(0) = objDT.Columns("Product_Item_ID")
            objPKArray(1) = objDT.Columns("ShopID")
            objDT.Constraints.Add("PK", objPKArray, True)

            Dim dvItemBatchStock As DataView = objDT.DefaultView
            Application.DoEvents()
            ' Restricts the balances to the current-price item IDs collected above; dtFirst holds
            ' the result that the stock totals and size cells are read from.
            Dim dv As DataView = GetFilterDataFromDataTable(objDT, "[Product_Item_ID] in (" & strArrIDs & ")", "")
            Dim dtFirst As New DataTable
            dtFirst = dv.ToTable

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            ' One row per selected shop, with ShopID, ShopCode and ShopName as the first three
            ' columns.
            Dim dt2 As DataTable = CreateShopsANDSizes(list)

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' Period sales per shop between dtpFrom and dtpEnd. The inner UNION gives return
            ' quantities (is_return_item <> 0, multiplied by -1) and sale quantities
            ' (is_return_item = 0) per shop and item, and the outer query sums both per shop.
            ' Dates are compared as yyyy-MM-dd text from style 120, so both end days count in full
            ' whatever the time of sale.
            strsql = "select shopid, shop, sum(sales) as Sales, sum(salereturns) as SalesReturns from  " & _
                    "(SELECT     dbo.tblSales.shop_id AS ShopID, '(' + dbo.tblDefShops.shop_code + ')   ' + dbo.tblDefShops.shop_name AS Shop,   " & _
                    " dbo.tblSalesLineItems.Product_Item_ID, NULL AS sales, SUM(dbo.tblSalesLineItems.qty) * - 1 AS SaleReturns  " & _
                    "FROM         dbo.tblProductItem INNER JOIN dbo.tblDefProductPrice ON   dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                    "INNER JOIN   dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN  dbo.tblSales INNER JOIN " & _
                    "dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND   dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id ON  " & _
                    " dbo.tblProductItem.Product_Item_ID = dbo.tblSalesLineItems.Product_Item_ID INNER JOIN  dbo.tblDefShops ON dbo.tblSales.shop_id = dbo.tblDefShops.shop_id  " & _
                    strWhere.Replace("PI", "tblProductItem") & " and (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & _
                    Format(dtpFrom.Value.Date, "yyyy-MM-dd") & "'  AND '" & Format(dtpEnd.Value.Date, "yyyy-MM-dd") & _
                    "') AND (tblSalesLineItems.is_return_item <> 0) AND tblDefProductPrice.end_date Is Null GROUP BY dbo.tblSales.shop_id, dbo.tblSalesLineItems.Product_Item_ID, dbo.tblDefShops.shop_code, dbo.tblDefShops.shop_name "

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            strsql = strsql & "Union " & _
                    "  SELECT     tblSales.shop_id AS ShopID,'(' + dbo.tblDefShops.shop_code + ')   ' + dbo.tblDefShops.shop_name AS Shop, " & _
                    " tblSalesLineItems.Product_Item_ID, SUM(tblSalesLineItems.qty) AS Sales, null as saleReturns  " & _
                    "FROM         dbo.tblProductItem INNER JOIN   dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                    "INNER JOIN  dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN  dbo.tblSales INNER JOIN " & _
                    " dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id ON  " & _
                    " dbo.tblProductItem.Product_Item_ID = dbo.tblSalesLineItems.Product_Item_ID INNER JOIN  dbo.tblDefShops ON dbo.tblSales.shop_id = dbo.tblDefShops.shop_id   " & _
                   strWhere.Replace("PI", "tblProductItem") & "   and  (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & _
                   Format(dtpFrom.Value.Date, "yyyy-MM-dd") & "' AND '" & Format(dtpEnd.Value.Date, "yyyy-MM-dd") & "') AND  " & _
                   "                    (tblSalesLineItems.is_return_item = 0) AND tblDefProductPrice.end_date Is Null GROUP BY dbo.tblSales.shop_id, dbo.tblSalesLineItems.Product_Item_ID, dbo.tblDefShops.shop_code, dbo.tblDefShops.shop_name   ) a group by shopid, shop"
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            Dim dtNetSales As DataTable
            dtNetSales = (New DALReports).GetDataTable(strsql)

            ' ShopID becomes the primary key only when rows exist, which is what lets Rows.Find
            ' work in the merge loop; the loop checks the same row count before calling Find.
            If dtNetSales.Rows.Count > 0 Then
                Dim constraint As New UniqueConstraint("ShopID", dtNetSales.Columns("ShopID"), True)
                dtNetSales.Constraints.Add(constraint)
            End If

            ' Same sales-and-returns query as above, but the window starts at dtpYear, giving
            ' year-to-date figures per shop.
            strsql = "select shopid, shop, sum(sales) as Sales, sum(salereturns) as SalesReturns from  " & _
             "(SELECT     dbo.tblSales.shop_id AS ShopID, '(' + dbo.tblDefShops.shop_code + ')   ' + dbo.tblDefShops.shop_name AS Shop,   " & _
             " dbo.tblSalesLineItems.Product_Item_ID, NULL AS sales, SUM(dbo.tblSalesLineItems.qty) * - 1 AS SaleReturns  " & _
             "FROM         dbo.tblProductItem INNER JOIN dbo.tblDefProductPrice ON   dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
             "INNER JOIN   dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN  dbo.tblSales INNER JOIN " & _
             "dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND   dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id ON  " & _
             " dbo.tblProductItem.Product_Item_ID = dbo.tblSalesLineItems.Product_Item_ID INNER JOIN  dbo.tblDefShops ON dbo.tblSales.shop_id = dbo.tblDefShops.shop_id   " & _
             strWhere.Replace("PI", "tblProductItem") & " and (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & _
             Format(dtpYear.Value.Date, "yyyy-MM-dd") & "'  AND '" & Format(dtpEnd.Value.Date, "yyyy-MM-dd") & _
             "') AND (tblSalesLineItems.is_return_item <> 0) AND tblDefProductPrice.end_date Is Null  GROUP BY dbo.tblSales.shop_id, dbo.tblSalesLineItems.Product_Item_ID, dbo.tblDefShops.shop_code, dbo.tblDefShops.shop_name "

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            strsql = strsql & "Union " & _
                    "  SELECT     tblSales.shop_id AS ShopID,'(' + dbo.tblDefShops.shop_code + ')   ' + dbo.tblDefShops.shop_name AS Shop, " & _
                    " tblSalesLineItems.Product_Item_ID, SUM(tblSalesLineItems.qty) AS Sales, null as saleReturns   " & _
                    "FROM         dbo.tblProductItem INNER JOIN   dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                    "INNER JOIN  dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN  dbo.tblSales INNER JOIN " & _
                    " dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id ON  " & _
                    " dbo.tblProductItem.Product_Item_ID = dbo.tblSalesLineItems.Product_Item_ID INNER JOIN  dbo.tblDefShops ON dbo.tblSales.shop_id = dbo.tblDefShops.shop_id   " & _
           strWhere.Replace("PI", "tblProductItem") & "   and  (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & _
           Format(dtpYear.Value.Date, "yyyy-MM-dd") & "' AND '" & Format(dtpEnd.Value.Date, "yyyy-MM-dd") & "') AND  " & _
           "                    (tblSalesLineItems.is_return_item = 0) AND tblDefProductPrice.end_date Is Null  GROUP BY dbo.tblSales.shop_id, dbo.tblSalesLineItems.Product_Item_ID, dbo.tblDefShops.shop_code, dbo.tblDefShops.shop_name   ) a group by shopid, shop"


            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            Dim dtYearSales As DataTable

            dtYearSales = (New DALReports).GetDataTable(strsql)

            If dtYearSales.Rows.Count > 0 Then
                Dim constraint As New UniqueConstraint("ShopID", dtYearSales.Columns("ShopID"), True)
                dtYearSales.Constraints.Add(constraint)
            End If

            '------------------------------- end of getting year sales --------------------------------------

            Dim dcBreak As DataColumn = New DataColumn("NetSales", GetType(Double))
            ' Columns are added in the order ApplyGridSettings expects: NetSales, Stock, one per
            ' size, then "Year to date sale".
            dt2.Columns.Add(dcBreak)

            Dim dcStock As DataColumn = New DataColumn("Stock", GetType(Double))
            dt2.Columns.Add(dcStock)

            Dim dtsize As DataTable
            ' Each size code becomes a column name, ordered by size name; the Size values returned
            ' by the closing-balance procedure must match these codes, because the cells are
            ' located by that name.
            strsql = "SELECT distinct tblDefSizes.field_code as SizeCode ,  tblDefSizes.field_name as SizeName FROM         tblProductItem INNER JOIN tblDefSizes ON tblProductItem.Size_id = tblDefSizes.Size_id  WHERE tblProductItem.Product_ID = " & UiCtrlProductCode1.ProductID & " order by SizeName"
            dtsize = (New DALReports).GetDataTable(strsql)
            Dim dc As DataColumn
            For Each drRow As DataRow In dtsize.Rows
                dc = New DataColumn(drRow("SizeCode"), GetType(Double))
                dt2.Columns.Add(dc)
            Next

            ' Added after the size columns so it sits at Count - 2 once the percentage column is
            ' appended.
            Dim dcSaleYTD As DataColumn = New DataColumn("Year to date sale", GetType(Double))
            dt2.Columns.Add(dcSaleYTD)

            ' For each shop row, fills net sales and year sales from the keyed sales tables, then
            ' the total stock and the per-size stock from dtFirst. A shop with no sales row keeps
            ' DBNull in the sales columns.
            For intCtr As Integer = 0 To dt2.Rows.Count - 1
                Application.DoEvents()

                ' Find is called only when the table has rows and its first ShopID is not null,
                ' the same condition under which the primary key was set.
                If dtNetSales.Rows.Count > 0 AndAlso Not IsDBNull(dtNetSales.Rows(0)("ShopID")) Then
                    Dim drSale As DataRow = dtNetSales.Rows.Find(dt2.Rows(intCtr)("ShopID"))


                    If Not drSale Is Nothing Then
                        Application.DoEvents()
                        If drSale("Sales") Is DBNull.Value Then
                            dt2.Rows(intCtr)("NetSales") = 0
                        Else

                            dt2.Rows(intCtr)("NetSales") = drSale("Sales")

                        End If
                        If Not (drSale("SalesReturns") Is DBNull.Value) Then

                            ' Net sales is sales minus the SalesReturns figure; for example, Sales
                            ' 10 and SalesReturns 2 give 8, and a shop with returns but no sales
                            ' gets 0 minus the returns.
                            dt2.Rows(intCtr)("NetSales") = dt2.Rows(intCtr)("NetSales") - drSale("SalesReturns")

                        End If


                    End If


                End If


                If dtYearSales.Rows.Count > 0 AndAlso Not IsDBNull(dtYearSales.Rows(0)("ShopID")) Then
                    Dim drSales As DataRow = dtYearSales.Rows.Find(dt2.Rows(intCtr)("ShopID"))

                    If Not drSales Is Nothing Then
                        Application.DoEvents()
                        If drSales("Sales") Is DBNull.Value Then
                            dt2.Rows(intCtr)("Year to date sale") = 0
                        Else

                            dt2.Rows(intCtr)("Year to date sale") = drSales("Sales")

                        End If

                        If Not (drSales("SalesReturns") Is DBNull.Value) Then
                            dt2.Rows(intCtr)("Year to date sale") = dt2.Rows(intCtr)("Year to date sale") - drSales("SalesReturns")
                        End If


                    End If
                End If


                Application.DoEvents()
                ' Total stock is the sum of ClosingQty over this shop's rows in dtFirst; Compute
                ' returns DBNull when the shop has no rows, which becomes 0.
                Dim dblValue As Double = IIf(IsDBNull(dtFirst.Compute("Sum( " & dtFirst.Columns("ClosingQty").ToString & ")", "ShopID=" & dt2.Rows(intCtr)("ShopID") & "")) = True, 0, dtFirst.Compute("Sum( " & dtFirst.Columns("ClosingQty").ToString & ")", "ShopID=" & dt2.Rows(intCtr)("ShopID") & ""))
                dt2.Rows(intCtr)("Stock") = dblValue

                Dim dvShopStock As DataView = dtFirst.DefaultView
                dvShopStock.RowFilter = ""
                ' The shared DefaultView is cleared and then re-filtered for each shop, so only
                ' this shop's balance rows are enumerated.
                Dim strFilter As String = "ShopID = " & dt2.Rows(intCtr)("ShopID")
                dvShopStock.RowFilter = strFilter

                If dvShopStock.Count > 0 Then

                    For Each dr As DataRowView In dvShopStock

                        ' Each balance row writes its ClosingQty into the column named by its Size
                        ' value; IndexOf gives the position of that size column in dt2.
                        dt2.Rows(intCtr)(dt2.Columns.IndexOf(dr("Size"))) = dr("ClosingQTy")

                    Next

                End If

            Next
            'Stock %

            dt2.Columns.Add(New DataColumn("Sale to stock %", GetType(Double), "NetSales / Stock * 100"))

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' By now dt2 also has the expression column "Sale to stock %" (NetSales / Stock * 100;
            ' for example, 8 sold against 40 in stock gives 20), which the DataTable computes
            ' itself.
            grdAllRecords.DataSource = dt2
            ' RetrieveStructure creates grid columns from dt2, so the index-based formatting in
            ' ApplyGridSettings must come after it.
            grdAllRecords.RetrieveStructure()

            Me.Cursor = Cursors.Default
            ApplyGridSettings()

            ' The title repeats the product code, the combination's display text and the period
            ' range.
            UiCtrlGridBar1.txtGridTitle.Text = "Stock master report for multi stores of product: " & UiCtrlProductCode1.ProductCode & " and color: " & cmbColors.Text & " from " & CType(dtpFrom.Value, Date).ToString(Utility.Utility.gstrDisplayDateFormat) & " and " & CType(dtpEnd.Value, Date).ToString(Utility.Utility.gstrDisplayDateFormat)

            EndProgressBar(Me)

        Catch ex As Exception
            ' The progress bar is closed on the error path too, since it was opened before any
            ' query ran.
            EndProgressBar(Me)
            ShowErrorMessage(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Creates the shop table for the report from the shops selected in the list control. ShopCode
    ''' is the primary key, so two selected shops with the same code raise a constraint error.
    ''' </summary>
    Private Function CreateShopsANDSizes(ByVal list As uiListControl) As DataTable

        Dim dr As DataRow
        Dim dt As New DataTable
        ' The table is always new here, so the three shop columns are always created, in the order
        ' EnumGrid expects.
        If dt.Columns.Count <= 0 Then
            Dim dc As DataColumn
            dc = New DataColumn("ShopID", GetType(Integer))
            dt.Columns.Add(dc)
            Dim dcCode As DataColumn = New DataColumn("ShopCode", GetType(String))
            dt.Columns.Add(dcCode)
            Dim dcName As DataColumn = New DataColumn("ShopName", GetType(String))
            dt.Columns.Add(dcName)
        End If


        Dim constraint As New UniqueConstraint("ShopCode", dt.Columns("ShopCode"), True)
        dt.Constraints.Add(constraint)


        ' Each selected item is a DataRowView from the shop help; "Shop ID" and "Shop" are read by
        ' name and the code comes from its first column.
        For Each dv As Object In list.ListItem.SelectedItems


            dr = dt.NewRow()

            Dim dv2 As DataRowView = CType(dv, DataRowView)
            dr("ShopID") = dv2("Shop ID")
            dr("ShopName") = dv2("Shop")
            dr("ShopCode") = dv2(0)
            dt.Rows.Add(dr)
        Next 'dv
        Return dt
    End Function

#End Region

#Region "Your Events ..."


    ''' <summary>
    ''' Loads the permission list first, because ApplySecurity at the end of this handler reads it.
    ''' Then sets the dates, the navigation state, the color combo and the security.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)

            Dim dtDt As Date = CBOCollectionDAL.GetServerDateTime
            ' dtpYear is set to 1 July of the current July-to-June year: in months 7 to 12 it uses
            ' this year, otherwise last year. For example, a server month of 3 gives 1 July of the
            ' previous year.
            If dtDt.Month > 6 Then
                dtpYear.Value = New Date(dtDt.Year, 7, 1)
            ElseIf dtDt.Month <= 6 Then
                dtpYear.Value = New Date(dtDt.AddYears(-1).Year, 7, 1)
            End If


            dtpEnd.Value = dtDt
            dtpFrom.Value = dtDt

            ' Call order matters: navigation is disabled first, the combo is filled while no
            ' product is chosen (placeholder only), and security runs last.
            SetNavigationButtons(EnumDataMode.Browse)
            GetAllRecords()
            FillCombos()
            ApplySecurity(EnumDataMode.Browse)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every time the form is activated, SetShopComboOnMDI is called with False.
    ''' </summary>
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exit and all the data-entry buttons share this handler; each one only closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnNew.Click, btnSave.Click, btnCancel.Click, btnUpdate.Click, btnDelete.Click
        Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click

    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form, but only while the Exit button is enabled.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' Runs the report; ShowResult has its own error handling, and this catch reports anything
    ''' raised outside it.
    ''' </summary>
    Private Sub btnFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFill.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the color combinations whenever a product is picked, which also puts the combo back
    ''' on its placeholder row.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try
            FillCombos()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region


End Class
