Imports Zenbevel.DAL

Partial Public Class frmPOSCashFlow
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

#Region "Page Level variables"

#End Region

#Region "Methods"
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim HashTableForReport As System.Collections.Hashtable
            Dim objPOSCashFlow As New DAL.POSCashFlowManagementDAL
            HashTableForReport = New Collections.Hashtable
            If reportcheck = False Then
                HashTableForReport.Add("ReportPath", ("\Shop Activiites\crptPosCashFlowClientReport.rpt"))
            Else
                HashTableForReport.Add("ReportPath", ("\Shop Activiites\crptPosCashFlowClientReport3inch.rpt"))
            End If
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

            HashTableForReport.Add("strPosCode", grdAllRecords.GetRow.Cells(16).Text)
            HashTableForReport.Add("strShopId", UilstShop.SelectedIDs)
            HashTableForReport.Add("strCompanyName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
            HashTableForReport.Add("StrCompanyAddress", Utility.GetSystemConfigurationValue("Company_Address"))


            Utility.gObjMyAppHashTable.Add(Utility.EnumHashTableKeyConstants.ReportHashTable, HashTableForReport)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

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
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPOSCashFlow.Click
        If grdAllRecords.RowCount > 0 And grdAllRecords.GetRow Is Nothing = False Then

        Else
            ShowInformationMessage(GetMessageString("gMsgNothinginReport"))
            Exit Sub
        End If
        reportcheck = False
        CallReport()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShiftSalesReport.Click
        If grdAllRecords.RowCount > 0 And grdAllRecords.GetRow Is Nothing = False Then

        Else
            ShowInformationMessage(GetMessageString("gMsgNothinginReport"))
            Exit Sub
        End If


        'Code for shift inventory repot

        Dim str As String = ""
        Dim objPOSCashFlow As New DAL.POSCashFlowManagementDAL

        If Utility.GetSystemConfigurationValue("product_code_only") = "True" Then
            str = " SELECT TOP (100) PERCENT '" & grdAllRecords.GetRow.Cells(15).Text & "' AS ShiftName, '" & gObjUserInfo.UserName & "' AS ShiftUser, '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "' AS ShiftDate, " & _
              " tblDefProducts.Product_number AS ProductCode, tblDefProducts.item_name AS ProductName, SUM(ISNULL(tblSalesLineItems.qty, 0)) AS Qty, tblSalesLineItems.Unit_price " & _
            " FROM tblSales INNER JOIN " & _
                      " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN " & _
                      " tblProductItem ON tblProductItem.Product_Item_ID = tblSalesLineItems.Product_Item_ID INNER JOIN " & _
                      " tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
                      " tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                      " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
            " WHERE  (tblSales.shop_id IN ('" & grdAllRecords.GetRow.Cells(2).Text & "' ) AND" & _
               " (tblSales.pos_code = '" & grdAllRecords.GetRow.Cells(16).Text & "') AND (tblSales.sale_date BETWEEN '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "' AND  '" & objPOSCashFlow.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & "')) GROUP BY tblDefProducts.Product_number, tblDefProducts.item_name, tblSalesLineItems.Unit_price "

        Else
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

        objPOSCashFlow.ReportShiftInventory(str)

        Dim HashTableForReport As New Collections.Hashtable()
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

        Dim frmRpt As New rptViewer()
        frmRpt.Text = Me.Text
        frmRpt.Show()


    End Sub

    Private Sub dtSDRDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtSDRDate.Validated
        If oldDateValue <> dtSDRDate.Value Then
            UilstShop_SelectedIndexChaned(Nothing, Nothing)
            oldDateValue = dtSDRDate.Value
        End If
    End Sub

    Private Sub dtToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToDate.ValueChanged
        grdAllRecords.DataSource = Nothing
        If dtFromDate.Value > dtToDate.Value Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
        Else
            ShowResult()
        End If
    End Sub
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

    Private Sub dtFromDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtFromDate.ValueChanged
        grdAllRecords.DataSource = Nothing
        If dtFromDate.Value > dtToDate.Value Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
        Else
            ShowResult()
        End If
    End Sub

    Public Function GetShiftCode() As String

        Dim ShiftCode As String
        Dim strSQL As String = ""
        Dim objDBL As New DALReports

        Try
            strSQL = " SELECT MAX (SDR_ID) + 1  FROM tblShopDailyReport  WHERE  (Shop_id = '" & UilstShop.SelectedIDs & "') "
            Dim dtrReader As DataRow
            dtrReader = objDBL.ReturnDataRow(strSQL, Nothing)
            If IsDBNull(dtrReader(0)) = True Then
                ShiftCode = Format(1, "00000")
            ElseIf dtrReader(0) = 0 Then
                ShiftCode = Format(1, "00000")
            Else
                ShiftCode = Format(dtrReader(0), "00000")
            End If

        Catch ex As Exception

        Finally
            strSQL = Nothing
            objDBL = Nothing
        End Try
        Return ShiftCode
    End Function

    Private Sub gettingOtherCashFlows()

        Dim intCount As Integer
        Dim ObjPOSClosing As New DAL.ShopDailyPOSClosing
        Dim objPOSCashFlow As New DAL.POSCashFlowManagementDAL
        Dim strSQL As String
        Dim dT As DataTable
        strSQL = " SELECT tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount) AS FromAmount " & _
         " FROM tblDefAccountHeads INNER JOIN tblAccountTransactions ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id " & _
         " WHERE tblAccountTransactions.amount > 0  AND tblAccountTransactions.shop_id = " & UilstShop.SelectedIDs & " AND tblAccountTransactions.transaction_time <= '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "' And transaction_time > '" & objPOSCashFlow.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & "'  AND (tblAccountTransactions.pos_code = '" & grdAllRecords.GetRow.Cells(16).Text & "') AND (Credit_for <> 'POS CASH') " & _
         " GROUP BY tblDefAccountHeads.field_name " & _
         " HAVING tblDefAccountHeads.field_name = 'Head Office' " & _
         " OR tblDefAccountHeads.field_name = 'Bank Account' " & _
         " OR tblDefAccountHeads.field_name = 'Other' "
        dT = ObjPOSClosing.GetAll(strSQL)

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

        strSQL = "SELECT tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount) AS ToAmount " & _
 "FROM tblDefAccountHeads INNER JOIN tblAccountTransactions ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id " & _
  "WHERE tblAccountTransactions.amount < 0 AND tblAccountTransactions.shop_id = " & UilstShop.SelectedIDs & " AND tblAccountTransactions.transaction_time <= '" & Format(grdAllRecords.GetRow.Cells(14).Value, "yyyy-MM-dd hh:mm:ss tt") & "' And transaction_time > '" & objPOSCashFlow.funGetLastClosing(UilstShop.SelectedIDs, grdAllRecords.GetRow.Cells(16).Text, Nothing, Format(CDate(grdAllRecords.GetRow.Cells(14).Value), "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd hh:mm:ss tt") & "'  AND " & _
 "(tblAccountTransactions.pos_code = '" & grdAllRecords.GetRow.Cells(16).Text & "') AND (Credit_for <> 'POS CASH') " & _
 " GROUP BY tblDefAccountHeads.field_name " & _
 "HAVING tblDefAccountHeads.field_name = 'Head Office'" & _
 " OR tblDefAccountHeads.field_name = 'Bank Account'" & _
 " OR tblDefAccountHeads.field_name = 'Other'"
        dT = ObjPOSClosing.GetAll(strSQL)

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

    Private Sub btnPOSCashFlow3inch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPOSCashFlow3inch.Click

        If grdAllRecords.RowCount > 0 And grdAllRecords.GetRow Is Nothing = False Then

        Else
            ShowInformationMessage(GetMessageString("gMsgNothinginReport"))
            Exit Sub
        End If
        reportcheck = True
        CallReport()

    End Sub

#End Region

End Class
