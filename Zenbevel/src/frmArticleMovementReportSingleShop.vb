Imports System.Collections.Specialized
Imports Utility.ModUtlGlobalFunctions
Imports Utility.Utility
Imports Zenbevel.DAL

''' <summary>
''' Builds a per-item stock movement report for one shop over a date range, in quantities and in
''' retail and cost values. The Generate button calls ShowResult or ShowSummaryResult. Each joins
''' three generated subqueries into one SQL statement: the item list with price and average
''' production cost, the movements inside the range, and the balance carried in from before it.
''' DALReports runs the statement and the table is bound to grdAllRecords. The radio-button handlers
''' show or hide grid columns by GridCol position, so that enum must follow the grid's column order.
''' </summary>
Public Class frmArticleMovementReportSingleShop
    Implements IGeneral

#Region "Declaration"
    ''' <summary>
    ''' Filled on Load with the security control list that GetFormSecurityControls returns for this
    ''' form's name.
    ''' </summary>
    Private mobjControlList As NameValueCollection
    ''' <summary>
    ''' Each query builder below declares a local strQry of the same name. That local shadows this
    ''' field inside those methods, so building a report leaves this field as it is.
    ''' </summary>
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
    Private strSalePersonIDs As String = String.Empty
#End Region
    ''' <summary>
    ''' Has an empty body, so calling it does nothing. Grid column visibility in this form is set by
    ''' the Generate button and the option handlers instead.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub
    ''' <summary>
    ''' Has an empty body, so the ApplySecurity(EnumDataMode.ReadOnly1) call at the end of Load
    ''' leaves every control as it was.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub
    ''' <summary>
    ''' With no body, this function returns False, the default for Boolean, as do IsValidate, Save
    ''' and Update below.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    ''' <summary>
    ''' Zero-based positions of the grid's root-table columns, used as indexes into
    ''' RootTable.Columns, so their order must match the grid. The detail query in ShowResult
    ''' selects 40 columns in this same order. For example, position 6 (colOpeningBalance) receives
    ''' OpenningStock.ClosingStock and position 23 (colNetSales) receives NetS. The last five
    ''' positions receive ChangePrice, ChangeCost, A, B and C, which the query sets to 0. Inserting
    ''' a member shifts every later index.
    ''' </summary>
    Private Enum GridCol As Integer
        colProductItemID
        colProductNumber
        ColProductCode
        ColProductName
        ColSize
        ColColor
        ''' <summary>
        ''' Opening columns take the carried-in quantity and its two values from getStockOpening, in
        ''' positions 6 to 8.
        ''' </summary>
        colOpeningBalance
        colOpeningAmount
        ''' <summary>
        ''' Members ending in bAmount pair with the query's bAmt columns, valued at cost price or
        ''' average cost. The plain Amount members pair with the Amt columns, valued at sale or
        ''' retail price. optCost shows the first set and optRetail the second.
        ''' </summary>
        colOpeningbAmount
        colPrice
        colCostPrice
        colStockIn
        colStockInAmount
        colStockInbAmount
        ColStockOut
        colStockoutAmount
        colStockoutbAmount
        ''' <summary>
        ''' Sales and sales-return columns hold positive figures. The net-sales trio that follows is
        ''' their difference, computed in the query.
        ''' </summary>
        colSales
        colSalesAmount
        colSalesbAmount
        colSalesReturn
        colSalesReturnAmount
        colSalesReturnbAmount
        colNetSales
        colNetSalesAmount
        colNetSalesbAmount
        ''' <summary>
        ''' Production in and out are split by the sign of transfer_quantity, so the out values
        ''' arrive negative.
        ''' </summary>
        colProductionIn
        colProductionInAmount
        colProductionInbAmount
        colProductionOut
        colProductionOutAmount
        colProductionOutbAmount
        ''' <summary>
        ''' Physical columns take Phy: system quantity minus counted quantity over closed checks in
        ''' the range, valued at price and at cost.
        ''' </summary>
        colPhysical
        colPhysicalAmount
        colPhysicalbAmount
        ''' <summary>
        ''' Shown with the retail set and the cost set respectively. The detail query fills both
        ''' positions with 0.
        ''' </summary>
        colPriceChange
        colRateChange
        colClosingBalance
        colClosingAmount
        colClosingbAmount
    End Enum
    ''' <summary>
    ''' Binds the shop list according to the signed-in user's group type. System and business
    ''' administrators get a copy of the whole cached shop table. Shop users get a view of that copy
    ''' filtered to their own shop, so theirs is the only choice. Any other group type leaves the
    ''' list as it was. The copy keeps binding changes away from the table held in
    ''' gObjMyAppHashTable.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dt As DataTable
            If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.System_Admin Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Business_Admin Then
                dt = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.ShopList.ToString), DataTable).Copy
                ' The data source is cleared before DisplayMember and ValueMember are changed and
                ' is set last. The list therefore binds once, with the "Shop" text column and the
                ' "Shop ID" value column already in place.
                UilstShop.ListItem.DataSource = Nothing
                UilstShop.ListItem.DisplayMember = "Shop"
                UilstShop.ListItem.ValueMember = "Shop ID"
                UilstShop.ListItem.DataSource = dt
            ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Shop_User Then
                ' Same cached shop table as the administrator branch, copied before filtering.
                dt = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.ShopList.ToString), DataTable).Copy
                ' The column name is bracketed because it contains a space. A shop ID of 12 yields
                ' the filter [Shop ID] = 12, which leaves at most that shop's rows in the view.
                Dim dttable As DataView = GetFilterDataFromDataTable(dt, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                UilstShop.ListItem.DataSource = Nothing
                UilstShop.ListItem.DisplayMember = "Shop"
                UilstShop.ListItem.ValueMember = "Shop ID"
                UilstShop.ListItem.DataSource = dttable
            End If

        Catch ex As Exception
            ' Rethrows to the caller. Load catches it and shows the message, so the date setup
            ' after FillCombos in Load is skipped.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' FillModel, GetAllRecords, ReSetControls, SetNavigationButtons and the other empty members
    ''' here are IGeneral members with no body; calling them has no effect.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#Region "Controls Events"
    ''' <summary>
    ''' Empty handler, so key presses on the form trigger nothing here.
    ''' </summary>
    Private Sub frmArticleMovementReportSingleShop_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub
    ''' <summary>
    ''' Prepares the form once when it opens. The shop list, criteria control and dates set here are
    ''' read later by the query builders.
    ''' </summary>
    Private Sub frmArticleMovementReportSingleShop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ' Single selection keeps SelectedIDs to one shop ID. The builders paste that ID
            ' straight into shop_id = comparisons, and getStockOpening receives it as an Integer.
            UilstShop.ListItem.SelectionMode = SelectionMode.One
            ' Prepares the criteria control whose WhereString getProductInformation places in its
            ' WHERE clause.
            uiReportCriteria.ConfigureControl()
            ' SetButtonImages and SetConfigurationBaseSetting have empty bodies in this form, so
            ' these calls change nothing.
            SetButtonImages()
            ' Runs after the selection mode is set, so the bound shops load into a single-select
            ' list.
            FillCombos()
            ' Moves the from date back 365 days from whatever value the picker holds at this
            ' point, not from the server date set on the next line.
            dtFromDate.Value = dtFromDate.Value.AddDays(-365)
            ' The end date comes from the database server's clock, so the default range ends on
            ' the server's current day rather than the workstation's.
            dtToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.ReadOnly1)
        Catch ex As Exception
            ' A failure in any step above skips the steps after it and is reported through
            ' ShowErrorMessage.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmArticleMovementReportSingleShop_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

