' Builds the screens of a multi-shop article movement report from the shared ObjResult table. The
' Summary radio sums ObjResult's per-row figures into one row per product and binds that to
' grdAllRecords. The Detail radio binds ObjResult as it stands. Both then adjust which grid
' columns are visible and call optQuantity_CheckedChanged. Other handlers act on whatever table
' the grid is bound to at the time: they drop all-zero rows, hide zero-total columns, or load
' saved report options into the form's controls.
Imports Model
Imports System.Data.SqlClient
Partial Public Class frmArticleMovementReportMultipleShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Radio Summary"
    ''' <summary>
    ''' Runs on both checking and unchecking; the empty-ObjResult guard on the next lines applies
    ''' only while Summary is checked.
    ''' </summary>
    Private Sub optSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSummary.CheckedChanged
        If grdAllRecords.RecordCount = 0 Then Exit Sub
        If optSummary.Checked AndAlso ObjResult.Rows.Count <= 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        Dim OpRate As Double
        Dim SIAmt, SIbAmt, ClosingStock, TotSales, OpeningStock, OpeningBQty, OpeningBAmt As Double
        Dim SOQty, SOAmt, SObAmt, NetS, NetSA, NetSBA As Double
        Dim Returnqty, RetAmt, retbAmt, PhyAmt, PhyBAmt As Double
        Dim Salesqty, SalesAmt, SalesBAmt, Phyqty As Double
        Dim Productionqty, ProductionQtyOut As Double
        Dim ProductionAmt, ProductionBAmt As Double
        Dim ProductionAmtOut, ProductionBAmtOut As Double
        Dim SIqty As Double
        Dim ProdPrice As Double
        Dim AAmt, BAmt, CAmt As Double
        Dim tblBeforSummary As New DataTable

        ' Clone copies only the schema, so each summary row has the same columns as ObjResult and
        ' can be bound the same way.
        tblBeforSummary = ObjResult.Clone

        Dim DtRowData As DataRowView
        Dim ProductCode As String = ""
        Dim dv As DataView = ObjResult.DefaultView
        ' Sorting the shared DefaultView puts the rows of one product next to each other, which
        ' the index skip at the end of the loop relies on; the sort stays set on
        ' ObjResult.DefaultView after this method.
        dv.Sort = "Product_number"
        For i As Integer = 0 To dv.Count - 1
            ProductCode = dv.Item(i)("Product_number").ToString
            ' FindRows searches on the sort key, so this returns every row of the current product,
            ' across all shops.
            Dim dvMyRows As DataRowView() = dv.FindRows(ProductCode)
            ' Every total is reset per product so sums never carry over from the previous group.
            ClosingStock = 0
            OpeningStock = 0
            OpeningBQty = 0
            SIqty = 0
            SIAmt = 0
            SIbAmt = 0
            SOQty = 0
            SOAmt = 0
            SObAmt = 0
            Salesqty = 0
            SalesAmt = 0
            SalesBAmt = 0
            Returnqty = 0
            RetAmt = 0
            retbAmt = 0
            Productionqty = 0
            ProductionAmt = 0
            ProductionBAmt = 0
            ProductionQtyOut = 0
            ProductionAmtOut = 0
            ProductionBAmtOut = 0
            Phyqty = 0
            PhyAmt = 0
            PhyBAmt = 0
            NetS = 0
            NetSA = 0
            NetSBA = 0
            TotSales = 0
            OpeningBAmt = 0
            AAmt = 0
            BAmt = 0
            CAmt = 0
            ProdPrice = 0
            OpRate = 0
            For Each DtRowData In dvMyRows
                ClosingStock = ClosingStock + DtRowData("ClosingStock")
                OpeningStock = OpeningStock + DtRowData("OpeningAmt")
                OpeningBQty = OpeningBQty + DtRowData("OpeningBAmt")
                SIqty = SIqty + DtRowData("SI")
                SIAmt = SIAmt + DtRowData("SIAmt")
                SIbAmt = SIbAmt + DtRowData("SIbAmt")
                SOQty = SOQty + DtRowData("SO")
                SOAmt = SOAmt + DtRowData("SOAmt")
                SObAmt = SObAmt + DtRowData("SObAmrt")
                Salesqty = Salesqty + DtRowData("Sales")
                SalesAmt = SalesAmt + DtRowData("SalesAmt")
                SalesBAmt = SalesBAmt + DtRowData("SalesbAmt")
                Returnqty = Returnqty + DtRowData("Retn")
                RetAmt = RetAmt + DtRowData("ReturnAmt")
                retbAmt = retbAmt + DtRowData("ReturnbAmt")
                Productionqty = Productionqty + DtRowData("Production")
                ProductionAmt = ProductionAmt + DtRowData("productionAmt")
                ProductionBAmt = ProductionBAmt + DtRowData("ProductionBAmt")
                ProductionQtyOut = ProductionQtyOut + DtRowData("ProductionOut")
                ProductionAmtOut = ProductionAmtOut + DtRowData("productionOutAmt")
                ProductionBAmtOut = ProductionBAmtOut + DtRowData("ProductionOutBAmt")
                Phyqty = Phyqty + DtRowData("Phy")
                PhyAmt = PhyAmt + DtRowData("PhyAmt")
                PhyBAmt = PhyBAmt + DtRowData("PhyBAmt")
                NetS = NetS + DtRowData("NetS")
                NetSA = NetSA + DtRowData("NetSA")
                NetSBA = NetSBA + DtRowData("NetSBA")
                AAmt = AAmt + DtRowData("A")
                BAmt = BAmt + DtRowData("B")
                CAmt = CAmt + DtRowData("C")
                ProdPrice = ProdPrice + DtRowData("product_price")
                ' OpRate is not summed; it keeps the value of the last row in the group.
                OpRate = DtRowData("OpRate")
            Next

            ' Descriptive columns below come from dv.Item(i), the first row of the group; the
            ' numeric columns take the group totals.
            Dim dr As DataRow = tblBeforSummary.NewRow
            With dr
                .Item("Product_number") = dv.Item(i)("Product_number")
                .Item("ProductCode") = dv.Item(i)("ProductCode").ToString
                .Item("prodname") = dv.Item(i)("prodname").ToString
                .Item("PGroup") = dv.Item(i)("PGroup")
                .Item("ProductCategory") = dv.Item(i)("ProductCategory").ToString
                .Item("ProductSubCat") = dv.Item(i)("ProductSubCat").ToString
                .Item("ClosingStock") = ClosingStock
                .Item("OpeningAmt") = OpeningStock
                .Item("OpeningBAmt") = OpeningBQty
                .Item("SI") = SIqty
                .Item("SIAmt") = SIAmt
                .Item("SIbAmt") = SIbAmt
                .Item("SO") = SOQty
                .Item("SOAmt") = SOAmt
                .Item("SObAmrt") = SObAmt
                .Item("Sales") = Salesqty
                .Item("SalesAmt") = SalesAmt
                .Item("SalesbAmt") = SalesBAmt
                .Item("Retn") = Returnqty
                .Item("ReturnAmt") = RetAmt
                .Item("ReturnbAmt") = retbAmt
                .Item("Production") = Productionqty
                .Item("productionAmt") = ProductionAmt
                .Item("ProductionBAmt") = ProductionBAmt
                .Item("ProductionOut") = ProductionQtyOut
                .Item("productionOutAmt") = ProductionAmtOut
                .Item("ProductionOutBAmt") = ProductionBAmtOut
                .Item("Phy") = Phyqty
                .Item("PhyAmt") = PhyAmt
                .Item("PhyBAmt") = PhyBAmt
                .Item("NetS") = NetS
                .Item("NetSA") = NetSA
                .Item("NetSBA") = NetSBA
                ' Example: opening 100, SIAmt 50, RetAmt 10, ProductionAmt 0, PhyAmt 5, SOAmt 20,
                ' SalesAmt 30, ProductionAmtOut 0 gives TotSales 105; with B at 120, ChangePrice
                ' is 15.
                TotSales = OpeningStock + SIAmt + RetAmt + ProductionAmt - PhyAmt - SOAmt - SalesAmt + ProductionAmtOut
                ' Same balance on the b-amount columns, except both production amounts are added
                ' here, whereas above the production-out amount is added and the production amount
                ' is not.
                OpeningBAmt = OpeningBQty + SIbAmt + retbAmt - PhyBAmt - SObAmt - SalesBAmt + ProductionBAmt + ProductionBAmtOut
                .Item("A") = AAmt
                .Item("B") = BAmt
                .Item("C") = CAmt
                .Item("product_price") = ProdPrice
                .Item("OpRate") = OpRate
                .Item("ChangePrice") = BAmt - TotSales
                .Item("ChangeCost") = CAmt - OpeningBAmt
            End With
            tblBeforSummary.Rows.Add(dr)
            ' Changing the For variable jumps past the rest of the group. Example: a product
            ' occupying sorted rows 0 to 2 gives i = 0 + 3 - 1 = 2, and Next moves to row 3, the
            ' first row of the next product.
            i = i + dvMyRows.Length - 1
        Next
        ' The table is bound, cleared and bound again; the column indexes that follow assume the
        ' grid's columns now follow tblBeforSummary's layout.
        grdAllRecords.DataSource = tblBeforSummary
        grdAllRecords.DataSource = Nothing
        grdAllRecords.DataSource = tblBeforSummary
        ' Net effect of this block: column 1 and column 6 shown; columns 2, 3, 4, 5, 7 and 8
        ' hidden.
        grdAllRecords.RootTable.Columns(1).Visible = True
        grdAllRecords.RootTable.Columns(7).Visible = False
        grdAllRecords.RootTable.Columns(8).Visible = False
        grdAllRecords.RootTable.Columns(5).Visible = False
        grdAllRecords.RootTable.Columns(6).Visible = True
        grdAllRecords.RootTable.Columns(3).Visible = True
        grdAllRecords.RootTable.Columns(4).Visible = True
        grdAllRecords.RootTable.Columns(2).Visible = True
        grdAllRecords.RootTable.Columns(4).Visible = False
        grdAllRecords.RootTable.Columns(2).Visible = False
        grdAllRecords.RootTable.Columns(3).Visible = False
        ' The result tab and the quantity view are only applied when the summary produced rows;
        ' UitabControl_Selecting would refuse the tab otherwise.
        If grdAllRecords.RowCount > 0 Then
            UitabControl.SelectedTab = tabResult
            optQuantity_CheckedChanged(Nothing, Nothing)
        End If
        ApplyGridSettings("")
        ' Product detail options apply only to the per-row view, so they are disabled while the
        ' summary is shown.
        chkProductDetail.Enabled = False
        ' Columns 7, 8 and 5 are hidden again after the calls above, whatever those calls set.
        grdAllRecords.RootTable.Columns(7).Visible = False
        grdAllRecords.RootTable.Columns(8).Visible = False
        grdAllRecords.RootTable.Columns(5).Visible = False
        Me.Cursor = Cursors.Arrow
    End Sub
