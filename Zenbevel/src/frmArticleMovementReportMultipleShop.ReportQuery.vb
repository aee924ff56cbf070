Imports Utility.Utility
Imports Model.Model
Imports DAL
Partial Public Class frmArticleMovementReportMultipleShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Class Wide Variable"
#End Region

#Region " KeyDown Event "
    ''' <summary>
    ''' Ctrl+S, Ctrl+U, Ctrl+D, Ctrl+N and Ctrl+X stand in for the Save, Update, Delete, New and
    ''' Exit buttons. In VB the = comparison binds tighter than And, so each test reads as "Control
    ''' held and this key pressed". Any other key falls through and nothing happens.
    ''' </summary>
    Private Sub frmArticleMovementReportMultipleShop_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut acts only while its button is enabled, so buttons disabled by security
            ' also block their keys.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Save("")
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Me.Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Delete("")
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then ReSetControls("Save")
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ' An exception from any shortcut action is shown as a message and does not leave the
            ' handler.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region " Form Load Event "
    ''' <summary>
    ''' Startup runs in a fixed order. The security control list is read first, then the criteria
    ''' control is set up and the date range filled, and only then are the configuration settings,
    ''' the security rules and the template control applied.
    ''' </summary>
    Private Sub frmArticleMovementReportMultipleShop_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Security controls are looked up by Me.Name, so renaming the form changes which
            ' settings apply.
            mobjControlList = GetFormSecurityControls(Me.Name)
            uiReportCriteria.ConfigureControl()
            '*** Set Form Date
            dtToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            ' The default range ends on the database server's date rather than the PC clock and
            ' starts one day earlier. If the server date is day N, From is N-1 and To is N. The
            ' time of day is dropped by .Date.
            dtFromDate.Value = dtToDate.Value.AddDays(-1)
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Report, "")
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ' Any failure during setup is shown as a message, and the form still opens with
            ' whatever settings were applied before it.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region " Form Resize Event "
    Private Sub frmArticleMovementReportMultipleShop_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The flow is: optional attribute dialog, validation, query and grid fill through ShowResult,
    ''' then either the result tab with hidden columns or a no-records message. A failed validation
    ''' leaves the grid and tabs as they were.
    ''' </summary>
    Private Sub btnGenerateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateButton.Click
        ' RowIndex is cleared at the start of every click, so no value from an earlier run carries
        ' into this one.
        RowIndex = ""
        ' The attribute dialog runs before validation. Clearing the global selection when the box
        ' is unchecked stops a previous run's attributes from reaching this one.
        If chkProductGroup.Checked = True Then
            ' The dialog is modal, so the code below waits until the user closes it. The attribute
            ' selection it leaves behind is what the report then uses.
            Dim objfrmAttributeSelection As frmAttributeSelection = New frmAttributeSelection
            ' Keeping the dialog off the taskbar means it cannot be reached separately from this
            ' form.
            objfrmAttributeSelection.ShowInTaskbar = False
            ApplyStyleSheet(objfrmAttributeSelection, Me.Name, "Form")
            objfrmAttributeSelection.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' once the dialog returns.
            objfrmAttributeSelection.Dispose()
        Else
            gstrSelectedAttribute = ""
        End If
        '************ Validation Check ******************
        If IsValidate(EnumDataMode.Report, "") = False Then Exit Sub


        ' The generated flag is reset before the grid is rebuilt.
        blnReportGenerated = False
        ' The wait cursor is set only after validation passes. It is reset on both the rows-found
        ' and the no-rows branches below.
        Me.Cursor = Cursors.WaitCursor
        ' The result is always built in product detail view, whatever view was chosen before.
        optProductDetail.Checked = True
        ShowResult()
        ' The tab switch, the title and the column hiding happen only when the query returned at
        ' least one row. An empty result leaves the user on the criteria tab.
        If grdAllRecords.RowCount > 0 Then
            UitabControl.SelectedTab = tabResult
            ' The title shows the dates in the display format (gstrDisplayDateFormat), while the
            ' SQL always gets them as yyyy-MM-dd. The two formats are independent.
            UiCtrlGridBar.txtGridTitle.Text = "Article Movement Report for Dated ( " & Format(dtFromDate.Value.Date, gstrDisplayDateFormat) & " to " & Format(dtToDate.Value.Date, gstrDisplayDateFormat) & " )"
            ' Columns are hidden by position, so these indexes follow the column order of the grid
            ' filled by ShowResult. Adding or reordering columns in the queries shifts them.
            grdAllRecords.RootTable.Columns(3).Visible = False
            grdAllRecords.RootTable.Columns(4).Visible = False
            grdAllRecords.RootTable.Columns(2).Visible = False
            ' For users without cost rights the view choice is hidden and Retail is forced, so the
            ' grid cannot be switched to cost values. The cost columns are hidden as well.
            If gObjUserInfo.IsCostUser = False Then
                grpView.Visible = False
                optRetail.Checked = True
                grdAllRecords.RootTable.Columns(42).Visible = False
                grdAllRecords.RootTable.Columns(28).Visible = False
                grdAllRecords.RootTable.Columns(13).Visible = False
                grdAllRecords.RootTable.Columns(37).Visible = False
                grdAllRecords.RootTable.Columns(31).Visible = False
                grdAllRecords.RootTable.Columns(34).Visible = False
                grdAllRecords.RootTable.Columns(22).Visible = False
                grdAllRecords.RootTable.Columns(25).Visible = False
                grdAllRecords.RootTable.Columns(16).Visible = False
                grdAllRecords.RootTable.Columns(16).Visible = False
                grdAllRecords.RootTable.Columns(19).Visible = False
            End If
        Else
            ' With no rows, only the message is shown, and the column visibility set by an earlier
            ' run is left unchanged.
            ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
        End If
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' This only builds SQL text and runs nothing. Both dates are embedded as yyyy-MM-dd literals.
    ''' The criteria text is appended after "WHERE 1 = 1 AND ", so WhereString must supply at least
    ''' one condition, or the statement ends in a dangling AND.
    ''' </summary>
    Private Function getProductInformation() As String
        ' Avg_Cost_Price in the product query is a quantity-weighted mean of Product_Unit_Price
        ' over every production row up to the end date, rounded to 2 places. The CASE turns a zero
        ' quantity total into a divisor of 1. For example, 10 units at 5 and 30 at 7 give (50 +
        ' 210) / 40 = 6.5.
        Dim strCostPrice As String
        ' product_price is the price row with the latest start_date on or before the To date.
        ' OpPrice is the latest one strictly before the From date. Either one is 0 when no such
        ' row exists. Two price rows that share an item's latest start_date would both join and
        ' give that article two rows.
        Dim strOpeningCost As String
        ' The Replace strips the exact text "AND tblDefProductPrice.end_date Is Null" from the
        ' criteria, because the outer FROM has no tblDefProductPrice. The match is case- and
        ' space-sensitive. With product_code_only not exactly "TRUE", ProductCode joins product
        ' number, size code and combination code: A1, M and BLK give A1-M-BLK.
        Dim strProductInfo As String
        ' The outer query keeps every column of the product query and adds Rate (closing cost) and
        ' OpRate (opening cost) from the two cost subqueries, matched on Product_Item_ID.
        Dim strQuery As String
        ' One row per article matching the report criteria. quantity, Amount and bAmount are
        ' always the constant 0 here.
        strProductInfo = " SELECT tblProductItem.Product_Item_ID, tblDefProducts.Product_number,  IsNull ( tblDefProductGroups.field_name, 'None') AS PGroup, IsNull (tblDefCategory.field_name, 'None') AS Category, IsNull ( tblDefDefects.field_name, 'None' ) AS SubCat, " & _
               IIf(GetSystemConfigurationValue("product_code_only") = "TRUE", "tblDefProducts.Product_number AS ProductCode", "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode") & _
               ", tblDefProducts.item_name AS prodname, tblDefSizes.field_code, tblDefCombinitions.field_name AS combname, 0 AS quantity, 0 AS Amount, 0 AS bAmount, ISNULL(Price.product_price, 0) AS product_price, isnull(Production.Rate, 0) AS Avg_Cost_Price, ISNULL(OpeningPrice.OpPrice, 0) AS OpPrice " & _
               " FROM   tblProductItem INNER JOIN tblDefCombinitions ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID INNER JOIN tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
               " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
               " LEFT OUTER JOIN tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id  LEFT OUTER JOIN  tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN                  tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id " & _
               " LEFT OUTER JOIN (SELECT ROUND(ISNULL(SUM(transfer_quantity * Product_Unit_Price) / (CASE WHEN SUM(transfer_quantity) = 0 THEN 1 ELSE SUM(transfer_quantity) END), 0), 2) AS Rate, Product_Item_ID " & _
               " FROM dbo.tblProductionInventory WHERE (transaction_date <= '" & Format(dtToDate.Value.Date, "yyyy-MM-dd") & "') GROUP BY Product_Item_ID) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID " & _
               " LEFT OUTER JOIN " & _
               " ( Select tblDefProductPrice.product_item_id, tblDefProductPrice.product_price From tblDefProductPrice, " & _
               " ( Select Max(start_date) start_date, Product_Item_ID From tblDefProductPrice WHERE " & _
               " ( CONVERT (datetime, CONVERT(varchar, LEFT(start_date, 11), 102), 102) <=  '" & Format(dtToDate.Value.Date, "yyyy-MM-dd") & "') " & _
                 "   Group By Product_Item_ID) Pricee Where Pricee.Product_Item_Id = tblDefProductPrice.Product_Item_ID And tblDefProductPrice.start_date = Pricee.start_date " & _
               " ) AS Price ON dbo.tblProductItem.Product_Item_ID = Price.product_item_id " & _
               " LEFT OUTER JOIN " & _
               " ( Select tblDefProductPrice.product_item_id, tblDefProductPrice.product_price as OpPrice From tblDefProductPrice, " & _
               " ( Select Max(start_date) start_date, Product_Item_ID From " & _
               " tblDefProductPrice WHERE ( CONVERT(datetime, CONVERT(varchar, LEFT(start_date, 11), 102), 102)<  '" & Format(dtFromDate.Value.Date, "yyyy-MM-dd") & "') " & _
               " Group By Product_Item_ID ) Price " & _
               " Where Price.Product_Item_Id = tblDefProductPrice.Product_Item_ID " & _
               " AND tblDefProductPrice.start_date = price.start_date ) AS OpeningPrice  " & _
               " ON dbo.tblProductItem.Product_Item_ID = OpeningPrice.product_item_id " & _
               " WHERE 1 = 1 AND " & uiReportCriteria.WhereString.Replace("AND tblDefProductPrice.end_date Is Null", "") & "  " & _
               "  "

        ' Closing cost is the WeightedAvgCost recorded on the purchase batch of the article's
        ' latest purchase invoice dated on or before the end date. "Latest" means the highest
        ' invoice_id, not the latest invoice_date. 'ClosingInv' invoices are skipped when picking
        ' it. Rows found are summed; an article with no purchase gets 0.
        strCostPrice = " SELECT     dbo.tblProductItem.Product_Item_ID, SUM(ISNULL(Production.Rate, 0)) AS Rate"
        strCostPrice &= "  FROM         dbo.tblProductItem LEFT OUTER JOIN"
        strCostPrice &= "    (SELECT  dbo.tblProductionInventory.Product_Item_ID, dbo.tblSupplierInvoice.shop_id,Isnull(dbo.tblProductionInventory.WeightedAvgCost,0) as Rate"
        strCostPrice &= "  FROM         dbo.tblSupplierInvoice INNER JOIN dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND "
        ' An inventory row is tied to its invoice by both shop_id and batch_no, so the same batch
        ' number in another shop does not match.
        strCostPrice &= "  dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No inner join ((SELECT max(dbo.tblSupplierInvoice.invoice_id) InvID, "
        ' The max invoice_id is taken per article across all shops, so the cost comes from one
        ' invoice whichever shop bought it.
        strCostPrice &= "    dbo.tblProductionInventory.Product_Item_ID FROM         dbo.tblSupplierInvoice INNER JOIN dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND "
        strCostPrice = strCostPrice & "    dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) <= '" & Format(dtToDate.Value.Date, "yyyy-MM-dd") & "' "
        ' Only rows of batch_type 'Purchase' count. The latest invoice is then matched back on
        ' both article and invoice id.
        strCostPrice &= "    and tblProductionInventory.batch_type = 'Purchase' and invoice_no <> 'ClosingInv' GROUP BY dbo.tblProductionInventory.Product_Item_ID)) LatestInv on LatestInv.product_item_id = dbo.tblProductionInventory.Product_Item_ID and latestinv.InvID=dbo.tblSupplierInvoice.invoice_id "
        strCostPrice = strCostPrice & "    Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) <= '" & Format(dtToDate.Value.Date, "yyyy-MM-dd") & "' and tblProductionInventory.batch_type = 'Purchase' "
        strCostPrice &= "     "
        ' For example, if the chosen invoice has two inventory rows for an article, each with
        ' WeightedAvgCost 4, the article's Rate is 8.
        strCostPrice &= "      ) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID"
        ' Grouping on the item table alone gives exactly one cost row per item, which keeps the
        ' later join from multiplying product rows.
        strCostPrice &= "  GROUP BY dbo.tblProductItem.Product_Item_ID"

        ' Same rule as the closing cost, but only invoices dated strictly before the from date
        ' count.
        strOpeningCost = " SELECT     dbo.tblProductItem.Product_Item_ID, SUM(ISNULL(Production.Rate, 0)) AS OpRate   FROM         dbo.tblProductItem LEFT OUTER JOIN      (SELECT dbo.tblProductionInventory.Product_Item_ID, dbo.tblSupplierInvoice.shop_id,Isnull(dbo.tblProductionInventory.WeightedAvgCost,0) as Rate   FROM         dbo.tblSupplierInvoice INNER JOIN dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND   dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No inner join ((SELECT max(dbo.tblSupplierInvoice.invoice_id) InvID,     dbo.tblProductionInventory.Product_Item_ID FROM         dbo.tblSupplierInvoice INNER JOIN dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND     dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) < '" & _
                         Format(dtFromDate.Value.Date, "yyyy-MM-dd") & _
                         "' and tblProductionInventory.batch_type = 'Purchase'     and invoice_no <> 'ClosingInv' GROUP BY dbo.tblProductionInventory.Product_Item_ID)) LatestInv on LatestInv.product_item_id = dbo.tblProductionInventory.Product_Item_ID and latestinv.InvID=dbo.tblSupplierInvoice.invoice_id     Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) < '" & _
                         Format(dtFromDate.Value.Date, "yyyy-MM-dd") & _
                         "' and tblProductionInventory.batch_type = 'Purchase'             ) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID   GROUP BY dbo.tblProductItem.Product_Item_ID"

        ' Both cost subqueries group over every row of tblProductItem, so each article found by
        ' the product query gets a Rate and an OpRate, 0 when it has no purchase.
        strQuery = "Select ProductInformation.*, CostPrice.Rate, OpCost.OpRate From ( " & strProductInfo & _
                   ") ProductInformation  left outer join (" & strCostPrice & _
                   ") CostPrice on ProductInformation.Product_Item_ID = CostPrice.Product_Item_ID  left outer join (" & strOpeningCost & _
                   ") OpCost on ProductInformation.Product_Item_ID = OpCost.Product_Item_ID "
        ' The caller receives the SQL text and is responsible for running it. Rebuilding it after
        ' the dates or criteria change is needed, because they are baked in as literals.
        Return strQuery
    End Function
    ''' <summary>
    ''' This builds SQL text only. Each movement subquery is grouped by shop and article and joined
    ''' on both, before the outer sum across shops. The *Amt sums multiply quantities by
    ''' product_price, unit_price or price; the *bAmt sums use cost_price, avg_Cost or
    ''' Product_unit_price. Only the date part of dtStartDate and dtEndDate is used, so any time of
    ''' day is ignored.
    ''' </summary>
    Private Function funGetStockMovement(ByVal strShopId As String, ByVal dtStartDate As Date, ByVal dtEndDate As Date) As String
        ' Phy is System_Quantity minus Physical_Quantity, taken only from checks with Status
        ' 'Close' in range. A count of 7 against a system figure of 10 gives Phy 3 and PhyAmt 3
        ' times the price.
        Dim strQuery As String
        ' One row per article, summed over every shop in strShopId, because the outer query groups
        ' by Product_Item_ID alone. Rows come from tblShopProductInventory, so an article with no
        ' inventory row in any listed shop is left out even if it moved. strShopId goes verbatim
        ' into each IN (...), so it must be a comma-separated SQL list of ids; an empty string
        ' gives "In ()" and the query fails.
        strQuery = " SELECT dbo.tblShopProductInventory.Product_Item_ID, SUM(ISNULL(Phy.PhysicalQty, 0)) AS Phy, " & _
                            " SUM(ISNULL(Production.Production, 0)) AS Production, " & _
                            "SUM(ISNULL(ProductionOut.Productionout, 0)) AS ProductionOut, " & _
                            " SUM(ISNULL(SI.STockIn, 0)) AS SI, " & _
                            "SUM(ISNULL(SO.STockOut, 0)) AS SO, " & _
                            "SUM(ISNULL(S.Sales, 0)) AS Sales, " & _
                            "SUM(ISNULL(R.SaleReturns, 0)) AS Retn, " & _
                            " SUM(ISNULL(PHY.PhyAmt,0)) AS PhyAmt, SUM(ISNULL(Production.ProductionAmt, 0)) AS productionAmt, " & _
                            "SUM(ISNULL(ProductionOut.ProductionOutAmt, 0)) " & _
                            " AS productionOutAmt, SUM(ISNULL(SI.STockInAmt, 0)) AS SIAmt, SUM(ISNULL(SO.StockOutAmt, 0)) AS SOAmt, SUM(ISNULL(S.SalesAmt, 0)) AS SalesAmt, " & _
                            " SUM(ISNULL(R.ReturnAmt, 0)) AS ReturnAmt, SUM(ISNULL(PHY.PhybAmt,0)) AS PhyBAmt, SUM(ISNULL(Production.ProductionbAmt, 0)) AS ProductionBAmt, SUM(ISNULL(ProductionOut.ProductionOutbAmt, 0)) AS ProductionOutBAmt, SUM(ISNULL(SI.STockInbAmt, 0)) AS SIbAmt, " & _
                            " SUM(ISNULL(SO.StockOutbAmt, 0)) AS SObAmrt, SUM(ISNULL(S.SalesbAmt, 0)) AS SalesbAmt, SUM(ISNULL(R.returnbAmt, 0)) AS ReturnbAmt FROM tblShopProductInventory LEFT OUTER JOIN " & _
                            " (SELECT dbo.tblPhysicalInventoryItems.shop_id, tblPhysicalInventoryItems.Product_Item_ID, " & _
                            "SUM(dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) AS PhysicalQty, " & _
                            "SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) * dbo.tblPhysicalInventoryItems.Product_price) AS PhyAmt, " & _
                            "SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) * dbo.tblPhysicalInventoryItems.cost_price ) AS PhybAmt " & _
                            " FROM dbo.tblPhysicalInventoryItems " & _
                            " INNER JOIN dbo.tblPhysicalInventoryChecks ON dbo.tblPhysicalInventoryItems.pcheck_id = dbo.tblPhysicalInventoryChecks.pcheck_id AND dbo.tblPhysicalInventoryItems.shop_id = dbo.tblPhysicalInventoryChecks.shop_id " & _
                            " WHERE (convert(datetime, convert(varchar, left( tblPhysicalInventoryChecks.check_date,11),102),102) BETWEEN  '" & Format(dtStartDate, "yyyy-MM-dd") & "' AND '" & Format(dtEndDate, "yyyy-MM-dd") & "') AND (dbo.tblPhysicalInventoryChecks.shop_id In (" & strShopId & "))" & _
                            " and ( tblPhysicalInventoryChecks.Status = 'Close') " & _
                            " GROUP BY tblPhysicalInventoryItems.Product_Item_ID, dbo.tblPhysicalInventoryItems.shop_id) PHY ON tblShopProductInventory.product_item_id = PHY.product_item_id AND tblShopProductInventory.shop_id = PHY.Shop_ID " & _
                            "LEFT OUTER JOIN " & _
                            "(SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , " & _
                            "SUM(tblStrItems.receive_quantity) AS STockIn , " & _
                            "  SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt, " & _
                            " SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt " & _
                            "FROM tblStrs " & _
                            "INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " & _
                            "WHERE (tblStrs.receive_date >= CONVERT (DATETIME , '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND tblStrs.receive_date < CONVERT (DATETIME , '" & dtEndDate.AddDays(1).ToString("yyyy-MM-dd") & " 00:00:00' , 102)) " & _
                            "AND (tblStrs.receive_status = 'Received') " & _
                            "GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id In (" & strShopId & "))) SI" & _
                            " ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID " & _
                            "LEFT OUTER JOIN " & _
                            " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(dbo.tblStrItems.Net_Dispatch_qty), 0) AS StockOut " & _
                             " , (SUM(ISNULL(dbo.tblStrItems.Net_Dispatch_qty, 0) * ISNULL(dbo.tblStrItems.product_price, 0))) AS StockOutAmt, (SUM(ISNULL(dbo.tblStrItems.Net_Dispatch_qty, 0) * ISNULL(dbo.tblStrItems.cost_price, 0))) AS StockOutbAmt " & _
                             " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id  " & _
                             " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date >= CONVERT (DATETIME , '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND tblStrs.dispatch_date < CONVERT (DATETIME , '" & dtEndDate.AddDays(1).ToString("yyyy-MM-dd") & " 00:00:00' , 102)) GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id In (" & strShopId & "))) SO " & _
                             " ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND tblShopProductInventory.shop_id = SO.ShopID " & _
                             " LEFT OUTER JOIN " & _
                             "(SELECT tblSales.shop_id AS ShopID, tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales ,SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt ,SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt " & _
                             "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                             "WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN CONVERT(DATETIME, '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & dtEndDate.ToString("yyyy-MM-dd") & " 00:00:00', 102) and  (tblSalesLineItems.qty> 0)) " & _
                             "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID  HAVING (tblSales.shop_id In (" & strShopId & "))) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND tblShopProductInventory.shop_id = S.ShopID " & _
                             "LEFT OUTER JOIN" & _
                             " (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns , SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price)*-1 AS ReturnAmt, SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost)   *-1  AS returnbAmt " & _
                             "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                             "WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN  CONVERT(DATETIME, '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & dtEndDate.ToString("yyyy-MM-dd") & " 00:00:00', 102) AND (tblSalesLineItems.qty< 0)) " & _
                             "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id In (" & strShopId & "))) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND tblShopProductInventory.shop_id = R.ShopID" & _
                             " LEFT OUTER JOIN " & _
                             "(SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production , SUM(transfer_quantity * price) AS ProductionAmt , SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt " & _
                             "FROM  tblProductionInventory " & _
                             "WHERE (transfer_quantity > 0) and (convert(datetime, convert(varchar, left( transaction_date,11),102),102) BETWEEN CONVERT (DATETIME , '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & dtEndDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID HAVING (shop_id In (" & strShopId & "))) Production ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID " & _
                             "LEFT OUTER JOIN " & _
                             " (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Productionout , SUM(transfer_quantity * price) AS ProductionOutAmt , SUM(transfer_quantity * Product_unit_price) AS ProductionOutbAmt " & _
                             "FROM  tblProductionInventory " & _
                             "WHERE ( transfer_quantity < 0 ) and " & _
                             " (convert(datetime, convert(varchar, left( transaction_date,11),102),102) BETWEEN CONVERT (DATETIME , '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & dtEndDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID HAVING (shop_id In (" & strShopId & "))) ProductionOut ON tblShopProductInventory.shop_id = ProductionOut.ShopID AND tblShopProductInventory.Product_Item_ID = ProductionOut.Product_Item_ID " & _
                            " WHERE tblShopProductInventory.shop_id In (" & strShopId & ") " & _
                            " Group By tblShopProductInventory.Product_Item_ID "

        ' Transfers in and out use receive_date and dispatch_date from midnight of the start day
        ' up to, but not including, midnight after the end day, so the whole end day counts. Sales
        ' are rows with qty > 0. Returns are rows with qty < 0, negated, so qty -2 at 15 gives
        ' Retn 2 and ReturnAmt 30. ProductionOut keeps its negative sign.
        funGetStockMovement = strQuery
    End Function
End Class