#End Region

    ''' <summary>
    ''' Generates the report in the chosen layout, then sets the visibility of the four
    ''' item-identity columns: shown for the per-item detail, hidden for the per-name summary, whose
    ''' query does not select them. Visibility is applied after the grid has been rebound. If
    ''' neither optProductDetail nor optSummary is checked, nothing runs.
    ''' </summary>
    Private Sub btnGenerateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateButton.Click
        If optProductDetail.Checked = True Then
            ShowResult()
            ' Size, colour, product code and product number are shown again in case an earlier
            ' summary run hid them.
            grdAllRecords.RootTable.Columns(GridCol.ColSize).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.ColColor).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.ColProductCode).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductNumber).Visible = True
        ElseIf optSummary.Checked = True Then
            ShowSummaryResult()
            ' The summary groups rows by product name, so these item-level columns are hidden.
            grdAllRecords.RootTable.Columns(GridCol.ColSize).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.ColColor).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.ColProductCode).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colProductNumber).Visible = False
        End If

        ' Switches to the result tab only when rows came back; with an empty result the criteria
        ' tab stays in front. ShowResult already switches for the detail layout, while the summary
        ' layout depends on this check.
        If grdAllRecords.RowCount > 0 Then
            Me.UitabControl.SelectedTab = tabResult
        End If
    End Sub

