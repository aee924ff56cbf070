' Builds a monthly sales trend report: for each product and colour it shows the quantity sold in
' each month, with stock quantities per size beside them. ShowResult drives the whole run. It
' validates the selections, runs the sales query and adds size, "Total Stock" and month columns.
' It then folds consecutive rows of the same product and colour into one row, totals the sales,
' and hands the table to MergeStock to add stock rows and size quantities before binding it to
' grdAllRecords. The finished table is kept in DtProductSale, which the checkbox handler rebinds
' and filters to hide month, size or zero columns and zero rows. ApplyGridSettings then formats
' the numeric columns and groups by any product attributes chosen in the attribute dialog, whose
' choice arrives through the shared gstrSelectedAttribute.
Imports System.Text
Imports DAL
Imports Janus.Windows.GridEX

''' <summary>
''' Implements Utility.IGeneral to fit the common form pattern, but Save, Update, Delete and
''' FillModel have empty bodies and ApplySecurity disables their buttons, so the form only reads
''' data.
''' </summary>
Public Class rptMonthlySaleTrendReport
    Implements Utility.IGeneral

#Region "Private Enum"
    Private Enum EnumGridSaleTrend
        ProductCode
        ProductName
        Color
        Qty
        SaleMonth
    End Enum
#End Region
#Region "Interface Implementation"
    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages
    End Sub
    ''' <summary>
    ''' Sets the shop list to use the shop search help with magnifier and reset-all buttons;
    ''' ConfigureControl runs after these properties are set so it sees them.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
        Try
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True

            lstShopInfo.ConfigureControl()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
    End Sub
    ''' <summary>
    ''' Formats the grid after ShowResult has retrieved its structure. Column 0 holds
    ''' Product_Item_ID, which stays in the table for attribute merging but is hidden. Columns 1 to
    ''' 3 are code, name and colour, and the columns from 4 on hold the numeric sizes, "Total
    ''' Stock", months and "Total Sales".
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(0).Visible = False
            Dim G_storProductAttribute() As String
            If Len(gstrSelectedAttribute) > 0 Then
                G_storProductAttribute = gstrSelectedAttribute.Split(",")
            End If
            Dim intcountG_storProductAttribute As Integer
            If G_storProductAttribute Is Nothing Then
                intcountG_storProductAttribute = 0
            Else
                G_storProductAttribute = gstrSelectedAttribute.Split(",")
                intcountG_storProductAttribute = G_storProductAttribute.Length
            End If
            Dim blnCheckTotalColumn As Boolean = False
            Dim loop1 As Integer
            For loop1 = 4 To grdAllRecords.RootTable.Columns.Count - 1
                ' The format keeps gintQtyRound decimals: 0 gives "###,###,##0", while 2 gives
                ' "###,###,##0.00", so 1234.5 shows as 1,234.50. The same string is used for the
                ' footer, and Sum makes the footer add up each column.
                grdAllRecords.RootTable.Columns(loop1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(loop1).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(loop1).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(loop1).AggregateFunction = AggregateFunction.Sum
            Next
            ' Reapplies the format to numeric columns up to and including "Total Sales"; once that
            ' key has been met, later columns are skipped. Nothing is applied when the grid has
            ' fewer columns than intGlbColCount, the index of "Total Sales" recorded by
            ' ShowResult.
            For i = 4 To grdAllRecords.RootTable.Columns.Count - 1
                If grdAllRecords.RootTable.Columns(i).Key = "Total Sales" Then
                    blnCheckTotalColumn = True
                End If
                If blnCheckTotalColumn Then
                    If grdAllRecords.RootTable.Columns(i).Key = "Total Sales" = False Then
                        Continue For
                    End If
                End If
                If grdAllRecords.RootTable.Columns.Count >= intGlbColCount Then
                    grdAllRecords.RootTable.Columns(i).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(i).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                End If
            Next
            ' For each name in the comma list of selected attributes, adds a grid group on the
            ' column of that name with no prefix text, and hides that column while it is grouped.
            If Len(gstrSelectedAttribute) > 0 Then
                grdAllRecords.RootTable.Groups.Clear()
                Dim G_storProductAttribute1() As String
                G_storProductAttribute1 = gstrSelectedAttribute.Split(",")
                For iL = 0 To G_storProductAttribute1.Length - 1
                    Dim objgridex As GridEXGroup
                    objgridex = New GridEXGroup(grdAllRecords.RootTable.Columns(G_storProductAttribute1(iL).ToString()))
                    objgridex.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(objgridex)
                    grdAllRecords.RootTable.Columns(G_storProductAttribute1(iL).ToString()).HideWhenGrouped = InheritableBoolean.True
                Next
            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If
            ' When the configuration asks for product codes only, column 2 (Product Name) is
            ' hidden.
            If GetSystemConfigurationValue("product_code_only") Then
                grdAllRecords.RootTable.Columns(2).Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' BOF and Current both disable all four navigation buttons and EOF enables them; this report
    ''' has no record paging, and ApplySecurity passes Current.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.BOF Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.EOF Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.Current Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
    End Sub
    ''' <summary>
    ''' The data-entry buttons are always disabled. Export and print stay enabled only when their
    ''' names appear in mobjControlList, which the Load handler fills before calling this method.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Current)
            grdAllRecords.Enabled = True
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Requires a product line item and at least one shop. If either is missing, it shows the
    ''' required-value message, focuses the empty list and returns False. ShowResult and MergeStock
    ''' both call it before querying.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save
    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update
    End Function
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete
    End Function

#End Region
#Region "Public Variables and Object"
    ''' <summary>
    ''' Names of the controls the current user may use on this form; ApplySecurity reads them.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    ''' <summary>
    ''' Comma-separated shop IDs set by the shop list's selection event and placed directly in the
    ''' sales query's IN clause.
    ''' </summary>
    Private strShopIDs As String = String.Empty
    ''' <summary>
    ''' Column count of the last stock query run by MergeStock.
    ''' </summary>
    Private intColCount As Integer
    ''' <summary>
    ''' Index of the last column ("Total Sales") in the sales table before MergeStock runs;
    ''' ApplyGridSettings compares the grid's column count against it.
    ''' </summary>
    Private intGlbColCount As Integer
    ''' <summary>
    ''' Report table built by ShowResult and read again by the hide-column and hide-row handler.
    ''' </summary>
    Private DtProductSale As DataTable
#End Region
#Region "Form and Controls Events"
    Private Sub ShowResult()
        Try
            Dim sb As New StringBuilder
            Dim obj As New DAL.DALReports
            Dim Compare As Boolean
            Dim ProductCode As String
            Dim strColor As String
            Dim productid As String = ""
            If IsValidate() = False Then Exit Sub
            DtProductSale = New DataTable
            Cursor = Cursors.WaitCursor
            ' When product grouping is ticked, the attribute dialog runs modally and leaves its
            ' choice in gstrSelectedAttribute. Otherwise the choice is cleared, so
            ' ApplyGridSettings adds no groups and no attribute columns are merged.
            If chkProductGroup.Checked Then
                Dim f As New frmAttributeSelection
                f.ShowInTaskbar = False
                ApplyStyleSheet(f, Name, "Form")
                f.ShowDialog()
                f.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If

            ShowProgressBar("", Me)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            'W-46  ON 19-8-2010
            sb.AppendLine("SELECT TOP 100 PERCENT dbo.tblProductItem.Product_Item_ID as Product_Item_ID,dbo.tblDefProducts.Product_number as [Product Code], dbo.tblDefProducts.Item_Name as [Product Name],")
            ' Each result row is one product item in one month. Qty is the summed line quantity
            ' rounded to gintQtyRound places. The month label is the first three letters of the
            ' month name, a dash and the year (for example "Mar-yyyy"), and it must equal the
            ' month column names built below.
            sb.AppendLine("dbo.tblDefCombinitions.field_code as Color,ROUND(SUM(dbo.tblSalesLineItems.qty), " & gintQtyRound & ") as Qty,")
            sb.AppendLine("LEFT(DATENAME([month], dbo.tblSales.sale_date), 3) + '-' + DATENAME([Year], dbo.tblSales.sale_date) AS [Sale Month]")
            sb.AppendLine(" FROM dbo.tblSalesLineItems")
            sb.AppendLine(" INNER Join dbo.tblSales ON dbo.tblSalesLineItems.sale_id = dbo.tblSales.sale_id AND")
            sb.AppendLine(" dbo.tblSalesLineItems.shop_id = dbo.tblSales.shop_id INNER Join")
            Application.DoEvents()
            sb.AppendLine(" dbo.tblProductItem ON dbo.tblSalesLineItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID INNER JOIN")
            sb.AppendLine(" dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN")
            sb.AppendLine(" dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id")
            sb.AppendLine(" INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id")
            ' Dates are compared as 'yyyy-MM-dd' text taken from style 120, so both ends are
            ' inclusive by whole day: a sale late in the afternoon of the to-date still counts.
            sb.AppendLine(" WHERE  (LEFT(CONVERT(varchar, dbo.tblSales.sale_date, 120), 10) >= '" & Me.dtpFromDate.Value.ToString("yyyy-MM-dd") & "') and (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & Me.dtpToDate.Value.ToString("yyyy-MM-dd") & "' )")
            sb.AppendLine(" AND tblsales.shop_id IN(" & strShopIDs & ")")
            ' ctrlProductSelection.WhereString supplies the product filter as a ready SQL
            ' condition.
            sb.AppendLine(String.Format(" AND {0} ", ctrlProductSelection.WhereString))
            Application.DoEvents()
            'TILL-09-OCT-2017
            sb.AppendLine(" GROUP BY dbo.tblDefCombinitions.field_code, dbo.tblDefProducts.Product_number,dbo.tblDefProducts.item_Name,dbo.tblProductItem.Product_Item_ID,")
            sb.AppendLine(" LEFT(DATENAME([month], dbo.tblSales.sale_date), 3) + '-' + DATENAME([Year], dbo.tblSales.sale_date)")
            ' The ORDER BY keeps all rows of one product code and colour together, which the
            ' folding loop below depends on. Grouping by Product_Item_ID as well keeps a separate
            ' row for each item of that product and colour.
            sb.AppendLine(" ORDER BY dbo.tblDefProducts.Product_Number, dbo.tblDefCombinitions.field_code,LEFT(DATENAME([month], dbo.tblSales.sale_date), 3) + '-' + DATENAME([Year], dbo.tblSales.sale_date)")

            'W-46
            If DtProductSale.Rows.Count > 0 Then DtProductSale.Rows.Clear()
            Application.DoEvents()
            '--Add Missing Months in horizontal(Columns) in Overall Detail
            Application.DoEvents()
            Dim col As DataColumn
            ' Columns at this point are Product_Item_ID, Product Code, Product Name, Color, Qty,
            ' Sale Month; the index-based loops below rely on this order.
            DtProductSale = obj.GetDataTable(sb.ToString())

            ' The cached size table is narrowed to the sizes of the selected line item, sorted by
            ' size code; column 1 of that table is used as the line item key.
            Dim dtSize As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.SizeTable.ToString()), DataTable)
            dtSize = GetFilterDataFromDataTable(dtSize, "[" & dtSize.Columns(1).ColumnName.ToString & "] in (" & ctrlProductSelection.lstLineItems.SelectedIDs & ")", "[Size Code]").ToTable

            ' Adds one Double column per size code after the query columns, skipping a code that
            ' is already a column name.
            For Each dtRow As DataRow In dtSize.Rows
                Application.DoEvents()
                col = New DataColumn
                col.DataType = GetType(System.Double)
                col.ColumnName = dtRow("Size Code").ToString
                Application.DoEvents()
                If DtProductSale.Columns.Contains("" & dtRow("Size Code").ToString) = False Then
                    DtProductSale.Columns.Add(col)
                End If
            Next

            ' "Total Stock" follows the size columns; the hide handler uses its index to tell size
            ' columns (before it) from month columns (after it).
            Dim colTotalStock As DataColumn
            colTotalStock = New DataColumn
            colTotalStock.DataType = GetType(System.Double)
            colTotalStock.ColumnName = "Total Stock"
            DtProductSale.Columns.Add(colTotalStock)

            Dim JNRow As Integer = 0
            ' DateDiff counts month boundaries, so 15 Jan to 10 Mar of one year gives 2 and the
            ' loop adds Jan, Feb and Mar columns, including months with no sales.
            For iX As Integer = 0 To DateDiff(DateInterval.Month, Me.dtpFromDate.Value.Date, Me.dtpToDate.Value.Date)
                Application.DoEvents()
                col = New DataColumn
                col.DataType = GetType(System.Double)
                col.ColumnName = (Me.dtpFromDate.Value.AddMonths(iX).ToString("MMM")).ToString & "-" & Me.dtpFromDate.Value.AddMonths(iX).Year.ToString
                Application.DoEvents()
                If DtProductSale.Columns.Contains("" & Me.dtpFromDate.Value.AddMonths(iX).ToString("MMM").ToString & "-" & Me.dtpFromDate.Value.AddMonths(iX).Year.ToString) = False Then
                    DtProductSale.Columns.Add(col)
                End If
            Next

            ' Folds the sales rows. The first row of each run with equal product code and colour
            ' is the keeper (productid), each row's Qty is added to the keeper's column named by
            ' its Sale Month, and the later rows of the run are deleted. For example, rows P1/Red
            ' Feb 2, P1/Red Jan 3 and P1/Red Jan 4 from two items leave one P1/Red row with Feb 2
            ' and Jan 7.
            For JNRow = 0 To DtProductSale.Rows.Count - 1
                Application.DoEvents()
                If (ProductCode = DtProductSale.Rows(JNRow)("Product Code").ToString) And (strColor = DtProductSale.Rows(JNRow)("Color").ToString) Then
                    Compare = True
                Else
                    Compare = False
                    productid = JNRow
                    ProductCode = DtProductSale.Rows(JNRow)("Product Code").ToString
                    strColor = DtProductSale.Rows(JNRow)("Color").ToString
                End If
                ' Starts at index 5, past the fixed query columns; an empty cell counts as 0
                ' before the quantity is added.
                For iColmn = 5 To DtProductSale.Columns.Count - 1
                    Application.DoEvents()
                    If DtProductSale.Rows(JNRow)("Sale Month").ToString = DtProductSale.Columns(iColmn).ColumnName Then
                        DtProductSale.Rows(productid)(iColmn) = _
                        IIf(IsDBNull(DtProductSale.Rows(productid)(iColmn)), 0, DtProductSale.Rows(productid)(iColmn)) _
                        + CDbl(DtProductSale.Rows(JNRow)("Qty").ToString)
                    End If
                Next
                ' The total loop below skips rows in Deleted state, and AcceptChanges later
                ' removes them.
                If Compare Then
                    DtProductSale.Rows(JNRow).Delete()
                End If
            Next
            ' With Qty and Sale Month gone, the columns are Product_Item_ID, code, name, colour,
            ' sizes, Total Stock and months, with the new "Total Sales" last.
            DtProductSale.Columns.Remove("Sale Month")
            DtProductSale.Columns.Remove("Qty")
            Dim colTotalSale As DataColumn
            colTotalSale = New DataColumn("Total Sales")
            colTotalSale.DataType = GetType(System.Double)
            DtProductSale.Columns.Add(colTotalSale)
            Dim Col1 As Integer
            Col1 = 3
            Dim dblSum As Double
            dblSum = 0
            Dim II As Integer
            ' For each live row, sums the columns from 4 to the last (II+1 starts at Col1+1), with
            ' an empty cell counting as 0. Sizes, Total Stock and Total Sales are still empty
            ' here, so the result is the row's month quantities: Feb 2 and Jan 7 give Total Sales
            ' 9.
            For I = 0 To DtProductSale.Rows.Count - 1
                Application.DoEvents()
                For II = Col1 To DtProductSale.Columns.Count - 2
                    Application.DoEvents()
                    If DtProductSale.Rows(I).RowState <> DataRowState.Deleted Then
                        dblSum += CDbl(IIf(DtProductSale.Rows(I)(II + 1).ToString = String.Empty, 0, DtProductSale.Rows(I)(II + 1).ToString))
                    End If
                Next
                If DtProductSale.Rows(I).RowState <> DataRowState.Deleted Then
                    DtProductSale.Rows(I)("Total Sales") = dblSum
                End If
                dblSum = 0
            Next
            ' intGlbColCount ends as the index of "Total Sales"; AcceptChanges drops the deleted
            ' rows.
            II = DtProductSale.Columns.Count
            DtProductSale.AcceptChanges()
            II -= 1
            intGlbColCount = II

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            ' MergeStock adds stock-only rows and fills the size quantities and Total Stock in the
            ' same table. The result is then copied sorted by product code and colour, which moves
            ' the inserted rows among the others.
            MergeStock(DtProductSale)
            'TILL-09-OCT-2017
            DtProductSale = GetFilterDataFromDataTable(DtProductSale, "", "[Product Code], Color").ToTable("Prod")
            'W-46-IF chk click
            If chkProductGroup.Checked AndAlso Len(gstrSelectedAttribute) > 0 Then

                Application.DoEvents()
                DtProductSale = MergeProductAttribute(DtProductSale, "Product_Item_ID", gstrSelectedAttribute)
            End If
            ' RetrieveStructure rebuilds the grid columns from the new table before the hide
            ' handler and ApplyGridSettings work on them by index and key.
            grdAllRecords.DataSource = DtProductSale
            grdAllRecords.RetrieveStructure()
            If DtProductSale IsNot Nothing Then
                If DtProductSale.Rows.Count > 0 Then
                    ' Runs the hide handler directly so the current checkbox states apply to the
                    ' new result.
                    chkHideMonths_CheckedChanged(Me, Nothing)
                    TabMonthlySaleTrendReport.SelectTab(TabPgResult)
                    Cursor = Cursors.Default
                    Application.DoEvents()
                    ApplyGridSettings()
                    Me.UiCtrlGridBar1.txtGridTitle.Text = String.Format("Monthly Sale Trend Report Dated ( {0} To {1} )", (Me.dtpFromDate.Value.ToString("dd/MMM/yyyy")), Me.dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            ' The progress bar and cursor are reset before rethrowing, and the click handler then
            ' shows the message.
            EndProgressBar(Me)
            Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Adds stock to the table ShowResult built. It queries inventory per product, size and colour
    ''' for the selected products and shops, and adds a row for each product and colour that has
    ''' stock but no sales. It then writes each size's quantity into the matching size column and
    ''' adds it to "Total Stock". dtMain is changed in place, and its changes are not accepted here.
    ''' </summary>
    Public Sub MergeStock(ByVal dtMain As DataTable)
        Try
            'TILL-09-OCT-2017
            Dim sb As New StringBuilder
            Dim strQry As String = ""
            Dim obj As New DAL.DALReports
            If IsValidate() = False Then Exit Sub
            Cursor = Cursors.WaitCursor
            Dim dtProductSale As New DataTable
            Dim dtNewData As New DataTable
            Dim newFiltered As DataTable
            Dim dsRecord As DataRow
            Dim dtNew As DataRow
            Dim dtexist As DataRow
            Dim dtcol As DataColumn
            Application.DoEvents()

            strQry = " SELECT     TOP 100 PERCENT dbo.tblDefProducts.Product_number AS [Product Code], dbo.tblDefProducts.item_name AS [Product Name],  " & _
                     " dbo.tblDefSizes.field_code AS [Size], tblDefCombinitions.field_code AS Colour, SUM(dbo.tblShopProductInventory.quantity) AS Quantity," & _
                     " dbo.tblDefProductPrice.product_price AS Price,  SUM(ROUND(dbo.tblShopProductInventory.quantity * dbo.tblDefProductPrice.product_price, 2)) AS [Value]," & _
                     " ISNULL(dbo.tblProductItem.Avg_Cost_Price,   0) AS [Cost Price], SUM(ROUND(dbo.tblShopProductInventory.quantity * ISNULL(dbo.tblProductItem.Avg_Cost_Price, 0), 2)) AS [Cost Value],  " & _
                     " SUM(ROUND(dbo.tblShopProductInventory.quantity * dbo.tblDefProductPrice.product_price, 2)  - ROUND(dbo.tblShopProductInventory.quantity * dbo.tblDefProducts.Average_cost, 2)) AS Difference," & _
                     " SUM(dbo.tblShopProductInventory.closing_inv)   AS ClosingInv   , tblProductItem.Product_Item_ID" & _
                     " FROM         dbo.tblDefProducts INNER JOIN " & _
                     " dbo.tblDefLineItems ON dbo.tblDefProducts.line_item_id = dbo.tblDefLineItems.line_item_id INNER JOIN  " & _
                     " dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " & _
                     " dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN  " & _
                     " dbo.tblShopProductInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblShopProductInventory.Product_Item_ID INNER JOIN " & _
                     " dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id INNER JOIN " & _
                     " dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id"
            ' The product and shop filters are appended without WHERE, so they join the ON
            ' condition of the last INNER JOIN, which for inner joins filters rows the same way.
            ' Shops here come from lstShopInfo.SelectedIDs rather than strShopIDs.
            strQry &= String.Format(" AND {0} ", ctrlProductSelection.WhereString)
            strQry &= " And (tblShopProductInventory.shop_id in (" & lstShopInfo.SelectedIDs & ")) "
            Application.DoEvents()
            Application.DoEvents()

            strQry &= " group by  dbo.tblDefProducts.Product_number, dbo.tblDefProducts.item_name, dbo.tblDefSizes.field_code, dbo.tblDefProductPrice.product_price, " & _
                      " ISNULL(dbo.tblProductItem.Avg_Cost_Price, 0), tblDefCombinitions.field_Name,tblDefCombinitions.field_code , tblProductItem.Product_Item_ID"
            strQry += " ORDER BY dbo.tblDefProducts.Product_number DESC, dbo.tblDefCombinitions.field_code DESC"
            If dtProductSale.Rows.Count > 0 Then dtProductSale.Rows.Clear()
            Application.DoEvents()

            Application.DoEvents()
            dtProductSale = obj.GetDataTable(strQry)

            If dtProductSale IsNot Nothing Then
                If dtProductSale.Rows.Count > 0 Then
                    Application.DoEvents()

                    '-- To Process New Inventory Items "DROP" if not exist in Old Table
                    '-- First Select Newly Entered Items as only Dropped
                    Application.DoEvents()
                    ' For each stock row whose code and colour have no row in dtMain, inserts a
                    ' row at position 0 holding only code, name, colour and item ID; its month and
                    ' total cells stay empty. A later stock row with the same code and colour
                    ' finds that inserted row, so each pair is added once.
                    For Each dsRecord In dtProductSale.Rows
                        Application.DoEvents()
                        newFiltered = GetFilterDataFromDataTable(dtMain, "[Product Code]='" & dsRecord("Product Code").ToString & "' and Color='" & dsRecord("Colour").ToString & "' ", "").ToTable("DTF")
                        If newFiltered.Rows.Count <= 0 Then
                            dtNew = dtMain.NewRow
                            dtNew("Product Code") = dsRecord("Product Code").ToString
                            dtNew("Product Name") = dsRecord("Product Name").ToString
                            dtNew("Color") = dsRecord("Colour").ToString
                            dtNew("product_item_id") = dsRecord("Product_item_id").ToString

                            dtMain.Rows.InsertAt(dtNew, 0)
                        End If
                    Next

                    Application.DoEvents()
                    Application.DoEvents()
                    ' For each report row, takes the stock rows with its code and colour. Where a
                    ' column name equals a stock row's Size, it writes that quantity and adds it
                    ' to "Total Stock", with Val reading an empty cell as 0. Size S with 4 and M
                    ' with 6 give S=4, M=6 and Total Stock 10.
                    For Each dtexist In dtMain.Rows
                        newFiltered = GetFilterDataFromDataTable(dtProductSale, "[Product Code]='" & dtexist("Product Code").ToString & "' and Colour='" & dtexist("Color").ToString & "' ", "Size").ToTable("DTF")
                        If newFiltered.Rows.Count > 0 Then
                            For Each dtcol In dtMain.Columns
                                For Each dtFiltered As DataRow In newFiltered.Rows
                                    If dtFiltered("Size") = dtcol.ColumnName.ToString Then
                                        dtexist(dtcol.ColumnName) = dtFiltered("Quantity").ToString
                                        dtexist("Total Stock") = Val(dtexist("Total Stock").ToString) + Val(dtFiltered("Quantity").ToString)
                                    End If
                                Next
                            Next
                        End If
                    Next

                    intColCount = dtProductSale.Columns.Count
                    Application.DoEvents()
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The line item list allows one selection, matching IsValidate and the size-table filter in
    ''' ShowResult. The security list is loaded before ApplySecurity reads it. The default range
    ''' runs from one month before the server time to the server date.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ctrlProductSelection.lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            ctrlProductSelection.lstLineItems.btnInverse.Enabled = False
            ctrlProductSelection.lstLineItems.btnSelectAll.Enabled = False
            mobjControlList = GetFormSecurityControls(Name)
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Current)
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub
    ''' <summary>
    ''' Every data-entry button and Exit share this handler, and each one simply closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Me.Close()
    End Sub
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
    End Sub
    ''' <summary>
    ''' Ctrl+X closes the form only while Exit is enabled.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the comma list of selected shop IDs for the next report run.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            strShopIDs = e.IDs
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Choosing the first template entry resets the date range to the defaults used on load.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the four display checkboxes and also called by ShowResult after binding. With
    ''' hide-zero-rows ticked, the grid gets a filtered copy that keeps rows whose stock or sales
    ''' total is nonzero; otherwise it gets the full DtProductSale.
    ''' </summary>
    Private Sub chkHideMonths_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideMonths.CheckedChanged, chkHideSizes.CheckedChanged, chkHideZeroColumns.CheckedChanged, chkHideZeroRows.CheckedChanged
        Try
            If chkHideZeroRows.Checked Then
                Dim DtNew As New DataTable
                DtNew = GetFilterDataFromDataTable(DtProductSale, "[Total Stock]<>0 or [Total Sales]<> 0", "").ToTable("DtDel")
                grdAllRecords.DataSource = DtNew
            Else
                grdAllRecords.DataSource = DtProductSale
            End If
            If grdAllRecords.RowCount <= 0 Then Exit Sub
            ' Toggles the columns from 4 up to the one before last: indexes after "Total Stock"
            ' are months and indexes before it are sizes. With sizes at 4–6, Total Stock at 7,
            ' months at 8–10 and Total Sales at 11, the loop covers 4–10 and leaves Total Stock
            ' unchanged. A column whose grid sum is 0 is also hidden when hide-zero-columns is
            ' ticked.
            For loop1 As Integer = 4 To grdAllRecords.RootTable.Columns.Count - 2
                If loop1 > grdAllRecords.RootTable.Columns("Total Stock").Index Then
                    grdAllRecords.RootTable.Columns(loop1).Visible = IIf(chkHideMonths.Checked, False, True)
                ElseIf loop1 < grdAllRecords.RootTable.Columns("Total Stock").Index Then
                    grdAllRecords.RootTable.Columns(loop1).Visible = IIf(chkHideSizes.Checked, False, True)
                End If

                If chkHideZeroColumns.Checked Then
                    If grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(loop1), AggregateFunction.Sum) = 0 Then
                        grdAllRecords.RootTable.Columns(loop1).Visible = False
                    End If
                End If
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region


End Class
