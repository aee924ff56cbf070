' Shows a periodic sales report with tax for chosen line items, shops and a date range, in a Janus
' GridEX grid grouped by shop. On load the form reads its security control list, sets up the shop
' list and criteria controls, sets default dates from the server clock, and applies view-only
' security. Generating the report checks the selections, gets a DataTable from
' PeriodicSalesReportWithSalesTaxDAL.DisplayReport, binds it, and then formats the columns by
' their position. The enum ordinals must therefore match the column order of the returned table,
' and ApplyGridSettings must run after RetrieveStructure has built the columns. Three checkboxes
' share one handler that shows or hides the discount columns.
Imports DAL
Imports Utility
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX

Public Class frmPeriodicSalesReportWithTax
    Implements IGeneral

#Region "Attributes"

    ''' <summary>
    ''' Filled in Load from GetFormSecurityControls(Me.Name). ApplySecurity indexes it by control
    ''' name, so it must be set before ApplySecurity runs. If a key is absent, that button is
    ''' disabled.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strLineItemIDs As String = String.Empty
    Private strProductItemIDs As String = String.Empty
    Private strSizeIDs As String = String.Empty
    Private strCombinationIDs As String = String.Empty
    Private strShopIDs As String = String.Empty


#End Region

#Region "Enum"

    ''' <summary>
    ''' Used directly as tab indices (Criteria = 0, Result = 1), so the order must match the page
    ''' order of TabShopSalesTaxReport.
    ''' </summary>
    Enum EnumTabPages
        Criteria
        Result
    End Enum

    ''' <summary>
    ''' Each member's ordinal is used as a column index after RetrieveStructure. For example, Shop =
    ''' 0 is the grouping column, SaleId = 11 is hidden and TotalTax = 15. Reordering members or
    ''' query columns makes every format, visibility toggle and group point at the wrong column.
    ''' </summary>
    Enum EnumGridPeriodicSales
        Shop
        SaleDate
        SaleQty
        SaleValue
        ReturnQty
        ReturnValue
        NetSaleQty
        NetSaleValue
        ProductDis
        MemberDis
        MktDis
        SaleId
        AdjDist
        SalesTax
        IncomeTax
        TotalTax
    End Enum
#End Region

#Region "IGeneral Function"

    ''' <summary>
    ''' Sets a display format, a footer total format and a Sum aggregate for each numeric column.
    ''' Quantity columns take their decimals from gintQtyRound and money columns from
    ''' gintAmountRound. For example, gintAmountRound = 2 gives "###,###,##0.00", so 1234.5 shows as
    ''' 1,234.50, while 0 gives "###,###,##0" with no decimal point. Errors are shown to the user,
    ''' not thrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SaleQty).FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SaleQty).TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SaleQty).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SaleValue).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SaleValue).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SaleValue).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ReturnQty).FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ReturnQty).TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ReturnQty).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ReturnValue).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ReturnValue).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ReturnValue).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ProductDis).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ProductDis).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ProductDis).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.MemberDis).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.MemberDis).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.MemberDis).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.MktDis).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.MktDis).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.MktDis).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.AdjDist).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.AdjDist).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.AdjDist).AggregateFunction = AggregateFunction.Sum

            ' Net quantity and net value are formatted from the same settings as the gross
            ' columns, so gross and net totals line up.
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.NetSaleQty).FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.NetSaleQty).TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.NetSaleQty).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.NetSaleValue).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.NetSaleValue).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.NetSaleValue).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SalesTax).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SalesTax).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SalesTax).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.IncomeTax).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.IncomeTax).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.IncomeTax).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.TotalTax).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.TotalTax).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.TotalTax).AggregateFunction = AggregateFunction.Sum

            ' SaleId stays in the bound table but is hidden. It gets no format or aggregate, so
            ' its footer stays empty.
            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SaleId).Visible = False

            ' Captions are applied by form name and grid name after the formats are set. The date
            ' format is applied afterwards, using the global display date format.
            Call ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")

            grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.SaleDate).FormatString = Utility.gstrDisplayDateFormat

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

  

    ''' <summary>
    ''' The Mode argument is not read: every edit button is disabled in every mode, and navigation
    ''' is forced to View, which turns all four navigation buttons off. Export and print stay
    ''' enabled only when the security list holds an entry with that exact key. Exceptions are
    ''' re-thrown, so the caller's handler (Load) reports them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False
            Me.SetNavigationButtons(EnumDataMode.View)

            grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' This Function has no body, so it returns the Boolean default, False. The same holds for
    ''' IsValidate, Save and Update, because the form never edits data.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Sets up the shop list as a shop search help with magnifier and reset-all buttons.
    ''' ConfigureControl is called last so it sees those settings. The shop IDs picked here are
    ''' passed to DisplayReport.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords


    End Sub

    ''' <summary>
    ''' Always returns False. The real checks for line items and shops are done inline in
    ''' btnGenerateReport_Click.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Prepares the criteria control. Its lstLineItems selection and WhereString are read later
    ''' when the report is generated.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            UiCtrlReportCriteria1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' New and View disable all four navigation buttons and Save enables them. Any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.Save Then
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

#Region "Form Events"

    ''' <summary>
    ''' Ctrl+X closes the form, but only while Exit is enabled, so the shortcut follows the same
    ''' enable rule as the button.
    ''' </summary>
    Private Sub frmPeriodicSalesReportWithTax_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            If e.Control = True And e.KeyCode = Keys.X AndAlso btnExit.Enabled Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' The security list is loaded first because ApplySecurity reads it at the end of this
    ''' sequence. From defaults to the server time one month back, keeping its time of day, and To
    ''' defaults to today's server date at midnight. The report only uses the date parts.
    ''' </summary>
    Private Sub frmPeriodicSalesReportWithTax_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Apply Control Security
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)

            Call FillCombos()
            dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().AddMonths(-1)
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            Call SetConfigurationBaseSetting()
            Call ApplySecurity(EnumDataMode.View)
            ' The template control is configured last, after the dates and options it may later
            ' overwrite through SelectIndexChange are already set.
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmPeriodicSalesReportWithTax_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        
    End Sub