#Region "Add Controls On Panel Functions"

    ''' <summary>
    ''' Returns SQL for one row per product item that passes uiReportCriteria and belongs to a
    ''' product with status &lt;&gt; 0. The quantity and amount columns are fixed zeros.
    ''' product_price comes from the highest product_price_id per item whose start_date falls on or
    ''' before the day before the from date. The price table is inner-joined, so an item with no
    ''' such price row is absent from this set, and ShowResult's inner join on it then drops the
    ''' item from the report.
    ''' </summary>
    Private Function getProductInformation() As String
        ' When the product_code_only setting equals "TRUE", ProductCode is just the product
        ' number. Otherwise number, size code and combination code are joined with hyphens, so
        ' number A12, size code L and combination code BL give A12-L-BL.
        Dim strQry As String = "" _
                            & " SELECT tblProductItem.Product_Item_ID, tblDefProducts.Product_number, " _
                            & IIf(GetSystemConfigurationValue("product_code_only") = "TRUE", _
                                  "tblDefProducts.Product_number AS ProductCode", "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode") & "" _
                            & ", tblDefProducts.item_name AS prodname, tblDefSizes.field_code, tblDefCombinitions.field_name AS combname, 0 AS quantity," _
                            & " 0 AS Amount, 0 AS bAmount, dbo.tblDefProductPrice.product_price AS product_price, isnull(Production.Rate, 0) AS Avg_Cost_Price " _
                            & " FROM   tblProductItem INNER JOIN" _
                            & " tblDefCombinitions ON tblDefCombinitions.Combinition_id = tblProductItem.Combinition_ID INNER JOIN tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " _
                            & " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN" _
                            & " dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id LEFT OUTER JOIN" _
                            & " (SELECT ROUND(ISNULL(SUM(transfer_quantity * Product_Unit_Price) / (CASE WHEN SUM(transfer_quantity) = 0 THEN 1 ELSE SUM(transfer_quantity) END), 0), 2) AS Rate, Product_Item_ID " _
                            & " FROM dbo.tblProductionInventory WHERE (transaction_date <= '" & Format(Me.dtFromDate.Value.AddDays(-1).Date, "yyyy-MM-dd") & "') GROUP BY Product_Item_ID) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID " _
                            & " WHERE 1 = 1 AND " & uiReportCriteria.WhereString _
                            & " AND (tblDefProducts.status <> 0) AND (dbo.tblDefProductPrice.product_price_id IN " _
                            & " ((SELECT MAX(product_price_id) FROM tblDefProductPrice WHERE (start_date <= '" & Format(Me.dtFromDate.Value.Date.AddDays(-1), "yyy-MM-dd") & "') GROUP BY product_item_id))) "
        ' Avg_Cost_Price here is a quantity-weighted average of Product_Unit_Price over production
        ' rows of every shop dated up to the day before the from date, rounded to 2 places. Rows
        ' of 10 at 50 and 30 at 70 give (500 + 2100) / 40 = 65. The CASE turns a zero total
        ' quantity into a divisor of 1, and items without production rows get 0 through ISNULL.
        ' WhereString sits between two ANDs, so the criteria control must supply a non-empty
        ' condition.
        Return strQry
    End Function

    ''' <summary>
    ''' Returns SQL giving, for each product item stocked in the shop, the quantity held at the end
    ''' of the day before dtFromDate (ClosingStock) and its value at price and at average cost. The
    ''' count starts from the latest closed physical check before dtFromDate when there is one.
    ''' Otherwise it starts from the business start date with no starting quantity. Movements from
    ''' that start through OPDate are then added. ShowResult joins the result as OpenningStock, and
    ''' its ClosingStock lands in the opening-balance column.
    ''' </summary>
    Private Function getStockOpening(ByVal ShopID As Integer, ByVal dtFromDate As Date, ByVal ToDate As Date) As String
        ' Start of the opening window: the business start date, or the day after the latest closed
        ' check.
        Dim dtCheckDate As Date
        Dim dtStockData As New DataTable
        Dim drPhysicalCheck As DataRow
        ' The day before the report starts. Every opening window ends here, so movements dated
        ' dtFromDate itself are counted by funGetStockMovement instead.
        Dim OPDate As Date = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDALReports As New DALReports
        Dim strQry As String

        ' Price source for the final wrap: the highest product_price_id per item with start_date
        ' on or before dtFromDate. ISNULL turns a missing price value into 0.
        Dim strpice As String = " SELECT isnull(product_price,0) as product_price , product_item_id  From   dbo.tblDefProductPrice WHERE (product_price_id IN ((SELECT MAX(product_price_id) " _
         & "From tblDefProductPrice  WHERE  (start_date <= '" & dtFromDate & "') GROUP BY product_item_id))) "

        ' Rate source for the final wrap, with one row for every tblProductItem row. Rate is the
        ' quantity-weighted average Product_Unit_Price of production dated before dtFromDate, or 0
        ' when there is none. The production set is left-joined and grouped on the item, so no
        ' item is lost at this step.
        Dim strRate As String = " SELECT  dbo.tblProductItem.Product_Item_ID, SUM(ISNULL(Production.Rate, 0)) AS Rate " _
         & " FROM    dbo.tblProductItem LEFT OUTER JOIN (SELECT ROUND(ISNULL(SUM(transfer_quantity * Product_Unit_Price) /" _
         & " (CASE WHEN SUM(transfer_quantity) = 0 THEN 1 ELSE SUM(transfer_quantity)  END), 0),2) AS Rate, Product_Item_ID From dbo.tblProductionInventory Where (transaction_date < '" & dtFromDate & "' ) " _
         & " GROUP BY Product_Item_ID) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID GROUP BY dbo.tblProductItem.Product_Item_ID "



        ' MAX over closed checks for this shop dated strictly before dtFromDate. The aggregate
        ' always returns one row, holding NULL when no such check exists, and the next test
        ' depends on that.
        strQry = "Select max(Check_Date) as Check_Date from tblPhysicalInventoryChecks WHERE Shop_ID = " & ShopID & " AND Status = 'Close' AND (check_date < '" & Format(dtFromDate, "yyyy-MM-dd") & "')"
        ' The first field of the returned row is either the latest check date or DBNull.
        drPhysicalCheck = objDALReports.ReturnDataRow(strQry, Nothing)
        ' No earlier closed check, so the opening is rebuilt from movements alone, starting at the
        ' BUSINESS_START_DATE configuration value.
        If IsDBNull(drPhysicalCheck(0)) Then
            dtCheckDate = CDate(GetSystemConfigurationValue("BUSINESS_START_DATE"))
            ' Quantity is production plus stock received, minus stock dispatched, minus sales,
            ' plus returns. Each term comes from a subquery limited to this shop and to
            ' dtCheckDate through OPDate. Sales take only non-return lines, and returns flip the
            ' sign of their summed qty, so return lines summing to -2 add 2 back. With production
            ' 20, received 10, dispatched 5, sold 8 and that return, ClosingStock is 20 + 10 - 5 -
            ' 8 + 2 = 19. Dispatched quantity is net of quantities sent on onward STRs linked
            ' through tblStrChain and of shop adjustments.
            strQry = " SELECT tblShopProductInventory.Product_Item_ID,   SUM(ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0) - ISNULL(SO.STockOut, 0)  - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0)) AS ClosingStock, " _
                    & " SUM(DISTINCT ISNULL(Production.ProductionAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutAmt, 0))  - SUM(DISTINCT ISNULL(S.SalesAmt, 0)) AS OpeningAmt," _
                    & " SUM(DISTINCT ISNULL(Production.ProductionbAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInbAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutbAmt, 0))  - SUM(DISTINCT ISNULL(S.SalesbAmt, 0)) AS OpeningbAmt" _
                    & " FROM tblShopProductInventory" _
                    & " LEFT OUTER JOIN (SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn ,   SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt, " _
                    & " SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt " _
                    & " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id" _
                    & " WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & dtCheckDate & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & OPDate & " 00:00:00' , 102)) AND (tblStrs.receive_status = 'Received')" _
                    & " GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id = " & ShopID & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID" _
                    & " LEFT OUTER JOIN  (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.dispatch_quantity), 0) - ISNULL(SUM(ChildStrs.ChildStrQty), 0) - ISNULL(SUM(dbo.tblStrItemAdjustment.str_Shop_Adj), 0) AS STockOut" _
                    & ", (SUM(ISNULL(dbo.tblStrItems.dispatch_quantity, 0)) - SUM(ISNULL(ChildStrs.ChildStrQty, 0)) - SUM(ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0))) * SUM(DISTINCT ISNULL(dbo.tblStrItems.product_price, 0)) AS StockOutAmt" _
                    & ", (SUM(ISNULL(dbo.tblStrItems.dispatch_quantity, 0))  - SUM(ISNULL(ChildStrs.ChildStrQty, 0)) - SUM(ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0)))  * SUM(DISTINCT ISNULL(dbo.tblStrItems.cost_price, 0)) AS StockOutbAmt" _
                    & "  FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN    " _
                    & " dbo.tblStrItemAdjustment ON dbo.tblStrItems.str_item_id = dbo.tblStrItemAdjustment.str_item_id AND " _
                    & " dbo.tblStrItems.Receive_Shop_ID = dbo.tblStrItemAdjustment.Receive_Shop_ID LEFT OUTER JOIN" _
                    & " (SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty" _
                    & " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id " _
                    & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted')" _
                    & " GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID " _
                    & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & dtCheckDate & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & OPDate & " 00:00:00' , 102))" _
                    & " GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) SO " _
                    & " ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND tblShopProductInventory.shop_id = SO.ShopID  LEFT OUTER JOIN" _
                    & " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment," _
                    & " ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.Product_Price), 0) AS AdjustmentAmt," _
                    & " ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.cost_price), 0) AS AdjustmentbAmt " _
                    & " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblStrItemAdjustment" _
                    & " ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND" _
                    & " tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND" _
                    & " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " _
                    & " WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & dtCheckDate & " 00:00:00', 102) AND CONVERT(DATETIME, '" & OPDate & " 00:00:00', 102))" _
                    & " GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID" _
                    & " HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) S_Adjustment " _
                    & " ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID AND tblShopProductInventory.shop_id = S_Adjustment.ShopID " _
                    & " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , " _
                    & " tblSalesLineItems.Product_Item_ID ," _
                    & " SUM(tblSalesLineItems.qty) AS Sales ," _
                    & "SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt " _
                    & ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt" _
                    & " FROM tblSales INNER JOIN tblSalesLineItems" _
                    & " ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" _
                    & " WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtCheckDate, "yyyy-MM-dd") & "' " _
                    & " AND '" & Format(OPDate, "yyyy-MM-dd") & "' ) AND (tblSalesLineItems.is_return_item = 0)" _
                    & " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " _
                    & " HAVING (tblSales.shop_id = " & ShopID & ")) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND tblShopProductInventory.shop_id = S.ShopID" _
                    & " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID ," _
                    & " tblSalesLineItems.Product_Item_ID ," _
                    & " SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns" _
                    & " FROM tblSales INNER JOIN tblSalesLineItems" _
                    & " ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" _
                    & " WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN  '" & Format(dtCheckDate, "yyyy-MM-dd") & "' " _
                    & " AND '" & Format(OPDate, "yyyy-MM-dd") & "' ) AND (tblSalesLineItems.is_return_item <> 0)" _
                    & " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " _
                    & " HAVING (tblSales.shop_id = " & ShopID & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND tblShopProductInventory.shop_id = R.ShopID" _
                    & " LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production ," _
                    & " SUM(transfer_quantity * price) AS ProductionAmt," _
                    & " SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt" _
                    & " FROM  tblProductionInventory WHERE (transaction_date BETWEEN CONVERT (DATETIME , '" & dtCheckDate & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & OPDate & " 00:00:00' , 102))" _
                    & " GROUP BY shop_id , Product_Item_ID HAVING (shop_id = " & ShopID & ")) Production ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID " _
                    & " WHERE tblShopProductInventory.shop_id = " & ShopID & " Group By tblShopProductInventory.Product_Item_ID "
        Else
            ' A closed check exists, so its date becomes the basis of the window.
            dtCheckDate = CDate(drPhysicalCheck(0).ToString)
            ' Movements are counted from the day after the count, because the counted quantity is
            ' the starting figure. A check dated day N starts the window on day N + 1.
            dtCheckDate = DateAdd(DateInterval.Day, 1, dtCheckDate)
            ' Starts from each item's counted Physical_Quantity on that check, then adds
            ' production and received stock and subtracts dispatched stock and sales. In this
            ' branch the sales subquery S has no is_return_item filter, so its total nets return
            ' lines against sales. The final WHERE keeps only check rows with status Close whose
            ' date equals dtCheckDate minus one day, which is the check found above. Items missing
            ' from that check contribute 0 through ISNULL.
            strQry = " SELECT tblShopProductInventory.Product_Item_ID, SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0))  + SUM(DISTINCT ISNULL(Production.Production, 0)) + SUM(DISTINCT ISNULL(SI.STockIn, 0)) - SUM( DISTINCT ISNULL(SO.STockOut, 0))  - SUM(DISTINCT ISNULL(S.Sales, 0)) AS ClosingStock, " _
                     & " SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0) * ISNULL(dbo.tblPhysicalInventoryItems.Product_price, 0)) + SUM(DISTINCT ISNULL(Production.ProductionAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutAmt, 0))  - SUM(DISTINCT ISNULL(S.SalesAmt, 0)) AS OpeningAmt," _
                     & " SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0) * ISNULL(dbo.tblPhysicalInventoryItems.cost_price, 0)) + SUM(DISTINCT ISNULL(Production.ProductionbAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInbAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutbAmt, 0))  - SUM(DISTINCT ISNULL(S.SalesbAmt, 0)) AS OpeningbAmt " _
                     & " FROM tblShopProductInventory LEFT OUTER JOIN" _
                     & " tblPhysicalInventoryChecks ON tblShopProductInventory.shop_id = tblPhysicalInventoryChecks.shop_id LEFT OUTER JOIN " _
                     & " tblPhysicalInventoryItems ON tblShopProductInventory.shop_id = tblPhysicalInventoryItems.shop_id AND " _
                     & " tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id AND tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id AND " _
                     & " tblShopProductInventory.product_item_id = tblPhysicalInventoryItems.product_item_id LEFT OUTER JOIN " _
                     & " (SELECT tblStrs.receive_shop_id AS ShopID ," _
                     & " tblStrItems.Product_Item_ID ," _
                     & " SUM(tblStrItems.receive_quantity) AS STockIn ," _
                     & "   SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt," _
                     & " SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt" _
                     & " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id" _
                     & " WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & dtCheckDate & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & OPDate & " 00:00:00' , 102))" _
                     & " AND (tblStrs.receive_status = 'Received')" _
                     & " GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID" _
                     & " HAVING (tblStrs.receive_shop_id = " & ShopID & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID" _
                     & " LEFT OUTER JOIN " _
                     & " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.dispatch_quantity), 0) - ISNULL(SUM(ChildStrs.ChildStrQty), 0) - ISNULL(SUM(dbo.tblStrItemAdjustment.str_Shop_Adj), 0) AS STockOut " _
                     & " , " _
                     & "(SUM((ISNULL(dbo.tblStrItems.dispatch_quantity, 0) - ISNULL(ChildStrs.ChildStrQty, 0) - ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0))  * ISNULL(dbo.tblStrItems.product_price, 0))) AS StockOutAmt," _
                     & " (SUM((ISNULL(dbo.tblStrItems.dispatch_quantity, 0) - ISNULL(ChildStrs.ChildStrQty, 0) - ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0)) * ISNULL(dbo.tblStrItems.cost_price, 0))) AS StockOutbAmt " _
                     & " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN " _
                     & "dbo.tblStrItemAdjustment ON dbo.tblStrItems.str_item_id = dbo.tblStrItemAdjustment.str_item_id AND " _
                     & " dbo.tblStrItems.Receive_Shop_ID = dbo.tblStrItemAdjustment.Receive_Shop_ID LEFT OUTER JOIN " _
                     & "(SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " _
                     & "FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " _
                     & "tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id " _
                     & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') " _
                     & "GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID " _
                     & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & dtCheckDate & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & OPDate & " 00:00:00' , 102))" _
                     & " GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) SO " _
                     & " ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND tblShopProductInventory.shop_id = SO.ShopID" _
                     & " LEFT OUTER JOIN" _
                     & " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment," _
                     & " ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.Product_Price), 0) AS AdjustmentAmt," _
                     & " ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.cost_price), 0) AS AdjustmentbAmt " _
                     & " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblStrItemAdjustment" _
                     & " ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND" _
                     & " tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND" _
                     & " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " _
                     & " WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & dtCheckDate & " 00:00:00', 102) AND CONVERT(DATETIME, '" & OPDate & " 00:00:00', 102))" _
                     & " GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID" _
                     & " HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) S_Adjustment" _
                     & " ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID AND tblShopProductInventory.shop_id = S_Adjustment.ShopID" _
                     & " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , " _
                     & " tblSalesLineItems.Product_Item_ID ," _
                     & " SUM(tblSalesLineItems.qty) AS Sales ," _
                     & "SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt " _
                     & ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt" _
                     & " FROM tblSales INNER JOIN tblSalesLineItems" _
                     & " ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" _
                     & " WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtCheckDate, "yyyy-MM-dd") & "' " _
                     & " AND '" & Format(OPDate, "yyyy-MM-dd") & "' ) " _
                     & " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " _
                     & " HAVING (tblSales.shop_id = " & ShopID & ")) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND tblShopProductInventory.shop_id = S.ShopID" _
                     & " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID ," _
                     & " tblSalesLineItems.Product_Item_ID ," _
                     & " SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns" _
                     & " FROM tblSales INNER JOIN tblSalesLineItems" _
                     & " ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" _
                     & " WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN  '" & Format(dtCheckDate, "yyyy-MM-dd") & "' " _
                     & " AND '" & Format(OPDate, "yyyy-MM-dd") & "' ) AND (tblSalesLineItems.is_return_item <> 0)" _
                     & " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID" _
                     & " HAVING (tblSales.shop_id = " & ShopID & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND tblShopProductInventory.shop_id = R.ShopID" _
                     & " LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production ," _
                     & " SUM(transfer_quantity * price) AS ProductionAmt ," _
                     & " SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt" _
                     & " FROM  tblProductionInventory WHERE (transaction_date BETWEEN CONVERT (DATETIME , '" & dtCheckDate & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & OPDate & " 00:00:00' , 102))" _
                     & " GROUP BY shop_id , Product_Item_ID HAVING (shop_id = " & ShopID & ")) Production ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID " _
                     & " WHERE tblShopProductInventory.shop_id= " & ShopID _
                     & " AND (dbo.tblPhysicalInventoryChecks.check_date = '" & DateAdd(DateInterval.Day, -1, dtCheckDate) & "') AND (dbo.tblPhysicalInventoryChecks.status = 'Close') Group By tblShopProductInventory.Product_Item_ID "

        End If

        ' Wraps either query and revalues its quantities. Only ClosingStock is taken from it, and
        ' both amounts are recomputed as ClosingStock times the strpice price and times the
        ' strRate rate. A ClosingStock of 19 with price 150 and rate 65 gives OpeningAmt 2850 and
        ' OpeningbAmt 1235. The inner join on strpice drops items that have no price row by
        ' dtFromDate.
        strQry = " Select A.Product_Item_ID ,A.ClosingStock ,A.ClosingStock * PriceActicle.product_price As OpeningAmt,A.ClosingStock * RateActicle.Rate As OpeningbAmt " _
                & " From ( " & strQry & ") A INNER JOIN   " _
                & " ( " & strpice & ") PriceActicle ON A.Product_Item_ID = PriceActicle.product_item_id " _
                & " INNER JOIN   " _
                & " ( " & strRate & ") RateActicle ON A.Product_Item_ID = RateActicle.Product_Item_ID " _
                & " "

        Return strQry
    End Function
    ''' <summary>
    ''' Returns SQL with one row per product item stocked in shop strShopId. Each kind of movement
    ''' between dtStartDate and dtEndDate is summed as quantity, retail amount (Amt) and cost amount
    ''' (bAmt). ShowResult joins the result as TransStock and derives net sales from it. strShopId
    ''' goes into the text unquoted, so it has to be a single numeric ID.
    ''' </summary>
    Private Function funGetStockMovement(ByVal strShopId As String, ByVal dtStartDate As Date, ByVal dtEndDate As Date) As String
        Dim strQry As String
        ' Phy is System_Quantity minus Physical_Quantity over closed checks dated in the range, so
        ' a count of 8 against a system figure of 10 gives 2. Received and dispatched stock use >=
        ' start and < the day after dtEndDate, which covers the whole end day. Sales take lines
        ' with qty > 0; returns take lines with qty < 0, negated, so lines summing to -3 show as
        ' Retn 3. Production splits on sign: transfers of +12 and -4 give Production 12 and
        ' ProductionOut -4.
        strQry = " SELECT dbo.tblShopProductInventory.Product_Item_ID, SUM(ISNULL(Phy.PhysicalQty, 0)) AS Phy," _
        & "  SUM(DISTINCT ISNULL(Production.Production, 0)) AS Production, SUM(DISTINCT ISNULL(ProductionOut.Productionout, 0)) AS ProductionOut," _
        & "  SUM(DISTINCT ISNULL(SI.STockIn, 0)) AS SI, SUM(DISTINCT ISNULL(SO.STockOut, 0)) AS SO, SUM(DISTINCT ISNULL(S.Sales, 0)) AS Sales, SUM(DISTINCT ISNULL(R.SaleReturns, 0)) AS Retn, " _
        & " SUM(ISNULL(PHY.PhyAmt,0)) AS PhyAmt, SUM(DISTINCT ISNULL(Production.ProductionAmt, 0)) AS productionAmt, SUM(DISTINCT ISNULL(ProductionOut.ProductionOutAmt, 0))  AS productionOutAmt," _
        & " SUM(DISTINCT ISNULL(SI.STockInAmt, 0)) AS SIAmt, SUM(DISTINCT ISNULL(SO.StockOutAmt, 0)) AS SOAmt, SUM(DISTINCT ISNULL(S.SalesAmt, 0)) AS SalesAmt, " _
        & " SUM(DISTINCT ISNULL(R.ReturnAmt, 0)) AS ReturnAmt, SUM(ISNULL(PHY.PhybAmt,0)) AS PhyBAmt, SUM(DISTINCT ISNULL(Production.ProductionbAmt, 0)) AS ProductionBAmt," _
        & " SUM(DISTINCT ISNULL(ProductionOut.ProductionOutbAmt, 0)) AS ProductionOutBAmt, SUM(DISTINCT ISNULL(SI.STockInbAmt, 0)) AS SIbAmt, " _
        & " SUM(DISTINCT ISNULL(SO.StockOutbAmt, 0)) AS SObAmrt, SUM(DISTINCT ISNULL(S.SalesbAmt, 0)) AS SalesbAmt," _
        & " SUM(DISTINCT ISNULL(R.returnbAmt, 0)) AS ReturnbAmt" _
        & " FROM tblShopProductInventory LEFT OUTER JOIN " _
        & " (SELECT tblPhysicalInventoryItems.Product_Item_ID, SUM(dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) AS PhysicalQty," _
        & " SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) * dbo.tblPhysicalInventoryItems.Product_price) AS PhyAmt," _
        & " SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) * dbo.tblPhysicalInventoryItems.cost_price ) AS PhybAmt " _
        & " FROM dbo.tblPhysicalInventoryItems  INNER JOIN dbo.tblPhysicalInventoryChecks ON dbo.tblPhysicalInventoryItems.pcheck_id = dbo.tblPhysicalInventoryChecks.pcheck_id AND dbo.tblPhysicalInventoryItems.shop_id = dbo.tblPhysicalInventoryChecks.shop_id " _
        & " WHERE (dbo.tblPhysicalInventoryChecks.check_date BETWEEN  '" & dtStartDate & "' AND '" & dtEndDate & "') AND (dbo.tblPhysicalInventoryChecks.shop_id = " & strShopId & ") and ( tblPhysicalInventoryChecks.Status = 'Close') " _
        & " GROUP BY tblPhysicalInventoryItems.Product_Item_ID) PHY ON tblShopProductInventory.product_item_id = PHY.product_item_id" _
        & " LEFT OUTER JOIN (SELECT tblStrs.receive_shop_id AS ShopID ," _
        & " tblStrItems.Product_Item_ID ," _
        & " SUM(tblStrItems.receive_quantity) AS STockIn ," _
        & "   SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt," _
        & "  SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt FROM tblStrs INNER JOIN tblStrItems" _
        & " ON tblStrs.str_id = tblStrItems.str_id WHERE (tblStrs.receive_date >= CONVERT (DATETIME , '" & dtStartDate & " 00:00:00' , 102) AND tblStrs.receive_date < CONVERT (DATETIME , '" & dtEndDate.AddDays(1) & " 00:00:00' , 102))" _
        & " AND (tblStrs.receive_status = 'Received') GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id = " & strShopId & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID" _
        & " LEFT OUTER JOIN " _
        & " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.dispatch_quantity), 0) - ISNULL(SUM(ChildStrs.ChildStrQty), 0) - ISNULL(SUM(dbo.tblStrItemAdjustment.str_Shop_Adj), 0) AS STockOut " _
        & " , (SUM((ISNULL(dbo.tblStrItems.dispatch_quantity, 0) - ISNULL(ChildStrs.ChildStrQty, 0) - ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0)) * ISNULL(dbo.tblStrItems.product_price, 0))) AS StockOutAmt," _
        & " (SUM((ISNULL(dbo.tblStrItems.dispatch_quantity, 0)  - ISNULL(ChildStrs.ChildStrQty, 0) - ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0)) * ISNULL(dbo.tblStrItems.cost_price, 0))) AS StockOutbAmt " _
        & " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN" _
        & "     dbo.tblStrItemAdjustment ON dbo.tblStrItems.str_item_id = dbo.tblStrItemAdjustment.str_item_id AND " _
        & " dbo.tblStrItems.Receive_Shop_ID = dbo.tblStrItemAdjustment.Receive_Shop_ID LEFT OUTER JOIN " _
        & "(SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " _
        & "FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN" _
        & " tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id  WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted')" _
        & " GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID " _
        & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date >= CONVERT (DATETIME , '" & dtStartDate & " 00:00:00' , 102) AND tblStrs.dispatch_date < CONVERT (DATETIME , '" & dtEndDate.AddDays(1) & " 00:00:00' , 102))" _
        & " GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & strShopId & ")) SO " _
        & " ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND tblShopProductInventory.shop_id = SO.ShopID " _
        & " LEFT OUTER JOIN" _
        & " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment," _
        & " ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.Product_Price), 0) AS AdjustmentAmt," _
        & " ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.cost_price), 0) AS AdjustmentbAmt " _
        & " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblStrItemAdjustment" _
        & " ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND" _
        & " tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND" _
        & " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " _
        & " WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date >= CONVERT(DATETIME, '" & dtStartDate & " 00:00:00', 102) AND tblStrs.dispatch_date < CONVERT(DATETIME, '" & dtEndDate.AddDays(1) & " 00:00:00', 102))" _
        & " GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID" _
        & " HAVING (tblStrs.dispatch_shop_id = " & strShopId & ")) S_Adjustment " _
        & " ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID AND tblShopProductInventory.shop_id = S_Adjustment.ShopID " _
        & " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID, tblSalesLineItems.Product_Item_ID ," _
        & " SUM(tblSalesLineItems.qty) AS Sales ," _
        & "SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt " _
        & ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt" _
        & " FROM tblSales INNER JOIN tblSalesLineItems" _
        & " ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" _
        & " WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN CONVERT(DATETIME, '" & dtStartDate & " 00:00:00', 102) AND CONVERT(DATETIME, '" & dtEndDate & " 00:00:00', 102) and  (tblSalesLineItems.qty> 0))" _
        & " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " _
        & " HAVING (tblSales.shop_id = " & strShopId & ")) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND tblShopProductInventory.shop_id = S.ShopID" _
        & " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID ," _
        & " tblSalesLineItems.Product_Item_ID ," _
        & " SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns ," _
        & " SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price)*-1 AS ReturnAmt," _
        & " SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost)   *-1  AS returnbAmt" _
        & " FROM tblSales INNER JOIN tblSalesLineItems" _
        & " ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" _
        & " WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN  CONVERT(DATETIME, '" & dtStartDate & " 00:00:00', 102) AND CONVERT(DATETIME, '" & dtEndDate & " 00:00:00', 102) AND (tblSalesLineItems.qty< 0))" _
        & " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID" _
        & " HAVING (tblSales.shop_id = " & strShopId & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND tblShopProductInventory.shop_id = R.ShopID" _
        & " LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production ," _
        & " SUM(transfer_quantity * price) AS ProductionAmt ," _
        & " SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt" _
        & " FROM  tblProductionInventory WHERE (transfer_quantity > 0) and (transaction_date BETWEEN CONVERT (DATETIME , '" & dtStartDate & " 00:00:00' , 102)" _
        & " AND CONVERT (DATETIME , '" & dtEndDate & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID" _
        & " HAVING (shop_id = " & strShopId & ")) Production ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID" _
        & " LEFT OUTER JOIN " _
        & " (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Productionout ," _
        & " SUM(transfer_quantity * price) AS ProductionOutAmt ," _
        & " SUM(transfer_quantity * Product_unit_price) AS ProductionOutbAmt" _
        & " FROM  tblProductionInventory WHERE ( transfer_quantity < 0 ) and  (transaction_date BETWEEN CONVERT (DATETIME , '" & dtStartDate & " 00:00:00' , 102)" _
        & " AND CONVERT (DATETIME , '" & dtEndDate & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID" _
        & " HAVING (shop_id = " & strShopId & ")) ProductionOut ON tblShopProductInventory.shop_id = ProductionOut.ShopID AND tblShopProductInventory.Product_Item_ID = ProductionOut.Product_Item_ID" _
        & " " _
        & " WHERE tblShopProductInventory.shop_id= " & strShopId & "  Group By tblShopProductInventory.Product_Item_ID "
        ' Dispatched quantity, as in the opening query, is reduced by quantities re-dispatched on
        ' chained STRs and by shop adjustments before it is valued.
        Return strQry
    End Function

