Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports System.Exception
Imports DAL.DALHelper
Imports DAL.DALHelper.DataBaseUtility
Imports Utility.Utility
Imports System.Configuration
Imports System.Text.RegularExpressions
Imports DAL
Imports System.Math


Partial Public Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form
    Implements IGeneral
#Region ""

    ''' <summary>
    ''' Fills the closing fields for the shop picked in UilstShop, using the window from that shop's
    ''' last closing up to UpToDateTime. The last closing is fetched again for each query, with an
    ''' empty second argument. CInt on SelectedIDs needs the selection to convert to one integer.
    ''' Any failure, from the queries or the conversions, is shown through ShowErrorMessage and is
    ''' not passed on to the caller.
    ''' </summary>
    Private Sub proSetPosCashNew(ByVal UpToDateTime As DateTime)
        Try
            Dim dbrCashValues As DataRow
            Dim objDALReport As DALReports
            Dim strQuery As String = ""

            objDALReport = New DALReports


            '*****************OpeningBalance********************
            strQuery = " Select Closing_Balance, Frenchise_Closing_PayableTo_HO" _
                   & " From tblDefShopOpenBalance" _
                   & " Where Dated = '" & GetLastClosing(CInt(Me.UilstShop.SelectedIDs), "").ToString("yyyy-MM-dd hh:mm:ss tt") & "'" _
                   & " AND Shop_ID = " & CInt(Me.UilstShop.SelectedIDs)
            ' The opening balance is the Closing_Balance row stored exactly at the last closing
            ' time. A NULL value or no row both give "0", so the arithmetic below always has a
            ' number to read.
            dbrCashValues = objDALReport.ReturnDataRow(strQuery, Nothing)
            If Not dbrCashValues Is Nothing Then
                If IsDBNull(dbrCashValues.Item("Closing_Balance")) Then
                    txtOpeningBalance.Text = "0"

                Else
                    txtOpeningBalance.Text = dbrCashValues.Item("Closing_Balance")

                End If
            Else
                Me.txtOpeningBalance.Text = "0"

            End If

            '*****************Submitted Cash****************************
            strQuery = " Select Sum(Submitted_Cash) Submited_Cash" _
                    & " FROM tblPosCashFlowReport " _
                    & " WHERE (SDR_Date > CONVERT(DATETIME, '" & GetLastClosing(CInt(Me.UilstShop.SelectedIDs), "").ToString("yyyy-MM-dd hh:mm:ss tt") & "', 102)" _
                    & " AND SDR_Date <= CONVERT(DATETIME, '" & UpToDateTime.ToString("yyyy-MM-dd hh:mm:ss tt") & "', 102)) " _
                    & " AND Shop_ID = " & CInt(Me.UilstShop.SelectedIDs)

            ' Submitted cash covers only rows after the last closing and up to UpToDateTime,
            ' inclusive. A row stamped exactly at the last closing belongs to the previous period.
            ' When nothing matches, SUM returns NULL rather than no row, so the IsDBNull branch is
            ' the one that writes "0".
            dbrCashValues = objDALReport.ReturnDataRow(strQuery, Nothing)
            If Not dbrCashValues Is Nothing Then
                If IsDBNull(dbrCashValues.Item("Submited_Cash")) Then
                    Me.txtCashSubmitted.Text = "0"
                Else
                    Me.txtCashSubmitted.Text = dbrCashValues.Item("Submited_Cash")
                End If
            Else
                Me.txtCashSubmitted.Text = "0"
            End If


            '*****************SystemCash&PhysicalCash********************
            strQuery = " Select Sum(System_Cash) System_Cash, Sum(Physical_Cash) Phy_Cash" _
                    & " From tblPosOpeningBalance " _
                    & " WHERE (Dated > CONVERT(DATETIME, '" & GetLastClosing(CInt(Me.UilstShop.SelectedIDs), "").ToString("yyyy-MM-dd hh:mm:ss tt") & "', 102)" _
                    & " AND Dated <= CONVERT(DATETIME, '" & UpToDateTime.ToString("yyyy-MM-dd hh:mm:ss tt") & "', 102)) " _
                    & " And Shop_ID = " & CInt(Me.UilstShop.SelectedIDs)

            ' System cash and physical cash are summed over the same half-open window from
            ' tblPosOpeningBalance, one row per POS entry.
            dbrCashValues = objDALReport.ReturnDataRow(strQuery, Nothing)
            If Not dbrCashValues Is Nothing Then
                ' Phy_Cash fills both txtPhysicalCash and txtCash, so the difference at 275 is
                ' physical minus system cash and the closing at 276 is physical minus submitted
                ' cash.
                If IsDBNull(dbrCashValues.Item("Phy_Cash")) Then
                    txtPhysicalCash.Text = "0"
                    txtCash.Text = "0"
                Else
                    txtPhysicalCash.Text = dbrCashValues.Item("Phy_Cash")
                    txtCash.Text = dbrCashValues.Item("Phy_Cash")
                End If

                If IsDBNull(dbrCashValues.Item("System_Cash")) Then
                    txtSystemCash.Text = "0"
                Else
                    txtSystemCash.Text = dbrCashValues.Item("System_Cash")
                End If
            Else
                ' Without a row, txtPhysicalCash is not reset here and keeps whatever text it
                ' already had.
                txtSystemCash.Text = "0"
                txtCash.Text = "0"
                txtCashDifference.Text = "0"
            End If

            ' Example: physical 1500 and system 1450 give a Cash Difference of 50. A negative
            ' result means the system figure was higher.
            txtCashDifference.Text = CDbl(txtCash.Text) - CDbl(txtSystemCash.Text)
            ' Example: physical 1500 and submitted 1200 give a closing of 300. The opening balance
            ' read above does not enter this sum.
            txtClosing.Text = CDbl(txtPhysicalCash.Text) - CDbl(txtCashSubmitted.Text)

            ' The credit card closing is computed last, after the cash fields are filled, and is
            ' kept in the form-level field rather than in a text box.
            dblCurrentCreditCardClosing = getCreditCardCurrentClosing()


        Catch ex As Exception
            ' Errors are only displayed, so fields filled before the failure keep their new values
            ' and the later ones keep their old values.
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the credit card balance for the current SDR date: previous balance + card sales −
    ''' cheques received/deposited + membership fees on card − card commission. The per-POS figures
    ''' come from helpers that write into shared dblGlobal_ fields, so these totals are only valid
    ''' right after this call.
    ''' </summary>
    Public Function getCreditCardCurrentClosing() As Double
        ' The form-level field is zeroed on entry. proSetPosCashNew then overwrites it with the
        ' returned value.
        dblCurrentCreditCardClosing = 0
        Dim dblPriviousCreditCardBalance As Double = 0
        Dim dblCreditCardSales As Double = 0
        Dim datCurrentDate As DateTime
        Dim datLastClosingDate As DateTime
        Dim i As Integer

        '*************Setting opening credit card balance***********
        Dim strCash As String
        Dim objDALReport As New DALReports
        Dim dbrCashValues As DataRow


        ' The previous credit card balance is Physical_Cash_5 of the daily report saved exactly at
        ' the last closing. A missing row or a NULL value counts as 0.
        strCash = " Select Physical_Cash_5 From tblShopDailyReport " _
                 & "Where SDR_Date = '" & GetLastClosing(CInt(Me.UilstShop.SelectedIDs), "").ToString("yyyy-MM-dd hh:mm:ss tt") & "'" _
                 & " AND Shop_ID = " & CInt(Me.UilstShop.SelectedIDs)
        dbrCashValues = objDALReport.ReturnDataRow(strCash, Nothing)
        If Not dbrCashValues Is Nothing Then
            If IsDBNull(dbrCashValues.Item("Physical_Cash_5")) Then
                dblPriviousCreditCardBalance = CDbl("0")
            Else
                dblPriviousCreditCardBalance = CDbl(dbrCashValues.Item("Physical_Cash_5"))
            End If
        Else
            dblPriviousCreditCardBalance = 0
        End If


        ' This closing is looked up with the picker date as its second argument, whereas the
        ' opening-balance query above passes an empty string. The two calls may therefore resolve
        ' to different closings.
        datLastClosingDate = GetLastClosing(CInt(Me.UilstShop.SelectedIDs), CStr(Me.dtSDRDate.Value))
        datCurrentDate = dtSDRDate.Value

        ' For each POS name, only the latest tblPosOpeningBalance row in the window (last closing,
        ' SDR date] is kept, found by the highest id per Pos_name. Its Dated becomes
        ' LastShopClosing. BeginingDateTime starts as an empty string column and is filled in by
        ' the loop.
        Dim query As String = " Select '' As BeginingDateTime," _
              & " Dated AS LastShopClosing," _
              & " Pos_name POSName," _
              & " PHYSICAL_CASH AS PhysicalCash " _
              & " From tblPosOpeningBalance " _
              & " Where Pos_open_balance_id In (SELECT Max(Pos_open_balance_id) FROM tblPosOpeningBalance " _
              & " WHERE (Dated > '" & datLastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" _
              & " AND Dated <= '" & datCurrentDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "') " _
              & " AND SHOP_Id = " & Me.UilstShop.SelectedIDs _
              & " GROUP BY Pos_name )"
        Dim dalTemp As New DALReports
        Dim dtTemp As DataTable
        dtTemp = dalTemp.GetDataTable(query)

        ' The period totals are zeroed before the loop because every pass adds to them. Without
        ' this, a second call would add to the previous call's figures.
        dblGlobal_CreditCardSales = 0
        dblGlobal_MemberShipFeeOnCreditCard = 0
        dblGlobal_CreditCardCommission = 0
        dblGlobal_CurrentCreditCardBalance = 0
        dblGlobal_ChequeRecivedDeposited = 0


        For i = 0 To dtTemp.Rows.Count - 1
            ' The empty BeginingDateTime is replaced with the last closing date before the helpers
            ' read it. Each POS therefore gets the window from the shop's last closing to that
            ' POS's own latest entry.
            dtTemp.Rows(i).Item("BeginingDateTime") = datLastClosingDate
            dblGlobal_CreditCardSales = dblGlobal_CreditCardSales + gettingCreditCardSales(dtTemp.Rows(i)("POSName"), Me.UilstShop.SelectedIDs, dtTemp.Rows(i)("LastShopClosing"), dtTemp.Rows(i)("BeginingDateTime"))
            dblGlobal_MemberShipFeeOnCreditCard = dblGlobal_MemberShipFeeOnCreditCard + getMemberShipFeeOnCreditCard(dtTemp.Rows(i)("POSName"), Me.UilstShop.SelectedIDs, dtTemp.Rows(i)("LastShopClosing"), dtTemp.Rows(i)("BeginingDateTime"))
            ' The per-POS globals are cleared before gettingOpeningCreditCardBalances runs. If
            ' that call leaves one unset, the previous POS's value is not added again at 350–351.
            dblGlobal_POSCreditCardCommission = 0
            dblGlobal_POSCreditCardOpeningBalance = 0
            dblGlobal_POSCurrentCreditCardBalance = 0
            dblGlobal_POSChequeRecivedDeposited = 0

            ' Unlike the two calls above, this one receives the picker date (datCurrentDate) as
            ' its end time, not the POS row's LastShopClosing.
            gettingOpeningCreditCardBalances(dtTemp.Rows(i)("POSName"), Me.UilstShop.SelectedIDs, datCurrentDate, dtTemp.Rows(i)("BeginingDateTime"))
            dblGlobal_CreditCardCommission = dblGlobal_CreditCardCommission + dblGlobal_POSCreditCardCommission
            dblGlobal_ChequeRecivedDeposited = dblGlobal_ChequeRecivedDeposited + dblGlobal_POSChequeRecivedDeposited
        Next

        ' Example: previous 1000, card sales 500, cheques 200, membership fees 50, commission 20
        ' give 1000 + 500 − 200 + 50 − 20 = 1330. With no POS rows, the result is just the
        ' previous balance.
        getCreditCardCurrentClosing = dblPriviousCreditCardBalance + dblGlobal_CreditCardSales - dblGlobal_ChequeRecivedDeposited + dblGlobal_MemberShipFeeOnCreditCard - dblGlobal_CreditCardCommission
    End Function

    ''' <summary>
    ''' Recomputes the system figures when the SDR date picker is left, then applies security in
    ''' NewRecord mode. That mode matches none of the Select Case branches in ApplySecurity, so only
    ''' its View fallback and the Export/Print checks can change button states.
    ''' </summary>
    Private Sub dtSDRDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtSDRDate.Validated
        Try
            ' Here the check uses GroupID, while ApplySecurity checks GroupType. Any group other
            ' than 1, or any group when the decrypted Version setting equals 1, gets the
            ' recalculation.
            If gObjUserInfo.GroupInfo.GroupID <> 1 OrElse CDbl(Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f")) = 1 Then
                ShowSystemCalculation()
                ApplySecurity(EnumDataMode.NewRecord, "")

            ElseIf gObjUserInfo.GroupInfo.GroupID = 1 Then
                ' Reached only for group 1 when the Version setting is not 1. The system
                ' calculation is skipped, but security is still applied.
                ApplySecurity(EnumDataMode.NewRecord, "")

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the share factor (100 − percentage) / 100 for one discount id and shop, using the
    ''' sharing row in effect at the closing date.
    ''' </summary>
    Private Function funGetDiscount(ByVal intDiscountID As Int64, ByVal ShopID As String, ByVal CurrentClosingDate As DateTime) As Double
        Dim strQuery As String
        Dim dblPercentage As Double

        ' The percentage comes from the row whose start_date is the latest one not after
        ' CurrentClosingDate for that shop and discount id. Later start dates are ignored until
        ' their date is reached.
        strQuery = " SELECT discount_percentage" _
                  & " FROM  tblDefShopCommissionSharing " _
                  & " WHERE (shop_id = " & ShopID & ")" _
                  & " AND (start_date = " _
                  & " (SELECT MAX(start_date)" _
                  & " FROM tblDefShopCommissionSharing " _
                  & " WHERE (start_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "')" _
                  & " AND (discount_id = " & intDiscountID & ")" _
                  & " AND (shop_id = " & ShopID & "))) AND (discount_id = " & intDiscountID & ")"


        Dim dtrDiscount As DataRow
        Dim objDALDiscount As DALReports

        objDALDiscount = New DALReports
        dtrDiscount = objDALDiscount.ReturnDataRow(strQuery, Nothing)

        ' With no row or a NULL percentage, dblPercentage stays 0 and the factor is 1.
        If Not dtrDiscount Is Nothing Then
            If Not IsDBNull(dtrDiscount.Item(0)) Then
                dblPercentage = CDbl(dtrDiscount.Item(0))
            End If
        End If

        ' Example: 30 percent gives (100 − 30) / 100 = 0.7.
        Return ((100 - dblPercentage) / 100)
    End Function

    ''' <summary>
    ''' Sums the negative transaction amounts posted to the 'Head Office' account head for the shop,
    ''' with both ends of the date window inclusive. The result is zero or negative, and it is not
    ''' filtered by POSCode.
    ''' </summary>
    Private Function setFindingPaidToHO(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As DateTime, ByVal LastClosingDate As DateTime) As Double
        Dim objDALReport As DALReports
        Dim dbrGetPaidToHO As DataRow
        Dim strQuery As String
        ' Rows are grouped by account head name and then narrowed by HAVING to 'Head Office', so
        ' at most one row comes back. Its sum sits in column 1, after field_name.
        strQuery = " SELECT tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount) AS ToAmount " _
                   & " FROM tblDefAccountHeads INNER JOIN" _
                   & " tblAccountTransactions ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id " _
                   & " WHERE tblAccountTransactions.amount < 0 " _
                   & " And tblAccountTransactions.shop_id = " & ShopID _
                   & " AND tblAccountTransactions.transaction_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" _
                   & " AND tblAccountTransactions.transaction_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" _
                   & " GROUP BY tblDefAccountHeads.field_name" _
                   & " HAVING tblDefAccountHeads.field_name = 'Head Office'"

        objDALReport = New DALReports
        dbrGetPaidToHO = objDALReport.ReturnDataRow(strQuery, Nothing)

        If Not dbrGetPaidToHO Is Nothing Then
            If Not IsDBNull(dbrGetPaidToHO.Item(1)) Then
                Return CDbl(dbrGetPaidToHO.Item(1))
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Sums the positive 'Head Office' transactions for one shop and POS code, with both ends of
    ''' the date window inclusive.
    ''' </summary>
    Private Function setFindingCameAmtFromHO(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As DateTime, ByVal LastClosingDate As DateTime) As Double
        Dim objDALReport As DALReports
        Dim dbrGetCameAmtFromHO As DataRow
        Dim strQuery As String

        ' The subquery compares with =, so the 'Head Office' name must match exactly one account
        ' head. More than one makes SQL Server raise an error, and no match gives a NULL sum,
        ' which is returned as 0.
        strQuery = " Select sum(amount) as FromHo " _
                   & " FROM tblAccountTransactions " _
                   & " WHERE account_id = " _
                   & "(select account_id from tblDefAccountHeads where field_name ='Head Office') " _
                   & " AND transaction_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" _
                   & " AND  transaction_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " _
                   & " And Amount > 0 AND shop_id = " & ShopID _
                   & " AND POs_Code = '" & POSCode & "'"

        objDALReport = New DALReports
        dbrGetCameAmtFromHO = objDALReport.ReturnDataRow(strQuery, Nothing)

        If Not dbrGetCameAmtFromHO Is Nothing Then
            If Not IsDBNull(dbrGetCameAmtFromHO.Item(0)) Then
                Return CDbl(dbrGetCameAmtFromHO.Item(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns, for one shop and POS, the sum over expense accounts of the spent amount times (100
    ''' − sharing percentage) / 100, using each account's sharing percentage in effect at the
    ''' closing date.
    ''' </summary>
    Private Function setFindingExpenseSharedByHO(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As DateTime, ByVal LastClosingDate As DateTime) As Double
        ' Inner part a negates expense amounts so they come out positive. It groups them per
        ' account and transaction date, keeping only groups with a negative raw sum inside the
        ' window. Part b picks each account's sharing row at its latest start_date not after the
        ' closing. Accounts with no sharing row drop out of the join and add nothing. Example:
        ' expense 1000 at 40 percent sharing gives 600.
        Dim strQuery As String = " SELECT Sum(ShopSharing) From ( " _
                                    & "SELECT a.field_name, a.ShopExpSharing * (100 - b.sharing_percentage) / 100 AS ShopSharing " _
                                 & " FROM (" _
                                 & " SELECT   tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount * - 1) AS ShopExpSharing," _
                                 & " tblDefAccountHeads.account_id, " _
                                 & " tblAccountTransactions.shop_id" _
                                 & " FROM tblAccountTransactions INNER JOIN" _
                                 & " tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " _
                                 & " WHERE (tblDefAccountHeads.account_type = 'Expense')" _
                                 & " AND (tblAccountTransactions.shop_id = " & ShopID & ") " _
                                 & " AND (tblAccountTransactions.pos_code = '" & POSCode & "')" _
                                 & " GROUP BY tblAccountTransactions.shop_id, tblDefAccountHeads.field_name, tblAccountTransactions.transaction_date, " _
                                 & " tblDefAccountHeads.account_id" _
                                 & " HAVING (SUM(tblAccountTransactions.amount) < 0) AND (tblAccountTransactions.transaction_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" _
                                 & " AND " _
                                 & " tblAccountTransactions.transaction_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "')" _
                                 & ") AS a INNER JOIN" _
                                 & " (" _
                                 & " SELECT a.account_id, a.sharing_percentage " _
                                 & " FROM (" _
                                 & " SELECT account_id, sharing_percentage, start_date" _
                                 & " FROM tblDefShopExpenseSharing " _
                                 & " WHERE (shop_id = " & ShopID & "))" _
                                 & " AS a INNER JOIN (" _
                                 & " SELECT MAX(start_date) AS start_date, account_id " _
                                 & " FROM tblDefShopExpenseSharing" _
                                 & " WHERE (start_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "') AND (shop_id = " & ShopID & ") " _
                                 & " GROUP BY account_id) AS b ON a.start_date = b.start_date AND a.account_id = b.account_id ) AS b " _
                                 & " ON a.account_id = b.account_id)" _
                                 & " dt "
        Dim dbrGetSharedExpense As DataRow
        Dim objDALReport As DALReports
        objDALReport = New DALReports
        dbrGetSharedExpense = objDALReport.ReturnDataRow(strQuery, Nothing)

        If Not dbrGetSharedExpense Is Nothing Then
            If Not IsDBNull(dbrGetSharedExpense.Item(0)) Then
                Return CDbl(dbrGetSharedExpense.Item(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Splits the summed Mark_Discount of one POS's sales in the window into a head-office part and
    ''' a franchise part. It carries its result by adding both parts to dblGlobal_CashDiscountHO and
    ''' dblGlobal_CashDiscountFranchise. The caller must zero those globals before a new run.
    ''' </summary>
    Private Function setCashDiscountFranchise(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As DateTime, ByVal LastClosingDate As DateTime) As Double

        Dim strQuery As String = ""
        Dim gdblPercentage As Double
        Dim dblFrenchisePercentage As Double
        Dim dblHO As Double
        Dim objDALReport As New DALReports
        Dim dbrGetSharedExpense As DataRow


        ' Despite its alias and the variable it lands in, this is a summed discount amount over
        ' sales in the inclusive window for the shop and POS code.
        strQuery = " SELECT Sum (tblSales.Mark_Discount ) AS ShopPercentage " _
              & " FROM tblSales " _
              & " WHERE tblSales.shop_id = " & ShopID _
              & " AND tblSales.Pos_Code = '" & POSCode & "'" _
              & " AND (tblSales.sale_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " _
              & " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "') "
        dbrGetSharedExpense = objDALReport.ReturnDataRow(strQuery, Nothing)

        ' A NULL sum or no row leaves the total at 0, so both parts added below are 0.
        If Not dbrGetSharedExpense Is Nothing Then
            If Not IsDBNull(dbrGetSharedExpense.Item(0)) Then
                gdblPercentage = CDbl(dbrGetSharedExpense.Item(0))
            End If
        End If



        dblHO = 0.0
        dblFrenchisePercentage = 0.0
        ' The head-office part is the total times the factor for discount id 4. Example: total 200
        ' with a 25 percent row gives 200 × 0.75 = 150.
        dblHO = gdblPercentage * funGetDiscount(4, ShopID, CurrentClosingDate)
        ' The franchise part is the remainder, 200 − 150 = 50 in the example above. The two parts
        ' always add up to the total.
        dblFrenchisePercentage = gdblPercentage - dblHO

        dblGlobal_CashDiscountHO = dblGlobal_CashDiscountHO + dblHO
        dblGlobal_CashDiscountFranchise = dblGlobal_CashDiscountFranchise + dblFrenchisePercentage


    End Function

    ''' <summary>
    ''' Sums member discount per unit times quantity over line items of card-paid sales, meaning
    ''' sales whose credit_card_id is set, for one shop and POS in the inclusive window.
    ''' </summary>
    Private Function SetCreditMemberDisc(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As DateTime, ByVal LastClosingDate As DateTime) As Double
        Dim strQuery As String = ""
        ' Line items are matched on both sale_id and shop_id, so sale ids only need to be unique
        ' within a shop. A NULL sum, when there are no such sales, returns 0.
        strQuery = " SELECT sum(tblSalesLineItems.mem_discount_amount * tblSalesLineItems.qty) " _
               & " FROM tblSales INNER JOIN" _
               & " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " _
               & " WHERE (tblSales.credit_card_id IS NOT NULL) AND ( tblSales.sale_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " _
               & " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "') " _
               & " AND (tblSales.shop_id = " & ShopID & ") AND tblSales.Pos_Code = '" & POSCode & "'"


        Dim dbrCreditMemberDisc As DataRow
        Dim objDALReport As New DALReports

        dbrCreditMemberDisc = objDALReport.ReturnDataRow(strQuery, Nothing)
        If Not dbrCreditMemberDisc Is Nothing Then
            If Not IsDBNull(dbrCreditMemberDisc.Item(0)) Then
                Return CDbl(dbrCreditMemberDisc.Item(0))
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

#End Region

#Region "Methods for implementations to the Interface Members"

    ''' <summary>
    ''' Opens the POS cash flow summary report for the grid's selected row. The parameters are
    ''' passed through the shared application hashtable, and the viewer form is shown without a
    ''' modal wait.
    ''' </summary>
    Public Sub ReportCalling()
        ' POSCashFlowMaster runs before any dblGlobal_ value is read into the parameter table
        ' below.
        POSCashFlowMaster()
        Dim htReportParameters As New Hashtable
        htReportParameters.Add("ReportPath", "\Shop Activiites\crptPosCashFlowSummaryReport.rpt")
        ' Convert.ToBoolean accepts only "True" or "False" text, in any letter case. Any other
        ' stored value throws, and this method has no handler.
        If Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("Show_Report_Header").ToString()) Then
            htReportParameters.Add("ShowHeader", True)
        Else
            htReportParameters.Add("ShowHeader", False)
        End If
        If Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("Show_Report_Address").ToString()) Then
            htReportParameters.Add("ShowAddress", True)
        Else
            htReportParameters.Add("ShowAddress", False)
        End If
        ' Print and export rights are passed as the strings "True" and "False", based on whether
        ' the user's control list holds the matching button.
        If mobjControlList("btnPrint") Is Nothing Then
            htReportParameters.Add("PrintRights", "False")
        Else
            htReportParameters.Add("PrintRights", "True")
        End If
        If mobjControlList("btnExport") Is Nothing Then
            htReportParameters.Add("ExportRights", "False")
        Else
            htReportParameters.Add("ExportRights", "True")
        End If
        htReportParameters.Add("strCompanyName", Utility.Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
        htReportParameters.Add("StrCompanyAddress", Utility.Utility.GetSystemConfigurationValue("Company_Address"))
        ' Both purchase totals read the selected grid row's SDR Date and hidden Shop ID cells, so
        ' a row must be selected.
        htReportParameters.Add("StrCashPurchase", funGetCashPurchse())
        htReportParameters.Add("StrCreditPurchase", funGetCreditPurchse())
        htReportParameters.Add("strNetCustomerSales", dblGlobal_CustomerSales)
        htReportParameters.Add("StrVersionType", Utility.Utility.GetSystemConfigurationValue("Version"))
        htReportParameters.Add("miscIncome", dblGlobal_Income)
        htReportParameters.Add("POSSubmittedCash", dblGlobal_POSSubmittedCash)
        htReportParameters.Add("strVendorPaymentsBankTransfer", dblGlobal_VendorBankPayments)
        htReportParameters.Add("GrossFranchiseMargin", dblGlobal_FranchiseGrossMargin_Franchise)
        htReportParameters.Add("FranchiseDiscount_GV_Cont", dblGlobal_DisocuntFranchiseFinal)
        htReportParameters.Add("NetFranchiseMargin", dblGlobal_FranchiseNetMargin)
        htReportParameters.Add("GrossHoMargin", dblGlobal_FranchiseGrossMargin_HO)
        htReportParameters.Add("HODiscGVCont", dblGlobal_DiscountHOFinal)
        htReportParameters.Add("NetHOMargin", dblGlobal_FranchiseNetMargin_HO)
        htReportParameters.Add("OpeningPayabletoHO", dblGlobal_OpeningPayableTOHO)
        ' The membership fee shown is cash fees plus fees paid by credit card.
        htReportParameters.Add("MembershipFee", dblGlobal_CashMemberShipFee + dblGlobal_MemberShipFeeOnCreditCard)
        htReportParameters.Add("FromHeadOffice", dblGlobal_AmountReceivedFromHO)
        ' The paid-to-head-office amount is negated for display, so an outflow total of −800 shows
        ' as 800.
        htReportParameters.Add("PaidToHO", dblGlobal_AmountPaidToHO * -1)
        ' The parameters are filed under the POS cash flow summary key before the viewer is
        ' created.
        Utility.Utility.gObjMyAppHashTable.Add(Utility.Utility.EnumHashTableKeyConstants.GetPOSCashFlowSummaryReport, htReportParameters)
        Dim frmReport As New rptViewer
        frmReport.Text = Me.Text
        frmReport.Show()
    End Sub

    ''' <summary>
    ''' Returns the negated sum of 'POS CASH' transactions in (LastClosingDate, CurrentClosingDate].
    ''' Example: a stored sum of −5000 returns 5000, and no rows return 0.
    ''' </summary>
    Public Function funGETPOSSubmitted(ByVal ShopID As String, ByVal CurrentClosingDate As DateTime, ByVal LastClosingDate As DateTime) As Double
        Dim dblSubmitted As Double
        Dim objDALReport As DALReports
        Dim dbrSubmitted As DataRow
        Dim strQuery As String = ""

        ' The shop filter uses UilstShop's selection, and the time comparison uses
        ' transaction_time, not transaction_date.
        strQuery = " SELECT SUM((tblAccountTransactions.amount)) AS CashSubmitted " _
                 & " FROM tblAccountTransactions " _
                 & " WHERE (credit_for = 'POS CASH') " _
                 & " AND tblAccountTransactions.transaction_time <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" _
                 & " And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " _
                 & " AND tblAccountTransactions.Shop_ID = " & Me.UilstShop.SelectedIDs & "  "

        objDALReport = New DALReports
        dbrSubmitted = objDALReport.ReturnDataRow(strQuery, Nothing)

        If Not dbrSubmitted Is Nothing Then
            If Not IsDBNull(dbrSubmitted.Item(0)) Then
                dblSubmitted = CDbl(dbrSubmitted.Item(0))
            Else
                dblSubmitted = 0
            End If
        Else
            dblSubmitted = 0
        End If

        ' The negation turns the stored sign of submitted cash into a positive figure for the
        ' report.
        Return dblSubmitted * -1
    End Function

    ''' <summary>
    ''' Returns the cash supplier-invoice total, tax included, for the selected grid row's shop. It
    ''' covers invoices after that shop's previous closing and up to the row's SDR date.
    ''' </summary>
    Public Function funGetCashPurchse() As Double
        Dim objDALReport As New DALReports
        Dim dbrPurchase As DataRow
        Dim strQuery As String

        ' Each invoice counts as (amount + adjustment) plus that times sales_tax / 100. Example:
        ' 1000 + 50 with 10 percent gives 1050 + 105 = 1155. A NULL invoice_amount makes the whole
        ' invoice count as 0. Dates here use 24-hour HH formatting.
        strQuery = " SELECT SUM( isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0) + isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0)  * isnull(tblSupplierInvoice.sales_tax, 0) / 100) AS Amount " _
                 & " FROM tblSupplierInvoice " _
                 & " Where tblSupplierInvoice.payment_mode = 'Cash' And  invoice_date  <= '" & Format(CDate(grdAllRecords.GetRow().Cells(4).Value), "yyyy-MM-dd HH:mm:ss") & "'" _
                 & " And  invoice_date > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow().Cells(1).Text), CStr(grdAllRecords.GetRow().Cells(4).Value)), "yyyy-MM-dd HH:mm:ss") & "'" _
                 & " and (shop_id ='" & grdAllRecords.GetRow().Cells(1).Text & "') "

        dbrPurchase = objDALReport.ReturnDataRow(strQuery, Nothing)
        ' A NULL sum, meaning no invoices in the window, returns 0.
        If Not dbrPurchase Is Nothing Then
            If IsDBNull(dbrPurchase.Item(0)) Then
                Return 0
            End If
            Return CDbl(dbrPurchase.Item(0))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same calculation as funGetCashPurchse, but for invoices whose payment_mode is 'Credit'.
    ''' </summary>
    Public Function funGetCreditPurchse() As Double
        Dim objDALReport As New DALReports
        Dim dbrPurchase As DataRow
        Dim strQuery As String

        ' The window and shop come from the selected grid row, exactly as for cash purchases, so
        ' both totals cover the same period.
        strQuery = " SELECT SUM( isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0) + isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0)  * isnull(tblSupplierInvoice.sales_tax, 0) / 100) AS Amount  " _
                 & " FROM tblSupplierInvoice  " _
                 & " Where tblSupplierInvoice.payment_mode = 'Credit' And  invoice_date  <= '" & Format(CDate(grdAllRecords.GetRow().Cells(4).Value), "yyyy-MM-dd HH:mm:ss") & "'" _
                 & " And  invoice_date > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow().Cells(1).Text), CStr(grdAllRecords.GetRow().Cells(4).Value)), "yyyy-MM-dd HH:mm:ss") & "'" _
                 & " and (shop_id ='" & grdAllRecords.GetRow().Cells(1).Text & "')"

        dbrPurchase = objDALReport.ReturnDataRow(strQuery, Nothing)
        If Not dbrPurchase Is Nothing Then
            If IsDBNull(dbrPurchase.Item(0)) Then
                Return 0
            End If
            Return CDbl(dbrPurchase.Item(0))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Sums NT_amount of sales that have no credit card and a non-NULL isCreditSale, for the
    ''' selected row's shop between its previous closing and its SDR date.
    ''' </summary>
    Public Function funGetNetCreditSales() As Double
        Dim objDALReport As New DALReports
        Dim dbrSales As DataRow
        Dim strQuery As String

        ' NULL NT_amount values count as 0. Unlike the purchase queries, this one formats dates
        ' with a 12-hour clock and an AM/PM marker.
        strQuery = " SELECT SUM(ISNUll(tblSales. NT_amount,0)) AS CashSales " _
                 & " FROM tblSales " _
                 & " WHERE  (tblSales.credit_card_id IS NULL) And (isCreditSale  is Not NULL) " _
                 & " AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.GetRow().Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' " _
                 & " and tblSales.sale_date > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow().Cells(1).Text), CStr(grdAllRecords.GetRow().Cells(4).Value)), "yyyy-MM-dd hh:mm:ss tt") & "'" _
                 & " AND tblSales.Shop_ID = " & grdAllRecords.GetRow().Cells(1).Text

        dbrSales = objDALReport.ReturnDataRow(strQuery, Nothing)
        If Not dbrSales Is Nothing Then
            If IsDBNull(dbrSales.Item(0)) Then
                Return 0
            End If
            Return CDbl(dbrSales.Item(0))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Opens the report only when the grid has rows, because ReportCalling reads cells of the
    ''' selected row.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click

        ' An empty grid shows the no-data message and stops before any report parameters are
        ' built.
        If grdAllRecords.RowCount <= 0 Then
            ShowValidationMessage(GetMessageString("gMsgNoDataExists"))
            Exit Sub
        Else
            ReportCalling()
        End If

    End Sub


    Private Sub UilstShop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles UilstShop.Load

    End Sub

#End Region

End Class
