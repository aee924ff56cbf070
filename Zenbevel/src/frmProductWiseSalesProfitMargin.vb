' Builds a product-wise sales profit report for a chosen date range, set of shops and product
' filter, and shows it in a Janus GridEX with sum footers. btnGenerateReport_Click validates the
' inputs and optionally asks for grouping attributes. It then builds a SQL WHERE string, loads a
' summary or detail DataTable from the DAL, binds it, and calls ApplyGridSettings.
' ApplyGridSettings formats the columns, installs DataColumn expressions for profit share and GP
' percentage, groups rows by the chosen attributes and works out the footer GP. That footer value
' lives in ProfitFooterValue, which the sort handler reuses. Columns are reached by position
' through EnumGridDetail, so the returned table's column order must match the enum.
#Region "Namespace"
Imports Janus.Windows.GridEX
Imports Utility.Utility
#End Region

Public Class frmProductWiseSalesProfitMargin
    Implements IGeneral

    ''' <summary>
    ''' Filled in Load from GetFormSecurityControls for this form's name. ApplySecurity checks it
    ''' for the "btnExport" and "btnPrint" keys, so Load must set it before ApplySecurity runs.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Set only by the shop list handler: it holds the handler's IDs when some shops are selected,
    ''' and an empty string when every shop is selected.
    ''' </summary>
    Dim strShopIDs As String = String.Empty
    ''' <summary>
    ''' The footer GP percentage computed at the end of ApplyGridSettings. It is kept so that
    ''' grdAllRecords_SortKeysChanged can write the same text back into the total row.
    ''' </summary>
    Dim ProfitFooterValue As Double

    ''' <summary>
    ''' Ordinals are used as column indexes on both the grid and the bound DataTable, e.g. GP is 8
    ''' and ProfitShare is 10. Reordering members, or a table returned in another order, shifts
    ''' every format, expression and visibility setting.
    ''' </summary>
    Private Enum EnumGridDetail
        ProductCode
        ProductName
        SaleQty
        GrossSale
        Discount
        NetSaleValue
        CostValue
        GrossMargin
        GP
        ProductID
        ProfitShare
    End Enum