#End Region

#Region "Button Events"

    ''' <summary>
    ''' One handler closes the form for Exit and for every edit button. ApplySecurity disables the
    ''' edit buttons, so in practice only Exit reaches it.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, btnCancel.Click, btnNew.Click, btnUpdate.Click, btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' At least one line item and at least one shop must be selected. Each failed check shows a
    ''' message, focuses the list and returns before the progress bar appears. The progress bar is
    ''' ended on every later path, including the exception path.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            If UiCtrlReportCriteria1.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
                UiCtrlReportCriteria1.lstLineItems.ListItem.Focus()
                Exit Sub
            End If

            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
                lstShopInfo.ListItem.Focus()
                Exit Sub
            End If

            Call ModUtlGlobalFunctions.ShowProgressBar("", Me)
            ' The repeated DoEvents calls let the progress bar paint while the UI thread is about
            ' to block on the query.
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            Dim objSalesTaxReport As New DataTable
            Dim objSalesTaxReportDAL As New DAL.PeriodicSalesReportWithSalesTaxDAL
            ' The query gets the selected shop IDs, the criteria control's WHERE fragment, and
            ' date-only bounds, so any time of day in the pickers is dropped.
            objSalesTaxReport = objSalesTaxReportDAL.DisplayReport(lstShopInfo.SelectedIDs, UiCtrlReportCriteria1.WhereString, dtpFromDate.Value.Date, dtpToDate.Value.Date)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' If DisplayReport returns Nothing or an empty table, only an information message is
            ' shown, and the grid keeps whatever it showed before.
            If Not objSalesTaxReport Is Nothing AndAlso objSalesTaxReport.Rows.Count > 0 Then
                grdAllRecords.DataSource = objSalesTaxReport
                ' RetrieveStructure rebuilds the columns from the table. Grouping by column 0 and
                ' ApplyGridSettings must come after it, or they would act on the previous
                ' structure.
                grdAllRecords.RetrieveStructure()
                Dim group As GridEXGroup = New GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.Shop))
                grdAllRecords.RootTable.Groups.Add(group)
                Application.DoEvents()
                Application.DoEvents()
                'Apply setting on grid
                Call ApplyGridSettings()
                Application.DoEvents()
                Application.DoEvents()
                ' Setting Checked to False raises CheckedChanged only when the value actually
                ' changes. The handler is therefore also called directly for each checkbox, so the
                ' market, adjustment and product discount columns always start hidden after a new
                ' load.
                chkAdjDiscount.Checked = False
                chkMktDiscount_CheckedChanged(chkAdjDiscount, New System.EventArgs)
                chkMktDiscount.Checked = False
                chkMktDiscount_CheckedChanged(chkMktDiscount, New System.EventArgs)
                chkDiscount.Checked = False
                chkMktDiscount_CheckedChanged(chkDiscount, New System.EventArgs)
                ' Switches to the Result tab only after a successful load, so the user stays on
                ' Criteria when there are no rows.
                TabShopSalesTaxReport.SelectedIndex = EnumTabPages.Result
                ModUtlGlobalFunctions.EndProgressBar(Me)
            Else
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                ModUtlGlobalFunctions.EndProgressBar(Me)
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.EndProgressBar(Me)
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Check Change Event"

    ''' <summary>
    ''' Tells the three checkboxes apart by control Name, not by reference, and ties each one's
    ''' Checked state to the visibility of one discount column. A sender with any other name changes
    ''' nothing.
    ''' </summary>
    Private Sub chkMktDiscount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMktDiscount.CheckedChanged, chkDiscount.CheckedChanged, chkAdjDiscount.CheckedChanged
        Try
            Dim Checked As CheckBox = DirectCast(sender, CheckBox)
            If Checked.Name = "chkMktDiscount" Then
                grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.MktDis).Visible = Checked.Checked
            ElseIf Checked.Name = "chkAdjDiscount" Then
                grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.AdjDist).Visible = Checked.Checked
            ElseIf Checked.Name = "chkDiscount" Then
                grdAllRecords.RootTable.Columns(EnumGridPeriodicSales.ProductDis).Visible = Checked.Checked
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Control Selected Index Change Event"

    ''' <summary>
    ''' Template index 0 resets the dates to the same defaults used on load. Any other template
    ''' reads saved option values from tbl using Rows.Find on the control name, which needs tbl to
    ''' have a primary key. The "Key_Values" value is then cast to Boolean. In that branch the dates
    ''' are left unchanged.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then

                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().AddMonths(-1)
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            Else
                ' If no row matches the control name, Find returns Nothing and indexing it throws.
                ' The catch below then shows the error, and the options keep their previous state.
                optSalesDetail.Checked = CType(tbl.Rows.Find(optSalesDetail.Name)("Key_Values"), Boolean)
                optSalesSummary.Checked = CType(tbl.Rows.Find(optSalesSummary.Name)("Key_Values"), Boolean)

            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
