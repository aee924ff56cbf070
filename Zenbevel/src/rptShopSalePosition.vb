' Builds and shows a sales position report by shop and by day. Generating the report first
' validates the shop and date choices. It then drops the database view vwShopSalesPosition if it
' exists and recreates it in Save from the current selections. Finally it puts the report
' parameters in the shared application hashtable and opens a viewer form. The view is the state
' shared between this form and the report, so the drop must run before the create, and the
' parameters are added before the viewer is shown.
Imports Utility.Utility
Imports Utility.ModUtlGlobalFunctions
Imports System.Windows.Forms
Imports System.Linq
Imports DAL.DALHelper
Imports Utility.SystemConfiguration
Imports Utility.Constants
Imports DAL.CBOCollectionDAL


''' <summary>
''' Implements both the general form contract and the report contract; several general members have
''' empty bodies and do nothing here.
''' </summary>
Public Class rptShopSalePosition
    Implements IGeneral, IReportsInterface

#Region "Variable Declarations"

    ''' <summary>
    ''' Security control list, filled in Load from the form name; FunAddReportPramaters treats a
    ''' Nothing lookup of a button name as no right.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    ''' <summary>
    ''' Comma-separated shop IDs when only some shops are selected, empty when all are; set by
    ''' lstShopInfo_SelectedIndexChaned, while the query itself reads lstShopInfo.SelectedIDs.
    ''' </summary>
    Private strShopIDs As String = String.Empty

#End Region

#Region "Interface Functions Implementation"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings


    End Sub


    ''' <summary>
    ''' Turns off the data-entry buttons whatever Mode or Condition is passed, then sets navigation
    ''' to Paging, which disables all four navigation buttons.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(EnumDataMode.Paging)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    ''' <summary>
    ''' The magnifier and reset-all flags are set before ConfigureControl is called, and shop
    ''' enabling runs after configuration.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try

            'Shop control Setting 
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
    ''' Exit Function leaves the Boolean result at its default False, so each failed check shows a
    ''' message, focuses the offending control and returns False. True comes back only when at least
    ''' one shop is selected and, if date filtering is on, From is strictly before To.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Exit Function
            End If

            If chkSelectedDate.Checked Then
                ' The comparison uses the full Value, time of day included; equal pickers fail
                ' with the from-date message.
                If dtpFromDate.Value >= dtpToDate.Value Then
                    ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                    dtpFromDate.Focus()
                    Exit Function
                End If
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub
    ''' <summary>
    ''' Builds the CREATE VIEW text from the current selections and runs it, returning the result of
    ''' ExecuteQuery; btnGenerateReport_Click drops any existing view of that name before calling
    ''' this.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim strView As String
        ' TOP 100 PERCENT lets the view carry the trailing ORDER BY, which SQL Server otherwise
        ' refuses in a view. The day key is text, so it is converted back to datetime for output
        ' and ordering; as text, days would sort by month name. ISNULL takes the cash-side day, or
        ' the card-side day when a shop had only card sales. Discounts are shown as absolute
        ' values and missing sides become 0.
        strView = " SELECT   TOP 100 PERCENT  '[  ' + tblDefShops.shop_code + ' ] ' + tblDefShops.shop_name AS Shop,CONVERT(datetime, ISNULL(S.SalesDate, tblSaleCredit.SalesDate)) AS SalesDate, Isnull(S.SalesAmount,0)as SalesAmount ,isnull(S.ReturnAmount,0) As ReturnAmount,isnull(Abs(S.NetDisc),0) as NetDisc ,isnull(S.TotalValue,0) as TotalValue, isnull(tblSaleCredit.SalesAmount,0) as CSales,isnull(tblSaleCredit.ReturnAmount,0) as CReturn,isnull(abs(tblSaleCredit.NetDisc),0) as CDisc,isnull(tblSaleCredit.TotalValue,0) as CTotal,isnull(CustOrder.Cash,0) as Cash,isnull(CustOrder.CC,0) as CC ,(isnull(CustOrder.Cash,0) + Isnull(CustOrder.CC,0)) as CustTotal"
        strView &= vbCrLf & "     FROM         tblDefShops LEFT OUTER JOIN"
        ' Cash sales per shop and day: the day is the first 11 characters of style 100 text (month
        ' abbreviation, day, year), dropping the time so all sales of one day group together.
        strView &= vbCrLf & "  (SELECT     tblSales.shop_id, Left(CONVERT(varchar, tblSales.sale_date, 100),11) AS SalesDate,"
        ' SalesAmount sums only positive-quantity lines; with none the SUM is NULL and the outer
        ' ISNULL makes it 0. Returns are the absolute value of negative-quantity lines.
        strView &= vbCrLf & "                       SUM(CASE WHEN tblsaleslineitems.qty > 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.unit_price) END) AS SalesAmount,"
        strView &= vbCrLf & "  "
        strView &= vbCrLf & "                       Isnull(SUM(CASE WHEN tblsaleslineitems.qty < 0 THEN ABS(tblsaleslineitems.qty * tblsaleslineitems.unit_price) END),0) AS ReturnAmount,"
        ' NetDisc adds product and member discounts times quantity to the marketing and adjustment
        ' totals. TotalValue is quantity times price over all lines, with returns negative, less
        ' product, member and marketing discounts and with the adjustment added back. Example: qty
        ' 2 at 100 with product discount 5 gives gross 200, NetDisc 10, TotalValue 190.
        strView &= vbCrLf & "                     sum (IsNull(tblSalesLineItems.product_discount_amount, 0) * IsNull(tblSalesLineItems.Qty, 0))"
        strView &= vbCrLf & "                     + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))"
        strView &= vbCrLf & "                    + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) + SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS NetDisc, SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price)"
        strView &= vbCrLf & "                     - (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))"
        strView &= vbCrLf & "                     + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))"
        strView &= vbCrLf & "                     + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) AS TotalValue"
        strView &= vbCrLf & "  FROM         tblSalesLineItems INNER JOIN"
        strView &= vbCrLf & "                       tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id INNER JOIN"
        strView &= vbCrLf & "                       tblDefShops ON tblSales.shop_id = tblDefShops.shop_id"
        ' Sales without a credit card form the cash side; the card side below repeats the same
        ' columns with IS NOT NULL.
        strView &= vbCrLf & "  WHERE    (tblSales.credit_card_id IS NULL)  "
        ' An empty SelectedIDs adds no shop filter; otherwise the comma list goes into IN. The
        ' same filter is repeated in each subquery and in the outer WHERE.
        strView &= vbCrLf & " " & IIf(lstShopInfo.SelectedIDs = "", "", "  AND tblSales.shop_id IN (" & lstShopInfo.SelectedIDs & ")")
        If chkSelectedDate.Checked Then
            ' Style 120 gives yyyy-MM-dd text, which compares in date order as a string, so
            ' BETWEEN includes the whole From and To days.
            strView &= vbCrLf & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN  '" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpToDate.Value, "yyyy-MM-dd") & "' ) "
        End If
        ' GROUP BY repeats the exact day expression of the SELECT so each shop gets one row per
        ' calendar day.
        strView &= vbCrLf & "  GROUP BY tblSales.shop_id,  Left(CONVERT(varchar, tblSales.sale_date, 100),11)) S FULL OUTER JOIN"
        strView &= vbCrLf & "   (SELECT    tblSales.shop_id,  Left(CONVERT(varchar, tblSales.sale_date, 100),11) AS SalesDate,"
        strView &= vbCrLf & "                       SUM(CASE WHEN tblsaleslineitems.qty > 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.unit_price) END) AS SalesAmount,"
        strView &= vbCrLf & "                      Isnull(SUM(CASE WHEN tblsaleslineitems.qty < 0 THEN ABS(tblsaleslineitems.qty * tblsaleslineitems.unit_price) END),0) AS ReturnAmount,"
        strView &= vbCrLf & "                    sum (IsNull(tblSalesLineItems.product_discount_amount, 0) * IsNull(tblSalesLineItems.Qty, 0))"
        strView &= vbCrLf & "                    + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))"
        strView &= vbCrLf & "                    + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) + SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS NetDisc, SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price)"
        strView &= vbCrLf & "                    - (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))"
        strView &= vbCrLf & "                    + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))"
        strView &= vbCrLf & "                    + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) AS TotalValue"
        strView &= vbCrLf & "   FROM         tblSalesLineItems INNER JOIN"
        strView &= vbCrLf & "                       tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id INNER JOIN"
        strView &= vbCrLf & "                      tblDefShops ON tblSales.shop_id = tblDefShops.shop_id"
        ' Card side: the same totals for sales that carry a credit card ID, grouped the same way
        ' so rows can be matched to the cash side by shop and day.
        strView &= vbCrLf & "  WHERE     (tblSales.credit_card_id IS Not NULL)  "
        strView &= vbCrLf & " " & IIf(lstShopInfo.SelectedIDs = "", "", "  AND tblSales.shop_id IN (" & lstShopInfo.SelectedIDs & ")")
        If chkSelectedDate.Checked Then
            strView &= vbCrLf & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN  '" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpToDate.Value, "yyyy-MM-dd") & "' ) "
        End If
        ' Card and cash day rows are matched on shop and day with a full outer join, so a
        ' day with only card sales still appears.
        strView &= vbCrLf & "   GROUP BY tblSales.shop_id,  Left(CONVERT(varchar, tblSales.sale_date, 100),11)) tblSaleCredit On  S.shop_id = tblSaleCredit.shop_id and tblSaleCredit.SalesDate =S.SalesDate ON tblDefShops.shop_id = ISNULL(S.shop_id, tblSaleCredit.shop_id)"
        strView &= vbCrLf & "   LEFT OUTER JOIN"
        ' Customer order payments per shop and order date: advance and balance count as Cash when
        ' their card ID is NULL and as CC otherwise. Example: advance 500 without card and balance
        ' 300 on a card give Cash 500, CC 300, CustTotal 800.
        strView &= vbCrLf & "  (SELECT     shop_id, order_date, ISNULL(SUM(CASE WHEN Credit_Card_id_forAdvance IS NULL THEN (advance_received) END), 0)"
        strView &= vbCrLf & "                      + ISNULL(SUM(CASE WHEN Credit_Card_id_forBalance IS NULL THEN (balance_Amount) END), 0) AS Cash,"
        strView &= vbCrLf & "                      ISNULL(SUM(CASE WHEN Credit_Card_id_forAdvance IS NOT NULL THEN (advance_received) END), 0)"
        strView &= vbCrLf & "                      + ISNULL(SUM(CASE WHEN Credit_Card_id_forBalance IS NOT NULL THEN (balance_Amount) END), 0) AS CC"
        strView &= vbCrLf & "   From tblShopOrderAlteration"
        strView &= vbCrLf & "   WHERE 1=1    " & IIf(lstShopInfo.SelectedIDs = "", "", "  AND tblShopOrderAlteration.shop_id IN (" & lstShopInfo.SelectedIDs & ")")
        If chkSelectedDate.Checked Then
            ' Uses the same yyyy-MM-dd bounds as the sales subqueries, compared against order_date
            ' directly.
            strView &= vbCrLf & " AND (order_date BETWEEN  '" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpToDate.Value, "yyyy-MM-dd") & "' )"
        End If
        ' Order payments match only rows whose order_date equals the row's day text.
        strView &= vbCrLf & "   GROUP BY shop_id, order_date) CustOrder On  tblDefShops.shop_id = CustOrder.shop_id and CustOrder.order_date =ISNULL(S.SalesDate, tblSaleCredit.SalesDate)"
        ' Because tblDefShops is left joined, a selected shop with no sales in range still yields
        ' one row with a NULL day and zero amounts.
        strView &= vbCrLf & "   Where 1=1 " & IIf(lstShopInfo.SelectedIDs = "", "", "  AND tblDefShops.shop_id IN (" & lstShopInfo.SelectedIDs & ") ") & " ORDER BY '[  ' + dbo.tblDefShops.shop_code + ' ] ' + dbo.tblDefShops.shop_name, CONVERT(datetime, ISNULL(S.SalesDate, tblSaleCredit.SalesDate)) "

        ' Prefixing CREATE VIEW turns the finished SELECT into the stored view
        ' vwShopSalesPosition.
        strView = "CREATE VIEW vwShopSalesPosition As " & vbCrLf & strView

        Dim objDals As New DAL.DALReports
        If objDals.ExecuteQuery(strView) = True Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub
    ''' <summary>
    ''' Loading and Paging both disable the four navigation buttons, and Navigation enables them;
    ''' any other mode leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.Loading Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Navigation Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Paging Then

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

#Region "Interface  Implmentation"

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria


    End Function

    ''' <summary>
    ''' Gathers report path, company name and address, date range, print and export rights and
    ''' rounding into one table and stores it in the shared hashtable under the reports key.
    ''' Hashtable.Add throws if that key is already present, so the entry has to be gone before the
    ''' next run.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim Hashtable1 As New Hashtable
        Hashtable1.Add("ReportPath", "\Sales Reports\rptDateWiseSalesReport.rpt")
        Hashtable1.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
        Hashtable1.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
        ' With no date filter the report gets dashes in place of both dates.
        If chkSelectedDate.Checked Then
            Hashtable1.Add("FromDate", dtpFromDate.Value.Date)
            Hashtable1.Add("ToDate", dtpToDate.Value.Date)
        Else
            Hashtable1.Add("FromDate", "---------")
            Hashtable1.Add("ToDate", "---------")
        End If

        ' A right is granted when the button name is present in the security list read in Load.
        If mobjControlList("btnPrint") Is Nothing Then
            Hashtable1.Add("PrintRights", "False")
        Else
            Hashtable1.Add("PrintRights", "True")
        End If

        If mobjControlList("btnExport") Is Nothing Then
            Hashtable1.Add("ExportRights", "False")
        Else
            Hashtable1.Add("ExportRights", "True")
        End If


        ' Val turns the rounding setting into a number, giving 0 for non-numeric text.
        Hashtable1.Add("AmountRound", Val(gintAmountRound))
        gObjMyAppHashTable.Add(EnumHashTableKeyConstants._reportsHashTable, Hashtable1)

    End Sub