#End Region
#Region "Radio Detail"
    Private Sub optProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optProductDetail.CheckedChanged
        'this event handler checks for the product details radio button.

        If optProductDetail.Checked AndAlso ObjResult.Rows.Count <= 0 Then Exit Sub
        ' Rebinds the unsummarised ObjResult; because the summary set ObjResult.DefaultView's
        ' sort, the rows may arrive ordered by product number.
        Me.Cursor = Cursors.WaitCursor
        grdAllRecords.DataSource = ObjResult
        grdAllRecords.DataSource = Nothing
        grdAllRecords.DataSource = ObjResult
        chkProductDetail.Enabled = True
        ' Mirrors the summary layout: hides column 1 and shows the per-row columns 5, 7, 8, 10 and
        ' 6.
        grdAllRecords.RootTable.Columns(1).Visible = False
        grdAllRecords.RootTable.Columns(7).Visible = True
        grdAllRecords.RootTable.Columns(8).Visible = True
        grdAllRecords.RootTable.Columns(5).Visible = True
        grdAllRecords.RootTable.Columns(6).Visible = True
        grdAllRecords.RootTable.Columns(3).Visible = False
        grdAllRecords.RootTable.Columns(4).Visible = False
        grdAllRecords.RootTable.Columns(2).Visible = False
        grdAllRecords.RootTable.Columns(10).Visible = True

        If grdAllRecords.RowCount > 0 Then
            UitabControl.SelectedTab = tabResult
            optQuantity_CheckedChanged(Nothing, Nothing)
        End If
        ' Called with no sender so the current state of the product-detail checkbox is applied to
        ' the new binding.
        chkProductDetail_CheckedChanged(Nothing, Nothing)
        Me.Cursor = Cursors.Arrow

    End Sub
