Imports DAL
Imports Model
Imports System.Windows.Forms

' The shop account screens whose rules live in the screen itself: the shop accounting transaction screen
' (an expense is saved as money going out, an income entry may not be negative) and the account
' heads screen (a head saved from the screen, the system heads read only) and the account ledger
' (opening balance, the entries of the range and the closing balance).
Public Class ScreenTests

    <Fact>
    Public Sub ExpenseIsSavedAsMoneyOutWhateverSignIsTyped()
        ' Each screen test works on a new shop and signs in for it, and signing in also starts
        ' noting message boxes.
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objExpense As AccountHead = ShopAccountData.NewHead("Expense", intShopID)
        ShopAccountForms.SignIn(intShopID)
        ' Using disposes the form at the end, after Save has written the entry.
        Using frm As New Zenbevel.frmShopAccountingTransaction
            frm.Show()
            ' Picks the expense head in the charge-to list. The amount is then typed as a positive
            ' 250.
            TestHelpers.Ctl(Of ComboBox)(frm, "cboChargeToAccount").SelectedValue = objExpense.AccountID
            TestHelpers.Ctl(Of TextBox)(frm, "txtAmount").Text = "250"
            TestHelpers.Ctl(Of TextBox)(frm, "txtComments").Text = "Test screen"
            frm.Save()
        End Using
        ' SignIn turns save confirmations off, so any message here would be an error or a
        ' validation text.
        Assert.Empty(ShopAccountForms.Messages)
        ' The stored amount is -250: the screen turns an expense into money going out, whatever
        ' sign was typed.
        Assert.Equal(-250D, CDec(ShopAccountData.Row("SELECT amount FROM tblAccountTransactions WHERE shop_id = " & intShopID & " AND account_id = " & objExpense.AccountID)(0)))
    End Sub

    <Fact>
    Public Sub NegativeIncomeEntryIsRefused()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objIncome As AccountHead = ShopAccountData.NewHead("Income", intShopID)
        ShopAccountForms.SignIn(intShopID)
        Using frm As New Zenbevel.frmShopAccountingTransaction
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "cboChargeToAccount").SelectedValue = objIncome.AccountID
            ' A negative amount on an income head, with no comments typed.
            TestHelpers.Ctl(Of TextBox)(frm, "txtAmount").Text = "-80"
            frm.Save()
        End Using
        ' The one message shown is the income amount validation text. It is read through
        ' Utility.GetMessageString, so the test follows the loaded language.
        Assert.Equal(New String() {Utility.GetMessageString("MsgIncomeAcctAmtValidation")}, ShopAccountForms.Messages.ToArray())
        ' Row returns Nothing when no row matches, so no entry of any head was saved for the shop.
        Assert.Null(ShopAccountData.Row("SELECT amount FROM tblAccountTransactions WHERE shop_id = " & intShopID))
    End Sub

    <Fact>
    Public Sub HeadSavedFromTheScreenAndSystemHeadsReadOnly()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        ShopAccountForms.SignIn(intShopID)
        Dim strName As String = TestHelpers.Unique("Test screen head ")
        Using frm As New Zenbevel.frmDefAccountHeads
            frm.Show()
            ' Clears the form into its new-record state before the fields are filled.
            frm.ReSetControls()
            TestHelpers.Ctl(Of TextBox)(frm, "txtName").Text = strName
            TestHelpers.Ctl(Of TextBox)(frm, "txtCode").Text = strName
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlAccountType").SelectedValue = "Income"
            Assert.True(frm.Save())

            ' The list is reloaded, in the screen and in the program's account heads list.
            Dim drHead() As DataRow = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.AccountHeadsTable.ToString), DataTable).Select("[Account Name] = '" & strName & "'")
            Assert.Single(drHead)
            Assert.Equal("Income", drHead(0)("Account Type"))

            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            ' Selects the Cash Sales row by the name in cell 1. Setting grd.Row loads that head
            ' into the fields.
            For intRow As Integer = 0 To grd.RowCount - 1
                If grd.GetRow(intRow).Cells(1).Value.ToString = "Cash Sales" Then grd.Row = intRow
            Next
            Assert.Equal("Cash Sales", TestHelpers.Ctl(Of TextBox)(frm, "txtName").Text)
            ' Cash Sales is a system head, so update and delete stay disabled while it is shown.
            Assert.False(TestHelpers.Ctl(Of Button)(frm, "btnUpdate").Enabled)
            Assert.False(TestHelpers.Ctl(Of Button)(frm, "btnDelete").Enabled)
        End Using
        Assert.Empty(ShopAccountForms.Messages)
    End Sub

    <Fact>
    Public Sub LedgerShowsOpeningEntriesOfTheRangeAndClosing()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objHead As AccountHead = ShopAccountData.NewHead("Income", intShopID)
        ' An entry ten days back lands before the range and makes up the opening. The two entries
        ' of today fall inside the range.
        ShopAccountData.AddEntry(intShopID, objHead.AccountID, 1000, Date.Today.AddDays(-10))
        ShopAccountData.AddEntry(intShopID, objHead.AccountID, 500, Date.Today.AddHours(9))
        ShopAccountData.AddEntry(intShopID, objHead.AccountID, -200, Date.Today.AddHours(10))
        ShopAccountForms.SignIn(intShopID)
        Using frm As New Zenbevel.frmAccountLedger
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlAccount").SelectedValue = objHead.AccountID
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = Date.Today.AddDays(-1)
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = Date.Today
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateButton").PerformClick()
            Assert.Empty(ShopAccountForms.Messages)
            ' The opening is the 1000 entered before yesterday.
            Assert.Equal("1000", TestHelpers.Ctl(Of TextBox)(frm, "txtOpening").Text)
            Assert.Equal(2, TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").RowCount)
            ' The closing is 1000 + 500 - 200 = 1300: the opening plus the two rows of the range.
            Assert.Equal("1300", TestHelpers.Ctl(Of TextBox)(frm, "txtClosing").Text)
        End Using
    End Sub

    <Fact>
    Public Sub LedgerShowsTheSameFiguresUnderADayFirstCulture()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objHead As AccountHead = ShopAccountData.NewHead("Income", intShopID)
        ' Fixed March dates: the 4 March entry lies before the 14-to-20 range and gives the
        ' opening, and the two 20 March entries fall inside the range.
        ShopAccountData.AddEntry(intShopID, objHead.AccountID, 1000, New Date(2025, 3, 4))
        ShopAccountData.AddEntry(intShopID, objHead.AccountID, 500, New Date(2025, 3, 20, 9, 0, 0))
        ShopAccountData.AddEntry(intShopID, objHead.AccountID, -200, New Date(2025, 3, 20, 10, 0, 0))
        ShopAccountForms.SignIn(intShopID)
        ' Keeps the thread's culture so it can be put back after the test.
        Dim objCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' en-GB writes dates day first, so the ledger must give the same figures when dates are
        ' formatted that way.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Using frm As New Zenbevel.frmAccountLedger
                frm.Show()
                TestHelpers.Ctl(Of ComboBox)(frm, "ddlAccount").SelectedValue = objHead.AccountID
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = New Date(2025, 3, 14)
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = New Date(2025, 3, 20)
                TestHelpers.Ctl(Of Button)(frm, "btnGenerateButton").PerformClick()
                Assert.Empty(ShopAccountForms.Messages)
                Assert.Equal("1000", TestHelpers.Ctl(Of TextBox)(frm, "txtOpening").Text)
                Assert.Equal(2, TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").RowCount)
                Assert.Equal("1300", TestHelpers.Ctl(Of TextBox)(frm, "txtClosing").Text)
            End Using
        Finally
            ' Restored in Finally, so a failed assertion does not leave later tests on this thread
            ' in en-GB.
            Threading.Thread.CurrentThread.CurrentCulture = objCulture
        End Try
    End Sub

End Class
