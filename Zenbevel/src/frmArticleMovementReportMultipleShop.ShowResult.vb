' Builds a stock movement report across several selected shops and shows it in a grid. It loads
' each item's closing balance for the day before the start date, then loads product details joined
' to stock movements for the chosen shops and date range. The two tables are linked by
' Product_Item_ID inside one DataSet. For each product row, ShowResult sums the linked balances
' into an opening quantity and replaces null movements with zero. It then derives the closing
' quantity A, its price and cost values B and C, and the differences between those values and the
' totals built from movement amounts. The grid's LoadingRow handler then fills selected attribute
' cells and highlights chosen rows as they are drawn.
Imports Zenbevel.Library.DAL
Partial Public Class frmArticleMovementReportMultipleShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral


    ''' <summary>
    ''' Reads the shop list and both date pickers and writes the finished table to the form-level
    ''' ObjResult, which becomes the grid's data source. On any failure it restores the progress bar
    ''' and Exit button before the exception leaves.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim index As Integer
            Dim newCS As Double
            Dim DsVouchers As DataSet
            Dim dtStockOpening As DataTable
            Dim Relation As DataRelation

            ShowProgressBar("", Me)
            Application.DoEvents()

            ' Exit stays disabled while the repeated DoEvents calls let UI messages through during
            ' the load. Both the normal path and the Catch enable it again.
            btnExit.Enabled = False


            DsVouchers = New DataSet
            Application.DoEvents()


            Application.DoEvents()
            ' The opening table must be in DsVouchers before the relation is built, because a
            ' DataRelation can only join tables that belong to the same DataSet.
            dtStockOpening = GetStockOpening()
            DsVouchers.Tables.Add(dtStockOpening)
            Application.DoEvents()


            Dim strSQL As String = ""

            ' Products come from getProductInformation through an inner join, so only items it
            ' returns appear. Movements are left-joined, so an item with no movement in the range
            ' gets NULL in every TransStock column, and the loop below zeroes those. The
            ' convert(money,0) columns give writable placeholders that the loop fills. NetS, NetSA
            ' and NetSBA are computed in SQL and come back NULL when either operand is NULL.
            strSQL = " SELECT TOP 100 PERCENT ProductActicle.Product_Item_ID, " & _
                  " ProductActicle.PGroup, ProductActicle.Category ProductCategory, ProductActicle.SubCat ProductSubCat, " & _
                  " ProductActicle.Product_number, ProductActicle.ProductCode, ProductActicle.prodname, " & _
                  " ProductActicle.field_code AS [Size], ProductActicle.combname, " & _
                  " ProductActicle.product_price, ProductActicle.Avg_Cost_Price , TransStock.SI, TransStock.SIAmt, " & _
                  " TransStock.SIbAmt, TransStock.SO, TransStock.SOAmt, TransStock.SObAmrt, TransStock.Sales, TransStock.SalesAmt, TransStock.SalesbAmt," & _
                  " TransStock.Retn, TransStock.ReturnAmt, TransStock.ReturnbAmt, " & _
                  " TransStock.Sales - TransStock.Retn AS NetS, TransStock.SalesAmt - TransStock.ReturnAmt AS NetSA, TransStock.SalesbAmt - TransStock.ReturnbAmt AS NetSBA, TransStock.Production, TransStock.productionAmt, " & _
                  " TransStock.ProductionBAmt, TransStock.ProductionOut, TransStock.productionOutAmt, TransStock.ProductionOutBAmt, TransStock.Phy , TransStock.PhyAmt, TransStock.PhyBAmt,convert(money,0) as ChangePrice," & _
                  "convert(money,0) as ChangeCost, convert(money,0) as A, convert(money,0) as B, convert(money,0) as C, convert(money,0) as OpeningAmt, convert(money,0) as OpeningBAmt, convert(money,0) as ClosingStock, ProductActicle.Rate as OPRate, ProductActicle.OpRate as OpRate1, ProductActicle.OpPrice as OpPrice " & _
                  " FROM dbo.tblProductItem INNER JOIN ( " & getProductInformation() & ") ProductActicle ON" & _
                  " dbo.tblProductItem.Product_Item_ID = ProductActicle.Product_Item_ID " & _
                  " LEFT OUTER JOIN  ( " & funGetStockMovement(UilstShop.SelectedIDs, dtFromDate.Value, dtToDate.Value) & ") TransStock ON dbo.tblProductItem.Product_Item_ID = TransStock.Product_Item_ID  " & _
                  " ORDER BY ProductActicle.Product_Item_ID, ProductActicle.Product_number, ProductActicle.ProductCode, ProductActicle.field_code, ProductActicle.combname "

            Dim ObjDAL As New DALReports
            Application.DoEvents()


            Application.DoEvents()
            ObjResult = ObjDAL.GetDataTable(strSQL)
            DsVouchers.Tables.Add(ObjResult)

            Application.DoEvents()
            ' Product rows are the parents and opening-balance rows are the children. Passing
            ' False creates no unique or foreign-key constraint, so a repeated Product_Item_ID
            ' among the parents, or an opening row with no matching product, does not raise an
            ' error.
            Relation = New DataRelation("MyRelation", ObjResult.Columns("Product_Item_ID"), dtStockOpening.Columns("Product_Item_ID"), False)
            DsVouchers.Relations.Add(Relation)
            Dim CR() As DataRow

            For index = 0 To ObjResult.Rows.Count - 1
                Application.DoEvents()
                ' Each product row can have several opening rows, one per returned balance row.
                ' Their ClosingQty values are added, so child rows of 4 and 6 give ClosingStock
                ' 10.
                CR = ObjResult.Rows(index).GetChildRows("MyRelation")
                If CR.Length > 0 Then
                    newCS = 0
                    For Each Row As DataRow In CR
                        newCS += Row("ClosingQty")
                    Next

                Else
                    ' A product with no opening row starts from zero stock.
                    newCS = 0
                End If
                Application.DoEvents()
                ObjResult.Rows(index).Item("ClosingStock") = newCS
                ' Opening values price the summed quantity: ClosingStock 10 with OpPrice 12 gives
                ' OpeningAmt 120. OpeningBAmt uses OpRate1, the alias of ProductActicle.OpRate.
                ObjResult.Rows(index).Item("OpeningAmt") = newCS * ObjResult.Rows(index).Item("OpPrice")
                ObjResult.Rows(index).Item("OpeningBAmt") = newCS * ObjResult.Rows(index).Item("OpRate1")
                Application.DoEvents()


                ' Quantity columns from the left join must be zero rather than DBNull before the A
                ' expression adds and subtracts them.
                If IsDBNull(ObjResult.Rows(index).Item("SI")) Then
                    ObjResult.Rows(index).Item("SI") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("Retn")) Then
                    ObjResult.Rows(index).Item("Retn") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("Production")) Then
                    ObjResult.Rows(index).Item("Production") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("Phy")) Then
                    ObjResult.Rows(index).Item("Phy") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("SO")) Then
                    ObjResult.Rows(index).Item("SO") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("Sales")) Then
                    ObjResult.Rows(index).Item("Sales") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("ProductionOut")) Then
                    ObjResult.Rows(index).Item("ProductionOut") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("NetS")) Then
                    ObjResult.Rows(index).Item("NetS") = 0
                End If

                Application.DoEvents()
                ' Example: opening 10, SI 5, Retn 2, Production 0, Phy 1, SO 3, Sales 4,
                ' ProductionOut 0 gives A = 10 + 5 + 2 + 0 - 1 - 3 - 4 + 0 = 9. Phy is the shortage
                ' (system less physical) and ProductionOut is negative.
                ObjResult.Rows(index).Item("A") = ObjResult.Rows(index).Item("ClosingStock") + ObjResult.Rows(index).Item("SI") + ObjResult.Rows(index).Item("Retn") + ObjResult.Rows(index).Item("Production") - ObjResult.Rows(index).Item("Phy") - ObjResult.Rows(index).Item("SO") - ObjResult.Rows(index).Item("Sales") + ObjResult.Rows(index).Item("ProductionOut")

                ' Price-side amount columns are zeroed here because dblOPAmt sums them.
                If IsDBNull(ObjResult.Rows(index).Item("OpeningAmt")) Then
                    ObjResult.Rows(index).Item("OpeningAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("SIAmt")) Then
                    ObjResult.Rows(index).Item("SIAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("ReturnAmt")) Then
                    ObjResult.Rows(index).Item("ReturnAmt") = 0
                End If
                Application.DoEvents()
                If IsDBNull(ObjResult.Rows(index).Item("productionAmt")) Then
                    ObjResult.Rows(index).Item("productionAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("PhyAmt")) Then
                    ObjResult.Rows(index).Item("PhyAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("SOAmt")) Then
                    ObjResult.Rows(index).Item("SOAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("SalesAmt")) Then
                    ObjResult.Rows(index).Item("SalesAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("productionOutAmt")) Then
                    ObjResult.Rows(index).Item("productionOutAmt") = 0
                End If

                Application.DoEvents()
                If IsDBNull(ObjResult.Rows(index).Item("NetSA")) Then
                    ObjResult.Rows(index).Item("NetSA") = 0
                End If


                Application.DoEvents()
                ObjResult.Rows(index).Item("A") = ObjResult.Rows(index).Item("ClosingStock") + ObjResult.Rows(index).Item("SI") + ObjResult.Rows(index).Item("Retn") + ObjResult.Rows(index).Item("Production") - ObjResult.Rows(index).Item("Phy") - ObjResult.Rows(index).Item("SO") - ObjResult.Rows(index).Item("Sales") + ObjResult.Rows(index).Item("ProductionOut")


                ' Cost-side amount columns are zeroed here because dblBOAmt and ChangeCost depend
                ' on them.
                If IsDBNull(ObjResult.Rows(index).Item("OpeningBAmt")) Then
                    ObjResult.Rows(index).Item("OpeningBAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("SIbAmt")) Then
                    ObjResult.Rows(index).Item("SIbAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("ReturnbAmt")) Then
                    ObjResult.Rows(index).Item("ReturnbAmt") = 0
                End If
                Application.DoEvents()
                If IsDBNull(ObjResult.Rows(index).Item("ProductionBAmt")) Then
                    ObjResult.Rows(index).Item("ProductionBAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("PhyBAmt")) Then
                    ObjResult.Rows(index).Item("PhyBAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("SObAmrt")) Then
                    ObjResult.Rows(index).Item("SObAmrt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("SalesbAmt")) Then
                    ObjResult.Rows(index).Item("SalesbAmt") = 0
                End If
                Application.DoEvents()
                If IsDBNull(ObjResult.Rows(index).Item("ProductionOutBAmt")) Then
                    ObjResult.Rows(index).Item("ProductionOutBAmt") = 0
                End If
                If IsDBNull(ObjResult.Rows(index).Item("NetSBA")) Then
                    ObjResult.Rows(index).Item("NetSBA") = 0
                End If
                Application.DoEvents()
                ' This holds an amount: opening value plus movement
                ' amounts, with the signs used for A. The B variant below does the same for the
                ' cost side.
                Dim dblOPAmt As Double = (ObjResult.Rows(index).Item("OpeningAmt") + ObjResult.Rows(index).Item("SIAmt") + ObjResult.Rows(index).Item("ReturnAmt") + ObjResult.Rows(index).Item("productionAmt") - ObjResult.Rows(index).Item("PhyAmt") - ObjResult.Rows(index).Item("SOAmt") - ObjResult.Rows(index).Item("SalesAmt") + ObjResult.Rows(index).Item("productionOutAmt"))
                Dim dblBOAmt As Double = (ObjResult.Rows(index).Item("OpeningBAmt") + ObjResult.Rows(index).Item("SIbAmt") + ObjResult.Rows(index).Item("ReturnbAmt") + ObjResult.Rows(index).Item("ProductionBAmt") - ObjResult.Rows(index).Item("PhyBAmt") - ObjResult.Rows(index).Item("SObAmrt") - ObjResult.Rows(index).Item("SalesbAmt") + ObjResult.Rows(index).Item("ProductionOutBAmt"))
                ' B values the closing quantity at Product_Price and C at the OPRate column, so A
                ' 9 with price 12 and rate 8 gives B 108 and C 72. The lookup "OpRate" matches
                ' "OPRate" because DataTable column lookup ignores case when only one column
                ' matches. A zero A writes zeros directly.
                If ObjResult.Rows(index).Item("A") <> 0 Then
                    ObjResult.Rows(index).Item("B") = ObjResult.Rows(index).Item("A") * ObjResult.Rows(index).Item("Product_Price")
                    ObjResult.Rows(index).Item("C") = ObjResult.Rows(index).Item("A") * ObjResult.Rows(index).Item("OpRate")
                Else
                    ObjResult.Rows(index).Item("B") = 0
                    ObjResult.Rows(index).Item("C") = 0
                End If
                Application.DoEvents()
                ' ChangePrice is the closing quantity at current price minus the value built from
                ' movements. Example: A = 7, price 12 gives B = 84; if dblOPAmt is 80, ChangePrice
                ' is 4.
                ObjResult.Rows(index).Item("ChangePrice") = ObjResult.Rows(index).Item("B") - dblOPAmt
                ' Works like ChangePrice on the cost side. For example, C 72 less a dblBOAmt of 70
                ' gives ChangeCost 2.
                ObjResult.Rows(index).Item("ChangeCost") = ObjResult.Rows(index).Item("C") - dblBOAmt

            Next

            ' Attribute columns are added only when some are selected. The merge returns a table
            ' keyed on Product_Item_ID that replaces ObjResult, so the grid binds to the merged
            ' table.
            If Len(gstrSelectedAttribute) > 0 Then
                ObjResult = MergeProductAttribute(ObjResult, "Product_Item_ID", gstrSelectedAttribute)
            End If

            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = ObjResult

            ' The result tab opens only when there are rows, so an empty report leaves the current
            ' tab in view.
            If grdAllRecords.RowCount > 0 Then
                UitabControl.SelectedTab = tabResult
            End If
            ' These lines address columns by position. Any change to the column order in the
            ' SELECT list or the grid layout shifts which of the 32 columns from 11 to 42 they
            ' make visible.
            grdAllRecords.RootTable.Columns(11).Visible = True
            grdAllRecords.RootTable.Columns(12).Visible = True
            grdAllRecords.RootTable.Columns(13).Visible = True
            grdAllRecords.RootTable.Columns(14).Visible = True
            grdAllRecords.RootTable.Columns(15).Visible = True
            grdAllRecords.RootTable.Columns(16).Visible = True
            grdAllRecords.RootTable.Columns(17).Visible = True
            grdAllRecords.RootTable.Columns(18).Visible = True
            grdAllRecords.RootTable.Columns(19).Visible = True
            grdAllRecords.RootTable.Columns(20).Visible = True
            grdAllRecords.RootTable.Columns(21).Visible = True
            grdAllRecords.RootTable.Columns(22).Visible = True
            grdAllRecords.RootTable.Columns(23).Visible = True
            grdAllRecords.RootTable.Columns(24).Visible = True
            grdAllRecords.RootTable.Columns(25).Visible = True
            grdAllRecords.RootTable.Columns(26).Visible = True
            grdAllRecords.RootTable.Columns(27).Visible = True
            grdAllRecords.RootTable.Columns(28).Visible = True
            grdAllRecords.RootTable.Columns(29).Visible = True
            grdAllRecords.RootTable.Columns(30).Visible = True
            grdAllRecords.RootTable.Columns(31).Visible = True
            grdAllRecords.RootTable.Columns(32).Visible = True
            grdAllRecords.RootTable.Columns(33).Visible = True
            grdAllRecords.RootTable.Columns(34).Visible = True
            grdAllRecords.RootTable.Columns(35).Visible = True
            grdAllRecords.RootTable.Columns(36).Visible = True
            grdAllRecords.RootTable.Columns(37).Visible = True
            grdAllRecords.RootTable.Columns(38).Visible = True
            grdAllRecords.RootTable.Columns(39).Visible = True
            grdAllRecords.RootTable.Columns(40).Visible = True
            grdAllRecords.RootTable.Columns(41).Visible = True
            grdAllRecords.RootTable.Columns(42).Visible = True

            ' Runs the quantity option handler directly with Nothing arguments after every column
            ' has been made visible. This way its display choices and the grid settings below are
            ' applied last.
            optQuantity_CheckedChanged(Nothing, Nothing)
            ApplyGridSettings("")

            EndProgressBar(Me)
            btnExit.Enabled = True
        Catch ex As Exception

            ' Cleanup matches the normal path, and then the exception goes to the caller.
            EndProgressBar(Me)
            btnExit.Enabled = True
            Throw ex
        End Try

    End Sub

    
    ''' <summary>
    ''' Asks for closing balances one day before the start date, so they act as the opening stock
    ''' for the report range. For example, a start date of the 10th asks for the 9th in yyyy-MM-dd
    ''' form. The other arguments are the selected shop IDs, the count of selected shops and the
    ''' literal 'ALL'.
    ''' </summary>
    Private Function GetStockOpening() As DataTable
        Dim dtOP As DataTable
        Dim objDAL As DALReports
        Dim strSQL As String
        strSQL = "Exec SP_Get_ItemClosingBalance_MultipleShops '" & _
                Format(DateAdd(DateInterval.Day, -1, dtFromDate.Value.Date), "yyyy-MM-dd") & "', '" & UilstShop.SelectedIDs & "'," & UilstShop.ListItem.SelectedItems.Count & ", 'ALL' "
        objDAL = New DALReports
        dtOP = New DataTable
        dtOP = objDAL.GetDataTable(strSQL)
        Return dtOP
    End Function

    
    
    ''' <summary>
    ''' Acts only on data records, not on group or header rows. Each name in the comma-separated
    ''' gstrSelectedAttribute must match both a grid cell and a column of the bound row, because the
    ''' value is copied from the DataRowView into the cell of the same name.
    ''' </summary>
    Private Sub grdAllRecords_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAllRecords.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            Try
                Dim Strtmp As String
                Dim strempvalue As String()

                If gstrSelectedAttribute.Length > 0 Then
                    strempvalue = gstrSelectedAttribute.Split(",")

                    For Each strTmp In strempvalue
                        e.Row.Cells(strTmp).Value = CType(e.Row.DataRow, System.Data.DataRowView)(strTmp)
                    Next
                End If

                Dim strValues As String()
                strValues = Nothing
                ' RowIndex is a comma-separated list compared as text with each row's first cell.
                ' For example, "3,7" gives objFormatStyle to SelectedColumn in rows whose first
                ' cell reads "3" or "7". An empty RowIndex skips the highlighting.
                If RowIndex.Length > 0 Then
                    strValues = Me.RowIndex.Split(",")

                    Dim strItem As String
                    For Each strItem In strValues
                        If strItem = e.Row.Cells(0).Text Then
                            e.Row.Cells(Me.SelectedColumn).FormatStyle = Me.objFormatStyle
                        End If
                    Next
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End If

    End Sub
End Class