#Region "Interface Method(s)"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim dtbl As DataTable
            With grdAllRecords
                'Set Aggregate and format to gridbar
                For intCtr As Integer = 2 To .RootTable.Columns.Count - 1
                    ' Starting at index 2 leaves ProductCode and ProductName without a sum. Every
                    ' later column gets a Sum footer and right alignment, including any columns
                    ' added after ProfitShare.
                    .RootTable.Columns(intCtr).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .RootTable.Columns(intCtr).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .RootTable.Columns(intCtr).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
                Next

                ' GP is a per-row percentage, so adding rows together gives no meaningful total.
                ' Its footer is instead filled by hand at the end of this method.
                .RootTable.Columns(EnumGridDetail.GP).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None

                ' With gintAmountRound = 2 the format is "###,###,##0.00", so 1234.5 shows as
                ' 1,234.50. With 0 it shows as the whole number 1,235.
                .RootTable.Columns(EnumGridDetail.GP).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.GP).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.ProfitShare).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.ProfitShare).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.GrossMargin).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.GrossMargin).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                .RootTable.Columns(EnumGridDetail.GrossSale).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.GrossSale).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.Discount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.Discount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                .RootTable.Columns(EnumGridDetail.CostValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.CostValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.NetSaleValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .RootTable.Columns(EnumGridDetail.NetSaleValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                ' Quantity uses gintQtyRound rather than the amount precision.
                .RootTable.Columns(EnumGridDetail.SaleQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .RootTable.Columns(EnumGridDetail.SaleQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                .RootTable.Columns(0).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
                ' Whatever column ends up last, whether ProfitShare or a merged attribute column,
                ' gets right-aligned text.
                .RootTable.Columns(.RootTable.Columns.Count - 1).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
                .RootTable.Columns(.RootTable.Columns.Count - 1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

                .RootTable.HeaderLines = 2
                .ScrollBars = Janus.Windows.GridEX.ScrollBars.Both
                ' This is the table bound in btnGenerateReport_Click. Expressions set on its
                ' columns recompute the cell values the grid shows.
                dtbl = CType(.DataSource, DataTable)
                ' Total gross margin over all rows, to use as the divisor for profit share. A zero
                ' total becomes 1 so the expression never divides by zero. It is written with the
                ' invariant culture so the expression text always uses a dot decimal separator.
                Dim total As Double = dtbl.Compute("sum([" & dtbl.Columns(EnumGridDetail.GrossMargin).ColumnName & "])", "")
                If total = 0 Then total = 1
                ' Each row's share of the total margin, as a percentage; a null margin counts as
                ' 0. Example: margins 30 and 70 give a total of 100, so the shares are 30 and 70.
                dtbl.Columns(EnumGridDetail.ProfitShare).Expression = "isnull([" & dtbl.Columns(EnumGridDetail.GrossMargin).ColumnName & "],0) / " & total.ToString(System.Globalization.CultureInfo.InvariantCulture) & " * 100"
                ' GP is margin / net sale * 100. When net sale is null or 0 the divisor is 1, so
                ' GP becomes margin * 100. Example: margin 25 on net sale 200 gives 12.5.
                dtbl.Columns(EnumGridDetail.GP).Expression = " iif(isnull([" & dtbl.Columns(EnumGridDetail.NetSaleValue).ColumnName & "],0) = 0 , " _
                                         & " isnull([" & dtbl.Columns(EnumGridDetail.GrossMargin).ColumnName & "],0) / 1 * 100, " _
                                         & "  isnull([" & dtbl.Columns(EnumGridDetail.GrossMargin).ColumnName & "],0) / isnull([" & dtbl.Columns(EnumGridDetail.NetSaleValue).ColumnName & "],0) * 100)"

                .RootTable.Columns(EnumGridDetail.ProductID).Visible = False
                ' Users without cost rights lose cost, margin and GP, but ProfitShare stays
                ' visible.
                If gObjUserInfo.IsCostUser = False Then
                    .RootTable.Columns(EnumGridDetail.CostValue).Visible = False
                    .RootTable.Columns(EnumGridDetail.GrossMargin).Visible = False
                    .RootTable.Columns(EnumGridDetail.GP).Visible = False
                End If

                'Add the selected attributes' columns in the group
                If Len(gstrSelectedAttribute) > 0 Then
                    ' gstrSelectedAttribute is a comma-separated list of column names, set by
                    ' frmAttributeSelection or cleared in btnGenerateReport_Click. Each name must
                    ' exist as a grid column, or the column lookup throws. Groups are cleared
                    ' first so repeated runs do not stack groupings.
                    grdAllRecords.RootTable.Groups.Clear()

                    Dim arrAttributes() As String
                    arrAttributes = gstrSelectedAttribute.Split(",")

                    Dim gp As GridEXGroup

                    For i As Integer = 0 To arrAttributes.Length - 1
                        gp = New GridEXGroup(grdAllRecords.RootTable.Columns(arrAttributes(i).ToString))
                        ' An empty prefix makes each group header show only the attribute value.
                        gp.GroupPrefix = String.Empty
                        grdAllRecords.RootTable.Groups.Add(gp)
                        grdAllRecords.RootTable.Columns(arrAttributes(i).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                    Next
                Else
                    grdAllRecords.RootTable.Groups.Clear()
                End If

                'Apply captions and visibility on grid columns
                ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

                ' The footer GP is the total margin over the total net sale, a weighted figure
                ' rather than an average of row GPs. Example: totals of 300 margin and 1200 net
                ' give 25. A zero net total divides by 1, as in the row expression.
                ProfitFooterValue = (CType(grdAllRecords.GetTotalRow().Cells(EnumGridDetail.GrossMargin).Value / IIf(grdAllRecords.GetTotalRow().Cells(EnumGridDetail.NetSaleValue).Value = 0, 1, grdAllRecords.GetTotalRow().Cells(EnumGridDetail.NetSaleValue).Value) * 100, Double))

                ' The GP aggregate is None, so the total cell text is written directly with the
                ' amount format.
                grdAllRecords.GetTotalRow().Cells(EnumGridDetail.GP).Text = ProfitFooterValue.ToString(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The form only shows a report, so the edit buttons are disabled whatever Mode is passed.
    ''' Export and print stay enabled only when mobjControlList contains their names.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.Utility.EnumDataMode.View, "")
            grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' Sets the shop list up as a shop search with magnifier and reset-all buttons. This
            ' must happen before Load hands the list to the report template.
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()
            proEnableShops(lstShopInfo)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Requires at least one selected shop and a from date no later than the to date. Only the date
    ''' parts are compared. On failure it focuses the offending control and returns False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If

            If Me.dtpFromDate.Value.Date > Me.dtpToDate.Value.Date Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                Me.dtpFromDate.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Navigation buttons are enabled only in Edit mode. ApplySecurity passes View, so on this form
    ''' they stay disabled.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function
#End Region

#Region "Form Event(s)"

    Private Sub frmProductWiseSalesProfitMargin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmProductWiseSalesProfitMargin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'check control+x for exit
            If e.Control = True And e.KeyCode = Keys.X Then
                ' The Ctrl+X shortcut obeys the same enabled state as the Exit button.
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmProductWiseSalesProfitMargin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            Call FillCombos()
            ' The from date is the control's current value moved back one month. The to date comes
            ' from the server clock, so the two dates can come from different clocks.
            Me.dtpFromDate.Value = Me.dtpFromDate.Value.AddMonths(-1)
            Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date

            SetConfigurationBaseSetting()
            ' The report template is given the form, shop list, date pickers and product selection
            ' before ConfigureControl. Its SelectIndexChange event then drives
            ' UiCtrlReportTemplate1_SelectIndexChange.
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
            UiCtrlReportTemplate1.StartDateTimePicker = Me.dtpFromDate
            UiCtrlReportTemplate1.EndDateTimePicker = Me.dtpToDate

            UiCtrlReportTemplate1.Control = Me.ctrlProductSelection
            UiCtrlReportTemplate1.ConfigureControl()

            ApplySecurity(Utility.Utility.EnumDataMode.View)

            proEnableShops(lstShopInfo)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            'Put the code for selection of all items in the list because prevent infinite calls
            Dim objList As uiListControl = DirectCast(sender, uiListControl)
            ' Only the shop list is handled; events from other list controls fall through
            ' unchanged.
            Select Case objList.Name
                Case lstShopInfo.Name


                    ' A partial selection stores the handler's IDs. Selecting every shop clears
                    ' the value, meaning no shop restriction.
                    If objList.ListItem.SelectedItems.Count < objList.ListItem.Items.Count Then

                        strShopIDs = e.IDs
                    Else
                        strShopIDs = String.Empty

                    End If
            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Index 0 restores the defaults: the last month up to the server date, with the
            ' summary report. Other templates read "Key_Values" from rows keyed by the radio
            ' buttons' names. Rows.Find needs a primary key on tbl, and a missing row throws,
            ' which is caught and shown.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
                Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
                Me.optSummaryReport.Checked = True
                Me.optDetailReport.Checked = False
            Else
                Me.optSummaryReport.Checked = CBool(tbl.Rows.Find(Me.optSummaryReport.Name)("Key_Values"))
                Me.optDetailReport.Checked = CBool(tbl.Rows.Find(Me.optDetailReport.Name)("Key_Values"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            If Not IsValidate() Then Exit Sub

            ' The attribute dialog appears only when the grouping box is checked and visible.
            ' Otherwise the global attribute list is cleared so ApplyGridSettings builds no
            ' groups.
            If chkProductGroup.Checked AndAlso chkProductGroup.Visible Then
                Dim frm As New frmAttributeSelection
                frm.ShowInTaskbar = False
                ApplyStyleSheet(frm, Me.Name, "Form")
                frm.ShowDialog()
                frm.Dispose()
            Else : gstrSelectedAttribute = ""
            End If


            ShowProgressBar("", Me)

            Application.DoEvents()
            Dim strWhereString As String = ""

            Dim strQueryCriteria As String
            Application.DoEvents()

            ' Style 120 renders sale_date as yyyy-mm-dd hh:mi:ss, and the first 10 characters are
            ' compared as strings. Both ends are therefore inclusive whole days, whatever the time
            ' of sale. The shop IN clause is added only when SelectedIDs is non-empty, and the IDs
            ' are placed straight into the SQL text.
            strWhereString = _
                "(LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) >= '" & _
                Me.dtpFromDate.Value.ToString("yyyy-MM-dd") & "') and " _
                & " (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & _
                Me.dtpToDate.Value.ToString("yyyy-MM-dd") & "' )  " & " " & IIf(lstShopInfo.SelectedIDs = "", "", "  AND tblSalesLineItems.shop_id IN (" & lstShopInfo.SelectedIDs & ") ")

            Application.DoEvents()
            strQueryCriteria = Me.ctrlProductSelection.WhereString
            ' Strips this exact clause from the product criteria; the match is case- and
            ' spacing-sensitive.
            strQueryCriteria = strQueryCriteria.Replace("AND tblDefProductPrice.end_date Is Null", "")

            If strQueryCriteria.Trim <> "" Then
                Application.DoEvents()
                strWhereString += " AND " & strQueryCriteria
            End If

            Dim dtbl As New DataTable()

            ' If Summary radio button selected
            If Me.optSummaryReport.Checked = True Then
                Application.DoEvents()

                Application.DoEvents()
                Application.DoEvents()
                dtbl = New DAL.ProductWiseSalesProfitMarginDAL().DisplayReport(strWhereString, "Summary")
            ElseIf Me.optDetailReport.Checked = True Then
                Application.DoEvents()

                Application.DoEvents()
                Application.DoEvents()
                dtbl = New DAL.ProductWiseSalesProfitMarginDAL().DisplayReport(strWhereString, "Detail")
            End If
            Application.DoEvents()
            Application.DoEvents()
            If chkProductGroup.Checked AndAlso Len(gstrSelectedAttribute) > 0 Then
                ' Adds the selected attribute columns, matched on Product_ID, so the grouping in
                ' ApplyGridSettings can find them by name.
                dtbl = ModUtlGlobalFunctions.MergeProductBasedAttribute(dtbl, "Product_ID", gstrSelectedAttribute)
            End If

            'Fill grid
            Application.DoEvents()

            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = dtbl
            ' RetrieveStructure rebuilds the grid columns from the table, discarding earlier
            ' formats and visibility. ApplyGridSettings and the discount toggle must therefore run
            ' after it on every generation.
            grdAllRecords.RetrieveStructure()

            'If  data Is found
            If dtbl IsNot Nothing Then
                If dtbl.Rows.Count > 0 Then
                    Me.TabProductWiseSalesProfitMarginReport.SelectTab(Me.TabPgResult)
                    Me.Cursor = Cursors.Default

                    Application.DoEvents()
                    ApplyGridSettings()
                    UiCtrlGridBar1.txtGridTitle.Text = String.Format("Product-wise Sales Profit Margin Dated ( {0} To {1} )", Me.dtpFromDate.Value.ToString("dd/MMM/yyyy"), Me.dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    ' Calls the handler directly to apply the current checkbox state to the
                    ' freshly built columns.
                    chkDiscount_CheckedChanged(chkDiscount, Nothing)
                    EndProgressBar(Me)

                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                    Return
                End If
            End If
        Catch ex As Exception
            EndProgressBar(Me)
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides Discount and GrossSale together. It does nothing while the grid is empty,
    ''' since those columns may not exist yet.
    ''' </summary>
    Private Sub chkDiscount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDiscount.CheckedChanged
        Try
            If grdAllRecords.RecordCount() = 0 Then
                Exit Sub
            End If

            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).Visible = chkDiscount.Checked
            grdAllRecords.RootTable.Columns(EnumGridDetail.GrossSale).Visible = chkDiscount.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the stored footer GP text back into the total row after the sort keys change, using
    ''' the same format as ApplyGridSettings.
    ''' </summary>
    Private Sub grdAllRecords_SortKeysChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdAllRecords.SortKeysChanged
        grdAllRecords.GetTotalRow().Cells(EnumGridDetail.GP).Text = ProfitFooterValue.ToString(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
    End Sub


End Class
