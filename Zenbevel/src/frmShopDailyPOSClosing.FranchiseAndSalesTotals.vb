' Computes a shop's POS-closing figures by running SQL aggregates over sales, account transactions
' and POS opening-balance rows that fall between the previous closing and the current one.
' gettingFranchiseInformation resets a set of form-level dblGlobal_ totals and finds the latest
' opening-balance row for each POS in the window. It adds per-POS helper results into those
' totals, then splits margin and discounts between the HO side and the franchise side using
' multipliers from funGetDiscount. The single-value functions either read the shop id from cell 1
' and the closing date from cell 4 of the grid's current row, or take them as arguments, and they
' map an empty result or a NULL sum to 0. Dates go into the SQL as text in the yyyy-MM-dd hh:mm:ss
' tt form, and window start points come from GetLastClosing.
Imports System.Windows.Forms
Imports System.Data
Imports DAL
Imports Utility.Utility

Imports Janus.Windows.GridEX

Partial Public Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface


    ''' <summary>
    ''' Its results are the dblGlobal_ fields it sets. The window runs from GetLastClosing(shopID,
    ''' dt) up to dt. Each POS contributes its own figures, which are summed, and the HO/franchise
    ''' split is applied once to the summed totals after the loop.
    ''' </summary>
    Public Function gettingFranchiseInformation(ByVal dt As Date, ByVal shopID As Integer) As Double
        ' Every accumulator is reset first because the loop below adds into them with +=. Without
        ' the reset, a second call for another shop or date would carry over the previous totals.
        dblGlobal_CashDiscountHO = 0
        dblGlobal_CashDiscountFranchise = 0
        dblGlobal_AmountReceivedFromHO = 0
        dblGlobal_FranchiseExpenseReceivableFromHO = 0
        dblGlobal_AmountPaidToHO = 0
        dblGlobal_CashSales = 0
        dblGlobal_CreditCardSales = 0
        dblGlobal_CreditSales = 0
        dblGlobal_CashSalesReturn = 0
        dblGlobal_CreditSalesReturn = 0
        dblGlobal_FranchiseGrossMargin_HO = 0
        dblGlobal_FranchiseGrossMargin_Franchise = 0
        dblGlobal_NetCashSales = 0
        dblGlobal_ProductDiscount_HO = 0
        dblGlobal_ProductDiscount_Franchise = 0
        dblGlobal_CashDiscountHO = 0
        dblGlobal_CashDiscountFranchise = 0
        dblGlobal_DisocuntFranchiseFinal = 0
        dblGlobal_DiscountHOFinal = 0
        dblGlobal_FranchiseNetMargin = 0
        dblGlobal_FranchiseNetMargin_HO = 0
        dblGlobal_CashMemberShipFee = 0
        dblGlobal_MemberShipFeeOnCreditCard = 0
        dblGlobal_CashProductDiscount = 0
        dblGlobal_CreditProductDiscount = 0
        dblGlobal_CashMembershipDiscount = 0
        dblGlobal_CreditMembershipDiscount = 0

        Dim LastClosingDate As Date = GetLastClosing(shopID, dt)
        Dim CurrentClosingDate As Date = dt
        ' The shop id is held as text because it is only concatenated into SQL and passed on to
        ' the helpers.
        Dim strShopCode As String = shopID
        Dim StrSQL As String = ""
        ' Picks one opening-balance row per POS: the grouped subquery takes the highest
        ' Pos_open_balance_id for each Pos_name whose Dated lies in the window, and BETWEEN
        ' includes both ends. BeginingDateTime is an empty placeholder column that the loop fills
        ' in. If no POS has a row in the window, the loop does nothing and every total stays 0.
        StrSQL = " Select '' As BeginingDateTime, Dated AS LastShopClosing, Pos_name POSName, PHYSICAL_CASH AS PhysicalCash " & _
         " From tblPosOpeningBalance Where Pos_open_balance_id In " & _
                 "(SELECT Max(Pos_open_balance_id) FROM tblPosOpeningBalance  WHERE (Dated BETWEEN '" + LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") + "' AND '" + CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") + "')  AND SHOP_Id = " & strShopCode & " GROUP BY Pos_name )"
        Dim rptDB As New DALReports
        Dim strPreDate As String
        strPreDate = ""
        Dim dtData As DataTable = rptDB.GetDataTable(StrSQL)
        Dim i As Integer = 0
        For i = 0 To dtData.Rows.Count - 1
            If strPreDate = "" Then
                strPreDate = LastClosingDate
            End If
            ' Every row gets the same start boundary, the previous shop closing, so each POS is
            ' measured from that point up to its own latest Dated.
            dtData.Rows(i)("BeginingDateTime") = LastClosingDate


            ' Each helper receives, in order, the POS name, the shop code, the row's Dated as the
            ' end and the previous closing as the start, and its result is added to the matching
            ' total. For two POS rows returning cash sales of 700 and 300, dblGlobal_CashSales
            ' ends at 1000.
            dblGlobal_CashProductDiscount += SetCashProductDisc(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_CreditProductDiscount += SetCreditProductDisc(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_CashMembershipDiscount += SetCashMemberDisc(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_CreditMembershipDiscount += SetCreditMemberDisc(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            ' No return value is summed from this call. The lines after the loop read
            ' dblGlobal_CashDiscountFranchise and dblGlobal_CashDiscountHO directly, and both were
            ' set to 0 at the start.
            setCashDiscountFranchise(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_AmountReceivedFromHO += setFindingCameAmtFromHO(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_FranchiseExpenseReceivableFromHO += setFindingExpenseSharedByHO(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_AmountPaidToHO += setFindingPaidToHO(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_CashSales += proSetCashSales(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_CreditCardSales += gettingCreditCardSales(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_CreditSales += gettingMemberCreditSale(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_CashSalesReturn += proSetCashSalesReturn(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_CreditSalesReturn += proSetCreditSalesReturn(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_CashMemberShipFee += getCashMemberFee(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
            dblGlobal_MemberShipFeeOnCreditCard += getMemberShipFeeOnCreditCard(dtData.Rows(i)("POSName"), strShopCode, dtData.Rows(i)("LastShopClosing"), dtData.Rows(i)("BeginingDateTime"))
        Next


        ' Net sales are the sum of the cash, member credit and credit card sales gathered in the
        ' loop.
        dblGlobal_NetCashSales = dblGlobal_CashSales + dblGlobal_CreditSales + dblGlobal_CreditCardSales
        ' The HO share is net sales times the value funGetDiscount returns for code 1, and the
        ' franchise keeps the rest. With sales of 1500 and a multiplier of 0.4, the HO share is
        ' 600 and the franchise share is 900.
        dblGlobal_FranchiseGrossMargin_HO = dblGlobal_NetCashSales * (funGetDiscount(1, strShopCode, CurrentClosingDate))
        dblGlobal_FranchiseGrossMargin_Franchise = dblGlobal_NetCashSales - dblGlobal_FranchiseGrossMargin_HO

        'Product Discount
        dblGlobal_ProductDiscount_HO = (dblGlobal_CashProductDiscount + dblGlobal_CreditProductDiscount) * funGetDiscount(3, strShopCode, CurrentClosingDate)
        ' Product discounts are split the same way with code 3, and membership discounts below
        ' with code 2. Product discounts of 50 + 30 at a multiplier of 0.25 give 20 to the HO side
        ' and 60 to the franchise side.
        dblGlobal_ProductDiscount_Franchise = dblGlobal_CashProductDiscount + dblGlobal_CreditProductDiscount - dblGlobal_ProductDiscount_HO

        'Membership Discount
        dblGlobal_MembershipDiscountHO = (dblGlobal_CashMembershipDiscount + dblGlobal_CreditMembershipDiscount) * funGetDiscount(2, strShopCode, CurrentClosingDate)
        dblGlobal_MembershipDiscountFranchise = dblGlobal_CashMembershipDiscount + dblGlobal_CreditMembershipDiscount - dblGlobal_MembershipDiscountHO

        ' Payable to the Franchisee
        dblGlobal_DisocuntFranchiseFinal = dblGlobal_ProductDiscount_Franchise + dblGlobal_MembershipDiscountFranchise + dblGlobal_CashDiscountFranchise

        'Receivable from the Franchisee
        dblGlobal_DiscountHOFinal += dblGlobal_ProductDiscount_HO + dblGlobal_MembershipDiscountHO + dblGlobal_CashDiscountHO

        'Net Margin on Sale Paybale to the Franchisee
        dblGlobal_FranchiseNetMargin = dblGlobal_FranchiseGrossMargin_Franchise - dblGlobal_DisocuntFranchiseFinal

        'Net Margin Receivable from the Franchisee
        dblGlobal_FranchiseNetMargin_HO = dblGlobal_FranchiseGrossMargin_HO - dblGlobal_DiscountHOFinal

    End Function

    ''' <summary>
    ''' Sums Cash_Difference over the shop's opening-balance rows after the previous closing and up
    ''' to SDRDate. The lower bound is exclusive and the upper bound inclusive, so a row dated
    ''' exactly at the previous closing counts in the earlier period. No matching rows gives a NULL
    ''' sum, which is returned as 0.
    ''' </summary>
    Private Function proSetNetCashDiff(ByVal ShopID As Integer, ByVal SDRDate As Date) As Double
        Dim ObjDB As New DALReports
        Dim objDataRow As DataRow
        Dim StrSQL As String = ""

        Try
            StrSQL = " SELECT Sum(Cash_Difference) as Cash_Difference " & _
                     " FROM tblPosOpeningBalance " & _
                     " WHERE (Shop_ID = " & ShopID & ") AND (Dated <= '" & Format(SDRDate, "yyyy-MM-dd hh:mm:ss tt") & _
                     "') AND (Dated > '" & Format(GetLastClosing(ShopID, SDRDate), "yyyy-MM-dd hh:mm:ss tt") & "') "
            objDataRow = ObjDB.ReturnDataRow(StrSQL)

            If Not objDataRow Is Nothing Then
                If IsDBNull(objDataRow(0)) Then
                    Return 0
                Else
                    Return CDbl(objDataRow(0))
                End If
            Else
                Return 0
            End If

        Catch exp As Exception

        Finally
            ObjDB = Nothing
            objDataRow = Nothing
            StrSQL = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up the SDR_ID of the daily report for the shop in cell 1 of the grid's current row
    ''' whose sdr_date equals SDRDate to the second. When no report matches, the numeric 0 is
    ''' returned and becomes the text 0, because the function returns String.
    ''' </summary>
    Public Function funGetPosRefNo(ByVal SDRDate As Date) As String
        Dim ObjDB As New DALReports
        Dim objDataRow As DataRow
        Dim StrSQL As String

        Try
            StrSQL = " SELECT SDR_ID FROM tblShopDailyReport " & _
                    " WHERE (Shop_id = '" & grdAllRecords.GetRow.Cells(1).Value & "') " & _
                    " AND sdr_date = '" & Format(SDRDate, "yyyy-MM-dd hh:mm:ss tt") & "'"
            objDataRow = ObjDB.ReturnDataRow(StrSQL)

            If Not objDataRow Is Nothing Then
                If IsDBNull(objDataRow(0)) Then
                    Return 0
                Else
                    Return CStr(objDataRow(0))
                End If
            Else
                Return 0
            End If

        Catch exp As Exception

        Finally
            ObjDB = Nothing
            objDataRow = Nothing
            StrSQL = Nothing
        End Try


    End Function

    ''' <summary>
    ''' Totals cash sales for the current grid row's shop from its previous closing up to the date
    ''' in cell 4. A sale counts as cash only when it has no credit card id and isCreditSale is
    ''' NULL, so card and credit sales are excluded.
    ''' </summary>
    Private Function proSetNetCashSales() As Double
        Dim ObjDB As New DALReports
        Dim objDataRow As DataRow
        Dim StrSQL As String
        Dim dblCashSales As Double
        Dim dblCashDiscount As Double
        ' Line discounts are per unit, so they are multiplied by qty. For example, qty 3 at 100
        ' with 5 membership and 10 product discount gives 300 - (15 + 30) = 255. If every row's
        ' discount column is NULL, that SUM counts as 0.
        StrSQL = " SELECT SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) - (IsNull(SUM(tblSalesLineItems.mem_discount_amount * tblSalesLineItems.qty),0) " & _
                 " + IsNull(SUM(tblSalesLineItems.product_discount_amount * tblSalesLineItems.qty),0)) AS CashSales " & _
                 " FROM tblSales INNER JOIN " & _
                 " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                 " WHERE  (tblSales.credit_card_id IS NULL) And (isCreditSale is NULL) " & _
                 " AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 " and tblSales.sale_date > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), _
                         CStr(grdAllRecords.GetRow.Cells(4).Value)), "yyyy-MM-dd hh:mm:ss tt") & "'" & _
                 " AND tblSales.Shop_ID = " & grdAllRecords.GetRow.Cells(1).Text
        objDataRow = ObjDB.ReturnDataRow(StrSQL)
        ' A SUM over no matching lines is NULL, and a missing row is handled the same way, so a
        ' shop with no cash sales in the window gets 0 here.
        If Not objDataRow Is Nothing Then
            If IsDBNull(objDataRow(0)) Then
                dblCashSales = 0
            Else
                dblCashSales = CDbl(objDataRow(0))
            End If
        Else
            dblCashSales = 0
        End If

        ' Header-level Mark_Discount and adjustment_amount are added to the line total. A NULL
        ' sum counts as 0, so Mark_Discount still counts when every adjustment_amount is NULL.
        StrSQL = " SELECT IsNull(SUM(tblSales.Mark_Discount),0) + IsNull(SUM(adjustment_amount),0) AS CashDisc" & _
                 " FROM tblSales" & _
                 " WHERE tblSales.credit_card_id IS NULL And (isCreditSale is NULL)" & _
                " AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "'" & _
                 " and tblSales.sale_date > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), CStr(grdAllRecords.GetRow.Cells(4).Value)), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 " AND tblSales.Shop_ID = " & grdAllRecords.GetRow.Cells(1).Text
        objDataRow = ObjDB.ReturnDataRow(StrSQL)

        If Not objDataRow Is Nothing Then
            If IsDBNull(objDataRow(0)) Then
                dblCashDiscount = 0
            Else
                dblCashDiscount = CDbl(objDataRow(0))
            End If
        Else
            dblCashDiscount = 0
        End If

        ' For example, line totals of 255 plus header amounts summing to 10 return 265.
        Return dblCashSales + dblCashDiscount

    End Function

    ''' <summary>
    ''' Sums transaction amounts posted to the account head whose field_name is Membership Cash, for
    ''' the current row's shop, after its previous closing and up to the cell 4 date. If there are
    ''' no such transactions, it returns 0.
    ''' </summary>
    Private Function proSetCashMemFee() As Double
        Dim ObjDB As New DALReports
        Dim objDataRow As DataRow
        Dim StrSQL As String

        StrSQL = "SELECT SUM(tblAccountTransactions.amount) AS CashMemFee " & _
                 " FROM tblAccountTransactions INNER JOIN" & _
                 " tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
                 " WHERE tblDefAccountHeads.field_name = 'Membership Cash' " & _
                 " AND tblAccountTransactions.transaction_time <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 "And transaction_time > '" + Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), _
                         CStr(grdAllRecords.GetRow.Cells(4).Value)), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 " AND tblAccountTransactions.Shop_ID = " & grdAllRecords.GetRow.Cells(1).Text
        objDataRow = ObjDB.ReturnDataRow(StrSQL)
        If Not objDataRow Is Nothing Then
            If IsDBNull(objDataRow(0)) Then
                Return 0
            Else
                Return CDbl(objDataRow(0))
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Sums NT_amount for sales that carry a credit card id and counts a NULL NT_amount as 0.
    ''' isCreditSale is not checked, so any sale with a card id counts. The shop and window match
    ''' the cash sales query.
    ''' </summary>
    Private Function proSetNetCreditSales() As Double
        Dim ObjDB As New DALReports
        Dim objDataRow As DataRow
        Dim StrSQL As String
        StrSQL = " SELECT SUM(IsNuLL(tblSales. NT_amount,0)) AS CreditSales " & _
                " FROM tblSales " & _
                " WHERE tblSales.credit_card_id IS NOT NULL " & _
                " AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "'" & _
                " and tblSales.sale_date > '" & Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), _
                             CStr(grdAllRecords.GetRow.Cells(4).Value)), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                " AND tblSales.Shop_ID = " & grdAllRecords.GetRow.Cells(1).Text


        objDataRow = ObjDB.ReturnDataRow(StrSQL)

        If Not objDataRow Is Nothing Then
            If IsDBNull(objDataRow(0)) Then
                Return 0
            Else
                Return CDbl(objDataRow(0))
            End If
        Else
            Return 0
        End If


    End Function
    Private Function proSetCustomerSales() As Double
        Dim ObjDB As New DALReports
        Dim objDataRow As DataRow
        Dim StrSQL As String

        StrSQL = "SELECT SUM(CASE WHEN Sale_ID IS NULL THEN amount END) AS  CustomerSales " & _
                 "FROM  tblAccountTransactions " & _
                 "WHERE credit_for = 'Customer Sales' " & _
                 "and transaction_time  <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 " And transaction_time > '" + Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), _
                         CStr(grdAllRecords.GetRow.Cells(4).Value)), "yyyy-MM-dd hh:mm:ss tt") & "' and account_id  Not in (select account_id from tblDefAccountHeads where field_name in('Credit Card','Bank Cheque') ) " & _
                 " AND Shop_ID = " & grdAllRecords.GetRow.Cells(1).Text


        ' Counts only positive Customer Sales transactions that have no Sale_ID, within the
        ' current row's shop and closing window. Negative amounts and transactions linked to a
        ' sale are left out.
        StrSQL = " SELECT  Sum(amount)" & _
                 " FROM tblAccountTransactions" & _
                 " WHERE (credit_for = 'Customer Sales')" & _
                 " AND  (transaction_time <= '" + Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "')" & _
                 " AND (transaction_time > '" + Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), _
                                                       CStr(grdAllRecords.GetRow.Cells(4).Value)), "yyyy-MM-dd hh:mm:ss tt") & "')" & _
                 " AND  (shop_id = " & grdAllRecords.GetRow.Cells(1).Text & ") AND (amount > 0) AND (Sale_ID IS NULL) "


        objDataRow = ObjDB.ReturnDataRow(StrSQL)
        If Not objDataRow Is Nothing Then
            If IsDBNull(objDataRow(0)) Then
                Return 0
            Else
                Return CDbl(objDataRow(0))
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Sums amount for transactions with account_id 8 in the current row's shop and closing window.
    ''' The NOT IN clause also removes any row whose account is a Bank Cheque head.
    ''' </summary>
    Private Function proSetVendor() As Double
        Dim ObjDB As New DALReports
        Dim objDataRow As DataRow
        Dim StrSQL As String

        StrSQL = "SELECT SUM(amount) AS  Vendor " & _
                 "FROM  tblAccountTransactions " & _
                 "WHERE account_id = 8 " & _
                 " and transaction_time  <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 "And transaction_time > '" + Format(GetLastClosing(CInt(grdAllRecords.GetRow.Cells(1).Text), _
                                                       CStr(grdAllRecords.GetRow.Cells(4).Value)), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                  " and account_id  Not in(select account_id from tblDefAccountHeads where field_name in('Bank Cheque') ) " & _
                  " AND (Shop_ID = " & grdAllRecords.GetRow.Cells(1).Text & "  )"


        objDataRow = ObjDB.ReturnDataRow(StrSQL)
        If Not objDataRow Is Nothing Then
            If IsDBNull(objDataRow(0)) Then
                Return 0
            Else
                Return CDbl(objDataRow(0))
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Getting Credit card commission
    ''' </summary>
    ''' <param name="POSCode"></param>
    ''' <param name="ShopID"></param>
    ''' <param name="CurrentClosingDate"></param>
    ''' <param name="LastClosingDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function gettingCreditCardCommission(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim ObjDB As New DALReports
        Dim objDataRow As DataRow
        Dim StrSQL As String

        ' Sums cc_commission on transactions booked to Credit Card account heads for one POS code,
        ' after LastClosingDate and up to CurrentClosingDate. Single quotes in the POS code are
        ' doubled so the code stays one SQL string literal; a code such as A'1 is matched as
        ' written.
        StrSQL = " SELECT SUM(cc_commission) AS Cc_Commission " & _
                 " FROM tblAccountTransactions " & _
                 " WHERE shop_id = " & ShopID & " AND account_id IN ( SELECT Account_ID FROM tblDefAccountHeads WHERE Field_Name = 'Credit Card' ) AND transaction_time <= '" + Format(CurrentClosingDate, "yyyy-MM-dd hh:mm:ss tt") & "' and transaction_time > '" + Format(LastClosingDate, "yyyy-MM-dd hh:mm:ss tt") & "' AND tblAccountTransactions.pos_code = '" & Replace(POSCode, "'", "''") & "'"


        objDataRow = ObjDB.ReturnDataRow(StrSQL)

        If Not objDataRow Is Nothing Then
            If IsDBNull(objDataRow(0)) Then
                Return 0
            Else
                Return CDbl(objDataRow(0))
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Get instrument that are left on the register
    ''' </summary>
    ''' <param name="ShopID"></param>
    ''' <remarks></remarks>
    Private Sub gettingOpeningBalanceForCreditCard(ByVal ShopID As Integer, ByVal ShopClosingDate As Date)
        Dim ObjDB As DALReports
        Dim objDataRow As DataRow
        Dim StrSQL As String
        Dim PastClosingbalance As Double
        Dim AccountsClosingDate As Date
        Dim LastPosClosingDate As Date
        Dim dt As DataTable
        Dim i As Integer

        ' Groups every opening-balance row by Pos_name, from the BUSINESS_START_DATE setting at
        ' 11:59 PM up to the current row's closing date. Each POS then yields its latest Dated
        ' along with its summed physical cash and cash differences.
        StrSQL = " SELECT MAX(Dated) AS LastClosing, Pos_name POSName, SUM(PHYSICAL_CASH) AS PhysicalCash, SUM(Cash_Difference) AS CashDifference" & _
                 " FROM tblPosOpeningBalance " & _
                 " WHERE (Dated BETWEEN '" & GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM '" & _
                 " AND '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "') " & _
                 " AND SHOP_Id = " & ShopID & " GROUP BY Pos_name "

        ObjDB = New DALReports
        dt = ObjDB.GetDataTable(StrSQL)

        ' The start boundary is built by appending 11:59 PM to the configured start date text and
        ' converting the result to a Date, so the setting must parse as a date.
        LastPosClosingDate = GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM "
        PastClosingbalance = 0
        ' LastPosClosingDate is set once before the loop, so every POS's commission window starts
        ' at the business start and ends at that POS's latest Dated. The commissions for all POS
        ' rows are added into PastClosingbalance.
        For i = 0 To dt.Rows.Count - 1

            AccountsClosingDate = dt.Rows(i)("LastClosing")

            ' These dates are written as yyyy-MM-dd text, as used elsewhere.
            StrSQL = " SELECT SUM(cc_commission) AS CreditCardCommission " & _
                     " FROM tblAccountTransactions " & _
                     " WHERE shop_id = " & ShopID & " AND account_id IN ( SELECT Account_ID FROM tblDefAccountHeads WHERE Field_Name = 'Credit Card' ) AND tblAccountTransactions.transaction_time <= '" & Format(AccountsClosingDate, "yyyy-MM-dd hh:mm:ss tt") & "' And transaction_time > '" & Format(LastPosClosingDate, "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                     " AND shop_id = " & ShopID & _
                     " AND (tblAccountTransactions.pos_code = '" & Replace(dt.Rows(i)("POSName").ToString, "'", "''") & "')"

            objDataRow = ObjDB.ReturnDataRow(StrSQL)
            If Not objDataRow Is Nothing Then
                ' A NULL sum, meaning that POS had no card commission in its window, adds nothing.
                If Not IsDBNull(objDataRow(0)) Then
                    PastClosingbalance += CDbl(objDataRow(0))
                End If
            End If
        Next
    End Sub


End Class