#End Region

#Region "Button events Implementations"

    ''' <summary>
    ''' Each step gates the next: invalid input, a failed drop or a failed Save stops before
    ''' parameters are added or the viewer opens.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        If Not IsValidate(EnumDataMode.Paging, "") Then Exit Sub
        Dim strSQL As String
        Dim objDAL As DALReports
        objDAL = New DALReports
        ' The drop runs only when sysobjects reports an existing view of that name, so the first
        ' run on a database does not fail here.
        strSQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[vwShopSalesPosition]') and OBJECTPROPERTY(id, N'IsView') = 1)  drop view [dbo].[vwShopSalesPosition]"
        If objDAL.ExecuteQuery(strSQL) Then
            If Save() Then
                FunAddReportPramaters()
                ' The viewer takes this form's caption as its title.
                Dim frmDisp As New rptViewer
                frmDisp.Text = Me.Text
                frmDisp.Show()
            End If
        End If

    End Sub
#End Region

#Region "Form Events Implmentation"

    Private Sub rptShopSalePosition_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Runs each time the form becomes active; errors are shown as messages, not thrown.
            ModUtlGlobalFunctions.SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview, set in Load, lets Ctrl+X reach the form from any focused control; it closes the
    ''' form only while Exit is enabled.
    ''' </summary>
    Private Sub rptShopSalePosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            If e.Control = True And e.KeyCode = Windows.Forms.Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Security rights are read before anything else uses mobjControlList. Then the shop list is
    ''' configured, and both dates are set from server time: From goes seven days back and keeps its
    ''' time of day, and To is truncated to midnight.
    ''' </summary>
    Private Sub rptShopSalePosition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            'Get secuirty Rights
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)

            'Fill Combo
            FillCombos()

            dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-7)
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            SetConfigurationBaseSetting()
            'Applying security

            ApplySecurity(EnumDataMode.Paging)

            UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
    ''' <summary>
    ''' IDs are kept only when a subset of shops is chosen; selecting every item stores an empty
    ''' string, meaning no restriction.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As System.Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            Dim lstTemp As uiListControl = DirectCast(sender, uiListControl)

            Select Case lstTemp.Name
                Case lstShopInfo.Name
                    If lstTemp.ListItem.SelectedItems.Count < lstTemp.ListItem.Items.Count Then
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
    ''' One handler for Exit, Cancel, New, Save, Delete and Update: each of them closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnNew.Click, btnSave.Click, btnDelete.Click, btnUpdate.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Ticking re-enables the pickers and resets them to the last seven server days, both at
    ''' midnight, discarding any earlier choice. Unticking only disables them; IsValidate, Save and
    ''' the parameters then ignore the dates.
    ''' </summary>
    Private Sub chkSelectedDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectedDate.CheckedChanged
        If chkSelectedDate.Checked Then
            dtpFromDate.Enabled = True
            dtpToDate.Enabled = True
            dtpFromDate.Value = DateAdd("d", -7, DAL.CBOCollectionDAL.GetServerDateTime().Date)
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            dtpToDate.Focus()
        Else
            dtpFromDate.Enabled = False
            dtpToDate.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Template 0 restores defaults. Setting Checked to True fires chkSelectedDate_CheckedChanged
    ''' if it was unticked, and the next lines then overwrite its dates, with From keeping the
    ''' current time of day.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                chkSelectedDate.Checked = True
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddDays(-7)
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            Else
                ' Rows.Find looks up the row keyed by the checkbox name, which needs a primary key
                ' on tbl; a missing row makes the indexer fail, and the catch shows the message.
                chkSelectedDate.Checked = CBool(tbl.Rows.Find(chkSelectedDate.Name)("Key_Values"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


#End Region

End Class
