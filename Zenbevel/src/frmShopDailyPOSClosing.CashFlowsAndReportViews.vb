#Region "Library Inclusion"

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Janus.Windows.GridEX
Imports System.Security.Cryptography

Imports DAL

#End Region

Partial Public Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

#Region "Form Level Variables"

#End Region

#Region "Methods Called from POSClosing Page"

    ''' <summary>
    ''' Sets three form-level totals for one till, each from its own query, and falls back to 0 when
    ''' a query returns no row or a NULL value. The opening balance comes from the shop's daily
    ''' report saved at exactly LastClosingDate. The commission and the manual credit-card entries
    ''' are summed over the window after LastClosingDate up to and including CurrentClosingDate. An
    ''' entry stamped exactly at the last closing therefore belongs to the previous window. ShopID
    ''' goes into the SQL unquoted, so it must be numeric text. Quotes in POSCode are doubled.
    ''' </summary>
    Public Sub gettingOpeningCreditCardBalances(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As DateTime, ByVal LastClosingDate As DateTime) ''Correct
        ' Created on 06-11-06
        Dim objDALReports As New DALReports
        Dim dtrReader As DataRow
        Dim strQuery As String

        ' The format gives a 12-hour clock plus a designator: 14:05:09 becomes 02:05:09 PM. The
        ' row must match SDR_Date to the second, or the opening balance falls to 0.
        strQuery = " Select Physical_Cash_5 FROM tblShopDailyReport " & _
                   " WHERE  SDR_Date = '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" & _
                   " AND shop_id = " & ShopID

        ' A Nothing row means no daily report was saved at the last closing time.
        dtrReader = objDALReports.ReturnDataRow(strQuery, Nothing)
        If Not dtrReader Is Nothing Then
            If IsDBNull(dtrReader(0)) Then
                dblGlobal_CreditCardOpeningBalance = 0
            Else
                dblGlobal_CreditCardOpeningBalance = dtrReader(0)
            End If
        Else
            dblGlobal_CreditCardOpeningBalance = 0
        End If

        ' SUM over no matching rows still returns one row holding NULL, which the IsDBNull branch
        ' below turns into 0. The IN subquery accepts any number of 'Credit Card' heads.
        strQuery = " SELECT SUM(cc_commission) AS CreditCardCommission " & _
          " FROM tblAccountTransactions " & _
          " WHERE shop_id = " & ShopID & _
          " AND account_id IN ( SELECT Account_ID FROM tblDefAccountHeads WHERE Field_Name = 'Credit Card' ) AND tblAccountTransactions.transaction_time <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" & _
          " And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
          " AND shop_id = " & ShopID & _
          " AND (tblAccountTransactions.pos_code = '" & Replace(POSCode, "'", "''") & "')"

        dtrReader = objDALReports.ReturnDataRow(strQuery, Nothing)
        If Not dtrReader Is Nothing Then
            If IsDBNull(dtrReader(0)) Then
                dblGlobal_POSCreditCardCommission = 0
            Else
                dblGlobal_POSCreditCardCommission = dtrReader(0)
            End If
        Else
            dblGlobal_POSCreditCardCommission = 0
        End If

        ' This picks credit-card entries that carry no sale and an empty Credit_for, so
        ' sale-linked and membership entries are left out. Rows whose Credit_for is NULL fail the
        ' = '' test and are also left out. The = subquery must yield at most one 'Credit Card'
        ' head, or SQL Server rejects the query.
        strQuery = " Select sum(amount) as ChequeReceivedDeposited " & _
          " FROM tblAccountTransactions " & _
          " WHERE account_id = (select account_id from tblDefAccountHeads where field_name = 'Credit Card' ) AND tblAccountTransactions.transaction_time <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" & _
          " And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" & _
          " AND shop_id = " & ShopID & _
          " AND (tblAccountTransactions.pos_code = '" & Replace(POSCode, "'", "''") & "') AND (tblAccountTransactions.sale_id IS NULL) AND Credit_for = '' "

        dtrReader = objDALReports.ReturnDataRow(strQuery, Nothing)
        If Not dtrReader Is Nothing Then
            If IsDBNull(dtrReader(0)) Then
                dblGlobal_POSChequeRecivedDeposited = 0
            Else
                dblGlobal_POSChequeRecivedDeposited = dtrReader(0)
            End If
        Else
            dblGlobal_POSChequeRecivedDeposited = 0
        End If

    End Sub
    ''' <summary>
    ''' Sums the submitted cash of every till in the shop for the closing in the current grid row.
    ''' Cell 1 is read as the shop id and cell 4 as the closing time. The window runs from the
    ''' closing before it, found by GetLastClosing, up to and including cell 4. It needs a current
    ''' grid row.
    ''' </summary>
    Private Function proSetSubmittedCash() As Double
        Dim objDAL As New DAL.DALReports
        Dim dtrReader As DataRow
        Dim StrSQL As String

        StrSQL = " SELECT SUM(Submitted_Cash) AS SubmittedCash " & _
                 " From tblPosCashFlowReport " & _
                 " WHERE (Shop_ID = " & grdAllRecords.GetRow.Cells(1).Text & ") AND (Dated <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "') AND (Dated > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "') "

        dtrReader = objDAL.ReturnDataRow(StrSQL, Nothing)
        If Not dtrReader Is Nothing Then
            If IsDBNull(dtrReader(0)) Then
                Return 0
            Else
                Return dtrReader(0)
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Sums the membership fees paid by credit card for the current grid row's shop and closing
    ''' window. Unlike the till-level queries above, it is not limited to one POS code.
    ''' </summary>
    Private Function proSetCreditMemFee() As Double
        Dim objDALReports As New DALReports
        Dim dtrReader As DataRow
        Dim strQuery As String

        strQuery = "SELECT SUM(tblAccountTransactions.amount) AS CreditMemFee " & _
                   "FROM tblAccountTransactions INNER JOIN " & _
                   "tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
                   "WHERE tblDefAccountHeads.field_name = 'Credit Card' AND tblAccountTransactions.credit_for = 'Credit Membership' " & _
                   "AND tblAccountTransactions.transaction_time <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' And transaction_time > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                   "AND tblAccountTransactions.shop_id = " & grdAllRecords.GetRow.Cells(1).Text

        dtrReader = objDALReports.ReturnDataRow(strQuery, Nothing)
        If Not dtrReader Is Nothing Then
            If IsDBNull(dtrReader(0)) Then
                Return 0
            Else
                Return dtrReader(0)
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Splits one till's Head Office, Bank Account and Other transactions into money in (positive
    ''' amounts) and money out (negative amounts). It adds them onto the six form-level totals
    ''' rather than setting them. Run for two tills with Head Office inflows of 500 and 300,
    ''' dblGlobal_FromHOAccount rises by 800. Totals left from an earlier run carry over unless they
    ''' are zeroed first.
    ''' </summary>
    Private Sub gettingOtherCashFlows(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As DateTime, ByVal LastClosingDate As DateTime) '9
        Dim objShopDailyPOSClosing As New DAL.ShopDailyPOSClosing
        Dim dtAllRecords As DataTable
        Dim strQuery As String
        Dim intCounter As Integer

        ' GROUP BY gives at most one row per head, and HAVING keeps only the three heads handled
        ' below. So each branch of the loop fires at most once per call.
        strQuery = " SELECT tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount) AS FromAmount " & _
                   " FROM tblDefAccountHeads INNER JOIN tblAccountTransactions ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id " & _
                   " WHERE tblAccountTransactions.amount > 0  AND tblAccountTransactions.shop_id = " & ShopID & _
                   " AND tblAccountTransactions.transaction_time <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" & _
                   " And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                   " AND (tblAccountTransactions.pos_code = '" & Replace(POSCode, "'", "''") & "')" & _
                   " GROUP BY tblDefAccountHeads.field_name " & _
                   " HAVING tblDefAccountHeads.field_name = 'Head Office' " & _
                   " OR tblDefAccountHeads.field_name = 'Bank Account' " & _
                   " OR tblDefAccountHeads.field_name = 'Other' "

        dtAllRecords = objShopDailyPOSClosing.GetAll(strQuery)

        For intCounter = 0 To dtAllRecords.Rows.Count - 1

            ' With late binding, the Object cell is compared to the literal as a string, so the
            ' head names must match exactly.
            If dtAllRecords.Rows(intCounter).Item("field_name") = "Head Office" Then
                If IsDBNull(dtAllRecords.Rows(intCounter).Item("FromAmount")) Then
                    dblGlobal_FromHOAccount = 0
                Else
                    dblGlobal_FromHOAccount += dtAllRecords.Rows(intCounter).Item("FromAmount")
                End If
            End If

            If dtAllRecords.Rows(intCounter).Item("field_name") = "Bank Account" Then
                If IsDBNull(dtAllRecords.Rows(intCounter).Item("FromAmount")) Then
                    dblGlobal_FromBankAccount = 0
                Else
                    dblGlobal_FromBankAccount += dtAllRecords.Rows(intCounter).Item("FromAmount")
                End If
            End If

            If dtAllRecords.Rows(intCounter).Item("field_name") = "Other" Then
                If IsDBNull(dtAllRecords.Rows(intCounter).Item("FromAmount")) Then
                    dblGlobal_FromOtherAccount = 0
                Else
                    dblGlobal_FromOtherAccount += dtAllRecords.Rows(intCounter).Item("FromAmount")
                End If
            End If
        Next

        ' The money-out sums stay negative here; POSCashFlowMaster flips their sign. The Comments
        ' <> 'Cash From POS' test also drops rows whose Comments is NULL.
        strQuery = "SELECT tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount) AS ToAmount " & _
                 "FROM tblDefAccountHeads INNER JOIN tblAccountTransactions ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id " & _
                 "WHERE tblAccountTransactions.amount < 0 AND tblAccountTransactions.shop_id = " & ShopID & _
                 " AND tblAccountTransactions.transaction_time <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" & _
                 " And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 " AND (tblAccountTransactions.pos_code = '" & Replace(POSCode, "'", "''") & "') AND (tblAccountTransactions.Comments <> 'Cash From POS') " & _
                 " GROUP BY tblDefAccountHeads.field_name HAVING tblDefAccountHeads.field_name = 'Head Office' OR tblDefAccountHeads.field_name = 'Bank Account' OR " & _
                 "tblDefAccountHeads.field_name = 'Other'"

        dtAllRecords = objShopDailyPOSClosing.GetAll(strQuery)

        For intCounter = 0 To dtAllRecords.Rows.Count - 1

            If dtAllRecords.Rows(intCounter).Item("field_name") = "Head Office" Then
                If IsDBNull(dtAllRecords.Rows(intCounter).Item("ToAmount")) Then
                    dblGlobal_ToHOAccount = 0
                Else
                    dblGlobal_ToHOAccount += dtAllRecords.Rows(intCounter).Item("ToAmount")
                End If
            End If
            If dtAllRecords.Rows(intCounter).Item("field_name") = "Bank Account" Then
                If IsDBNull(dtAllRecords.Rows(intCounter).Item("ToAmount")) Then
                    dblGlobal_ToBankAccount = 0
                Else
                    dblGlobal_ToBankAccount += dtAllRecords.Rows(intCounter).Item("ToAmount")
                End If
            End If
            If dtAllRecords.Rows(intCounter).Item("field_name") = "Other" Then
                If IsDBNull(dtAllRecords.Rows(intCounter).Item("ToAmount")) Then
                    dblGlobal_ToOtherAccount = 0
                Else
                    dblGlobal_ToOtherAccount += dtAllRecords.Rows(intCounter).Item("ToAmount")
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Totals the shop's expense heads, except Customer Claims, over the current grid row's closing
    ''' window for all tills. It adds the total onto dblShopTotExpenses and saves the grouped query
    ''' as view vwExpense. Abs is applied after SUM, so entries within a head net first. A head with
    ''' -300 and +50 counts 250, not 350.
    ''' </summary>
    Private Sub GettingExpensesAndCreatingView() '8
        Dim objShopDailyPOSClosing As New DAL.ShopDailyPOSClosing
        Dim dtAllRecords As DataTable
        Dim strCreateView As String
        Dim strDropView As String
        Dim strQuery As String
        Dim intCounter As Integer

        strQuery = " SELECT tblDefAccountHeads.field_name, Abs(SUM(tblAccountTransactions.amount)) AS TotAmount " & _
                   " FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
                   " WHERE tblAccountTransactions.transaction_time <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' And transaction_time > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                   " AND tblAccountTransactions.shop_id = " & grdAllRecords.GetRow.Cells(1).Text & _
                   " AND (tblDefAccountHeads.account_type = 'Expense') AND  tblDefAccountHeads.field_name <> 'Customer Claims'  GROUP BY tblDefAccountHeads.field_name "

        ' The view text is captured before ORDER BY is appended, because SQL Server does not
        ' accept ORDER BY in a plain view definition.
        strCreateView = "Create VIEW vwExpense AS  " & strQuery

        strQuery = strQuery & " ORDER BY tblDefAccountHeads.field_name "
        dtAllRecords = objShopDailyPOSClosing.GetAll(strQuery)
        For intCounter = 0 To dtAllRecords.Rows.Count - 1

            If IsDBNull(dtAllRecords.Rows(intCounter).Item("TotAmount")) Then
                dblShopTotExpenses += 0
            Else
                dblShopTotExpenses += Val(dtAllRecords.Rows(intCounter).Item("TotAmount"))
            End If

        Next
        strDropView = " Drop VIEW vwExpense "
        ' vwExpense is a fixed name that POSCashFlowMaster also defines, so the report sees
        ' whichever of the two ran last.
        objShopDailyPOSClosing.CreateView(strCreateView, strDropView)
    End Sub

#End Region

#Region "Methods used for Reports"

    ''' <summary>
    ''' Defines vwPosCash with one row per till opening strictly inside the current grid row's
    ''' closing window; here the upper bound is &lt; rather than &lt;=. CurrentAmount sums that
    ''' till's transactions after the opening time, excluding Customer Sales entries. ISNULL makes
    ''' it 0 when there are none. POSCashFlowMaster redefines the same view with different columns.
    ''' </summary>
    Public Sub POSCash() '25
        Dim objShopDailyPOSClosing As New DAL.ShopDailyPOSClosing
        Dim strCreateView As String
        Dim strDropView As String
        Dim strQuery As String
        strQuery = " SELECT tblPosCashFlowReport.shift_name , A.Dated AS Closing_Time, A.Opening_Balance, A.System_cash, A.Physical_Cash, A.Cash_Difference, A.closing_balance, " & _
                   " ISNULL((SELECT SUM(Amount) FROM tblAccountTransactions WHERE A.Pos_name = tblAccountTransactions.Pos_Code AND tblAccountTransactions.transaction_time > A.Dated And (comments <> 'Customer Sales') AND (A.Dated < '" & _
                   Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "')) " & _
                   " ,0) AS CurrentAmount" & _
                   " FROM  tblPosOpeningBalance A INNER JOIN  tblPosCashFlowReport ON A.Pos_Ref_no = tblPosCashFlowReport.SDR_ID" & _
                   " WHERE (A.shop_id = " & grdAllRecords.GetRow.Cells(1).Text & ") AND ( A.Dated > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "') AND ( A.Dated < '" & _
                   Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "')  GROUP BY A.Pos_name, A.closing_balance, A.Dated, A.Opening_Balance, A.Physical_Cash, A.Cash_Difference, A.System_cash, tblPosCashFlowReport.shift_name "

        strCreateView = "Create VIEW vwPosCash AS  " & strQuery
        strDropView = " Drop VIEW vwPosCash "
        objShopDailyPOSClosing.CreateView(strCreateView, strDropView)
    End Sub

    ''' <summary>
    ''' Builds the report views for the closing in the current grid row: cell 0 is the daily report
    ''' id, cell 1 the shop and cell 4 the closing time. gettingPOS runs first, and the form-level
    ''' totals are then written into vwPosCashFlowMaster as literal columns. The header view
    ''' therefore holds the totals as they stood when the method ran.
    ''' </summary>
    Public Sub POSCashFlowMaster() '08
        Dim objShopDailyPOSClosing As New DAL.ShopDailyPOSClosing

        Dim strCreateView As String
        Dim strDropView As String
        Dim strQuery As String

        gettingPOS()
        ' CONVERT style 100 renders Updated_On as text such as "Jan  5 2024  2:05PM" for the
        ' report. Each IIf gives the absolute value, so a money-out total of -1200 shows as 1200.
        ' Submitted_Cash is embedded as a quoted string, while the other totals are bare numbers.
        strQuery = "  SELECT '[ ' + tblDefShops.shop_code + ' ]  ' + tblDefShops.shop_name AS Shop,CONVERT(Varchar, tblShopDailyReport.Updated_On, 100) As SDR_Date," & _
                    " " & CInt(getShopFranchiseStatus(CInt(grdAllRecords.GetRow.Cells(1).Text))) & " As Pos_Msg," & _
                    " tblShopDailyReport.Physical_Cash_5000, tblShopDailyReport.Physical_Cash_1000, " & _
                    "  tblShopDailyReport.Physical_Cash_500, tblShopDailyReport.Physical_Cash_100, tblShopDailyReport.Physical_Cash_50, " & _
                    "  tblShopDailyReport.Physical_Cash_10, tblShopDailyReport.Physical_Cash_5, tblShopDailyReport.Physical_Cash_Other, " & _
                    "  tblShopDailyReport.Checked, tblShopDailyReport.Checked_Date,'" & Replace(gObjUserInfo.UserName, "'", "''") & "' As UserName , " & _
                    "  '" & dblGlobal_CashSubmitted & "' as Submitted_Cash, tblShopDailyReport.shift_name, " & _
                    funGetLastClosingBalance(CInt(grdAllRecords.GetRow.Cells(1).Text), CDate(grdAllRecords.GetRow.Cells(4).Value)) & " As Opening_Balance, " & _
                    "  " & dblGlobal_PhysicalCash & " as Physical_Cash," & dblGlobal_CashDifference & " as Cash_Difference, 0 As closing_balance, " & _
                    "" & dblGlobal_CashSales & " AS CashSales, " & _
                    "  " & dblGlobal_CashMemberShipFee & " AS CashMembeFee, " & _
                    "" & dblGlobal_CreditCardSales & " AS CreditSales, " & _
                    "" & dblGlobal_MemberShipFeeOnCreditCard & " AS CMembeFee, " & _
                    "" & dblGlobal_CreditCardCommission & " As CcCommission , " & _
                    "" & dblGlobal_CreditCardOpeningBalance & " as CcOpeningBalance , " & _
                    "" & dblGlobal_CreditCardClosingBalance & " As CcClosingBalance , " & _
                    "" & IIf(dblGlobal_ChequeRecivedDeposited < 0, dblGlobal_ChequeRecivedDeposited * -1, dblGlobal_ChequeRecivedDeposited) & " as CcCheckRecDep , " & _
                    "" & IIf(dblGlobal_FromHOAccount < 0, dblGlobal_FromHOAccount * -1, dblGlobal_FromHOAccount) & " As FromHo, " & _
                    "  " & _
                    "" & IIf(dblGlobal_FromBankAccount < 0, dblGlobal_FromBankAccount * -1, dblGlobal_FromBankAccount) & " As FromBank, " & _
                    "" & IIf(dblGlobal_FromOtherAccount < 0, dblGlobal_FromOtherAccount * -1, dblGlobal_FromOtherAccount) & " As FromOther, " & _
                    "" & IIf(dblGlobal_ToHOAccount < 0, dblGlobal_ToHOAccount * -1, dblGlobal_ToHOAccount) & " As ToHo " & "  ," & _
                    "" & IIf(dblGlobal_ToBankAccount < 0, dblGlobal_ToBankAccount * -1, dblGlobal_ToBankAccount) & " As ToBank, " & _
                    "" & IIf(dblGlobal_ToOtherAccount < 0, dblGlobal_ToOtherAccount * -1, dblGlobal_ToOtherAccount) & " As ToOther , " & _
                    "" & IIf(dblGlobal_VendorPayments < 0, dblGlobal_VendorPayments * -1, dblGlobal_VendorPayments) & " As NetVender , " & _
                    "" & proSetCustomerSales() & " As NetCustomer  ," & _
                    "" & dblGlobal_Expense & " As NetExpense " & _
                     "   FROM tblShopDailyReport INNER JOIN " & _
                     "   tblDefShops ON tblShopDailyReport.Shop_ID = tblDefShops.shop_id " & _
                     "   Where (tblShopDailyReport.SDR_ID = " & grdAllRecords.GetRow.Cells(0).Text & ") And (tblShopDailyReport.shop_id = " & grdAllRecords.GetRow.Cells(1).Text & ")"


        strCreateView = "Create VIEW vwPosCashFlowMaster AS  " & strQuery
        strDropView = " Drop VIEW vwPosCashFlowMaster "
        objShopDailyPOSClosing.CreateView(strCreateView, strDropView)

        ' The lower bound takes the shop from UilstShop.SelectedIDs, while the shop filter uses
        ' grid cell 1. Both must name the same shop, and SelectedIDs must convert to a single
        ' integer. Unlike POSCash, the upper bound here includes the closing time itself.
        strQuery = " SELECT tblPosCashFlowReport.shift_name, tblPosOpeningBalance.Opening_Balance, tblPosOpeningBalance.System_cash, " & _
                  " tblPosOpeningBalance.Physical_Cash, tblPosOpeningBalance.Cash_Difference, tblPosOpeningBalance.closing_balance " & _
                  " FROM tblPosOpeningBalance INNER JOIN  tblPosCashFlowReport ON tblPosOpeningBalance.Pos_name = tblPosCashFlowReport.POS_name" & _
                  " AND  tblPosOpeningBalance.Pos_Ref_no = tblPosCashFlowReport.SDR_ID AND dbo.tblPosOpeningBalance.shop_id = dbo.tblPosCashFlowReport.Shop_ID " & _
                  " WHERE(tblPosOpeningBalance.shop_id = " & grdAllRecords.GetRow.Cells(1).Text & ") AND (tblPosOpeningBalance.Dated > '" & Format(GetLastClosing(CInt(UilstShop.SelectedIDs), grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "') AND (tblPosOpeningBalance.Dated <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "') "

        strCreateView = "Create VIEW vwPosCash AS  " & strQuery
        strDropView = " Drop VIEW vwPosCash "
        objShopDailyPOSClosing.CreateView(strCreateView, strDropView)

        ' Mid drops the last 10 characters of the collected expense query. The Len check keeps the
        ' length argument at 1 or more: a 5-character string would give a length of -5, which Mid
        ' rejects.
        If Len(strGlobal_ExpenseQuery) > 10 Then
            strQuery = Mid(strGlobal_ExpenseQuery, 1, Len(strGlobal_ExpenseQuery) - 10)
        Else
            ' No till closed in the window: the view lists no expense.
            strQuery = " SELECT tblDefAccountHeads.field_name, Abs(SUM(tblAccountTransactions.amount)) AS TotAmount " & _
                       " FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
                       " WHERE 1 = 0 GROUP BY tblDefAccountHeads.field_name "
        End If

        ' This replaces any vwExpense left by GettingExpensesAndCreatingView.
        strCreateView = "Create VIEW vwExpense AS  " & strQuery
        strDropView = " Drop VIEW vwExpense "
        objShopDailyPOSClosing.CreateView(strCreateView, strDropView)
    End Sub
#End Region

End Class
