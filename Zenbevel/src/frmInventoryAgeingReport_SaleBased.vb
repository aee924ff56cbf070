' Builds a sale-based inventory ageing report for the chosen shops and products. It shows the
' result in a Janus grid, with one row per product and one quantity column per shop. Most IGeneral
' members are empty or only set up controls. The working path is btnGenerateReport_Click calling
' ShowResult, which runs one SQL query through DALReports, pivots the per-shop rows into product
' rows with totals, optionally adds attributes and thumbnails, binds the grid and then calls
' ApplyGridSettings. ApplyGridSettings finds columns by EnumGrid position, so the enum order, the
' query's select list and the place where shop columns are appended must stay in step.
' gstrSelectedAttribute is cleared in ShowResult when CheckBox1 is off and otherwise drives both
' the attribute merge and the grid grouping.
Imports DAL
Imports Utility
Imports Model
Imports System.Text
Imports System.Drawing.Drawing2D

Public Class frmInventoryAgeingReport_SaleBased
    Implements IGeneral

    ''' <summary>
    ''' Names of the controls this user may use on this form, filled in Load by
    ''' GetFormSecurityControls. ApplySecurity disables export and print when their names are
    ''' absent, so Load sets it before calling ApplySecurity.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Only the shop list needs loading here; exceptions are rethrown to Load, which shows them as
    ''' a message.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Formats the grid after RetrieveStructure has rebuilt its columns from the pivoted table, so
    ''' it must run after binding. Column positions come from EnumGrid, whose order equals the
    ''' query's select list, from Product_ID at 0 to Product Picture at 10.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' The raw shop code and closing quantity are hidden because the pivot spreads each
            ' shop's quantity into its own column.
            grdAllRecords.RootTable.Columns(EnumGrid.ProductID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.ProductID).FormatString = String.Empty
            grdAllRecords.RootTable.Columns(EnumGrid.ClosingInv).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.ShopCode).Visible = False
            ' The decimal part grows with gintAmountRound. With 2 the format is ###,###,##0.00, so
            ' 1234.5 shows as 1,234.50; with 0 no decimals are shown.
            grdAllRecords.RootTable.Columns(EnumGrid.Price).FormatString = _
                                IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Price).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGrid.Price).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
            ' Cost and Total Cost are visible only to cost users, but the Cost format below is set
            ' in both cases.
            If gObjUserInfo.IsCostUser = True Then
                grdAllRecords.RootTable.Columns(EnumGrid.Cost).Visible = True
                grdAllRecords.RootTable.Columns("Total Cost").Visible = True
                grdAllRecords.RootTable.Columns("Total Cost").FormatString = _
                                IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
            Else
                grdAllRecords.RootTable.Columns(EnumGrid.Cost).Visible = False
                grdAllRecords.RootTable.Columns("Total Cost").Visible = False
            End If
            grdAllRecords.RootTable.Columns(EnumGrid.Cost).FormatString = _
                        IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Cost).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGrid.Cost).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center

            grdAllRecords.RootTable.Columns(EnumGrid.SaleDays).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGrid.SaleDays).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGrid.SaleDays).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center

            grdAllRecords.RootTable.Columns(EnumGrid.GRNDate).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
            grdAllRecords.RootTable.Columns(EnumGrid.GRNDate).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Near
            grdAllRecords.RootTable.Columns(EnumGrid.InvoiceDate).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
            grdAllRecords.RootTable.Columns(EnumGrid.InvoiceDate).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Near

            grdAllRecords.RootTable.Columns("Total").CellStyle.ForeColor = Color.Red
            ' Per-shop quantity columns start at index 11, the count of EnumGrid names, because
            ' ShowResult appends them right after the eleven query columns. The range runs up to
            ' and includes Total, and each of these columns is summed in the footer with the
            ' quantity format.
            For intCol As Integer = System.Enum.GetNames(GetType(EnumGrid)).Length To grdAllRecords.RootTable.Columns("Total").Index
                grdAllRecords.RootTable.Columns(intCol).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(intCol).FormatString = _
                        IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintQtyRound))
                grdAllRecords.RootTable.Columns(intCol).TotalFormatString = _
                        IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintQtyRound))
                grdAllRecords.RootTable.Columns(intCol).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                grdAllRecords.RootTable.Columns(intCol).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
            Next
            ' The columns after Total up to Total Retail, which are Total Cost and Total Retail,
            ' hold money, so they use the amount format and are also summed.
            For intCol As Integer = grdAllRecords.RootTable.Columns("Total").Index + 1 To grdAllRecords.RootTable.Columns("Total Retail").Index
                grdAllRecords.RootTable.Columns(intCol).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(intCol).FormatString = _
                        IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
                grdAllRecords.RootTable.Columns(intCol).TotalFormatString = _
                        IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
                grdAllRecords.RootTable.Columns(intCol).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                grdAllRecords.RootTable.Columns(intCol).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
            Next

            ' gstrSelectedAttribute is a comma-separated list of grid column names. Each name
            ' becomes a nested group level in list order, with no prefix, and its column is hidden
            ' while grouped. An empty value removes all grouping.
            If Len(gstrSelectedAttribute) > 0 Then
                'add group 
                grdAllRecords.RootTable.Groups.Clear()
                Dim Column() As String = gstrSelectedAttribute.Split(","c)
                Dim Group As Janus.Windows.GridEX.GridEXGroup
                For i As Integer = 0 To Column.Length - 1
                    Group = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(Column(i).ToString))
                    Group.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(Group)
                    grdAllRecords.RootTable.Columns(Column(i).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next
            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The shop list is hidden when the Product_Detail configuration value is 1; in both cases the
    ''' first shop is preselected.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        If GetSystemConfigurationValue("Product_Detail") = "1" Then
            lstShopInfo.Visible = False
            lstShopInfo.ListItem.SelectedIndex = 0

        Else
            lstShopInfo.Visible = True
            lstShopInfo.ListItem.SelectedIndex = 0

        End If
    End Sub
    ''' <summary>
    ''' BOF and EOF both disable all four navigation buttons, and MoveNext enables them; any other
    ''' mode leaves them unchanged. ApplySecurity passes EOF.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.BOF Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.MoveNext Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.EOF Then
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
    ''' Resets the ageing date to the server's current date rather than the client clock.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            dtpAgeingDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' All data-entry buttons are turned off and only the grid stays enabled. Export and print
    ''' depend on mobjControlList, which Load fills first. Failures are rethrown.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.Utility.EnumDataMode.EOF)
            grdAllRecords.Enabled = True
            If Me.mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If Me.mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Never returns False. An empty shop or line-item selection is replaced by selecting the first
    ''' list entry, so ShowResult always has a selection to filter on.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If lstShopInfo.SelectedIDs.Length = 0 Then
                lstShopInfo.ListItem.SelectedIndex = 0
            End If
            If ctrlProductSelection.BasicLineItemIDs.Length = 0 Then
                ctrlProductSelection.lstLineItems.ListItem.SelectedIndex = 0
            End If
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
    ''' Runs the whole report: builds and executes the query, pivots shop rows into product rows,
    ''' adds optional attributes and pictures, binds the grid and formats it. On error the progress
    ''' bar is ended and the exception rethrown to the caller. The cursor is reset in Finally on
    ''' every exit, including the empty-result exit.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim dt As DataTable
            If IsValidate() = False Then Exit Sub
            ' With CheckBox1 ticked, the attribute dialog is shown modally first. Otherwise the
            ' shared attribute list is cleared, so a previous run's grouping and merge are not
            ' reused.
            If CheckBox1.Checked Then
                Dim objFrmAttributeSelection As New frmAttributeSelection
                objFrmAttributeSelection.ShowInTaskbar = False
                ApplyStyleSheet(objFrmAttributeSelection, Me.Name, "Form")
                objFrmAttributeSelection.ShowDialog()
                objFrmAttributeSelection.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If
            ShowProgressBar("", Me)
            ' The DoEvents calls here and below let the form repaint the progress bar while the
            ' query and row loops run on the UI thread.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Dim stbQuery As New StringBuilder

            ' Taken from the server so that Sale Days does not depend on the client clock.
            Dim dtCurrentDate As Date = DAL.CBOCollectionDAL.GetServerDateTime.Date
            Application.DoEvents()
            ' Sale Days counts days from the last sale to the server date, not to the ageing date;
            ' a last sale ten days before the server date gives 10. The date is written as
            ' yyyyMMdd with invariant culture so that SQL Server reads it the same way in any
            ' locale.
            stbQuery.AppendLine(" Select   a.Product_ID , a.product_Code as [Product Code], a.Item_name as [Product Name], a.Shop_code, a.[Closing Inv],a.Avg_Cost_Price [Cost Price],d.product_price as [Retail Price],b.GRNDate [Last GRN Date],c.SaleDate [Last Sale Date],Datediff(dd,c.SaleDate,'" & dtCurrentDate.Date.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "') [Sale Days],a.Product_Pic as [Product Picture] from ")
            ' Subquery A gives one row per product and shop with the summed stock quantity. It is
            ' limited to the selected shops, the product filter and prices with no end date. Its
            ' HAVING clause drops products whose summed stock is zero or negative.
            stbQuery.AppendLine(" (SELECT     tblDefProducts.product_id, tblDefProducts.Product_code, tblDefProducts.item_name, tblProductItem.Avg_Cost_Price, tblDefShops.shop_code,  ")
            stbQuery.AppendLine(" SUM(tblShopProductInventory.quantity) AS [Closing Inv], tblDefShops.shop_id,tblDefProducts.Product_Pic ")
            stbQuery.AppendLine(" FROM         tblDefProducts INNER JOIN ")
            stbQuery.AppendLine("   tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN ")
            stbQuery.AppendLine(" tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN ")
            stbQuery.AppendLine(" tblDefShops ON tblShopProductInventory.shop_id = tblDefShops.shop_id ")
            stbQuery.AppendLine(" Inner Join tbldefproductPrice on tbldefproductprice.Product_Item_Id = tblProductItem.Product_Item_ID ")
            stbQuery.AppendLine(" WHERE  (tblDefShops.shop_id IN (" & lstShopInfo.SelectedIDs & ")) ")
            ' The product selection's filter is appended only when it is non-empty.
            stbQuery.AppendLine(IIf(ctrlProductSelection.WhereString.Length > 0, " AND " & ctrlProductSelection.WhereString, ""))
            stbQuery.AppendLine(" AND tblDefProductPrice.end_date Is Null ")
            stbQuery.AppendLine(" GROUP BY tblDefProducts.product_id, tblDefProducts.Product_code, tblDefProducts.item_name, tblProductItem.Avg_Cost_Price, tblDefShops.shop_code, tblDefShops.shop_id,tblDefProducts.Product_Pic Having SUM(tblShopProductInventory.quantity) > 0) A Left Outer Join ")
            ' Subquery B takes the latest supplier invoice date per product across all shops and
            ' keeps it only when that date is on or before the ageing date. Because B is
            ' left-joined, products that fail this test still appear, with a null Last GRN Date.
            stbQuery.AppendLine(" (SELECT     MAX(tblSupplierInvoice.invoice_date) AS GRNDate, tblProductItem.Product_ID ")
            stbQuery.AppendLine(" FROM      tblProductItem    INNER JOIN  ")
            stbQuery.AppendLine(" tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID INNER JOIN ")
            stbQuery.AppendLine(" tblSupplierInvoice ON  tblProductionInventory.Batch_No = tblSupplierInvoice.batch_no and tblProductionInventory.shop_id = tblSupplierInvoice.shop_id")
            stbQuery.AppendLine(" GROUP BY  tblProductItem.Product_ID ")
            stbQuery.AppendLine(" Having ('" & dtpAgeingDate.Value.ToString("yyyy-MM-dd") & "' >= convert(datetime, convert(varchar , left(MAX(tblSupplierInvoice.invoice_date), 11) , 102),102))) B ")
            stbQuery.AppendLine(" on a.product_id = b.product_id  INNER JOIN ")


            ' Sold mode: C is the latest sale date per product within the selected shops, kept
            ' only when it is on or before the ageing date. Because C is an inner join, products
            ' without such a sale drop out of the report.
            If optSold.Checked Then
                stbQuery.AppendLine(" (SELECT     tblProductItem.Product_ID, MAX(tblSales.sale_date) AS SaleDate")
                stbQuery.AppendLine(" FROM          tblProductItem INNER JOIN ")
                stbQuery.AppendLine(" tblSales INNER JOIN ")
                stbQuery.AppendLine(" tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id And ")
                stbQuery.AppendLine(" tblSales.shop_id = tblSalesLineItems.shop_id ON ")
                stbQuery.AppendLine(" tblProductItem.Product_Item_ID = tblSalesLineItems.Product_Item_ID ")
                stbQuery.AppendLine(" Where tblSales.shop_id IN (" & lstShopInfo.SelectedIDs & ") ")
                stbQuery.AppendLine(" GROUP BY tblProductItem.Product_ID  ")
                stbQuery.AppendLine(" Having     ('" & dtpAgeingDate.Value.ToString("yyyy-MM-dd") & "' >= CONVERT(datetime, CONVERT(varchar, LEFT(MAX(tblSales.sale_date), 11), 102), 102))) AS c")
                stbQuery.AppendLine(" ON A.product_id = c.Product_ID   LEFT OUTER JOIN ")

            Else
                ' Unsold mode: C lists products that have an item never found in sales line items
                ' for the selected shops, with a null sale date. Last Sale Date and Sale Days are
                ' therefore null, and the inner join keeps only these products.
                stbQuery.AppendLine(" (SELECT DISTINCT    tblProductItem.Product_ID, null AS SaleDate")
                stbQuery.AppendLine(" FROM          tblProductItem ")
                stbQuery.AppendLine(" Where  Product_item_ID not in (select Product_Item_ID from tblSalesLineItems where tblSalesLineItems.shop_id IN (" & lstShopInfo.SelectedIDs & ")))  as c")
                stbQuery.AppendLine(" ON A.product_id = c.Product_ID   LEFT OUTER JOIN ")

            End If

            ' Subquery D gives the highest current retail price across a product's items, and it
            ' fills the Retail Price column.
            stbQuery.AppendLine(" (SELECT     Max(tblDefProductPrice.product_price)AS product_price, tblProductItem.Product_ID ")
            stbQuery.AppendLine(" FROM         tblDefProductPrice INNER JOIN ")
            stbQuery.AppendLine(" tblProductItem ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID ")
            stbQuery.AppendLine(" WHERE(tblDefProductPrice.end_date Is NULL) ")
            stbQuery.AppendLine(" Group by tblProductItem.Product_ID) As D ")
            stbQuery.AppendLine(" on a.Product_ID = d.Product_ID ")
            stbQuery.AppendLine(" order by  a.Product_Code ")

            Application.DoEvents()


            Application.DoEvents()


            Application.DoEvents()
            Application.DoEvents()
            Dim objDalReports As New DALReports
            dt = objDalReports.GetDataTable(stbQuery.ToString)

            ' With no rows, the progress bar is ended, a no-records message is shown, and the grid
            ' keeps its previous data.
            If dt.Rows.Count = 0 Then
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Exit Sub
            End If
            ' Adds one Double column per selected shop, named by its shop code, after the eleven
            ' query columns; ApplyGridSettings' index ranges depend on this order. A name that
            ' already exists is not added twice.
            For Each obj In lstShopInfo.ListItem.SelectedItems
                Dim strColName As String = CType(obj, DataRowView)("Shop Code")
                If Not dt.Columns.Contains(strColName) Then
                    dt.Columns.Add(strColName, GetType(Double))
                End If
            Next
            ' Appended after the shop columns, so Total marks the end of the quantity range and
            ' Total Retail the end of the amount range.
            dt.Columns.Add("Total", GetType(Double))
            dt.Columns.Add("Total Cost", GetType(Double))
            dt.Columns.Add("Total Retail", GetType(Double))

            ' dtTotal has the same columns and is seeded from the first row. Later rows for the
            ' same product are merged into it instead of added.
            Dim dtTotal As DataTable = dt.Clone
            dtTotal.ImportRow(dt.Rows(0))
            dtTotal.Rows(0).Item(dt.Rows(0)("Shop_Code")) = dt.Rows(0)("Closing Inv")
            dtTotal.Rows(0)("Total") = dt.Rows(0)("Closing Inv")
            dtTotal.Rows(0)("Total Cost") = dtTotal.Rows(0)("Total") * dt.Rows(0)("Cost Price")
            dtTotal.Rows(0)("Total Retail") = dtTotal.Rows(0)("Total") * dt.Rows(0)("Retail Price")
            ' The constraint is created as the primary key on Product_ID (column 0), which enables
            ' Rows.Find. Because of this, every later row must be looked up first rather than
            ' imported blindly.
            dtTotal.Constraints.Add(New System.Data.UniqueConstraint("PID", dtTotal.Columns(0), True))
            ' Worked example: a product with 5 at shop S1, 3 at S2 and a cost of 10 first gets S1
            ' = 5, Total = 5 and Total Cost = 50. The second row then sets S2 = 3, Total = 8 and
            ' Total Cost = 80. Total Cost and Total Retail are recomputed from the running total
            ' times the current row's price.
            For Each objRow As DataRow In dt.Rows
                ' Row 0 was already seeded, so it is skipped.
                If dt.Rows.IndexOf(objRow) = 0 Then
                    Continue For
                End If
                Dim row As DataRow = dtTotal.Rows.Find(objRow(0))
                If row Is Nothing Then
                    Dim objNewRow As DataRow
                    objNewRow = dt.NewRow
                    ' The row from dt.NewRow is replaced by objRow itself. The shop quantity and
                    ' totals are therefore written into the source row before ImportRow copies it
                    ' into dtTotal.
                    objNewRow = objRow
                    objNewRow.Item(objRow("Shop_Code")) = objRow("Closing Inv")
                    objNewRow("Total") = objRow("Closing Inv")
                    ' Val of the text form turns a null into 0, so a missing price gives a total
                    ' of 0 instead of an error.
                    objNewRow("Total Cost") = Val(objNewRow("Total").ToString) * Val(objRow("Cost Price").ToString)
                    objNewRow("Total Retail") = Val(objNewRow("Total").ToString) * Val(objRow("Retail Price").ToString)
                    dtTotal.ImportRow(objNewRow)
                Else
                    row.Item(objRow("Shop_Code")) = objRow("Closing Inv")
                    row("Total") = Val(row("Total").ToString) + Val(objRow("Closing Inv").ToString)
                    row("Total Cost") = Val(row("Total").ToString) * Val(objRow("Cost Price").ToString)
                    row("Total Retail") = Val(row("Total").ToString) * Val(objRow("Retail Price").ToString)
                    ' Fills gaps left by the product's first row: a null GRN date or retail price
                    ' is taken from a later shop row. EnumGrid positions match dt's columns, so
                    ' GRNDate is Last GRN Date and Price is Retail Price.
                    If row(EnumGrid.GRNDate) Is DBNull.Value Then
                        row(EnumGrid.GRNDate) = objRow("Last GRN Date")
                    End If
                    If row(EnumGrid.Price) Is DBNull.Value Then
                        row(EnumGrid.Price) = objRow("Retail Price")
                    End If
                End If
            Next
            ' When attributes were chosen, the pivoted table is passed through
            ' MergeProductBasedAttribute, keyed on Product_ID, and the result replaces dtTotal.
            If Len(gstrSelectedAttribute) > 0 Then
                Application.DoEvents()
                Application.DoEvents()
                dtTotal = MergeProductBasedAttribute(dtTotal, "Product_ID", gstrSelectedAttribute)
            End If
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Dim PathPic As String
            ' The Picture column holds 81 by 81 thumbnails loaded from Images\Products under the
            ' parent of the report folder. Rows with no file name are skipped, and a load error
            ' leaves that row's picture empty without stopping the loop. The Using block disposes
            ' the full-size image, so only the thumbnail stays in the table.
            If chkPic.Checked = True Then
                dtTotal.Columns.Add(New DataColumn("Picture", GetType(System.Drawing.Image)))
                PathPic = gstrReportPath & "\.."
                For Each Row As DataRow In dtTotal.Rows
                    Application.DoEvents()
                    If Row("Product Picture").ToString = String.Empty Then
                        Continue For
                    End If
                    Try
                        Using imgFull As Image = Image.FromFile(PathPic + "\Images\Products\" + Row("Product Picture").ToString)
                            Dim thumb As Image = imgFull.GetThumbnailImage(81, 81, Nothing, IntPtr.Zero)
                            Row("Picture") = thumb
                        End Using
                    Catch ex As Exception
                        Continue For
                    End Try
                Next

            End If
            ' RetrieveStructure rebuilds the grid's columns from dtTotal, so ApplyGridSettings
            ' must come after it; the result tab is then brought to the front.
            grdAllRecords.DataSource = dtTotal
            grdAllRecords.RetrieveStructure()
            Application.DoEvents()

            ApplyGridSettings()
            TabPgSummary.SelectedTab = TabPgResult


            'show ageing date in grid title bar
            UiCtrlGridBar2.txtGridTitle.Text = "Inventory Ageing Report for ( " & dtpAgeingDate.Value.ToString(gstrDisplayDateFormat) & " ) "


            EndProgressBar(Me)

        Catch ex As Exception
            EndProgressBar(Me)
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


#Region "Form Events"
    ''' <summary>
    ''' KeyPreview lets the form's KeyDown see Ctrl+X before child controls get it. The security
    ''' list is loaded before ApplySecurity reads it, and the shop list is configured by FillCombos
    ''' before the product selection and report template controls are configured.
    ''' </summary>
    Private Sub frmInventoryAgeingReport_SaleBased__Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            Me.mobjControlList = GetFormSecurityControls(Me.Name)
            Me.GetAllRecords()
            Me.FillCombos()
            Me.ApplySecurity(Utility.EnumDataMode.EOF)

            ctrlProductSelection.ConfigureControl()
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each time the form becomes active, SetShopComboOnMDI is called with False.
    ''' </summary>
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' All data-entry buttons and Exit share this handler and just close the form. ApplySecurity
    ''' disables every one of them except Exit.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnCancel.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnNew.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click

    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form, but only while the Exit button is enabled.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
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
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Entry point for the report; any exception rethrown by ShowResult is shown here as an error
    ''' message.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reruns the whole report and shows any failure as a message.
    ''' </summary>
    Private Sub ddlSortOn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Reruns the whole report and shows any failure as a message.
    ''' </summary>
    Private Sub dtpFromDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


#End Region
#Region " Enum EnumGrid"
    ''' <summary>
    ''' Each member's value must equal its column's position in the query (0 to 10). The member
    ''' count, 11, is where ApplyGridSettings starts the per-shop columns, so adding or reordering
    ''' members shifts every formatted column.
    ''' </summary>
    Private Enum EnumGrid
        ProductID
        ProductCode
        ProductName
        ShopCode
        ClosingInv
        Cost
        Price
        GRNDate
        InvoiceDate
        SaleDays
        Image
    End Enum
#End Region
End Class
