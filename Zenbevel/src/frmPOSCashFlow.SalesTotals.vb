' Builds the POS cash flow report for the closing selected in grdAllRecords and the shop chosen in
' UilstShop, then opens the report viewer. CallReport resets the shared dblGlobal_ transfer fields
' and lets gettingOtherCashFlows run. It then embeds those fields and the results of the private
' totaling functions as constant columns in one report query, which it passes to SetReport. Each
' totaling function sums tblSales rows for the shop and for the POS code from Cells(16) whose
' sale_date is after the time funGetLastClosing returns and at or before the closing time in
' Cells(14); it returns 0 when the query gives no row or a NULL. After the main query, an expense
' query becomes the vwExpense view, the report parameters are added and the viewer is shown.
Imports SharedClass.clsAuditLog
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports DAL

Partial Public Class frmPOSCashFlow
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Reads the SDR_ID, POS name and closing times from the current row of grdAllRecords. The six
    ''' dblGlobal_ fields are zeroed first so that figures from an earlier report do not carry into
    ''' this one.
    ''' </summary>
    Public Sub CallReport()
        Dim StrQuery As String = ""
        dblGlobal_FromHOAccount = 0
        dblGlobal_FromBankAccount = 0
        dblGlobal_FromOtherAccount = 0

        dblGlobal_ToBankAccount = 0
        dblGlobal_ToHOAccount = 0
        dblGlobal_ToOtherAccount = 0

        ' The dblGlobal_ values are read only after this call, so whatever it leaves in them is
        ' what the report shows. Moving the resets below this call would zero those values.
        gettingOtherCashFlows()

        ' Every figure is spliced into the SELECT as a literal, so each joined row carries the
        ' same values. The Physical_Cash_* aliases are reused for the transfer fields: From HO,
        ' bank and other go to 5000, 1000 and 500. The To values go to 100, 50 and 10 after IIf
        ' flips a negative sign, so -250 becomes 250. Totals wrapped in quotes reach the report as
        ' text. In the discount pieces + binds tighter than &, so the two values are combined
        ' before splicing. SDR_ID and the shop IDs go in unquoted; the POS name passes through
        ' QuoteSqlText.
        StrQuery = "  SELECT tblPosCashFlowReport. Shop_ID AS ShopID, '[ ' + dbo.tblDefShops.shop_code + ' ]  ' + dbo.tblDefShops.shop_name AS Shop, CONVERT(Varchar, dbo.tblPosCashFlowReport.SDR_Date,100) as SDR_Date, nullif( Replace(Replace(dbo.tblPosCashFlowReport.Pos_Msg,CHAR(10),''),CHAR(13),''),'')  as Pos_Msg, " & _
        "" & dblGlobal_FromHOAccount & " As Physical_Cash_5000, " & _
        "" & dblGlobal_FromBankAccount & " As Physical_Cash_1000, " & _
        "" & dblGlobal_FromOtherAccount & " As Physical_Cash_500, " & _
        "" & IIf(dblGlobal_ToHOAccount < 0, dblGlobal_ToHOAccount * -1, dblGlobal_ToHOAccount) & " As Physical_Cash_100, " & _
        "" & IIf(dblGlobal_ToBankAccount < 0, dblGlobal_ToBankAccount * -1, dblGlobal_ToBankAccount) & " As Physical_Cash_50, " & _
        "" & IIf(dblGlobal_ToOtherAccount < 0, dblGlobal_ToOtherAccount * -1, dblGlobal_ToOtherAccount) & " As Physical_Cash_10, " & _
        "" & funGetMiscIncome() & " As Physical_Cash_5, " & _
        "" & gettingOtherCashFlow() & " As Physical_Cash_Other, " & _
        "  dbo.tblPosCashFlowReport.Checked, CONVERT(Varchar, dbo.tblPosCashFlowReport.Checked_Date,100) as Checked_Date, dbo.tblPosCashFlowReport.POS_name,  tblPosCashFlowReport.User_Name, " & _
        "  " & gettingSubmittedCash() & " As Submitted_Cash, dbo.tblPosCashFlowReport.shift_name, dbo.tblPosOpeningBalance.Opening_Balance, " & _
        "  dbo.tblPosOpeningBalance.Physical_Cash, dbo.tblPosOpeningBalance.Cash_Difference, dbo.tblPosOpeningBalance.closing_balance, '" & proSetCashSales() & "' AS CashSales, " & _
        "  '" & proSetCashSalesReturn() & "' AS CashReturn, '" & gettingCashProductDisc() + gettingCashMemberDisc() & "' AS CashProdDist, '" & proSetCashMarketingDisc() & "' AS MarketDist, '" & proSetCreditSales() & "' AS CreditSales, '" & proSetCreditSalesReturn() & "' AS CreditReturn, '" & gettingCreditProductDisc() + gettingCreditMemberDisc() & "' AS CProdDist, '" & proSetCreditMarketingDisc() & "' AS CMarketDist," & getExpenses() & " as Exp ," & getVendorPayments() & " As Vendor," & getCustomerSales() + getCashMemberFee() & " As CustomerCash ," & getCreditCustomerSales() + getCreditMemberFee() & " As CustomerCredit " & _
        "  FROM dbo.tblPosCashFlowReport INNER JOIN " & _
        "  dbo.tblPosOpeningBalance ON dbo.tblPosCashFlowReport.SDR_ID = dbo.tblPosOpeningBalance.Pos_Ref_no And dbo.tblPosCashFlowReport.Shop_ID = dbo.tblPosOpeningBalance.shop_id AND       dbo.tblPosCashFlowReport.POS_name = dbo.tblPosOpeningBalance.Pos_name INNER JOIN " & _
        "  dbo.tblDefShops ON dbo.tblPosCashFlowReport.Shop_ID = dbo.tblDefShops.shop_id " & _
       "  Where (dbo.tblPosCashFlowReport.SDR_ID = " & grdAllRecords.GetRow.Cells(0).Text.ToString & ") And (dbo.tblPosCashFlowReport.shop_id = " & UilstShop.SelectedIDs & ") And tblPosCashFlowReport.POS_name = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "' "

        ' SetReport receives the finished query together with the POS name and shop IDs used in
        ' its filter.
        Dim objView As New POSCashFlowManagementDAL
        objView.SetReport(StrQuery, grdAllRecords.GetRow.Cells(16).Text, UilstShop.SelectedIDs)

        ' Expense window: strictly after the last closing up to and including the time in
        ' Cells(4), the same closing time (SDR_Date) that the sales queries read from Cells(14).
        ' Abs turns a negative net sum per head positive, e.g. -120 becomes 120. 'Customer
        ' Claims' is left out of the expense heads.
        StrQuery = " SELECT tblDefAccountHeads.field_name, Abs(SUM(tblAccountTransactions.amount)) AS TotAmount " & _
        " FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
        " WHERE tblAccountTransactions.transaction_time <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' And transaction_time > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
        " AND tblAccountTransactions.shop_id = " & UilstShop.SelectedIDs & " AND (tblDefAccountHeads.account_type = 'Expense') AND  tblDefAccountHeads.field_name <> 'Customer Claims' " & _
        " AND (tblAccountTransactions.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "') GROUP BY tblDefAccountHeads.field_name"

        ' The expense totals are exposed through the vwExpense view. CreateView is given both the
        ' CREATE VIEW text and the DROP VIEW text for that view name.
        Dim objCreateReportView As New ShopDailyPOSClosing
        Dim StrQureryOfTheView As String = "Create VIEW vwExpense AS  " & StrQuery
        Dim StrQurery As String = " Drop VIEW vwExpense "
        objCreateReportView.CreateView(StrQureryOfTheView, StrQurery)


        ' The parameters are added after the report query and vwExpense have both been set up. The
        ' viewer opens last, with this form's caption.
        FunAddReportPramaters()
        Dim frmRrptViewer As New rptViewer
        frmRrptViewer.Text = Me.Text
        frmRrptViewer.Show()

    End Sub
    ''' <summary>
    ''' Cash sales are the positive-quantity line totals of sales with no credit card and a NULL
    ''' isCreditSale, plus the Cash_amt of mix sales. Both parts use the same closing window.
    ''' </summary>
    Private Function proSetCashSales() As Double

        Dim objView As New POSCashFlowManagementDAL
        Dim dblCashSales As Double
        Dim DTsetCashSales As DataRow
        Dim dalSetCashSalesValue As New DALReports
        Dim dblHNSales As Double
        Dim dblMixSales As Double
        Dim strQuery As String = ""

        dblCashSales = 0
        dblMixSales = 0
        dblHNSales = 0


        ' The CASE has no ELSE, so a line whose qty is not above 0 yields NULL and SUM skips it.
        ' For example, qty 2 at 50 with pro_vat 5 adds 105, while a qty -1 line adds nothing. The
        ' time strings use hh and tt, a 12-hour clock with AM/PM, so 14:05:09 is sent as 02:05:09
        ' PM.
        strQuery = " SELECT SUM (CASE WHEN tblSalesLineItems.qty > 0 THEN ( tblSalesLineItems.qty * tblSalesLineItems.Unit_price ) + pro_vat END) AS CashSales " & _
       " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
       " WHERE  tblSales.credit_card_id IS NULL And isCreditSale is NULL  AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt") & "' and " & _
       " tblSales.sale_date > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' AND tblSales.Shop_ID = " & UilstShop.SelectedIDs & _
       " AND tblSales.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "' "

        ' A missing row and a NULL sum are both treated as 0, so the final addition always works
        ' on two numbers.
        DTsetCashSales = dalSetCashSalesValue.ReturnDataRow(strQuery)
        If Not DTsetCashSales Is Nothing Then
            If Not IsDBNull(DTsetCashSales(0)) Then
                dblCashSales = CDbl(DTsetCashSales(0))
            Else
                dblCashSales = 0
            End If
        Else
            dblCashSales = 0
        End If

        ' This query has no credit card or isCreditSale filter; only isMixSale decides which sales
        ' count. Only the Cash_amt part of each mix sale is added.
        strQuery = " SELECT SUM(Cash_amt) AS CashSales FROM tblSales " & _
        " WHERE  (isMixSale IS NOT NULL) " & _
        " AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt") & "'  and tblSales.sale_date > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' AND tblSales.Shop_ID = " & UilstShop.SelectedIDs & " AND tblSales.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "'"

        DTsetCashSales = dalSetCashSalesValue.ReturnDataRow(strQuery)
        If Not DTsetCashSales Is Nothing Then
            If Not IsDBNull(DTsetCashSales(0)) Then
                dblMixSales = CDbl(DTsetCashSales(0))
            Else
                dblMixSales = 0
            End If
        Else
            dblMixSales = 0
        End If

        ' For example, 1200 of line totals plus 300 of mix-sale cash gives 1500.
        dblHNSales = dblCashSales + dblMixSales
        Return dblHNSales
    End Function

    ''' <summary>
    ''' Applies the same cash filters and window as the first cash sales query, but counts only
    ''' lines with a negative qty. No mix-sale amount is added here.
    ''' </summary>
    Private Function proSetCashSalesReturn() As Double

        Dim objView As New POSCashFlowManagementDAL
        Dim dblCashSalesReturn As Double
        Dim DTsetCashSalesReturn As DataRow
        Dim dalSetCashSalesReturnValue As New DALReports
        Dim strQuery As String = ""
        dblCashSalesReturn = 0

        ' Abs makes the returned quantity positive, so qty -3 at 20 with pro_vat 2 adds 62.
        ' Positive lines fall through the ELSE-less CASE as NULL.
        strQuery = " SELECT SUM(CASE WHEN tblSalesLineItems.qty < 0 THEN ( abs(tblSalesLineItems.qty) * tblSalesLineItems.Unit_price) + pro_vat END ) AS CashSales " & _
          " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
          " WHERE  tblSales.credit_card_id IS NULL And isCreditSale is NULL  AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt") & "' and " & _
          " tblSales.sale_date > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "'  AND tblSales.Shop_ID = " & UilstShop.SelectedIDs & " AND tblSales.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "' "

        DTsetCashSalesReturn = dalSetCashSalesReturnValue.ReturnDataRow(strQuery)
        If Not DTsetCashSalesReturn Is Nothing Then
            If Not IsDBNull(DTsetCashSalesReturn(0)) Then
                dblCashSalesReturn = CDbl(DTsetCashSalesReturn(0))
            Else
                dblCashSalesReturn = 0
            End If
        Else
            dblCashSalesReturn = 0
        End If
        Return dblCashSalesReturn
    End Function

    ''' <summary>
    ''' Gives card sales net of their cash part: the line totals of sales with a credit_card_id,
    ''' less the Cash_amt recorded on those same sales. Unlike the cash functions, it does not test
    ''' isCreditSale.
    ''' </summary>
    Private Function proSetCreditSales() As Double

        Dim objView As New POSCashFlowManagementDAL
        Dim dblCreditSales As Double
        Dim DTsetCreditSales As DataRow
        Dim dalSetCreditSalesValue As New DALReports
        Dim dblCreditCardAmount As Double
        Dim dblCreditMixAmount As Double
        Dim strQuery As String = ""

        dblCreditSales = 0
        dblCreditCardAmount = 0
        dblCreditMixAmount = 0

        ' Filters only on credit_card_id IS NOT NULL and counts positive-quantity lines in the
        ' same way as the cash sales query.
        strQuery = " SELECT SUM(CASE WHEN tblSalesLineItems.qty > 0 THEN ( tblSalesLineItems.qty * tblSalesLineItems.Unit_price ) + pro_vat END) AS CreditSales " & _
         " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
         " WHERE tblSales.credit_card_id IS NOT NULL " & _
         " AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt") & "' and tblSales.sale_date > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "'  AND tblSales.Shop_ID = " & UilstShop.SelectedIDs & " AND tblSales.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "'"

        DTsetCreditSales = dalSetCreditSalesValue.ReturnDataRow(strQuery)
        If Not DTsetCreditSales Is Nothing Then
            If Not IsDBNull(DTsetCreditSales(0)) Then
                dblCreditCardAmount = CDbl(DTsetCreditSales(0))
            Else
                dblCreditCardAmount = 0
            End If
        Else
            dblCreditCardAmount = 0
        End If

        ' Sums Cash_amt from the sale headers, so the amount is not multiplied by the number of
        ' line items.
        strQuery = " SELECT SUM(Cash_amt) AS Amount " & _
        " FROM tblSales " & _
        " WHERE  tblSales.credit_card_id IS NOT NULL " & _
       " AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt") & "'  and tblSales.sale_date > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' AND tblSales.Shop_ID = " & UilstShop.SelectedIDs & " AND tblSales.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "'"

        DTsetCreditSales = dalSetCreditSalesValue.ReturnDataRow(strQuery)
        If Not DTsetCreditSales Is Nothing Then
            If Not IsDBNull(DTsetCreditSales(0)) Then
                dblCreditMixAmount = CDbl(DTsetCreditSales(0))
            Else
                dblCreditMixAmount = 0
            End If
        Else
            dblCreditMixAmount = 0
        End If

        ' For example, 500 of card line totals with 200 paid in cash gives 300. If the cash sum
        ' exceeds the line totals, the result is negative.
        dblCreditSales = dblCreditCardAmount - dblCreditMixAmount
        Return dblCreditSales
    End Function

    ''' <summary>
    ''' Values card-sale return lines in the same way as the cash return query. Nothing is
    ''' subtracted for cash paid on those sales.
    ''' </summary>
    Private Function proSetCreditSalesReturn() As Double

        Dim objView As New POSCashFlowManagementDAL
        Dim dblCreditSalesReturn As Double
        Dim DTsetCreditSales As DataRow
        Dim dalSetCreditSalesValue As New DALReports
        Dim strQuery As String = ""
        dblCreditSalesReturn = 0

        ' Lines with a qty of zero or above give NULL and are ignored by SUM.
        strQuery = " SELECT SUM(CASE WHEN tblSalesLineItems.qty < 0 THEN ( Abs(tblSalesLineItems.qty) * tblSalesLineItems.Unit_price ) + pro_vat END) AS CreditSales " & _
         " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
         " WHERE tblSales.credit_card_id IS NOT NULL " & _
         " AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt") & "' and tblSales.sale_date > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "'  AND tblSales.Shop_ID = " & UilstShop.SelectedIDs & " AND tblSales.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "'"

        DTsetCreditSales = dalSetCreditSalesValue.ReturnDataRow(strQuery)
        If Not DTsetCreditSales Is Nothing Then
            If Not IsDBNull(DTsetCreditSales(0)) Then
                dblCreditSalesReturn = CDbl(DTsetCreditSales(0))
            Else
                dblCreditSalesReturn = 0
            End If
        Else
            dblCreditSalesReturn = 0
        End If

        Return dblCreditSalesReturn
    End Function

    ''' <summary>
    ''' Totals Mark_Discount over card sales in the window. It reads the sales header rows, so each
    ''' sale counts once.
    ''' </summary>
    Private Function proSetCreditMarketingDisc() As Double

        Dim objView As New POSCashFlowManagementDAL
        Dim dblCreditMarketDisc As Double
        Dim DTCreditMarkettDisc As DataRow
        Dim dalCreditMarketDisc As New DALReports
        Dim strQuery As String = ""

        dblCreditMarketDisc = 0

        strQuery = " SELECT SUM(tblSales.Mark_Discount) AS CreditMarketingDisc FROM tblSales " & _
        " WHERE tblSales.credit_card_id IS NOT NULL AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt") & "' and tblSales.sale_date > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' AND tblSales.Shop_ID = " & UilstShop.SelectedIDs & " AND tblSales.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "'"

        DTCreditMarkettDisc = dalCreditMarketDisc.ReturnDataRow(strQuery)

        If Not DTCreditMarkettDisc Is Nothing Then
            If Not IsDBNull(DTCreditMarkettDisc(0)) Then
                dblCreditMarketDisc = CDbl(DTCreditMarkettDisc(0))
            Else
                dblCreditMarketDisc = 0
            End If
        Else
            dblCreditMarketDisc = 0
        End If

        Return dblCreditMarketDisc

    End Function

    ''' <summary>
    ''' Gives the net product discount on cash sales: line discounts weighted by quantity, less the
    ''' header adjustment_amount of the same sales.
    ''' </summary>
    Private Function gettingCashProductDisc() As Double

        Dim objView As New POSCashFlowManagementDAL

        Dim dblProductDisc As Double
        Dim DTProductDisc As DataRow
        Dim dalSetProductDisc As New DALReports
        Dim strQuery As String = ""
        dblProductDisc = 0

        ' The adjustments come from a separate subquery over tblSales, so each sale's adjustment
        ' is taken once rather than once per joined line item. For example, lines of 5 x qty 4 and
        ' 2 x qty 3 give 26, and adjustments of 6 leave 20. Lines with a negative qty reduce the
        ' discount total.
        strQuery = " SELECT (SUM(tblSalesLineItems.product_discount_amount * tblSalesLineItems.qty) - " & _
              " ISNULL((SELECT sum(tblSales.adjustment_amount) AS adjust " & _
              " From tblSales " & _
              " WHERE tblSales.credit_card_id IS NULL " & _
              " And isCreditSale is NULL " & _
              " AND (tblSales.sale_date <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt") & "' ) and tblSales.sale_date > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "'  AND tblSales.shop_id = " & UilstShop.SelectedIDs & " AND tblSales.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "'), 0)) AS CashProductDisc " & _
              " FROM tblSales INNER JOIN  tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
              " WHERE (tblSales.credit_card_id IS NULL) And isCreditSale is NULL AND  (tblSales.sale_date <= '" & Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt") & "' ) and tblSales.sale_date > '" & Format(objView.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, , Format(CDate(grdAllRecords.CurrentRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' AND (tblSales.shop_id = " & UilstShop.SelectedIDs & ") " & _
              " AND tblSales.pos_code = '" & QuoteSqlText(grdAllRecords.GetRow.Cells(16).Text) & "' "

        DTProductDisc = dalSetProductDisc.ReturnDataRow(strQuery)

        ' A NULL adjustment sum counts as 0; with no line items the result is NULL and 0 is returned.
        If Not DTProductDisc Is Nothing Then
            If Not IsDBNull(DTProductDisc(0)) Then
                dblProductDisc = CDbl(DTProductDisc(0))
            Else
                dblProductDisc = 0
            End If
        Else
            dblProductDisc = 0
        End If
        Return dblProductDisc
    End Function

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a quoted SQL literal; for example,
    ''' ab'c becomes ab''c. Nothing gives an empty string. It is Shared because it uses no form
    ''' state.
    ''' </summary>
    Private Shared Function QuoteSqlText(ByVal strValue As String) As String
        If strValue Is Nothing Then
            Return ""
        End If
        Return strValue.Replace("'", "''")
    End Function

End Class
