' Builds a day-by-day sales summary for a chosen date range and set of shops, and shows it in a
' totalled grid. On Load the form reads its security control list, sets up the shop list, sets
' default dates and the report template control, then applies security. The Generate button calls
' ShowResult, which validates, runs one aggregated SQL query grouped by calendar day and binds the
' result to the grid. ApplyGridSettings then formats, totals and hides columns by index, so it
' must run after RetrieveStructure. Choosing a report template restores the three discount
' checkboxes, which decide column visibility on the next run.
Imports Janus.Windows.GridEX
Imports Utility

Public Class rptDayWiseSaleReport
    Implements IGeneral
    ''' <summary>
    ''' Filled from GetFormSecurityControls on Load, before ApplySecurity runs. ApplySecurity looks
    ''' up "btnExport" and "btnPrint" by key, and a key missing from the collection disables the
    ''' matching grid bar button.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    ''' <summary>
    ''' Written by the shop list selection handler: the selected IDs when only some shops are
    ''' chosen, empty when all are chosen. ShowResult builds its shop filter from
    ''' lstShopInfo.SelectedIDs instead of this field.
    ''' </summary>
    Private strShopIDs As String = String.Empty
  
    ''' <summary>
    ''' Names the twelve grid column positions in the order the query returns them, from 0 (day) to
    ''' 11 (GP percent). ApplyGridSettings uses the same positions as bare integers, so the SELECT
    ''' list, this enum and those indexes must change together.
    ''' </summary>
    Private Enum EnumGridDetail
        SaleDate
        SaleQty
        SaleValue
        ProductDiscount
        MemberDiscount
        MarketDiscount
        AdjustmentDiscount
        NetDiscount
        NetSaleValue
        CostValue
        GrossMargin
        GP
    End Enum

