' Builds an inventory ageing report that lists, for the chosen shops and products, the stock on
' hand, cost, retail price, last supplier-invoice date and the days since that date. ShowResult
' validates the selections and optionally opens an attribute dialog. It then runs one SQL query
' that returns a row per product and shop, and pivots those rows into one row per product with a
' column per shop plus totals. After that it optionally merges rows by attribute, attaches
' thumbnails and binds the grid. ApplyGridSettings must run after every rebind, because
' RetrieveStructure recreates the columns, and it relies on EnumGrid matching the query's column
' order. The global gstrSelectedAttribute is shared by the attribute dialog, the attribute merge
' and the grid grouping.
Imports System.Data.SqlClient
Imports System.Drawing.Image
Imports Janus.Windows.GridEX
Imports System.Text
Imports Utility
Public Class frmInventoryAgeingReport
    Implements IGeneral

#Region "Variable Declarations"
    ''' <summary>
    ''' Filled in Load from the form's security settings and read by ApplySecurity, so Load must set
    ''' it before ApplySecurity runs; an absent key disables the matching export or print button.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' Positions of the first ten columns returned by the query in ShowResult, in the same order as
    ''' its SELECT list; the shop and total columns come after these, so the count of names (10) is
    ''' the index of the first shop column.
    ''' </summary>
    Private Enum EnumGrid As Integer
        ProductID
        ProductCode
        ProductName
        ShopCode
        ClosingInv
        Cost
        Price
        GRNDate
        PurchaseDays
        Image
    End Enum
#End Region

#Region "IGeneral Implementation"

