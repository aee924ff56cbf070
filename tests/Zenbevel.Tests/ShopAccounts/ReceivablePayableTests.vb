Imports System.Windows.Forms

' A-05 payable and receivable (rptReceivableandPayable): Generate puts each customer of the chosen
' shop with a closing there (closing + credit sales + payments - receipts since) and each supplier
' (closing + credit purchases - payments + returns since) into tbReceivableandPayable.
Public Class ReceivablePayableTests

    <Fact>
    Public Sub BalancesSinceTheLastClosingsAreWritten()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim strCustomer As String = TestHelpers.Unique("Test customer ")
        ' A member of the shop who is allowed credit; the unique name is how the balance row is
        ' found afterwards.
        Dim intMember As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblMemberInfo (member_no, shop_id, member_name, allow_credit) VALUES (1, " & intShopID & ", '" & strCustomer & "', 1) SELECT SCOPE_IDENTITY()"))
        ' The closing ten days back is the starting point; only movements after it are added.
        ShopAccountData.Scalar("INSERT INTO tblMemberClosing (member_id, closing_date, closing_balance, shop_id) VALUES (" & intMember & ", '" & Format(Date.Today.AddDays(-10), "yyyy-MM-dd") & "', 1000, " & intShopID & ")")
        ' A credit sale of 500 two days ago raises what the customer owes.
        ShopAccountData.Scalar("INSERT INTO tblSales (shop_id, sale_id, sale_date, member_id, isCreditSale, pos_code, NT_amount) VALUES (" & intShopID & ", 1, '" & Format(Date.Today.AddDays(-2), "yyyy-MM-dd") & "', " & intMember & ", 1, 'POS1', 500)")
        ' A receipt of 300 yesterday lowers it: 1000 + 500 - 300 = 1200.
        ShopAccountData.Scalar("INSERT INTO tblMemberReceipts (transaction_type, shop_id, member_id, amount, transaction_date) VALUES ('CustReceipt', " & intShopID & ", " & intMember & ", 300, '" & Format(Date.Today.AddDays(-1), "yyyy-MM-dd") & "')")
        Dim strSupplier As String = TestHelpers.Unique("Test supplier ")
        Dim intSupplier As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblDefSuppliers (field_name, field_code, sort_order) VALUES ('" & strSupplier & "', '" & TestHelpers.Unique("S") & "', 1) SELECT SCOPE_IDENTITY()"))
        ' The supplier's closing of 300 ten days back.
        ShopAccountData.Scalar("INSERT INTO tblSupplierClosingBalance (supplier_id, closing_date, closing_balance) VALUES (" & intSupplier & ", '" & Format(Date.Today.AddDays(-10), "yyyy-MM-dd") & "', 300)")
        ' A credit invoice of 2000 with adjustment 0 for this shop.
        Dim intInvoice As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblSupplierInvoice (invoice_date, supplier_id, shop_id, invoice_no, invoice_amount, adjustment_amount, payment_mode, sales_tax) VALUES ('" & Format(Date.Today.AddDays(-5), "yyyy-MM-dd") & "', " & intSupplier & ", " & intShopID & ", 'SA', 2000, 0, 'Credit', 0) SELECT SCOPE_IDENTITY()"))
        ' A purchase of 2000 tied to the invoice, a payment of 500 and a return stored as -100,
        ' all three days back, after the closing.
        For Each strEntry As String In New String() {"'Purchase', " & intInvoice & ", 2000", "'Payment', 0, 500", "'Return', 0, -100"}
            ShopAccountData.Scalar("INSERT INTO tblSupplierAccounts (transaction_type, transaction_id, amount, tranaction_date, supplier_id, shop_id) VALUES (" & strEntry & ", '" & Format(Date.Today.AddDays(-3), "yyyy-MM-dd") & "', " & intSupplier & ", " & intShopID & ")")
        Next
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()

        Using frm As New Zenbevel.rptReceivableandPayable
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlShop").SelectedValue = intShopID
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Empty(ShopAccountForms.Messages)
            ' Generate opens a report viewer; the last one opened is disposed so it does not stay
            ' open for later tests.
            Application.OpenForms.OfType(Of Zenbevel.rptViewer)().Last().Dispose()
        End Using
        ' Rows are found by type and the unique names: 1200 for the customer, and for the vendor
        ' 300 + 2000 - 500 + (-100) = 1700, the 2000 purchase counting once.
        Assert.Equal(1200D, CDec(ShopAccountData.Row("SELECT Show_Balance FROM tbReceivableandPayable WHERE Insert_Type = 'Customer' AND Show_Name = '" & strCustomer & "'")(0)))
        Assert.Equal(1700D, CDec(ShopAccountData.Row("SELECT Show_Balance FROM tbReceivableandPayable WHERE Insert_Type = 'Vendor' AND Show_Name = '" & strSupplier & "'")(0)))
    End Sub

    ''' <summary>
    ''' A credit invoice whose adjustment was never entered (NULL) counts in full in its vendor's
    ''' balance; the shop has no customers, so the net sent to the report is the payable alone.
    ''' </summary>
    <Fact>
    Public Sub CreditInvoiceWithoutAdjustmentCountsAndTheNetIsThePayableAlone()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim strSupplier As String = TestHelpers.Unique("Test supplier ")
        Dim intSupplier As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblDefSuppliers (field_name, field_code, sort_order) VALUES ('" & strSupplier & "', '" & TestHelpers.Unique("S") & "', 1) SELECT SCOPE_IDENTITY()"))
        ShopAccountData.Scalar("INSERT INTO tblSupplierClosingBalance (supplier_id, closing_date, closing_balance) VALUES (" & intSupplier & ", '" & Format(Date.Today.AddDays(-10), "yyyy-MM-dd") & "', 300)")
        ' adjustment_amount NULL rather than 0 is the case under test: the invoice must still
        ' count in full.
        ShopAccountData.Scalar("INSERT INTO tblSupplierInvoice (invoice_date, supplier_id, shop_id, invoice_no, invoice_amount, adjustment_amount, payment_mode, sales_tax) VALUES ('" & Format(Date.Today.AddDays(-5), "yyyy-MM-dd") & "', " & intSupplier & ", " & intShopID & ", 'SA', 2000, NULL, 'Credit', 0)")
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()

        Dim strText As String
        Using frm As New Zenbevel.rptReceivableandPayable
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlShop").SelectedValue = intShopID
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Empty(ShopAccountForms.Messages)
            strText = TestHelpers.ShownReportText()
        End Using
        ' 300 + 2000 = 2300, with no payments or returns since the closing.
        Assert.Equal(2300D, CDec(ShopAccountData.Row("SELECT Show_Balance FROM tbReceivableandPayable WHERE Insert_Type = 'Vendor' AND Show_Name = '" & strSupplier & "'")(0)))
        ' No customer row carries a balance, so the report's net is the vendor total alone.
        Assert.Equal(0D, CDec(ShopAccountData.Row("SELECT ISNULL(SUM(Show_Balance), 0) FROM tbReceivableandPayable WHERE Insert_Type = 'Customer'")(0)))
        ' Rounded to whole units and required to be nonzero, so the total comparison below matches
        ' a real amount.
        Dim dblPayable As Double = Math.Round(CDbl(ShopAccountData.Row("SELECT ISNULL(SUM(Show_Balance), 0) FROM tbReceivableandPayable WHERE Insert_Type = 'Vendor'")(0)))
        Assert.NotEqual(0.0, dblPayable)
        ' The report text has a line beginning strTotal,; Substring(9) drops that prefix and the
        ' quotes around the value are trimmed before parsing with the invariant culture.
        Dim strTotal As String = strText.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("strTotal,"))
        ' The shown total is compared with the payable without its sign.
        Assert.Equal(Math.Abs(dblPayable), Double.Parse(strTotal.Substring(9).Trim(""""c), Globalization.CultureInfo.InvariantCulture))
    End Sub

End Class
