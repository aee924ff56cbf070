' Builds a per-shop stock audit. GetAllRecords loads one row per shop with its count of active
' product items and its system inventory quantity, binds that table to the Janus grid, and
' ApplyGridSettings formats it and adds totals. When Fill is pressed, ShowResult walks the bound
' table for all shops or only those chosen in lstShopInfo. For each, it calls
' GetShopPhysicalInventory, which rebuilds the shop's stock from a base date through the server's
' current date, and writes that figure and its difference from the system quantity back into the
' same rows. Load must fetch the security controls before ApplySecurity reads them, and ShowResult
' depends on the table GetAllRecords bound.
Imports System.Text

Public Class frmShopInventoryAudit
    Implements IGeneral
    ''' <summary>
    ''' Security controls granted to this form, keyed by control name; filled on Load and read by
    ''' ApplySecurity to decide whether export and print stay enabled.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    Private strQry As System.Text.StringBuilder
    Dim pbDateFormat As String = "yyyy-MM-dd"

#Region "IGeneral Interface Implementation"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub


    ''' <summary>
    ''' Only the shop list needs setting up; Condition is ignored.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs one aggregate query and copies its rows into a new table whose seven columns match
    ''' EnumGrid's order; the Physical Inventory and Difference columns stay empty until ShowResult
    ''' fills them.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            ' The query also groups by sort_order and product status, and HAVING status = 1 then
            ' keeps only items of active products, so ProductCount and ShopInventory cover active
            ' items and a shop with none gets no row; ISNULL counts a missing quantity as 0 in the
            ' sum.
            Dim strSQL As String = "SELECT   tblShopProductInventory.shop_id as ShopID, tblDefShops.shop_name as Shop, " _
            & "COUNT(tblShopProductInventory.Product_Item_ID) AS ProductCount, " _
            & "SUM(ISNULL(tblShopProductInventory.quantity, 0)) AS ShopInventory " _
            & "FROM tblDefShops Inner JOIN tblShopProductInventory " _
            & "ON tblDefShops.shop_id = tblShopProductInventory.shop_id  INNER JOIN " _
            & "tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " _
            & "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " _
            & "GROUP BY tblShopProductInventory.shop_id,tblDefShops.shop_name, tblDefShops.sort_order, tblDefProducts.status " _
            & "HAVING (tblDefProducts.status = 1) " _
            & "ORDER BY tblDefShops.sort_order"

            ' The query runs through the reporting data layer, which returns the whole result as
            ' one table.
            Dim objrds As DAL.DALReports = New DAL.DALReports
            Dim dt As DataTable = objrds.GetDataTable(strSQL)
            Dim dr As DataRow
            Dim dt1 As New DataTable
            Dim dc As DataColumn

            ' Sr.No is numbered by the table itself: AutoIncrement with seed 1 and step 1 gives 1,
            ' 2, 3 in the order rows are added, which is the query's sort_order order.
            dc = New DataColumn("Sr.No", GetType(Integer))
            dc.AutoIncrement = True
            dc.AutoIncrementSeed = 1
            dc.AutoIncrementStep = 1
            dt1.Columns.Add(dc)

            dc = New DataColumn("ShopID", GetType(Integer))
            dt1.Columns.Add(dc)

            dc = New DataColumn("Shop", GetType(String))
            dt1.Columns.Add(dc)

            dc = New DataColumn("Product Count", GetType(Integer))
            dt1.Columns.Add(dc)

            dc = New DataColumn("Shop Inventory", GetType(Double))
            dt1.Columns.Add(dc)

            dc = New DataColumn("Physical Inventory", GetType(Double))
            dt1.Columns.Add(dc)

            dc = New DataColumn("Difference", GetType(Double))
            dt1.Columns.Add(dc)

            ' With no rows the grid is not bound, so the grid settings and the title are not
            ' applied either.
            If dt.Rows.Count > 0 Then

                For Each r As DataRow In dt.Rows
                    dr = dt1.NewRow
                    ' Source columns are 0 ShopID, 1 Shop, 2 ProductCount and 3 ShopInventory;
                    ' targets are shifted by one for Sr.No, so the count lands in 3 and the
                    ' inventory in 4 whatever order the assignments run in.
                    dr(1) = r.Item(0)
                    dr(2) = r.Item(1)
                    dr(4) = r.Item(3)
                    dr(3) = r.Item(2)
                    dt1.Rows.Add(dr)
                Next

                grdAllRecords.DataSource = dt1
                ' RetrieveStructure rebuilds the grid's columns from dt1, so ApplyGridSettings
                ' must come after it because it addresses those columns by position.
                grdAllRecords.RetrieveStructure()
                ApplyGridSettings()
                UiCtrlGridBar1.txtGridTitle.Text = "Shop Inventory Summary Report."
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Column positions follow the table built in GetAllRecords: 1 ShopID, 3 product count, 4
    ''' system inventory, 5 computed inventory, 6 difference.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(1).Visible = False 'shop id

            grdAllRecords.RootTable.Columns(1).FormatString = "" 'shop id
            ' gintQtyRound sets the decimal places for quantities: 0 gives ###,###,##0, while 2
            ' appends a point and two zeros to give ###,###,##0.00; the same pattern is used for
            ' cell text and for total text.
            grdAllRecords.RootTable.Columns(4).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound)) ' shop inventory
            grdAllRecords.RootTable.Columns(4).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound)) ' shop inventory
            grdAllRecords.RootTable.Columns(6).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound)) ' difference
            grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound)) ' difference
            grdAllRecords.RootTable.Columns(5).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound)) ' Physical inv
            grdAllRecords.RootTable.Columns(5).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound)) ' Physical inv
            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound)) ' product count
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound)) 'product count

            ' Summing these four columns gives the report's grand totals row.
            grdAllRecords.RootTable.Columns(4).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum ' shop inventory
            grdAllRecords.RootTable.Columns(6).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum ' difference
            grdAllRecords.RootTable.Columns(5).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum ' Physical Inv
            grdAllRecords.RootTable.Columns(3).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum 'product count


            ' Far alignment pushes the numbers to the trailing edge so their digits line up.
            grdAllRecords.RootTable.Columns(4).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(6).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(5).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(3).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            ' Errors here are shown to the user instead of being rethrown, so a failure in
            ' formatting does not stop GetAllRecords or Load.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Both branches select the first shop item; a Product_Detail setting of "1" only hides the
    ''' list.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

        If (GetSystemConfigurationValue("Product_Detail") = "1") Then

            lstShopInfo.Visible = False
            lstShopInfo.ListItem.SelectedIndex = 0

        Else
            lstShopInfo.Visible = True
            lstShopInfo.ListItem.SelectedIndex = 0

        End If


    End Sub

    ''' <summary>
    ''' BOF and None disable all four navigation buttons and EOF enables them; any other mode leaves
    ''' them unchanged. This form calls it only with None, from ApplySecurity.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            Select Case mode
                Case EnumDataMode.BOF
                    btnFirst.Enabled = False

                    btnPrevious.Enabled = False

                    btnNext.Enabled = False

                    btnLast.Enabled = False

                Case EnumDataMode.EOF
                    btnFirst.Enabled = True

                    btnPrevious.Enabled = True

                    btnNext.Enabled = True

                    btnLast.Enabled = True

                Case EnumDataMode.None
                    btnFirst.Enabled = False

                    btnPrevious.Enabled = False

                    btnNext.Enabled = False

                    btnLast.Enabled = False
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mode is ignored: every editing button is disabled whatever the mode. Export and print stay
    ''' enabled only when the security list holds an entry for them, so mobjControlList must be
    ''' loaded first; if it is Nothing the lookup throws and the exception goes to the caller.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.None)
            With grdAllRecords
                .Enabled = True
            End With
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' There is no input to validate, so it always returns True.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    ''' <summary>
    ''' Save, Update and Delete have no body, so each returns False, the default value of Boolean.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
#End Region

#Region "User Defined Function"

    ''' <summary>
    ''' Works on the DataTable already bound to the grid, so GetAllRecords must have bound rows
    ''' first. Each row's computed inventory and difference are written in place, and the grid is
    ''' then refreshed from the changed table.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Call ShowProgressBar("", Me)
            ' DoEvents lets the form repaint and the progress bar update while the per-shop
            ' queries run on the UI thread.
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Dim dt As DataTable = Me.grdAllRecords.DataSource
            If dt.Rows.Count > 0 Then
                Dim InventoryQty As Double = 0
                For Each r As DataRow In dt.Rows
                    Application.DoEvents()
                    InventoryQty = 0
                    ' With ChkAll checked every shop row is recalculated; otherwise only rows
                    ' whose shop is selected in lstShopInfo get values.
                    If ChkAll.Checked Then
                        Application.DoEvents()
                        Application.DoEvents()
                        Application.DoEvents()
                        Application.DoEvents()
                        Application.DoEvents()
                        Application.DoEvents()
                        ' Val turns the ShopID cell's text into a number, which is passed on as a
                        ' Long.
                        InventoryQty = GetShopPhysicalInventory(Val(r.Item(1).ToString))
                        ' A computed total of exactly 0 is stored as DBNull, so the cell shows
                        ' blank rather than 0.
                        r.Item(5) = IIf(InventoryQty = 0, DBNull.Value, InventoryQty)
                        ' Difference is the computed figure minus the system quantity: computed
                        ' 120 and system 150 give -30, a shortage; equal figures give 0, and the
                        ' next line then blanks the cell.
                        r.Item(6) = Val(r.Item(5).ToString) - Val(r.Item(4).ToString)
                        r.Item(6) = IIf(r.Item(6) = 0, DBNull.Value, r.Item(6))
                    ElseIf Not ChkAll.Checked Then
                        Application.DoEvents()
                        ' An empty selection falls back to the first list item, so at least one
                        ' shop is always matched.
                        If Me.lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                            Me.lstShopInfo.ListItem.SelectedIndex = 0
                        End If
                        ' SelectedIDs is a comma-separated list of shop ids. Each row is cleared
                        ' first, so rows for shops not in the list show no values from an earlier run.
                        r.Item(5) = DBNull.Value
                        r.Item(6) = DBNull.Value
                        ' Each selected id is compared with this row's ShopID; the inner loop runs
                        ' for every row, so three selected shops and ten rows make thirty
                        ' comparisons, but only matching rows are queried.
                        Dim ShopArr() As String = Me.lstShopInfo.SelectedIDs.Split(",")
                        For Each strShopID As String In ShopArr
                            Application.DoEvents()
                            Application.DoEvents()
                            Application.DoEvents()
                            ' The string id is compared with the integer cell through VB's loose
                            ' comparison, so "12" matches a ShopID of 12.
                            If strShopID = r.Item(1) Then
                                InventoryQty = GetShopPhysicalInventory(CLng(r.Item(1)))
                                r.Item(5) = IIf(InventoryQty = 0, DBNull.Value, InventoryQty)
                                r.Item(6) = Val(r.Item(5).ToString) - Val(r.Item(4).ToString)
                                r.Item(6) = IIf(r.Item(6) = 0, DBNull.Value, r.Item(6))
                            End If
                        Next
                    End If
                Next
                ' Refetch re-reads the modified rows so the grid, including its totals, shows the
                ' new values.
                Me.grdAllRecords.Refetch()
                Call EndProgressBar(Me)
            End If
        Catch ex As Exception
            ' The progress bar is closed before rethrowing so it does not stay on screen after a
            ' failure.
            Call EndProgressBar(Me)
            Throw ex
        Finally
            ' The cursor is reset on every exit path, whether the run succeeded or failed.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Member order matches the column positions of the grid table, SrNo 0 through Difference 6.
    ''' </summary>
    Private Enum EnumGrid
        SrNo
        ShopID
        Shop
        ProductCount
        ShopInventory
        PhysicalInventory
        Difference
    End Enum
