' Computes the cash, card, credit, discount, return, expense and vendor totals behind a daily POS
' closing for one shop, mostly for one POS code as well. The window runs from the last closing to
' the current closing. Each function builds a SQL string with the dates, shop and POS code written
' into it, runs it through DALReports.ReturnDataRow, and reads column 0 of the returned row. A
' missing row or a DBNull value becomes 0, so an empty window never raises an error. Most windows
' leave out the start and include the end, while the three discount functions include both ends.
' The event handlers re-run the system calculation when the closing date changes, and check the
' from/to range before refreshing the record list.
Imports Janus.Windows.GridEX
Imports DAL
Imports System.Data.SqlClient

Partial Public Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region "Enums"
    ''' <summary>
    ''' Members take implicit values in declared order, from colSDRID = 0 to colCashDifference = 12,
    ''' so inserting or reordering a member renumbers every member after it.
    ''' </summary>
    Private Enum GridCol
        colSDRID
        colShopID
        colShiftName
        colShop
        colSDRDate
        colComments
        colDate
        colOpeningBalance
        colPhysicalCash
        colSubmittedCash
        colClosingBalance
        colSystemCash
        colCashDifference
    End Enum

#End Region

#Region "Function"

    ''' <summary>
    ''' Totals member discounts on cash sales, meaning sales with no credit_card_id, for one shop
    ''' and POS. Each line adds mem_discount_amount times qty, e.g. a 2.50 discount on qty 4 adds
    ''' 10. Both window ends are inclusive (&gt;= LastClosingDate), unlike the sales totals further
    ''' down, which leave out a sale stamped exactly at the last closing.
    ''' </summary>
    Private Function SetCashMemberDisc(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double

        Dim strSql As String = ""
        ' In the date format, hh is the 12-hour hour and tt the AM/PM designator, so the database
        ' must read the designator to tell morning from afternoon. Val(ShopID) turns a non-numeric
        ' shop ID into 0, and Replace doubles single quotes so POSCode stays inside its string
        ' literal.
        strSql = " SELECT sum(tblSalesLineItems.mem_discount_amount * tblSalesLineItems.qty) " & _
               " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
               " WHERE (tblSales.credit_card_id IS NULL) AND ( tblSales.sale_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
               " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "') " & _
               " AND (tblSales.shop_id = " & Val(ShopID) & ") AND tblSales.Pos_Code = '" & Replace(POSCode, "'", "''") & "'"

        Dim objDALDisc As New DALReports
        Dim DtRowDisc As DataRow = objDALDisc.ReturnDataRow(strSql, Nothing)
        If Not DtRowDisc Is Nothing Then
            If Not IsDBNull(DtRowDisc.Item(0)) Then
                ' Item(0) is an Object and is converted to Double implicitly on return. An empty
                ' window makes SUM yield DBNull, which falls through to 0.
                Return DtRowDisc.Item(0)
            Else : Return 0
            End If
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Product discounts on card sales (credit_card_id set) for one shop and POS, with both window
    ''' ends inclusive. The adjustment subquery reads tblSales alone, so each sale's
    ''' adjustment_amount is counted once rather than once per joined line item.
    ''' </summary>
    Private Function SetCreditProductDisc(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double

        Dim strSql As String = ""
        ' This is the line discount times qty, minus the adjustment_amount total of card sales in
        ' the same window, e.g. 30 - 5 = 25. If no sale in the window has an adjustment, the
        ' subquery counts as 0.
        strSql = " SELECT ( SUM(tblSalesLineItems.product_discount_amount * tblSalesLineItems.qty) - " & _
                " ISNULL(( SELECT sum(tblSales.adjustment_amount) AS adjust " & _
                " From tblSales WHERE tblSales.credit_card_id IS NOT NULL AND tblSales.sale_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                    " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                " And tblSales.shop_id = " & Val(ShopID) & " AND tblSales.Pos_Code = '" & Replace(POSCode, "'", "''") & "'), 0)) AS CashProductDisc " & _
                "FROM tblSales INNER JOIN " & _
                " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                " WHERE(tblSales.credit_card_id IS NOT NULL) AND tblSales.sale_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                " AND (tblSales.shop_id = " & Val(ShopID) & ") AND tblSales.Pos_Code = '" & Replace(POSCode, "'", "''") & "' "

        Dim objDALDisc As New DALReports

        Dim DtRowDisc As DataRow = objDALDisc.ReturnDataRow(strSql, Nothing)
        ' If the window holds no card line items, the outer SUM is NULL, and NULL minus the
        ' adjustment total stays NULL. The function then returns 0 even when adjustments exist.
        If Not DtRowDisc Is Nothing Then
            If Not IsDBNull(DtRowDisc.Item(0)) Then
                Return DtRowDisc.Item(0)
            Else : Return 0
            End If
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Cash-sale counterpart of SetCreditProductDisc, with the same inclusive window and the same
    ''' once-per-sale adjustment subquery.
    ''' </summary>
    Private Function SetCashProductDisc(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double

        Dim strSql As String = ""
        ' Same formula as the card version, restricted to sales with no credit_card_id, e.g. 40 -
        ' 10 = 30. A NULL adjustment total likewise counts as 0.
        strSql = " SELECT ( SUM(tblSalesLineItems.product_discount_amount * tblSalesLineItems.qty) - " & _
                " ISNULL(( SELECT sum(tblSales.adjustment_amount) AS adjust " & _
                " From tblSales WHERE tblSales.credit_card_id IS NULL AND tblSales.sale_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                    " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                " And tblSales.shop_id = " & Val(ShopID) & " AND tblSales.Pos_Code = '" & Replace(POSCode, "'", "''") & "'), 0)) AS CashProductDisc " & _
                "FROM tblSales INNER JOIN " & _
                " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                " WHERE(tblSales.credit_card_id Is NULL) AND tblSales.sale_date >= '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                " AND (tblSales.shop_id = " & Val(ShopID) & ") AND tblSales.Pos_Code = '" & Replace(POSCode, "'", "''") & "' "

        Dim objDALDisc As New DALReports

        Dim DtRowDisc As DataRow = objDALDisc.ReturnDataRow(strSql, Nothing)
        ' As with the card version, no cash line items in the window gives NULL for the whole
        ' expression and a result of 0, whatever the adjustments.
        If Not DtRowDisc Is Nothing Then
            If Not IsDBNull(DtRowDisc.Item(0)) Then
                Return DtRowDisc.Item(0)
            Else : Return 0
            End If
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Cash takings from sales, the sum of two separate queries run against the same DALReports
    ''' instance. The result is plain cash sales plus the cash part of mixed-payment sales.
    ''' </summary>
    Private Function proSetCashSales(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim CashSalesAmt As Double = 0
        Dim MixCashSales As Double = 0
        ' Counts sales that have neither a credit_card_id nor an isCreditSale value, using their
        ' NT_amount. A sale stamped exactly at LastClosingDate is left out, and one stamped at
        ' CurrentClosingDate is included.
        strSql = " SELECT  SUM(NT_amount) AS CashSales " & _
                 " FROM tblSales " & _
                  " WHERE  tblSales.credit_card_id IS NULL And isCreditSale is NULL " & _
                 " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' and tblSales.sale_date > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND tblSales.Shop_ID = " & Val(ShopID) & " AND tblSales.pos_code = '" & Replace(POSCode, "'", "''") & "' "
        Dim objDALCashSale As New DALReports
        Dim DtRowCashSales As DataRow = objDALCashSale.ReturnDataRow(strSql, Nothing)
        If Not DtRowCashSales Is Nothing Then
            If Not IsDBNull(DtRowCashSales.Item(0)) Then
                CashSalesAmt = CDbl(DtRowCashSales.Item(0))
            Else : CashSalesAmt = 0
            End If
        Else
            CashSalesAmt = 0
        End If

        ' Adds Cash_amt of every sale flagged isMixSale = 1, with no filter on credit_card_id or
        ' isCreditSale. A mixed sale that has neither column set is therefore matched here and
        ' also by the first query, through NT_amount.
        strSql = " SELECT SUM(Cash_amt) AS Amount " & _
                   " FROM tblSales " & _
                   " WHERE  (isMixSale = 1) " & _
                   " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & _
                   "' AND tblSales.sale_date > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND tblSales.Shop_ID = " & Val(ShopID) & " AND tblSales.pos_code = '" & Replace(POSCode, "'", "''") & "'"

        ' Reuses the DALReports object from the first query. The earlier row is replaced and not
        ' read again.
        DtRowCashSales = objDALCashSale.ReturnDataRow(strSql, Nothing)
        If Not DtRowCashSales Is Nothing Then
            If Not IsDBNull(DtRowCashSales.Item(0)) Then
                MixCashSales = CDbl(DtRowCashSales.Item(0))
            Else : MixCashSales = 0
            End If
        Else
            MixCashSales = 0
        End If
        ' E.g. 1000 in plain cash sales and 250 cash from mixed sales return 1250.
        Return CashSalesAmt + MixCashSales
    End Function

    ''' <summary>
    ''' Value of returned goods on cash sales. A return is a line item with negative qty, valued at
    ''' qty times Unit_price.
    ''' </summary>
    Private Function proSetCashSalesReturn(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim CashSalesRet As Double = 0
        ' The CASE yields NULL for lines with qty >= 0, and SUM skips NULLs, so only return lines
        ' count. With no returns in the window the SUM is NULL, which becomes 0.
        strSql = " SELECT SUM(CASE WHEN tblSalesLineItems.qty < 0 THEN tblSalesLineItems.qty * tblSalesLineItems.Unit_price END) AS CashSalesReturn " & _
                 " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                  " WHERE  tblSales.credit_card_id IS NULL " & _
                 " AND tblSales.sale_date <= '" & Format(CurrentClosingDate, "yyyy-MM-dd hh:mm:ss tt") & "' and tblSales.sale_date > '" & Format(LastClosingDate, "yyyy-MM-dd hh:mm:ss tt") & "'  AND tblSales.Shop_ID = " & Val(ShopID) & " AND tblSales.pos_code = '" & Replace(POSCode, "'", "''") & "' "
        Dim objDALCashSale As New DALReports
        Dim DtRowCashSales As DataRow = objDALCashSale.ReturnDataRow(strSql, Nothing)

        If Not DtRowCashSales Is Nothing Then
            If Not IsDBNull(DtRowCashSales.Item(0)) Then
                CashSalesRet = CDbl(DtRowCashSales.Item(0))
            Else : CashSalesRet = 0
            End If
        Else
            CashSalesRet = 0
        End If

        ' Negation turns the negative sum into a positive amount, e.g. qty -2 at 50 sums to -100
        ' and returns 100.
        Return CashSalesRet * -1
    End Function

    ''' <summary>
    ''' Same return calculation as proSetCashSalesReturn, limited to card sales (credit_card_id
    ''' set).
    ''' </summary>
    Private Function proSetCreditSalesReturn(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim CreditSalesRet As Double = 0
        strSql = " SELECT SUM(CASE WHEN tblSalesLineItems.qty < 0 THEN tblSalesLineItems.qty * tblSalesLineItems.Unit_price END) AS CashSalesReturn " & _
                 " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                  " WHERE  tblSales.credit_card_id IS NOT NULL " & _
                 " AND tblSales.sale_date <= '" & Format(CurrentClosingDate, "yyyy-MM-dd hh:mm:ss tt") & _
                 "' and tblSales.sale_date > '" & Format(LastClosingDate, "yyyy-MM-dd hh:mm:ss tt") & "'  AND tblSales.Shop_ID = " & Val(ShopID) & " AND tblSales.pos_code = '" & Replace(POSCode, "'", "''") & "' "
        Dim objDALCashSale As New DALReports
        Dim DtRowCashSales As DataRow = objDALCashSale.ReturnDataRow(strSql, Nothing)

        If Not DtRowCashSales Is Nothing Then
            If Not IsDBNull(DtRowCashSales.Item(0)) Then
                CreditSalesRet = CDbl(DtRowCashSales.Item(0))
            Else : CreditSalesRet = 0
            End If
        Else
            CreditSalesRet = 0
        End If

        ' Unlike the cash version, the sum is returned without negation, e.g. qty -2 at 50 returns
        ' -100.
        Return CreditSalesRet
    End Function

    ''' <summary>
    ''' Sums NT_amount of sales with no credit_card_id that have an isCreditSale value, for one shop
    ''' and POS, over the window that excludes the start.
    ''' </summary>
    Private Function getCustomerSales(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim CashSales As Double = 0
        ' ISNULL sets each row's missing NT_amount to 0 before summing. The total can still be
        ' NULL, and so 0, when no sale matches.
        strSql = " SELECT SUM(ISNUll(tblSales. NT_amount,0)) AS CashSales " & _
                 " FROM tblSales " & _
                  " WHERE  (tblSales.credit_card_id IS NULL) And (isCreditSale IS NOT NULL) " & _
                 " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 " and tblSales.sale_date > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" & _
                 " AND tblSales.Shop_ID = " & Val(ShopID) & _
                 " And (tblSales.pos_code = '" & Replace(POSCode, "'", "''") & "')"
        Dim objDALCashSale As New DALReports
        Dim DtRowCashSales As DataRow = objDALCashSale.ReturnDataRow(strSql, Nothing)
        If Not DtRowCashSales Is Nothing Then
            If Not IsDBNull(DtRowCashSales.Item(0)) Then
                CashSales = CDbl(DtRowCashSales.Item(0))
            Else : CashSales = 0
            End If
        Else
            CashSales = 0
        End If
        Return CashSales
    End Function

    ''' <summary>
    ''' Reads the OwnerShip value of one shop from tblDefShops and returns it as a Double. A missing
    ''' shop or a NULL value gives 0, and a value CDbl cannot convert throws InvalidCastException to
    ''' the caller. ShopID is an Integer, so it goes into the SQL text without Val or quoting.
    ''' </summary>
    Public Function getShopFranchiseStatus(ByVal ShopID As Integer) As Double
        Dim strSql As String = ""
        strSql = " SELECT OwnerShip " & _
                   " FROM tblDefShops " & _
                   " WHERE shop_ID =  " & ShopID & ""
        Dim objDALCashSale As New DALReports
        Dim NoOfShops As Double = 0
        Dim DtRowCashSales As DataRow = objDALCashSale.ReturnDataRow(strSql, Nothing)
        If Not DtRowCashSales Is Nothing Then
            If Not IsDBNull(DtRowCashSales.Item(0)) Then
                NoOfShops = CDbl(DtRowCashSales.Item(0))
            Else : NoOfShops = 0
            End If
        Else
            NoOfShops = 0
        End If
        Return NoOfShops

    End Function

    ''' <summary>
    ''' Total Submitted_Cash in tblPosCashFlowReport for the whole shop, with no POS filter. The
    ''' window uses Updated_On, excluding the start and including the end, and no records gives 0.
    ''' </summary>
    Public Function getSubmittedCash(ByVal ShopID As Integer, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim strSql As String = ""
        strSql = " SELECT SUM(Submitted_Cash) AS SubmittedCash " & _
                           " FROM tblPosCashFlowReport " & _
                           " WHERE Updated_On > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & _
                           "' AND Updated_On <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND (Shop_ID = " & ShopID & ")"
        Dim objDALCashSale As New DALReports
        Dim SubmittedCash As Double = 0
        Dim DtRowCashSales As DataRow = objDALCashSale.ReturnDataRow(strSql, Nothing)
        If Not DtRowCashSales Is Nothing Then
            If Not IsDBNull(DtRowCashSales.Item(0)) Then
                SubmittedCash = CDbl(DtRowCashSales.Item(0))
            Else : SubmittedCash = 0
            End If
        Else
            SubmittedCash = 0
        End If
        Return SubmittedCash
    End Function

    ''' <summary>
    ''' Sums Cash_Difference rows in tblPosOpeningBalance for the shop across all POS codes,
    ''' selected by their Dated value in the window that excludes the start. No rows give 0.
    ''' </summary>
    Public Function getCashDifference(ByVal ShopID As Integer, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim strSql As String = ""
        strSql = " SELECT Sum(Cash_Difference) as Cash_Difference " & _
                   " FROM tblPosOpeningBalance " & _
                   " WHERE (Shop_ID = " & ShopID & ")" & " AND (Dated <= '" & Format(CurrentClosingDate, "yyyy-MM-dd hh:mm:ss tt") & _
                   "') AND (Dated > '" & Format(LastClosingDate, "yyyy-MM-dd hh:mm:ss tt") & "') "
        Dim objDALCash As New DALReports
        Dim Diff As Double = 0
        Dim DtRowCash As DataRow = objDALCash.ReturnDataRow(strSql, Nothing)
        If Not DtRowCash Is Nothing Then
            If Not IsDBNull(DtRowCash.Item(0)) Then
                Diff = CDbl(DtRowCash.Item(0))
            Else : Diff = 0
            End If
        Else
            Diff = 0
        End If
        Return Diff

    End Function

    ''' <summary>
    ''' The upper bound is inclusive (&lt;=), so a transaction stamped exactly at CurrentClosingDate
    ''' counts, as in the closing's other totals. Abs drops the sign of the net total: a net -300
    ''' and a net 300 both return 300. Heads named 'Customer Claims' are excluded.
    ''' </summary>
    Public Function getExpenses(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim Expense As Double = 0
        strSql = "SELECT Abs(SUM(tblAccountTransactions.amount)) AS TotAmount " & _
        " FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
        " WHERE tblAccountTransactions.transaction_time <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" & _
        " And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'  AND tblAccountTransactions.shop_id = " & Val(ShopID) & _
        " And (tblAccountTransactions.pos_code ='" & Replace(POSCode, "'", "''") & "') AND (tblDefAccountHeads.account_type = 'Expense')" & _
        " AND  tblDefAccountHeads.field_name <> 'Customer Claims' "

        Dim objDALExpense As New DALReports
        Dim DtRowExpense As DataRow = objDALExpense.ReturnDataRow(strSql, Nothing)
        ' With no matching expense transactions, both SUM and Abs give NULL, which the DBNull
        ' check turns into 0.
        If Not DtRowExpense Is Nothing Then
            If Not IsDBNull(DtRowExpense.Item(0)) Then
                Expense = CDbl(DtRowExpense.Item(0))
            Else : Expense = 0
            End If
        Else
            Expense = 0
        End If

        Return Expense

    End Function

    ''' <summary>
    ''' Signed total of transactions posted to the 'Membership Cash' account head for one shop and
    ''' POS. Unlike getExpenses, no Abs is applied, so the stored sign is kept.
    ''' </summary>
    Private Function getCashMemberFee(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim CashSales As Double = 0

        strSql = " SELECT SUM(tblAccountTransactions.amount) AS CashMemFee " & _
                 " FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id" & _
                 " WHERE tblDefAccountHeads.field_name = 'Membership Cash' AND tblAccountTransactions.transaction_time <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'" & _
                 " And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'  AND tblAccountTransactions.Shop_ID = " & Val(ShopID) & " And (tblAccountTransactions.pos_code = '" & Replace(POSCode, "'", "''") & "')"

        Dim objDALCashMemFee As New DALReports
        Dim DtRowCashMemFee As DataRow = objDALCashMemFee.ReturnDataRow(strSql, Nothing)
        If Not DtRowCashMemFee Is Nothing Then
            If Not IsDBNull(DtRowCashMemFee.Item(0)) Then
                CashSales = CDbl(DtRowCashMemFee.Item(0))
            Else : CashSales = 0
            End If
        Else
            CashSales = 0
        End If

        Return CashSales

    End Function

    ''' <summary>
    ''' Sums NT_amount of every sale with an isCreditSale value, whether or not it has a
    ''' credit_card_id. This is broader than getCustomerSales, which also requires credit_card_id to
    ''' be NULL.
    ''' </summary>
    Private Function gettingMemberCreditSale(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim CreditSales As Double = 0
        strSql = " SELECT SUM(NT_amount) AS CreditSales " & _
                 " FROM tblSales " & _
                 " WHERE tblSales.isCreditSale IS NOT NULL " & _
                 " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 "and tblSales.sale_date > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & _
                 "'  AND tblSales.Shop_ID = " & Val(ShopID) & " AND tblSales.pos_code = '" & Replace(POSCode, "'", "''") & "'"
        Dim objDALMemberCreditSales As New DALReports
        Dim DtRowMemberCreditSales As DataRow = objDALMemberCreditSales.ReturnDataRow(strSql, Nothing)
        If Not DtRowMemberCreditSales Is Nothing Then
            If Not IsDBNull(DtRowMemberCreditSales.Item(0)) Then
                CreditSales = CDbl(DtRowMemberCreditSales.Item(0))
            Else : CreditSales = 0
            End If
        Else
            CreditSales = 0
        End If

        Return CreditSales
    End Function

    ''' <summary>
    ''' Totals Card_amt, the card portion, rather than NT_amount of card sales, so a sale paid
    ''' partly by card adds only its card share. The window excludes the start and includes the end.
    ''' </summary>
    Public Function gettingCreditCardSales(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim CreditSales As Double = 0
        Dim CreditCardsSales As Double = 0
        Dim CreditSalesAmt As Double = 0
        strSql = " SELECT SUM (tblSales.Card_amt) AS CreditSales " & _
                 " FROM tblSales " & _
                 " WHERE tblSales.credit_card_id IS NOT NULL " & _
                 " AND tblSales.sale_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                 "and tblSales.sale_date > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & _
                 "'  AND tblSales.Shop_ID = " & Val(ShopID) & " AND tblSales.pos_code = '" & Replace(POSCode, "'", "''") & "'"
        Dim objDALCreditSales As New DALReports
        Dim DtRowCreditSales As DataRow = objDALCreditSales.ReturnDataRow(strSql, Nothing)
        If Not DtRowCreditSales Is Nothing Then
            If Not IsDBNull(DtRowCreditSales.Item(0)) Then
                CreditSalesAmt = CDbl(DtRowCreditSales.Item(0))
            Else : CreditSalesAmt = 0
            End If
        Else
            CreditSalesAmt = 0
        End If

        Return CreditSalesAmt

    End Function

    ''' <summary>
    ''' Sums transactions on the 'Credit Card' account head whose credit_for is 'Credit Membership'
    ''' or 'Customer Sales', for one shop and POS. The total is signed as stored.
    ''' </summary>
    Public Function getMemberShipFeeOnCreditCard(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim CreditCardMemFee As Double = 0

        strSql = "SELECT SUM(tblAccountTransactions.amount) AS CreditMemFee" & _
                  " FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id" & _
                  " WHERE tblDefAccountHeads.field_name = 'Credit Card' AND tblAccountTransactions.credit_for In ('Credit Membership', 'Customer Sales') AND tblAccountTransactions.transaction_time <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & _
                  "' And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND tblAccountTransactions.shop_id = " & Val(ShopID) & _
                  " And (tblAccountTransactions.pos_code = '" & Replace(POSCode, "'", "''") & "')"

        Dim objDALCreditCardMemFee As New DALReports
        Dim DtRowCreditCardMemFee As DataRow = objDALCreditCardMemFee.ReturnDataRow(strSql, Nothing)
        If Not DtRowCreditCardMemFee Is Nothing Then
            If Not IsDBNull(DtRowCreditCardMemFee.Item(0)) Then
                CreditCardMemFee = CDbl(DtRowCreditCardMemFee.Item(0))
            Else : CreditCardMemFee = 0
            End If
        Else
            CreditCardMemFee = 0
        End If

        Return CreditCardMemFee
    End Function

    ''' <summary>
    ''' Sums transactions on a fixed account_id of 13 marked Credit_For 'Vendor Cash Purchase', for
    ''' one shop and POS, and returns the negated total.
    ''' </summary>
    Private Function getVendorBankPayments(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim Vendors As Double = 0

        ' The NOT IN subquery also drops any transaction whose account head is named 'Customer /
        ' Vendor Checks'. If account 13 carries that name, the result is 0. ISNULL makes a NULL
        ' amount add nothing.
        strSql = "SELECT SUM(Isnull(amount,0)) AS  Vendor FROM  tblAccountTransactions" & _
                " WHERE account_id = 13 and transaction_time  <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & _
                    "' And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'  " & _
                    "and account_id  Not in(select account_id from tblDefAccountHeads where field_name " & _
                    "in('Customer / Vendor Checks') )  AND (Shop_ID = " & Val(ShopID) & "  )And (tblAccountTransactions.pos_code ='" & Replace(POSCode, "'", "''") & "')" & _
                    " AND Credit_For = 'Vendor Cash Purchase' "

        Dim objDALVendor As New DALReports
        Dim DtRowVendor As DataRow = objDALVendor.ReturnDataRow(strSql, Nothing)
        If Not DtRowVendor Is Nothing Then
            If Not IsDBNull(DtRowVendor.Item(0)) Then
                Vendors = CDbl(DtRowVendor.Item(0))
            Else : Vendors = 0
            End If
        Else
            Vendors = 0
        End If

        ' Negation flips the stored sign, e.g. a stored total of -500 returns 500 and 0 stays 0.
        Return Vendors * -1

    End Function

    ''' <summary>
    ''' Same pattern as getVendorBankPayments, but the account is found by name ('Vendor Purchase')
    ''' and there is no Credit_For filter.
    ''' </summary>
    Private Function getVendorPayments(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objDALPOSCashFlow As New POSCashFlowManagementDAL

        Dim strSql As String = ""
        Dim Vendors As Double = 0

        ' The account_id comparison uses a scalar subquery. If more than one head matches the
        ' name, the database raises an error that ReturnDataRow would surface. If none matches,
        ' the comparison is NULL, no rows qualify, and the result is 0. The LIKE pattern has no
        ' wildcards, so it matches the name as written.
        strSql = "SELECT SUM(Isnull(amount,0)) AS  Vendor FROM  tblAccountTransactions" & _
                " WHERE account_id = (Select account_id From tblDefAccountHeads Where field_name like 'Vendor Purchase') and transaction_time  <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & _
                    "' And transaction_time > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'  " & _
                    "and account_id  Not in(select account_id from tblDefAccountHeads where field_name " & _
                    "in('Customer / Vendor Checks') )  AND (Shop_ID = " & Val(ShopID) & "  )And (tblAccountTransactions.pos_code ='" & Replace(POSCode, "'", "''") & "')"

        Dim objDALVendor As New DALReports
        Dim DtRowVendor As DataRow = objDALVendor.ReturnDataRow(strSql, Nothing)
        If Not DtRowVendor Is Nothing Then
            If Not IsDBNull(DtRowVendor.Item(0)) Then
                Vendors = CDbl(DtRowVendor.Item(0))
            Else : Vendors = 0
            End If
        Else
            Vendors = 0
        End If

        ' Returned negated, like getVendorBankPayments, e.g. a stored -800 returns 800.
        Return Vendors * -1

    End Function
#End Region

#Region "Events"
    ''' <summary>
    ''' Every change of the closing date recomputes the system figures. Any exception is shown as a
    ''' message instead of escaping the event.
    ''' </summary>
    Private Sub dtSDRDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtSDRDate.ValueChanged
        Try
            ShowSystemCalculation()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on Validated, after focus leaves the from-date picker. It refreshes the list only when
    ''' the range is in order.
    ''' </summary>
    Private Sub dtFromDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtFromDate.Validated
        ' Equal dates pass. Only a from-date later than the to-date stops the refresh, and focus
        ' is sent back to the from-date.
        If dtFromDate.Value > dtToDate.Value Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
            dtFromDate.Focus()
            Exit Sub
        End If
        ShowResult()
        fillObjects()
        ' The Delete button is only disabled here for an empty grid. Nothing in this handler
        ' enables it again when rows come back.
        If grdAllRecords.RowCount = 0 Then
            btnDelete.Enabled = False
        End If
    End Sub

    Private Sub txtCash_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCash.TextChanged

    End Sub

    Private Sub grdAllRecords_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAllRecords.FormattingRow

    End Sub

    ''' <summary>
    ''' Mirrors dtFromDate_LostFocus for the to-date picker. On a bad range, focus also returns to
    ''' dtFromDate, not to dtToDate.
    ''' </summary>
    Private Sub dtToDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToDate.Validated
        If dtFromDate.Value > dtToDate.Value Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
            dtFromDate.Focus()
            Exit Sub
        End If
        ' ShowResult runs before fillObjects, the same order as in the from-date handler. The
        ' grid's RowCount is checked only after both have run.
        ShowResult()
        fillObjects()
        If grdAllRecords.RowCount = 0 Then
            btnDelete.Enabled = False
        End If
    End Sub

#End Region

End Class
