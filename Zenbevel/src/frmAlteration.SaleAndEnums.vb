' Builds and saves a one-line sale for a customer order or alteration payment, recalculates
' detail-grid line totals, and handles several search-tab and entry-tab events. MarkNewSale fills
' the form-level mobjSaleModel from the receipt text, payment option buttons and the current
' user's shop. It adds at most one item, whose SKU comes from system configuration, and passes the
' model to SaleAndReturnDAL.Add. ReCalc_TotalPrice rewrites each detail row's total and then calls
' GetTotal. The enums below serve as column and tab indexes, so their values must match the column
' order of the grids' data sources and the tab order.
Partial Public Class frmAlteration
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    ''' <summary>
    ''' Returns whatever SaleAndReturnDAL.Add reports; any exception, including a bad receipt amount
    ''' or configuration value, is rethrown to the caller. The alteration argument is used only to
    ''' build ExternalRefID.
    ''' </summary>
    Private Overloads Function MarkNewSale(ByVal objAlteration As Model.CustomerAlteration) As Boolean
        Try

            'Instantiate new sales and return model
            mobjSaleModel = New Model.SaleAndReturn

            'Set the already available data
            With mobjSaleModel
                .SaleID = 0
                .POSInvoiceNo = CStr(0)
                .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                .SaleDateTime = DAL.CBOCollectionDAL.GetServerDateTime
                .CreditCard.CreditCardID = CInt(Me.cboCreditCard.SelectedValue)
                ' Commas are stripped before Val, so "1,250.50" becomes 1250.5, and empty text
                ' gives 0.
                .NetTotal = Val(txtNewReceipt.Text.Replace(",", ""))
                .UserInfo.UserID = gObjUserInfo.UserID
                .UserInfo.POSCode = gObjUserInfo.POSCode
                .Customer.MemberName = ""
                ' The shop ID and the order/alteration ID are joined with a dash, so shop 3 with
                ' ID 57 gives "3-57".
                .ExternalRefID = gObjUserInfo.ShopInfo.ShopID & "-" & objAlteration.OrderAltrationID
                .ExternalRefType = IIf(optNewOrder.Checked, "Order", "Alteration")

                ' If neither payment option is checked, TransactionType keeps whatever value the
                ' new model started with.
                If optCash.Checked Then
                    .TransactionType = frmAlteration.EnumSaleTransactionType.Cash
                ElseIf optCreditCard.Checked Then
                    .TransactionType = frmAlteration.EnumSaleTransactionType.CreditCard
                End If

                ' The full receipt goes into exactly one bucket, credit card or cash, and any
                ' state other than credit card counts as cash. BalanceAmount is always zero here.
                If optCreditCard.Checked Then
                    .BalanceAmount = 0
                    .CreditCardAmount = Val(txtNewReceipt.Text.Replace(",", ""))
                    .CashAmount = 0
                Else
                    .CreditCardAmount = 0
                    .BalanceAmount = 0
                    .CashAmount = Val(txtNewReceipt.Text.Replace(",", ""))
                End If

                ' Comments are cut to their first 250 characters.
                .Comments = Microsoft.VisualBasic.Left(txtDescription.Text, 250)
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.ScreenTitle = "Order And Alteration"
                .ActivityLog.UserID = gObjUserInfo.UserID
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
            End With

            Dim dblTotalNewCharges As Double

            ' Unlike the Val calls above, CDbl throws on non-numeric text, and the Catch rethrows
            ' that exception to the caller.
            If txtNewReceipt.Text <> "" Then
                dblTotalNewCharges = CDbl(txtNewReceipt.Text)
            Else
                dblTotalNewCharges = 0
            End If

            Dim intSKUID As Integer

            ' The SKU is chosen by the same option button that sets ExternalRefType. CInt throws
            ' if the configured value is not numeric.
            If optNewOrder.Checked = True Then
                intSKUID = CInt(Utility.Utility.GetSystemConfigurationValue("Customer_Order_SKUID"))
            Else
                intSKUID = CInt(Utility.Utility.GetSystemConfigurationValue("Customer_Alteration_SKUID"))
            End If

            ' A positive charge becomes one unit at that price. A negative charge, such as -200,
            ' becomes quantity -1 at price 200, so the line still totals -200. A zero charge adds
            ' no item, and the sale is saved with an empty item list.
            If dblTotalNewCharges > 0 Then
                Dim objSaleItem As New Model.SaleAndReturnItems(0, intSKUID, 1, dblTotalNewCharges, 0)

                Dim dblDiscountedPrice As Double = 0
                With objSaleItem
                    .ProductBatchNo = 0
                    dblDiscountedPrice = 0
                    .ProductUnitDiscount = 0
                    .ProductDiscountID = 0
                End With

                'Add sale item detail in the list
                mobjSaleModel.ListOfSaleItems.Add(objSaleItem)
            ElseIf dblTotalNewCharges < 0 Then
                'add the item like "Customer Credited " which will increase the sale total by credited amount
                Dim objSaleItem As New Model.SaleAndReturnItems(0, intSKUID, -1, -dblTotalNewCharges, 0)

                Dim dblDiscountedPrice As Double = 0
                With objSaleItem
                    .ProductBatchNo = 0
                    dblDiscountedPrice = 0
                    .ProductUnitDiscount = 0
                    .ProductDiscountID = 0
                End With

                'Add sale item detail in the list
                mobjSaleModel.ListOfSaleItems.Add(objSaleItem)
            End If

            Dim status As String = ""
            ' Only the Boolean returned by Add decides this method's result.
            If (New DAL.SaleAndReturnDAL).Add(mobjSaleModel, Utility.Utility.EnumActions.Save, status, "") = True Then
                Return True
            Else

                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Each row's total is (unit price - unit discount) * quantity, so (100 - 10) * 3 = 270.
    ''' GetTotal runs only after every row is rewritten. A data source that is not a DataTable, or a
    ''' null cell, ends in an error message.
    ''' </summary>
    Private Sub ReCalc_TotalPrice()
        Try
            Dim table As DataTable

            table = CType(grdDetailEntry.DataSource, DataTable)

            For Each row As DataRow In table.Rows
                row.Item(EnumGridDtlEntry.TotalPrice) = (CDbl(row.Item(EnumGridDtlEntry.UnitPrice)) - CDbl(row.Item(EnumGridDtlEntry.Sale_Unit_Disc))) * row.Item(EnumGridDtlEntry.Qty)
            Next

            GetTotal()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pops up the selected order data in alteration tab.
    ''' </summary>
    Private Sub btnCopyNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyNew.Click
        Try
            ' Nothing is copied when the grid is empty or when the current row's type equals
            ' RowType value 4.
            If grdAllRecords.RowCount = 0 Then Exit Sub
            If grdAllRecords.GetRow.RowType = CType(4, Janus.Windows.GridEX.RowType) Then Exit Sub

            ' The reset runs before the fields are filled, so the selected row's customer details
            ' and comments win over anything ReSetControls sets on these boxes.
            TabOrderSearch.SelectTab(EnumTabPages.pgCustomerAlter)
            ReSetControls("")

            StrStatus = "Open"
            txtCustomer.Text = grdAllRecords.GetValue(EnumGridSearch.CustomerName).ToString
            txtAddress.Text = grdAllRecords.GetValue(EnumGridSearch.CustomerAddress).ToString
            txtPhone.Text = grdAllRecords.GetValue(EnumGridSearch.CustomerContactNo).ToString
            txtDescription.Text = grdAllRecords.GetValue(EnumGridSearch.Comments).ToString

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowOpenOrder.CheckedChanged
        Try
            ' Showing open orders disables the status, reference-range, type and date filter
            ' groups, and unchecking re-enables them. Exceptions are ignored.
            If chkShowOpenOrder.Checked = True Then
                grpOrderStatus.Enabled = False
                grpOrderStatus.Enabled = False
                grpRefRange.Enabled = False
                grpOrderType.Enabled = False
                grpSearchDates.Enabled = False
            Else
                grpOrderStatus.Enabled = True
                grpOrderStatus.Enabled = True
                grpRefRange.Enabled = True
                grpOrderType.Enabled = True
                grpSearchDates.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn3Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3Print.Click
        Try
            ' An empty result grid shows a message instead of printing.
            If grdAllRecords.RecordCount = 0 Then
                ShowInformationMessage(GetMessageString("gMsgNoRecordFoundForPrint"))
                Exit Sub
            End If

            PrintReport(True)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtPhone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPhone.KeyPress
        Try
            ' Setting Handled suppresses the key, so typed input is limited to single digits and
            ' backspace.
            If (e.KeyChar <> Microsoft.VisualBasic.ChrW(Keys.Back)) AndAlso (Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "^\d$")) Then
                e.Handled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub UiCtrlCustomerCode1_GetCustomer(ByVal sender As uiCtrlCustomerCode) Handles UiCtrlCustomerCode1.GetCustomer
        Try
            ' A non-empty code copies the control's customer name. Clearing the code also resets
            ' CustomerID to 0 and empties the name box.
            If UiCtrlCustomerCode1.Text.Length >= 1 Then
                txtCustomer.Text = UiCtrlCustomerCode1.CustomerName
            Else
                UiCtrlCustomerCode1.CustomerID = 0
                txtCustomer.Text = String.Empty
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Joins the customer code and name with a comma, so code "A1" and name "X" give "A1,X".
    ''' </summary>
    Public Function ConcatString() As String
        Try
            Dim lstr As String = ""
            lstr = UiCtrlCustomerCode1.Text
            lstr = lstr & "," & txtCustomer.Text

            Return lstr

        Catch ex As Exception

        End Try
    End Function

    Private Enum EnumFillModalFor As Integer
        UPDATEBALANCE = 0
        CLOSEORDER = 1
        TIMEBARRED = 2
    End Enum

    ''' <summary>
    ''' These values index the detail grid's DataTable columns. ReCalc_TotalPrice reads Qty,
    ''' UnitPrice and Sale_Unit_Disc and writes TotalPrice through them.
    ''' </summary>
    Private Enum EnumGridDtlEntry As Integer
        SalelinetemID = 0
        OrderAltrationDtlID = 1
        ShopID = 2
        OrderAltrationID = 3
        ItemName = 4
        Qty = 5
        UnitPrice = 6
        Garment = 7
        Fabric = 8
        Occasion = 9
        Embroidery = 10
        Instructions = 11
        TotalPrice = 12
        Sale_Item_ID = 13
        Sale_Disc_ID = 14
        Sale_Unit_Disc = 15
        Delete = 16
    End Enum

    ''' <summary>
    ''' These values are the column indexes that the search grid's GetValue uses when btnCopyNew
    ''' copies a row.
    ''' </summary>
    Private Enum EnumGridSearch As Integer
        OrderAltrationID = 0
        ShopName = 1
        RefNo = 2
        OrderNo = 3
        OrderDate = 4
        TryDate = 5
        DeliveryDate = 6
        CustomerName = 7
        CustomerAddress = 8
        CustomerContactNo = 9
        TotalAmount = 10
        AdvanceReceived = 11
        RefType = 12
        status = 13
        Comments = 14
        BalanceAmount = 15
        PaymentModeForAdvance = 16
        CreditCardIDForAdvance = 17
        PaymentModeForBalance = 18
        CreditCardIDForBalance = 19
        ClearAtShopDate = 20
        ClearAtShopComments = 21
        TimeBarredDate = 22
        TimeBarredComments = 23
    End Enum

    ''' <summary>
    ''' MarkNewSale stores these values in the sale model's TransactionType.
    ''' </summary>
    Public Enum EnumSaleTransactionType As Integer
        Cash = 1
        CreditCard = 2
    End Enum

    ''' <summary>
    ''' These values are tab indexes passed to TabOrderSearch.SelectTab.
    ''' </summary>
    Private Enum EnumTabPages As Integer
        pgCustomerAlter = 0
        pgCustomerSearch = 1
    End Enum

    Private Enum OrderType As Integer
        Alteration = 0
        Order = 1
    End Enum
End Class