#End Region

    ''' <summary>
    ''' Builds the detail statement, runs it and binds the result. ProductActicle is inner-joined,
    ''' so the rows are the items that pass the criteria and have a price. TransStock and
    ''' OpenningStock are left-joined, so an item with no movement or no stock row in the shop still
    ''' appears, with NULL in those columns. The picker Text values and SelectedIDs are passed where
    ''' Date, Integer or String parameters are expected, relying on Visual Basic's implicit
    ''' conversion.
    ''' </summary>
    Private Sub ShowResult()
        Dim dt As DataTable
        Dim objDALReports As DALReports
        Dim strQuery As String = ""
        ' Net columns subtract returns from sales: Sales 10 and Retn 3 give NetS 7, and a NULL on
        ' either side gives NULL. The ORDER BY sorts by product number, code, size code and
        ' combination name. The same SELECT sits inside a derived table in ShowSummaryResult,
        ' where SQL Server accepts ORDER BY only together with TOP.
        strQuery = " SELECT TOP 100 PERCENT ProductActicle.Product_Item_ID, ProductActicle.Product_number, ProductActicle.ProductCode, ProductActicle.prodname, " _
                               & " ProductActicle.field_code AS [Size], ProductActicle.combname, OpenningStock.ClosingStock, OpenningStock.OpeningAmt, " _
                               & " OpenningStock.OpeningbAmt, ProductActicle.product_price, ProductActicle.Avg_Cost_Price, TransStock.SI, TransStock.SIAmt, " _
                               & " TransStock.SIbAmt, TransStock.SO, TransStock.SOAmt, TransStock.SObAmrt, TransStock.Sales, TransStock.SalesAmt, TransStock.SalesbAmt, TransStock.Retn, TransStock.ReturnAmt, TransStock.ReturnbAmt, " _
                               & " TransStock.Sales - TransStock.Retn AS NetS, TransStock.SalesAmt - TransStock.ReturnAmt AS NetSA, TransStock.SalesbAmt - TransStock.ReturnbAmt AS NetSBA, TransStock.Production, TransStock.productionAmt, " _
                               & " TransStock.ProductionBAmt, TransStock.ProductionOut, TransStock.productionOutAmt, TransStock.ProductionOutBAmt, TransStock.Phy , TransStock.PhyAmt, TransStock.PhyBAmt,0 as ChangePrice,0 as ChangeCost," _
                               & " 0 as A, 0 as B, 0 as C  " _
                                & " FROM dbo.tblProductItem INNER JOIN ( " _
            & getProductInformation() _
            & ") ProductActicle ON dbo.tblProductItem.Product_Item_ID = ProductActicle.Product_Item_ID " _
            & " LEFT OUTER JOIN  ( " _
            & funGetStockMovement(UilstShop.SelectedIDs, dtFromDate.Text, dtToDate.Text) _
            & ") TransStock ON dbo.tblProductItem.Product_Item_ID = TransStock.Product_Item_ID LEFT OUTER JOIN " _
            & " ( " & getStockOpening(UilstShop.SelectedIDs, dtFromDate.Text, dtToDate.Text) _
            & ") OpenningStock ON dbo.tblProductItem.Product_Item_ID = OpenningStock.Product_Item_ID " _
            & " ORDER BY ProductActicle.Product_number, ProductActicle.ProductCode, ProductActicle.field_code, ProductActicle.combname "
        ' A new DALReports instance runs the finished statement. The DataTable created first is
        ' replaced by the one GetDataTable returns.
        objDALReports = New DALReports
        dt = New DataTable
        dt = objDALReports.GetDataTable(strQuery)
        ' Binding, clearing and binding again makes the grid bind to the new table starting from
        ' an empty source.
        grdAllRecords.DataSource = dt
        grdAllRecords.DataSource = Nothing
        grdAllRecords.DataSource = dt
        ' On an empty result the criteria tab stays selected.
        If grdAllRecords.RowCount > 0 Then
            Me.UitabControl.SelectedTab = tabResult
        End If
    End Sub



