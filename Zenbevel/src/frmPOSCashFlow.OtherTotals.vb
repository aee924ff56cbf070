' Computes the separate cash-flow totals for the till and shop picked on the form: sales
' discounts, membership fees, customer sales, vendor payments, submitted cash, expenses, misc
' income and other postings. Every method reads the same shared state, namely the current row of
' grdAllRecords and UilstShop.SelectedIDs. From these it builds one SUM query over tblSales or
' tblAccountTransactions, runs it through DALReports.ReturnDataRow and turns a missing row or a
' NULL sum into 0. Each query covers the window that starts just after the time funGetLastClosing
' returns and ends at the row's own time. A grid row must be selected before any of these methods
' is called. Vendor payments and submitted cash come back with their sign flipped.
Imports Zenbevel.Library.Application.POSCashFlowManagement
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization.Formatters.Binary
Imports Zenbevel.MessageBoxManager

Partial Public Class frmPOSCashFlow
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Doubles every single quote so that a value can sit inside a quoted SQL literal without
    ''' ending it early. For example, A'B becomes A''B.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Adds up the membership discount on cash sales as discount times quantity for each line item.
    ''' A line with a 1.50 discount and a quantity of 4 adds 6.00.
    ''' </summary>
    Private Function gettingCashMemberDisc() As Double

        Dim strQuery As String = ""
        Dim dblgetCashMemberDisc As Double = 0
        ' This DAL object is used only to look up the last-closing time that sets the lower bound
        ' of the window.
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        ' A sale counts as cash only when both credit_card_id and isCreditSale are NULL. The time
        ' window runs from the last closing (exclusive) to the row's time (inclusive). The
        ' "hh:mm:ss tt" format is a 12-hour clock, so 14:05 is written as 02:05:00 PM and the
        ' AM/PM marker is what keeps it distinct. The shop filter uses CInt, so SelectedIDs must
        ' convert to one integer or the conversion throws before the query runs.
        strQuery = " SELECT sum(tblSalesLineItems.mem_discount_amount * tblSalesLineItems.qty) " & _
                " FROM tblSales INNER JOIN " & _
                " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                " WHERE (tblSales.credit_card_id IS NULL) AND (tblSales.isCreditSale IS NULL) AND " & _
                " (tblSales.sale_date <= '" & Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & "' ) and tblSales.sale_date > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' AND (tblSales.shop_id = " & CInt(UilstShop.SelectedIDs) & ")  AND tblSales.pos_code = '" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "'"

        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        ' Two cases give 0: ReturnDataRow returns Nothing, or the query matches no rows and SUM
        ' gives NULL.
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgetCashMemberDisc = dr.Item(0)
            Else
                dblgetCashMemberDisc = 0
            End If
        Else
            dblgetCashMemberDisc = 0
        End If
        Return dblgetCashMemberDisc

    End Function
    ''' <summary>
    ''' Adds up product discounts on credit-card sales, then subtracts the adjustment_amount of
    ''' credit-card sales in the same window. Lines of 2×5 and 1×3 give 13. Adjustments of 4 then
    ''' leave 9.
    ''' </summary>
    Private Function gettingCreditProductDisc() As Double

        Dim strQuery As String = ""
        Dim dblgettingCreditProductDisc As Double = 0
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        ' ISNULL makes a window with no adjustments subtract 0. If there are no matching line
        ' items at all, the outer SUM is NULL and the whole difference is NULL, so the method
        ' returns 0. The subquery and the outer query each call funGetLastClosing themselves, with
        ' the same arguments.
        strQuery = "SELECT (SUM(tblSalesLineItems.product_discount_amount * tblSalesLineItems.qty)- " &
                     "ISNULL((SELECT sum(tblSales.adjustment_amount) AS adjust " &
                     "From tblSales WHERE tblSales.credit_card_id IS NOT NULL AND tblSales.sale_date <= '" & Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & "' and tblSales.sale_date > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "'  AND tblSales.shop_id = " & CInt(UilstShop.SelectedIDs) & " AND tblSales.pos_code = '" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "'), 0)) AS CashProductDisc " &
                     "FROM tblSales INNER JOIN  tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" &
                     " WHERE (tblSales.credit_card_id IS NOT NULL) AND (tblSales.sale_date <= '" & Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & "' ) and tblSales.sale_date > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' AND (tblSales.shop_id = " & CInt(UilstShop.SelectedIDs) & ")" & _
                     " AND tblSales.pos_code = '" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "'"

        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgettingCreditProductDisc = dr.Item(0)
            Else
                dblgettingCreditProductDisc = 0
            End If
        Else
                dblgettingCreditProductDisc = 0
        End If
        Return dblgettingCreditProductDisc
    End Function


    ''' <summary>
    ''' Here a sale counts as credit whenever credit_card_id is set; isCreditSale is not checked,
    ''' unlike the cash version above.
    ''' </summary>
    Private Function gettingCreditMemberDisc() As Double
        'Total for membership discount
        Dim strQuery As String = ""
        Dim dblgettingCreditMemberDisc As Double = 0
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        ' Uses the same discount-times-quantity sum and the same window as gettingCashMemberDisc.
        ' Only the credit_card_id test is reversed.
        strQuery = " SELECT sum(tblSalesLineItems.mem_discount_amount * tblSalesLineItems.qty) " & _
                " FROM tblSales INNER JOIN " & _
                " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                " WHERE (tblSales.credit_card_id IS NOT NULL) AND " & _
                " (tblSales.sale_date <= '" & Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & "') and tblSales.sale_date > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' AND (tblSales.shop_id = " & CInt(UilstShop.SelectedIDs) & ")  AND tblSales.pos_code = '" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "' "
        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgettingCreditMemberDisc = dr.Item(0)
            Else
                dblgettingCreditMemberDisc = 0
            End If
        Else
                dblgettingCreditMemberDisc = 0
        End If
        Return dblgettingCreditMemberDisc
    End Function

    ''' <summary>
    ''' Adds up the postings to the 'Vendor Purchase' account head in the window, then flips the
    ''' sign of the result.
    ''' </summary>
    Private Function getVendorPayments() As Double

        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblgetVendorPayments As Double = 0
        ' The account_id = (subquery) comparison needs the head lookup to return a single row; SQL
        ' Server raises an error if it returns more than one. The ISNULL inside SUM treats NULL
        ' amounts as 0, but if no rows match, the sum is still NULL.
        strQuery = "SELECT SUM(Isnull(amount,0)) AS  Vendor FROM  tblAccountTransactions" & _
                    " WHERE account_id = (Select account_id From tblDefAccountHeads Where field_name like 'Vendor Purchase') and transaction_time  <= '" & Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & "' And transaction_time > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "'  and account_id  Not in(select account_id from tblDefAccountHeads where field_name in('Customer / Vendor Checks') )  AND (Shop_ID = " & CInt(UilstShop.SelectedIDs) & "  )And (tblAccountTransactions.pos_code ='" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "')"

        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgetVendorPayments = dr.Item(0)
            Else
                dblgetVendorPayments = 0
            End If
        Else
            dblgetVendorPayments = 0
        End If
        ' The sign is flipped, so a summed amount of 300 is returned as -300, and -300 is returned
        ' as 300.
        Return dblgetVendorPayments * (-1)
    End Function

    ''' <summary>
    ''' Adds up 'Customer Sales' postings that are not on the card, bank cheque or check heads.
    ''' </summary>
    Private Function getCustomerSales() As Double
        ' To get total sale which is cash
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblgetCustomerSales As Double = 0
        ' The CASE adds only the amounts whose Sale_ID is NULL; other rows give NULL, which SUM
        ' skips. If every matching row has a Sale_ID, the sum is NULL and 0 is returned.
        strQuery = " SELECT SUM(CASE WHEN Sale_ID IS NULL " & _
                    "THEN amount END) AS  CustomerSales  " & _
                    "FROM  tblAccountTransactions  " & _
                    "WHERE credit_for = 'Customer Sales' and transaction_time  <= '" & Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & "'  And transaction_time > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "'  and account_id  Not in(select account_id from tblDefAccountHeads where field_name in('Credit Card','Bank Cheque','Customer / Vendor Checks'))  AND Shop_ID = " & CInt(UilstShop.SelectedIDs) & " And (tblAccountTransactions.pos_code ='" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "')"

        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgetCustomerSales = dr.Item(0)
            Else
                dblgetCustomerSales = 0
            End If
        Else
            dblgetCustomerSales = 0
        End If
        Return dblgetCustomerSales
    End Function
    ''' <summary>
    ''' Sums the 'Credit Membership' postings made on the 'Credit Card' account head within the
    ''' window.
    ''' </summary>
    Private Function getCreditMemberFee() As Double
        ' Total member fee for credit membership
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblgetCreditMemberFee As Double = 0
        ' The join to tblDefAccountHeads filters by head name, so a posting is counted only when
        ' its account_id matches a head called 'Credit Card'.
        strQuery = "SELECT SUM(tblAccountTransactions.amount) AS CreditMemFee" & _
                    " FROM tblAccountTransactions INNER JOIN" & _
                    " tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id" & _
                    " WHERE tblDefAccountHeads.field_name = 'Credit Card' AND tblAccountTransactions.credit_for = 'Credit Membership' AND tblAccountTransactions.transaction_time <= '" & Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & _
                    "' And transaction_time > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' AND tblAccountTransactions.shop_id = " & CInt(UilstShop.SelectedIDs) & " And (tblAccountTransactions.pos_code ='" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "')"
        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgetCreditMemberFee = dr.Item(0)
            Else
                dblgetCreditMemberFee = 0
            End If
        Else
            dblgetCreditMemberFee = 0
        End If
        Return dblgetCreditMemberFee
    End Function

    ''' <summary>
    ''' Sums every posting on the 'Membership Cash' head in the window. Unlike the credit version,
    ''' it has no credit_for filter.
    ''' </summary>
    Private Function getCashMemberFee() As Double
        ' Paymend for cash membership
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblgetcashMemberFee As Double = 0
        ' Shop and till are matched on tblAccountTransactions, so postings from other tills in the
        ' same shop stay out.
        strQuery = "SELECT SUM(tblAccountTransactions.amount) AS CashMemFee" & _
                   " FROM tblAccountTransactions INNER JOIN" & _
                   " tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id" & _
                   " WHERE tblDefAccountHeads.field_name = 'Membership Cash' AND tblAccountTransactions.transaction_time <= '" & Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & "' And transaction_time > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "'  AND tblAccountTransactions.Shop_ID = " & CInt(UilstShop.SelectedIDs) & " And (tblAccountTransactions.pos_code ='" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "')"
        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgetcashMemberFee = dr.Item(0)
            Else
                dblgetcashMemberFee = 0
            End If
        Else
            dblgetcashMemberFee = 0
        End If
        Return dblgetcashMemberFee
    End Function

    ''' <summary>
    ''' Works as the opposite of getCustomerSales. It keeps only the 'Credit Card' and 'Customer /
    ''' Vendor Checks' heads. 'Bank Cheque' postings are excluded here and also in getCustomerSales,
    ''' so they appear in neither total.
    ''' </summary>
    Private Function getCreditCustomerSales() As Double
        ' To get total sale which is paid by credit card or check
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblgetCreditCustomerSales As Double = 0
        ' Uses the same CASE as getCustomerSales: only postings with no Sale_ID add to the sum.
        strQuery = "SELECT SUM(CASE WHEN Sale_ID IS NULL " & _
                   "THEN amount END) AS  CustomerSales " & _
                   "FROM  tblAccountTransactions " & _
                   "WHERE credit_for = 'Customer Sales' and transaction_time  <= '" & Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & "'  And transaction_time > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "' and account_id  IN (select account_id from tblDefAccountHeads where field_name in('Credit Card','Customer / Vendor Checks') )  AND Shop_ID = " & CInt(UilstShop.SelectedIDs) & " And (tblAccountTransactions.pos_code ='" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "')"
        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgetCreditCustomerSales = dr.Item(0)
            Else
                dblgetCreditCustomerSales = 0
            End If
        Else
            dblgetCreditCustomerSales = 0
        End If
        Return dblgetCreditCustomerSales
    End Function
    ''' <summary>
    ''' Sums postings on the 'Head Office', 'Bank Account' and 'Other' heads in the window, and
    ''' returns the sum with its stored sign.
    ''' </summary>
    Private Function gettingOtherCashFlow() As Double

        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblgetOtherCashFlow As Double = 0
        ' The upper bound comes from cell 14, while funGetLastClosing is given the time from cell
        ' 4. Format is applied to the cell value with no CDate, so the cell must already hold a
        ' date for the pattern to take effect.
        strQuery = " SELECT SUM((amount)) AS CashSubmitted FROM tblAccountTransactions" & _
                   " INNER JOIN tblDefAccountHeads " & _
                   " ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id " & _
                   " WHERE  (credit_for = '')  AND tblAccountTransactions.transaction_time <= '" & Format(grdAllRecords.GetRow.Cells(14).Value(), "yyyy-MM-dd hh:mm:ss tt").ToString & "' And transaction_time > '" & POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(grdAllRecords.GetRow.Cells(4).Value(), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & _
                     "'  AND tblAccountTransactions.Shop_ID = " & CInt(UilstShop.SelectedIDs) & " And (tblAccountTransactions.pos_code ='" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "')AND (tblDefAccountHeads.field_name IN('Head Office','Bank Account','Other')) "

        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgetOtherCashFlow = dr.Item(0)
            Else
                dblgetOtherCashFlow = 0
            End If
        Else
            dblgetOtherCashFlow = 0
        End If
        Return dblgetOtherCashFlow
    End Function

    ''' <summary>
    ''' Sums 'POS CASH' postings whose Entity_id equals the text of grid cell 0, within the same
    ''' till, shop and window, and returns the result with its sign flipped.
    ''' </summary>
    Private Function gettingSubmittedCash() As Double
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblgetSubmittedCash As Double = 0
        ' Entity_id is compared as a quoted string, so it goes through SqlText just as the till
        ' code does.
        strQuery = " SELECT SUM((tblAccountTransactions.amount)) AS CashSubmitted " & _
                   " FROM tblAccountTransactions " & _
                   " WHERE  (Entity_id = '" & SqlText(grdAllRecords.GetRow.Cells(0).Text.ToString) & "') " & _
                   "AND (credit_for = 'POS CASH') " & _
                   " AND tblAccountTransactions.transaction_time <= '" & Format(grdAllRecords.GetRow.Cells(14).Value(), "yyyy-MM-dd hh:mm:ss tt").ToString & "' And transaction_time > '" & POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(grdAllRecords.GetRow.Cells(4).Value(), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & "'  AND tblAccountTransactions.Shop_ID = " & CInt(UilstShop.SelectedIDs) & " And (tblAccountTransactions.pos_code ='" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "') "
        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgetSubmittedCash = dr.Item(0)
            Else
                dblgetSubmittedCash = 0
            End If
        Else
            dblgetSubmittedCash = 0
        End If
        ' The sign is flipped the same way as in getVendorPayments: a sum of -500 comes back as
        ' 500.
        Return dblgetSubmittedCash * (-1)
    End Function


    ''' <summary>
    ''' Unlike its sibling methods, this one is Public. It still reads the form's current grid row
    ''' and shop list, so it works only while a row is selected.
    ''' </summary>
    Public Function getExpenses() As Double

        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblgetExpenses As Double = 0
        ' Abs is applied after summing, so postings of -200 and +50 give 150, not 250. The upper
        ' bound includes the time in cell 4 (the same SDR_Date as cell 14), so an expense stamped
        ' exactly at that time counts. 'Customer Claims' is skipped even though it is an Expense head.
        strQuery = "SELECT Abs(SUM(tblAccountTransactions.amount)) AS TotAmount " & _
                  " FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id" & _
                  " WHERE tblAccountTransactions.transaction_time <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt").ToString & "' And transaction_time > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(grdAllRecords.GetRow.Cells(4).Value, "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & _
                  "'  AND tblAccountTransactions.shop_id = " & CInt(UilstShop.SelectedIDs) & " And (tblAccountTransactions.pos_code ='" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "') AND (tblDefAccountHeads.account_type = 'Expense') AND  tblDefAccountHeads.field_name <> 'Customer Claims' "

        ' If no expense postings fall in the window, Abs(SUM) is NULL and the checks below return
        ' 0.
        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblgetExpenses = dr.Item(0)
            Else
                dblgetExpenses = 0
            End If
        Else
            dblgetExpenses = 0
        End If
        Return dblgetExpenses
    End Function
    ''' <summary>
    ''' Sums the sale-level Mark_Discount of cash sales, again meaning no card and no credit flag.
    ''' It is not multiplied by quantity, because the value sits on tblSales rather than on the line
    ''' items.
    ''' </summary>
    Private Function proSetCashMarketingDisc() As Double
        'Return cash marketing discount
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblsetMarketingDisc As Double = 0
        ' The upper bound uses cell 14 without CDate, and the closing lookup wraps the same cell
        ' in CDate. Both paths need the cell to hold a date value.
        strQuery = "SELECT SUM(tblSales.Mark_Discount) AS CashMarketingDisc" & _
                    " FROM tblSales " & _
                    " WHERE tblSales.credit_card_id IS NULL  AND tblSales.sale_date <=  '" & Format(grdAllRecords.GetRow.Cells(14).Value(), "yyyy-MM-dd hh:mm:ss tt").ToString & "' and tblSales.sale_date > '" & Format(POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")), "yyyy-MM-dd hh:mm:ss tt") & "'  AND tblSales.Shop_ID = " & CInt(UilstShop.SelectedIDs) & " AND tblSales.pos_code = '" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "' AND (isCreditSale IS NULL) "

        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        If dr IsNot Nothing Then
            If IsDBNull(dr.Item(0)) = False Then
                dblsetMarketingDisc = dr.Item(0)
            Else
                dblsetMarketingDisc = 0
            End If
        Else
            dblsetMarketingDisc = 0
        End If
        Return dblsetMarketingDisc

    End Function

    ''' <summary>
    ''' Misc income of the till since its last closing, up to the row's transaction time: the
    ''' postings to the 'Misc Income' account head.
    ''' </summary>
    Private Function funGetMiscIncome() As Double
        Dim POSCashFlowManagementDAL As New DAL.POSCashFlowManagementDAL
        Dim strQuery As String = ""
        Dim dblMiscIncome As Double = 0
        ' The window bound is made by calling ToString with a format on the value
        ' funGetLastClosing returns, rather than by passing it through Format as most of the
        ' sibling queries do.
        strQuery = " SELECT SUM(tblAccountTransactions.amount) FROM tblAccountTransactions " & _
                   " WHERE tblAccountTransactions.transaction_time <= '" & Format(grdAllRecords.GetRow.Cells(14).Value(), "yyyy-MM-dd hh:mm:ss tt").ToString & "' And transaction_time > '" & POSCashFlowManagementDAL.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & _
                   "' AND tblAccountTransactions.Shop_ID = " & CInt(UilstShop.SelectedIDs) & " And (tblAccountTransactions.pos_code ='" & SqlText(grdAllRecords.GetRow.Cells(16).Text) & "') " & _
                   " AND account_id IN (SELECT account_id FROM tblDefAccountHeads WHERE field_name LIKE 'Misc Income') "
        Dim Report As New DALReports
        Dim dr As DataRow
        dr = Report.ReturnDataRow(strQuery, Nothing)
        ' AndAlso short-circuits, so dr.Item is not read when dr is Nothing. In that case, and
        ' when the sum is NULL, dblMiscIncome keeps its starting 0.
        If dr IsNot Nothing AndAlso IsDBNull(dr.Item(0)) = False Then
            dblMiscIncome = dr.Item(0)
        End If
        Return dblMiscIncome
    End Function

	Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

	End Function
End Class