#End Region
#Region "Close Button's Click Event Handler"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
#End Region
    ''' <summary>
    ''' Rebuilds the summary from ObjResult by running the Summary handler directly; the summary's
    ''' own guards still apply.
    ''' </summary>
    Private Sub uiddlSummaryColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        optSummary_CheckedChanged(Nothing, Nothing)
    End Sub
    Private Sub UitabControl_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles UitabControl.Selecting
        ' Keeps the user off the result tab while the grid has no rows.
        If e.TabPage.Name = tabResult.Name AndAlso grdAllRecords.RowCount <= 0 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Works on whichever DataTable the grid is bound to, summary or detail, and rebinds a filtered
    ''' copy without touching ObjResult.
    ''' </summary>
    Private Sub btnDeleteRowsEmpty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteRowsEmpty.Click
        Dim ds As Integer = 0
        Dim tbl As New DataTable
        Dim tbl2 As New DataTable
        ds = 0
        tbl = grdAllRecords.DataSource
        tbl2 = tbl.Clone
        For ds = 0 To tbl.Rows.Count - 1
            ' A row is dropped only when all nine listed columns are zero; the amount columns
            ' other than A are not checked, so a row with only amounts non-zero is also dropped.
            If tbl.Rows(ds).Item("ClosingStock") = 0 AndAlso tbl.Rows(ds).Item("SI") = 0 AndAlso tbl.Rows(ds).Item("SO") = 0 AndAlso tbl.Rows(ds).Item("Sales") = 0 AndAlso tbl.Rows(ds).Item("Production") = 0 AndAlso tbl.Rows(ds).Item("ProductionOut") = 0 AndAlso tbl.Rows(ds).Item("Phy") = 0 AndAlso tbl.Rows(ds).Item("A") = 0 AndAlso tbl.Rows(ds).Item("Retn") = 0 Then
            Else
                ' ItemArray copies the values into a new row of the cloned table, since a DataRow
                ' cannot belong to two tables.
                tbl2.Rows.Add(tbl.Rows(ds).ItemArray)
            End If
        Next
        grdAllRecords.DataSource = Nothing
        ' The grid gets only the filtered rows; column visibility is not set again here.
        grdAllRecords.DataSource = tbl2

    End Sub

    ''' <summary>
    ''' The button's caption holds the toggle state: "Hide Zero Cols" means columns are currently
    ''' shown.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer = 0
        If Button1.Text = "Hide Zero Cols" Then
            ' Starts at column 11, so the identifying and descriptive columns before it are never
            ' hidden.
            For i = 11 To grdAllRecords.RootTable.Columns.Count - 1
                ' Val reads leading numeric text of the total row cell; a blank total also yields
                ' 0, so its column is hidden too.
                If Val(grdAllRecords.GetTotalRow().Cells(i).Text) = 0 Then
                    grdAllRecords.RootTable.Columns(i).Visible = False
                Else
                End If
            Next
            Button1.Text = "Show Zero Cols"
        Else
            ' Showing is done by re-running the quantity view rather than unhiding individual
            ' columns.
            optQuantity_CheckedChanged(Nothing, Nothing)
            Button1.Text = "Hide Zero Cols"
        End If
    End Sub

#Region "Report Template"
    ''' <summary>
    ''' The event passes the saved template as a table keyed by option name, with the saved flag in
    ''' Key_Values.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Index 0 restores defaults: from date one month before the server time, to date the
            ' server's date with time stripped.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then 'new
                optNew.Checked = True
                chkProductDetail.Checked = CBool(Utility.Utility.GetSystemConfigurationValue("Product_Detail"))
                optBothView.Checked = True
                optBoth.Checked = True
                dtFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().AddMonths(-1)
                dtToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
                chkProductGroup.Checked = False
            Else
                ' Rows.Find needs tbl to have a primary key. A missing key returns Nothing, and
                ' indexing it throws, as does a flag that cannot convert to Boolean; the catch
                ' shows the message, and controls already set keep their new values.
                If Convert.ToBoolean(tbl.Rows.Find("optNew")("Key_Values")) Then  'new
                    optNew.Checked = True
                End If
                ' A false flag leaves the control unchanged, so only saved true values change the
                ' form.
                If Convert.ToBoolean(tbl.Rows.Find(optOld.Name)("Key_Values")) Then  'Old
                    optOld.Checked = True
                End If
                If Convert.ToBoolean(tbl.Rows.Find(optRetail.Name)("Key_Values")) Then  'Retail
                    optRetail.Checked = True
                End If
                If Convert.ToBoolean(tbl.Rows.Find(optCost.Name)("Key_Values")) Then  ' Cost
                    optCost.Checked = True
                End If
                If Convert.ToBoolean(tbl.Rows.Find(optBothView.Name)("Key_Values")) Then  'Both
                    optBothView.Checked = True
                End If
                If Convert.ToBoolean(tbl.Rows.Find(optQuantity.Name)("Key_Values")) Then  ' Quantity
                    optQuantity.Checked = True
                End If
                If Convert.ToBoolean(tbl.Rows.Find(optAmount.Name)("Key_Values")) Then  'Amount
                    optAmount.Checked = True
                End If
                If Convert.ToBoolean(tbl.Rows.Find(optBoth.Name)("Key_Values")) Then  'Both
                    optBoth.Checked = True
                End If
                If Convert.ToBoolean(tbl.Rows.Find(chkProductGroup.Name)("Key_Values")) Then  'Product Group
                    chkProductGroup.Checked = True
                End If
            End If
        Catch ex As Exception
            ' Errors are reported to the user instead of propagating out of the template control's
            ' event.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
End Class
