' Computes a shop's sales-side closing figures for the period between the previous POS closing and
' the closing date in the selected grid row, and derives a franchise closing balance from them.
' gettingPOS zeroes many form-level dblGlobal_ totals and loads the latest opening-balance row of
' each POS in that window. For each POS it adds the results of per-category helpers into those
' totals. After the loop it splits sales and discounts between head office and franchise using
' rates from funGetDiscount. GetFranchiseClosing makes two setup calls and then sums several of
' these shared totals, so its result depends on what they hold at that moment.
Option Explicit On
Imports System.Data

Partial Public Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

    'Franchise Variables


#Region "Sales Side Calculation"


    ''' <summary>
    ''' Fills the shared totals in place and returns nothing, so callers read the dblGlobal_ fields
    ''' afterwards. The closing date comes from column 4 of the current grid row.
    ''' UilstShop.SelectedIDs is converted with CInt and also pasted into SQL as a bare number, so
    ''' it must hold exactly one numeric shop ID.
    ''' </summary>
    Public Sub gettingPOS()
        ' Runs first, with the same date and shop that the rest of the method uses.
        Call CalculateOpeningHOPayable(CDate(grdAllRecords.GetRow.Cells(4).Value), CInt(UilstShop.SelectedIDs))

        ' Every total below is accumulated with "+" inside the loop, so it must start at zero.
        ' Otherwise a second call would add onto the figures from the first.
        dblGlobal_CashSalesReturn = 0
        dblGlobal_CreditSalesReturn = 0
        dblGlobal_CashSales = 0
        dblGlobal_CashDifference = 0
        dblGlobal_PhysicalCash = 0
        dblGlobal_Expense = 0
        dblGlobal_CashMemberShipFee = 0
        dblGlobal_CreditCardSales = 0
        dblGlobal_CreditSales = 0
        dblGlobal_MemberShipFeeOnCreditCard = 0
        dblGlobal_CreditCardCommission = 0
        dblGlobal_VendorPayments = 0
        dblGlobal_VendorBankPayments = 0
        dblGlobal_FromHOAccount = 0
        dblGlobal_FromBankAccount = 0
        dblGlobal_FromOtherAccount = 0
        dblGlobal_ToHOAccount = 0
        dblGlobal_ToBankAccount = 0
        dblGlobal_ToOtherAccount = 0
        strGlobal_ExpenseQuery = ""
        dblGlobal_CreditCardCommission = 0
        dblGlobal_CreditCardOpeningBalance = 0
        dblGlobal_CurrentCreditCardBalance = 0
        dblGlobal_ChequeRecivedDeposited = 0
        dblGlobal_CreditCardClosingBalance = 0
        dblGlobal_CustomerSales = 0

        dblGlobal_ProductDiscount_HO = 0
        dblGlobal_CreditProductDiscount = 0
        dblGlobal_CashMembershipDiscount = 0
        dblGlobal_CreditMembershipDiscount = 0
        dblGlobal_CashDiscountHO = 0
        dblGlobal_CashDiscountFranchise = 0
        dblGlobal_DisocuntFranchiseFinal = 0
        dblGlobal_DiscountHOFinal = 0
        dblGlobal_FranchiseExpenseReceivableFromHO = 0
        dblGlobal_AmountReceivedFromHO = 0
        dblGlobal_AmountPaidToHO = 0

        dblGlobal_CashProductDiscount = 0
        dblGlobal_CreditProductDiscount = 0
        dblGlobal_Income = 0
        dblGlobal_POSSubmittedCash = 0


        ' The window for every query runs from datPOSClosing, the last closing that GetLastClosing
        ' finds for this shop, up to datShopClosing, the date in the grid row.
        Dim strFirstOccurenceOfShopClosing As String = ""
        Dim datShopClosing As Date
        Dim datPOSClosing As Date
        Dim strShopId As String
        datPOSClosing = GetLastClosing(CInt(UilstShop.SelectedIDs), CStr(grdAllRecords.GetRow.Cells(4).Value))

        Dim strSQL As String = ""
        datShopClosing = CDate(grdAllRecords.GetRow.Cells(4).Value)
        strShopId = UilstShop.SelectedIDs
        ' Returns one row per POS name: the opening-balance record with the highest ID dated
        ' within the window. BETWEEN includes both ends. BeginingDateTime is selected as an empty
        ' placeholder and is overwritten inside the loop.
        strSQL = " Select '' As BeginingDateTime, Dated AS LastShopClosing, Pos_name POSName, PHYSICAL_CASH AS PhysicalCash  " & _
                 "From tblPosOpeningBalance Where Pos_open_balance_id In (SELECT Max(Pos_open_balance_id) FROM tblPosOpeningBalance  WHERE " & _
                 "(Dated BETWEEN '" & datPOSClosing.ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND '" & datShopClosing.ToString("yyyy-MM-dd hh:mm:ss tt") & "') " & _
                 " AND SHOP_Id = " & strShopId & " GROUP BY Pos_name )"

        ' The dates are formatted and parsed back with CDate, which drops any fraction of a
        ' second. The shop closing is passed before the POS closing.
        dblGlobal_POSSubmittedCash = funGETPOSSubmitted(strShopId, CDate(datShopClosing.ToString("yyyy-MM-dd hh:mm:ss tt")), CDate(datPOSClosing.ToString("yyyy-MM-dd hh:mm:ss tt")))

        Dim drDifference As DataTable
        Dim objCmd As Object
        ' Sums the cash differences for the whole shop over the window, excluding the start and
        ' including the end. SUM over no rows gives one row holding NULL, which is why the value
        ' is checked with IsDBNull at 131.
        objCmd = " SELECT Sum(Cash_Difference) CashDifference FROM tblPosOpeningBalance  WHERE " & _
        "(Dated > '" & datPOSClosing.ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND  Dated <= '" & datShopClosing.ToString("yyyy-MM-dd hh:mm:ss tt") & "') " & _
           " AND SHOP_Id = " & strShopId & "  "
        Dim objDALDifference As New DALReports

        drDifference = objDALDifference.GetDataTable(objCmd)

        Dim objDal As New DALReports
        Dim dTSet As DataTable
        strFirstOccurenceOfShopClosing = ""
        dTSet = objDal.GetDataTable(strSQL)

        ' These totals are also zeroed here, after the queries have run and before the loop, so
        ' the loop always starts from zero.
        dblGlobal_NetCashSales = 0

        dblGlobal_FranchiseGrossMargin_HO = 0
        dblGlobal_FranchiseGrossMargin_Franchise = 0
        dblGlobal_GrossSalesShare_HO = 0
        dblGlobal_FranchiseExpenseReceivableFromHO = 0
        dblGlobal_AmountReceivedFromHO = 0
        dblGlobal_AmountPaidToHO = 0
        Dim objPOSCashFlow As New DAL.POSCashFlowManagementDAL
        Dim count As Integer = 0
        ' With no POS rows the loop is skipped: every total stays zero and strGlobal_ExpenseQuery
        ' stays empty.
        For count = 0 To dTSet.Rows.Count - 1
            If strFirstOccurenceOfShopClosing = "" Then
                strFirstOccurenceOfShopClosing = CStr(datPOSClosing)
            End If

            ' Every POS row gets the same start time, the previous closing. Each row keeps its own
            ' end time, its latest opening-balance date.
            dTSet.Rows(count)("BeginingDateTime") = datPOSClosing

            ' Each helper takes the POS name, the shop, the end of the window and the start of the
            ' window, and returns that POS's amount. The amounts are summed across POS rows into
            ' the shop total.
            dblGlobal_CashSales = dblGlobal_CashSales + proSetCashSales(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_CreditCardSales = dblGlobal_CreditCardSales + gettingCreditCardSales(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_CreditSales = dblGlobal_CreditSales + gettingMemberCreditSale(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_CashSalesReturn = dblGlobal_CashSalesReturn + proSetCashSalesReturn(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_CreditSalesReturn = dblGlobal_CreditSalesReturn + proSetCreditSalesReturn(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))

            'franchise discount gl

            dblGlobal_CashProductDiscount = dblGlobal_CashProductDiscount + _
                    SetCashProductDisc(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_CreditProductDiscount = dblGlobal_CreditProductDiscount + _
                   SetCreditProductDisc(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_CashMembershipDiscount = dblGlobal_CashMembershipDiscount + _
                SetCashMemberDisc(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_CreditMembershipDiscount = dblGlobal_CreditMembershipDiscount + _
                SetCreditMemberDisc(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            ' Called only for its side effects. Its return value, if it has one, is not used here.
            Call setCashDiscountFranchise(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_AmountReceivedFromHO = dblGlobal_AmountReceivedFromHO + setFindingCameAmtFromHO(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_FranchiseExpenseReceivableFromHO = dblGlobal_FranchiseExpenseReceivableFromHO + setFindingExpenseSharedByHO(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_AmountPaidToHO = dblGlobal_AmountPaidToHO + setFindingPaidToHO(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))

            ' The cash difference is a single shop-wide sum, so the same value is assigned on
            ' every pass instead of being added up.
            If IsDBNull(drDifference.Rows(0)("CashDifference")) Then
                dblGlobal_CashDifference = 0
            Else
                dblGlobal_CashDifference = CDbl(drDifference.Rows(0)("CashDifference"))
            End If
            ' Physical cash is read straight from the opening-balance row, not from a helper
            ' query.
            dblGlobal_PhysicalCash = dblGlobal_PhysicalCash + dTSet.Rows(count)("PhysicalCash")
            dblGlobal_Expense = dblGlobal_Expense + getExpenses(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_CashMemberShipFee = dblGlobal_CashMemberShipFee + getCashMemberFee(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_MemberShipFeeOnCreditCard = dblGlobal_MemberShipFeeOnCreditCard + getMemberShipFeeOnCreditCard(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_VendorPayments = dblGlobal_VendorPayments + getVendorPayments(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_VendorBankPayments = dblGlobal_VendorBankPayments + getVendorBankPayments(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_CustomerSales = dblGlobal_CustomerSales + getCustomerSales(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            dblGlobal_Income = dblGlobal_Income + funGetMiscIncome(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            ' Called for its side effects only. Nothing it returns is added to a total here.
            Call gettingOtherCashFlows(CStr(dTSet.Rows(count)("POSName")), strShopId, CDate(dTSet.Rows(count)("LastShopClosing")), CDate(dTSet.Rows(count)("BeginingDateTime")))
            ' Each POS appends one SELECT followed by " UNION ALL ", so two tills with the same
            ' head and amount both stay. After the loop the string ends in " UNION ALL ", or is
            ' empty when there are no POS rows. Quotes in the POS name are doubled. The closing
            ' time itself is included. The DataRow dates are turned into text with the same
            ' explicit format used above.
            strGlobal_ExpenseQuery = strGlobal_ExpenseQuery & " " & _
                " SELECT tblDefAccountHeads.field_name, Abs(SUM(tblAccountTransactions.amount)) AS TotAmount " & _
                " FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
                " WHERE tblAccountTransactions.transaction_time <= '" & CDate(dTSet.Rows(count)("LastShopClosing")).ToString("yyyy-MM-dd hh:mm:ss tt") & "' And transaction_time > '" & CDate(dTSet.Rows(count)("BeginingDateTime")).ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                " AND tblAccountTransactions.shop_id = " & strShopId & " AND (tblDefAccountHeads.account_type = 'Expense') AND  tblDefAccountHeads.field_name <> 'Customer Claims' " & _
                " And (tblAccountTransactions.pos_code = '" & Replace(CStr(dTSet.Rows(count)("POSName")), "'", "''") & "')" & _
                " GROUP BY tblDefAccountHeads.field_name " & _
                " UNION ALL "

            ' The four per-POS credit-card fields are zeroed before each call. That way the three
            ' additions below take only this POS's share. This call passes datShopClosing, not the
            ' row's LastShopClosing, as the end date.
            dblGlobal_POSCreditCardCommission = 0
            dblGlobal_POSCreditCardOpeningBalance = 0
            dblGlobal_POSCurrentCreditCardBalance = 0
            dblGlobal_POSChequeRecivedDeposited = 0
            gettingOpeningCreditCardBalances(CStr(dTSet.Rows(count)("POSName")), strShopId, datShopClosing, CDate(dTSet.Rows(count)("BeginingDateTime")))

            dblGlobal_CreditCardCommission = dblGlobal_CreditCardCommission + dblGlobal_POSCreditCardCommission
            dblGlobal_CurrentCreditCardBalance = dblGlobal_CurrentCreditCardBalance + dblGlobal_POSCurrentCreditCardBalance
            dblGlobal_ChequeRecivedDeposited = dblGlobal_ChequeRecivedDeposited + dblGlobal_POSChequeRecivedDeposited

            strFirstOccurenceOfShopClosing = CStr(dTSet.Rows(count)("LastShopClosing"))
        Next

        ' Submitted cash is queried once for the whole shop, after the loop.
        dblGlobal_CashSubmitted = getSubmittedCash(CInt(strShopId), datShopClosing, datPOSClosing)
        ' The gross base is cash plus credit plus credit-card sales. Returns are not subtracted
        ' here.
        dblGlobal_NetCashSales = dblGlobal_CashSales + dblGlobal_CreditSales + dblGlobal_CreditCardSales
        dblGlobal_GrossSalesShare_HO = funGetDiscount(1, strShopId, datShopClosing)
        ' Rate type 1 gives head office its share of the base. For example, a base of 10000 with a
        ' rate of 0.3 gives 3000 to head office and leaves 7000 as the franchise margin.
        dblGlobal_FranchiseGrossMargin_HO = dblGlobal_NetCashSales * funGetDiscount(1, strShopId, datShopClosing)
        dblGlobal_FranchiseGrossMargin_Franchise = dblGlobal_NetCashSales - dblGlobal_FranchiseGrossMargin_HO

        'franchise discount
        dblGlobal_ProductDiscount_HO = (dblGlobal_CashProductDiscount + dblGlobal_CreditProductDiscount) * funGetDiscount(3, strShopId, datShopClosing)
        ' Product discounts use rate type 3 and membership discounts use rate type 2. Each is
        ' split the same way: the head-office part is total × rate and the franchise part is the
        ' remainder. For example, discounts of 500 at a rate of 0.4 split into 200 for head office
        ' and 300 for the franchise.
        dblGlobal_ProductDiscount_Franchise = (dblGlobal_CashProductDiscount + dblGlobal_CreditProductDiscount) - dblGlobal_ProductDiscount_HO
        dblGlobal_MembershipDiscountHO = (dblGlobal_CashMembershipDiscount + dblGlobal_CreditMembershipDiscount) * funGetDiscount(2, strShopId, datShopClosing)
        dblGlobal_MembershipDiscountFranchise = (dblGlobal_CashMembershipDiscount + dblGlobal_CreditMembershipDiscount) - dblGlobal_MembershipDiscountHO


        dblGlobal_DisocuntFranchiseFinal = dblGlobal_ProductDiscount_Franchise + dblGlobal_MembershipDiscountFranchise + dblGlobal_CashDiscountFranchise
        ' dblGlobal_DiscountHOFinal was zeroed at the top of the method, so within one call this
        ' equals just the sum of the three head-office parts.
        dblGlobal_DiscountHOFinal = dblGlobal_DiscountHOFinal + (dblGlobal_ProductDiscount_HO + dblGlobal_MembershipDiscountHO + dblGlobal_CashDiscountHO)
        ' Net margin for each side is its gross share minus its own discount total.
        dblGlobal_FranchiseNetMargin = dblGlobal_FranchiseGrossMargin_Franchise - dblGlobal_DisocuntFranchiseFinal
        dblGlobal_FranchiseNetMargin_HO = dblGlobal_FranchiseGrossMargin_HO - dblGlobal_DiscountHOFinal

    End Sub
#End Region

#Region "Opening Payable To HO"
    ''' <summary>
    ''' Returns the closing balance owed to head office for a date and shop. It runs the
    ''' opening-payable calculation and gettingFranchiseInformation, then combines the form-level
    ''' totals that exist afterwards.
    ''' </summary>
    Public Function GetFranchiseClosing(ByVal dt As Date, ByVal shopID As Integer) As Double
        Call CalculateOpeningHOPayable(dt, shopID)
        Call gettingFranchiseInformation(dt, shopID)
        ' Subtracting AmountPaidToHO × (−1) adds it. For example, with opening 1000, HO net margin
        ' 200, cash fee 50, card fee 30, received 100 and paid 40, the result is
        ' 1000+200+50+30+100+40 = 1420.
        GetFranchiseClosing = dblGlobal_OpeningPayableTOHO + dblGlobal_FranchiseNetMargin_HO + dblGlobal_CashMemberShipFee + dblGlobal_MemberShipFeeOnCreditCard + dblGlobal_AmountReceivedFromHO - (dblGlobal_AmountPaidToHO * (-1))
    End Function
#End Region

End Class
