Imports System.Data.SqlClient
Imports Utility
Imports Model

''' <summary>
''' Builds an article-movement stock report for one or more shops over a date range: one row per
''' product item with opening stock, period movements, closing quantity, values at retail price and
''' at cost, and the price-change differences. getRecords reads a saved report template and passes
''' its dates, shops and filter to ShowResult, which runs one composed SQL query and the
''' opening-balance procedure, then does the arithmetic row by row.
''' </summary>
Public Class ArticleMovementSingleShopDAL
    ''' <summary>
    ''' Holds the most recent report table; ShowResult replaces it on every call and returns that
    ''' same instance, so a caller that keeps a returned table sees it replaced by the next report.
    ''' </summary>
    Dim ObjResult As DataTable

    Public Sub New()
        ObjResult = New DataTable
    End Sub

    ''' <summary>
    ''' Returns SQL text, not data; ShowResult nests it as a derived table. The rows are active
    ''' products that match strCriteria, each with descriptive columns, a current price, an average
    ''' production cost, a closing cost rate (Rate) and an opening cost rate (OpRate). strCriteria
    ''' must be a non-empty SQL condition, because it is spliced between "WHERE 1 = 1 AND" and "AND
    ''' (tblDefProducts.status = 1)". A Nothing value fails at the Replace call.
    ''' </summary>
    Private Function getProductInformation(ByVal dtFromDate As Date, ByVal dtToDate As Date, _
                                           ByVal strCriteria As String) As String


        Dim strProductInformation As String
        Dim strProduction As String
        Dim strOpeningCost As String
        Dim StrSql As String


        ' Avg_Cost_Price is the quantity-weighted mean of Product_Unit_Price up to dtToDate,
        ' rounded to 2 places: 10 units at 5 and 30 at 7 give (50 + 210) / 40 = 6.5. The CASE
        ' divides by 1 when the quantities sum to zero. The price is the row with the highest
        ' product_price_id whose start date is on or before dtToDate. The outer query has no table
        ' named tblDefProductPrice, so that end_date fragment is stripped from the criteria before
        ' it is spliced in.
        strProductInformation = " SELECT tblProductItem.Product_Item_ID, tblDefProducts.Product_number, " & _
                                              " IsNull ( tblDefProductGroups.field_name, 'None') AS PGroup, IsNull (tblDefCategory.field_name, 'None') AS Category, IsNull ( tblDefDefects.field_name, 'None' ) AS SubCat, " & _
                                " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, tblDefProducts.item_name AS prodname, tblDefSizes.field_code, tblDefCombinitions.field_name AS combname," & _
                                " 0 AS quantity, 0 AS Amount, 0 AS bAmount, ISNULL(Price.product_price, 0) AS product_price, isnull(Production.Rate, 0) AS Avg_Cost_Price  FROM   tblProductItem INNER JOIN tblDefCombinitions ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID" & _
                                " INNER JOIN tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
                                " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  LEFT OUTER JOIN tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id " & _
                                " LEFT OUTER JOIN " & _
                                " tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id " & _
                                " LEFT OUTER JOIN (SELECT ROUND(ISNULL(SUM(transfer_quantity * Product_Unit_Price) / (CASE WHEN SUM(transfer_quantity) = 0 THEN 1 ELSE SUM(transfer_quantity) END), 0), 2) AS Rate, Product_Item_ID " & _
                                " FROM dbo.tblProductionInventory WHERE (transaction_date <= '" & Format(dtToDate, "yyyy-MM-dd") & "') GROUP BY Product_Item_ID) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID " & _
                               " LEFT OUTER JOIN (SELECT     product_item_id, product_price FROM dbo.tblDefProductPrice " & _
                               "WHERE (product_price_id IN " & _
                               " (SELECT MAX(product_price_id) AS PriceID FROM dbo.tblDefProductPrice AS tblDefProductPrice_1 " & _
                               " WHERE (CONVERT(datetime, CONVERT(varchar, LEFT(start_date, 11), 102), 102) <= '" & Format(dtToDate, "yyyy-MM-dd") & "') " & _
                               " GROUP BY product_item_id))) AS Price ON dbo.tblProductItem.Product_Item_ID = Price.product_item_id " & _
                               " WHERE 1 = 1 AND " & strCriteria.Replace("AND tblDefProductPrice.end_date Is Null", "") & " AND (tblDefProducts.status = 1)   "


        ' Closing cost rate per item: the WeightedAvgCost of the Purchase batch rows on the
        ' highest-numbered invoice dated on or before dtToDate. The outer LEFT JOIN from
        ' tblProductItem keeps every item, and SUM(ISNULL(...)) gives 0 to items with no such
        ' invoice. Several inventory rows for one item on that invoice are added together, not
        ' averaged.
        strProduction = " SELECT dbo.tblProductItem.Product_Item_ID, SUM(ISNULL(Production.Rate, 0)) AS Rate " & _
                              " FROM dbo.tblProductItem LEFT OUTER JOIN " & _
                               " (SELECT  dbo.tblProductionInventory.Product_Item_ID, dbo.tblSupplierInvoice.shop_id,Isnull(dbo.tblProductionInventory.WeightedAvgCost,0) as Rate " & _
                                " FROM dbo.tblSupplierInvoice INNER JOIN" & _
                                " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND " & _
                                " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No inner join ((SELECT max(dbo.tblSupplierInvoice.invoice_id) InvID, " & _
                                " dbo.tblProductionInventory.Product_Item_ID FROM dbo.tblSupplierInvoice INNER JOIN" & _
                                " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND " & _
                                " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) <= '" & Format(dtToDate, "yyyy-MM-dd") & "' " & _
                                " and tblProductionInventory.batch_type = 'Purchase' GROUP BY dbo.tblProductionInventory.Product_Item_ID)) LatestInv on LatestInv.product_item_id = dbo.tblProductionInventory.Product_Item_ID and latestinv.InvID=dbo.tblSupplierInvoice.invoice_id " & _
                                " Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) <= '" & Format(dtToDate.Date, "yyyy-MM-dd") & "' and tblProductionInventory.batch_type = 'Purchase' " & _
                                "          ) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID  " & _
                                " GROUP BY dbo.tblProductItem.Product_Item_ID "

        ' Opening cost rate per item, built the same way as the closing rate but only from
        ' invoices dated strictly before dtFromDate. The day before the period start is therefore
        ' the last day it can draw on, matching the date GetStockOpening uses for opening
        ' quantities.
        strOpeningCost = " SELECT dbo.tblProductItem.Product_Item_ID, SUM(ISNULL(Production.Rate, 0)) AS OpRate " & _
                             " FROM dbo.tblProductItem LEFT OUTER JOIN  " & _
                              " (SELECT dbo.tblProductionInventory.Product_Item_ID, dbo.tblSupplierInvoice.shop_id,Isnull(dbo.tblProductionInventory.WeightedAvgCost,0) as Rate " & _
                               " FROM dbo.tblSupplierInvoice INNER JOIN" & _
                               " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND " & _
                               " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No inner join ((SELECT max(dbo.tblSupplierInvoice.invoice_id) InvID, " & _
                               " dbo.tblProductionInventory.Product_Item_ID FROM dbo.tblSupplierInvoice INNER JOIN" & _
                               " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND " & _
                               " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) < '" & Format(dtFromDate, "yyyy-MM-dd") & "' " & _
                               " GROUP BY dbo.tblProductionInventory.Product_Item_ID)) LatestInv on LatestInv.product_item_id = dbo.tblProductionInventory.Product_Item_ID and latestinv.InvID=dbo.tblSupplierInvoice.invoice_id " & _
                               " Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) < '" & Format(dtFromDate, "yyyy-MM-dd") & "' and tblProductionInventory.batch_type = 'Purchase' " & _
                               "         ) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID " & _
                               " GROUP BY dbo.tblProductItem.Product_Item_ID "

        ' Left-joins both rate queries onto the product rows by Product_Item_ID, so each product
        ' row gains Rate and OpRate. ShowResult later renames these OPRate and OpRate1.
        StrSql = " Select ProductInformation.*, CostPrice.Rate, OpCost.OpRate From ( " & strProductInformation & ") ProductInformation " & _
                 " left outer join (" & strProduction & ") CostPrice on ProductInformation.Product_Item_ID = CostPrice.Product_Item_ID " & _
                 " left outer join (" & strOpeningCost & ") OpCost on ProductInformation.Product_Item_ID = OpCost.Product_Item_ID "
        ' The dates go into the text as yyyy-MM-dd literals, so only the date part of each
        ' argument reaches the query.
        Return StrSql

    End Function

    ''' <summary>
    ''' Returns SQL text that totals, per product item, each kind of stock movement in the period
    ''' across all shops in strShopId. For each kind it gives a quantity, a value at the recorded
    ''' selling price (…Amt) and a value at the recorded cost (…bAmt). strShopId is placed as-is
    ''' inside IN (...), so it must be a comma-separated list of shop ids in SQL form.
    ''' </summary>
    Private Function funGetStockMovement(ByVal strShopId As String, _
                                         ByVal dtStartDate As Date, _
                                         ByVal dtEndDate As Date) As String

        ' Starts from tblShopProductInventory and left-joins each movement subquery on shop and
        ' item. Only shop/item pairs that exist in that table contribute, and the final GROUP BY
        ' on the item alone adds the shops together. Physical gives System minus Physical
        ' quantity, so a shortage is positive and an excess is negative. Sale returns are rows
        ' with negative qty, multiplied by -1 so they come out positive. Production rows with
        ' negative transfer_quantity keep their negative sign in ProductionOut.
        Dim StrSql As String

        'Physical Inventory
        StrSql = " SELECT dbo.tblShopProductInventory.Product_Item_ID, SUM(ISNULL(Phy.PhysicalQty, 0)) AS Phy, " & _
                       " SUM(ISNULL(Production.Production, 0)) AS Production, SUM(ISNULL(ProductionOut.Productionout, 0)) AS ProductionOut, " & _
                       " SUM(ISNULL(SI.STockIn, 0)) AS SI, SUM(ISNULL(SO.STockOut, 0)) AS SO, SUM(ISNULL(S.Sales, 0)) AS Sales, SUM(ISNULL(R.SaleReturns, 0)) AS Retn,  " & _
                       "SUM(ISNULL(PHY.PhyAmt,0)) AS PhyAmt, SUM(ISNULL(Production.ProductionAmt, 0)) AS productionAmt, SUM(ISNULL(ProductionOut.ProductionOutAmt, 0))  " & _
                        "AS productionOutAmt, SUM(ISNULL(SI.STockInAmt, 0)) AS SIAmt, SUM(ISNULL(SO.StockOutAmt, 0)) AS SOAmt, SUM(ISNULL(S.SalesAmt, 0)) AS SalesAmt, " & _
                        " SUM(ISNULL(R.ReturnAmt, 0)) AS ReturnAmt, SUM(ISNULL(PHY.PhybAmt,0)) AS PhyBAmt, SUM(ISNULL(Production.ProductionbAmt, 0)) AS ProductionBAmt, " & _
                        "SUM(ISNULL(ProductionOut.ProductionOutbAmt, 0)) AS ProductionOutBAmt, SUM(ISNULL(SI.STockInbAmt, 0)) AS SIbAmt, " & _
                        " SUM(ISNULL(SO.StockOutbAmt, 0)) AS SObAmrt, SUM(ISNULL(S.SalesbAmt, 0)) AS SalesbAmt, SUM(ISNULL(R.returnbAmt, 0)) AS ReturnbAmt" & _
                        " FROM tblShopProductInventory LEFT OUTER JOIN " & _
                       " (SELECT dbo.tblPhysicalInventoryItems.shop_id, tblPhysicalInventoryItems.Product_Item_ID, SUM(dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) AS PhysicalQty, " & _
                        "SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) * dbo.tblPhysicalInventoryItems.Product_price) AS PhyAmt, " & _
                         "SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) * dbo.tblPhysicalInventoryItems.cost_price ) AS PhybAmt " & _
                         " FROM dbo.tblPhysicalInventoryItems  " & _
                         "INNER JOIN dbo.tblPhysicalInventoryChecks ON dbo.tblPhysicalInventoryItems.pcheck_id = dbo.tblPhysicalInventoryChecks.pcheck_id AND dbo.tblPhysicalInventoryItems.shop_id = dbo.tblPhysicalInventoryChecks.shop_id " & _
                         " WHERE (convert(datetime, convert(varchar, left( tblPhysicalInventoryChecks.check_date,11),102),102) BETWEEN " & _
                          " '" & Format(dtStartDate, "yyyy-MM-dd") & "' AND '" & Format(dtEndDate, "yyyy-MM-dd") & "') AND (dbo.tblPhysicalInventoryChecks.shop_id In (" & strShopId & ")) and ( tblPhysicalInventoryChecks.Status = 'Close') " & _
                          " GROUP BY tblPhysicalInventoryItems.Product_Item_ID, dbo.tblPhysicalInventoryItems.shop_id) PHY ON tblShopProductInventory.product_item_id = PHY.product_item_id AND tblShopProductInventory.shop_id = PHY.Shop_ID " & _
                        "LEFT OUTER JOIN (SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn " & _
                        ",   SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt, " & _
                        " SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt" & _
                        " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id WHERE (tblStrs.receive_date >= CONVERT (DATETIME , '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102)" & _
                        " AND tblStrs.receive_date < CONVERT (DATETIME , '" & dtEndDate.AddDays(1).ToString("yyyy-MM-dd") & " 00:00:00' , 102))" & _
                        " AND (tblStrs.receive_status = 'Received') GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id In (" & strShopId & "))) SI ON tblShopProductInventory.shop_id = SI.ShopID " & _
                        "AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID LEFT OUTER JOIN  (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, " & _
                          "ISNULL(SUM(dbo.tblStrItems.Net_Dispatch_qty), 0) AS StockOut  , (SUM(ISNULL(dbo.tblStrItems.Net_Dispatch_qty, 0) * ISNULL(dbo.tblStrItems.product_price, 0))) AS StockOutAmt, " & _
                    "(SUM(ISNULL(dbo.tblStrItems.Net_Dispatch_qty, 0) * ISNULL(dbo.tblStrItems.cost_price, 0))) AS StockOutbAmt " & _
                          " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id  " & _
                          " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date >= CONVERT (DATETIME , '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND" & _
                          " tblStrs.dispatch_date < CONVERT (DATETIME , '" & dtEndDate.AddDays(1).ToString("yyyy-MM-dd") & " 00:00:00' , 102))" & _
                          " GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING" & _
                          " (tblStrs.dispatch_shop_id In (" & strShopId & "))) SO  ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND tblShopProductInventory.shop_id = SO.ShopID " & _
                        " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID, tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales ,SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt " & _
                            ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt" & _
                        " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
                        " WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN CONVERT(DATETIME, '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00', 102) AND" & _
                        " CONVERT(DATETIME, '" & dtEndDate.ToString("yyyy-MM-dd") & " 00:00:00', 102) and  (tblSalesLineItems.qty> 0)) " & _
                        "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID  HAVING (tblSales.shop_id In (" & strShopId & "))) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND " & _
                        "tblShopProductInventory.shop_id = S.ShopID LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID " & _
                        ", SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns , SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price)*-1 AS ReturnAmt, SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) " & _
                          "  *-1  AS returnbAmt " & _
                         "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                         "WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN  CONVERT(DATETIME, '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00', 102) AND" & _
                         " CONVERT(DATETIME, '" & dtEndDate.ToString("yyyy-MM-dd") & " 00:00:00', 102) AND (tblSalesLineItems.qty< 0)) " & _
                         "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id In (" & strShopId & "))) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND " & _
                         "tblShopProductInventory.shop_id = R.ShopID LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production , " & _
                         "SUM(transfer_quantity * price) AS ProductionAmt , SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt FROM  tblProductionInventory WHERE (transfer_quantity > 0) and " & _
                         "(convert(datetime, convert(varchar, left( transaction_date,11),102),102) BETWEEN " & _
                         "CONVERT (DATETIME , '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & dtEndDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) " & _
                         "GROUP BY shop_id , Product_Item_ID HAVING (shop_id In (" & strShopId & "))) Production ON tblShopProductInventory.shop_id = Production.ShopID AND " & _
                         "tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID LEFT OUTER JOIN  (SELECT shop_id AS ShopID , Product_Item_ID , " & _
                         "SUM(transfer_quantity) AS Productionout , SUM(transfer_quantity * price) AS ProductionOutAmt , SUM(transfer_quantity * Product_unit_price) AS ProductionOutbAmt " & _
                         "FROM  tblProductionInventory WHERE ( transfer_quantity < 0 ) and " & _
                         " (convert(datetime, convert(varchar, left( transaction_date,11),102),102) BETWEEN " & _
                         "CONVERT (DATETIME , '" & dtStartDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & dtEndDate.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) " & _
                         "GROUP BY shop_id , Product_Item_ID HAVING (shop_id In (" & strShopId & "))) ProductionOut ON tblShopProductInventory.shop_id = ProductionOut.ShopID " & _
                         "AND tblShopProductInventory.Product_Item_ID = ProductionOut.Product_Item_ID " & _
                         " WHERE tblShopProductInventory.shop_id In (" & strShopId & ")  Group By tblShopProductInventory.Product_Item_ID "

        ' The date windows differ by source. Stock in and stock out use >= start and < end + 1
        ' day, so every time on the end date counts. Sales compare a date-only string with BETWEEN
        ' start and end at midnight. Physical checks and production compare values cut down to the
        ' date. Only Close physical checks, Received transfers for stock in, and the three listed
        ' dispatch statuses for stock out are counted.
        Return StrSql


    End Function

    ''' <summary>
    ''' Opening quantities come from the stored procedure's closing balance as of the day before
    ''' dtFromDate. ShowResult reads Product_Item_ID and ClosingQty from each returned row and adds
    ''' up the rows for the same item.
    ''' </summary>
    Private Function GetStockOpening(ByVal dtFromDate As Date, ByVal strShopID As String, ByVal ShopCount As Integer) As DataTable

        'Stock Opening Computation
        Dim objDal As DALReports
        Dim Sql As String


        ' The shop list is passed as one quoted string literal, so any single quote in it is
        ' doubled to keep the literal intact. Example: a from-date of the 10th sends the 9th,
        ' formatted yyyy-MM-dd.
        Sql = "Exec SP_Get_ItemClosingBalance_MultipleShops '" & Format(DateAdd(DateInterval.Day, -1, dtFromDate), "yyyy-MM-dd") & "', '" & strShopID.Replace("'", "''") & "'," & ShopCount & ", 'ALL' "
        ' The DataTable created on the next line is replaced straight away by the table returned
        ' from GetDataTable.
        objDal = New DALReports()
        GetStockOpening = New DataTable
        GetStockOpening = objDal.GetDataTable(Sql, Nothing, System.Data.CommandType.Text)
    End Function

    ''' <summary>
    ''' Public entry point. It loads the template row for TemplateID, resolves the date range and
    ''' the shop count, and returns the finished report table from ShowResult.
    ''' </summary>
    Public Function getRecords(ByVal TemplateID As Integer) As DataTable

        Dim strSQL As String
        Dim objDal As DALReports
        Dim dr As DataRow
        Dim dtFromDate As Date
        Dim dtToDate As Date
        Dim ArrShops() As String


        ' Advance_Query supplies the criteria for getProductInformation, so a template must hold a
        ' non-empty condition there.
        strSQL = " Select From_Date, To_Date, Date_Type_Range_Flag_From, Relative_Days_From, Relative_Days_To, " & _
                          " Advance_Query, Shops  From tblReportTemplateMain Where TEMPLATE_MAIN_ID = " & TemplateID


        objDal = New DALReports
        dr = objDal.ReturnDataRow(strSQL, Nothing)
        ' When the relative flag is set, dates are counted from the current moment:
        ' Relative_Days_From 7 and Relative_Days_To 0 give a range from seven days ago to now.
        ' Only the date part matters later, because every query formats dates as yyyy-MM-dd.
        If dr("Date_Type_Range_Flag_From") = True Then
            dtFromDate = DateAdd(DateInterval.Day, CDbl(dr("Relative_Days_From")) * -1, Now)
            dtToDate = DateAdd(DateInterval.Day, CDbl(dr("Relative_Days_To")), Now)
        Else
            ' Otherwise the fixed From_Date and To_Date stored in the template are used, converted
            ' to Date through late binding.
            dtFromDate = dr("From_Date")
            dtToDate = dr("To_Date")
        End If

        ' The shop count is the number of comma-separated entries: "3,5,9" splits into three
        ' parts, UBound returns 2, and the count passed on is 3. A string with no comma (IndexOf
        ' returns -1) counts as one shop.
        If dr("Shops").ToString.IndexOf(",") > 0 Then
            ArrShops = Split(dr("Shops"), ",")
            getRecords = ShowResult(dtFromDate, dr("Shops").ToString, UBound(ArrShops) + 1, dtToDate, dr("Advance_Query").ToString)
        Else
            getRecords = ShowResult(dtFromDate, dr("Shops").ToString, 1, dtToDate, dr("Advance_Query").ToString)
        End If


    End Function

    ''' <summary>
    ''' Produces the report table. It fetches opening balances, runs the combined product and
    ''' movement query, and links the two by Product_Item_ID. For each row it then fills the
    ''' computed columns in order: opening, nulls set to zero, closing quantity, flow-based values,
    ''' closing values and changes. Helper columns are removed only after the loop, and display
    ''' captions are set last.
    ''' </summary>
    Private Function ShowResult(ByVal dtFromDate As Date, ByVal strShopID As String, _
                                ByVal ShopCount As Integer, ByVal dtToDate As Date, _
                                ByVal strCriteria As String) As DataTable

        Dim counter As Integer
        Dim Sql As String
        Dim objDal As DALReports
        ' The DataSet exists so the opening table and the main table can be joined by a
        ' DataRelation; a relation requires both tables to sit in the same DataSet.
        Dim result As New DataSet


        Dim ResultOpening As DataTable = GetStockOpening(dtFromDate, strShopID, ShopCount)
        result.Tables.Add(ResultOpening)

        Sql = ""


        ' Rsl first holds the opening quantity of the current row and is later reused for the
        ' flow-based cost value. Rsl1 holds the flow-based retail value.
        Dim Rsl As Double
        Dim Rsl1 As Double
        Dim RelationChildren() As DataRow
        Dim RelationItem As DataRow


        ' Every product row from getProductInformation is kept, and the movement totals are
        ' left-joined, so products with no movement get nulls that the loop turns into zeros.
        ' NetS, NetSA and NetSBA are sales minus returns. The money columns set to zero
        ' (ChangePrice, A, B, C, OpeningAmt and others) are placeholders that the loop fills in.
        Sql = " SELECT TOP 100 PERCENT ProductActicle.Product_Item_ID, " & _
              " ProductActicle.PGroup, ProductActicle.Category ProductCategory, ProductActicle.SubCat ProductSubCat, " & _
              " ProductActicle.Product_number, ProductActicle.ProductCode, ProductActicle.prodname, " & _
              " ProductActicle.field_code AS [Size], ProductActicle.combname, " & _
              " ProductActicle.product_price, ProductActicle.Avg_Cost_Price , TransStock.SI, TransStock.SIAmt, " & _
              " TransStock.SIbAmt, TransStock.SO, TransStock.SOAmt, TransStock.SObAmrt, TransStock.Sales, TransStock.SalesAmt, TransStock.SalesbAmt, TransStock.Retn, TransStock.ReturnAmt, TransStock.ReturnbAmt,  " & _
                "TransStock.Sales - TransStock.Retn AS NetS, TransStock.SalesAmt - TransStock.ReturnAmt AS NetSA, TransStock.SalesbAmt - TransStock.ReturnbAmt AS NetSBA, " & _
              "TransStock.Production, TransStock.productionAmt, " & _
              " TransStock.ProductionBAmt, TransStock.ProductionOut, TransStock.productionOutAmt, TransStock.ProductionOutBAmt, TransStock.Phy , TransStock.PhyAmt, TransStock.PhyBAmt,convert(money,0) as ChangePrice,convert(money,0) as ChangeCost, convert(money,0) as A, convert(money,0) as B, convert(money,0) as C, convert(money,0) as OpeningAmt, convert(money,0) as OpeningBAmt, convert(money,0) as ClosingStock, ProductActicle.Rate as OPRate,ProductActicle.OpRate as OpRate1 " & _
              " FROM dbo.tblProductItem" & _
              " INNER JOIN ( " & getProductInformation(dtFromDate, dtToDate, strCriteria) & ") ProductActicle ON dbo.tblProductItem.Product_Item_ID = ProductActicle.Product_Item_ID " & _
              " LEFT OUTER JOIN " & _
              " ( " & funGetStockMovement(strShopID, dtFromDate, dtToDate) & ") TransStock ON dbo.tblProductItem.Product_Item_ID = TransStock.Product_Item_ID  " & _
              " ORDER BY ProductActicle.Product_Item_ID, ProductActicle.Product_number, ProductActicle.ProductCode, ProductActicle.field_code, ProductActicle.combname "

        objDal = New DALReports
        ObjResult = objDal.GetDataTable(Sql, Nothing, System.Data.CommandType.Text)

        ' The relation on the next lines needs this table to be in the DataSet too, so it must be
        ' added first.
        result.Tables.Add(ObjResult)
        ' ObjResult is the parent and the opening table is the child. The last argument is False,
        ' so no unique or foreign-key constraints are created: items with no opening row, and
        ' opening rows for items not in the report, are both allowed. Both Product_Item_ID columns
        ' must have the same data type or the relation cannot be built.
        Dim Relation As DataRelation = New DataRelation("MyRelation", ObjResult.Columns("Product_Item_ID"), ResultOpening.Columns("Product_Item_ID"), False)
        result.Relations.Add(Relation)

        For counter = 0 To ObjResult.Rows.Count - 1
            RelationChildren = ObjResult.Rows(counter).GetChildRows("MyRelation")

            ' An item can have several opening rows, one per shop for example, so their ClosingQty
            ' values are added up. An item with none starts from 0.
            If RelationChildren.Length > 0 Then
                Rsl = 0
                For Each RelationItem In RelationChildren
                    Rsl = Rsl + RelationItem("ClosingQty")
                Next
            Else
                Rsl = 0
            End If

            ' ClosingStock holds the opening quantity and is captioned "Opening" below. It is
            ' valued at the current retail price and at the opening cost rate.
            ObjResult.Rows(counter).Item("ClosingStock") = Rsl
            ObjResult.Rows(counter).Item("OpeningAmt") = Rsl * ObjResult.Rows(counter).Item("product_price")
            ObjResult.Rows(counter).Item("OpeningBAmt") = Rsl * ObjResult.Rows(counter).Item("OpRate1")

            ' These nulls come from items with no matching movement row. They must be zero before
            ' the sums below, because adding DBNull through late binding fails. The OpeningAmt
            ' check runs after that column has already been assigned.
            If IsDBNull(ObjResult.Rows(counter).Item("SI")) Then ObjResult.Rows(counter).Item("SI") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("Retn")) Then ObjResult.Rows(counter).Item("Retn") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("Production")) Then ObjResult.Rows(counter).Item("Production") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("Phy")) Then ObjResult.Rows(counter).Item("Phy") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("SO")) Then ObjResult.Rows(counter).Item("SO") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("Sales")) Then ObjResult.Rows(counter).Item("Sales") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("ProductionOut")) Then ObjResult.Rows(counter).Item("ProductionOut") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("NetS")) Then ObjResult.Rows(counter).Item("NetS") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("OpeningAmt")) Then ObjResult.Rows(counter).Item("OpeningAmt") = 0

            If IsDBNull(ObjResult.Rows(counter).Item("SIAmt")) Then ObjResult.Rows(counter).Item("SIAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("ReturnAmt")) Then ObjResult.Rows(counter).Item("ReturnAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("productionAmt")) Then ObjResult.Rows(counter).Item("productionAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("PhyAmt")) Then ObjResult.Rows(counter).Item("PhyAmt") = 0

            If IsDBNull(ObjResult.Rows(counter).Item("SOAmt")) Then ObjResult.Rows(counter).Item("SOAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("SalesAmt")) Then ObjResult.Rows(counter).Item("SalesAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("productionOutAmt")) Then ObjResult.Rows(counter).Item("productionOutAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("NetSA")) Then ObjResult.Rows(counter).Item("NetSA") = 0

            ' ClosingStock
            ObjResult.Rows(counter).Item("A") = ObjResult.Rows(counter).Item("ClosingStock") + _
                                                ObjResult.Rows(counter).Item("SI") + _
                                                ObjResult.Rows(counter).Item("Retn") + _
                                                ObjResult.Rows(counter).Item("Production") - _
                                                ObjResult.Rows(counter).Item("Phy") - _
                                                ObjResult.Rows(counter).Item("SO") - _
                                                ObjResult.Rows(counter).Item("Sales") + _
                                                ObjResult.Rows(counter).Item("ProductionOut")
            'ClosingCostValue
            If IsDBNull(ObjResult.Rows(counter).Item("OpeningBAmt")) Then ObjResult.Rows(counter).Item("OpeningBAmt") = 0
            ' Cost-value columns get the same null-to-zero treatment before the cost sum below
            ' uses them.
            If IsDBNull(ObjResult.Rows(counter).Item("SIbAmt")) Then ObjResult.Rows(counter).Item("SIbAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("ReturnbAmt")) Then ObjResult.Rows(counter).Item("ReturnbAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("ProductionBAmt")) Then ObjResult.Rows(counter).Item("ProductionBAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("PhyBAmt")) Then ObjResult.Rows(counter).Item("PhyBAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("SObAmrt")) Then ObjResult.Rows(counter).Item("SObAmrt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("SalesbAmt")) Then ObjResult.Rows(counter).Item("SalesbAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("ProductionOutBAmt")) Then ObjResult.Rows(counter).Item("ProductionOutBAmt") = 0
            If IsDBNull(ObjResult.Rows(counter).Item("NetSBA")) Then ObjResult.Rows(counter).Item("NetSBA") = 0

            ' Retail value built from the period's flows using the same sign pattern as the
            ' closing quantity, starting from the opening value at current price.
            Rsl1 = ObjResult.Rows(counter).Item("OpeningAmt") + _
                                                ObjResult.Rows(counter).Item("SIAmt") + _
                                                ObjResult.Rows(counter).Item("ReturnAmt") + _
                                                ObjResult.Rows(counter).Item("productionAmt") - _
                                                ObjResult.Rows(counter).Item("PhyAmt") - _
                                                ObjResult.Rows(counter).Item("SOAmt") - _
                                                ObjResult.Rows(counter).Item("SalesAmt") + _
                                                ObjResult.Rows(counter).Item("productionOutAmt")

            ' Cost value built from the flows the same way, starting from the opening value at the
            ' opening cost rate. Rsl now holds this figure instead of the opening quantity.
            Rsl = ObjResult.Rows(counter).Item("OpeningBAmt") + _
                                                ObjResult.Rows(counter).Item("SIbAmt") + _
                                                ObjResult.Rows(counter).Item("ReturnbAmt") + _
                                                ObjResult.Rows(counter).Item("ProductionBAmt") - _
                                                ObjResult.Rows(counter).Item("PhyBAmt") - _
                                                ObjResult.Rows(counter).Item("SObAmrt") - _
                                                ObjResult.Rows(counter).Item("SalesbAmt") + _
                                                ObjResult.Rows(counter).Item("ProductionOutBAmt")

            'ClosingValue 
            If ObjResult.Rows(counter).Item("A") <> 0 Then
                ' Closing value at the current retail price, and closing cost at the closing rate
                ' (OPRate), which comes from the latest purchase invoice on or before the end
                ' date.
                ObjResult.Rows(counter).Item("B") = ObjResult.Rows(counter).Item("A") * ObjResult.Rows(counter).Item("Product_Price")
                ObjResult.Rows(counter).Item("C") = ObjResult.Rows(counter).Item("A") * ObjResult.Rows(counter).Item("OpRate")
            Else
                ' A zero closing quantity gives zero values directly, which is the same result the
                ' multiplication would give.
                ObjResult.Rows(counter).Item("B") = 0
                ObjResult.Rows(counter).Item("C") = 0
            End If

            ' Each change is the closing value minus the value built from the flows. Example:
            ' closing 8 at price 20 gives B = 160; if Rsl1 is 150, ChangePrice is 10.
            ObjResult.Rows(counter).Item("ChangePrice") = ObjResult.Rows(counter).Item("B") - Rsl1
            ObjResult.Rows(counter).Item("ChangeCost") = ObjResult.Rows(counter).Item("C") - Rsl

        Next

        ' These columns are removed only after the loop because the loop reads OPRate and OpRate1.
        ' The DataColumnCollection lookup falls back to a case-insensitive match, so "OPRate1"
        ' finds the column aliased OpRate1.
        ObjResult.Columns.Remove("PGroup")
        ObjResult.Columns.Remove("ProductCategory")
        ObjResult.Columns.Remove("ProductSubCat")
        ObjResult.Columns.Remove("Product_number")
        ObjResult.Columns.Remove("OPRate")
        ObjResult.Columns.Remove("OPRate1")

        ' Captions change only the display labels; callers still address the columns by the names
        ' from the query, such as SI, A or SObAmrt.
        ObjResult.Columns("ProductCode").Caption = "Product Code"
        ObjResult.Columns("prodname").Caption = "Product Name"
        ObjResult.Columns("combname").Caption = "Color"

        ObjResult.Columns("product_price").Caption = "Price"
        ObjResult.Columns("Avg_Cost_Price").Caption = "Cost Price"

        ObjResult.Columns("SI").Caption = "Stock In"
        ObjResult.Columns("SIAmt").Caption = "Stock In Value"
        ObjResult.Columns("SIbAmt").Caption = "Stock In Cost Value"

        ObjResult.Columns("SO").Caption = "Stock Out"
        ObjResult.Columns("SOAmt").Caption = "Stock Out Value"
        ObjResult.Columns("SObAmrt").Caption = "Stock Out Cost Value"

        ObjResult.Columns("Sales").Caption = "Sales"
        ObjResult.Columns("SalesAmt").Caption = "Sales Value"
        ObjResult.Columns("SalesbAmt").Caption = "Sales Cost Value"

        ObjResult.Columns("Retn").Caption = "Sales Return"
        ObjResult.Columns("ReturnAmt").Caption = "Sales Return Value"
        ObjResult.Columns("ReturnbAmt").Caption = "Sales Return Cost Value"

        ObjResult.Columns("NetS").Caption = "Net Sales"
        ObjResult.Columns("NetSA").Caption = "Net Sales Value"
        ObjResult.Columns("NetSBA").Caption = "Net Sales Cost Value"

        ' The production columns come from tblProductionInventory and are labelled as purchase
        ' movements for display.
        ObjResult.Columns("Production").Caption = "Purchase In"
        ObjResult.Columns("productionAmt").Caption = "Purchase In Value"
        ObjResult.Columns("ProductionBAmt").Caption = "Purchase In Cost Value"

        ObjResult.Columns("ProductionOut").Caption = "Purchase Out"
        ObjResult.Columns("productionOutAmt").Caption = "Purchase Out Value"
        ObjResult.Columns("ProductionOutBAmt").Caption = "Purchase Out Cost Value"

        ObjResult.Columns("Phy").Caption = "Physical"
        ObjResult.Columns("PhyAmt").Caption = "Physical Value"
        ObjResult.Columns("PhyBAmt").Caption = "Physical Cost Value"

        ObjResult.Columns("ChangePrice").Caption = "Retail Price Change"
        ObjResult.Columns("ChangeCost").Caption = "Cost Price Change"

        ObjResult.Columns("A").Caption = "Closing"
        ObjResult.Columns("B").Caption = "Closing Value"
        ObjResult.Columns("C").Caption = "Closing Cost Value"

        ObjResult.Columns("OpeningAmt").Caption = "Opening Value"
        ObjResult.Columns("OpeningBAmt").Caption = "Opening Cost Value"
        ' ClosingStock holds the opening quantity computed in the loop, which is why it is
        ' captioned "Opening".
        ObjResult.Columns("ClosingStock").Caption = "Opening"

        ' The returned table is the same instance held in the ObjResult field, with its DataSet
        ' relation still attached.
        Return ObjResult


    End Function


End Class
