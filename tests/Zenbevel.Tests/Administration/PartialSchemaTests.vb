Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DAL

' The schema snapshot (frmPartialSchema, Create): a new database with this one's tables, routines
' and the rows the screen's criteria choose. One snapshot is made through the screen for the class:
' sales ticked for 10-12 May 2031 of the seeded shop, the SQL log's latest 3 transactions, every
' other transaction unticked.
Public Class PartialSchemaTests
    Implements IClassFixture(Of PartialSchemaTests.Snapshot)

    ''' <summary>
    ''' Class fixture that xUnit builds once for all tests in PartialSchemaTests. Its constructor
    ''' seeds rows in the source database, records the counts the tests compare against, and drives
    ''' the screen to make one snapshot. Dispose drops that snapshot again when the class's tests
    ''' are done.
    ''' </summary>
    Public Class Snapshot
        Implements IDisposable

        ''' <summary>
        ''' The lowest positive shop id. It is the shop ticked on the screen, and SaleIn and
        ''' SaleAfter are added under it.
        ''' </summary>
        Public ReadOnly ShopID As Integer
        ''' <summary>
        ''' SaleIn falls inside the 10-12 May range and SaleAfter on 13 May falls outside it.
        ''' SaleOther is inside the range but belongs to OtherShopID, which is never ticked.
        ''' </summary>
        Public ReadOnly SaleIn, SaleAfter, SaleOther, OtherShopID As Integer
        ''' <summary>
        ''' Taken from the last message the screen showed. It stays Nothing when that message has no
        ''' quoted part, and Dispose then drops nothing.
        ''' </summary>
        Public ReadOnly DatabaseName As String
        ''' <summary>
        ''' Every message the Create click produced. The first test shows them joined as its failure
        ''' text when no database name was found.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        ''' <summary>
        ''' Counts from the source database, taken before the snapshot is made. They are keyed by
        ''' table name, plus "procedures" and "sale lines".
        ''' </summary>
        Public ReadOnly Counts As New Dictionary(Of String, Integer)
        ''' <summary>
        ''' Primary keys of the three newest tblSQLLog rows, newest first, in the order the log test
        ''' reads them back from the snapshot.
        ''' </summary>
        Public ReadOnly LatestLog As New List(Of Integer)

        Public Sub New()
            AdministrationEnv.SignIn()
            ShopID = CInt(AdministrationEnv.Scalar("SELECT MIN(shop_id) FROM tblDefShops WHERE shop_id > 0"))
            ' MAX + 1000 gives a shop id that no tblDefShops row has. A sale under it can reach
            ' the snapshot only if the shop filter is not applied.
            OtherShopID = CInt(AdministrationEnv.Scalar("SELECT MAX(shop_id) + 1000 FROM tblDefShops"))
            SaleIn = AddSale(ShopID, New Date(2031, 5, 11, 10, 0, 0))
            SaleAfter = AddSale(ShopID, New Date(2031, 5, 13, 9, 0, 0))
            SaleOther = AddSale(OtherShopID, New Date(2031, 5, 11, 10, 0, 0))
            ' One purchase order for the ticked shop, dated inside the range. Purchase orders are
            ' left unticked, so the snapshot's empty table shows that unticked transactions are
            ' not copied even when rows would match.
            AdministrationEnv.Scalar("INSERT INTO tblPurchaseOrders (shop_id, po_date, po_no) VALUES (@Shop, '2031-05-11', 1)", New SqlParameter("@Shop", ShopID))
            ' Four log rows, one more than the 3 the screen is told to keep, so the choice of the
            ' latest rows is actually tested.
            For intLog As Integer = 1 To 4
                AdministrationEnv.Scalar("INSERT INTO tblSQLLog (time_stamp, sql_type, table_name, sql_statement, shop_id, user_id) VALUES (GETDATE(), 'INSERT', 'tblAD', @Sql, @Shop, 1)", _
                              New SqlParameter("@Sql", TestHelpers.Unique("Test log ")), New SqlParameter("@Shop", ShopID))
            Next
            ' Counted after the seeding above, so the tblPurchaseOrders count includes the new
            ' order.
            For Each strTable As String In New String() {"tblDefShops", "tblSecurityForm", "tblRCMSConfiguration", "tblPurchaseOrders"}
                Counts(strTable) = CInt(AdministrationEnv.Scalar("SELECT COUNT(*) FROM " & strTable))
            Next
            ' xtype 'P' counts stored procedures in the sysobjects catalog view. The snapshot
            ' should end with the same number.
            Counts("procedures") = CInt(AdministrationEnv.Scalar("SELECT COUNT(*) FROM sysobjects WHERE xtype = 'P'"))
            ' Line items of SaleIn alone. The count is read back from the database rather than
            ' assumed from AddSale's single insert.
            Counts("sale lines") = CInt(AdministrationEnv.Scalar("SELECT COUNT(*) FROM tblSalesLineItems WHERE shop_id = @Shop AND sale_id = @Sale", New SqlParameter("@Shop", ShopID), New SqlParameter("@Sale", SaleIn)))
            ' Read after the four inserts, newest first, to match the descending order the log
            ' test uses on the snapshot.
            Dim dtLog As DataTable = New DALReports().GetDataTable("SELECT TOP 3 pk_id FROM tblSQLLog ORDER BY pk_id DESC")
            For Each drLog As DataRow In dtLog.Rows
                LatestLog.Add(CInt(drLog(0)))
            Next

            ' The form is shown so its controls exist, then filled as a user would: one shop,
            ' sales ticked with both dates set and checked, and the SQL log ticked with 3.
            Using frm As New Zenbevel.frmPartialSchema
                frm.Show()
                TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShops").SelectItemsByIDs(ShopID.ToString)
                TestHelpers.Ctl(Of CheckBox)(frm, "chkSales").Checked = True
                Dim dtpFrom As DateTimePicker = TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpSalesFrom")
                Dim dtpTo As DateTimePicker = TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpSalesTo")
                ' 10 to 12 May takes in SaleIn at 11 May 10:00 and leaves out SaleAfter at 13 May
                ' 09:00.
                dtpFrom.Value = New Date(2031, 5, 10) : dtpFrom.Checked = True
                dtpTo.Value = New Date(2031, 5, 12) : dtpTo.Checked = True
                TestHelpers.Ctl(Of CheckBox)(frm, "chkSQLLog").Checked = True
                TestHelpers.Ctl(Of TextBox)(frm, "txtSQLLog").Text = "3"
                ' Cleared just before the click, so only the messages from Create are copied
                ' afterwards.
                AdministrationEnv.Messages.Clear()
                TestHelpers.Ctl(Of Button)(frm, "btnCreate").PerformClick()
                Messages.AddRange(AdministrationEnv.Messages)
            End Using
            ' Splitting on single quotes makes element 1 the text between the first two quotes.
            ' For a message a 'X' b, that gives X.
            Dim strMessage As String = Messages.LastOrDefault()
            If strMessage IsNot Nothing AndAlso strMessage.Contains("'") Then DatabaseName = strMessage.Split("'"c)(1)
        End Sub

        ''' <summary>
        ''' Adds one sale of 100 with one line item for a shop and returns its sale id. Sale ids are
        ''' numbered per shop as MAX + 1, or 1 when the shop has no sales yet.
        ''' </summary>
        Private Shared Function AddSale(ByVal intShopID As Integer, ByVal dtWhen As Date) As Integer
            Dim intSaleID As Integer = CInt(AdministrationEnv.Scalar("SELECT ISNULL(MAX(sale_id), 0) + 1 FROM tblSales WHERE shop_id = @Shop", New SqlParameter("@Shop", intShopID)))
            AdministrationEnv.Scalar("INSERT INTO tblSales (shop_id, sale_id, sale_date, pos_code, NT_amount) VALUES (@Shop, @Sale, @When, 'AD', 100)", _
                          New SqlParameter("@Shop", intShopID), New SqlParameter("@Sale", intSaleID), New SqlParameter("@When", dtWhen))
            AdministrationEnv.Scalar("INSERT INTO tblSalesLineItems (qty, shop_id, Product_Item_ID, sale_id, Unit_price) VALUES (1, @Shop, 1, @Sale, 100)", _
                          New SqlParameter("@Shop", intShopID), New SqlParameter("@Sale", intSaleID))
            Return intSaleID
        End Function

        ''' <summary>
        ''' Runs a scalar query inside the snapshot database and converts the result to Integer. It
        ''' serves both counts and MAX(invoice_no).
        ''' </summary>
        Public Function Count(ByVal strSql As String) As Integer
            Return CInt(AdministrationEnv.ScalarIn(DatabaseName, strSql))
        End Function

        ''' <summary>The snapshot database is dropped again (through PostgreSQL's client, when it is there).</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Without a name, no snapshot was found, so there is nothing to drop.
            If DatabaseName Is Nothing Then Exit Sub
            Try
                ' Pooled connections are released first so they do not keep the snapshot in use
                ' while it is dropped.
                SqlConnection.ClearAllPools()
                ' The name is lowercased and wrapped in escaped double quotes for the command
                ' line. IF EXISTS makes a missing database no error, and FORCE drops it even with
                ' sessions still connected.
                Dim objStart As New ProcessStartInfo("psql", "-h 127.0.0.1 -p 55432 -U postgres -tAq -c ""DROP DATABASE IF EXISTS \""" & DatabaseName.ToLowerInvariant() & "\"" WITH (FORCE)"" postgres")
                objStart.UseShellExecute = False
                Using objPsql As Process = Process.Start(objStart)
                    ' Waits at most 30 seconds. Any failure to start or run the client is caught
                    ' and ignored, so disposal never throws.
                    objPsql.WaitForExit(30000)
                End Using
            Catch ex As Exception
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' The one shared snapshot, handed in by xUnit through the constructor.
    ''' </summary>
    Private ReadOnly mobjSnapshot As Snapshot

    Public Sub New(ByVal objSnapshot As Snapshot)
        mobjSnapshot = objSnapshot
    End Sub

    <Fact>
    Public Sub SnapshotKeepsTheChosenShopsSalesOfTheDateRange()
        ' Without a database name, the failure text lists what the screen reported.
        Assert.True(mobjSnapshot.DatabaseName IsNot Nothing, String.Join(" | ", mobjSnapshot.Messages))
        ' Sales and their line items are both keyed by shop_id plus sale_id. String.Format fills
        ' in the table and the key.
        Dim strSale As String = "SELECT COUNT(*) FROM {0} WHERE shop_id = {1} AND sale_id = {2}"
        With mobjSnapshot
            Assert.Equal(1, .Count(String.Format(strSale, "tblSales", .ShopID, .SaleIn)))
            Assert.Equal(.Counts("sale lines"), .Count(String.Format(strSale, "tblSalesLineItems", .ShopID, .SaleIn)))
            ' SaleAfter is out of the date range, so neither the sale nor its lines may be copied.
            Assert.Equal(0, .Count(String.Format(strSale, "tblSales", .ShopID, .SaleAfter)))
            Assert.Equal(0, .Count(String.Format(strSale, "tblSalesLineItems", .ShopID, .SaleAfter)))
            ' SaleOther is in range but under a shop that was not ticked.
            Assert.Equal(0, .Count(String.Format(strSale, "tblSales", .OtherShopID, .SaleOther)))
        End With
    End Sub

    <Fact>
    Public Sub UntickedTransactionsComeEmptyAndOtherTablesWhole()
        With mobjSnapshot
            ' The source has orders, so a zero in the snapshot comes from the transaction being
            ' unticked, not from an empty table.
            Assert.True(.Counts("tblPurchaseOrders") > 0)
            Assert.Equal(0, .Count("SELECT COUNT(*) FROM tblPurchaseOrders"))
            ' Tables outside the screen's criteria are copied whole, so their counts match the
            ' source counts taken before the snapshot.
            For Each strTable As String In New String() {"tblDefShops", "tblSecurityForm", "tblRCMSConfiguration"}
                Assert.Equal(.Counts(strTable), .Count("SELECT COUNT(*) FROM " & strTable))
            Next
        End With
    End Sub

    <Fact>
    Public Sub SqlLogKeepsItsLatestTransactions()
        Dim dtLog As New DataTable
        ' Read in descending pk order to compare with LatestLog. List equality checks both which
        ' rows were kept and that there are exactly three.
        Using sdaLog As New SqlDataAdapter("SELECT pk_id FROM tblSQLLog ORDER BY pk_id DESC", AdministrationEnv.ConnectionTo(mobjSnapshot.DatabaseName))
            sdaLog.Fill(dtLog)
        End Using
        Assert.Equal(mobjSnapshot.LatestLog, dtLog.Rows.Cast(Of DataRow).Select(Function(dr) CInt(dr(0))).ToList())
    End Sub

    <Fact>
    Public Sub IdentityGoesOnAfterTheCopiedRows()
        ' The highest copied invoice number. The snapshot's identity must continue from it, for
        ' example 57 giving 58 next.
        Dim intHighest As Integer = mobjSnapshot.Count("SELECT MAX(invoice_no) FROM tblSales")
        ' A shop id one past OtherShopID has no sales, so sale_id 1 is free. SCOPE_IDENTITY
        ' returns the identity assigned to the new row.
        Dim intNew As Integer = CInt(AdministrationEnv.ScalarIn(mobjSnapshot.DatabaseName, "INSERT INTO tblSales (shop_id, sale_id, sale_date) VALUES (" & (mobjSnapshot.OtherShopID + 1) & ", 1, GETDATE()) SELECT SCOPE_IDENTITY()"))
        Assert.Equal(intHighest + 1, intNew)
    End Sub

    <Fact>
    Public Sub ProceduresAndViewsAreMade()
        ' The last Create message must not contain the word "without".
        Assert.DoesNotContain("without", mobjSnapshot.Messages.Last())
        Assert.Equal(mobjSnapshot.Counts("procedures"), mobjSnapshot.Count("SELECT COUNT(*) FROM sysobjects WHERE xtype = 'P'"))
        ' The query succeeds only if the view exists in the snapshot; the count itself may be any
        ' number.
        Assert.True(mobjSnapshot.Count("SELECT COUNT(*) FROM vwPosCash") >= 0)
    End Sub

    ''' <summary>
    ''' The configuration transfer utility with the snapshot as the program's database and this one
    ''' as the source on the same server: its tables are read from the other database ([Db].dbo.x),
    ''' so a row only the snapshot had is gone and the source's rows are there.
    ''' </summary>
    <Fact>
    Public Sub ConfigurationTransferCopiesFromTheOtherDatabase()
        ' The source database's name, which the utility should copy from.
        Dim strSource As String = New SqlConnectionStringBuilder(SQLHelper.CON_STR).InitialCatalog
        Dim strOnlyHere As String = TestHelpers.Unique("Test gender ")
        ' A gender row that only the snapshot has. After the transfer it must be gone, replaced by
        ' the source's rows.
        AdministrationEnv.ScalarIn(mobjSnapshot.DatabaseName, "INSERT INTO cboProductGender (field_name, field_code, sort_order) VALUES ('" & strOnlyHere & "', 'AD', 99)")
        Dim intGenders As Integer = CInt(AdministrationEnv.Scalar("SELECT COUNT(*) FROM cboProductGender"))
        Dim strConStr As String = SQLHelper.CON_STR
        ' The program's connection string points at the snapshot during the transfer and is
        ' restored in Finally, so later tests use the source again.
        SQLHelper.CON_STR = AdministrationEnv.ConnectionTo(mobjSnapshot.DatabaseName)
        Try
            Using frm As New Zenbevel.frmConfigurationTransferUtility
                frm.Show()
                ' The same server as the snapshot, read from the swapped connection string.
                TestHelpers.Ctl(Of ComboBox)(frm, "cmbServer").Text = New SqlConnectionStringBuilder(SQLHelper.CON_STR).DataSource
                TestHelpers.Ctl(Of ComboBox)(frm, "cmbDataBases").Text = strSource
                AdministrationEnv.Messages.Clear()
                TestHelpers.Ctl(Of Button)(frm, "btnTransfer").PerformClick()
            End Using
        Finally
            SQLHelper.CON_STR = strConStr
        End Try
        ' The expected text matches the screen's message word for word, including its spelling.
        Assert.Equal("Configuration has been tranfered successfully", AdministrationEnv.Messages.Last())
        Assert.Equal(intGenders, mobjSnapshot.Count("SELECT COUNT(*) FROM cboProductGender"))
        Assert.Equal(0, mobjSnapshot.Count("SELECT COUNT(*) FROM cboProductGender WHERE field_name = '" & strOnlyHere & "'"))
        ' Products are transferred too, so the snapshot's count equals the source's.
        Assert.Equal(CInt(AdministrationEnv.Scalar("SELECT COUNT(*) FROM tblDefProducts")), mobjSnapshot.Count("SELECT COUNT(*) FROM tblDefProducts"))
    End Sub

End Class

' The schema snapshot's check before anything is made.
Public Class PartialSchemaValidationTests

    <Fact>
    Public Sub NoShopSelectedMakesNoDatabase()
        AdministrationEnv.SignIn()
        ' Counts databases whose names match the source name followed by the "_snapshot_%" LIKE
        ' pattern, ignoring case. Comparing before and after shows whether Create made one.
        Dim strSnapshots As String = "SELECT COUNT(*) FROM master..sysdatabases WHERE LOWER(name) LIKE LOWER(@Name) + '_snapshot_%'"
        Dim strDatabase As String = New SqlConnectionStringBuilder(SQLHelper.CON_STR).InitialCatalog
        Dim intSnapshots As Integer = CInt(AdministrationEnv.Scalar(strSnapshots, New SqlParameter("@Name", strDatabase)))
        Using frm As New Zenbevel.frmPartialSchema
            frm.Show()
            ' No shop selected, so the screen's check must stop Create before anything is made.
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShops").DeSelect()
            AdministrationEnv.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnCreate").PerformClick()
        End Using
        ' Exactly one message is expected: the shop selection one.
        Assert.Equal({AdministrationEnv.Message("gMsgShopSelectionValidation")}, AdministrationEnv.Messages.ToArray())
        Assert.Equal(intSnapshots, CInt(AdministrationEnv.Scalar(strSnapshots, New SqlParameter("@Name", strDatabase))))
    End Sub

End Class