#Region "Radio Button Changes"
    ''' <summary>
    ''' Quantity view: shows the ten quantity columns and hides every retail amount column, every
    ''' cost amount column and both change columns. It does not test Checked, so the same layout is
    ''' also applied while optQuantity is being unchecked.
    ''' </summary>
    Private Sub optQuantity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optQuantity.CheckedChanged
        grdAllRecords.RootTable.Columns(GridCol.colOpeningBalance).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = True

        ' Retail amount columns and the price-change column are hidden in the quantity view.
        grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = False

        ' Cost amount columns and the rate-change column are hidden as well.
        grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = False

    End Sub

    ''' <summary>
    ''' Amount view, wired to the amount radio and to the three value sub-options. It acts only
    ''' while optAmount is checked. It hides the quantity columns, then shows the retail set (Amount
    ''' columns plus price change), the cost set (bAmount columns plus rate change) or both,
    ''' according to optRetail, optCost or optBothView. A switch raises CheckedChanged on both the
    ''' button leaving and the button entering the checked state. Each branch tests the current
    ''' Checked value, so the final layout depends only on which buttons are now checked.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCost.CheckedChanged, optAmount.CheckedChanged, optRetail.CheckedChanged, optBothView.CheckedChanged
        ' Returning early leaves the layout to the other handlers when the quantity or combined
        ' view is selected.
        If Not optAmount.Checked Then Exit Sub
        grdAllRecords.RootTable.Columns(GridCol.colOpeningBalance).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = False
        grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = False

        ' Retail: Amount columns and price change on, bAmount columns and rate change off.
        If optRetail.Checked = True Then
            grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = True

            grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = False
        End If

        ' Cost: the mirror of the retail branch, bAmount columns and rate change on, Amount
        ' columns and price change off.
        If optCost.Checked = True Then
            grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = True

            grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = False
        End If

        ' Both: every retail and cost amount column is shown, along with both change columns.
        ' Nothing is hidden in this branch.
        If optBothView.Checked = True Then
            grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = True

            grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Combined view: quantities plus amounts. It shares the three sub-option events with the
    ''' amount handler, and optBoth decides which of the two acts. It returns at once while the grid
    ''' holds no records. Choosing this view before generating a report therefore changes no column
    ''' until one of these buttons changes state again with rows present.
    ''' </summary>
    Private Sub optBoth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBoth.CheckedChanged, optBothView.CheckedChanged, optRetail.CheckedChanged, optCost.CheckedChanged
        ' Or evaluates both sides, and either condition alone ends the handler.
        If grdAllRecords.RecordCount <= 0 Or Not optBoth.Checked Then Exit Sub
        ' Quantity columns stay visible in this view whichever sub-option is chosen.
        grdAllRecords.RootTable.Columns(GridCol.colOpeningBalance).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = True
        grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = True

        ' Price change is switched on first for every sub-option, and only the cost branch hides
        ' it again.
        grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = True
        ' BothView turns on every retail and every cost amount column.
        If optBothView.Checked = True Then
            grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = True

            grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = True
        ElseIf optRetail.Checked = True Then
            grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = True

            grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = False

        ElseIf optCost.Checked = True Then

            ' Cost: cost amounts and rate change on, then retail amounts and price change off.
            grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = True
            grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = True

            grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = False
            grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = False
        End If

    End Sub
#End Region


    ''' <summary>
    ''' Builds the summary statement by wrapping the full detail SELECT in a derived table named
    ''' Data and grouping it by prodname, summing each numeric column. Rows are merged by product
    ''' name alone, so every size and combination of an item forms one row, as do products that
    ''' share a name. Sizes, colours, codes and numbers are not selected, which is why the Generate
    ''' button hides those columns for this layout.
    ''' </summary>
    Private Sub ShowSummaryResult()
        Dim dt As DataTable
        Dim objDALReports As DALReports
        Dim strQuery As String = ""

        ' SUM skips the NULLs from the left-joined movement and opening subqueries. A name whose
        ' items all lack movement shows NULL rather than 0, while a mix of NULLs and values sums
        ' the values. Inside Data, the ORDER BY is accepted because of TOP 100 PERCENT, but it
        ' does not set the order of the grouped rows.
        strQuery = " Select prodname, Sum(ClosingStock) ClosingStock, Sum(OpeningAmt) OpeningAmt, Sum(OpeningbAmt) OpeningbAmt, Sum(product_price) product_price, Sum(Avg_Cost_Price) Avg_Cost_Price, " _
        & " Sum(SI) SI, Sum(SIAmt) SIAmt, Sum(SIbAmt) SIbAmt, Sum(SO) SO, Sum(SOAmt) SOAmt, Sum(SObAmrt) SObAmrt, Sum(Sales) Sales, Sum(SalesAmt) SalesAmt, Sum(SalesbAmt) SalesbAmt, Sum(Retn) Retn, Sum(ReturnAmt) ReturnAmt, Sum(ReturnbAmt) ReturnbAmt, " _
        & " Sum(NetS) NetS, Sum(NetSA) NetSA, Sum(NetS) NetS, Sum(NetSBA) NetSBA, Sum(Production) Production, Sum(productionAmt) productionAmt, Sum(ProductionBAmt) ProductionBAmt, Sum(ProductionOut) ProductionOut, Sum(productionOutAmt) productionOutAmt,Sum(ProductionOutBAmt) ProductionOutBAmt, Sum(Phy) Phy, Sum(PhyAmt) PhyAmt, Sum(PhyBAmt) PhyBAmt, 0 AS ChangePrice, 0 AS ChangeCost, 0 AS A, 0 AS B, 0 AS C" _
        & " From ( " _
        & " SELECT TOP 100 PERCENT ProductActicle.Product_Item_ID, ProductActicle.Product_number, ProductActicle.ProductCode, ProductActicle.prodname, " _
                              & " ProductActicle.field_code AS [Size], ProductActicle.combname, OpenningStock.ClosingStock, OpenningStock.OpeningAmt, " _
                              & " OpenningStock.OpeningbAmt, ProductActicle.product_price, ProductActicle.Avg_Cost_Price, TransStock.SI, TransStock.SIAmt, " _
                              & " TransStock.SIbAmt, TransStock.SO, TransStock.SOAmt, TransStock.SObAmrt, TransStock.Sales, TransStock.SalesAmt, TransStock.SalesbAmt, TransStock.Retn, TransStock.ReturnAmt, TransStock.ReturnbAmt, " _
                              & " TransStock.Sales - TransStock.Retn AS NetS, TransStock.SalesAmt - TransStock.ReturnAmt AS NetSA, TransStock.SalesbAmt - TransStock.ReturnbAmt AS NetSBA, TransStock.Production, TransStock.productionAmt, " _
                              & " TransStock.ProductionBAmt, TransStock.ProductionOut, TransStock.productionOutAmt, TransStock.ProductionOutBAmt, TransStock.Phy , TransStock.PhyAmt, TransStock.PhyBAmt,0 as ChangePrice,0 as ChangeCost," _
                              & " 0 as A, 0 as B, 0 as C  " _
               & " FROM dbo.tblProductItem INNER JOIN ( " _
            & getProductInformation() _
            & ") ProductActicle ON dbo.tblProductItem.Product_Item_ID = ProductActicle.Product_Item_ID " _
            & " LEFT OUTER JOIN  ( " _
            & funGetStockMovement(UilstShop.SelectedIDs, dtFromDate.Text, dtToDate.Text) _
            & ") TransStock ON dbo.tblProductItem.Product_Item_ID = TransStock.Product_Item_ID LEFT OUTER JOIN " _
            & " ( " & getStockOpening(UilstShop.SelectedIDs, dtFromDate.Text, dtToDate.Text) _
            & ") OpenningStock ON dbo.tblProductItem.Product_Item_ID = OpenningStock.Product_Item_ID " _
            & " ORDER BY ProductActicle.Product_number, ProductActicle.ProductCode, ProductActicle.field_code, ProductActicle.combname " _
        & "  ) Data GROUP BY prodname "
        ' Runs through the same DALReports path as the detail report.
        objDALReports = New DALReports
        dt = New DataTable
        dt = objDALReports.GetDataTable(strQuery)

        ' Same bind, clear, bind sequence as ShowResult. Switching to the result tab is left to
        ' the Generate button's row-count check.
        grdAllRecords.DataSource = dt
        grdAllRecords.DataSource = Nothing
        grdAllRecords.DataSource = dt
    End Sub


End Class