#End Region

#Region "Events"

    ''' <summary>
    ''' Security controls must be read before ApplySecurity runs, and the grid is loaded before the
    ''' shop list and the report template are set up.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords()
            FillCombos()
            ApplySecurity(EnumDataMode.None)
            Me.UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all six editing and exit buttons, and pressing any of them closes the
    ''' form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnExit.Click, btnNew.Click, btnSave.Click, btnDelete.Click, btnUpdate.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' Navigation does nothing here: the handler is empty, and ApplySecurity keeps these buttons
    ''' disabled.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click

    End Sub


    Private Sub frmDefCity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' = binds tighter than And, so this tests that Control is held and the key is X;
            ' Ctrl+X closes the form only while Exit is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize


    End Sub

    ''' <summary>
    ''' Like btnFill_Click, it recalculates through ShowResult and shows any error as a message
    ''' instead of propagating it.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates the whole grid through ShowResult; errors become a message.
    ''' </summary>
    Private Sub ddlSortOn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates the whole grid through ShowResult; errors become a message.
    ''' </summary>
    Private Sub dtpFromDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    'for calculating physical inventory
    Private Function GetShopPhysicalInventory(ByVal ShopID As Long) As Double
        ' Returns a shop's computed stock over active products: a base figure plus production,
        ' received transfers, adjustments and the negated return total, minus net dispatches and
        ' sales. Each movement is summed per product item from the base date through the server's
        ' current date.
        Try
            ' The base date is the day after the shop's latest closed check, so the checked day
            ' itself is not counted again; with no closed checks MAX gives NULL, which sends
            ' control to the business start date branch.
            Dim strSQL As String = "Select DATEADD(Day,1,Max(Check_Date)) as Check_Date from tblPhysicalInventoryChecks WHERE Shop_ID = " & ShopID & " AND Status = 'Close'"
            Dim objDAL As New DAL.DALReports
            Dim dr As DataRow = objDAL.ReturnDataRow(strSQL, Nothing)
            Dim Check_Date As DateTime
            ' When a closed check exists, each product's closing_inv is the opening figure and the
            ' movements are added on top of it.
            If dr IsNot Nothing AndAlso Not IsDBNull(dr(0)) Then
                Check_Date = CDate(dr(0))
                ' Each LEFT JOIN subquery sums one kind of movement per product item, limited to
                ' this shop by HAVING, and ISNULL turns a missing movement into 0. Stock out is a
                ' transfer's dispatched quantity minus what its chained follow-on transfers (via
                ' tblStrChain.next_str_id) dispatched. Returns are summed and negated, so a return
                ' line with qty -2 adds 2. Sales dates are cut to their yyyy-MM-dd text (style
                ' 120), so the whole current server day is included.
                strSQL = "SELECT  SUM(ISNULL(tblShopProductInventory.closing_inv, 0) " _
                & "+ ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0)  - ISNULL(SO.STockOut, 0) " _
                & "+ ISNULL(S_Adjustment.Adjustment, 0) - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0)) AS ClosingStock " _
                & "FROM tblShopProductInventory " _
                & "INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID " _
                & "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " _
                & "LEFT OUTER JOIN (SELECT     tblStrs.receive_shop_id AS ShopID, " _
                & "tblStrItems.Product_Item_ID, " _
                & "SUM(tblStrItems.receive_quantity) AS STockIn " _
                & "FROM          tblStrs INNER JOIN " _
                & "tblStrItems ON tblStrs.str_id = tblStrItems.str_id " _
                & "WHERE      (tblStrs.receive_date " _
                & "BETWEEN '" & Format(Check_Date, "yyyy-MM-dd") & "' AND '" & Format(DAL.CBOCollectionDAL.GetServerDateTime(), "yyyy-MM-dd") & "') " _
                & "AND (tblStrs.receive_status = 'Received') " _
                & "GROUP BY tblStrs.receive_shop_id, tblStrItems.Product_Item_ID " _
                & "HAVING      (tblStrs.receive_shop_id = " & ShopID & ")) SI " _
                & "ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID " _
                & "LEFT OUTER JOIN (SELECT     tblStrs.dispatch_shop_id AS ShopID, " _
                & "tblStrItems.Product_Item_ID, " _
                & "ISNULL(SUM(tblStrItems.dispatch_quantity), 0) - ISNULL(SUM(ChildStrs.ChildStrQty), 0) AS STockOut " _
                & "FROM          tblStrs INNER JOIN " _
                & "tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN " _
                & "(SELECT     tblStrChain.str_id AS ParentStrID, " _
                & "tblStrItems.Product_Item_ID, " _
                & "SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " _
                & "FROM          tblStrItems INNER JOIN " _
                & "tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " _
                & "tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id " _
                & "WHERE      (tblStrs.dispatch_status = 'Dispatched' OR " _
                & "tblStrs.dispatch_status = 'Inventory Update' OR " _
                & "tblStrs.dispatch_status = 'Inventory Adjusted') " _
                & "GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID " _
                & "And tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID " _
                & "WHERE      (tblStrs.dispatch_status = 'Dispatched' OR " _
                & "tblStrs.dispatch_status = 'Inventory Update' OR " _
                & "tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date " _
                & "BETWEEN '" & Format(Check_Date, "yyyy-MM-dd") & "' AND '" & Format(DAL.CBOCollectionDAL.GetServerDateTime(), "yyyy-MM-dd") & "') " _
                & "GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID " _
                & "HAVING      (tblStrs.dispatch_shop_id = " & ShopID & ")) SO ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID " _
                & "AND tblShopProductInventory.shop_id = SO.ShopID " _
                & "LEFT OUTER JOIN (SELECT     tblStrs.dispatch_shop_id AS ShopID, " _
                & "tblStrItems.Product_Item_ID, " _
                & "ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment " _
                & "FROM          tblStrs INNER JOIN " _
                & "tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN " _
                & "tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id " _
                & "AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " _
                & "tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " _
                & "WHERE      (tblStrs.dispatch_status = 'Inventory Adjusted') AND " _
                & "(tblStrs.dispatch_date " _
                & "BETWEEN '" & Format(Check_Date, "yyyy-MM-dd") & "' AND '" & Format(DAL.CBOCollectionDAL.GetServerDateTime(), "yyyy-MM-dd") & "') " _
                & "GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID " _
                & "HAVING      (tblStrs.dispatch_shop_id = " & ShopID & ")) S_Adjustment ON tblShopProductInventory.Product_Item_ID =" _
                & " S_Adjustment.Product_Item_ID " _
                & "AND tblShopProductInventory.shop_id = S_Adjustment.ShopID " _
                & "LEFT OUTER JOIN (SELECT     tblSales.shop_id AS ShopID, " _
                & "tblSalesLineItems.Product_Item_ID, SUM(tblSalesLineItems.qty) AS Sales " _
                & "FROM          tblSales INNER JOIN " _
                & "tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " _
                & "tblSales.shop_id = tblSalesLineItems.shop_id " _
                & "WHERE      (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(Check_Date, "yyyy-MM-dd") & "' AND '" & Format(DAL.CBOCollectionDAL.GetServerDateTime(), "yyyy-MM-dd") & "') " _
                & "AND (tblSalesLineItems.is_return_item = 0) GROUP BY tblSales.shop_id, " _
                & "tblSalesLineItems.Product_Item_ID " _
                & "HAVING      (tblSales.shop_id = " & ShopID & ")) S ON " _
                & "tblShopProductInventory.Product_Item_ID = S.Product_Item_ID " _
                & "AND tblShopProductInventory.shop_id = S.ShopID " _
                & "LEFT OUTER JOIN (SELECT     tblSales.shop_id AS ShopID, " _
                & "tblSalesLineItems.Product_Item_ID, " _
                & "SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns " _
                & "FROM          tblSales INNER JOIN " _
                & "tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id " _
                & "AND tblSales.shop_id = tblSalesLineItems.shop_id " _
                & "WHERE      (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(Check_Date, "yyyy-MM-dd") & "'" _
                & "AND '" & Format(DAL.CBOCollectionDAL.GetServerDateTime(), "yyyy-MM-dd") & "') " _
                & "AND (tblSalesLineItems.is_return_item <> 0) " _
                & "GROUP BY tblSales.shop_id, tblSalesLineItems.Product_Item_ID " _
                & "HAVING      (tblSales.shop_id = " & ShopID & ")) R " _
                & "ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND " _
                & "tblShopProductInventory.shop_id = R.ShopID " _
                & "LEFT OUTER JOIN (SELECT     shop_id AS ShopID, " _
                & "Product_Item_ID, " _
                & "SUM(transfer_quantity) AS Production " _
                & "From tblProductionInventory " _
                & "WHERE      (transaction_date BETWEEN '" & Format(Check_Date, "yyyy-MM-dd") & "' AND '" & Format(DAL.CBOCollectionDAL.GetServerDateTime(), "yyyy-MM-dd") & "') " _
                & "GROUP BY shop_id, Product_Item_ID " _
                & "HAVING      (shop_id = " & ShopID & ")) Production " _
                & "ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID " _
                & "Where (tblShopProductInventory.shop_id = " & ShopID & ") AND (tblDefProducts.status = 1)"
            Else
                ' Without a closed check the start date comes from the BUSINESS_START_DATE
                ' setting; CDate must be able to parse it, or the exception reaches ShowResult.
                If GetSystemConfigurationValue("BUSINESS_START_DATE") <> String.Empty Then
                    Check_Date = CDate(GetSystemConfigurationValue("BUSINESS_START_DATE"))
                Else
                    ' With no start date the function exits without a query and returns 0, the
                    ' Double default, which ShowResult then shows as a blank cell.
                    ShowErrorMessage(GetMessageString("gMsgNtFoundBussStartDt"))
                    Exit Function
                End If
                ' This branch has no opening balance because closing_inv is not read, so stock is
                ' built up from zero at the business start date. Like GetAllRecords, it counts
                ' active products only.
                strSQL = "SELECT SUM(ISNULL(Production.Production, 0) " _
                & "+ ISNULL(SI.STockIn, 0) - ISNULL(SO.STockOut, 0) " _
                & " + ISNULL(S_Adjustment.Adjustment, 0)" _
                & " - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0)) AS ClosingStock " _
                & "FROM tblShopProductInventory " _
                & "INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID " _
                & "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " _
                & "LEFT OUTER JOIN (SELECT tblStrs.receive_shop_id AS ShopID , " _
                & "tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn " _
                & "FROM tblStrs " _
                & "INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " _
                & "WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & Check_Date.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & DAL.CBOCollectionDAL.GetServerDateTime.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) " _
                & "AND (tblStrs.receive_status = 'Received') GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID " _
                & "HAVING (tblStrs.receive_shop_id = " & ShopID & ")) SI " _
                & "ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID " _
                & "LEFT OUTER JOIN  (SELECT tblStrs.dispatch_shop_id AS ShopID, " _
                & "tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.dispatch_quantity), 0) - ISNULL(SUM(ChildStrs.ChildStrQty), 0) AS STockOut " _
                & "FROM tblStrs " _
                & "INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " _
                & "LEFT OUTER JOIN (SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, " _
                & "SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " _
                & "FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " _
                & "INNER JOIN tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id " _
                & "WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') " _
                & "GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID " _
                & "AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID " _
                & "WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') " _
                & "AND (tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & Check_Date.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & DAL.CBOCollectionDAL.GetServerDateTime.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) " _
                & "GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID " _
                & "HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) SO " _
                & "ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID " _
                & "AND tblShopProductInventory.shop_id = SO.ShopID " _
                & "LEFT OUTER JOIN (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, " _
                & "ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment " _
                & "FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " _
                & "INNER JOIN tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id " _
                & "AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID  " _
                & "WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & Check_Date.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102) " _
                & "AND CONVERT(DATETIME, '" & DAL.CBOCollectionDAL.GetServerDateTime.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102)) " _
                & "GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID " _
                & "HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) S_Adjustment " _
                & "ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID " _
                & "AND tblShopProductInventory.shop_id = S_Adjustment.ShopID " _
                & "LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales " _
                & "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " _
                & "WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(Check_Date, "yyyy-MM-dd") & "'  " _
                & "AND '" & Format(DAL.CBOCollectionDAL.GetServerDateTime(), "yyyy-MM-dd") & "' ) AND (tblSalesLineItems.is_return_item = 0) " _
                & "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " _
                & "HAVING (tblSales.shop_id = " & ShopID & ")) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID " _
                & "AND tblShopProductInventory.shop_id = S.ShopID " _
                & "LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns " _
                & "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " _
                & "WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(Check_Date, "yyyy-MM-dd") _
                & "' AND '" & Format(DAL.CBOCollectionDAL.GetServerDateTime(), "yyyy-MM-dd") & "' ) AND (tblSalesLineItems.is_return_item <> 0) " _
                & "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " _
                & "HAVING (tblSales.shop_id = " & ShopID & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID " _
                & "AND tblShopProductInventory.shop_id = R.ShopID " _
                & "LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production " _
                & "FROM tblProductionInventory " _
                & "WHERE (transaction_date BETWEEN CONVERT (DATETIME , '" & Check_Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & DAL.CBOCollectionDAL.GetServerDateTime.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) " _
                & "GROUP BY shop_id , Product_Item_ID " _
                & "HAVING (shop_id = " & ShopID & ")) Production " _
                & "ON tblShopProductInventory.shop_id = Production.ShopID " _
                & "AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID " _
                & "WHERE tblShopProductInventory.shop_id = " & ShopID & " AND tblDefProducts.status = 1"
            End If

            ' Both branches end here; only the SQL text differs between them.
            Dim objD As New DAL.DALReports
            dr = objD.ReturnDataRow(strSQL, Nothing)
            If dr IsNot Nothing Then
                ' A NULL sum, as when the shop has no matching inventory rows, comes back as
                ' DBNull, and Val yields 0 for it.
                Return Val(dr(0).ToString)
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

    ''' <summary>
    ''' The Fill button is the trigger wired here for the calculation; any error is shown as a
    ''' message.
    ''' </summary>
    Private Sub btnFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFill.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Template index 0 clears ChkAll. Otherwise the template table is searched by primary key for
    ''' the row named after the ChkAll control, and its Key_Values value sets the box. Rows.Find
    ''' needs a primary key on tbl and returns Nothing when no row matches, which ends in the error
    ''' message.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                ChkAll.Checked = False
                Exit Sub
            End If

            ChkAll.Checked = tbl.Rows.Find(ChkAll.Name)("Key_Values")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
