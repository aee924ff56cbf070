' Builds and opens the SKU print report for the STR in the first position of grdAllRecords. The
' click handler first reads the STR header and item rows into ObjReportDataTable and gathers their
' carton numbers. It then recreates the view vwStrNew and the scratch table tblTempSTRInvoice.
' Next it pivots the STR's item rows into one row per product and colour, with up to 16 size
' quantity columns, and inserts those rows into the scratch table. Only after that does it set
' strbtnControl, call FunAddReportPramaters and show rptViewer, so the database objects are ready
' before the report opens. A second handler only hides the date group box.
Imports Microsoft.SqlServer.Management.Smo
Imports System.Data.DataTable
Imports System.Math
Imports DAL
Imports Utility
Imports System.Data.DataColumn

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

    ''' <summary>
    ''' Works on the value at index 0 of the grid's current record, used as tblStrs.str_id in all
    ''' three queries. The SKU branch replaces the view and scratch table on every click, so two
    ''' prints in a row overwrite each other's data.
    ''' </summary>
    Private Sub btnSTRPrintSKU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSTRPrintSKU.Click
        ' With no rows in the grid there is no STR id to read, so the handler warns the user and
        ' stops before any query runs.
        If grdAllRecords.RowCount <= 0 Then
            ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgNoSTRSelectedForPrinting"))
            Exit Sub
        End If
        Dim strSQL As String
        Dim strSQL2 As String
        Dim strTempSelect As String
        Dim strCartons As String

        ' strbtnControl is cleared and rptSizeCount defaults to 8 here. The SKU branch later sets
        ' rptSizeCount to the real number of sizes, and strbtnControl is set only at the end, so
        ' an early exit leaves it empty.
        strbtnControl = ""
        rptSizeCount = 8

        Dim dt As DataTable
        ' The sender's Name chooses the SKU branch below and is later copied into strbtnControl
        ' for the report parameters.
        Dim btnSTRPrintViewer As Button = CType(sender, Button)
        strSQL = ""
        strSQL2 = ""
        strTempSelect = ""
        strCartons = ""
        ' TOP 100 PERCENT matters because this same text becomes the body of a view, and SQL
        ' Server accepts ORDER BY in a view only together with TOP.
        strSQL = " SELECT DISTINCT TOP 100 PERCENT tblStrs.str_master_id, tblStrs.str_number, tblStrs.str_status, TblSecurityUser3.User_name AS IssuedBy," & _
        " TblSecurityUser1.User_name AS DispatchedBy, TblSecurityUser2.User_name AS ReceivedBy, tblStrs.issue_date, tblStrs.str_mode, " & _
        " tblStrs.dispatch_date, tblDefShops.shop_name AS DispatchShop, tblStrs.dispatch_status," & _
        " tblStrs.receive_date,  tblDefShops1.shop_name AS ReceiveShop, "

        ' Convert.ToBoolean needs the configuration value to read as True or False, and any other
        ' text throws. When the value is true, the product label leaves out size and combination
        ' codes, because those appear in their own SizeCode and CombCode columns.
        If Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("product_code_only").ToString) Then
            If optBoth.Checked Then
                ' Both number and name: a product number P1 with name Shirt gives the label " [ P1
                ' ]     Shirt".
                strSQL = strSQL & " tblStrs.receive_status, tblStrs.delivery_media," & _
        " tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, ' [ ' + tblDefProducts.Product_number  + ' ]' +" & _
        "  '     ' + tblDefProducts.item_name  AS Product_number, tblDefCombinitions.field_name AS CombName, tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
        " tblStrItems.dispatch_quantity,"
            ElseIf optProductName.Checked Then
                ' Name only goes into the Product_number alias, and the product number is returned
                ' separately as Code.
                strSQL = strSQL & " tblStrs.receive_status, tblStrs.delivery_media," & _
          " tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, " & _
          " tblDefProducts.item_name  AS Product_number, tblDefCombinitions.field_name AS CombName, tblDefProducts.Product_number as Code, tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
          " tblStrItems.dispatch_quantity, "
            ElseIf optProductCode.Checked Then
                ' Code only: product number P1 gives the label " [ P1 ]".
                strSQL = strSQL & " tblStrs.receive_status, tblStrs.delivery_media," & _
         " tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, ' [ ' + tblDefProducts.Product_number + ' ]' " & _
         " AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
         " tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
         " tblStrItems.dispatch_quantity, "
            End If
        Else
            If optBoth.Checked Then
                ' The label joins product, size and combination codes, so P1 with size M and
                ' combination RD gives " [ P1-M-RD ]    Shirt".
                strSQL = strSQL & " tblStrs.receive_status, tblStrs.delivery_media," & _
        " tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, ' [ ' + tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code  + ' ]' + '    ' + tblDefProducts.item_name  AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
        " tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
        " tblStrItems.dispatch_quantity, "
            ElseIf optProductName.Checked Then
                ' The name form appends the size code and the combination name to the item name,
                ' each separated by runs of spaces.
                strSQL = strSQL & " tblStrs.receive_status, tblStrs.delivery_media," & _
          " tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, tblDefProducts.item_name +  '    ' + tblDefSizes.field_code + '      ' + tblDefCombinitions.field_name  AS Product_number, tblDefCombinitions.field_name AS CombName, tblDefProducts.Product_number as Code, tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
          " tblStrItems.dispatch_quantity, "
            ElseIf optProductCode.Checked Then
                strSQL = strSQL & " tblStrs.receive_status, tblStrs.delivery_media," & _
         " tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, ' [ ' + tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code  + ' ]'  AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
         " tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
         " tblStrItems.dispatch_quantity, "
            End If
        End If


        ' With optCostShow checked, the price column holds the cost price, with NULL cost shown as
        ' 0, but keeps the alias product_price so the rest of the code reads one name. The outer
        ' joins still return header data when a join side is missing, and the WHERE clause limits
        ' the result to the selected STR. Rows are sorted by product sort order, label,
        ' combination sort order and then size.
        strSQL = strSQL & " tblStrItems.receive_quantity, " & _
        IIf(optCostShow.Checked = True, "ISNULL(tblStrItems.cost_price, 0) AS product_price", "tblStrItems.product_price") & _
        ", tblDefSizes.sort_order, tblDefCombinitions.sort_order " & _
        "AS Expr1, tblDefProducts.sort_order AS Expr2, tblDefSizes.field_name AS Expr3,tblProductItem.CustomerSKUCode As SKUCode " & _
        " FROM tblDefShops RIGHT OUTER JOIN tblDefCombinitions INNER JOIN tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER" & _
        " JOIN tblStrItems ON tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id" & _
        " ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_id RIGHT OUTER" & _
        " JOIN TblSecurityUser AS TblSecurityUser3 RIGHT OUTER JOIN tblStrs ON TblSecurityUser3.User_id = tblStrs.issue_user_id ON" & _
        " tblStrItems.str_id = tblStrs.str_id ON tblDefShops.shop_id = tblStrs.dispatch_shop_id LEFT OUTER JOIN" & _
        " tblDefShops AS tblDefShops1 ON tblStrs.receive_shop_id = tblDefShops1.shop_id LEFT OUTER JOIN" & _
        " TblSecurityUser AS TblSecurityUser2 ON tblStrs.receive_user_id = TblSecurityUser2.User_id LEFT OUTER JOIN" & _
        " TblSecurityUser AS TblSecurityUser1 ON tblStrs.dispatch_user_id = TblSecurityUser1.User_id " & _
        " Where (tblStrs.str_id = " & grdAllRecords.GetValue(0).ToString & ") " & _
        " ORDER BY tblDefProducts.sort_order, Product_number," & _
        " tblDefCombinitions.sort_order, tblDefSizes.sort_order, tblDefSizes.field_name "


        ' ObjReportDataTable is filled before the branch, so the carton scan below and anything
        ' reading it later see the same rows.
        ObjReportDataTable = (New DAL.STRProcessDAL).GetAll(strSQL)

        'REPORT SKU

        If btnSTRPrintViewer.Name = "btnSTRPrintSKU" Then
            If (ObjReportDataTable.Rows.Count > 0) Then
                For iCarton As Integer = 0 To ObjReportDataTable.Rows.Count - 1
                    ' A carton number is added only when it is not blank and InStr, using a
                    ' case-insensitive text compare, does not find it anywhere in the list
                    ' gathered so far.
                    If (Not (IsDBNull(ObjReportDataTable.Rows(iCarton)("carton_no").ToString()) Or Trim(ObjReportDataTable.Rows(iCarton)("carton_no").ToString()) = "")) AndAlso (InStr(1, strCartons, ObjReportDataTable.Rows(iCarton)("carton_no"), CompareMethod.Text) = 0) Then
                        If (strCartons = "") Then
                            ' The first carton starts the list without a leading separator.
                            strCartons = ObjReportDataTable.Rows(iCarton)("carton_no")
                        Else
                            ' Later cartons follow a comma and one space, for example "C1, C2,
                            ' C3".
                            strCartons = strCartons & "," & Space(1) & ObjReportDataTable.Rows(iCarton)("carton_no")
                        End If
                    End If
                Next
            End If

            ' The list is capped at 255 characters. A 300-character list is cut to 252 characters
            ' and then gets "...", giving exactly 255.
            If Len(strCartons) > 255 Then
                strCartons = Strings.Left(strCartons, 252)
                strCartons = strCartons & "..."
            End If

            ' The old view is dropped first, because CREATE VIEW fails when the name exists. The
            ' drop and the create go in separate calls because CREATE VIEW must be the first
            ' statement in its batch.
            strTempSelect = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[vwStrNew]') and OBJECTPROPERTY(id, N'IsView') = 1) " & _
            " drop view [dbo].[vwStrNew]"
            Dim Tempdal As DAL.DALReports
            Tempdal = New DAL.DALReports
            Tempdal.ExecuteQuery(strTempSelect, "", Nothing)


            Dim strViewString As String
            ' The view holds exactly the header-and-items query built above, including the user's
            ' label and price choices.
            strViewString = "CREATE VIEW vwStrNew AS " & strSQL
            Tempdal.ExecuteQuery(strViewString, "", Nothing)

            ' The scratch table is dropped and recreated rather than only emptied, so its columns
            ' always match the definition below.
            strTempSelect = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tblTempSTRInvoice]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                        " drop table [dbo].[tblTempSTRInvoice]"
            Tempdal.ExecuteQuery(strTempSelect, "", Nothing)

            ' The table has 16 pairs of size name and quantity columns, which is why more than 16
            ' sizes are refused below. QtyTotal holds the row's summed quantity and Price holds
            ' the unit price.
            strTempSelect = "  CREATE TABLE [dbo].[tblTempSTRInvoice] ("
            strTempSelect = strTempSelect & "  [str_Number] [decimal](18, 0) NULL ,"
            strTempSelect = strTempSelect & "  [Article] [varchar] (250) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "  [Color_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "  [s1_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "  [S1] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "  [S2_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "  [S2] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S3_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S3] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S4_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S4] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S5_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S5] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S6_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S6] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S7_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S7] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S8_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S8] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S9_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S9] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S10_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S10] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S11_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S11] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S12_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S12] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S13_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S13] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S14_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S14] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S15_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S15] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [S16_Name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
            strTempSelect = strTempSelect & "   [S16] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [QtyTotal] [numeric](18, 0) NULL ,"
            strTempSelect = strTempSelect & "   [Rate] [numeric](18, 2) NULL ,"
            strTempSelect = strTempSelect & "   [Price] [numeric](18, 2) NULL"
            strTempSelect = strTempSelect & "  ) ON [PRIMARY]"

            'creating temp table
            Tempdal.ExecuteQuery(strTempSelect, "", Nothing)

            'Finding Max size code for this particular str
            strTempSelect = " SELECT DISTINCT tblDefSizes.field_Code, tblDefSizes.field_Name, sort_order " & _
            " FROM         tblDefSizes INNER JOIN"
            ' The query returns each distinct size used by this STR's items, ordered by
            ' sort_order. That order decides which size fills S1, S2 and so on.
            strTempSelect = strTempSelect & "                   tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID " & _
            " INNER JOIN  tblStrItems ON tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID INNER JOIN " & _
            " tblStrs ON tblStrItems.str_id = tblStrs.str_id "
            strTempSelect = strTempSelect & "   Where (tblStrs.str_id = " & grdAllRecords.GetValue(0).ToString & ")"
            strTempSelect = strTempSelect & " ORDER BY tblDefSizes.sort_order"

            Dim Tempdal1 As DAL.DALReports
            Tempdal1 = New DAL.DALReports
            dt = Tempdal1.GetDataTable(strTempSelect)
            ' rptSizeCount now holds the actual number of sizes, replacing the default of 8.
            rptSizeCount = dt.Rows.Count
            If dt.Rows.Count > 0 Then
                ' With more than 16 sizes the handler exits after the view and empty table already
                ' exist, but before any rows are inserted or the viewer opens.
                If dt.Rows.Count > 16 Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgInvalidSizesCntShdBeLess"))
                    Exit Sub
                End If
            End If
            ' The unique constraint makes Add throw if the DISTINCT query returns one field_Code
            ' twice, for example with two different sort orders. Duplicate codes would also clash
            ' as column names below.
            Dim My_unique_constraint As _
                New UniqueConstraint("field_Code", dt _
                .Columns("field_Code"), True)
            dt.Constraints.Add(My_unique_constraint)

            Dim strTotal, tproductCode, tproductColor As String
            Dim TotalQuantity As Double
            Dim QuantityColumn, PriceColumn, TotalColumn As DataColumn
            Dim TotalDataTable As DataTable
            Dim strSizeList() As String
            Dim iSizeValues() As Integer
            Dim QtyTotalColumn As Integer
            Dim iCountTable, iCount, j As Integer

            ' The second query returns one row per STR item: product number, STR number, a label
            ' chosen by the option buttons, colour name, size code, quantity and price. These are
            ' the columns the pivot works with.
            strSQL2 = "SELECT  TOP 100 PERCENT  tblDefProducts.Product_number , tblStrs.str_number, "
            If optBoth.Checked Then
                ' While dispatch_status is 'Awaited', the requested str_quantity stands in for
                ' dispatch_quantity, so undispatched STRs still print their quantities.
                strSQL2 = strSQL2 & "  ' [ ' + tblDefProducts.Product_number  + ' ]' +  '     ' + tblDefProducts.item_name  AS Code, tblDefCombinitions.field_name AS CombName, tblDefSizes.field_code AS SizeCode, case when (tblStrs.dispatch_status = 'Awaited') then tblStrItems.str_quantity else tblStrItems.dispatch_quantity end dispatch_quantity"
            ElseIf optProductName.Checked Then
                strSQL2 = strSQL2 & "   tblDefProducts.item_name  AS Code, tblDefCombinitions.field_name AS CombName, tblDefSizes.field_code AS SizeCode,  case when (tblStrs.dispatch_status= 'Awaited') then tblStrItems.str_quantity else tblStrItems.dispatch_quantity end dispatch_quantity"
            ElseIf optProductCode.Checked Then
                strSQL2 = strSQL2 & "   tblDefProducts.Product_number    AS Code, tblDefCombinitions.field_name AS CombName, tblDefSizes.field_code AS SizeCode,  case when (tblStrs.dispatch_Status  = 'Awaited') then tblStrItems.str_quantity else tblStrItems.dispatch_quantity end dispatch_quantity"
            End If

            ' Price follows the same cost or sale choice as the first query.
            strSQL2 = strSQL2 & " , " & IIf(optCostShow.Checked = True, "ISNULL(tblStrItems.cost_price, 0) AS product_price", "tblStrItems.product_price") & ""

            ' tblStrs is left outer joined to the whole item chain, which the nested ON clause
            ' below closes.
            strSQL2 = strSQL2 & " FROM         tblStrs LEFT OUTER JOIN     tblProductItem INNER JOIN"
            strSQL2 = strSQL2 & "                tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN"
            strSQL2 = strSQL2 & "                tblStrItems ON tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID INNER JOIN"
            strSQL2 = strSQL2 & "                tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN"
            strSQL2 = strSQL2 & "            tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id "

            strSQL2 = strSQL2 & "           ON tblStrs.str_id = tblStrItems.str_id"
            strSQL2 = strSQL2 & " Where (tblStrs.str_id = " & grdAllRecords.GetValue(0).ToString & ") "
            ' This ordering keeps every row of one product and colour next to each other, which
            ' the grouping loop depends on.
            strSQL2 = strSQL2 & "  ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_name, tblDefSizes.field_name"

            Dim Tempdal2 As DAL.DALReports
            Tempdal2 = New DAL.DALReports
            ' Creating a data table with all info from tblStrItems table.
            TotalDataTable = Tempdal2.GetDataTable(strSQL2)
            strTempSelect = "DELETE FROM tblTempSTRInvoice"
            'Clear past reord if any
            Tempdal.ExecuteQuery(strTempSelect, "", Nothing)

            'Here we are trying to find out number of details columns in the table, 
            'i,e receive_quantity, dispatch_quantity etc
            QtyTotalColumn = TotalDataTable.Columns.Count

            'Now we will be adding dynamically quantity, price columns in this table/datatable
            'these columns will be same for any of the size.
            For i As Integer = 0 To dt.Rows.Count - 1

                ' One Double column per size is added, named by its field code and placed after
                ' the query columns in size sort order. The pivot finds a row's column by matching
                ' SizeCode to this name. A code equal to an existing column name would make Add
                ' throw.
                TotalColumn = New DataColumn(dt.Rows(i).Item("Field_Code"), GetType(System.Double))
                TotalDataTable.Columns.Add(TotalColumn)

                ' After the loop iCountTable equals the number of sizes. If there are no sizes, it
                ' stays 0 and no size columns are copied later.
                iCountTable = i + 1

            Next i

            'Now we will be adding total quantity, total rate,
            'rate and total price column in this table/datatable 

            QuantityColumn = New DataColumn("QtyTotal", GetType(System.Double))
            ' Rate copies the group's price and Total holds quantity times rate. Both are filled
            ' on the first row of each group.
            PriceColumn = New DataColumn("Rate", GetType(System.Double))
            TotalColumn = New DataColumn("Total", GetType(System.Double))

            ' The three summary columns come after the size columns, so the size columns stay in
            ' one contiguous range.
            TotalDataTable.Columns.Add(QuantityColumn)
            TotalDataTable.Columns.Add(PriceColumn)
            TotalDataTable.Columns.Add(TotalColumn)
            ' strTotal holds, as a string, the index of the first row of the current product and
            ' colour group. Quantities from later rows of the same group are written onto that
            ' row.
            strTotal = ""
            tproductCode = ""
            tproductColor = ""

            'Now we will add data into a datatable (TotalDataTAble)
            'to be used for reporting purpose

            For iCount = 0 To TotalDataTable.Rows.Count - 1

                'checking if the current article/table and then variables will be change.

                If tproductCode = TotalDataTable.Rows(iCount).Item("Product_Number").ToString And _
                    tproductColor = TotalDataTable.Rows(iCount).Item("CombName").ToString Then
                    'Nothing to do.

                Else
                    ' Group example: rows 0 and 1 are P1/Red and row 2 is P2/Blue. Rows 0 and 1
                    ' use index 0, row 2 starts a new group at index 2, and the running total
                    ' restarts at 0.
                    strTotal = iCount

                    tproductCode = TotalDataTable.Rows(iCount).Item("Product_Number").ToString
                    tproductColor = TotalDataTable.Rows(iCount).Item("CombName").ToString

                    'Seting total quantity to 0 as total quantity will change for each article
                    TotalQuantity = 0
                End If

                ' Every column is checked by name, but only the size column whose name equals this
                ' row's SizeCode receives a value.
                For j = 0 To TotalDataTable.Columns.Count - 1

                    With TotalDataTable

                        If TotalDataTable.Rows(iCount).Item("SizeCode").ToString = TotalDataTable.Columns(j).ColumnName.ToString Then

                            ' The quantity goes onto the group's first row, not the current row,
                            ' and an empty quantity becomes 0. Red size S with quantity 2, then
                            ' size M with quantity 3, leaves S=2 and M=3 on row 0.
                            .Rows(CInt(strTotal)).Item(j) = IIf(TotalDataTable.Rows(iCount).Item("dispatch_quantity").ToString = "", 0, TotalDataTable.Rows(iCount).Item("dispatch_quantity").ToString)
                            'Calculating Total quantity 
                            TotalQuantity = TotalQuantity + IIf(TotalDataTable.Rows(iCount).Item("dispatch_quantity").ToString = "", 0, TotalDataTable.Rows(iCount).Item("dispatch_quantity").ToString)

                        End If
                    End With
                Next

                'Setting Total quantity column in the header of data table 
                With TotalDataTable

                    ' The summary is rewritten after each row of the group, so the last row leaves
                    ' the full total. Continuing the example, QtyTotal 5 at rate 120 gives Total
                    ' 600, and a null rate gives 0.
                    .Rows(Val(strTotal))("QtyTotal") = TotalQuantity

                    .Rows(Val(strTotal))("Rate") = .Rows(Val(strTotal))("Product_Price")

                    .Rows(Val(strTotal))("Total") = TotalQuantity * IIf(IsDBNull(.Rows(Val(strTotal))("Rate")), 0, .Rows(Val(strTotal))("Rate"))

                End With

            Next


            ' ReDim 18 gives indexes 0 to 18, room for the 16 size slots the insert uses.
            ReDim strSizeList(18)
            ReDim iSizeValues(18)

            ' Subtracting one means the copy loop starts at the first size column. Seven query
            ' columns give 6 here, so with three sizes the loop reads columns 7 to 9 into slots 0
            ' to 2.
            QtyTotalColumn = QtyTotalColumn - 1

            'Following for loop has been called to insert data into 
            'tblTempSTRInvoice

            For iRow As Integer = 0 To TotalDataTable.Rows.Count - 1

                iCount = 0

                For i As Integer = QtyTotalColumn + 1 To QtyTotalColumn + iCountTable

                    ' A column's Caption defaults to its name, so this is the size field code.
                    strSizeList(iCount) = TotalDataTable.Columns.Item(i).Caption
                    ' Val turns an empty or DBNull cell into 0, so rows that received no quantity
                    ' insert zeros.
                    iSizeValues(iCount) = Val(TotalDataTable.Rows(iRow).Item(i).ToString)
                    iCount = iCount + 1

                Next

                ' The later slots are reset to a blank name and 0 quantity, so values from a
                ' previous row do not carry into this one.
                For iCount = iCount + 1 To 15

                    strSizeList(iCount) = ""
                    iSizeValues(iCount) = 0

                Next

                ' The row total is recomputed from the slot array, not read from the QtyTotal
                ' column, and this recomputed value is what the insert stores.
                TotalQuantity = Convert.ToDouble(iSizeValues(0)) + Convert.ToDouble(iSizeValues(1)) + Convert.ToDouble(iSizeValues(2)) + _
                Convert.ToDouble(iSizeValues(3)) + Convert.ToDouble(iSizeValues(4)) + Convert.ToDouble(iSizeValues(5)) + _
                Convert.ToDouble(iSizeValues(6)) + Convert.ToDouble(iSizeValues(7)) + _
                Convert.ToDouble(iSizeValues(8)) + Convert.ToDouble(iSizeValues(9)) + _
                Convert.ToDouble(iSizeValues(10)) + Convert.ToDouble(iSizeValues(11)) + Convert.ToDouble(iSizeValues(12)) + _
                Convert.ToDouble(iSizeValues(13)) + Convert.ToDouble(iSizeValues(14)) + Convert.ToDouble(iSizeValues(15)) + Convert.ToDouble(iSizeValues(16))

                ' Values are placed in the same order as the column list: STR number, article
                ' label, colour, then 16 pairs of size name and quantity, then QtyTotal and Price.
                strTempSelect = " INSERT INTO tblTempSTRInvoice"
                strTempSelect = strTempSelect & "         (str_Number, Article, Color_Name, s1_Name, S1, S2_Name, S2, S3_Name, S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name,"
                strTempSelect = strTempSelect & "         S8, S9_Name, S9, S10_Name, S10, S11_Name, S11,  S12_Name, S12, S13_Name, S13, S14_Name, S14, S15_Name, S15, S16_Name, S16, QtyTotal, Price)"

                ' Every text value doubles its single quotes, so a colour such as O'Neil is sent
                ' as O''Neil and the SQL literal stays intact.
                strTempSelect = strTempSelect & " VALUES     ('" & TotalDataTable.Rows(iRow).Item("Str_Number").ToString & "','"
                strTempSelect = strTempSelect & Replace(TotalDataTable.Rows(iRow).Item("code").ToString, "'", "''") & "' "
                strTempSelect = strTempSelect & " ,'" & Replace(TotalDataTable.Rows(iRow).Item("CombName").ToString, "'", "''") & "','" & Replace(strSizeList(0), "'", "''") & "'," & CStr(iSizeValues(0)) & _
                                ",'" & Replace(strSizeList(1), "'", "''") & "'," & CStr(iSizeValues(1)) & _
                                ",'" & Replace(strSizeList(2), "'", "''") & "'"
                strTempSelect = strTempSelect & " ," & CStr(iSizeValues(2)) & ",'" & Replace(strSizeList(3), "'", "''") & "'," & CStr(iSizeValues(3)) & ","

                strTempSelect = strTempSelect & " '" & Replace(strSizeList(4), "'", "''") & "'," & CStr(iSizeValues(4)) & _
                                ",'" & Replace(strSizeList(5), "'", "''") & "'," & CStr(iSizeValues(5)) & _
                                ",'" & Replace(strSizeList(6), "'", "''") & "'," & CStr(iSizeValues(6)) & _
                                ",'" & Replace(strSizeList(7), "'", "''") & "'," & CStr(iSizeValues(7)) & _
                                ",'" & Replace(strSizeList(8), "'", "''") & "'," & CStr(iSizeValues(8)) & ","


                strTempSelect = strTempSelect & " '" & Replace(strSizeList(9), "'", "''") & "'," & CStr(iSizeValues(9)) & _
                                ",'" & Replace(strSizeList(10), "'", "''") & "'," & CStr(iSizeValues(10)) & _
                                ",'" & Replace(strSizeList(11), "'", "''") & "'," & CStr(iSizeValues(11)) & _
                                ",'" & Replace(strSizeList(12), "'", "''") & "'," & CStr(iSizeValues(12)) & _
                                ",'" & Replace(strSizeList(13), "'", "''") & "'," & CStr(iSizeValues(13)) & ","

                strTempSelect = strTempSelect & " '" & Replace(strSizeList(14), "'", "''") & "'," & CStr(iSizeValues(14)) & _
                                ",'" & Replace(strSizeList(15), "'", "''") & "'," & CStr(iSizeValues(15)) & ","

                ' Val reads product_price with a dot as decimal separator whatever the culture,
                ' and a null price becomes 0.
                strTempSelect = strTempSelect & " " & TotalQuantity & " , " & Val(TotalDataTable.Rows(iRow).Item("product_price").ToString) & " )"

                'Inserting data into table tblTempSTRInvoice
                'By calling the following, recordset for the report would be ready, 
                'so that we can just fire query

                Tempdal.ExecuteQuery(strTempSelect, "", Nothing)
            Next
        End If
        ' strbtnControl is set only here, after the data is ready, just before
        ' FunAddReportPramaters runs.
        strbtnControl = btnSTRPrintViewer.Name
        FunAddReportPramaters()
        ' The viewer takes this form's title as its caption.
        Dim viewer As New rptViewer
        viewer.Text = Me.Text
        viewer.Show()
    End Sub

    ''' <summary>
    ''' Hides the date selection group box.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        grpDates.Visible = False
    End Sub

End Class
