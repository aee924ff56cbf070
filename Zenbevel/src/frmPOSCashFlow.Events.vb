Imports Zenbevel.DAL

Partial Public Class frmPOSCashFlow
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

#Region "Page Level variables"

#End Region

#Region "Methods"
    ''' <summary>
    ''' Builds the settings table for the POS cash flow report and stores it in
    ''' Utility.gObjMyAppHashTable under the ReportHashTable key. The layout follows reportcheck.
    ''' The header and address flags come from the system configuration, the print and export rights
    ''' from mobjControlList, and the till and company values from the grid's current row and the
    ''' configuration. Any exception goes back to the caller.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim HashTableForReport As System.Collections.Hashtable
            Dim objPOSCashFlow As New DAL.POSCashFlowManagementDAL
            HashTableForReport = New Collections.Hashtable
            ' reportcheck is set just before CallReport: False by btnPOSCashFlow and True by
            ' btnPOSCashFlow3inch. True picks the 3-inch layout.
            If reportcheck = False Then
                HashTableForReport.Add("ReportPath", ("\Shop Activiites\crptPosCashFlowClientReport.rpt"))
            Else
                HashTableForReport.Add("ReportPath", ("\Shop Activiites\crptPosCashFlowClientReport3inch.rpt"))
            End If
            ' Convert.ToBoolean on a string accepts "True" or "False" in any case. Any other text,
            ' such as an empty setting, throws FormatException, which the Catch passes back to the
            ' caller.
            If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then
                HashTableForReport.Add("ShowHeader", True)
            Else
                HashTableForReport.Add("ShowHeader", False)
            End If
            If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Address").ToString) = True Then
                HashTableForReport.Add("ShowAddress", True)
            Else
                HashTableForReport.Add("ShowAddress", False)
            End If
            ' NameValueCollection.Item returns Nothing for a key it does not hold. So the right
            ' depends only on whether the button's name is in the list. Unlike ShowHeader, the
            ' rights go in as the strings "True" and "False", not as Booleans.
            If mobjControlList.Item("btnPrint") Is Nothing Then
                HashTableForReport.Add("PrintRights", "False")
            Else
                HashTableForReport.Add("PrintRights", "True")
            End If
            If mobjControlList.Item("btnExport") Is Nothing Then
                HashTableForReport.Add("ExportRights", "False")
            Else
                HashTableForReport.Add("ExportRights", "True")

            End If

            ' Cell 16 is the position of GridCol.colPOSName, so the report gets the till code of
            ' the selected row. The shop comes from the shop list rather than from the row.
            HashTableForReport.Add("strPosCode", grdAllRecords.GetRow.Cells(16).Text)
            HashTableForReport.Add("strShopId", UilstShop.SelectedIDs)
            HashTableForReport.Add("strCompanyName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
            HashTableForReport.Add("StrCompanyAddress", Utility.GetSystemConfigurationValue("Company_Address"))


            ' The table is handed over through the shared application table, keyed by
            ' ReportHashTable. Button2_Click adds under the same key, so each reader of that key
            ' finds whichever table was stored there.
            Utility.gObjMyAppHashTable.Add(Utility.EnumHashTableKeyConstants.ReportHashTable, HashTableForReport)

        Catch ex As Exception
            ' Throw ex rethrows the caught exception to the caller of this method.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Each member's value is the zero-based index of a grid column: colSDRID is 0 and
    ''' colClosingBalance is 21. fillObjects and btnSave_Click use these values directly as cell
    ''' indexes. Adding or moving a member shifts every index after it. The literal indexes used
    ''' elsewhere in this class match these positions: 2 is colShopID, 14 colTransactionTime, 15
    ''' colShiftName and 16 colPOSName.
    ''' </summary>
    Private Enum GridCol
        colSDRID
        colPrint
        colShopID
        colShop
        colSDRDate
        colPC5000
        colPC1000
        colPC500
        colPC100
        colPC50
        colPC20
        colPC10
        colPCOther
        colPoMSG
        colTransactionTime
        colShiftName
        colPOSName

        colSubmittedCash
        colSystemCash
        colPhysicalCash
        colCashDifference

        colClosingBalance
    End Enum
#End Region

#Region "Events"
    ''' <summary>
    ''' And, unlike AndAlso, evaluates both tests. The Then branch is empty, so only the Else does
    ''' anything: with no rows or no current row, the user is told there is nothing to report and
    ''' the handler stops.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPOSCashFlow.Click
        If grdAllRecords.RowCount > 0 And grdAllRecords.GetRow Is Nothing = False Then

        Else
            ShowInformationMessage(GetMessageString("gMsgNothinginReport"))
            Exit Sub
        End If
        ' False selects the standard layout in FunAddReportPramaters.
        reportcheck = False
        CallReport()
    End Sub

    ''' <summary>
    ''' Builds a sales-by-product query for the selected shift and opens the shift inventory report
    ''' on it. The shift covers sales after the till's previous closing, as returned by
    ''' funGetLastClosing, up to and including the row's transaction time. The shop is the row's
    ''' cell 2 and the till is cell 16.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShiftSalesReport.Click
        If grdAllRecords.RowCount > 0 And grdAllRecords.GetRow Is Nothing = False Then

        Else
            ShowInformationMessage(GetMessageString("gMsgNothinginReport"))
            Exit Sub
        End If


        'Code for shift inventory repot

        Dim str As String = ""
        Dim objPOSCashFlow As New DAL.POSCashFlowManagementDAL

        ' This is a plain string comparison, so only the exact text "True" selects the
        ' product-number-only form. Any other value builds the composite code.
        If Utility.GetSystemConfigurationValue("product_code_only") = "True" Then
            ' Product code is the product number alone, so sizes and combinations of one product
            ' merge into one line per unit price. ShiftUser is the logged-in user, not the till of
            ' the row. Times use "yyyy-MM-dd hh:mm:ss tt", a 12-hour clock with AM/PM: 14:05:00
            ' becomes "02:05:00 PM".
            str = " SELECT TOP (100) PERCENT '" & grdAllRecords.GetRow.Cells(15).Text & "' AS ShiftName, '" & gObjUserInfo.UserName & "' AS ShiftUser, '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "' AS ShiftDate, " & _
              " tblDefProducts.Product_number AS ProductCode, tblDefProducts.item_name AS ProductName, SUM(ISNULL(tblSalesLineItems.qty, 0)) AS Qty, tblSalesLineItems.Unit_price " & _
            " FROM tblSales INNER JOIN " & _
                      " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN " & _
                      " tblProductItem ON tblProductItem.Product_Item_ID = tblSalesLineItems.Product_Item_ID INNER JOIN " & _
                      " tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
                      " tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                      " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
            " WHERE  (tblSales.shop_id IN ('" & grdAllRecords.GetRow.Cells(2).Text & "' ) AND" & _
               " (tblSales.pos_code = '" & grdAllRecords.GetRow.Cells(16).Text & "') AND (tblSales.sale_date > '" & objPOSCashFlow.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND tblSales.sale_date <= '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "')) GROUP BY tblDefProducts.Product_number, tblDefProducts.item_name, tblSalesLineItems.Unit_price "

        Else
            ' Same window and filters as above, but ProductCode is product number, size code and
            ' combination code joined by hyphens, for example "P10-M-RED". The GROUP BY repeats
            ' the same expression, so each size and combination at each unit price gives its own
            ' line.
            str = " SELECT TOP (100) PERCENT '" & grdAllRecords.GetRow.Cells(15).Text & "'  AS ShiftName, '" & gObjUserInfo.UserName & "'  AS ShiftUser, '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "' AS ShiftDate, " & _
                " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
                " tblDefProducts.item_name AS ProductName, SUM(ISNULL(tblSalesLineItems.qty, 0)) AS Qty," & _
                " tblSalesLineItems.Unit_price " & _
            " FROM tblSales INNER JOIN  tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN  tblProductItem ON tblProductItem.Product_Item_ID = tblSalesLineItems.Product_Item_ID INNER JOIN  tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
            " tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
            " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
            " WHERE (dbo.tblSales.shop_id IN ('" & grdAllRecords.GetRow.Cells(2).Text & "' )) AND (dbo.tblSales.sale_date <= '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "' ) AND (dbo.tblSales.sale_date > '" & objPOSCashFlow.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & "' ) AND tblSales.pos_code = '" & grdAllRecords.GetRow.Cells(16).Text & "' " & _
            " GROUP BY tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code," & _
            " tblDefProducts.item_name, tblSalesLineItems.Unit_price "
        End If

        ' The query text is passed to ReportShiftInventory before the report table is filled and
        ' the viewer is opened.
        objPOSCashFlow.ReportShiftInventory(str)

        Dim HashTableForReport As New Collections.Hashtable()
        ' This table has a fixed report path and, unlike FunAddReportPramaters, no PrintRights or
        ' ExportRights entries.
        HashTableForReport.Add("ReportPath", ("\Shop Activiites\crptShiftInventoryDetails.rpt"))
        If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then
            HashTableForReport.Add("ShowHeader", True)
        Else
            HashTableForReport.Add("ShowHeader", False)
        End If
        If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Address").ToString) = True Then
            HashTableForReport.Add("ShowAddress", True)
        Else
            HashTableForReport.Add("ShowAddress", False)
        End If

        HashTableForReport.Add("strCompanyName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
        HashTableForReport.Add("StrCompanyAddress", Utility.GetSystemConfigurationValue("Company_Address"))

        Utility.gObjMyAppHashTable.Add(Utility.EnumHashTableKeyConstants.ReportHashTable, HashTableForReport)

        ' Show opens the viewer without blocking, so this handler returns at once. The viewer
        ' takes this form's caption.
        Dim frmRpt As New rptViewer()
        frmRpt.Text = Me.Text
        frmRpt.Show()


    End Sub

    ''' <summary>
    ''' Reloads only when the date really changed since it was last recorded. oldDateValue is
    ''' updated after the reload. fillObjects and btnNew_Click also set it whenever they change the
    ''' date in code, so their changes do not count as edits here.
    ''' </summary>
    Private Sub dtSDRDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtSDRDate.Validated
        If oldDateValue <> dtSDRDate.Value Then
            UilstShop_SelectedIndexChaned(Nothing, Nothing)
            oldDateValue = dtSDRDate.Value
        End If
    End Sub

    ''' <summary>
    ''' The grid is emptied before the range check. When From is later than To it stays empty and
    ''' only the message shows. Setting dtToDate.Value in code, as btnSave_Click does, also raises
    ''' this handler if the value differs.
    ''' </summary>
    Private Sub dtToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToDate.ValueChanged
        grdAllRecords.DataSource = Nothing
        If dtFromDate.Value > dtToDate.Value Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
        Else
            ShowResult()
        End If
    End Sub
    ''' <summary>
    ''' Both branches refresh the list. The pickers are only disabled, so they keep their values for
    ''' when the box is cleared again.
    ''' </summary>
    Private Sub chkALL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkALL.CheckedChanged
        If chkALL.Checked = True Then
            dtFromDate.Enabled = False
            dtToDate.Enabled = False
            ShowResult()
        Else
            dtFromDate.Enabled = True
            dtToDate.Enabled = True
            ShowResult()
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handles dtFromDate.ValueChanged, so it runs on every change of the
    ''' From date, with the same check as the To date's handler.
    ''' </summary>
    Private Sub dtFromDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtFromDate.ValueChanged
        grdAllRecords.DataSource = Nothing
        If dtFromDate.Value > dtToDate.Value Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
        Else
            ShowResult()
        End If
    End Sub

    ''' <summary>
    ''' Returns the next SDR_ID of the selected shop as a number of at least five digits. When the
    ''' shop has reports with a highest id of 41, MAX + 1 gives 42 and the result is "00042". Past
    ''' 99999 the format simply prints all the digits, so 123456 stays "123456".
    ''' </summary>
    Public Function GetShiftCode() As String

        Dim ShiftCode As String
        Dim strSQL As String = ""
        Dim objDBL As New DALReports

        Try
            ' The shop ID goes into the query in quotes. MAX over a shop with no rows yields NULL,
            ' not an empty result.
            strSQL = " SELECT MAX (SDR_ID) + 1  FROM tblShopDailyReport  WHERE  (Shop_id = '" & UilstShop.SelectedIDs & "') "
            Dim dtrReader As DataRow
            dtrReader = objDBL.ReturnDataRow(strSQL, Nothing)
            ' The DBNull test must come before the comparison with 0. A shop with no reports thus
            ' starts at "00001", as does a result of 0.
            If IsDBNull(dtrReader(0)) = True Then
                ShiftCode = Format(1, "00000")
            ElseIf dtrReader(0) = 0 Then
                ShiftCode = Format(1, "00000")
            Else
                ShiftCode = Format(dtrReader(0), "00000")
            End If

        Catch ex As Exception
            ' Throw without an argument keeps the original stack trace. Because of it, the Return
            ' below is reached only when ShiftCode was assigned.
            Throw
        Finally
            strSQL = Nothing
            objDBL = Nothing
        End Try
        Return ShiftCode
    End Function

    ''' <summary>
    ''' Sums the selected shift's non-POS-cash account transactions by head, over the same window as
    ''' the reports. Positive amounts go into the dblGlobal_From fields and negative ones into the
    ''' dblGlobal_To fields. It needs a current grid row, since the time and the till come from
    ''' cells 14 and 16.
    ''' </summary>
    Private Sub gettingOtherCashFlows()

        Dim intCount As Integer
        Dim ObjPOSClosing As New DAL.ShopDailyPOSClosing
        Dim objPOSCashFlow As New DAL.POSCashFlowManagementDAL
        Dim strSQL As String
        Dim dT As DataTable
        ' Unlike in GetShiftCode, the shop ID is placed here without quotes, so the query only
        ' works when SelectedIDs holds a number. HAVING keeps just the Head Office, Bank Account
        ' and Other heads after grouping.
        strSQL = " SELECT tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount) AS FromAmount " & _
         " FROM tblDefAccountHeads INNER JOIN tblAccountTransactions ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id " & _
         " WHERE tblAccountTransactions.amount > 0  AND tblAccountTransactions.shop_id = " & UilstShop.SelectedIDs & " AND tblAccountTransactions.transaction_time <= '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "' And transaction_time > '" & objPOSCashFlow.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & "'  AND (tblAccountTransactions.pos_code = '" & grdAllRecords.GetRow.Cells(16).Text & "') AND (Credit_for <> 'POS CASH') " & _
         " GROUP BY tblDefAccountHeads.field_name " & _
         " HAVING tblDefAccountHeads.field_name = 'Head Office' " & _
         " OR tblDefAccountHeads.field_name = 'Bank Account' " & _
         " OR tblDefAccountHeads.field_name = 'Other' "
        ' ObjPOSClosing runs the incoming query, and the second query below reuses the same dT
        ' variable.
        dT = ObjPOSClosing.GetAll(strSQL)

        ' Grouping by field_name gives each head at most one row. A head with no transactions in
        ' the window has no row, so its field keeps whatever value it held before this call. For
        ' example, a Head Office row with FromAmount 1500 sets dblGlobal_FromHOAccount to 1500.
        For intCount = 0 To dT.Rows.Count - 1
            If dT.Rows(intCount)("field_name") = "Head Office" Then
                If IsDBNull(dT.Rows(intCount)("FromAmount")) = True Then
                    dblGlobal_FromHOAccount = 0
                Else
                    dblGlobal_FromHOAccount = dT.Rows(intCount)("FromAmount")
                End If
            End If


            If dT.Rows(intCount)("field_name") = "Bank Account" Then
                If IsDBNull(dT.Rows(intCount)("FromAmount")) = True Then
                    dblGlobal_FromBankAccount = 0
                Else
                    dblGlobal_FromBankAccount = dT.Rows(intCount)("FromAmount")
                End If
            End If


            If dT.Rows(intCount)("field_name") = "Other" Then
                If IsDBNull(dT.Rows(intCount)("FromAmount")) = True Then
                    dblGlobal_FromOtherAccount = 0
                Else
                    dblGlobal_FromOtherAccount = dT.Rows(intCount)("FromAmount")
                End If
            End If

        Next

        ' Same window and heads, but only amounts below zero, so each ToAmount is negative.
        ' Transfers of -200 and -300 to the bank give -500 in dblGlobal_ToBankAccount.
        strSQL = "SELECT tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount) AS ToAmount " & _
 "FROM tblDefAccountHeads INNER JOIN tblAccountTransactions ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id " & _
  "WHERE tblAccountTransactions.amount < 0 AND tblAccountTransactions.shop_id = " & UilstShop.SelectedIDs & " AND tblAccountTransactions.transaction_time <= '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "' And transaction_time > '" & objPOSCashFlow.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & "'  AND " & _
 "(tblAccountTransactions.pos_code = '" & grdAllRecords.GetRow.Cells(16).Text & "') AND (Credit_for <> 'POS CASH') " & _
 " GROUP BY tblDefAccountHeads.field_name " & _
 "HAVING tblDefAccountHeads.field_name = 'Head Office'" & _
 " OR tblDefAccountHeads.field_name = 'Bank Account'" & _
 " OR tblDefAccountHeads.field_name = 'Other'"
        dT = ObjPOSClosing.GetAll(strSQL)

        ' As with the inflows, each head found overwrites its field and a missing head leaves its
        ' field unchanged.
        For intCount = 0 To dT.Rows.Count - 1
            If dT.Rows(intCount)("field_name") = "Head Office" Then
                If IsDBNull(dT.Rows(intCount)("ToAmount")) = True Then
                    dblGlobal_ToHOAccount = 0
                Else
                    dblGlobal_ToHOAccount = dT.Rows(intCount)("ToAmount")
                End If
            End If


            If dT.Rows(intCount)("field_name") = "Bank Account" Then
                If IsDBNull(dT.Rows(intCount)("ToAmount")) = True Then
                    dblGlobal_ToBankAccount = 0
                Else
                    dblGlobal_ToBankAccount = dT.Rows(intCount)("ToAmount")
                End If
            End If


            If dT.Rows(intCount)("field_name") = "Other" Then
                If IsDBNull(dT.Rows(intCount)("ToAmount")) = True Then
                    dblGlobal_ToOtherAccount = 0
                Else
                    dblGlobal_ToOtherAccount = dT.Rows(intCount)("ToAmount")
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Same guard as the standard report. True makes FunAddReportPramaters pick the 3-inch layout.
    ''' </summary>
    Private Sub btnPOSCashFlow3inch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPOSCashFlow3inch.Click

        If grdAllRecords.RowCount > 0 And grdAllRecords.GetRow Is Nothing = False Then

        Else
            ShowInformationMessage(GetMessageString("gMsgNothinginReport"))
            Exit Sub
        End If
        reportcheck = True
        CallReport()

    End Sub

#Region "Entry and Navigation"

    ''' <summary>Empties every entry box of the shift: note counts, their amounts, the totals and the message.</summary>
    Private Sub ClearObjects()
        ' txtSystemCash is not in the list. Its text stays until fillObjects or
        ' ShowSystemCalculation writes it again.
        For Each txt As TextBox In New TextBox() {txtPhysicalCash5000, txtPhysicalCash1000, txtPhysicalCash500, txtPhysicalCash100, txtPhysicalCash50, txtPhysicalCash20, txtPhysicalCash10, txtPhysicalCashOthher, _
                                                  txtPhysicalCash5000Amount, txtPhysicalCash1000Amount, txtPhysicalCash500Amount, txtPhysicalCash100Amount, txtPhysicalCash50Amount, txtPhysicalAmmount20, txtPhysicalCash10Amount, txtPhysicalCashOtherAmount, _
                                                  txtPhysicalCash, txtCashSubmitted, txtClosingBalance, txtCash, txtCashDifference, txtMessage}
            txt.Text = String.Empty
        Next
    End Sub

    ''' <summary>
    ''' Shows the shift of the grid's current row: its date, note counts and their amounts,
    ''' message, submitted, system and physical cash, difference and closing balance (the columns
    ''' of ShowResult), and leaves the form browsing, with New and Delete available.
    ''' </summary>
    Public Sub fillObjects()
        ' There is nothing to show without a current row. Non-record rows of the Janus grid, such
        ' as group rows, are skipped as well, because their cells are not shift values.
        If grdAllRecords.RowCount <= 0 OrElse grdAllRecords.GetRow Is Nothing Then Exit Sub
        If grdAllRecords.GetRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Exit Sub
        ClearObjects()
        With grdAllRecords.GetRow
            ' The date is set in code, so oldDateValue is updated next. Otherwise the Validated
            ' handler would take it for a user edit and reload the list.
            dtSDRDate.Value = CDate(.Cells(GridCol.colSDRDate).Value)
            oldDateValue = dtSDRDate.Value
            ' Prefixing "" turns a DBNull or Nothing cell into "", which Val reads as 0. Val takes
            ' only the leading number, so "12" gives 12 and an empty cell gives 0.
            txtPhysicalCash5000.Text = Val("" & .Cells(GridCol.colPC5000).Value)
            txtPhysicalCash1000.Text = Val("" & .Cells(GridCol.colPC1000).Value)
            txtPhysicalCash500.Text = Val("" & .Cells(GridCol.colPC500).Value)
            txtPhysicalCash100.Text = Val("" & .Cells(GridCol.colPC100).Value)
            txtPhysicalCash50.Text = Val("" & .Cells(GridCol.colPC50).Value)
            txtPhysicalCash20.Text = Val("" & .Cells(GridCol.colPC20).Value)
            txtPhysicalCash10.Text = Val("" & .Cells(GridCol.colPC10).Value)
            txtPhysicalCashOthher.Text = Val("" & .Cells(GridCol.colPCOther).Value)
            txtMessage.Text = "" & .Cells(GridCol.colPoMSG).Value
            ' The handler runs only after all eight counts are in place. The stored totals
            ' assigned below then take precedence over anything it writes into the same boxes.
            txtPhysicalCash5000_LostFocus(Nothing, Nothing)
            ' dbSystemCash holds the row's stored figure, so a later ShowCashBalances compares the
            ' counted cash against this value until ShowSystemCalculation replaces it.
            dbSystemCash = Val("" & .Cells(GridCol.colSystemCash).Value)
            txtSystemCash.Text = Format(dbSystemCash, AmountFormat)
            txtCashSubmitted.Text = Format(Val("" & .Cells(GridCol.colSubmittedCash).Value), AmountFormat)
            txtCash.Text = Format(Val("" & .Cells(GridCol.colPhysicalCash).Value), AmountFormat)
            txtCashDifference.Text = Format(Val("" & .Cells(GridCol.colCashDifference).Value), AmountFormat)
            txtClosingBalance.Text = Format(Val("" & .Cells(GridCol.colClosingBalance).Value), AmountFormat)
        End With
        ApplySecurity(Utility.EnumDataMode.Update, "")
    End Sub

    ''' <summary>The amount format of the rounding setting: "0" or "0.00" and so on.</summary>
    Private ReadOnly Property AmountFormat() As String
        Get
            ' With gintAmountRound 2 the format is "0.00", and with 0 it is "0". IIf evaluates
            ' both branches, so New String is built even when the count is 0, which is harmless
            ' because it then yields "". For example, a count of 3 gives "0.000", and
            ' Format(12.3456, "0.000") is "12.346".
            Return IIf(Utility.Utility.gintAmountRound = 0, "0", "0." & New String("0"c, Utility.Utility.gintAmountRound))
        End Get
    End Property

    ''' <summary>
    ''' The till's system cash at the shift date, worked out as the save works it out: the
    ''' closing balance left at its last shift plus its cash transactions since then. The
    ''' difference and the closing balance follow from the physical and submitted cash.
    ''' </summary>
    Public Sub ShowSystemCalculation()
        Try
            ' With no shop selected nothing is worked out, and the system cash keeps its last
            ' value.
            If UilstShop.SelectedIDs = "" Then Exit Sub
            Dim intShopID As Integer = CInt(Val(UilstShop.SelectedIDs))
            Dim objDAL As New DAL.POSCashFlowManagementDAL
            ' The opening balance and the transactions since the last closing are looked up for
            ' the logged-in user's till, not for the till of the grid row. Errors are shown to the
            ' user rather than thrown.
            dbSystemCash = objDAL.GettingPOSOpeningBal(dtSDRDate.Value, gObjUserInfo.POSCode, intShopID) _
                + objDAL.GettingTotalTransactionValueAfterLastClosing(intShopID, dtSDRDate.Value, CDate(objDAL.funGetMaxPOSDate(intShopID, gObjUserInfo.POSCode)), gObjUserInfo.POSCode)
            txtSystemCash.Text = Format(dbSystemCash, AmountFormat)
            ' ShowCashBalances must run after dbSystemCash is set, since the difference depends on
            ' it.
            ShowCashBalances()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Physical cash less system cash is the difference; physical cash less the cash submitted
    ''' is the closing balance the till keeps.
    ''' </summary>
    Private Sub ShowCashBalances()
        ' Val of an empty box is 0. With physical cash 5000, system cash 4800 and 3000 submitted,
        ' the difference is 200 and the closing balance is 2000, shown as "200.00" and "2000.00"
        ' with two decimals.
        txtCash.Text = Format(Val(txtPhysicalCash.Text), AmountFormat)
        txtCashDifference.Text = Format(Val(txtPhysicalCash.Text) - dbSystemCash, AmountFormat)
        txtClosingBalance.Text = Format(Val(txtPhysicalCash.Text) - Val(txtCashSubmitted.Text), AmountFormat)
    End Sub

    Private Sub txtPhysicalCash_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhysicalCash.TextChanged
        ShowCashBalances()
    End Sub

    ''' <summary>
    ''' Submitted cash is applied when the box is left, not on each keystroke, unlike physical cash.
    ''' </summary>
    Private Sub txtCashSubmitted_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashSubmitted.LostFocus
        ShowCashBalances()
    End Sub

    ''' <summary>Show System Cash shows the system cash, the counted cash and their difference.</summary>
    Private Sub chkSystemCash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSystemCash.CheckedChanged
        fraSysCash.Visible = chkSystemCash.Checked
    End Sub

    ''' <summary>
    ''' Another shop, or another shift date, lists that shop's shifts again and works out the system
    ''' cash anew; while a new shift is being entered its boxes are kept.
    ''' </summary>
    Private Sub UilstShop_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles UilstShop.SelectedIndexChaned
        Try
            ' While the form loads, or before the rights list exists, the change is ignored.
            ' dtSDRDate_Validated also calls this handler, with Nothing arguments.
            If blnLoad OrElse mobjControlList Is Nothing Then Exit Sub
            ' An enabled Save button marks a new shift in progress. It is read before the list is
            ' refreshed, and it decides whether the boxes are refilled or kept.
            Dim blnEntering As Boolean = btnSave.Enabled
            ShowResult()
            If Not blnEntering Then
                If grdAllRecords.RowCount > 0 Then
                    fillObjects()
                Else
                    ClearObjects()
                End If
            End If
            ' This runs in both modes. When browsing, it comes after fillObjects, so the row's
            ' stored system cash, difference and closing balance are replaced by freshly
            ' worked-out figures.
            ShowSystemCalculation()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>New (Ctrl+N) starts a shift closing at the server's time, with empty counts.</summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Try
            ClearObjects()
            ' The server's clock is used, not the local one. oldDateValue is matched so that the
            ' Validated handler does not reload the list.
            dtSDRDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
            oldDateValue = dtSDRDate.Value
            ApplySecurity(Utility.EnumDataMode.Add, "")
            ' The date must be set first, because the calculation reads dtSDRDate.Value.
            ShowSystemCalculation()
            txtPhysicalCash5000.Focus()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Save (Ctrl+S) checks and, once confirmed, saves the shift and lists the shifts again; Delete
    ''' (Ctrl+D) checks the current shift may go and, once confirmed, deletes it.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click
        ' One handler serves Save and Delete, and the sender decides which. Save works out the
        ' totals before validating them, and its confirmation defaults to Yes. Delete's
        ' confirmation defaults to No.
        Try
            If sender Is btnSave Then
                CalculateTotals()
                If IsValidate(Utility.EnumDataMode.New) Then
                    If ShowConfirmationMessage(GetMessageString("gMsgSaveAssurance"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Save()
                        ' If the new time differs, setting dtToDate raises its ValueChanged
                        ' handler, which may refresh the list before the ShowResult call below.
                        dtToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
                        ShowResult()
                        If grdAllRecords.RowCount > 0 Then
                            ' The saved shift is shown: this till's row of the new shift id.
                            For intRow As Integer = 0 To grdAllRecords.RowCount - 1
                                ' Val compares ids numerically, so "00042" matches 42. If no row
                                ' matches, the current row is unchanged and fillObjects shows that
                                ' row instead.
                                If grdAllRecords.GetRow(intRow).Cells(GridCol.colPOSName).Text = gObjUserInfo.POSCode AndAlso Val(grdAllRecords.GetRow(intRow).Cells(GridCol.colSDRID).Text) = Val(mobjModel.SDRID) Then
                                    grdAllRecords.Row = intRow
                                    Exit For
                                End If
                            Next
                            fillObjects()
                        Else
                            ClearObjects()
                            ' With nothing listed, the form returns to browsing with empty boxes.
                            ApplySecurity(Utility.EnumDataMode.Update, "")
                        End If
                    End If
                End If
            ElseIf sender Is btnDelete Then
                ' Delete needs a current row, and it does nothing when the list is empty.
                If grdAllRecords.RowCount <= 0 OrElse grdAllRecords.GetRow Is Nothing Then Exit Sub
                If IsValidate(Utility.EnumDataMode.Delete) Then
                    If ShowConfirmationMessage(GetMessageString("gMsgDeleteConfirm_PrdForm"), MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Delete()
                        ShowResult()
                        If grdAllRecords.RowCount > 0 Then
                            fillObjects()
                        Else
                            ClearObjects()
                            ' When the last shift has gone, the form is put in Delete mode with
                            ' empty boxes.
                            ApplySecurity(Utility.EnumDataMode.Delete, "")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>Cancel drops the shift being entered and shows the current row again.</summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ClearObjects()
            ApplySecurity(Utility.EnumDataMode.Update, "")
            ' With no shift listed, the system cash is worked out again for the empty form.
            If grdAllRecords.RowCount > 0 Then fillObjects() Else ShowSystemCalculation()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>First, Previous, Next and Last move through the listed shifts; the grid shows each.</summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        ' Previous on the first row and Next on the last row leave the row as it is. fillObjects
        ' still runs without checking the Save button, so moving during an entry replaces its
        ' boxes and returns the form to browsing.
        Try
            If grdAllRecords.RowCount <= 0 Then Exit Sub
            If sender Is btnFirst Then
                grdAllRecords.Row = 0
            ElseIf sender Is btnPrevious Then
                If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
            ElseIf sender Is btnNext Then
                If grdAllRecords.Row < grdAllRecords.RowCount - 1 Then grdAllRecords.Row = grdAllRecords.Row + 1
            ElseIf sender Is btnLast Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
            fillObjects()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        Try
            ' While a new shift is being entered, the Save button is enabled and selection changes
            ' are ignored, so the entry boxes are not overwritten. The row must also lie within
            ' the listed rows.
            If blnLoad OrElse mobjControlList Is Nothing OrElse btnSave.Enabled Then Exit Sub
            If grdAllRecords.Row >= 0 AndAlso grdAllRecords.Row <= grdAllRecords.RowCount - 1 Then fillObjects()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>A click on the row already selected shows that shift again, after a New or a Cancel.</summary>
    Private Sub grdAllRecords_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdAllRecords.MouseDown
        Try
            ' A click on an enabled grid with rows refills the boxes without checking the Save
            ' button. Clicking the grid during an entry therefore discards the entry.
            If grdAllRecords.Enabled AndAlso grdAllRecords.RowCount > 0 AndAlso grdAllRecords.Row >= 0 Then fillObjects()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#End Region

End Class
