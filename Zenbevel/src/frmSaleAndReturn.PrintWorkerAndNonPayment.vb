' Prints a sale invoice through Crystal Reports on a background worker, and also loads a stored
' non-payment till bill into the sale form and checks stock while grid quantities are edited. The
' worker prints the sale held in the model or the current sales row. It calls
' SaleAndReturnDAL.proPrintInvoiceNew, then reads the report path, parameters and options from the
' shared application hashtable, applies database logon and parameters, and prints.
' ShowNonPaymentMasterInfo fills totals and the payment mode from the bill's first row, then calls
' GetNonPaymentSaleItems to import its lines and append a summary line to the comments.
' grdSaleReturn_UpdatingCell relies on checkStock to accept or undo quantity edits.
Imports System.Configuration
Imports System.Drawing.Printing
Imports Utility

Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region " Worker "

    ''' <summary>
    ''' Runs off the UI thread. The report settings are read from gObjMyAppHashTable only after
    ''' proPrintInvoiceNew returns, so that call has to come first.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork


        'start new code

        Dim isExporRight, isPrintRight As Boolean
        ' A right is granted when mobjControlList has any entry for the button key. Only whether
        ' the entry exists matters, not its value.
        isExporRight = IIf(mobjControlList.Item("btnExport") Is Nothing, False, True)
        isPrintRight = IIf(mobjControlList.Item("btnPrint") Is Nothing, False, True)

        Dim ObjSaleAndReturn As New Model.SaleAndReturn
        ObjSaleAndReturn.Shop.ShopID = gObjUserInfo.ShopInfo.ShopID

        ' When btnPrint is disabled the sale held in mobjModel is printed. Otherwise it is the
        ' "Invoice #" of the mobjDTSales row at mIntMoveOnRow.
        If btnPrint.Enabled = False Then
            ObjSaleAndReturn.SaleID = mobjModel.SaleID
        Else
            Dim dr As DataRow = mobjDTSales.Rows(mIntMoveOnRow)
            ObjSaleAndReturn.SaleID = dr("Invoice #")
        End If

        DAL.SaleAndReturnDAL.proPrintInvoiceNew(ObjSaleAndReturn, isPrintRight, isExporRight, False)

        ' Reason: To use different method for different reports with Multiple select options 
        ' Start Code
        strCriteriaList = CStr(Utility.gObjMyAppHashTable.Item(Utility.EnumHashTableKeyConstants.ReportCriteria))
        objHashTableParamter = DirectCast(Utility.gObjMyAppHashTable.Item(Utility.EnumHashTableKeyConstants.ReportParamHashTable), Hashtable)
        objReportViewOption = DirectCast(Utility.gObjMyAppHashTable.Item(Utility.EnumHashTableKeyConstants.ReportOptionHashTable), Hashtable)

        ' The parameter and option tables are removed once they are copied into fields, so each
        ' print needs them stored again. ReportCriteria is left in place.
        gObjMyAppHashTable.Remove(Utility.EnumHashTableKeyConstants.ReportParamHashTable)
        gObjMyAppHashTable.Remove(Utility.EnumHashTableKeyConstants.ReportOptionHashTable)

        Dim ObjReportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim strUsername As String = ConfigurationManager.AppSettings("StrUserName")
        Dim strPassword As String = ConfigurationManager.AppSettings("StrPassword")
        Dim StrDBServerName As String = ConfigurationManager.AppSettings("StrDBServerName")
        Dim StrDBName As String = ConfigurationManager.AppSettings("StrDBName")
        Dim ParamKey As String
        Dim ReportPath As String = ConfigurationManager.AppSettings("ReportPath")

        ' Each credential is used as written when it contains the given substring. Otherwise it is
        ' decrypted with SymmetricEncryption.
        If strUsername.Contains("sa") = False Then
            strUsername = SymmetricEncryption.Decrypt(strUsername, "f")
        End If
        If strPassword.Contains("selrotor") = False Then
            strPassword = SymmetricEncryption.Decrypt(strPassword, "f")
        End If

        ' The file loaded is gstrReportPath joined directly to the hashtable's "ReportPath" entry,
        ' with no separator added. For example, "C:\Reports\" and "Invoice.rpt" give
        ' "C:\Reports\Invoice.rpt".
        ReportPath = gstrReportPath

        Dim objreportconnection As New CrystalDecisions.Shared.ConnectionInfo
        ObjReportDocument.Load(ReportPath & objHashTableParamter.Item("ReportPath"))


        ' Only the first data source connection is set here. The per-table logon below covers the
        ' report's tables.
        ObjReportDocument.DataSourceConnections.Item(0).SetConnection(StrDBServerName, StrDBName, False, strPassword)
        ObjReportDocument.DataSourceConnections.Item(0).SetLogon(strUsername, strPassword)
        ' The "DataTable" entry only acts as a flag. The rows themselves always come from
        ' Utility.gReportDataTable.
        If objHashTableParamter.Item("DataTable") IsNot Nothing Then
            ObjReportDocument.SetDataSource(CType(Utility.gReportDataTable, DataTable))
        End If

        With objreportconnection
            .UserID = strUsername
            .Password = strPassword
            .ServerName = StrDBServerName
            .DatabaseName = StrDBName
        End With

        Dim mydoc As CrystalDecisions.CrystalReports.Engine.Database = ObjReportDocument.Database
        Dim ObjRegTables As CrystalDecisions.CrystalReports.Engine.Tables = mydoc.Tables
        ' Every table in the report gets the same ConnectionInfo, so all of them query the
        ' configured server and database.
        For Each ObjTable As CrystalDecisions.CrystalReports.Engine.Table In ObjRegTables

            Dim logonInfo As CrystalDecisions.Shared.TableLogOnInfo = ObjTable.LogOnInfo

            logonInfo.ConnectionInfo = objreportconnection

            ObjTable.ApplyLogOnInfo(logonInfo)
        Next
        Dim crParameterFieldDefinitions As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinitions
        Dim CrParameterValues As New CrystalDecisions.Shared.ParameterValues

        Dim crParameterFieldDefinition As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition
        Dim crParameterDiscreetValue As New CrystalDecisions.Shared.ParameterDiscreteValue

        ' Each remaining key is used as a report parameter name, and its value is applied as one
        ' discrete value. A fresh ParameterValues is built per key so values from earlier keys are
        ' not carried over.
        For Each ParamKey In objHashTableParamter.Keys
            ' These four keys are control entries, not report parameters. "ShowHeader" is not in
            ' this list, so it is also applied as a parameter of that name.
            If ParamKey <> "ReportPath" And ParamKey <> "ExportRights" And ParamKey <> "PrintRights" And ParamKey <> "DataTable" Then
                CrParameterValues = New CrystalDecisions.Shared.ParameterValues
                crParameterDiscreetValue = New CrystalDecisions.Shared.ParameterDiscreteValue
                crParameterDiscreetValue.Value = objHashTableParamter.Item(ParamKey)
                crParameterFieldDefinitions = ObjReportDocument.DataDefinition.ParameterFields
                crParameterFieldDefinition = crParameterFieldDefinitions.Item(ParamKey)
                CrParameterValues.Add(crParameterDiscreetValue)
                crParameterFieldDefinition.ApplyCurrentValues(CrParameterValues)
            End If
        Next

        ' When "ShowHeader" is present, the address flag and company name and address are set on
        ' the ReportHeader.rpt subreport. An empty Show_Report_Address setting gives True.
        If objHashTableParamter.Item("ShowHeader") Is Nothing = False Then
            Dim showReportHeader As String = GetSystemConfigurationValue("Show_Report_Header")
            Dim showAddress As String = GetSystemConfigurationValue("Show_Report_Address")
            ObjReportDocument.SetParameterValue("ShowAddress", IIf(showAddress = "", True, showAddress), "ReportHeader.rpt")
            ObjReportDocument.SetParameterValue("strCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"), "ReportHeader.rpt")
            ObjReportDocument.SetParameterValue("strCompanyAddress", GetSystemConfigurationValue("Company_Address"), "ReportHeader.rpt")

        End If
        ' End Code

        ObjReportDocument.PrintToPrinter(Val("" & Me.txtNoofCopies.Text), False, 1, 1)

        ' The copy count came from Val of txtNoofCopies, so text not starting with a number gives
        ' 0. Close and Dispose release the loaded report after printing.
        ObjReportDocument.Close()
        ObjReportDocument.Dispose()
        ObjReportDocument = Nothing
        'end new code


    End Sub

#End Region

#Region "Show help screen for keys on clicking Help Button"

    ''' <summary>
    ''' Shows the keys help modally. Any error is shown as a message instead of being raised.
    ''' </summary>
    Private Sub btnKeysHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpForKeys.Click
        Try
            Dim objfrmkeyshelp As New frmSaleAndReturnKeysHelp
            objfrmkeyshelp.ShowDialog()
            objfrmkeyshelp = Nothing
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' After the screen is unlocked, security is re-read for this form's name so that controls,
    ''' grid settings and adjustment rights follow gObjUserInfo.
    ''' </summary>
    Private Sub UiCtrlScreenLock1_GetLogIn() Handles UiCtrlScreenLock1.GetLogIn
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ApplySecurity(ModeStatus, "")
            ApplyGridSettings("")

            ' Adjustment entry is enabled when either adjustment right is set.
            If gObjUserInfo.ApplyAdjustment = True Or gObjUserInfo.ApplyOpenAdjustment Then
                txtAdjustment.Enabled = True
            Else
                txtAdjustment.Enabled = False
            End If

            ' Column 13 of GridEX1 is hidden when the control list has "HideAmountonSearch". This
            ' runs only when the grid already has rows.
            If Me.GridEX1.RowCount > 0 Then
                Dim hideAmountonSearch As Boolean = IIf(mobjControlList.Item("HideAmountonSearch") Is Nothing, False, True)
                If hideAmountonSearch = True Then
                    GridEX1.RootTable.Columns.Item(13).Visible = False
                Else
                    GridEX1.RootTable.Columns.Item(13).Visible = True
                End If
            End If
            ' CType throws unless MdiParent is an MDIParent1. The Catch turns that into a message.
            CType(Me.MdiParent, MDIParent1).SetProductInformation()

            SetUSerBaseConfiguration()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
