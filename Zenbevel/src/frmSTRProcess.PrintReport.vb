' Prepares the data for the printed report of one tblStrs record, whose str_id is the first value
' of grdAllRecords, and writes it into database objects. Print_Report reads the header and item
' lines into ObjReportDataTable and gathers their carton numbers. It then rebuilds the view
' vwStrNew from that same query and recreates tblTempSTRInvoice. Next it reads the sizes and item
' lines of the record and pivots the lines in memory into one row per product and combination,
' with a quantity per size. It inserts one tblTempSTRInvoice row for each of them. optBoth,
' optProductName, optProductCode and optCostShow choose the label and price columns in both
' queries, and the view and table are dropped and rebuilt on every call, so they hold only the
' last record printed.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Imports Zenbevel.BaseClass
Imports Zenbevel.ModUtlGlobalFunctions
Imports SMS.DAL

Imports Zenbevel.AppConstants
Imports DAL

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region "Reports Section"

#Region "Inventory Reports Section"

    ''' <summary>
    ''' IsDiscountedPrice only decides whether the Discount column gets a value; when it is False
    ''' each inserted Discount is 0, because Val of a null cell gives 0. The method returns early if
    ''' the record uses more than 16 sizes, and by then the view and the empty temp table already
    ''' exist.
    ''' </summary>
    Private Sub Print_Report(ByVal IsDiscountedPrice As Boolean)
        Dim strSQLString2 As String = ""
        Dim strSQLString3 As String = ""
        Dim strSQLString As String = ""
        Dim strSQLString4 As String = ""
        Dim strCartons As String = ""


        ' DISTINCT TOP 100 PERCENT lets this text later serve as the body of vwStrNew, since SQL
        ' Server accepts an ORDER BY inside a view only together with TOP. The select list is
        ' finished in three pieces: the label columns chosen below, then the price, then the joins
        ' and filter.
        strSQLString2 = " SELECT DISTINCT TOP 100 PERCENT tblStrs.str_master_id, tblStrs.str_number, tblStrs.str_status, TblSecurityUser3.User_name AS IssuedBy, TblSecurityUser1.User_name AS DispatchedBy, TblSecurityUser2.User_name AS ReceivedBy, tblStrs.issue_date, tblStrs.str_mode, " & _
                   " tblStrs.dispatch_date, tblDefShops.shop_name AS DispatchShop, tblStrs.dispatch_status, tblStrs.receive_date, " & _
                   " tblDefShops1.shop_name AS ReceiveShop,tblStrItems.Product_Item_ID, "

        ' The configuration value goes through Convert.ToBoolean, so it must be text such as True
        ' or False or this line throws. When it is true the label leaves out size and combination
        ' codes, giving for example ' [ P100 ]     Shirt' under optBoth rather than ' [ P100-M-RED
        ' ]    Shirt'.
        If Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("product_code_only").ToString) = True Then
            If optBoth.Checked = True Then
                strSQLString2 = strSQLString2 & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, ' [ ' + tblDefProducts.Product_number  + ' ]' +  '     ' + tblDefProducts.item_name  AS Product_number, tblDefCombinitions.field_name AS CombName, tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                " tblStrItems.dispatch_quantity,"

            ElseIf optProductName.Checked = True Then
                strSQLString2 = strSQLString2 & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, " & _
               " tblDefProducts.item_name  AS Product_number, tblDefCombinitions.field_name AS CombName, tblDefProducts.Product_number as Code, tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
               " tblStrItems.dispatch_quantity, "

            ElseIf optProductCode.Checked = True Then
                strSQLString2 = strSQLString2 & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, ' [ ' + tblDefProducts.Product_number + ' ]'  AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
                " tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                " tblStrItems.dispatch_quantity, "
            End If
        Else
            If optBoth.Checked = True Then
                strSQLString2 = strSQLString2 & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, ' [ ' + tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code  + ' ]' + '    ' + tblDefProducts.item_name  AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
                 " tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                 " tblStrItems.dispatch_quantity, "

            ElseIf optProductName.Checked = True Then
                ' Under optProductName the label joins the item name, size code and combination
                ' name with spaces, and the bare product number is returned separately as Code.
                strSQLString2 = strSQLString2 & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, tblDefProducts.item_name +  '    ' + tblDefSizes.field_code + '      ' + tblDefCombinitions.field_name  AS Product_number, tblDefCombinitions.field_name AS CombName," & _
                " tblDefProducts.Product_number as Code, tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                " tblStrItems.dispatch_quantity, "

            ElseIf optProductCode.Checked = True Then
                strSQLString2 = strSQLString2 & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, ' [ ' + tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code  + ' ]'  AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
                " tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                " tblStrItems.dispatch_quantity, "
            End If
        End If

        ' With optCostShow the cost price, a null read as 0, is returned under the name
        ' product_price, so later steps read whichever price was chosen through one column name.
        ' The outer joins keep the header row even when a shop or user is missing, giving null
        ' names instead of dropping it.
        strSQLString2 = strSQLString2 & " tblStrItems.receive_quantity, " & IIf(optCostShow.Checked = True, "ISNULL(tblStrItems.cost_price, 0) AS product_price", "tblStrItems.product_price") & _
                  ", tblDefSizes.sort_order, tblDefCombinitions.sort_order AS Expr1, tblDefProducts.sort_order AS Expr2, tblDefSizes.field_name AS Expr3,tblProductItem.CustomerSKUCode As SKUCode " & _
                  " FROM tblDefShops RIGHT OUTER JOIN tblDefCombinitions INNER JOIN tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblStrItems ON tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_id RIGHT OUTER JOIN TblSecurityUser AS TblSecurityUser3 RIGHT OUTER JOIN tblStrs ON TblSecurityUser3.User_id = tblStrs.issue_user_id ON tblStrItems.str_id = tblStrs.str_id ON tblDefShops.shop_id = tblStrs.dispatch_shop_id LEFT OUTER JOIN tblDefShops AS tblDefShops1 ON tblStrs.receive_shop_id = tblDefShops1.shop_id LEFT OUTER JOIN TblSecurityUser AS TblSecurityUser2 ON tblStrs.receive_user_id = TblSecurityUser2.User_id LEFT OUTER JOIN TblSecurityUser AS TblSecurityUser1 ON tblStrs.dispatch_user_id = TblSecurityUser1.User_id " & _
                  " Where (tblStrs.str_id = " & Val(grdAllRecords.GetValue(0).ToString) & ") " & _
                  " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefSizes.sort_order, tblDefSizes.field_name "

        ' The result stays in ObjReportDataTable after the method ends; within this method it only
        ' feeds the carton list below.
        ObjReportDataTable = New DAL.STRProcessDAL().GetAll(strSQLString2)
        Dim i As Integer
        ' Performs Loop for printing cartons ..........................'''''
        If (ObjReportDataTable.Rows.Count > 0) Then
            For i = 0 To ObjReportDataTable.Rows.Count - 1
                ' DBNull.ToString returns an empty string, so it is the blank test after Or that
                ' skips lines without a carton number.
                If Not (IsDBNull((ObjReportDataTable.Rows(i).Item("carton_no").ToString)) Or Trim(ObjReportDataTable.Rows(i).Item("carton_no").ToString) = "") Then
                    ' The presence test is a case-insensitive substring search over the list built
                    ' so far, so a carton number already contained in that text, for example 12
                    ' once 112 is listed, is not appended again.
                    If InStr(1, strCartons, ObjReportDataTable.Rows(i).Item("carton_no"), CompareMethod.Text) = 0 Then
                        If strCartons = "" Then
                            strCartons = ObjReportDataTable.Rows(i).Item("carton_no")
                        Else
                            ' Entries are joined by a comma and one space, giving for example 'C1,
                            ' C2, C7'.
                            strCartons = strCartons + "," + Space(1) & ObjReportDataTable.Rows(i).Item("carton_no")
                        End If
                    End If
                End If
            Next
        End If
        ' The list is capped at 255 characters: a 300-character list is cut to 252 and gets '...'
        ' appended, ending at exactly 255.
        If Len(strCartons) > 255 Then
            strCartons = Microsoft.VisualBasic.Left(strCartons, 252)
            strCartons = strCartons + "..."
        End If


        ' The view is dropped first because CREATE VIEW fails when a view of that name already
        ' exists.
        strSQLString3 = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[vwStrNew]') and OBJECTPROPERTY(id, N'IsView') = 1) " & _
               " drop view [dbo].[vwStrNew]"

        Dim objDAL As New DALReports
        objDAL.ExecuteQuery(strSQLString3, "", Nothing)

        ' The view is built from the exact text of the header query, so it carries this call's
        ' str_id as a literal in its filter.
        Dim strvwCRProcess As String = "CREATE VIEW vwStrNew AS " + strSQLString2
        objDAL.ExecuteQuery(strvwCRProcess, "", Nothing)

        ' tblTempSTRInvoice is likewise dropped and recreated on each call, with 16 name and
        ' quantity column pairs, S1 to S16, one pair per size slot.
        strSQLString3 = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tblTempSTRInvoice]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                 " drop table [dbo].[tblTempSTRInvoice]"

        objDAL.ExecuteQuery(strSQLString3, "", Nothing)
        strSQLString3 = "  CREATE TABLE [dbo].[tblTempSTRInvoice] ("
        strSQLString3 = strSQLString3 + "  [str_Number] [decimal](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "  [Article] [varchar] (250) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "  [Color_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "  [s1_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "  [S1] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "  [S2_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "  [S2] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S3_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S3] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S4_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S4] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S5_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S5] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S6_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S6] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S7_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S7] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S8_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S8] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S9_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S9] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S10_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S10] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S11_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S11] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S12_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S12] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S13_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S13] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S14_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S14] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S15_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S15] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [S16_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
        strSQLString3 = strSQLString3 + "   [S16] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [QtyTotal] [numeric](18, 0) NULL ,"
        strSQLString3 = strSQLString3 + "   [Rate] [numeric](18, 2) NULL ,"
        strSQLString3 = strSQLString3 + "   [Price] [numeric](18, 2) NULL,"
        strSQLString3 = strSQLString3 + "   [Discount] [numeric](18, 2) NULL"
        strSQLString3 = strSQLString3 + "  ) ON [PRIMARY]"
        objDAL.ExecuteQuery(strSQLString3, "", Nothing)

        ' Lists each size used by the record's items in sort_order; its row count sets how many
        ' size columns the pivot below creates and the order in which they fill the S1 to S16
        ' slots.
        strSQLString3 = " SELECT DISTINCT tblDefSizes.field_Code, tblDefSizes.field_Name, sort_order " & _
         " FROM         tblDefSizes INNER JOIN"
        strSQLString3 = strSQLString3 + "                   tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID " & _
         " INNER JOIN  tblStrItems ON tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID INNER JOIN " & _
         " tblStrs ON tblStrItems.str_id = tblStrs.str_id "

        strSQLString3 = strSQLString3 & "   Where (tblStrs.str_id = " & Val(grdAllRecords.GetValue(0).ToString) & ")"
        strSQLString3 = strSQLString3 & " ORDER BY tblDefSizes.sort_order"

        Dim DTAllSizes As DataTable = New DALReports().GetDataTable(strSQLString3)
        ' rptSizeCount is set before the limit check, so it holds the count even when the method
        ' stops there.
        rptSizeCount = DTAllSizes.Rows.Count

        If DTAllSizes.Rows.Count > 0 Then
            ' Sixteen is the number of size slots in tblTempSTRInvoice; a record with 17 sizes
            ' shows the message and stops with the temp table still empty.
            If DTAllSizes.Rows.Count > 16 Then
                ShowInformationMessage(GetMessageString("gMsgInvalidSizesCntShdBeLess"))
                Return
            End If
        End If

        ' DISTINCT is taken over code, name and sort order, so one code listed with two names
        ' would give two rows; adding this constraint then throws, which stops the method before
        ' that code would be needed as two column names below.
        Dim uniqueFieldCodeConstraint = New UniqueConstraint("field_Code", DTAllSizes.Columns("field_Code"), _
                                                             True)

        DTAllSizes.Constraints.Add(uniqueFieldCodeConstraint)


        Dim DTAllProducts As DataTable
        ' One row per item line, ordered by product number, combination name and size name, so all
        ' lines of one product and combination are adjacent, which the pivot below depends on.
        strSQLString = "SELECT  TOP 100 PERCENT  tblDefProducts.Product_number , tblStrs.str_number,tblStrItems.Product_Item_ID, "

        If optBoth.Checked = True Then
            ' The CASE returns the requested str_quantity while dispatch_status is 'Awaited' and
            ' the dispatched quantity otherwise, under the single name dispatch_quantity.
            strSQLString = strSQLString + "  ' [ ' + tblDefProducts.Product_number  + ' ]' +  '     ' + tblDefProducts.item_name  AS Code, tblDefCombinitions.field_name AS CombName, tblDefSizes.field_code AS SizeCode, case when (tblStrs.dispatch_status = 'Awaited') then tblStrItems.str_quantity else tblStrItems.dispatch_quantity end dispatch_quantity"

        ElseIf optProductName.Checked = True Then
            strSQLString = strSQLString + "   tblDefProducts.item_name  AS Code, tblDefCombinitions.field_name AS CombName, tblDefSizes.field_code AS SizeCode, " _
                        + " case when (tblStrs.dispatch_status= 'Awaited') then tblStrItems.str_quantity else tblStrItems.dispatch_quantity end dispatch_quantity"

        ElseIf optProductCode.Checked = True Then
            strSQLString = strSQLString + "   tblDefProducts.Product_number    AS Code, tblDefCombinitions.field_name AS CombName, tblDefSizes.field_code AS SizeCode, " _
                        + " case when (tblStrs.dispatch_Status  = 'Awaited') then tblStrItems.str_quantity else tblStrItems.dispatch_quantity end dispatch_quantity"
        End If

        strSQLString = strSQLString & " , " & IIf(optCostShow.Checked = True, "ISNULL(tblStrItems.cost_price, 0) AS product_price", "tblStrItems.product_price") & _
                        ""

        ' The LEFT OUTER JOIN from tblStrs keeps the record even when it has no items, giving one
        ' row whose item columns are null; the discount loop skips such a row by its null
        ' Product_Item_ID.
        strSQLString = strSQLString + " FROM         tblStrs LEFT OUTER JOIN " _
                    + "    tblProductItem INNER JOIN" _
                    + "                tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN" _
                    + "                tblStrItems ON tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID INNER JOIN" _
                    + "                tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN" _
                        + "            tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " _
                        + "           ON tblStrs.str_id = tblStrItems.str_id"
        strSQLString = strSQLString & " Where (tblStrs.str_id = " & Val(grdAllRecords.GetValue(0).ToString) & ") "
        strSQLString = strSQLString & "  ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_name, tblDefSizes.field_name"
        DTAllProducts = New DALReports().GetDataTable(strSQLString)

        ' Discount is added to every row so the insert below can always read it; it stays null
        ' unless IsDiscountedPrice is set.
        Dim objNewColumn As DataColumn = Nothing
        objNewColumn = New DataColumn
        objNewColumn.ColumnName = "Discount"
        objNewColumn.DataType = GetType(Double)
        DTAllProducts.Columns.Add(objNewColumn)

        If IsDiscountedPrice Then
            Dim objRow As DataRow
            For Each objRow In DTAllProducts.Rows
                If IsDBNull(objRow("Product_Item_ID")) Then Continue For
                ' The discount is the row's price minus the value GetSKUDiscountValue returns for
                ' the user's shop, this item and the current date with hour and minute, rounded to
                ' gintAmountRound places; a price of 100 and a returned value of 90 store 10.
                objRow("Discount") = Math.Round(objRow("product_price") - _
                DAL.SaleAndReturnDAL.GetSKUDiscountValue(gObjUserInfo.ShopInfo.ShopID, CInt(objRow("Product_Item_ID")), CDate(Format(Date.Now.Date, "dd/MMM/yyyy") & " " & Format(Date.Now, "hh:m tt")), CDbl(objRow("product_price")), 0, 0, False), Utility.Utility.gintAmountRound)
            Next
        End If


        Dim j, intColCount, intCol As Integer
        Dim objColumn As DataColumn
        Dim QtyTotal As DataColumn
        Dim RateTotal As DataColumn
        Dim GrossAmount As DataColumn

        ' Product_Item_ID is removed only after the discount loop has used it, so intColCount
        ' below counts the eight remaining base columns and the size columns start at index 8.
        DTAllProducts.Columns.Remove("Product_Item_ID")

        strSQLString = "DELETE FROM tblTempSTRInvoice"
        objDAL.ExecuteQuery(strSQLString, "", Nothing)


        ' One Double column per size is appended, named by its field code, so with sizes S, M and
        ' L columns 8, 9 and 10 are S, M and L; j ends equal to the number of sizes, and stays 0
        ' when there are none.
        intColCount = DTAllProducts.Columns.Count
        For i = 0 To DTAllSizes.Rows.Count - 1
            objColumn = New DataColumn(DTAllSizes.Rows(i).Item("Field_Code"), GetType(Double))
            DTAllProducts.Columns.Add(objColumn)

            j = i + 1
        Next

        ' QtyTotal, Rate and Total come after the size columns, so the size columns occupy exactly
        ' indexes intColCount to intColCount + j - 1.
        QtyTotal = New DataColumn("QtyTotal", GetType(Double))
        RateTotal = New DataColumn("Rate", GetType(Double))
        GrossAmount = New DataColumn("Total", GetType(Double))

        DTAllProducts.Columns.Add(QtyTotal)
        DTAllProducts.Columns.Add(RateTotal)
        DTAllProducts.Columns.Add(GrossAmount)

        Dim RowLastPosition As String = ""
        Dim strProductCode As String = ""
        Dim strCombName As String = ""
        Dim ColVal As String = ""
        Dim dblQtyTotal As Double
        ' The first line of each run with the same Product_Number and CombName is the anchor, and
        ' every line of the run adds its quantity into the anchor's column named after its
        ' SizeCode. Lines Shirt/Red/S 2 and Shirt/Red/M 3 leave the first line with S 2, M 3,
        ' QtyTotal 5 and, at a price of 100, Total 500, while the second line's size cells stay
        ' empty.
        For i = 0 To DTAllProducts.Rows.Count - 1
            If strProductCode = DTAllProducts.Rows(i).Item("Product_Number").ToString And strCombName = DTAllProducts.Rows(i).Item("CombName").ToString Then
            Else
                RowLastPosition = i
                strProductCode = DTAllProducts.Rows(i).Item("Product_Number").ToString
                strCombName = DTAllProducts.Rows(i).Item("CombName").ToString
                dblQtyTotal = 0
            End If

            For intCol = 0 To DTAllProducts.Columns.Count - 1
                If DTAllProducts.Rows(i).Item("SizeCode").ToString = DTAllProducts.Columns(intCol).ColumnName.ToString Then
                    ' A blank quantity is stored and counted as 0. Two lines of the same item
                    ' add up in its size column.
                    DTAllProducts.Rows(RowLastPosition).Item(intCol) = Val(DTAllProducts.Rows(RowLastPosition).Item(intCol).ToString) + IIf(DTAllProducts.Rows(i).Item("dispatch_quantity").ToString = "", 0, DTAllProducts.Rows(i).Item("dispatch_quantity").ToString)
                    dblQtyTotal = dblQtyTotal + IIf(DTAllProducts.Rows(i).Item("dispatch_quantity").ToString = "", 0, DTAllProducts.Rows(i).Item("dispatch_quantity").ToString)
                End If
            Next
            ' The totals are rewritten on the anchor after every line of the run, so they cover
            ' the whole run once its last line is processed; Rate is copied from the anchor's
            ' price, and a null Rate counts as 0 in Total.
            DTAllProducts.Rows(Val(RowLastPosition)).Item("QtyTotal") = dblQtyTotal
            DTAllProducts.Rows(Val(RowLastPosition)).Item("Rate") = DTAllProducts.Rows(Val(RowLastPosition)).Item("Product_Price")
            DTAllProducts.Rows(Val(RowLastPosition)).Item("Total") = dblQtyTotal * IIf(IsDBNull((DTAllProducts.Rows(Val(RowLastPosition)).Item("Rate"))), 0, (DTAllProducts.Rows(Val(RowLastPosition)).Item("Rate")))
        Next i

        Dim strSizeValue(18) As String
        Dim intSizeCount(18) As Integer
        ' intColCount now points at the last base column, so the loop below reads columns
        ' intColCount + 1 to intColCount + j, which are the size columns.
        intColCount = intColCount - 1
        For i = 0 To DTAllProducts.Rows.Count - 1
            ' Only anchor rows are inserted: a row with the same Product_Number and CombName as
            ' the one before it has already been added into its anchor.
            If i > 0 AndAlso DTAllProducts.Rows(i).Item("Product_Number").ToString = DTAllProducts.Rows(i - 1).Item("Product_Number").ToString AndAlso DTAllProducts.Rows(i).Item("CombName").ToString = DTAllProducts.Rows(i - 1).Item("CombName").ToString Then Continue For
            Dim k As Integer = 0
            ' Column captions default to the column names, so strSizeValue receives the size codes
            ' in sort order and intSizeCount the anchor's quantities, an empty cell reading as 0.
            For Col = intColCount + 1 To intColCount + j
                strSizeValue(k) = DTAllProducts.Columns(Col).Caption
                intSizeCount(k) = Val(DTAllProducts.Rows(i).Item(Col).ToString)
                k = k + 1
            Next
            ' Slots after the last size are blanked so that unused S columns receive an empty name
            ' and a quantity of 0.
            For Col = k + 1 To 15
                strSizeValue(Col) = ""
                intSizeCount(Col) = 0
            Next

            ' The inserted QtyTotal is summed again from the whole-number slot quantities in
            ' intSizeCount rather than read from the QtyTotal column.
            dblQtyTotal = Convert.ToDouble(intSizeCount(0)) + Convert.ToDouble(intSizeCount(1)) + Convert.ToDouble(intSizeCount(2)) + Convert.ToDouble(intSizeCount(3)) + Convert.ToDouble(intSizeCount(4)) + Convert.ToDouble(intSizeCount(5)) + Convert.ToDouble(intSizeCount(6)) + Convert.ToDouble(intSizeCount(7)) + Convert.ToDouble(intSizeCount(8)) + Convert.ToDouble(intSizeCount(9)) + Convert.ToDouble(intSizeCount(10)) + Convert.ToDouble(intSizeCount(11)) + Convert.ToDouble(intSizeCount(12)) + Convert.ToDouble(intSizeCount(13)) + Convert.ToDouble(intSizeCount(14)) + Convert.ToDouble(intSizeCount(15)) + Convert.ToDouble(intSizeCount(16))

            strSQLString = " INSERT INTO tblTempSTRInvoice"
            strSQLString = strSQLString + "         (str_Number, Article, Color_Name, s1_Name, S1, S2_Name, S2, S3_Name, S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name,"
            strSQLString = strSQLString + "         S8, S9_Name, S9, S10_Name, S10, S11_Name, S11,  S12_Name, S12, S13_Name, S13, S14_Name, S14, S15_Name, S15, S16_Name, S16, QtyTotal, Price,Discount)"
            ' Each single quote in a text value is doubled so that a name containing an apostrophe
            ' stays inside its SQL string literal.
            strSQLString = strSQLString & " VALUES     ('" & DTAllProducts.Rows(i).Item("Str_Number").ToString & "','" & Replace(DTAllProducts.Rows(i).Item("code").ToString, "'", "''") & "' "
            strSQLString = strSQLString & " ,'" & Replace(DTAllProducts.Rows(i).Item("CombName").ToString, "'", "''") & "','" & Replace(strSizeValue(0), "'", "''") & "'," & intSizeCount(0) & ",'" & Replace(strSizeValue(1), "'", "''") & "'," & intSizeCount(1) & ",'" & Replace(strSizeValue(2), "'", "''") & "'"
            strSQLString = strSQLString & " ," & intSizeCount(2) & ",'" & Replace(strSizeValue(3), "'", "''") & "'," & intSizeCount(3) & ","
            strSQLString = strSQLString & " '" & Replace(strSizeValue(4), "'", "''") & "'," & intSizeCount(4) & ",'" & Replace(strSizeValue(5), "'", "''") & "'," & intSizeCount(5) & ",'" & Replace(strSizeValue(6), "'", "''") & "'," & intSizeCount(6) & ",'" & Replace(strSizeValue(7), "'", "''") & "'," & intSizeCount(7) & ",'" & Replace(strSizeValue(8), "'", "''") & "'," & intSizeCount(8) & ","
            strSQLString = strSQLString & " '" & Replace(strSizeValue(9), "'", "''") & "'," & intSizeCount(9) & ",'" & Replace(strSizeValue(10), "'", "''") & "'," & intSizeCount(10) & ",'" & Replace(strSizeValue(11), "'", "''") & "'," & intSizeCount(11) & ",'" & Replace(strSizeValue(12), "'", "''") & "'," & intSizeCount(12) & ",'" & Replace(strSizeValue(13), "'", "''") & "'," & intSizeCount(13) & ","
            strSQLString = strSQLString & " '" & Replace(strSizeValue(14), "'", "''") & "'," & intSizeCount(14) & ",'" & Replace(strSizeValue(15), "'", "''") & "'," & intSizeCount(15) & ","
            ' Price is the anchor's chosen price and Discount reads as 0 when it was never set;
            ' each pass inserts one row for one product and combination.
            strSQLString = strSQLString & " " & dblQtyTotal & " , " & Val(DTAllProducts.Rows(i).Item("product_price").ToString) & ", " & Val(DTAllProducts.Rows(i).Item("Discount").ToString) & " )"
            objDAL.ExecuteQuery(strSQLString, "", Nothing)
        Next i

    End Sub

#End Region

#End Region

End Class
