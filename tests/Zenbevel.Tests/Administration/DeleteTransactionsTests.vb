Imports System.Data.SqlClient
Imports System.Windows.Forms

' The data deletion utility (frmDeleteTransactions): before deleting, Get Transactions counts for
' each shop what would go, the transactions up to the day before the shop's last closed physical
' audit on or before the till date.
Public Class DeleteTransactionsTests

    ''' <summary>Get Transactions for the shop, non-replicated, till the end of 2000 (with the sale count when blnSale); the shop's row.</summary>
    Private Shared Function Preview(ByVal intShop As Integer, ByRef blnDeleteEnabled As Boolean, Optional ByVal blnSale As Boolean = False) As DataRow
        ' Builds a preview for a single selected shop with a till date of 2000-12-31. Messages is
        ' cleared before the click and must still be empty afterwards, so any message box fails
        ' the calling test. One shop gives exactly one count row.
        Using frm As New Zenbevel.frmDeleteTransactions
            frm.Show()
            TestHelpers.Ctl(Of RadioButton)(frm, "OptNonReplicated").Checked = True
            TestHelpers.Ctl(Of CheckBox)(frm, "chkDeleteSale").Checked = blnSale
            TestHelpers.Ctl(Of RadioButton)(frm, "optSelectedShops").Checked = True
            TestHelpers.Ctl(Of ComboBox)(frm, "cboShops").SelectedValue = intShop
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpDeleteUpTo").Value = New Date(2000, 12, 31)
            AdministrationEnv.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "BtnGetTransaction").PerformClick()
            Assert.Empty(AdministrationEnv.Messages)
            ' Reads whether Delete was enabled by Get Transactions, so callers can assert that the
            ' preview made deletion possible.
            blnDeleteEnabled = TestHelpers.Ctl(Of Button)(frm, "btnDeleteTransactions").Enabled
            Dim dtCounts As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            Assert.Equal(1, dtCounts.Rows.Count)
            Return dtCounts.Rows(0)
        End Using
    End Function

    <Fact>
    Public Sub GetTransactionsCountsTheShopsAccountsBeforeItsLastAudit()
        AdministrationEnv.SignIn()
        ' Takes the lowest positive shop_id, which leaves out shop 0.
        Dim intShop As Integer = CInt(AdministrationEnv.Scalar("SELECT MIN(shop_id) FROM tblDefShops WHERE shop_id > 0"))
        ' A closed audit on 2000-06-15, within the till date, sets the cut-off to 2000-06-14, the
        ' day before the audit.
        AdministrationEnv.Scalar("INSERT INTO tblPhysicalInventoryChecks (shop_id, check_date, status, user_id) VALUES (@Shop, '2000-06-15', 'Close', 1)", New SqlParameter("@Shop", intShop))
        Dim blnDeleteEnabled As Boolean
        ' Takes the count before adding any rows, because the shop may already have account
        ' transactions. The test compares the difference.
        Dim dblBefore As Double = CDbl(Preview(intShop, blnDeleteEnabled)("Account"))
        ' The 2000-01-10 row falls before the cut-off and is counted. The 2000-06-15 row is on the
        ' audit day and is not, so the count rises by exactly 1.
        For Each strDate As String In New String() {"2000-01-10", "2000-06-15"}
            AdministrationEnv.Scalar("INSERT INTO tblAccountTransactions (shop_id, account_id, amount, transaction_date) VALUES (@Shop, 1, 10, @When)", New SqlParameter("@Shop", intShop), New SqlParameter("@When", Date.Parse(strDate)))
        Next
        ' Only the transaction before the audit day counts.
        Assert.Equal(dblBefore + 1, CDbl(Preview(intShop, blnDeleteEnabled)("Account")))
        Assert.True(blnDeleteEnabled)
    End Sub

    <Fact>
    Public Sub GetTransactionsWorksUnderAFrenchRegionalSetting()
        AdministrationEnv.SignIn()
        Dim intShop As Integer = CInt(AdministrationEnv.Scalar("SELECT MIN(shop_id) FROM tblDefShops WHERE shop_id > 0"))
        AdministrationEnv.Scalar("INSERT INTO tblPhysicalInventoryChecks (shop_id, check_date, status, user_id) VALUES (@Shop, '2000-06-15', 'Close', 1)", New SqlParameter("@Shop", intShop))
        Dim objCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under fr-FR, dates turned into text come out day first, for example 31/12/2000. The test
        ' checks only that Get Transactions still runs without a message box and enables Delete.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Try
            Dim blnDeleteEnabled As Boolean
            Preview(intShop, blnDeleteEnabled)
            Assert.True(blnDeleteEnabled)
        Finally
            ' Restores the original culture even if the preview fails, so later tests on this
            ' thread are not affected.
            Threading.Thread.CurrentThread.CurrentCulture = objCulture
        End Try
    End Sub

    <Fact>
    Public Sub GetTransactionsWithTheSaleCountGivesBackEachConnection()
        AdministrationEnv.SignIn()
        Dim intShop As Integer = CInt(AdministrationEnv.Scalar("SELECT MIN(shop_id) FROM tblDefShops WHERE shop_id > 0"))
        AdministrationEnv.Scalar("INSERT INTO tblPhysicalInventoryChecks (shop_id, check_date, status, user_id) VALUES (@Shop, '2000-06-15', 'Close', 1)", New SqlParameter("@Shop", intShop))
        ' A pool of one connection: a reader left open keeps it, and the next query waits for it
        ' until the timeout.
        Dim strConStr As String = DAL.SQLHelper.CON_STR
        Dim objBuilder As New SqlConnectionStringBuilder(strConStr)
        ' CON_STR is shared by every query. A pool of one connection with a 5 second connect
        ' timeout makes a connection left held fail the next query within seconds, instead of it
        ' quietly opening another connection.
        objBuilder.MaxPoolSize = 1
        objBuilder.ConnectTimeout = 5
        DAL.SQLHelper.CON_STR = objBuilder.ToString
        Try
            Dim blnDeleteEnabled As Boolean
            ' Passing True asks for the sale count as well. The test expects 0 sales for the shop
            ' up to the cut-off.
            Dim objRow As DataRow = Preview(intShop, blnDeleteEnabled, True)
            Assert.Equal(0.0, CDbl(objRow("Sale")))
            Assert.True(blnDeleteEnabled)
        Finally
            ' Puts the shared connection string back so later tests use the normal pool.
            DAL.SQLHelper.CON_STR = strConStr
        End Try
    End Sub

End Class
