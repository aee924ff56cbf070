Imports System.Data.SqlClient
Imports Utility.ModutilTranslation
Imports Utility.Utility
Imports System.Math
''' <summary>
''' Report form for one shop. It fills dt with one row per shop and binds it to grdAllRecords. The
''' record members of IGeneral are empty here.
''' </summary>
Public Class rptShopInterTransferReport
    Implements IGeneral

    #Region " Member Variables "

    ''' <summary>
    ''' Security list for this form, keyed by control name. It stays Nothing until
    ''' frmShopSalesReport_Load fills it from GetFormSecurityControls(Me.Name). ApplySecurity then
    ''' looks up "btnExport" and "btnPrint". A NameValueCollection returns Nothing for a key it does
    ''' not hold, and that is what turns those grid-bar buttons off. Indexing the collection while
    ''' it is still Nothing would throw, so the load order matters.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Pattern with the year first, then a two-digit month and a two-digit day, each of fixed
    ''' width. The queries below write the same "yyyy-MM-dd" text inline wherever they build date
    ''' literals. The sales filters depend on that fixed order, because they compare dates as plain
    ''' text against the first ten characters of style 120.
    ''' </summary>
    Private pbDateFormat As String = "yyyy-MM-dd"

    ''' <summary>
    ''' Positions of the columns ShowResult adds to dt, in the same order; the grid columns follow
    ''' it after RetrieveStructure. Odd values are quantities, even values above 0 are amounts.
    ''' Adding or moving a column means changing ShowResult, the ApplyGridSettings indexes and this
    ''' enum together.
    ''' </summary>
    Private Enum EnumGrid
        ''' <summary>
        ''' Members take the default values 0 upward in declaration order. ShopID is 0,
        ''' OpeningBalance 1, Sales 11, NetSales 15, Physical 21 and ClosingAmount 24, one value for
        ''' each of dt's 25 columns. btnShowHide_Click compares these values with
        ''' GridEXColumn.Index, so inserting or reordering a member changes which grid column a Case
        ''' toggles.
        ''' </summary>
        ShopID
        OpeningBalance
        OpeningAmount
        StockInW
        StockInWAmount
        StockInS
        StockInSAmount
        StockOutW
        StockoutWAmount
        StockOutS
        StockoutSAmount
        ''' <summary>
        ''' Sales (11) and SalesReturn (13) both end up positive in the grid. ShowResult negates the
        ''' negative return sums from GetSalesandSalesReturn before storing them, so the closing
        ''' formula subtracts column 11 and adds column 13.
        ''' </summary>
        Sales
        SalesAmount
        SalesReturn
        SalesReturnAmount
        NetSales
        NetSalesAmount
        ProductionIn
        ProductionInAmount
        ProductionOut
        ProductionOutAmount
        ''' <summary>
        ''' Physical (21) and PhysicalAmount (22) go into the closing formula with a plus sign and
        ''' keep whatever sign the wastage rows carry. The other movement columns get their sign
        ''' from their place in the formula.
        ''' </summary>
        Physical
        PhysicalAmount
        ''' <summary>
        ''' ClosingBalance (23) and ClosingAmount (24) are not queried. The fill loop in ShowResult
        ''' computes them from the other columns of the same row, once every movement column of that
        ''' row has been written.
        ''' </summary>
        ClosingBalance
        ClosingAmount

    End Enum
    #End Region

    #Region "Methods"
    ''' <summary>
    ''' Has no body. IGeneral requires the member, and this report form sets no button images
    ''' through it.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Condition is not read. frmShopSalesReport_Load calls this once, after ctrlProductSelection
    ''' has been configured and before the default dates are set.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try
            ' ConfigureControl runs first, so the single-selection mode assigned next is the last
            ' value written to the list and is the one in force when the user picks a shop.
            Me.lstShopInfo.ConfigureControl()
            ' One shop only. Every query compares shop_id with = against SelectedIDs, so it must
            ' hold a single ID.
            Me.lstShopInfo.ListItem.SelectionMode = SelectionMode.One

        Catch ex As Exception
            ' The exception goes up to frmShopSalesReport_Load, whose handler shows the message.
            ' The rest of that load sequence is then skipped, so the default dates, the security
            ' settings and the report template are left unset.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Has no body. Report rows are built only by ShowResult, when btnGenerateReport is clicked.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' ShowResult calls this right after RetrieveStructure, so the 25 columns from dt exist at the
    ''' positions EnumGrid lists. Condition is not read. The work runs in passes: a Sum aggregate
    ''' and an empty format on every column, then visibility, then format and alignment for the odd
    ''' quantity columns, and last the header height and captions. Catching and showing errors here
    ''' keeps a formatting failure from discarding an already bound report.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim objCol As Janus.Windows.GridEX.GridEXColumn
            ' Every column gets a Sum aggregate, which fills the total row. btnShowHide_Click
            ' reads those totals to find zero columns.
            For Each objCol In grdAllRecords.RootTable.Columns
                ' Clearing the format first means the columns given no format below, Shop ID and
                ' every amount column, would show raw values if made visible. Only the odd
                ' quantity columns get a format string further down.
                objCol.FormatString = String.Empty
                objCol.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Next

            ' Hides Shop ID and every amount column (even indexes), leaving the quantity columns
            ' on show. The indexes follow EnumGrid.
            grdAllRecords.RootTable.Columns(0).Visible = False
            grdAllRecords.RootTable.Columns(2).Visible = False
            grdAllRecords.RootTable.Columns(4).Visible = False
            grdAllRecords.RootTable.Columns(6).Visible = False
            grdAllRecords.RootTable.Columns(8).Visible = False
            grdAllRecords.RootTable.Columns(10).Visible = False
            grdAllRecords.RootTable.Columns(12).Visible = False
            grdAllRecords.RootTable.Columns(14).Visible = False
            grdAllRecords.RootTable.Columns(16).Visible = False
            grdAllRecords.RootTable.Columns(18).Visible = False
            grdAllRecords.RootTable.Columns(20).Visible = False
            grdAllRecords.RootTable.Columns(22).Visible = False
            grdAllRecords.RootTable.Columns(24).Visible = False
            ' Quantity format with gintQtyRound decimals. A value of 2 gives "###,###,##0.00",
            ' showing 1234.5 as 1,234.50; 0 gives whole numbers. The total row uses the same
            ' format.
            grdAllRecords.RootTable.Columns(1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(1).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            ' Far places the header and cell text at the trailing edge, the right side in a
            ' left-to-right layout, so formatted numbers of different widths line up by digit.
            ' Every quantity column below gets the same pair of settings.
            grdAllRecords.RootTable.Columns(1).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            ' Columns 3 to 23 repeat column 1's four settings, one odd index at a time. A new
            ' quantity column needs its own block here. A column moved to an even index would
            ' instead be hidden by the block above and would keep an empty format.
            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(3).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(3).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(5).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(5).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(5).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(5).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(7).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(7).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(7).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(7).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(9).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(9).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(9).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(9).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(11).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(11).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(11).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(11).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(13).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(13).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(13).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(13).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(15).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(15).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(15).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(15).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(17).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(17).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(17).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(17).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(19).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(19).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(19).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(19).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(21).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(21).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(21).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(21).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(23).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(23).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(23).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(23).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            ' Two header lines let a caption wrap onto a second line in a narrow column instead of
            ' being cut off.
            grdAllRecords.RootTable.HeaderLines = 2

            ' Captions are applied once the columns exist, after RetrieveStructure.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch ex As Exception
            ' Errors here are shown, not thrown, so ShowResult goes on to set the title and close
            ' the progress bar.
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' frmShopSalesReport_Load calls this before ApplySecurity. Its Try block holds no statements,
    ''' so the call changes nothing on the form.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Update enables the four navigation buttons, while AddNew and Browse disable them. The only
    ''' call in this class comes from ApplySecurity with Browse, so here they end up disabled.
    ''' btnFirst_Click, which handles all four buttons, has no body in any case.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            Select Case mode
                Case Utility.EnumDataMode.AddNew
                    Me.btnFirst.Enabled = False
                    Me.btnPrevious.Enabled = False
                    Me.btnNext.Enabled = False
                    Me.btnLast.Enabled = False
                Case Utility.EnumDataMode.Update
                    Me.btnFirst.Enabled = True
                    Me.btnPrevious.Enabled = True
                    Me.btnNext.Enabled = True
                    Me.btnLast.Enabled = True
                Case Utility.EnumDataMode.Browse
                    Me.btnFirst.Enabled = False
                    Me.btnPrevious.Enabled = False
                    Me.btnNext.Enabled = False
                    Me.btnLast.Enabled = False
                ' Any other mode leaves the navigation buttons as they are.
                Case Else
                    Exit Sub
            End Select

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' Mode is not read. Every call disables the same record buttons and forces Browse on the
    ''' navigation buttons, whatever mode is passed. frmShopSalesReport_Load calls this once, with
    ''' Browse, after the default dates are set.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False
            ' All record and navigation buttons are disabled; btnExit is not touched.
            SetNavigationButtons(EnumDataMode.Browse)
            ' The grid stays enabled so the report can still be scrolled and selected while every
            ' record button is off.
            Me.grdAllRecords.Enabled = True

            ' A control missing from the security list disables the matching grid-bar button.
            ' mobjControlList must be loaded before this runs, as frmShopSalesReport_Load does.
            If mobjControlList("btnExport") Is Nothing Then
                ' This block only ever disables. A button whose name is in the list keeps whatever
                ' Enabled state UiCtrlGridBar1 already gave it.
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' ShowResult calls this with the defaults, and neither Mode nor Condition is read. Each
    ''' failure shows the message stored under its key through GetMessageString and returns False.
    ''' ShowResult then leaves before the progress bar starts, so nothing has to be undone.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            ' Checks run in this order and stop at the first failure, focusing that control. From
            ' must be strictly earlier than To, compared with the time of day included.
            If Me.ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ' Only the count of selected line items is tested. The queries read the product
                ' choice through ctrlProductSelection.BasicLineItemIDs and WhereString, not
                ' through this list directly.
                ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
                Me.ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            ElseIf Me.lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ' Only the count is tested here. The single-selection mode set in FillCombos is
                ' what keeps it at one, which the shop_id = comparisons in every query depend on.
                ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
                Me.lstShopInfo.ListItem.Focus()
                Return False
            ElseIf dtpFromDate.Value >= dtpToDate.Value Then
                ' With the load defaults, From holds the server's time of day and To holds
                ' midnight. If To is moved onto From's calendar day and keeps its midnight time,
                ' From at 14:30 on the 10th is later than To at 00:00 on the 10th, and this check
                ' fails.
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            Else

                ' True lets ShowResult go on to open the progress bar and build dt. No check here
                ' covers WhereString, BUSINESS_START_DATE or the existence of inventory rows;
                ' ShowResult tests those later.
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Has no body. This report fills no model object.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    ''' <summary>
    ''' A Function that reaches End Function without a Return gives back its type's default, so Save
    ''' returns False here. btnSave is disabled by ApplySecurity, and its click only closes the
    ''' form.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    ''' <summary>
    ''' Returns Boolean's default, False, for the same reason as Save.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    ''' <summary>
    ''' Returns Boolean's default, False, for the same reason as Save.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    ''' <summary>
    ''' Builds the whole report for the one selected shop. After IsValidate, it creates dt and seeds
    ''' one row per shop from current inventory. It then picks the start day for the opening balance
    ''' from the shop's closed physical checks or from BUSINESS_START_DATE, and replaces the opening
    ''' quantity with a query over that start day to dtPrev. Next it runs the seven Get* queries
    ''' over the picker range, keys each result by shop, fills the movement columns, derives net
    ''' sales and the closing figures, and binds dt to grdAllRecords before ApplyGridSettings. Each
    ''' exit after the progress bar starts closes it again.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim WhereStr As String = String.Empty
            ' Start of the window over which movements are summed for the opening quantity. Below
            ' it becomes a check date, the day after one, or BUSINESS_START_DATE.
            ' DateTime.MinValue is only its starting value and is never used in a query, because
            ' the report stops first if nothing replaces it.
            Dim dtStart As DateTime = DateTime.MinValue
            Dim dtPrev As DateTime = DateTime.MinValue
            Dim bStartCheckedFound As Boolean = False
            Dim bLastCheckedFound As Boolean = False

            ' Set True when either the latest closed check or an earlier one dated on or before
            ' dtPrev is taken as the base for the opening quantity. It is set False on both paths
            ' that fall back to BUSINESS_START_DATE.
            Dim bLastChecked As Boolean = False
            ' pcheck_id of the check taken as the base. The queries that value a check dated on
            ' dtPrev read it, and so does the Phy join in the third opening query. When the second
            ' lookup finds an earlier check, this ID is overwritten with that check's ID.
            Dim lngLastCheckID As Int64 = 0
            ' Holds each SQL text in turn. Every query string is assigned here and run before the
            ' next assignment replaces it.
            Dim strCalType As String = String.Empty
            Dim dtFrom As DateTime = DateTime.MinValue
            Dim dtTo As DateTime = DateTime.MinValue
            Dim dt As DataTable
            Dim dtOpeningBalance As DataTable ' the table consists of the Shop Opening Balance on the start date of the selected date Range
            Dim dtStockIn As DataTable
            Dim dtStockInS As DataTable ' the Table which consist of StockIn From Shop
            Dim dtStockOut As DataTable
            Dim dtStockOutS As DataTable
            ' Used both for new rows from dt.NewRow and for rows returned by dt.Rows.Find. Where
            ' it matters, RowState tells the two apart.
            Dim dtRowOpeningBalance As DataRow = Nothing
            Dim dtSales As DataTable
            Dim dtPhysicalInventory As DataTable
            Dim dtProductionIN As DataTable

            ' Validation runs before ShowProgressBar, so this exit has no progress bar to close.
            If IsValidate() = False Then
                Exit Sub
            End If

            'Start Progress Bar
            ShowProgressBar("", Me)
            ' DoEvents lets the progress bar repaint during this run on the UI thread. It also
            ' handles pending clicks while the report is built.
            Application.DoEvents()

            ' Opening stock is the stock at the end of the day before the range; a from date of
            ' the 10th gives dtPrev the 9th. Every opening-balance window ends on dtPrev.
            dtPrev = dtpFromDate.Value.AddDays(-1)
            ' dt is created fresh on every run, so figures from an earlier report never carry
            ' over. The grid is rebound to the new table near the end.
            dt = New DataTable
            Dim objClm As DataColumn

            Application.DoEvents()
            ' Shop ID is Int32 and becomes the primary key below. Every Rows.Find matches a
            ' shop_id from a query result against it. The other 24 columns are all Double.
            objClm = New DataColumn("Shop ID", GetType(System.Int32))
            dt.Columns.Add(objClm)
            objClm = New DataColumn("Opn. Balance", GetType(System.Double))
            dt.Columns.Add(objClm)
            objClm = New DataColumn("OpenAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("Stock In - W", GetType(System.Double))
            dt.Columns.Add(objClm)


            Application.DoEvents()
            objClm = New DataColumn("StockInWAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("Stock In - S", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("StockInSAmount", GetType(System.Double))
            dt.Columns.Add(objClm)


            objClm = New DataColumn("Stock Out - W", GetType(System.Double))
            dt.Columns.Add(objClm)


            Application.DoEvents()
            objClm = New DataColumn("StockOutWAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("Stock Out - S", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("StockOutSAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            Application.DoEvents()
            objClm = New DataColumn("Sales", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("SalesAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("Sales Return", GetType(System.Double))
            dt.Columns.Add(objClm)

            Application.DoEvents()
            objClm = New DataColumn("SalesReturnAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            ' Net Sales and NetSalesAmount come from no query. The fill loop derives them from the
            ' sales and return columns once both have been written for the row.
            objClm = New DataColumn("Net Sales", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("NetSalesAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            ' Prod/Purch In and its amount take SIQty and SIAmt from GetProductionINandOUT.
            ' Prod/Purch Out and its amount, added next, take SOQty and SOAmt from the same result
            ' row.
            objClm = New DataColumn("Prod/Purch In", GetType(System.Double))
            dt.Columns.Add(objClm)

            Application.DoEvents()
            objClm = New DataColumn("ProductionINAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("Prod/Purch Out", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("ProductionOutAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            ' Physical and PhysicalAmount hold the summed 'PhyInv Wastage' rows that GetPhysical
            ' finds in the picker range. They are not the counted quantities of a physical check,
            ' which feed only the opening balance.
            objClm = New DataColumn("Physical", GetType(System.Double))
            dt.Columns.Add(objClm)
            Application.DoEvents()

            objClm = New DataColumn("PhysicalAmount", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("Closing Balance", GetType(System.Double))
            dt.Columns.Add(objClm)

            objClm = New DataColumn("ClosingAmount", GetType(System.Double))
            dt.Columns.Add(objClm)


            Application.DoEvents()
            ' Shop ID is made the primary key (last argument True), which the Rows.Find calls
            ' below need. Rows.Add of a second row with the same shop ID throws a
            ' ConstraintException.
            Dim uniqConstraint As UniqueConstraint = New UniqueConstraint("ShopID", dt.Columns(0), True)
            dt.Constraints.Add(uniqConstraint)


            ' Two forms of the same query. The second leaves WhereString out, so an empty criteria
            ' string does not leave a bare AND.
            If ctrlProductSelection.WhereString <> String.Empty Then

                ' BasicLineItemIDs is pasted inside IN ( ), so it has to expand to a non-empty,
                ' comma-separated list of IDs. IsValidate only confirms that some line item is
                ' selected. Products with status 0 are left out of this seed and of every
                ' opening-balance and check query that follows.
                Application.DoEvents()
                ' One seed row per shop: current inventory quantity, valued at the price row whose
                ' end_date is null. Each item needs exactly one such price row; with more, its
                ' quantity is repeated once per row in both sums.
                strCalType = " SELECT tblShopProductInventory.shop_id , SUM(tblShopProductInventory.quantity) as quantity, SUM(tblShopProductInventory.quantity * tblDefProductPrice.product_price) AS Amount " & _
                           "FROM tblShopProductInventory INNER JOIN tblDefCombinitions INNER JOIN" & _
                       " tblDefSizes INNER JOIN" & _
                       " tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN" & _
                       " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN" & _
                       " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                       "  WHERE (tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (tblDefProducts.status <> 0) AND " & vbLf & _
               ctrlProductSelection.WhereString & _
                       "   AND (tblShopProductInventory.shop_id =  " & lstShopInfo.SelectedIDs & " ) AND (tblDefProductPrice.end_date IS NULL)  " & _
                       "Group BY tblShopProductInventory.shop_id"
            Else
                Application.DoEvents()
                ' Both forms use inner joins to tblDefCombinitions, tblDefSizes, tblProductItem
                ' and tblDefProducts. An inventory item that lacks a matching row in any of those
                ' tables is therefore left out of both sums.
                strCalType = " SELECT tblShopProductInventory.shop_id , SUM(tblShopProductInventory.quantity) as quantity, SUM(tblShopProductInventory.quantity * tblDefProductPrice.product_price) AS Amount " & _
                         "FROM tblShopProductInventory INNER JOIN tblDefCombinitions INNER JOIN" & _
                                    " tblDefSizes INNER JOIN" & _
                                    " tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN" & _
                                    " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN" & _
                                    " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                                    " WHERE (tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (tblDefProducts.status <> 0)  " & _
                                    " AND (tblShopProductInventory.shop_id =  " & lstShopInfo.SelectedIDs & " ) AND (tblDefProductPrice.end_date IS NULL)  " & _
                                    "Group BY tblShopProductInventory.shop_id"
            End If

            Application.DoEvents()

            Application.DoEvents()
            dtOpeningBalance = (New DALReports).GetDataTable(strCalType)
            ' Every later figure goes into rows created here, and later steps only Find existing
            ' rows. With no inventory rows there is nothing to report, so the method stops.
            If dtOpeningBalance.Rows.Count > 0 Then
                For Each drRowOpeningBalance As DataRow In dtOpeningBalance.Rows
                    Application.DoEvents()
                    dtRowOpeningBalance = dt.NewRow
                    ' The value is read by the name Shop_ID. A DataRow name lookup falls back to a
                    ' case-insensitive match, so it finds the shop_id column the query returns.
                    dtRowOpeningBalance(0) = drRowOpeningBalance("Shop_ID")
                    ' Val of DBNull.ToString is Val(""), which is 0. FormatNumber rounds to
                    ' gintQtyRound places with digit grouping and no leading zero; 1234.5678 with
                    ' 2 places gives "1,234.57". That rounded text is what gets stored. IIf always
                    ' evaluates both branches.
                    dtRowOpeningBalance(1) = IIf(FormatNumber(Val((drRowOpeningBalance("quantity")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRowOpeningBalance("quantity")).ToString), gintQtyRound, False, False, True))
                    ' Same rounding as the quantity, to gintAmountRound places.
                    dtRowOpeningBalance(2) = IIf(FormatNumber(Val((drRowOpeningBalance("Amount")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drRowOpeningBalance("Amount")).ToString), gintAmountRound, False, False, True))
                    dt.Rows.Add(dtRowOpeningBalance)
                Next
            Else
                'End Progress Bar
                EndProgressBar(Me)
                ' The user sees the message stored under gMsgSizeNotExisitsValidation. The grid
                ' has not been touched yet on this path, so a report from an earlier run stays on
                ' screen.
                ShowInformationMessage(GetMessageString("gMsgSizeNotExisitsValidation"))
                ' This exit skips the binding step that normally restores the cursor, so the
                ' cursor is restored here.
                Me.Cursor = Cursors.Default
                Exit Sub
            End If


            Application.DoEvents()
            ' Both flags start true. bStartCheckedFound turns false only when no check is usable
            ' and BUSINESS_START_DATE is empty. bLastCheckedFound turns false only when the latest
            ' closed check falls after dtPrev and an earlier one is used instead. With
            ' bLastChecked they pick the opening-quantity query below.
            bStartCheckedFound = True
            bLastCheckedFound = True
            ' Status must equal 'Close' exactly, so open checks are ignored. MAX returns the
            ' latest closed check of any date, even one after the report range. The branches below
            ' sort that case out.
            strCalType = "Select max(Check_Date) as Check_Date " & _
                        "from tblPhysicalInventoryChecks " & _
                        "WHERE Shop_ID = " & lstShopInfo.SelectedIDs & " AND Status = 'Close'"

            '---------------------- fetch the last closed check -------------------------
            Application.DoEvents()
            Dim drLastCheck As DataRow
            drLastCheck = (New DALReports).ReturnDataRow(strCalType, Nothing)
            ' MAX over no rows still returns one row holding NULL, so the DBNull test, not the row
            ' test, finds a shop with no closed check.
            If drLastCheck Is Nothing = False AndAlso IsDBNull(drLastCheck(0)) = False Then
                bLastChecked = True
                ' Any time of day stored in Check_Date is kept here. The comparisons below use
                ' .Date, and the ID lookup formats only the day.
                dtStart = CType(drLastCheck(0), DateTime)
                ' The check ID is looked up by shop and date text only. lngLastCheckID stays 0 if
                ' no row comes back.
                strCalType = "SELECT pcheck_id From tblPhysicalInventoryChecks " & _
                             "WHERE (shop_id = " & lstShopInfo.SelectedIDs & ") AND (check_date = '" & Format(dtStart, "yyyy-MM-dd") & "')"

                Application.DoEvents()
                ' The day text is converted to midnight for the comparison. A match therefore
                ' needs check_date to hold that day at midnight; otherwise no row comes back and
                ' lngLastCheckID stays 0.
                Dim drlatstcheck As DataRow = (New DALReports).ReturnDataRow(strCalType, Nothing)
                If drlatstcheck Is Nothing = False Then
                    ' Val reads the ID from its text form, so a NULL pcheck_id gives 0.
                    lngLastCheckID = Val(drlatstcheck(0).ToString)
                End If

                ' Dates are compared with .Date, so the time part of the check date is ignored.
                ' For a check closed exactly on dtPrev, dtStart stays on that day, so the movement
                ' window below covers that single day.
                If dtStart.Date = dtPrev.Date Then
                    If ctrlProductSelection.WhereString = "" Then
                        Application.DoEvents()
                        ' The check's counted quantities are valued at the price row whose
                        ' start_date/end_date window covers dtPrev or is still open.
                        strCalType = "SELECT tblPhysicalInventoryItems.shop_id , SUM(tblPhysicalInventoryItems.Physical_Quantity) as quantity, " & _
                                                         "SUM(tblPhysicalInventoryItems.Physical_Quantity * tblDefProductPrice.product_price) AS Amount " & _
                                                         "FROM tblDefProducts INNER JOIN " & _
                                                         " tblDefCombinitions INNER JOIN" & _
                                                         " tblDefSizes INNER JOIN" & _
                                                         " tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " & _
                                                         " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
                                                         " tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                                                         "tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN" & _
                                                         " tblPhysicalInventoryItems ON tblProductItem.Product_Item_ID = tblPhysicalInventoryItems.Product_Item_ID " & _
                                                         "WHERE (tblPhysicalInventoryItems.pcheck_id = " & lngLastCheckID & ") AND (tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (tblDefProducts.status <> 0) AND  " & _
                                                         " (tblPhysicalInventoryItems.shop_id =  " & lstShopInfo.SelectedIDs & " ) AND ((start_date <= CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102)) AND (end_date >= CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102) OR end_date IS NULL)) " & _
                                                         " Group By tblPhysicalInventoryItems.shop_id ORDER BY tblPhysicalInventoryItems.shop_id "


                    Else
                        Application.DoEvents()
                        ' Both forms start from the check's items with a RIGHT OUTER JOIN. The
                        ' WHERE tests on tblDefProducts and on the price dates are false for rows
                        ' that matched no product or price, so only items with a product and a
                        ' price row covering dtPrev are summed.
                        strCalType = "SELECT tblPhysicalInventoryItems.shop_id , SUM(tblPhysicalInventoryItems.Physical_Quantity) as quantity, " & _
                                               "SUM(tblPhysicalInventoryItems.Physical_Quantity * tblDefProductPrice.product_price) AS Amount " & _
                                               "FROM tblDefProducts INNER JOIN " & _
                                               " tblDefCombinitions INNER JOIN" & _
                                               " tblDefSizes INNER JOIN" & _
                                               " tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " & _
                                               " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
                                               " tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                                               "tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN" & _
                                               " tblPhysicalInventoryItems ON tblProductItem.Product_Item_ID = tblPhysicalInventoryItems.Product_Item_ID " & _
                                               "WHERE (tblPhysicalInventoryItems.pcheck_id = " & lngLastCheckID & ") AND (tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (tblDefProducts.status <> 0) AND " & vbLf & _
                                               ctrlProductSelection.WhereString & _
                                               "  AND (tblPhysicalInventoryItems.shop_id =  " & lstShopInfo.SelectedIDs & " ) AND ((start_date <= CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102)) AND (end_date >= CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102) OR end_date IS NULL)) " & _
                                               " Group By tblPhysicalInventoryItems.shop_id ORDER BY tblPhysicalInventoryItems.shop_id "


                    End If
                    Application.DoEvents()
                    Application.DoEvents()
                    Dim dtLastChecked As DataTable
                    ' The result has at most one row, because it is filtered to the selected shop
                    ' and grouped by shop.
                    dtLastChecked = (New DALReports).GetDataTable(strCalType)

                    ' Each returned row overwrites both opening columns. Column 2 keeps this check
                    ' value to the end. Column 1 can be replaced again by the opening-quantity
                    ' query, which on this path runs over the single day dtPrev.
                    If dtLastChecked.Rows.Count <> 0 Then
                        For Each drLastChecked As DataRow In dtLastChecked.Rows
                            Application.DoEvents()
                            ' Find returns Nothing only when the check names a shop that has no
                            ' seed row. A new row is then created for it.
                            dtRowOpeningBalance = dt.Rows.Find(drLastChecked("Shop_ID"))
                            If dtRowOpeningBalance Is Nothing Then
                                dtRowOpeningBalance = dt.NewRow
                            End If
                            dtRowOpeningBalance(0) = drLastChecked("Shop_ID")
                            dtRowOpeningBalance(1) = IIf(FormatNumber(Val((drLastChecked("quantity")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drLastChecked("quantity")).ToString), gintQtyRound, False, False, True))
                            dtRowOpeningBalance(2) = IIf(FormatNumber(Val((drLastChecked("Amount")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drLastChecked("Amount")).ToString), gintAmountRound, False, False, True))
                            ' A row returned by Find already belongs to dt, and adding it again
                            ' would throw, so only a new, detached row is added.
                            If dtRowOpeningBalance.RowState = DataRowState.Detached Then
                                dt.Rows.Add(dtRowOpeningBalance)
                            End If
                        Next
                    End If

                ElseIf dtStart.Date > (dtPrev.Date) Then

                    ' check_date is compared with the day text for dtPrev, which converts to
                    ' midnight. This finds the latest closed check dated on or before dtPrev and
                    ' skips the later ones found by the first lookup.
                    strCalType = "SELECT MAX(check_date) AS Check_Date From tblPhysicalInventoryChecks " & _
                     "WHERE (shop_id = " & lstShopInfo.SelectedIDs & ") AND (status = 'Close') AND (check_date <= '" & Format(dtPrev, "yyyy-MM-dd") & "')"

                    '---------------------- fetch the last closed check before the start date -------------------------
                    Application.DoEvents()
                    Dim drlatestcheck As DataRow
                    drlatestcheck = (New DALReports).ReturnDataRow(strCalType, Nothing)
                    If drlatestcheck Is Nothing = False AndAlso IsDBNull(drlatestcheck(0)) = False Then
                        bLastChecked = True
                        ' Marks that an earlier check is the base, which later selects the query
                        ' that starts from that check's counted quantities.
                        bLastCheckedFound = False
                        ' dtStart now holds the earlier check's date and replaces the later
                        ' check's date taken above. From here on, the later check plays no part in
                        ' the report.
                        dtStart = CType(drlatestcheck(0), DateTime)
                        strCalType = "SELECT pcheck_id From tblPhysicalInventoryChecks " & _
                                     "WHERE (shop_id = " & lstShopInfo.SelectedIDs & ") AND (check_date = '" & Format(dtStart, "yyyy-MM-dd") & "')"

                        Application.DoEvents()
                        ' Reuses drlatstcheck from the first ID lookup to fetch the ID of this
                        ' earlier check.
                        drlatstcheck = (New DALReports).ReturnDataRow(strCalType, Nothing)
                        If drlatstcheck Is Nothing = False Then
                            ' The earlier check's ID replaces the later one. The third
                            ' opening-quantity query reads it through its Phy join, and the
                            ' check-on-dtPrev query below reads it directly.
                            lngLastCheckID = Val(drlatstcheck(0).ToString)
                        End If

                        ' An earlier check dated exactly on dtPrev is valued directly, as in the
                        ' latest-check branch. An earlier check before dtPrev gets the next-day
                        ' start in the Else below.
                        If (dtStart.Date = dtPrev.Date) Then
                            If ctrlProductSelection.WhereString = "" Then
                                Application.DoEvents()
                                ' This form names the sum Physical_Quantity, not quantity as in
                                ' the latest-check branch. The loop below reads it under that
                                ' name, so the alias and the lookup have to change together.
                                strCalType = "SELECT tblPhysicalInventoryItems.shop_id, SUM(tblPhysicalInventoryItems.Physical_Quantity)As Physical_Quantity, " & _
                                " SUM(tblPhysicalInventoryItems.Physical_Quantity * tblDefProductPrice.product_price) AS Amount" & _
                                " FROM tblDefProducts INNER JOIN " & _
                                " tblDefCombinitions INNER JOIN" & _
                                " tblDefSizes INNER JOIN" & _
                                " tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " & _
                                " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
                                " tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN" & _
                                " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN" & _
                                " tblPhysicalInventoryItems ON tblProductItem.Product_Item_ID = tblPhysicalInventoryItems.Product_Item_ID" & _
                                " WHERE (tblPhysicalInventoryItems.pcheck_id = " & lngLastCheckID & ") AND (tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (tblDefProducts.status <> 0) AND  " & _
                                " (tblPhysicalInventoryItems.shop_id =  " & lstShopInfo.SelectedIDs & " ) AND ((start_date <= CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102)) AND (end_date >= CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102) OR end_date IS NULL)) " & _
                                " Group BY tblPhysicalInventoryItems.shop_id  ORDER BY  tblPhysicalInventoryItems.shop_id "

                            Else
                                Application.DoEvents()
                                strCalType = "SELECT tblPhysicalInventoryItems.shop_id, SUM(tblPhysicalInventoryItems.Physical_Quantity)As Physical_Quantity, " & _
                                " SUM(tblPhysicalInventoryItems.Physical_Quantity * tblDefProductPrice.product_price) AS Amount" & _
                                " FROM tblDefProducts INNER JOIN " & _
                                " tblDefCombinitions INNER JOIN" & _
                                " tblDefSizes INNER JOIN" & _
                                " tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " & _
                                " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
                                " tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN" & _
                                " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN" & _
                                " tblPhysicalInventoryItems ON tblProductItem.Product_Item_ID = tblPhysicalInventoryItems.Product_Item_ID" & _
                                " WHERE (tblPhysicalInventoryItems.pcheck_id = " & lngLastCheckID & ") AND (tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (tblDefProducts.status <> 0 ) AND " & _
                                ctrlProductSelection.WhereString & _
                                 "  AND (tblPhysicalInventoryItems.shop_id =  " & lstShopInfo.SelectedIDs & " ) AND ((start_date <= CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102)) AND (end_date >= CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102) OR end_date IS NULL)) " & _
                                 " Group BY tblPhysicalInventoryItems.shop_id  ORDER BY  tblPhysicalInventoryItems.shop_id "
                            End If
                            Application.DoEvents()
                            Application.DoEvents()
                            Dim dtLastChecked As DataTable
                            ' This dtLastChecked is a separate local from the one in the
                            ' latest-check branch. Each lives only inside its own If block.
                            dtLastChecked = (New DALReports).GetDataTable(strCalType)
                            If dtLastChecked.Rows.Count <> 0 Then
                                For Each drLastChecked As DataRow In dtLastChecked.Rows
                                    Application.DoEvents()
                                    dtRowOpeningBalance = dt.Rows.Find(drLastChecked("Shop_ID"))
                                    If dtRowOpeningBalance Is Nothing Then
                                        dtRowOpeningBalance = dt.NewRow
                                    End If
                                    dtRowOpeningBalance(0) = drLastChecked("Shop_ID")
                                    dtRowOpeningBalance(1) = IIf(FormatNumber(Val((drLastChecked("Physical_Quantity")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drLastChecked("Physical_Quantity")).ToString), gintQtyRound, False, False, True))
                                    dtRowOpeningBalance(2) = IIf(FormatNumber(Val((drLastChecked("Amount")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drLastChecked("Amount")).ToString), gintAmountRound, False, False, True))
                                    If dtRowOpeningBalance.RowState = DataRowState.Detached Then
                                        dt.Rows.Add(dtRowOpeningBalance)
                                    End If
                                Next

                            End If

                        Else
                            ' The window starts the day after the check, so movements on the check
                            ' date are not added on top of its counted quantities.
                            dtStart = dtStart.AddDays(1)
                        End If

                    Else
                        ' No closed check on or before dtPrev, so the movement sums start from
                        ' BUSINESS_START_DATE. The config text is converted to a DateTime
                        ' implicitly, so it must parse as a date under the current culture.
                        bLastChecked = False
                        Application.DoEvents()
                        ' An empty setting leaves dtStart at DateTime.MinValue and clears
                        ' bStartCheckedFound. The report then stops at the test below, before any
                        ' opening query is built.
                        If GetSystemConfigurationValue("BUSINESS_START_DATE") <> String.Empty Then
                            dtStart = GetSystemConfigurationValue("BUSINESS_START_DATE")
                        Else
                            bStartCheckedFound = False
                        End If
                    End If
                Else
                    ' Day after the latest check. A check on the 5th with a from date of the 10th
                    ' gives a window from the 6th to the 9th.
                    dtStart = dtStart.AddDays(1)
                End If

            Else
                ' No closed check at all for this shop, so the movement sums start from
                ' BUSINESS_START_DATE. The same implicit date conversion applies.
                bLastChecked = False
                Application.DoEvents()
                ' Same fallback as in the earlier-check branch. An empty BUSINESS_START_DATE leads
                ' to the gMsgNtFoundBussStartDt error below.
                If GetSystemConfigurationValue("BUSINESS_START_DATE") <> String.Empty Then
                    dtStart = GetSystemConfigurationValue("BUSINESS_START_DATE")
                Else
                    bStartCheckedFound = False
                End If
            End If


            ' Without a check or a business start date there is no day to sum movements from, so
            ' the report stops with an error message.
            If bStartCheckedFound = False Then
                'End Progress Bar
                EndProgressBar(Me)
                ' The message stored under gMsgNtFoundBussStartDt is shown as an error. dt is
                ' dropped, and the grid keeps whatever it showed before this run.
                ShowErrorMessage(GetMessageString("gMsgNtFoundBussStartDt"))
                Exit Sub
            End If


            'Fetch all Opening Balance Details Group by Shop ID

            Application.DoEvents()
            Application.DoEvents()
            ' Three ways to get the opening quantity. With the latest closed check on or before
            ' dtPrev, the stored Closing_Inv is carried forward by the movements from dtStart to
            ' dtPrev. With no usable check, movements alone from BUSINESS_START_DATE are summed.
            ' With a later check but an earlier one found, that earlier check's counted quantities
            ' are carried forward. Example, from date the 10th: a latest check on the 5th gives
            ' the first query over the 6th to the 9th. A latest check on the 12th with an earlier
            ' one on the 3rd gives the third query over the 4th to the 9th.
            If bLastChecked And dtPrev.Date >= dtStart.Date And bLastCheckedFound Then

                ' Every movement subquery is grouped by shop and item and joined on both, starting
                ' from tblShopProductInventory. A movement therefore counts only for an item the
                ' shop has an inventory row for, and an item with no movement contributes only its
                ' Closing_Inv. Example for one item: Closing_Inv 50, production 2, received 10,
                ' dispatched 6 net, sold 7 and returned 1 give 50 + 2 + 10 − 6 − 7 + 1 = 50.
                Application.DoEvents()
                ' In SO, a child STR reached through tblStrChain.next_str_id is summed under its
                ' parent's str_id. A parent line dispatching 10, with a chained STR dispatching 4
                ' of the same item, counts 10 − 4 = 6 out. S_Adjustment sums str_Shop_Adj only for
                ' STRs whose dispatch_status is 'Inventory Adjusted'.
                Application.DoEvents()
                ' Opening quantity per item is Closing_Inv + production + received − dispatched
                ' (net of chained STRs) + STR shop adjustments − sales + returns, summed per shop
                ' over dtStart to dtPrev. Only the quantity comes from here; the opening amount
                ' keeps the seed value. SaleReturns negates the summed qty, so return lines held
                ' as negative quantities add stock back. Sales compare the first ten characters of
                ' style 120 (yyyy-mm-dd), so a sale at any time on dtPrev counts; the other
                ' subqueries compare full datetimes with midnight values. WhereString is appended
                ' after AND here without an empty check, so it must hold a condition.
                strCalType = "SELECT tblShopProductInventory.shop_id, SUM(ISNULL(tblShopProductInventory.Closing_Inv, 0) + ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0) " & _
                               "- ISNULL(SO.STockOut, 0) + ISNULL(S_Adjustment.Adjustment, 0) - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0)) AS ClosingStock " & _
                  "FROM tblShopProductInventory LEFT OUTER JOIN " & _
                  "(SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn FROM tblStrs INNER JOIN " & _
                  "tblStrItems ON tblStrs.str_id = tblStrItems.str_id WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) " & _
                  "AND CONVERT (DATETIME , '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) AND (tblStrs.receive_status = 'Received') GROUP BY " & _
                  "tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id = " & lstShopInfo.SelectedIDs & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID AND " & _
                  "tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID LEFT OUTER JOIN " & _
                  " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.dispatch_quantity), 0) " & _
                  "- ISNULL(SUM(ChildStrs.ChildStrQty), 0) AS STockOut FROM tblStrs INNER JOIN " & _
                  "tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN " & _
                  "(SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " & _
                  "FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " & _
                  "tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id WHERE (tblStrs.dispatch_status = 'Dispatched' OR " & _
                 "tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') GROUP BY tblStrChain.str_id, " & _
                 "tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID WHERE " & _
                 "(tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND " & _
                 "(tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) " & _
                 "GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & lstShopInfo.SelectedIDs & ")) SO ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND " & _
                 "tblShopProductInventory.shop_id = SO.ShopID LEFT OUTER JOIN (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, " & _
                 "ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment FROM tblStrs INNER JOIN " & _
                 "tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN " & _
                 "tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
                 " WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102)) " & _
                 "GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & lstShopInfo.SelectedIDs & ")) S_Adjustment ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID AND " & _
                 "tblShopProductInventory.shop_id = S_Adjustment.ShopID LEFT OUTER JOIN " & _
                  "(SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales " & _
                  "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
                  "tblSales.shop_id = tblSalesLineItems.shop_id WHERE " & _
                  "(LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtStart, "yyyy-MM-dd") & "'  AND '" & Format(dtPrev, "yyyy-MM-dd") & "' ) " & _
                  "AND (tblSalesLineItems.is_return_item = 0) GROUP BY " & _
                  "tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & lstShopInfo.SelectedIDs & ")) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND " & _
                  "tblShopProductInventory.shop_id = S.ShopID LEFT OUTER JOIN " & _
                  "(SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns FROM tblSales INNER JOIN " & _
                  "tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
                  "tblSales.shop_id = tblSalesLineItems.shop_id WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtStart, "yyyy-MM-dd") & "'  AND '" & Format(dtPrev, "yyyy-MM-dd") & "' ) " & _
                  "AND (tblSalesLineItems.is_return_item <> 0) GROUP BY " & _
                  "tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & lstShopInfo.SelectedIDs & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND " & _
                  "tblShopProductInventory.shop_id = R.ShopID LEFT OUTER JOIN " & _
                  "(SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production FROM tblProductionInventory WHERE " & _
                  "(transaction_date BETWEEN CONVERT (DATETIME , '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) " & _
                  "AND CONVERT (DATETIME , '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID HAVING (shop_id = " & lstShopInfo.SelectedIDs & ")) Production ON " & _
                  "tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID INNER JOIN " & _
                  "tblDefCombinitions INNER JOIN tblDefSizes INNER JOIN " & _
                  "tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
                  "tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProductPrice ON " & _
                  "tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                  " WHERE (tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (tblDefProducts.status <> 0) AND " & ctrlProductSelection.WhereString & _
                  "  AND (tblShopProductInventory.shop_id =  " & lstShopInfo.SelectedIDs & " ) AND (tblDefProductPrice.end_date IS NULL) " & _
                  " Group BY tblShopProductInventory.shop_id"
            ElseIf bLastCheckedFound And bLastChecked = False Then

                ' If BUSINESS_START_DATE falls after dtPrev, every BETWEEN window runs backwards
                ' and matches nothing. Each item then adds 0, and the shop's opening quantity
                ' becomes 0.
                Application.DoEvents()
                Application.DoEvents()
                ' Same movement sums without Closing_Inv. The opening quantity is built only from
                ' movements since BUSINESS_START_DATE.
                strCalType = "SELECT tblShopProductInventory.shop_id, SUM(ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0) " & _
                              "- ISNULL(SO.STockOut, 0)  + ISNULL(S_Adjustment.Adjustment, 0) - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0))" & _
                              " AS ClosingStock " & _
                                "FROM tblShopProductInventory LEFT OUTER JOIN " & _
                    "(SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn FROM tblStrs INNER JOIN" & _
                 " tblStrItems ON tblStrs.str_id = tblStrItems.str_id WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)" & _
                " AND CONVERT (DATETIME , '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) AND (tblStrs.receive_status = 'Received') GROUP BY " & _
                 "tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id = " & lstShopInfo.SelectedIDs & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID AND " & _
                "tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID LEFT OUTER JOIN " & _
                 " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.dispatch_quantity), 0) " & _
                 "- ISNULL(SUM(ChildStrs.ChildStrQty), 0) AS STockOut FROM tblStrs INNER JOIN " & _
                 "tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN " & _
                 "(SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " & _
                 "FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " & _
                 "tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id WHERE (tblStrs.dispatch_status = 'Dispatched' OR " & _
                "tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') GROUP BY tblStrChain.str_id, " & _
                "tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID WHERE " & _
                "(tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND " & _
                "(tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) " & _
                "GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & lstShopInfo.SelectedIDs & ")) SO ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND " & _
                "tblShopProductInventory.shop_id = SO.ShopID LEFT OUTER JOIN (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, " & _
                "ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment FROM tblStrs INNER JOIN " & _
                "tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN " & _
                "tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
                " WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102)) " & _
                "GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & lstShopInfo.SelectedIDs & ")) S_Adjustment ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID AND " & _
               "tblShopProductInventory.shop_id = S_Adjustment.ShopID LEFT OUTER JOIN " & _
                  "(SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales " & _
                   "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
                   "tblSales.shop_id = tblSalesLineItems.shop_id WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtStart, "yyyy-MM-dd") & "' AND '" & Format(dtPrev, "yyyy-MM-dd") & "' ) " & _
                   "AND (tblSalesLineItems.is_return_item = 0) GROUP BY " & _
                   "tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & lstShopInfo.SelectedIDs & ")) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND " & _
                   "tblShopProductInventory.shop_id = S.ShopID LEFT OUTER JOIN " & _
                   "(SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns FROM tblSales INNER JOIN " & _
                   "tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
                   "tblSales.shop_id = tblSalesLineItems.shop_id WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtStart, "yyyy-MM-dd") & "'  AND '" & Format(dtPrev, "yyyy-MM-dd") & "' ) " & _
                   "AND (tblSalesLineItems.is_return_item <> 0) GROUP BY " & _
                   "tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & lstShopInfo.SelectedIDs & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND " & _
                   "tblShopProductInventory.shop_id = R.ShopID LEFT OUTER JOIN " & _
                   "(SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production FROM tblProductionInventory WHERE " & _
                   "(transaction_date BETWEEN CONVERT (DATETIME , '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) " & _
                   "AND CONVERT (DATETIME , '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID HAVING (shop_id = " & lstShopInfo.SelectedIDs & ")) Production ON " & _
                   "tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID INNER JOIN " & _
                   "tblDefCombinitions INNER JOIN tblDefSizes INNER JOIN " & _
                   "tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
                   "tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProductPrice ON " & _
                   "tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                   " WHERE (tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (tblDefProducts.status <> 0) AND " & ctrlProductSelection.WhereString & _
                   " AND (tblShopProductInventory.shop_id =  " & lstShopInfo.SelectedIDs & " ) AND (tblDefProductPrice.end_date IS NULL) " & _
                   " Group BY tblShopProductInventory.shop_id"

            ElseIf bLastCheckedFound = False Then

                ' Worked case for one item: counted at 40 in check lngLastCheckID on the 3rd, then
                ' 5 received and 8 sold from the 4th to the 9th. That gives 40 + 5 − 8 = 37 toward
                ' the shop's opening quantity.
                Application.DoEvents()
                ' Phy lists the check's rows as stored, without grouping, and is joined to the
                ' inventory rows on shop and item.
                Application.DoEvents()
                ' Same movement sums started from the counted quantities of check lngLastCheckID,
                ' closed on or before dtPrev while a later check also exists. Items missing from
                ' that check add 0 through ISNULL.
                strCalType = "SELECT tblShopProductInventory.shop_id, SUM( ISNULL(Phy.Physical_Quantity, 0) + ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0) - ISNULL(SO.STockOut, 0) " & _
                        "+ ISNULL(S_Adjustment.Adjustment, 0) - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0)) AS ClosingStock " & _
                        "FROM tblShopProductInventory LEFT OUTER JOIN (SELECT " & _
                        "tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn FROM tblStrs INNER JOIN " & _
                        "tblStrItems ON tblStrs.str_id = tblStrItems.str_id WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) " & _
                        "AND CONVERT (DATETIME , '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) AND (tblStrs.receive_status = 'Received') GROUP BY " & _
                        "tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id = " & lstShopInfo.SelectedIDs & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID AND " & _
                        "tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID LEFT OUTER JOIN " & _
                        " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.dispatch_quantity), 0) " & _
                        "- ISNULL(SUM(ChildStrs.ChildStrQty), 0) AS STockOut FROM tblStrs INNER JOIN " & _
                        "tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN " & _
                        "(SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " & _
                        "FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " & _
                        "tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id WHERE (tblStrs.dispatch_status = 'Dispatched' OR " & _
                        "tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') GROUP BY tblStrChain.str_id, " & _
                        "tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID WHERE " & _
                        "(tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND " & _
                        "(tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) " & _
                        "GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & lstShopInfo.SelectedIDs & ")) SO ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND " & _
                        "tblShopProductInventory.shop_id = SO.ShopID LEFT OUTER JOIN (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, " & _
                        "ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment FROM tblStrs INNER JOIN " & _
                        "tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN " & _
                        "tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
                        " WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & dtStart.ToString("yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00', 102)) " & _
                        "GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & lstShopInfo.SelectedIDs & ")) S_Adjustment ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID AND " & _
                        "tblShopProductInventory.shop_id = S_Adjustment.ShopID LEFT OUTER JOIN " & _
                        "(SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales " & _
                        "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
                        "tblSales.shop_id = tblSalesLineItems.shop_id WHERE " & _
                        "(LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtStart, "yyyy-MM-dd") & "'  AND '" & Format(dtPrev, "yyyy-MM-dd") & "' ) AND (tblSalesLineItems.is_return_item = 0) GROUP BY " & _
                        "tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & lstShopInfo.SelectedIDs & ")) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND " & _
                        "tblShopProductInventory.shop_id = S.ShopID LEFT OUTER JOIN " & _
                        "(SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns FROM tblSales INNER JOIN " & _
                        "tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
                        "tblSales.shop_id = tblSalesLineItems.shop_id WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtStart, "yyyy-MM-dd") & "'  AND '" & Format(dtPrev, "yyyy-MM-dd") & "' ) " & _
                        "AND (tblSalesLineItems.is_return_item <> 0) GROUP BY " & _
                        "tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & lstShopInfo.SelectedIDs & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND " & _
                        "tblShopProductInventory.shop_id = R.ShopID LEFT OUTER JOIN " & _
                        "(SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production FROM tblProductionInventory WHERE " & _
                        "(transaction_date BETWEEN CONVERT (DATETIME , '" & dtStart.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102) " & _
                        "AND CONVERT (DATETIME , '" & dtPrev.Date.ToString("yyyy-MM-dd") & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID HAVING (shop_id = " & lstShopInfo.SelectedIDs & ")) Production ON " & _
               "tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID LEFT OUTER JOIN " & _
               " (Select shop_id ,tblPhysicalInventoryItems.Product_Item_ID,tblPhysicalInventoryItems.Physical_Quantity From tblPhysicalInventoryItems Where  (tblPhysicalInventoryItems.pcheck_id = " & lngLastCheckID & " ))Phy ON " & _
              "tblShopProductInventory.shop_id = Phy.shop_id AND  tblShopProductInventory.product_item_id = Phy.product_item_id  INNER JOIN " & _
                "tblDefCombinitions INNER JOIN tblDefSizes INNER JOIN " & _
                "tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
                "tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProductPrice ON " & _
                "tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                " WHERE (tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (tblDefProducts.status <> 0) AND " & ctrlProductSelection.WhereString & _
                 "  AND (tblShopProductInventory.shop_id =  " & lstShopInfo.SelectedIDs & " ) AND (tblDefProductPrice.end_date IS NULL) " & _
                 " Group BY tblShopProductInventory.shop_id"

            End If

            ' dtOpeningBalance is reused here. The seed table it held is replaced by the
            ' opening-quantity result, whose single sum column is named ClosingStock.
            Application.DoEvents()
            Application.DoEvents()
            ' One row per shop, shop_id in column 0.
            dtOpeningBalance = (New DALReports).GetDataTable(strCalType)

            ' With no row back, column 1 keeps what the seed step or the check step wrote.
            If dtOpeningBalance.Rows.Count <> 0 Then

                For Each drRowOpeningBalance As DataRow In dtOpeningBalance.Rows
                    Application.DoEvents()
                    ' Only shops already seeded are updated; a shop_id with no seed row is
                    ' skipped. Only the quantity in column 1 is replaced.
                    dtRowOpeningBalance = dt.Rows.Find(drRowOpeningBalance(0))
                    If Not dtRowOpeningBalance Is Nothing Then
                        dtRowOpeningBalance(1) = IIf(FormatNumber(Val((drRowOpeningBalance("ClosingStock")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRowOpeningBalance("ClosingStock")).ToString), gintQtyRound, False, False, True))
                    End If

                Next
            End If

            ' The picker values carry a time of day. The Get* queries use only their date part.
            dtFrom = dtpFromDate.Value
            ' The sales filter compares date text, so it includes any time of day on the To day.
            ' The transfer, production and wastage filters compare their date columns with the To
            ' day at midnight.
            dtTo = dtpToDate.Value


            Application.DoEvents()
            Application.DoEvents()

            'calculating the the stcok -in and total amount from  Warehouse

            dtStockIn = GetStockIn(lstShopInfo.SelectedIDs, dtFrom, dtTo, ctrlProductSelection.WhereString)

            'Calculating the total Stock out and total amount to warehouse
            Application.DoEvents()
            ' Each Get* call builds and runs its own query through a new DALReports. Each returns
            ' at most one row, because every query filters to the one shop and groups by it. The
            ' calls can run in any order; nothing reads a result until the fill loop.
            dtStockOut = GetStockOut(lstShopInfo.SelectedIDs, dtFrom, dtTo, ctrlProductSelection.WhereString)

            Application.DoEvents()
            dtStockInS = GetStockInS(lstShopInfo.SelectedIDs, dtFrom, dtTo, ctrlProductSelection.WhereString)

            Application.DoEvents()
            dtStockOutS = GetStockOutS(lstShopInfo.SelectedIDs, dtFrom, dtTo, ctrlProductSelection.WhereString)
            'getting the sales of shops
            Application.DoEvents()
            dtSales = GetSalesandSalesReturn(lstShopInfo.SelectedIDs, dtFrom, dtTo, ctrlProductSelection.WhereString)

            'getting the Production of shops
            Application.DoEvents()
            dtProductionIN = GetProductionINandOUT(lstShopInfo.SelectedIDs, dtFrom, dtTo, ctrlProductSelection.WhereString)

            'applying physical inventory resultset
            Application.DoEvents()
            ' GetPhysical filters on the picker range only. It takes nothing from the check logic
            ' used for the opening balance.
            dtPhysicalInventory = GetPhysical(lstShopInfo.SelectedIDs, dtFrom, dtTo, ctrlProductSelection.WhereString)

            ' Each result is grouped by shop, so the key cannot repeat. The key is added only when
            ' rows exist. The loop below calls Rows.Find only under the same Count > 0 test,
            ' because Find on a table without a primary key throws.
            If dtStockIn.Rows.Count > 0 Then
                ' The key column is named as its query returns it: receive_shop_id for receipts,
                ' dispatch_shop_id for dispatches and shop_id for the rest. Renaming that column
                ' in a query means changing the name here too.
                Dim uniqConstraint5 As UniqueConstraint = New UniqueConstraint("PK", dtStockIn.Columns("receive_shop_id"), True)
                dtStockIn.Constraints.Add(uniqConstraint5)
            End If

            Application.DoEvents()
            If dtStockOut.Rows.Count > 0 Then
                ' Constraint names only need to be unique within one table, so "PK" can be reused
                ' on each separate result table.
                Dim uniqConstraint1 As UniqueConstraint = New UniqueConstraint("PK", dtStockOut.Columns("dispatch_shop_id"), True)
                dtStockOut.Constraints.Add(uniqConstraint1)
            End If

            Application.DoEvents()
            If dtStockInS.Rows.Count > 0 Then
                Dim uniqConstraint5 As UniqueConstraint = New UniqueConstraint("PK", dtStockInS.Columns("receive_shop_id"), True)
                dtStockInS.Constraints.Add(uniqConstraint5)
            End If
            Application.DoEvents()
            If dtStockOutS.Rows.Count > 0 Then
                Dim uniqConstraint5 As UniqueConstraint = New UniqueConstraint("PK", dtStockOutS.Columns("dispatch_shop_id"), True)
                dtStockOutS.Constraints.Add(uniqConstraint5)
            End If

            'sales of the shops

            Application.DoEvents()
            If dtSales.Rows.Count > 0 Then
                Dim uniqConstraint6 As UniqueConstraint = New UniqueConstraint("PK", dtSales.Columns("shop_id"), True)
                dtSales.Constraints.Add(uniqConstraint6)
            End If

            'Production of the shops

            Application.DoEvents()
            If dtProductionIN.Rows.Count > 0 Then
                Dim uniqConstraint6 As UniqueConstraint = New UniqueConstraint("PK", dtProductionIN.Columns("shop_id"), True)
                dtProductionIN.Constraints.Add(uniqConstraint6)
            End If

            'Physical Inventory of the shops
            If dtPhysicalInventory.Rows.Count > 0 Then
                Dim uniqConstraint21 As UniqueConstraint = New UniqueConstraint("PK", dtPhysicalInventory.Columns("shop_id"), True)
                dtPhysicalInventory.Constraints.Add(uniqConstraint21)
            End If


            'Setting the NetStock & Sales Value
            Application.DoEvents()
            Dim strFilterStr As String = String.Empty
            Dim dbStockOutput As Double = Nothing
            Dim dbStockInput As Double = Nothing
            Dim dbAmountInput As Double = Nothing
            Dim dbAmountOutput As Double = Nothing
            Dim dbClosingbalance As Double = Nothing
            Dim dbClosingAmount As Double = Nothing
            Dim dbNetClosingBalance As Double = Nothing
            Dim dbNetClosingAmount As Double = Nothing
            Dim dbStockOutput1 As Double = Nothing
            Dim dbStockInput1 As Double = Nothing
            Dim dbAmountInput1 As Double = Nothing
            Dim dbAmountOutput1 As Double = Nothing
            Dim dbClosingbalance1 As Double = Nothing
            Dim dbClosingAmount1 As Double = Nothing
            Dim dbpchdbStockOutput As Double = Nothing
            Dim dbpchdbStockInput As Double = Nothing
            Dim dbpchdbAmountInput As Double = Nothing
            Dim dbpchdbAmountOutput As Double = Nothing
            Dim drRow As DataRow = Nothing


            ' Fills the movement columns of each seed row from the per-shop results. A shop
            ' missing from a result keeps DBNull there, which Val reads as 0 in the closing
            ' formulas.
            For Each drRowOpeningBalance As DataRow In dt.Rows
                Application.DoEvents()

                If dtStockIn.Rows.Count > 0 Then
                    ' drRow is reset to Nothing for an empty result, so a match from the previous
                    ' table cannot carry over.
                    drRow = dtStockIn.Rows.Find(drRowOpeningBalance(0))
                Else
                    drRow = Nothing
                End If

                If Not drRow Is Nothing Then
                    Application.DoEvents()
                    ' Receipts from dispatchers in shop group 1 go to columns 3 and 4. GetStockInS
                    ' (group 2) feeds columns 5 and 6.
                    drRowOpeningBalance(3) = IIf(FormatNumber(Val((drRow("StockInQty")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRow("StockInQty")).ToString), gintQtyRound, False, False, True))
                    ' TotalAmount is receive_quantity times the item's open price. Like every
                    ' amount column, it is rounded to gintAmountRound places.
                    drRowOpeningBalance(4) = IIf(FormatNumber(Val((drRow("TotalAmount")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drRow("TotalAmount")).ToString), gintAmountRound, False, False, True))
                End If

                If dtStockOut.Rows.Count > 0 Then
                    drRow = dtStockOut.Rows.Find(drRowOpeningBalance(0))
                Else
                    drRow = Nothing
                End If

                If Not drRow Is Nothing Then
                    Application.DoEvents()
                    ' GetStockOut has already taken chained STRs and shop adjustments out of
                    ' STockOutqty, so column 7 holds the net quantity that the closing formula
                    ' subtracts.
                    drRowOpeningBalance(7) = IIf(FormatNumber(Val((drRow("STockOutqty")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRow("STockOutqty")).ToString), gintQtyRound, False, False, True))
                    drRowOpeningBalance(8) = IIf(FormatNumber(Val((drRow("TotalAmount")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drRow("TotalAmount")).ToString), gintAmountRound, False, False, True))
                End If


                'setting the stockInS in the table
                If dtStockInS.Rows.Count > 0 Then
                    drRow = dtStockInS.Rows.Find(drRowOpeningBalance(0))
                Else
                    drRow = Nothing
                End If


                If Not drRow Is Nothing Then
                    Application.DoEvents()
                    drRowOpeningBalance(5) = IIf(FormatNumber(Val((drRow("StockInQty")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRow("StockInQty")).ToString), gintQtyRound, False, False, True))
                    drRowOpeningBalance(6) = IIf(FormatNumber(Val((drRow("TotalAmount")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drRow("TotalAmount")).ToString), gintAmountRound, False, False, True))
                End If

                'setting the StockOutS in the table
                If dtStockOutS.Rows.Count > 0 Then
                    drRow = dtStockOutS.Rows.Find(drRowOpeningBalance(0))
                Else
                    drRow = Nothing
                End If


                If Not drRow Is Nothing Then
                    Application.DoEvents()
                    ' Columns 9 and 10 come from GetStockOutS, the dispatches to group 2
                    ' receivers. They follow the same net-of-chain and adjustment rule as columns
                    ' 7 and 8.
                    drRowOpeningBalance(9) = IIf(FormatNumber(Val((drRow("STockOutqty")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRow("STockOutqty")).ToString), gintQtyRound, False, False, True))
                    drRowOpeningBalance(10) = IIf(FormatNumber(Val((drRow("TotalAmount")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drRow("TotalAmount")).ToString), gintAmountRound, False, False, True))
                End If

                If dtSales.Rows.Count > 0 Then
                    drRow = dtSales.Rows.Find(drRowOpeningBalance(0))
                Else
                    drRow = Nothing
                End If
                'Assigning the Sales and SalesReturn Value to the cell

                If Not drRow Is Nothing Then
                    Application.DoEvents()
                    ' TotalSalesQty already excludes returns. ReturnQty comes back as a negative
                    ' sum and is negated here, so −3 becomes 3.
                    drRowOpeningBalance(11) = IIf(FormatNumber(Val((drRow("TotalSalesQty")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRow("TotalSalesQty")).ToString), gintQtyRound, False, False, True))
                    ' TotalSalesAmount is the line value of sales with returns cancelled, built
                    ' the same way as TotalSalesQty.
                    drRowOpeningBalance(12) = IIf(FormatNumber(Val((drRow("TotalSalesAmount")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drRow("TotalSalesAmount")).ToString), gintAmountRound, False, False, True))
                    drRowOpeningBalance(13) = IIf(FormatNumber((Val((drRow("ReturnQty")).ToString) * -1), gintQtyRound, False, False, True) = "", 0, FormatNumber((Val((drRow("ReturnQty")).ToString) * -1), gintQtyRound, False, False, True))
                    ' Worked amounts at a unit price of 5: 10 sold and 3 returned give SalesAmount
                    ' 65 and ReturnAmount −15 in the query. Column 12 then gets 65 − 15 = 50, and
                    ' column 14 gets 15.
                    drRowOpeningBalance(14) = IIf(FormatNumber((Val((drRow("ReturnAmount")).ToString) * -1), gintAmountRound, False, False, True) = "", 0, FormatNumber((Val((drRow("ReturnAmount")).ToString) * -1), gintAmountRound, False, False, True))

                End If

                Application.DoEvents()
                ' Net sales = sales − returns; 10 sold and 3 returned give 7. Both values are read
                ' back from the row, so they are the already rounded figures.
                drRowOpeningBalance(15) = IIf(FormatNumber(Val(drRowOpeningBalance(11).ToString) - Val(drRowOpeningBalance(13).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val(drRowOpeningBalance(11).ToString) - Val(drRowOpeningBalance(13).ToString), gintQtyRound, False, False, True).ToString)
                ' With those figures, NetSalesAmount is 50 − 15 = 35. A shop with no sales row
                ' leaves columns 11 to 14 as DBNull. Val reads each of them as 0, so both net
                ' columns come out as zero.
                drRowOpeningBalance(16) = IIf(FormatNumber(Val(drRowOpeningBalance(12).ToString) - Val(drRowOpeningBalance(14).ToString), gintAmountRound, False, False, True).ToString = "", 0, FormatNumber(Val(drRowOpeningBalance(12).ToString) - Val(drRowOpeningBalance(14).ToString), gintAmountRound, False, False, True).ToString)

                'Production Inventory


                If dtProductionIN.Rows.Count > 0 Then
                    drRow = dtProductionIN.Rows.Find(drRowOpeningBalance(0))
                Else
                    drRow = Nothing
                End If


                If Not drRow Is Nothing Then
                    Application.DoEvents()
                    ' SIQty and SIAmt are positive production-in sums. SOQty and SOAmt are already
                    ' absolute values, so the closing formula subtracts column 19 as a positive
                    ' number.
                    drRowOpeningBalance(17) = IIf(FormatNumber(Val((drRow("SIQty")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRow("SIQty")).ToString), gintQtyRound, False, False, True))
                    drRowOpeningBalance(18) = IIf(FormatNumber(Val((drRow("SIAmt")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drRow("SIAmt")).ToString), gintAmountRound, False, False, True))
                    drRowOpeningBalance(19) = IIf(FormatNumber(Val((drRow("SOQty")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRow("SOQty")).ToString), gintQtyRound, False, False, True))
                    drRowOpeningBalance(20) = IIf(FormatNumber(Val((drRow("SOAmt")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drRow("SOAmt")).ToString), gintAmountRound, False, False, True))

                End If

                'Physical Inventory taken Start From Here
                If dtPhysicalInventory.Rows.Count > 0 Then
                    drRow = dtPhysicalInventory.Rows.Find(drRowOpeningBalance(0))
                Else
                    drRow = Nothing
                End If


                If Not drRow Is Nothing Then
                    Application.DoEvents()
                    ' Because column 21 is added, a negative wastage quantity lowers the closing
                    ' figure and a positive one raises it. Column 22 affects the closing amount
                    ' the same way.
                    drRowOpeningBalance(21) = IIf(FormatNumber(Val((drRow("PhysicalQty")).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val((drRow("PhysicalQty")).ToString), gintQtyRound, False, False, True))
                    drRowOpeningBalance(22) = IIf(FormatNumber(Val((drRow("Amount")).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val((drRow("Amount")).ToString), gintAmountRound, False, False, True))
                End If


                Application.DoEvents()
                ' Closing quantity = opening + in from shops + in from warehouses + returns +
                ' production in + physical − out to shops − out to warehouses − sales − production
                ' out. Example: 100 + 5 + 20 + 3 + 2 + (−4) − 6 − 10 − 10 − 1 = 99. Sales here are
                ' gross, so returns are added separately. The physical figure is added with its
                ' stored sign.
                drRowOpeningBalance(23) = IIf(FormatNumber(Val(drRowOpeningBalance(1).ToString) + Val(drRowOpeningBalance(5).ToString) + Val(drRowOpeningBalance(3).ToString) + Val(drRowOpeningBalance(13).ToString) + Val(drRowOpeningBalance(17).ToString) + Val(drRowOpeningBalance(21).ToString) - Val(drRowOpeningBalance(9).ToString) - Val(drRowOpeningBalance(7).ToString) - Val(drRowOpeningBalance(11).ToString) - Val(drRowOpeningBalance(19).ToString), gintQtyRound, False, False, True) = "", 0, FormatNumber(Val(drRowOpeningBalance(1).ToString) + Val(drRowOpeningBalance(5).ToString) + Val(drRowOpeningBalance(3).ToString) + Val(drRowOpeningBalance(13).ToString) + Val(drRowOpeningBalance(17).ToString) + Val(drRowOpeningBalance(21).ToString) - Val(drRowOpeningBalance(9).ToString) - Val(drRowOpeningBalance(7).ToString) - Val(drRowOpeningBalance(11).ToString) - Val(drRowOpeningBalance(19).ToString), gintQtyRound, False, False, True))
                ' Same formula on the amount columns, each one place to the right of its quantity.
                drRowOpeningBalance(24) = IIf(FormatNumber(Val(drRowOpeningBalance(2).ToString) + Val(drRowOpeningBalance(6).ToString) + Val(drRowOpeningBalance(4).ToString) + Val(drRowOpeningBalance(14).ToString) + Val(drRowOpeningBalance(18).ToString) + Val(drRowOpeningBalance(22).ToString) - Val(drRowOpeningBalance(10).ToString) - Val(drRowOpeningBalance(8).ToString) - Val(drRowOpeningBalance(12).ToString) - Val(drRowOpeningBalance(20).ToString), gintAmountRound, False, False, True) = "", 0, FormatNumber(Val(drRowOpeningBalance(2).ToString) + Val(drRowOpeningBalance(6).ToString) + Val(drRowOpeningBalance(4).ToString) + Val(drRowOpeningBalance(14).ToString) + Val(drRowOpeningBalance(18).ToString) + Val(drRowOpeningBalance(22).ToString) - Val(drRowOpeningBalance(10).ToString) - Val(drRowOpeningBalance(8).ToString) - Val(drRowOpeningBalance(12).ToString) - Val(drRowOpeningBalance(20).ToString), gintAmountRound, False, False, True))
            Next

            ' RetrieveStructure recreates the grid columns from dt, so ApplyGridSettings has to
            ' run after binding.
            grdAllRecords.DataSource = Nothing
            ' The Else branch shows the gMsgRecordNoFoundValidatin message and leaves the grid
            ' empty, because DataSource was already cleared above.
            If dt.Rows.Count > 0 Then
                Application.DoEvents()
                Application.DoEvents()

                'Bind the grid
                grdAllRecords.DataSource = dt
                grdAllRecords.RetrieveStructure()

                ' Switching to TabPgResult brings the bound grid into view before its columns are
                ' formatted.
                TabShopSalesReport.SelectTab(TabPgResult)
                ' The cursor is restored here, before formatting. The progress bar stays up until
                ' the title has been set.
                Me.Cursor = Cursors.Default

                Application.DoEvents()
                ApplyGridSettings()

                ' The recreated quantity columns are all visible again, so the button is reset to
                ' offer hiding.
                btnShowHide.Text = "Hide 0"


                ' The title shows the selected shop's display text and the picker dates, not
                ' dtPrev or the query windows.
                UiCtrlGridBar1.txtGridTitle.Text = String.Format("Shop Inter Transfer Report of " & Me.lstShopInfo.SelectedItems & " Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))

                ' The progress bar closes only after binding, formatting and the title are all
                ' done.
                EndProgressBar(Me)

            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

        Catch ex As Exception
            ' Ends the progress bar and restores the cursor before the exception travels to
            ' btnGenerateReport_Click.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Stock received by the shop in the range from dispatchers in shop group 1, valued at the
    ''' current price; at most one row. strWhereCertia comes straight after WHERE, so it must be a
    ''' complete condition without a leading AND.
    ''' </summary>
    Private Function GetStockIn(ByVal strShopId As String, ByVal dtSD As DateTime, ByVal dtED As DateTime, ByVal strWhereCertia As String) As DataTable
        Try
            'shop_id , sum of quantity received from warehouses, sum of amount
            Dim strCalType As String = "SELECT tblStrs.receive_shop_id, SUM(isnull(tblStrItems.receive_quantity,0)) AS StockInQty, " & _
                                      "SUM(isnull(tblStrItems.receive_quantity * tblDefProductPrice.product_price,0)) AS TotalAmount " & _
                                      "FROM tblStrItems INNER JOIN " & _
                                      "tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " & _
                                      "tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                                      "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
                                      " INNER JOIN " & _
                                      "tblDefProductPrice ON tblDefProductPrice.product_item_id = tblProductItem.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                                      "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  " & _
                                      " INNER JOIN    tblDefShops ON tblStrs.dispatch_shop_id = tblDefShops.shop_id " & _
                                      " WHERE " & strWhereCertia & " AND  (tblStrs.receive_shop_id = " & strShopId & ") AND (tblStrs.receive_status = 'Received') AND (tblStrs.receive_date between  '" & dtSD.Date.ToString("yyyy-MM-dd") & "' and '" & dtED.Date.ToString("yyyy-MM-dd") & "' )  AND (tblDefProductPrice.end_date IS NULL) AND (tblDefShops.shop_group_id =1)  GROUP BY tblStrs.receive_shop_id ORDER BY  tblStrs.receive_shop_id"

            ' Only STRs with receive_status 'Received' count, with receive_date between the two
            ' days taken as midnight values. isnull covers a NULL quantity or a NULL product with
            ' the price, so such a line adds 0 to its sum.
            Return (New DALReports).GetDataTable(strCalType)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Net quantity dispatched by the shop in the range to receivers in shop group 1. It is the
    ''' dispatch quantity, minus same-product quantities on STRs chained to it through tblStrChain,
    ''' minus STR shop adjustments. The amount sums each line's net quantity times its current
    ''' price.
    ''' </summary>
    Private Function GetStockOut(ByVal strShopId As String, ByVal dtSD As DateTime, ByVal dtED As DateTime, ByVal strWhereCertia As String) As DataTable
        ' Here the group 1 test is on the receiving shop, whereas GetStockIn tests the dispatching
        ' shop. dispatch_date bounds the range, and the same three dispatch_status values pass the
        ' outer filter and the chained-STR subquery.
        Try
            ' Worked line: dispatched 10, chained STRs carrying 4 of the same item, shop
            ' adjustment 1, price 20. The line adds 10 − 4 − 1 = 5 to STockOutqty and 5 × 20 = 100
            ' to TotalAmount. The adjustment join is a LEFT OUTER JOIN, so a line without an
            ' adjustment subtracts 0.
            Dim strCaltype As String = "SELECT tblStrs.dispatch_shop_id , " & _
                                      "(SUM(  ISNULL(tblStrItems.dispatch_quantity, 0)) - SUM( ISNULL(ChildStrs.ChildStrQty, 0)) " & _
                                      " - ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0)) AS STockOutqty, " & _
                                      "SUM((ISNULL(tblStrItems.dispatch_quantity, 0) - ISNULL(ChildStrs.ChildStrQty,0) - isnull(tblStrItemAdjustment.str_Shop_Adj,0))*" & _
                                      " ISNULL(tblDefProductPrice.product_price, 0)) AS TotalAmount " & _
                                      "FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID LEFT OUTER JOIN " & _
                                      "tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND " & _
                                      "       tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
                                      " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id" & _
                                      " INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                                      "INNER JOIN tblDefProductPrice ON tblDefProductPrice.product_item_id = tblProductitem.product_item_id " & _
                                      "INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                                      "INNER JOIN    tblDefShops ON tblStrs.receive_shop_id = tblDefShops.shop_id " & _
                                      " LEFT OUTER JOIN (SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty" & _
                                      " FROM tblStrItems INNER JOIN" & _
                                      " tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN" & _
                                      " tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id" & _
                                      " WHERE (tblStrs.dispatch_status = 'Dispatched' OR" & _
                                      " tblStrs.dispatch_status = 'Inventory Update' OR" & _
                                      " tblStrs.dispatch_status = 'Inventory Adjusted')" & _
                                      " GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON" & _
                                      " tblStrItems.str_id = ChildStrs.ParentStrID AND" & _
                                      " tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID" & _
                                     " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_shop_id = " & strShopId & ")  AND " & strWhereCertia & " AND (tblStrs.dispatch_date BETWEEN '" & dtSD.Date.ToString("yyyy-MM-dd") & "' AND '" & dtED.Date.ToString("yyyy-MM-dd") & "') AND (tblDefProductPrice.end_date IS NULL) AND (tblDefShops.shop_group_id =1)  " & _
                                   "GROUP BY tblStrs.dispatch_shop_id ORDER BY tblStrs.dispatch_shop_id"

            Return (New DALReports).GetDataTable(strCaltype)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same as GetStockIn for dispatchers in shop group 2. The result feeds columns 5 and 6.
    ''' </summary>
    Private Function GetStockInS(ByVal strShopId As String, ByVal dtSD As DateTime, ByVal dtED As DateTime, ByVal strWhereCertia As String) As DataTable
        Try
            'shop_id , sum of quantity received from shops, sum of amount
            Dim strCalType As String = "SELECT tblStrs.receive_shop_id, SUM(isnull(tblStrItems.receive_quantity,0)) AS StockInQty, " & _
                                      "SUM(isnull(tblStrItems.receive_quantity * tblDefProductPrice.product_price,0)) AS TotalAmount " & _
                                      "FROM tblStrItems INNER JOIN " & _
                                      "tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " & _
                                      "tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                                      "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
                                      "INNER JOIN tblDefProductPrice ON tblDefProductPrice.product_item_id = tblProductItem.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                                      "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                                      "INNER JOIN   " & _
                                      " tblDefShops ON tblStrs.dispatch_shop_id = tblDefShops.shop_id " & _
                                      " WHERE " & strWhereCertia & "  AND  (tblStrs.receive_shop_id = " & strShopId & ") AND (tblStrs.receive_status = 'Received') AND (tblStrs.receive_date between  '" & dtSD.Date.ToString("yyyy-MM-dd") & "' and '" & dtED.Date.ToString("yyyy-MM-dd") & "' )  AND (tblDefProductPrice.end_date IS NULL)AND (tblDefShops.shop_group_id =2)  GROUP BY tblStrs.receive_shop_id ORDER BY  tblStrs.receive_shop_id"

            ' A dispatcher has a single shop_group_id, so a receipt lands in at most one of
            ' GetStockIn and GetStockInS. Receipts from dispatchers in any other group are in
            ' neither result.
            Return (New DALReports).GetDataTable(strCalType)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same as GetStockOut for receivers in shop group 2. The outer filter and the chained-STR
    ''' subquery both take 'Dispatched', 'Inventory Update' and 'Inventory Adjusted'.
    ''' </summary>
    Private Function GetStockOutS(ByVal strShopId As String, ByVal dtSD As DateTime, ByVal dtED As DateTime, ByVal strWhereCertia As String) As DataTable
        Try
            ' A dispatch lands in at most one of GetStockOut and GetStockOutS, decided by the
            ' receiving shop's group. Dispatches to shops in any other group are in neither
            ' result.
            Dim strCaltype As String = "SELECT tblStrs.dispatch_shop_id , " & _
                                      "(SUM(  ISNULL(tblStrItems.dispatch_quantity, 0)) - SUM( ISNULL(ChildStrs.ChildStrQty, 0)) " & _
                                      " - ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0)) AS STockOutqty, " & _
                                      "SUM((ISNULL(tblStrItems.dispatch_quantity, 0) - ISNULL(ChildStrs.ChildStrQty,0) - isnull(tblStrItemAdjustment.str_Shop_Adj,0))*" & _
                                      " ISNULL(tblDefProductPrice.product_price, 0)) AS TotalAmount " & _
                                      "FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID LEFT OUTER JOIN " & _
                                      "tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND " & _
                                      "       tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
                                      " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id" & _
                                      " INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                                      "INNER JOIN tblDefShops ON tblStrs.receive_shop_id = tblDefShops.shop_id " & _
                                      "INNER JOIN tblDefProductPrice ON tblDefProductPrice.product_item_id = tblProductitem.product_item_id " & _
                                      "INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                                      "LEFT OUTER JOIN (SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty" & _
                                      " FROM tblStrItems INNER JOIN" & _
                                      " tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN" & _
                                      " tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id" & _
                                      " WHERE (tblStrs.dispatch_status = 'Dispatched' OR" & _
                                      " tblStrs.dispatch_status = 'Inventory Update' OR" & _
                                      " tblStrs.dispatch_status = 'Inventory Adjusted')" & _
                                      " GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON" & _
                                      " tblStrItems.str_id = ChildStrs.ParentStrID AND" & _
                                      " tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID" & _
                                     " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_shop_id = " & strShopId & ")  AND " & strWhereCertia & " AND (tblStrs.dispatch_date BETWEEN '" & dtSD.Date.ToString("yyyy-MM-dd") & "' AND '" & dtED.Date.ToString("yyyy-MM-dd") & "') AND (tblDefProductPrice.end_date IS NULL) AND (tblDefShops.shop_group_id =2) GROUP BY tblStrs.dispatch_shop_id" & " ORDER BY tblStrs.dispatch_shop_id"

            Return (New DALReports).GetDataTable(strCaltype)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lines with negative qty are returns. SalesQty uses abs(qty), so adding the negative
    ''' ReturnQty cancels the returns: 10 sold and 3 returned give SalesQty 13, ReturnQty −3,
    ''' TotalSalesQty 10. Amounts follow the same pattern with unit_price. ReturnQty and
    ''' ReturnAmount stay negative, and ShowResult negates them.
    ''' </summary>
    Private Function GetSalesandSalesReturn(ByVal strShopId As String, ByVal dtSD As DateTime, ByVal dtED As DateTime, ByVal strWhereCertia As String) As DataTable
        Try
            ' Sale-level Mark_Discount and adjustment_amount are shared out by line value. A
            ' Mark_Discount of 10 on a sale whose lines total 100 gives a line worth 30 a share of
            ' 10 × 30 / 100 = 3. A sale whose lines total 0 divides by 1 instead, so it never
            ' divides by zero.
            Dim strCalType As String

            ' Discount adds each line's product and member discounts, each multiplied by qty, plus
            ' the line's share of Mark_Discount, minus its share of adjustment_amount. ShowResult
            ' reads only the quantity and amount columns of this result.
            strCalType = "SELECT test.shop_id, (SUM(test.salesqty)+SUM(isnull(test.returnqty,0))) AS TotalSalesQty, " & _
                        "(SUM(test.salesamount)+SUM(isnull(test.returnamount,0))) AS TotalSalesAmount, " & _
                        "isnull(SUM(test.returnqty),0) AS ReturnQty, isnull(SUM(test.returnamount),0) AS ReturnAmount, " & _
                        "(sum(test.Discount)+sum(test.Mem_Discount)+sum(test.mark_discount)-sum(test.adjustment_amount)) as Discount " & _
                        " From " & _
                          "(SELECT tblSales.shop_id, abs(tblSalesLineItems.qty) AS SalesQty, (tblSalesLineItems.Unit_price * abs(tblSalesLineItems.qty)) AS SalesAmount, " & _
                          "CASE WHEN tblsaleslineitems.qty < 0 THEN " & _
                          "isnull(tblsaleslineitems.qty,0) END AS ReturnQty," & _
                          " CASE WHEN tblsaleslineitems.qty < 0 THEN " & _
                          "(tblsaleslineitems.qty * tblsaleslineitems.unit_price) END AS ReturnAmount, " & _
                          "isnull(tblsaleslineitems.product_discount_amount,0)* isnull(tblsaleslineitems.qty,0) as Discount, " & _
                          "isnull(tblsaleslineitems.mem_discount_amount,0)* isnull(tblsaleslineitems.qty,0) as Mem_Discount, " & _
                          "(isnull(tblsales.Mark_Discount,0)* ((tblSalesLineItems.Unit_price * isnull(abs(tblSalesLineItems.qty),0))/" & _
                          "(SELECT CASE WHEN SUM(unit_price * abs(qty))=0 THEN 1 ELSE SUM(unit_price * abs(qty)) END FROM tblsaleslineitems WHERE sale_id = tblsales.sale_id AND shop_id = tblsales.shop_id))) AS mark_discount, " & _
                          "(isnull(tblsales.adjustment_amount,0)* ((tblSalesLineItems.Unit_price * isnull(abs(tblSalesLineItems.qty),0))/" & _
                          "(SELECT CASE WHEN SUM(unit_price * abs(qty))=0 THEN 1 ELSE SUM(unit_price * abs(qty)) END FROM tblsaleslineitems WHERE sale_id = tblsales.sale_id AND shop_id = tblsales.shop_id))) AS adjustment_amount, tblSales.Sale_date " & _
                          "FROM tblSalesLineItems INNER JOIN " & _
                           " tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id INNER JOIN " & _
                           "tblProductItem ON tblSalesLineItems.product_item_id = tblProductItem.product_item_id INNER JOIN" & _
                           "      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id  INNER JOIN" & _
                           "             tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                           "tblDefCombinitions ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
                          "WHERE " & strWhereCertia & " AND (tblDefProductPrice.end_date is null ) " & _
                          "And (tblSales.shop_id = " & strShopId & ") AND LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN " & _
                          "'" & Format(dtSD, "yyyy-MM-dd") & "' AND  '" & Format(dtED, "yyyy-MM-dd") & "' )as test Group by test.shop_id order by test.shop_id"

            ' strWhereCertia comes right after WHERE and before the open-price and shop filters.
            ' sale_date is compared as text, so sales at any time on either end day are included.
            Return (New DALReports).GetDataTable(strCalType)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Positive transfer_quantity counts as production in. Negative counts as production out by
    ''' absolute value. Zero counts as neither, because each CASE yields NULL and isnull turns it
    ''' into 0. For example, +8 and −3 give SIQty 8 and SOQty 3.
    ''' </summary>
    Private Function GetProductionINandOUT(ByVal strShopId As String, ByVal dtSD As DateTime, ByVal dtED As DateTime, ByVal strWhereCertia As String) As DataTable
        ' transaction_date is compared with both days taken at midnight. strWhereCertia closes the
        ' inner WHERE after the open-price test, so it has to be a complete condition.
        Try
            'shop_id , production stock out qty/amount and stock in qty/amount
            Dim strCalType As String = "SELECT shop_id, sum(isnull(Production.StockOut,0)) as SOQty, sum(isnull(Production.stockoutAmount,0)) as SOAmt, sum(isnull(Production.stockin,0)) as SIQty, sum(isnull(Production.stockinamount,0)) as SIAmt" & _
                                       " From  (select tblProductionInventory.shop_id, CASE WHEN tblProductionInventory.transfer_quantity < 0 THEN abs(isnull(tblProductionInventory.transfer_quantity,0)) END AS StockOut," & _
                                       " CASE WHEN tblProductionInventory.transfer_quantity < 0 THEN abs(isnull(tblProductionInventory.transfer_quantity * tblDefProductPrice.product_price,0)) END AS StockOutAmount," & _
                                       " CASE WHEN tblProductionInventory.transfer_quantity > 0 THEN isnull(tblProductionInventory.transfer_quantity,0) END AS StockIn," & _
                                       " CASE WHEN tblProductionInventory.transfer_quantity > 0 THEN isnull(tblProductionInventory.transfer_quantity * tblDefProductPrice.product_price,0) END AS StockInAmount" & _
                                       " FROM tblProductItem INNER JOIN" & _
                                       " tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID INNER JOIN" & _
                                       " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN" & _
                                       " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN" & _
                                       " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN" & _
                                       " tblDefCombinitions ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID" & _
                                       " WHERE (tblProductionInventory.transaction_date between '" & dtSD.Date.ToString("yyyy-MM-dd") & "' and '" & dtED.Date.ToString("yyyy-MM-dd") & "') AND (tblProductionInventory.shop_id =" & strShopId & ") " & _
                                      " AND (tblDefProductPrice.end_date IS NULL)AND " & strWhereCertia & " ) as Production GROUP BY shop_id ORDER BY shop_id"

            ' A shop with no production in the range returns no row. ShowResult then leaves
            ' columns 17 to 20 as DBNull, which the closing formula reads as 0.
            Return (New DALReports).GetDataTable(strCalType)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Only wastage rows of the type with field_name 'PhyInv Wastage', dated in the range. Qty is
    ''' summed with its stored sign.
    ''' </summary>
    Private Function GetPhysical(ByVal strShopId As String, ByVal dtSD As DateTime, ByVal dtED As DateTime, ByVal strWhereCertia As String) As DataTable
        Try
            'shop_id , physical inventory wastage qty and amount
            Dim strCalType As String = " SELECT     tblShopWastageDetails.shop_id, sum(tblShopWastageDetails.Qty) AS PhysicalQty, " & _
               "SUM(isnull(tblShopWastageDetails.Qty* tblDefProductPrice.product_price,0))as Amount " & _
               "FROM         tblProductItem  INNER JOIN" & _
               "      tblShopWastageDetails ON tblProductItem.Product_Item_ID = tblShopWastageDetails.Product_Item_ID INNER JOIN" & _
               "      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN" & _
               "      tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN" & _
               "      tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN" & _
               "      tblDefCombinitions ON tblDefCombinitions.Combinition_id = tblProductItem.Combinition_ID INNER JOIN" & _
               "                      tblDefWastages ON tblShopWastageDetails.wastage_id = tblDefWastages.wastage_id" & _
               " WHERE  tblShopWastageDetails.Dated  between '" & dtSD.Date.ToString("yyyy-MM-dd") & "' and '" & dtED.Date.ToString("yyyy-MM-dd") & "'" & _
               "             AND (tblShopWastageDetails.shop_id = " & strShopId & ")" & _
               "              AND (tblDefProductPrice.end_date IS NULL)" & _
               "                 AND " & strWhereCertia & "  AND  (tblDefWastages.field_name = 'PhyInv Wastage')" & _
               " GROUP BY tblShopWastageDetails.shop_id ORDER BY tblShopWastageDetails.shop_id"

            ' sum(Qty) has no isnull, so SUM skips a NULL Qty, and a shop whose matching rows all
            ' have NULL Qty gets a NULL total, which Val reads as 0. The Amount sum counts a NULL
            ' product as 0.
            Return (New DALReports).GetDataTable(strCalType)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    #End Region

    #Region "Form Events"
    ''' <summary>
    ''' Flips the visibility of each quantity column whose total is 0, so one click hides them and
    ''' the next shows them again. It relies on the Sum aggregate and on EnumGrid matching column
    ''' positions. Amount columns are not listed, so they stay hidden.
    ''' </summary>
    Private Sub btnShowHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowHide.Click
        Try
            Dim objCell As Janus.Windows.GridEX.GridEXCell
            ' GetTotalRow has one cell per column, filled by the Sum aggregate that
            ' ApplyGridSettings set. ShowResult builds a single row for the one selected shop, so
            ' each total equals that row's own value.
            For Each objCell In grdAllRecords.GetTotalRow.Cells
                ' Columns with a nonzero total are never touched, so their visibility does not
                ' change between clicks.
                If (objCell.Value = 0) Then


                    ' Column.Index is compared with the EnumGrid values. Shop ID (0) matches no
                    ' Case, so it keeps the hidden state ApplyGridSettings gave it.
                    Select Case objCell.Column.Index
                        Case EnumGrid.OpeningBalance
                            ' Visibility is flipped, not set from the button text. After
                            ' ShowResult shows every quantity column, odd-numbered clicks hide the
                            ' zero columns and even-numbered clicks show them again.
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.StockInW
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.StockInS
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.Sales
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.StockOutW
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.StockOutS
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.SalesReturn
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.NetSales
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.ProductionIn
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.ProductionOut
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.Physical
                            objCell.Column.Visible = Not objCell.Column.Visible
                        Case EnumGrid.ClosingBalance
                            objCell.Column.Visible = Not objCell.Column.Visible

                    End Select

                End If
            Next

            ' The text names what the next click does. ShowResult resets it to "Hide 0" after each
            ' run.
            If btnShowHide.Text = "Hide 0" Then
                btnShowHide.Text = "Show 0"

            Else
                btnShowHide.Text = "Hide 0"

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the setup in a fixed order: security list, product selector, shop list, default dates,
    ''' configuration, security, report template, then focus on From. An exception at any step skips
    ''' the later ones and shows only a message.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The security list is loaded before ApplySecurity, which reads it.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ' The product selector is configured before FillCombos and before any report can run.
            ' ShowResult and IsValidate read its selection, WhereString and BasicLineItemIDs.
            Me.ctrlProductSelection.ConfigureControl()

            Call Me.FillCombos()

            ' The default range is one month back to today by the server clock. From keeps the
            ' server time of day; To is midnight.
            Me.dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date

            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Browse)
            ' UiCtrlReportTemplate1_SelectIndexChange applies these same default dates whenever it
            ' receives Nothing.
            Me.UiCtrlReportTemplate1.ConfigureControl()
            Me.dtpFromDate.Focus()


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The shop used by the report always comes from lstShopInfo.SelectedIDs, not from anything
    ''' this call sets.
    ''' </summary>
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs on every activation of the form, not only the first.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Every record button and btnExit close the form. ApplySecurity leaves only btnExit enabled.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, btnCancel.Click, _
     btnUpdate.Click, btnNew.Click, btnExit.Click
        ' Closing is the only action. The form saves nothing, so every record button and btnExit
        ' share this handler.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Has no body. ApplySecurity keeps these four buttons disabled through SetNavigationButtons
    ''' with Browse.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click, btnLast.Click, btnPrevious.Click, _
     btnFirst.Click

    End Sub

    ''' <summary>
    ''' In VB the = comparison binds tighter than And, so the test reads as Control held And
    ''' (KeyCode = X). And evaluates both sides.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form while btnExit is enabled. The form sees the key first because
            ' KeyPreview is set.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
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
    ''' This is the only entry point to ShowResult. Each click rebuilds dt from the database with
    ''' the current shop, products and dates.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click

        Try

            ' Failures inside ShowResult end as a message here. ShowResult has already closed the
            ' progress bar.
            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Changing the shop has no effect until the report is generated again. The handler has an
    ''' empty Try.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' A table that is not Nothing changes nothing here. Only the Nothing case is handled.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try

            ' A cleared template (Nothing) restores the default one-month range.
            If tbl Is Nothing = True Then

                Me.dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
                Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    #End Region

End Class