#Region "IGeneral implementation"

    ''' <summary>
    ''' Empty; kept only to satisfy IGeneral.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Sets the shop list up as a shop search help with magnifier and reset-all buttons, then
    ''' applies the shop visibility rule. Errors are rethrown to the caller, which is Load, where
    ''' they are shown as a message.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            Me.lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            Me.lstShopInfo.ShowMagnifierButton = True
            Me.lstShopInfo.ShowResetAllButton = True
            Me.lstShopInfo.ConfigureControl()

            proEnableShops(Me.lstShopInfo)
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Formats the grid by fixed column index, so it assumes the twelve-column result bound just
    ''' before it. The loop runs from 1 to Count - 2 and skips the date column and the last column.
    ''' With twelve columns that covers 1 to 10, which get a Sum total and right alignment after
    ''' their old formats are cleared.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim intCtr As Integer
            For intCtr = 1 To grdAllRecords.RootTable.Columns.Count - 2
                grdAllRecords.RootTable.Columns(intCtr).TotalFormatString = ""
                grdAllRecords.RootTable.Columns(intCtr).FormatString = ""
                grdAllRecords.RootTable.Columns(intCtr).AggregateFunction = AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(intCtr).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(intCtr).HeaderAlignment = TextAlignment.Center

            Next

            ' GP is a percentage, so its total row shows the average of the daily percentages
            ' rather than their sum.
            grdAllRecords.RootTable.Columns(11).AggregateFunction = AggregateFunction.Average


            ' Quantity uses gintQtyRound, and every money column below uses gintAmountRound. With
            ' 0 the pattern is "###,###,##0", so 1234.5 shows as 1,235. With 2 it becomes
            ' "###,###,##0.00", so 1234.5 shows as 1,234.50.
            grdAllRecords.RootTable.Columns(1).FormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
            grdAllRecords.RootTable.Columns(1).TotalFormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))

            grdAllRecords.RootTable.Columns(2).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(2).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            grdAllRecords.RootTable.Columns(6).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(6).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            grdAllRecords.RootTable.Columns(9).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(9).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            grdAllRecords.RootTable.Columns(11).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(11).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            grdAllRecords.RootTable.Columns(10).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(10).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            grdAllRecords.RootTable.Columns(5).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(5).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            grdAllRecords.RootTable.Columns(4).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(4).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            grdAllRecords.RootTable.Columns(7).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(7).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            grdAllRecords.RootTable.Columns(8).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(8).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))


            grdAllRecords.RootTable.Columns(3).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))


            ' The date column and the GP column are outside the loop, so their alignment is set
            ' here. Two header lines let the longer captions wrap.
            grdAllRecords.RootTable.Columns(0).HeaderAlignment = TextAlignment.Center
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).HeaderAlignment = TextAlignment.Center
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TextAlignment = TextAlignment.Far
            grdAllRecords.RootTable.HeaderLines = 2
            grdAllRecords.ScrollBars = Janus.Windows.GridEX.ScrollBars.Automatic

            ' The three checkboxes are applied in order, and later blocks overwrite earlier ones.
            ' Column 5 ends up following chkMktDisc and column 6 follows chkAdjDisc. Columns 3 and
            ' 4 follow chkPrdDisc. For example, with only chkPrdDisc checked, columns 3 and 4 show
            ' while 5 and 6 are hidden again by the next two blocks.
            If chkPrdDisc.Checked = True Then
                grdAllRecords.RootTable.Columns(3).Visible = True
                grdAllRecords.RootTable.Columns(4).Visible = True
                grdAllRecords.RootTable.Columns(5).Visible = True
                grdAllRecords.RootTable.Columns(6).Visible = True

            Else
                grdAllRecords.RootTable.Columns(3).Visible = False
                grdAllRecords.RootTable.Columns(4).Visible = False
               

            End If

            If chkMktDisc.Checked = True Then
                grdAllRecords.RootTable.Columns(5).Visible = True
                grdAllRecords.RootTable.Columns(6).Visible = True
            Else
                grdAllRecords.RootTable.Columns(5).Visible = False

            End If

            If chkAdjDisc.Checked = True Then
                grdAllRecords.RootTable.Columns(6).Visible = True
            Else
                grdAllRecords.RootTable.Columns(6).Visible = False
            End If
            ' Users without cost rights lose Cost Value, Gross Margin and GP. For other users
            ' these columns keep the visibility they had when the structure was retrieved.
            If gObjUserInfo.IsCostUser = False Then
                grdAllRecords.RootTable.Columns(9).Visible = False
                grdAllRecords.RootTable.Columns(10).Visible = False
                grdAllRecords.RootTable.Columns(11).Visible = False
            End If
            ' Captions are applied last, looked up by form name and grid name, so they replace the
            ' SQL aliases as headers.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ' Errors are shown here and not rethrown, so ShowResult still goes on to set the grid
            ' title.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' BOF and EOF both disable all four navigation buttons, and Current enables them. Any other
    ''' mode leaves them as they are. This form only passes EOF, so navigation stays off.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.EnumDataMode.BOF Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf mode = Utility.EnumDataMode.Current Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf mode = Utility.EnumDataMode.EOF Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' The Mode argument is not read. All data-entry buttons are disabled because the report has
    ''' nothing to save. Export and print stay enabled only when the security list holds their
    ''' names, and mobjControlList must already be filled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.EOF)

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
    ''' Requires at least one shop selected and a from date no later than the to date. Only the date
    ''' parts are compared, so both pickers on the same day pass. On failure, focus moves to the
    ''' offending control and False is returned. Mode and Condition are not read.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If Me.lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                Me.lstShopInfo.ListItem.Focus()
                Return False
            End If

            If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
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

#End Region

#Region "Function"

    ''' <summary>
    ''' Validates the inputs, runs the query and binds its rows. Only a non-empty result switches to
    ''' the result tab, formats the grid and sets the title. An empty result ends the progress bar
    ''' and shows a no-records message instead.
    ''' </summary>
    Private Sub ShowResult()
        Dim tbl As DataTable
        Try
            If Me.IsValidate Then
                Me.Cursor = Cursors.WaitCursor

                ' The repeated DoEvents calls pump pending window messages, so the wait cursor and
                ' progress bar paint before the blocking query call.
                ShowProgressBar("", Me)

                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()

                ' Each sale is bucketed by day by taking the first 10 characters of style 120
                ' ("yyyy-mm-dd hh:mi:ss") and converting back to datetime, which drops the time.
                ' Product and member discounts are per unit and multiplied by qty, while market
                ' and adjustment discounts are summed as line amounts. Net Discount is product +
                ' member + market - adjustment, Net is retail - net discount, Gross Margin is net
                ' - qty*avg_Cost, and GP is margin / net * 100 with a divisor of 1 when net is 0.
                ' Example: retail 1000, discounts 50, 20, 30 and adjustment 10 give net discount
                ' 90, net 910, cost 700, margin 210 and GP about 23.08.
                Dim sbQuery As String = "SELECT   " & _
                    " convert(datetime, LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10)) AS [Sale Date], SUM(tblSalesLineItems.qty) AS [Sale Qty], " & _
                    " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) AS [Retail Value], " & _
                    " SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS [Prod Discount], " & _
                    " SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS [Member Discount], " & _
                    " SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) AS [Invoice Discount]," & _
                    " SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS [Adjustment Discount], " & _
                    " SUM (IsNull(tblSalesLineItems.product_discount_amount, 0) * IsNull(tblSalesLineItems.Qty, 0)) " & _
                    " + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))" & _
                    " + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) " & _
                    " - SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS [Net Discount]," & _
                    " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) " & _
                    " - (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " & _
                    " + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))" & _
                    " + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) " & _
                    " - SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)))" & _
                    " AS [Net Retial Value], " & _
                    " SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) AS [Cost Value], " & _
                    " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) " & _
                    " - (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " & _
                    " + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))" & _
                    " + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) " & _
                    " - SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)))" & _
                    " - SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) AS [Gross Margin], " & _
                    " (SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) - (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) " & _
                    " * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " & _
                    " + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) " & _
                    " - SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost)) / " & _
                    " (CASE WHEN (SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price)-(SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0)*ISNULL(tblSalesLineItems.qty, 0))+" & _
                    " SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0)*ISNULL(tblSalesLineItems.qty, 0))+ SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0))-" & _
                    " SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)))) <> 0 Then (SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price)-(SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0)*ISNULL(tblSalesLineItems.qty, 0))+" & _
                    " SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0)*ISNULL(tblSalesLineItems.qty, 0))+ SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0))-" & _
                    " SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)))) Else 1 END) * 100 AS [GP (%)] " & _
                    " FROM    tblSales INNER JOIN " & _
                    " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id" & _
                    " AND tblSales.shop_id = tblSalesLineItems.shop_id  " & _
                    " WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) >= '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "') and " & _
                    " (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "' )  " & _
                     " " & IIf(Me.lstShopInfo.SelectedIDs = "", "", "  AND tblSalesLineItems.shop_id IN (" & Me.lstShopInfo.SelectedIDs & ") ") & _
                     "  GROUP BY convert(datetime, LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10)) order BY convert(datetime, LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10)) desc"
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()

                ' The DAL call returns the table for this SQL text. Clearing DataSource before
                ' rebinding drops the previous result, and RetrieveStructure then rebuilds the
                ' columns from the new table with default settings.
                tbl = New DAL.ShopSalesReportDAL().GetRecords(sbQuery.ToString())

                grdAllRecords.DataSource = Nothing

                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()

                grdAllRecords.DataSource = tbl
                grdAllRecords.RetrieveStructure()

                ' The no-records branch runs only for a non-null table with zero rows.
                If Not tbl Is Nothing Then
                    If tbl.Rows.Count > 0 Then
                        TabDayWiseSalesReport.SelectTab(TabPgResult)
                        Me.Cursor = Cursors.Default

                        Application.DoEvents()
                        ApplyGridSettings()

                        ' The title repeats the chosen range with both dates in dd/MMM/yyyy form.
                        UiCtrlGridBar1.txtGridTitle.Text = String.Format("Day Wise Sale Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))

                        Call EndProgressBar(Me)
                    Else
                        EndProgressBar(Me)
                        ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                        Me.Cursor = Cursors.Default
                    End If
                End If

            End If

        Catch ex As Exception
            ' The progress bar and cursor are restored before the error is rethrown to
            ' btnGenerateReport_Click, which shows it.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Hides the shop list when the decrypted "Version" configuration value equals "1", and shows
    ''' it otherwise. Either way it selects the first list item. It is called from both FillCombos
    ''' and Load, so it runs twice during Load.
    ''' </summary>
    Private Sub proEnableShops(ByVal lstShop As uiListControl)
        If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
            lstShop.Visible = False
            lstShop.ListItem.SelectedIndex = 0
        Else
            lstShop.Visible = True
            lstShop.ListItem.SelectedIndex = 0

        End If

    End Sub
#End Region

#Region "Forms Events"

    ''' <summary>
    ''' Runs on every activation, so the MDI shop combo is set to False each time this form comes to
    ''' the front.
    ''' </summary>
    Private Sub rptDayWiseSaleReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. The security list is loaded first because ApplySecurity reads it, and
    ''' the shop list is configured before it is shown or hidden. The from date is one month before
    ''' the picker's current value, while the to date comes from the server date.
    ''' </summary>
    Private Sub rptDayWiseSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            mobjControlList = GetFormSecurityControls(Me.Name)

            FillCombos()

            Me.dtpFromDate.Value = dtpFromDate.Value.AddMonths(-1)
            Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date

            SetConfigurationBaseSetting()

            UiCtrlReportTemplate1.ConfigureControl()

            ApplySecurity(EnumDataMode.EOF)
            proEnableShops(Me.lstShopInfo)


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves Exit and every data-entry button, and each of them closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Navigation buttons are always disabled by ApplySecurity, and this handler does nothing.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click

    End Sub

    ''' <summary>
    ''' In VB the = comparison binds tighter than And, so this reads as Ctrl held And key is X. The
    ''' form closes only while Exit is enabled, matching the Exit button.
    ''' </summary>
    Private Sub rptDayWiseSalesReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled = True Then

                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptDayWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Any error from validation, the query or binding ends up here as a message box.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The sender is matched by name, so the same handler can serve more list controls. A partial
    ''' selection stores the event's IDs, and a full selection stores an empty string, meaning no
    ''' shop restriction.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            Dim objListControl As uiListControl = sender

            Select Case objListControl.Name
                Case Me.lstShopInfo.Name
                    If objListControl.ListItem.SelectedItems.Count < objListControl.ListItem.Items.Count Then
                        strShopIDs = e.IDs
                    Else
                        strShopIDs = String.Empty
                    End If
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Template index 0 resets the checkboxes to unchecked, the from date to server time minus one
    ''' month (time kept) and the to date to the server date. Any other template reads each
    ''' checkbox's "Key_Values" from the row whose primary key equals the checkbox name; that path
    ''' leaves the dates unchanged. Rows.Find needs a primary key on tbl, and a missing row throws
    ''' when Item is read, which the Catch shows as a message.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.chkAdjDisc.Checked = False
                Me.chkMktDisc.Checked = False
                Me.chkPrdDisc.Checked = False
                Me.dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
                Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            Else

                Me.chkAdjDisc.Checked = tbl.Rows.Find(Me.chkAdjDisc.Name).Item("Key_Values")
                Me.chkMktDisc.Checked = tbl.Rows.Find(Me.chkMktDisc.Name).Item("Key_Values")
                Me.chkPrdDisc.Checked = tbl.Rows.Find(Me.chkPrdDisc.Name).Item("Key_Values")

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

#End Region


    
End Class
