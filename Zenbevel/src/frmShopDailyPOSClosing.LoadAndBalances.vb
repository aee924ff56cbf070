' Provides keyboard shortcuts, startup defaults and query helpers that work out the figures for a
' shop's daily POS closing. Each helper builds a SQL string, reads one row through
' DALReports.ReturnDataRow, and turns a missing row or a DBNull value into 0. Most helpers cover
' the span from the shop's last closing (GetLastClosing) up to dtSDRDate.Value, for the shop in
' UilstShop or the one in the selected grdAllRecords row. CalculateOpeningHOPayable stores its
' result in the shared field dblGlobal_OpeningPayableTOHO instead of returning it. Most helpers
' catch exceptions and do nothing with them, so a failure returns 0 or whatever value was set
' before it.
Option Explicit On
Imports DAL
Imports Utility
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Public Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Ctrl+S, Ctrl+D, Ctrl+N, Ctrl+X and Ctrl+P shortcuts. Save, delete and exit respect their
    ''' buttons' Enabled state, so the keys follow the same security and mode rules as the buttons.
    ''' </summary>
    Private Sub frmShopDailyPOSClosing_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.Control AndAlso e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then btnSave_Click(btnSave, Nothing) : Exit Sub
            ElseIf e.Control AndAlso e.KeyCode = Keys.D Then
                ' Delete goes through btnSave_Click with btnDelete as the sender, so that handler
                ' has to tell save from delete by its sender.
                If btnDelete.Enabled = True Then btnSave_Click(btnDelete, Nothing) : Exit Sub

            ElseIf e.Control AndAlso e.KeyCode = Keys.N Then
                btnNew_Click(Nothing, Nothing) : Exit Sub
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Call Me.Close() : Exit Sub
            ElseIf e.Control = True AndAlso e.KeyCode = Keys.P Then
                ' Printing needs at least one grid row, because the report helpers read the
                ' selected row's cells.
                If grdAllRecords.RowCount <= 0 Then Call ShowValidationMessage(GetMessageString("gMsgNoDataExists")) : Exit Sub
                ReportCalling()
            End If

        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub
#Region "MY Methods Functions"