#Region "Functions"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    ''' <summary>
    ''' Exceptions are rethrown to the caller, which is Load, and Load shows them as a message.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            'fillcombo
            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub
    ''' <summary>
    ''' Called after RetrieveStructure has rebuilt the columns from the bound table, so every
    ''' setting here has to be reapplied on each refresh.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Dim i As Integer
        Try
            With grdAllRecords.RootTable
                Dim Grp As GridEXGroup

                ' The product ID column is used for lookup only.
                .Columns(EnumGrid.ProductID).Visible = False
                .Columns(EnumGrid.ProductID).FormatString = String.Empty
                .Columns(EnumGrid.ClosingInv).Visible = False
                .Columns(EnumGrid.ShopCode).Visible = False

                ' Amount format with gintAmountRound decimals; for example 2 gives
                ' "###,###,##0.00" and 0 gives whole numbers with thousands separators.
                .Columns(EnumGrid.Price).FormatString = CType(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)), String)
                .Columns(EnumGrid.Price).TextAlignment = TextAlignment.Far
                .Columns(EnumGrid.Price).HeaderAlignment = TextAlignment.Center
                ' Cost and total cost are shown only to users flagged as cost users; the columns
                ' stay in the data either way.
                If gObjUserInfo.IsCostUser Then
                    .Columns(EnumGrid.Cost).Visible = True
                    .Columns("Total Cost").Visible = True
                Else
                    .Columns(EnumGrid.Cost).Visible = False
                    .Columns("Total Cost").Visible = False
                End If

                .Columns(EnumGrid.Cost).FormatString = CType(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)), String)
                .Columns(EnumGrid.Cost).TextAlignment = TextAlignment.Far
                .Columns(EnumGrid.Cost).HeaderAlignment = TextAlignment.Center

                .Columns(EnumGrid.PurchaseDays).FormatString = ""
                .Columns(EnumGrid.PurchaseDays).TextAlignment = TextAlignment.Far
                .Columns(EnumGrid.PurchaseDays).HeaderAlignment = TextAlignment.Center

                .Columns(EnumGrid.GRNDate).TextAlignment = TextAlignment.Far
                .Columns(EnumGrid.GRNDate).HeaderAlignment = TextAlignment.Center
                .Columns("Total").CellStyle.ForeColor = Color.Red

                ' Covers the shop quantity columns (index 10 onward) through Total, Total Cost and
                ' Total Retail, giving each a sum in the totals row and the quantity format; the
                ' two money columns are given the amount format again just below. A Picture column
                ' added later sits after Total Retail and is left out of this loop.
                For i = [Enum].GetNames(GetType(EnumGrid)).Length To .Columns("Total Retail").Index
                    .Columns(i).AggregateFunction = AggregateFunction.Sum
                    .Columns(i).FormatString = CType(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)), String)
                    .Columns(i).TotalFormatString = CType(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)), String)
                    .Columns(i).TextAlignment = TextAlignment.Far
                    .Columns(i).HeaderAlignment = TextAlignment.Center
                Next

                .Columns("Total Cost").FormatString = CType(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)), String)
                .Columns("Total Cost").TotalFormatString = CType(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)), String)
                .Columns("Total Cost").TextAlignment = TextAlignment.Far
                .Columns("Total Cost").HeaderAlignment = TextAlignment.Center


                .Columns("Total Retail").FormatString = CType(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)), String)
                .Columns("Total Retail").TotalFormatString = CType(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)), String)
                .Columns("Total Retail").TextAlignment = TextAlignment.Far
                .Columns("Total Retail").HeaderAlignment = TextAlignment.Center

                ' gstrSelectedAttribute holds comma-separated column names; each becomes a nested
                ' group in the listed order and is hidden while grouped, so each name must exist
                ' as a grid column.
                If Len(gstrSelectedAttribute) > 0 Then
                    .Groups.Clear()
                    For Each str As String In gstrSelectedAttribute.Split(",")
                        Grp = New GridEXGroup(.Columns(str.ToString))
                        Grp.GroupPrefix = String.Empty
                        .Groups.Add(Grp)
                        .Columns(str.ToString).HideWhenGrouped = InheritableBoolean.True
                    Next
                Else
                    .Groups.Clear()
                End If
            End With

            ' Captions are applied last so they reach the columns as configured above.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' When Product_Detail is "1", the shop list is hidden but still set to its first entry, so
    ''' reports run for that shop alone; otherwise the user picks shops, starting from the first.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

        Dim strProductDetails As String

        strProductDetails = GetSystemConfigurationValue("Product_Detail")

        If strProductDetails = "1" Then
            lstShopInfo.Visible = False
            lstShopInfo.ListItem.SelectedIndex = 0

        Else
            lstShopInfo.Visible = True
            lstShopInfo.ListItem.SelectedIndex = 0

        End If


    End Sub
    ''' <summary>
    ''' Record navigation applies only in Edit mode; New and View both disable it.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Uses the server's date without the time as the default ageing date, rather than the client
    ''' clock.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            dtpAgeingDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' This form only reports, so every data-entry button is disabled; export and print stay
    ''' enabled only when the security list names them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.View)
            grdAllRecords.Enabled = True
            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Never rejects input: an empty shop or product selection is replaced by the first list entry,
    ''' so the IN list and product filter in ShowResult always have at least one value. It always
    ''' returns True.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If lstShopInfo.SelectedIDs.Length = 0 Then lstShopInfo.ListItem.SelectedIndex = 0
            If ctrlProductSelection.BasicLineItemIDs.Length = 0 Then ctrlProductSelection.lstLineItems.ListItem.SelectedIndex = 0
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Errors are rethrown after the progress bar is closed, and each caller shows them as a
    ''' message.
    ''' </summary>
    Private Sub ShowResult()
        Dim dtbAgeingReportResult As DataTable
        Dim dtbShow As DataTable
        Dim CurrentDate As Date
        Dim sb As StringBuilder
        Try
            If IsValidate() = False Then Exit Sub

            ' When checked, the attribute dialog runs modally before the query; when unchecked,
            ' the shared attribute string is cleared so no merge or grouping happens.
            If CheckBox1.Checked = True Then

                Dim frmBilDescriptionList As New frmAttributeSelection
                frmBilDescriptionList.ShowInTaskbar = False

                ApplyStyleSheet(frmBilDescriptionList, Me.Name, "Form")
                frmBilDescriptionList.ShowDialog()
                frmBilDescriptionList.Dispose()
            Else
                gstrSelectedAttribute = ""

            End If
            ' DoEvents lets the progress bar and wait cursor paint before the long query blocks
            ' the UI thread.
            ShowProgressBar("", Me)
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor


            sb = New StringBuilder
            ' Purchase Days counts days from the last GRN date to this server date, not to the
            ' chosen ageing date; for example a last invoice 30 days before today gives 30.
            CurrentDate = DAL.CBOCollectionDAL.GetServerDateTime.Date
            Application.DoEvents()

            ' Outer query: subquery A supplies stock per product and shop, B supplies the last
            ' invoice date, and C supplies the retail price, in the column order EnumGrid expects.
            sb.AppendLine(" Select   a.Product_ID , a.product_Code as [Product Code], a.Item_name as [Product Name], a.Shop_code, a.[Closing Inv],a.Avg_Cost_Price [Cost Price],c.product_price [Retail Price],b.GRNDate [Last GRN Date],Datediff(dd,b.GRNDate,'" & CurrentDate.Date & "') [Purchase Days],a.Product_Pic as [Product Picture] from ")
            ' Subquery A sums inventory per product and shop and keeps only positive totals, so
            ' products with no stock in a shop produce no row for that shop.
            sb.AppendLine(" (SELECT     tblDefProducts.product_id, tblDefProducts.Product_code, tblDefProducts.item_name, tblProductItem.Avg_Cost_Price, tblDefShops.shop_code,  ")
            sb.AppendLine(" SUM(tblShopProductInventory.quantity) AS [Closing Inv], tblDefShops.shop_id,tblDefProducts.Product_Pic ")
            sb.AppendLine(" FROM         tblDefProducts INNER JOIN ")
            sb.AppendLine("   tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN ")
            sb.AppendLine(" tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN ")
            sb.AppendLine(" tblDefShops ON tblShopProductInventory.shop_id = tblDefShops.shop_id ")
            sb.AppendLine(" Inner Join tbldefproductPrice on tbldefproductprice.Product_Item_Id = tblProductItem.Product_Item_ID ")
            ' SelectedIDs is placed directly into the IN list; IsValidate makes sure it holds at
            ' least one ID.
            sb.AppendLine(" WHERE  (tblDefShops.shop_id IN (" & lstShopInfo.SelectedIDs & ")) ")
            ' The product selection control supplies its own filter, which is added only when it
            ' is non-empty.
            sb.AppendLine(IIf(ctrlProductSelection.WhereString.Length > 0, " AND " & ctrlProductSelection.WhereString, ""))
            ' Only products with a current price row (no end date) are kept in A.
            sb.AppendLine(" AND tblDefProductPrice.end_date Is Null ")
            sb.AppendLine(" GROUP BY tblDefProducts.product_id, tblDefProducts.Product_code, tblDefProducts.item_name, tblProductItem.Avg_Cost_Price, tblDefShops.shop_code, tblDefShops.shop_id,tblDefProducts.Product_Pic " & _
                         " Having SUM(tblShopProductInventory.quantity) > 0) A INNER Join ")
            ' Subquery B takes the latest supplier-invoice date per product across all shops; the
            ' inner join drops products with no supplier invoice at all.
            sb.AppendLine(" (SELECT     MAX(tblSupplierInvoice.invoice_date) AS GRNDate, tblProductItem.Product_ID ")
            sb.AppendLine(" FROM      tblProductItem    INNER JOIN  ")
            sb.AppendLine(" tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID INNER JOIN ")
            sb.AppendLine(" tblSupplierInvoice ON  tblProductionInventory.Batch_No = tblSupplierInvoice.batch_no AND tblProductionInventory.shop_id = tblSupplierInvoice.shop_id ")
            sb.AppendLine(" GROUP BY  tblProductItem.Product_ID ")
            ' Keeps a product only when its latest invoice date, cut to the day, is on or before
            ' the ageing date, so items bought after that date leave the report.
            sb.AppendLine(" Having ('" & dtpAgeingDate.Value.ToString("yyyy-MM-dd") & "' >= convert(datetime, convert(varchar , left(MAX(tblSupplierInvoice.invoice_date), 11) , 102),102))) B ")
            sb.AppendLine(" on a.product_id = b.product_id  LEFT OUTER JOIN ")
            ' Subquery C takes the highest open-ended price per product; because it is
            ' left-joined, Retail Price may be null.
            sb.AppendLine(" (SELECT     Max(tblDefProductPrice.product_price)AS product_price, tblProductItem.Product_ID ")
            sb.AppendLine(" FROM         tblDefProductPrice INNER JOIN ")
            sb.AppendLine(" tblProductItem ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID ")
            sb.AppendLine(" WHERE(tblDefProductPrice.end_date Is NULL) ")
            sb.AppendLine(" Group by tblProductItem.Product_ID) C ")
            sb.AppendLine(" on a.Product_ID = c.Product_ID ")
            sb.AppendLine(" order by  a.Product_Code ")

            Application.DoEvents()
            Application.DoEvents()

            Application.DoEvents()
            Application.DoEvents()

            Dim objAgeing As New DAL.DALReports
            dtbAgeingReportResult = objAgeing.GetDataTable(sb.ToString)

            ' When no rows are found, the progress bar is closed before the message appears, and
            ' Exit Sub still runs the Finally block that resets the cursor.
            If dtbAgeingReportResult.Rows.Count = 0 Then
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Exit Sub
            End If

            ' Adds one numeric column per selected shop, named by its shop code; the query returns
            ' only those shops, so each row's Shop_Code matches one of these columns.
            For Each drvShop As DataRowView In lstShopInfo.ListItem.SelectedItems
                Dim strColumn As String
                strColumn = CType(drvShop("Shop Code"), String)
                If Not dtbAgeingReportResult.Columns.Contains(strColumn) Then
                    dtbAgeingReportResult.Columns.Add(strColumn, GetType(Double))
                End If
            Next


            ' These three columns follow the shop columns, and ApplyGridSettings relies on Total
            ' Retail closing the summed range.
            dtbAgeingReportResult.Columns.Add("Total", GetType(Double))
            dtbAgeingReportResult.Columns.Add("Total Cost", GetType(Double))
            dtbAgeingReportResult.Columns.Add("Total Retail", GetType(Double))
            Dim DistricData As DataRow
            ' dtbShow has the same columns but holds one row per product; the first result row
            ' seeds it directly.
            dtbShow = dtbAgeingReportResult.Clone
            dtbShow.ImportRow(dtbAgeingReportResult.Rows(0))
            ' The row's Shop_Code value is used as a column name, so its closing quantity lands
            ' under that shop's column.
            dtbShow.Rows(0).Item(dtbAgeingReportResult.Rows(0).Item("Shop_Code")) = dtbAgeingReportResult.Rows(0).Item("Closing Inv")
            dtbShow.Rows(0).Item("Total") = dtbAgeingReportResult.Rows(0).Item("Closing Inv")
            dtbShow.Rows(0).Item("Total Cost") = dtbShow.Rows(0).Item("Total") * dtbAgeingReportResult.Rows(0).Item("Cost Price")
            dtbShow.Rows(0).Item("Total Retail") = dtbShow.Rows(0).Item("Total") * dtbAgeingReportResult.Rows(0).Item("Retail Price")
            ' The unique key on column 0 (Product_ID) lets Rows.Find locate a product's row when
            ' the same product appears for another shop.
            dtbShow.Constraints.Add(New UniqueConstraint("PID", dtbShow.Columns(0), True))
            For Each DrsResult As DataRow In dtbAgeingReportResult.Rows
                ' Row 0 has already been seeded, so it is skipped here.
                If dtbAgeingReportResult.Rows.IndexOf(DrsResult) <> 0 Then
                    DistricData = dtbShow.Rows.Find(DrsResult(0))
                    If DistricData Is Nothing Then
                        Dim dr As DataRow
                        dr = dtbAgeingReportResult.NewRow
                        ' This assignment replaces the new row with the result row itself, so the
                        ' shop, total and value cells are written into the source row before
                        ' ImportRow copies it into dtbShow.
                        dr = DrsResult
                        dr.Item(DrsResult("Shop_Code")) = DrsResult("Closing Inv")
                        dr.Item("Total") = DrsResult("Closing Inv")
                        ' Val turns a missing cost or price into zero instead of failing on the
                        ' multiplication.
                        dr.Item("Total Cost") = Val(dr.Item("Total").ToString) * Val(DrsResult("Cost Price").ToString)
                        dr.Item("Total Retail") = Val(dr.Item("Total").ToString) * Val(DrsResult("Retail Price").ToString)
                        dtbShow.ImportRow(dr)
                    Else
                        ' Pivot step: for example, a product with 5 units in shop S1 and 3 in S2
                        ' ends up as one row with S1 = 5, S2 = 3 and Total = 8.
                        DistricData.Item(DrsResult("Shop_Code")) = DrsResult("Closing Inv")
                        DistricData.Item("Total") = Val(DistricData.Item("Total").ToString) + Val(DrsResult("Closing Inv").ToString)
                        ' Value totals are recalculated from the running quantity total times this
                        ' row's unit cost and price, not added up row by row.
                        DistricData.Item("Total Cost") = Val(DistricData.Item("Total").ToString) * Val(DrsResult("Cost Price").ToString)
                        DistricData.Item("Total Retail") = Val(DistricData.Item("Total").ToString) * Val(DrsResult("Retail Price").ToString)
                        ' Fills the last GRN date only when the first row seen for the product
                        ' lacked one.
                        If DistricData.Item(EnumGrid.GRNDate) Is DBNull.Value Then DistricData.Item(EnumGrid.GRNDate) = DrsResult("Last GRN Date")
                        If DistricData.Item(EnumGrid.Price) Is DBNull.Value Then DistricData.Item(EnumGrid.Price) = DrsResult("Price")
                    End If
                End If
            Next

            ' The merge runs only when the dialog produced attributes, and it receives the product
            ' key column name.
            If Len(gstrSelectedAttribute) > 0 Then
                Application.DoEvents()

                Application.DoEvents()
                dtbShow = MergeProductBasedAttribute(dtbShow, "Product_ID", gstrSelectedAttribute)
            End If
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()


            If chkPic.Checked = True Then

                dtbShow.Columns.Add(New DataColumn("Picture", GetType(Image)))
                Dim reportPath As String
                ' Product images are read from Images\Products under the parent of the report
                ' path.
                reportPath = gstrReportPath & "\.."
                For Each dr As DataRow In dtbShow.Rows
                    Application.DoEvents()
                    If dr("Product Picture").ToString = String.Empty Then
                        Continue For
                    End If
                    Try
                        ' Each picture is shrunk to an 81 by 81 thumbnail; a file that is missing
                        ' or unreadable is skipped silently, and that row's Picture cell stays
                        ' empty.
                        dr("Picture") = System.Drawing.Image.FromFile(reportPath & "\Images\Products\" & dr("Product Picture").ToString).GetThumbnailImage(81, 81, Nothing, IntPtr.Zero)
                    Catch ex As Exception
                    End Try
                Next
            End If


            ' RetrieveStructure rebuilds the grid columns from dtbShow, so ApplyGridSettings has
            ' to follow it.
            grdAllRecords.DataSource = dtbShow
            grdAllRecords.RetrieveStructure()
            Application.DoEvents()
            ApplyGridSettings()
            TabPgSummary.SelectedTab = TabPgResult

            ' The grid title shows the ageing date in the configured display format.
            UiCtrlGridBar2.txtGridTitle.Text = "Inventory Ageing Report for ( " & dtpAgeingDate.Value.ToString(gstrDisplayDateFormat) & " ) "
            EndProgressBar(Me)
        Catch ex As Exception
            EndProgressBar(Me)
            Throw ex

        Finally
            ' The cursor is reset on every exit: normal, early return or error.
            Me.Cursor = Cursors.Default

        End Try
    End Sub
#End Region

#Region "Events"


    ''' <summary>
    ''' The order matters: the security list is loaded first because ApplySecurity reads it, and the
    ''' shop list is configured before the security buttons are set.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)

            GetAllRecords()
            FillCombos()

            ApplySecurity(EnumDataMode.View)
            ctrlProductSelection.ConfigureControl()
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The form tells the main window to turn off its shop selector each time it becomes active.
    ''' </summary>
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every data and exit button simply closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, but only while the Exit button is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' Both the generate and fill buttons run the same report and turn any exception from
    ''' ShowResult into a message.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reruns the full report and shows any error as a message instead of letting it reach the
    ''' caller.
    ''' </summary>
    Private Sub ddlSortOn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub dtpFromDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFill.Click
        Try

            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#End Region

End Class