#Region "Work Items"
    ''' <summary>
    ''' Adds a computed column that the DataTable evaluates per row, for example VAT 2.5 and QTY 4
    ''' give VatValue 10. The table passed in is changed and returned. Calling it twice on one table
    ''' throws for the duplicate column, and that error is rethrown.
    ''' </summary>
    Public Function dtWithCol(ByVal dtForCol As Data.DataTable) As Data.DataTable
        Try
            dtForCol.Columns.Add("VatValue", GetType(Double), "[VAT]*[QTY]")
            Return dtForCol
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Validates edits before they are committed. Setting e.Cancel and restoring e.InitialValue
    ''' undoes a rejected edit.
    ''' </summary>
    Private Sub grdSaleReturn_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdSaleReturn.UpdatingCell
        Try
            ' Column 13 holds the quantity that checkStock sums. Zero and non-numeric input are
            ' rejected. Otherwise only the change is checked against the SKU in column 3: from 2
            ' to 5 checks 3 more units, while a decrease is negative and always passes.
            If e.Column.Index = 13 Then
                Dim xVal As Double = 0
                ' TryParse leaves xVal at 0 for text that is not a number, so such input is
                ' rejected like zero.
                Double.TryParse(IIf(IsDBNull(e.Value), 0, e.Value), xVal)
                If xVal = 0 Then
                    e.Cancel = True
                    e.Value = e.InitialValue
                    Exit Sub
                Else
                    If checkStock(grdSaleReturn.GetRow.Cells(3).Value, IIf(IsDBNull(e.Value), 0.0, e.Value) - e.InitialValue) = False Then
                        e.Cancel = True
                        e.Value = e.InitialValue
                    End If
                End If
            End If

            'Changes for grid's deal discount
            If e.Column.Index = 9 Then
                ' Clearing column 9 restores its previous value, while clearing column 14 stores
                ' 0.
                e.Value = IIf(IsDBNull(e.Value), e.InitialValue, e.Value)
            End If

            If e.Column.Index = 14 Then
                e.Value = IIf(IsDBNull(e.Value), 0, e.Value)
            End If
            'End Changes

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Only the first row of dt is read, and an empty table changes nothing. Master fields are
    ''' filled before GetNonPaymentSaleItems loads the lines.
    ''' </summary>
    Private Sub ShowNonPaymentMasterInfo(ByVal dt As DataTable)
        Try

            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                mintPkId = 0
                Dim NonPaymentTillBillID As Long = Val(dr("Invoice #"))
                ' A null sale person becomes "No Sale Person", which is later written into the
                ' comments line.
                Dim SalePersonName As String = IIf(IsDBNull(dr("Sale Person Name")) = True, "No Sale Person", dr("Sale Person Name"))
                ' The customer's discount percentage comes from the cached customers table,
                ' matched on txtCustomer.CustomerID. With no match it is 0.
                Dim dvCustomer As DataView = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.gDTCustomers.ToString), DataTable), "[Customer ID]='" & Me.txtCustomer.CustomerID & "'", "")

                If dvCustomer.Count > 0 Then
                    Me.txtCustomer.DiscountPercentage = Math.Round(Val("" & dvCustomer(0).Item("Discount Percentage")), gintAmountRound)
                Else
                    Me.txtCustomer.DiscountPercentage = Math.Round(0, gintAmountRound)
                End If


                ' The format follows gintAmountRound. With 0 the pattern is "###,###,##0"; with 2
                ' it is "###,###,##0.00", so 1234.567 shows as "1,234.57".
                Me.txtCustomerDiscount.Text = Format(Math.Round(Val("" & dr("Customer Discount")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Me.txtMarketingDiscount.Text = Format(Math.Round(Val("" & dr("Marketing Discount Total")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                ' The marketing discount box is checked only when the bill's marketing discount
                ' total is non-zero.
                Me.chkMarketDiscount.Checked = IIf(Val("" & dr("Marketing Discount Total")) = 0, False, True)
                Me.txtAdjustment.Text = Format(Math.Round(Val("" & dr("Adjustment Total")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Me.txtVAT.Text = Format(Math.Round(Val("" & dr("VAT")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))


                Me.txtNetTotal.Text = Format(Math.Round(Val("" & dr("Net Total")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                ' An empty Invoice Type gives False. Any other value is converted to Boolean for
                ' the checkbox.
                Me.chkCPDiscount.Checked = IIf("" & dr("Invoice Type").ToString = "", False, dr("Invoice Type"))

                Me.ddlCreditCard.SelectedValue = 0
                Me.grpPaymentMode.Enabled = True

                ' Cash is chosen when there is no card ID and the bill is not flagged as a credit
                ' sale. A null credit flag counts as not credit.
                If IsDBNull(dr("Credit Card ID")) = True And (Not IsDBNull(dr("Is Credit Sale")) AndAlso CBool(dr("Is Credit Sale")) = True) = False Then
                    Me.optCash.Checked = True
                    Me.txtCash.Text = Format(Math.Round(Val(dr("Customer Cash").ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    Me.txtBalance.Text = Format(Math.Round(Val(dr("Customer Balance").ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Else
                    ' A positive card ID selects card payment unless the bill is a mix sale.
                    If Val("" & dr("Credit Card ID")) > 0 AndAlso (IsDBNull(dr("Is mix Sale")) OrElse CBool(dr("Is mix Sale")) = False) Then
                        Me.optCreditCard.Checked = True
                        ddlCreditCard.SelectedValue = dr("Credit Card ID")
                        Me.txtCash.Text = Format(Math.Round(Val(dr("Customer Cash").ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                        Me.txtBalance.Text = Format(Math.Round(Val(dr("Customer Balance").ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    Else
                        ' A credit sale still shows the bill's customer cash and balance.
                        If Not IsDBNull(dr("Is Credit Sale")) AndAlso CBool(dr("Is Credit Sale")) = True Then
                            Me.optCredit.Checked = True
                            Me.txtCash.Text = Format(Math.Round(Val(dr("Customer Cash").ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                            Me.txtBalance.Text = Format(Math.Round(Val(dr("Customer Balance").ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                        ElseIf Not IsDBNull(dr("Is mix Sale")) AndAlso CBool(dr("Is mix Sale")) = True Then
                            ' For a mix sale, txtCash shows the cash amount and txtBalance the
                            ' card amount. The payment group is locked so the split can't be
                            ' switched.
                            Me.optCashCredit.Checked = True
                            Me.ddlCreditCard.SelectedValue = dr("Credit Card ID")
                            Me.txtCash.Text = Format(Math.Round(Val(dr("Cash Amount").ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                            Me.txtBalance.Text = Format(Math.Round(Val(dr("Card Amount").ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                            Me.grpPaymentMode.Enabled = False
                        End If
                    End If
                End If
                ' Items are loaded last, so the grid and net total are rebuilt after the master
                ' fields are set.
                GetNonPaymentSaleItems(NonPaymentTillBillID, SalePersonName)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Appends the bill's lines to the grid's existing DataTable, totals their Qty, rebinds the
    ''' grid and adds a summary line to txtComments.
    ''' </summary>
    Private Sub GetNonPaymentSaleItems(ByVal NonPaymentTillBillID As Long, Optional ByVal saleperson As String = "")
        Try

            mobjDTSaleItems = grdSaleReturn.DataSource
            Dim objdt As DataTable = DAL.NonPaymentTillDAL.GetSaleItems(gObjUserInfo.ShopInfo.ShopID, NonPaymentTillBillID)
            Dim TotalQty As Integer = 0

            For Each dr As DataRow In objdt.Rows
                ' Set on the source row before ImportRow so the imported copy carries 0 instead of
                ' the stored bill's line ID.
                dr("Sale Line Item ID") = 0
                mobjDTSaleItems.ImportRow(dr)
                TotalQty = TotalQty + dr("Qty")
            Next

            ' The structure is cleared and retrieved again after rebinding. ApplyGridSettings then
            ' runs because the columns are rebuilt, and GetNetTotalValue recomputes totals from
            ' the new rows.
            grdSaleReturn.ClearStructure()
            grdSaleReturn.DataSource = mobjDTSaleItems
            grdSaleReturn.RetrieveStructure()
            grdSaleReturn.MoveLast()
            ApplyGridSettings("")
            GetNetTotalValue()

            Dim SBNoPayment As New Text.StringBuilder
            ' The line is bill ID, sale person and total quantity, separated by six spaces and
            ' ending in a newline. When comments exist, the limit counts only the current text
            ' plus the ID's digits: 245 characters with ID 12345 gives 250, which is still
            ' appended.
            If txtComments.Text.Trim.Length > 0 Then
                If (txtComments.Text.Length + NonPaymentTillBillID.ToString.Length) <= 250 Then
                    SBNoPayment.AppendLine(NonPaymentTillBillID & "      " & saleperson & "      " & TotalQty)
                    txtComments.Text = txtComments.Text & SBNoPayment.ToString
                End If
            Else
                SBNoPayment.AppendLine(NonPaymentTillBillID & "      " & saleperson & "      " & TotalQty)
                txtComments.Text = txtComments.Text & SBNoPayment.ToString
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' A negative QtyToAdd, meaning a reduction, always passes. Otherwise the shop's current stock
    ''' for the SKU is fetched and compared with the grid's total for that SKU plus QtyToAdd, in
    ''' block mode or warning mode.
    ''' </summary>
    Public Function checkStock(ByVal skuId As Integer, ByVal QtyToAdd As Double) As Boolean
        Try
            If QtyToAdd < 0 Then
                Return True
            End If

            Dim currentStock As Double
            currentStock = DAL.ProductItemDAL.GetCurrentSKUStock(gObjUserInfo.ShopInfo.ShopID, skuId)
            ' In block mode the edit is refused when stock would go below zero. For example, stock
            ' 10 plus 2 in the copy gives 12; with 8 already in the grid, adding 5 needs 13, so it
            ' is blocked.
            If IIf(GetSystemConfigurationValue("Block_Negative_Inventory_Sale") = "True", True, False) = True Then
                Dim stockInForm As Double = 0
                For Each xRow As Janus.Windows.GridEX.GridEXRow In grdSaleReturn.GetRows
                    If xRow.Cells(3).Value = skuId Then
                        stockInForm = stockInForm + xRow.Cells(13).Text
                    End If
                Next
                ' Quantities in column 13 of mobjDTSaleItemsCopy for the same SKU are added to the
                ' available stock before comparing.
                If (Not mobjDTSaleItemsCopy Is Nothing) AndAlso mobjDTSaleItemsCopy.Rows.Count > 0 Then
                    For Each xRow As DataRow In mobjDTSaleItemsCopy.Rows
                        If xRow(3).ToString = skuId Then
                            currentStock = currentStock + Val(xRow(13).ToString)
                        End If
                    Next
                End If
                If currentStock < stockInForm + QtyToAdd Then
                    ShowInformationMessage(GetMessageString("gMsgBlockNegitiveInventorySale"))
                    Return False
                Else
                    Return True
                End If
            End If
            ' In warning mode the copy is not added. A shortfall is shown as currentStock minus
            ' the needed quantity, for example 10 - 13 gives -3, and True is still returned.
            If GetSystemConfigurationValue("IsShowShopInvMsg") = True Then
                Dim stockInForm As Double = 0
                For Each xRow As Janus.Windows.GridEX.GridEXRow In grdSaleReturn.GetRows
                    If xRow.Cells(3).Value = skuId Then
                        stockInForm = stockInForm + xRow.Cells(13).Text
                    End If
                Next

                If currentStock < stockInForm + QtyToAdd Then
                    ShowInformationMessage(GetMessageString("gMsgRequiredQtyNotAvailable") & currentStock - Val(stockInForm + QtyToAdd))
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