#End Region


    ''' <summary>
    ''' Security controls load first. Then the date range is set to the server time and the seven
    ''' days before it, and the SDR date is set to server time. btnNew_Click then puts the form into
    ''' its new-entry state.
    ''' </summary>
    Private Sub frmShopDailyPOSClosing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            dtFromDate.Value = DateAdd(DateInterval.Day, -7, CBOCollectionDAL.GetServerDateTime())
            dtToDate.Value = CBOCollectionDAL.GetServerDateTime()
            FillCombos("")
            dtSDRDate.Value = CBOCollectionDAL.GetServerDateTime()
            ' The helpers pass SelectedIDs to GetLastClosing's Integer parameter and embed it as
            ' one shop_id, so the list is limited to a single selection.
            UilstShop.ListItem.SelectionMode = SelectionMode.One
            btnNew_Click(btnNew, New EventArgs)

        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Exceptions from proSetPosCashNew are caught with no message shown to the user.
    ''' </summary>
    Public Sub ShowSystemCalculation()
        Try
            proSetPosCashNew(dtSDRDate.Value)
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Gives customer receipts minus customer payments from tblMemberReceipts after the selected
    ''' shop's last closing, up to and including the SDR date. The queries themselves have no shop
    ''' filter; the shop only sets the start of the window.
    ''' </summary>
    Public Function funGetCustomerBalance() As Double
        Dim Total_SalesTransac As Double
        Dim Total_CollectionTransac As Double
        Dim ReturningValue As Double
        Dim objDALReports As New DALReports
        Dim strSql As String
        Dim dataRowOfSales As DataRow
        Dim dataRowOfCollection As DataRow

        Try
            strSql = " SELECT SUM(amount) AS total_receipts " & _
                   " From tblMemberReceipts " & _
                   " WHERE (transaction_type = 'CustReceipt') AND (transaction_time  > '" & Format(GetLastClosing(UilstShop.SelectedIDs), "yyyy-MM-dd hh:mm:ss tt") & "') and transaction_time <='" & Format(dtSDRDate.Value, "yyyy-MM-dd hh:mm:ss tt") & "' "

            ' A null SUM (no matching rows) and a missing row both count as 0.
            dataRowOfSales = objDALReports.ReturnDataRow(strSql, Nothing)
            If dataRowOfSales Is Nothing = False Then
                If IsDBNull(dataRowOfSales.Item(0)) = True Then
                    Total_SalesTransac = 0
                Else
                    Total_SalesTransac = CDbl(dataRowOfSales.Item(0))
                End If
            Else
                Total_SalesTransac = 0
            End If
            strSql = " SELECT SUM(amount) AS total_payments " & _
                       " From tblMemberReceipts " & _
                        " WHERE (transaction_type = 'CustPayment') " & _
                      " AND (transaction_time  > '" & Format(GetLastClosing(UilstShop.SelectedIDs), "yyyy-MM-dd hh:mm:ss tt") & "') and transaction_time <=' " & Format(dtSDRDate.Value, "yyyy-MM-dd hh:mm:ss tt") & "' "
            dataRowOfCollection = objDALReports.ReturnDataRow(strSql, Nothing)
            If dataRowOfCollection Is Nothing = False Then
                If IsDBNull(dataRowOfCollection.Item(0)) = True Then
                    Total_CollectionTransac = 0
                Else
                    Total_CollectionTransac = CDbl(dataRowOfCollection.Item(0))
                End If
            Else
                Total_CollectionTransac = 0
            End If
            ' Example: receipts of 500 and payments of 120 give a balance of 380.
            ReturningValue = Total_SalesTransac - Total_CollectionTransac
            funGetCustomerBalance = ReturningValue
        Catch ex As Exception
        Finally
            ' The return value is already set by this point, so clearing these locals does not
            ' change what the caller gets.
            strSql = Nothing
            Total_SalesTransac = Nothing
            Total_CollectionTransac = 0
            ReturningValue = 0
            objDALReports = Nothing
            dataRowOfSales = Nothing
            dataRowOfCollection = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sums the selected shop's tblAccountTransactions after the last closing, up to the SDR date.
    ''' Only rows whose isCreditSales is NULL are counted. The GROUP BY shop_id gives one row or
    ''' none, and none becomes 0.
    ''' </summary>
    Public Function GetTotalTransValue() As Double
        Dim objDALReports As New DALReports
        Dim dataRowOfTrans As DataRow
        Dim strSql As String
        Try
            strSql = " SELECT sum(b.amount) AS Amount " & _
                    " FROM tblAccountTransactions b " & _
                    " Where b.shop_id ='" & Replace(UilstShop.SelectedIDs, "'", "''") & "' " & _
                    " And b.transaction_time >'" & Format(GetLastClosing(UilstShop.SelectedIDs), "yyyy-MM-dd hh:mm:ss tt") & "' and b.transaction_date <='" & Format(dtSDRDate.Value, "yyyy-MM-dd hh:mm:ss tt") & "' AND (isCreditSales IS NULL)  group by shop_id "
            dataRowOfTrans = objDALReports.ReturnDataRow(strSql, Nothing)
            If dataRowOfTrans Is Nothing = False Then
                If IsDBNull(dataRowOfTrans.Item(0)) = True Then
                    GetTotalTransValue = 0
                Else
                    ' The value is converted implicitly from the column type to Double.
                    GetTotalTransValue = dataRowOfTrans.Item(0)
                End If
            Else
                GetTotalTransValue = 0
            End If
        Catch ex As Exception
        Finally
            strSql = Nothing
            objDALReports = Nothing
            dataRowOfTrans = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Has two modes. When SourceDate is given, it finds the latest Dated strictly before that
    ''' date, whether or not a closing balance exists. Without it, it finds the latest Dated whose
    ''' closing_balance is set. If nothing is found, it falls back to the configured
    ''' BUSINESS_START_DATE at 11:59 PM. If anything throws, the function returns the default Date
    ''' value.
    ''' </summary>
    Public Function GetLastClosing(ByVal ShopID As Integer, Optional ByVal SourceDate As String = "") As Date
        Dim objDALReports As New DALReports
        Dim dataRowOfTrans As DataRow
        Dim strSql As String
        Try
            ' With SourceDate, MAX without GROUP BY returns one row holding NULL when there is no
            ' match. Without SourceDate, the GROUP BY returns no row at all. Both cases reach the
            ' start-date fallback.
            If SourceDate <> "" Then
                strSql = " Select max(Dated) as closing_date from tblDefShopOpenBalance " & _
                                " Where Dated <'" & Format(CDate(SourceDate), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
                                " AND shop_id ='" & ShopID & "'"
            Else
                strSql = " Select max(Dated) as Closing_Date from tblDefShopOpenBalance " & _
            "Where shop_id = '" & ShopID & "' AND closing_balance is not null GROUP BY shop_id "
            End If
            dataRowOfTrans = objDALReports.ReturnDataRow(strSql, Nothing)
            If dataRowOfTrans Is Nothing = False Then
                If IsDBNull(dataRowOfTrans.Item(0)) = True Then
                    ' The config string plus " 11:59 PM" is parsed into a Date. For example, a
                    ' start date D becomes D at 11:59 PM, so transactions from later that day fall
                    ' into the first window.
                    GetLastClosing = Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"
                Else
                    GetLastClosing = dataRowOfTrans.Item(0)
                End If
            Else
                GetLastClosing = Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"
            End If
        Catch ex As Exception
        Finally
            strSql = Nothing
            objDALReports = Nothing
            dataRowOfTrans = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Like GetTotalTransValue, but limited to accounts under 'Credit Card' account heads. It tests
    ''' transaction_date for both bounds of the window.
    ''' </summary>
    Public Function GetTotalCreditTransValue() As Double
        Dim objDALReports As New DALReports
        Dim dataRowOfTrans As DataRow
        Dim strSql As String
        Try
            strSql = " SELECT sum(b.amount) AS Amount " & _
                    " FROM tblAccountTransactions b " & _
                    " Where b.shop_id ='" & Replace(UilstShop.SelectedIDs, "'", "''") & "' " & _
                     " and b.account_id  in(select account_id from tblDefAccountHeads where field_name in('Credit Card') ) " & _
                    " And b.transaction_date >'" & Format(GetLastClosing(UilstShop.SelectedIDs), "yyyy-MM-dd hh:mm:ss tt") & "' and b.transaction_date <='" & Format(dtSDRDate.Value, "yyyy-MM-dd hh:mm:ss tt") & "'  group by shop_id "
            dataRowOfTrans = objDALReports.ReturnDataRow(strSql, Nothing)
            If dataRowOfTrans Is Nothing = False Then
                If IsDBNull(dataRowOfTrans.Item(0)) = True Then
                    GetTotalCreditTransValue = 0
                Else
                    GetTotalCreditTransValue = CDbl(dataRowOfTrans.Item(0))
                End If
            Else
                GetTotalCreditTransValue = 0
            End If
        Catch ex As Exception
        Finally
            strSql = Nothing
            objDALReports = Nothing
            dataRowOfTrans = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the latest tblDefShopOpenBalance row for the shop dated before CurrentClosing, and
    ''' returns its closing_balance (column 0). It returns 0 when there is no row.
    ''' </summary>
    Public Function funGetLastClosingBalance(ByVal ShopID As Integer, ByVal CurrentClosing As Date) As Double
        Dim LastCashBalance As Double
        Dim LastDiff As Double
        Dim LastClosingTranBalance As Double
        Dim objDALReports As New DALReports
        Dim dataRowOfTrans As DataRow
        Dim strSql As String
        Try
            strSql = " Select TOP 1 closing_balance, cash_difference, dated AS ClosingDate " & _
                    " From tblDefShopOpenBalance" & _
                    " Where shop_id = " & ShopID & _
                    " AND (Dated < '" & CurrentClosing.ToString("yyyy-MM-dd hh:mm:ss tt") & "') " & _
                    "  Order by dated desc "
            dataRowOfTrans = objDALReports.ReturnDataRow(strSql, Nothing)
            If dataRowOfTrans Is Nothing = False Then
                ' If the row found is dated on or after the SDR date, the result is 0. This can
                ' only happen when CurrentClosing is later than dtSDRDate.Value.
                If dataRowOfTrans.Item("ClosingDate") < dtSDRDate.Value Then
                    If IsDBNull(dataRowOfTrans.Item("Closing_Balance")) = True Then
                        LastCashBalance = 0
                    Else
                        LastCashBalance = CDbl(dataRowOfTrans.Item("Closing_Balance"))
                    End If
                    If IsDBNull(dataRowOfTrans.Item("Cash_difference")) = True Then
                        LastDiff = 0
                    Else
                        LastDiff = CDbl(dataRowOfTrans.Item("Cash_difference"))
                    End If
                    LastClosingTranBalance = LastCashBalance + LastDiff
                Else
                    funGetLastClosingBalance = 0
                    Exit Function
                End If
                ' If closing_balance is DBNull, CDbl throws here, and the empty Catch leaves the
                ' default result of 0.
                funGetLastClosingBalance = CDbl(dataRowOfTrans.Item(0))
            Else
                funGetLastClosingBalance = 0
            End If
        Catch ex As Exception
        Finally
            objDALReports = Nothing
            dataRowOfTrans = Nothing
            strSql = Nothing
            LastCashBalance = 0
            LastDiff = 0
            LastClosingTranBalance = 0
        End Try
    End Function

    Private Sub chkSystemCash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSystemCash.CheckedChanged
    End Sub

    ''' <summary>
    ''' Uses the selected grid row: cell 1 holds the shop ID and cell 4 the closing date. It sums
    ''' closing_balance over the newest tblPosOpeningBalance record of each POS that is linked to a
    ''' cash-flow report. Only records after the previous closing and up to that row's date are
    ''' counted. Example: two POS terminals with latest balances of 200 and 300 give 500.
    ''' </summary>
    Private Function proSetPosCashReport() As Double
        Dim strSql As String
        Dim dataRowOfCash As DataRow
        Dim objDALReports As New DALReports
        proSetPosCashReport = 0
        strSql = ""
        Try
            strSql = " SELECT SUM(tblPosOpeningBalance.closing_balance) AS PosCash " & _
                    " From tblPosOpeningBalance " & _
                    " Where   (Pos_open_balance_id IN ( " & _
                    " SELECT Max(tblPosOpeningBalance.Pos_open_balance_id) " & _
                    " From tblPosOpeningBalance INNER JOIN tblPosCashFlowReport" & _
                    " ON tblPosOpeningBalance.Pos_Ref_no = tblPosCashFlowReport.SDR_ID " & _
                    " WHERE (tblPosOpeningBalance.Shop_ID = '" & Replace(grdAllRecords.GetRow.Cells(1).Text, "'", "''") & "') AND (tblPosOpeningBalance.Dated <= '" & Format(CDate(grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "')" & _
                    " AND (tblPosOpeningBalance.Dated > '" & Format(GetLastClosing(grdAllRecords.GetRow.Cells(1).Text, grdAllRecords.GetRow.Cells(4).Value), "yyyy-MM-dd hh:mm:ss tt") & "') " & _
                    " GROUP BY tblPosCashFlowReport.POS_name)) "


            dataRowOfCash = objDALReports.ReturnDataRow(strSql, Nothing)
            If dataRowOfCash Is Nothing = False Then
                If IsDBNull(dataRowOfCash.Item(0)) = True Then
                    proSetPosCashReport = 0
                Else
                    proSetPosCashReport = CDbl(dataRowOfCash.Item(0))
                End If
            Else
                proSetPosCashReport = 0
            End If
        Catch ex As Exception
        Finally
            objDALReports = Nothing
            dataRowOfCash = Nothing
            strSql = Nothing
        End Try
    End Function

    ''' <summary>
    ''' For the selected row's shop, takes each POS's newest opening-balance record (with no date
    ''' bound). It adds that record's closing_balance to the sum of the POS's account transactions
    ''' recorded after the record's Dated, leaving out 'Customer Sales', and then totals over all
    ''' POS. Example: POS A with 100 and later transactions of 40, plus POS B with 50 and none,
    ''' gives 190.
    ''' </summary>
    Private Function proSetPosCash() As Double
        Dim strSql As String
        Dim dataRowOfCash As DataRow
        Dim objDALReports As New DALReports
        strSql = ""
        Try

            strSql = " SELECT SUM(ISNULL(closing_balance, 0) + ISNULL(CurrentAmount, 0)) AS CPOS " & _
                    " FROM (SELECT     ISNULL(A.closing_balance, 0) AS closing_balance, " & _
                    " (SELECT SUM(ISNULL(Amount, 0)) " & _
                    " From tblAccountTransactions " & _
                    " WHERE (tblAccountTransactions.shop_id = '" & Replace(grdAllRecords.GetRow.Cells(1).Text, "'", "''") & "') And A.Pos_name = tblAccountTransactions.Pos_Code AND tblAccountTransactions.transaction_time > A.Dated AND " & _
                    " (tblAccountTransactions.comments <> 'Customer Sales')) " & _
                    " AS CurrentAmount, A.Dated As transaction_time " & _
                    " FROM tblPosOpeningBalance A RIGHT OUTER JOIN " & _
                    " tblAccountTransactions ON A.shop_id = tblAccountTransactions.shop_id " & _
                    " WHERE (A.shop_id = '" & Replace(grdAllRecords.GetRow.Cells(1).Text, "'", "''") & "') AND (A.comments <> 'Customer Sales') AND (A.Pos_open_balance_id IN " & _
                    " (SELECT MAX(tblPosOpeningBalance.Pos_open_balance_id) " & _
                    " FROM tblPosOpeningBalance INNER JOIN " & _
                    " tblPosCashFlowReport ON tblPosOpeningBalance.Pos_Ref_no = tblPosCashFlowReport.SDR_ID " & _
                    " WHERE (tblPosOpeningBalance.Shop_ID = '" & Replace(grdAllRecords.GetRow.Cells(1).Text, "'", "''") & "')GROUP BY tblPosOpeningBalance.Pos_name)) " & _
                    " GROUP BY A.Pos_name, A.closing_balance, A.Dated) Final "

            dataRowOfCash = objDALReports.ReturnDataRow(strSql, Nothing)
            If dataRowOfCash Is Nothing = False Then
                If IsDBNull(dataRowOfCash.Item(0)) = True Then
                    proSetPosCash = 0
                Else
                    proSetPosCash = CDbl(dataRowOfCash.Item(0))
                End If
            Else
                proSetPosCash = 0
            End If
        Catch ex As Exception
        Finally
            objDALReports = Nothing
            dataRowOfCash = Nothing
            strSql = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sums the 'Misc Income' postings of one shop and POS code where transaction_date is after
    ''' LastClosingDate and up to CurrentClosingDate. There is no Try here, so database errors reach
    ''' the caller. The = subquery needs at most one account head with that name; otherwise SQL
    ''' Server raises an error.
    ''' </summary>
    Public Function funGetMiscIncome(ByVal POSCode As String, ByVal ShopID As String, ByVal CurrentClosingDate As Date, ByVal LastClosingDate As Date) As Double
        Dim objCBOCollectionDAL As DALReports
        Dim dataRow As DataRow
        Dim strSql As String
        strSql = " Select sum(amount) From tblAccountTransactions Where Shop_ID = '" & Replace(ShopID, "'", "''") & "'  AND pos_code = '" & Replace(POSCode, "'", "''") & "' AND ( transaction_date > '" & LastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND transaction_date <= '" & CurrentClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' ) " & _
            " AND account_id = (Select account_id From tbldefAccountHeads Where field_Name like 'Misc Income') "


        objCBOCollectionDAL = New DALReports
        dataRow = objCBOCollectionDAL.ReturnDataRow(strSql, Nothing)
        If dataRow Is Nothing = False Then
            ' A NULL sum (no postings) returns 0.
            If IsDBNull(dataRow.Item(0)) = False Then Return CDbl(dataRow.Item(0)) Else Return 0
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Sets the shared field to 0 first, so it reads 0 whenever no row is found or the query fails.
    ''' The lookup is the closing row dated exactly at the latest closing before dt. From that row
    ''' it reads the payable-to-HO amount.
    ''' </summary>
    Public Sub CalculateOpeningHOPayable(ByVal dt As Date, ByVal ShopID As Integer)
        dblGlobal_OpeningPayableTOHO = 0
        ' The date is formatted in 24-hour time with milliseconds, so the equality test compares
        ' against the full stored Dated value.
        Dim strSql As String = "Select frenchise_closing_payableTo_Ho From tblDefShopOpenBalance Where dated = '" & Format(GetLastClosing(ShopID, dt), "yyyy-MM-dd HH:mm:ss.fff") & "' AND shop_ID = " & ShopID


        Dim objDALReports As New DALReports
        Dim dataRow As DataRow
        Try
            dataRow = objDALReports.ReturnDataRow(strSql, Nothing)
            If dataRow Is Nothing = False Then
                If IsDBNull(dataRow.Item(0)) = True Then
                    dblGlobal_OpeningPayableTOHO = 0
                Else
                    dblGlobal_OpeningPayableTOHO = CDbl(dataRow.Item(0))
                End If
            Else
                dblGlobal_OpeningPayableTOHO = 0
            End If
        Catch ex As Exception
        Finally
            objDALReports = Nothing
            dataRow = Nothing
            strSql = Nothing
        End Try

    End Sub
End Class
