Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DAL
Imports Model

' Upload sales to other database (TransferInvoices): the sales listed by Search from the local
' database, ticked in the grid's check column, are copied with their lines to a second database made
' from db/ as the README says (tools/services), and noted in the local transfer history.
Public Class UploadSalesTests

    ''' <summary>
    ''' Of a till's three sales (quantities 1, 2 and 3), the first and third are ticked and
    ''' transferred: the second database holds them with their lines, their rows say so, and a new
    ''' Search lists only the second.
    ''' </summary>
    <Fact>
    Public Sub TickedSalesAreUploadedWithTheirLines()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim strCopy As String = "ZenbevelTestCopy"
        Dim objStart As New ProcessStartInfo(IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "tools", "services")), "--fresh " & strCopy)
        objStart.UseShellExecute = False
        Using objServices As Process = Process.Start(objStart)
            objServices.WaitForExit(120000)
        End Using
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        Dim strPOS As String = PointOfSaleData.NewPOSCode()
        Dim lstSales As New List(Of SaleAndReturn)
        ' The screen reads a listed sale by its id alone, as in a shop's own database, where an id
        ' names one sale. Here other shops number their sales too, so these three are numbered
        ' under an invoice year code that no other sale has.
        Dim dtConfig As DataTable = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString), DataTable)
        dtConfig.Select("[Configuration Name] = 'InvoiceYearCode'")(0)("Configuration Value") = "77"
        For dblQty As Double = 1 To 3
            lstSales.Add(SaleTests.CashInvoice(strPOS, intItem, dblQty, 100))
            Assert.True(New SaleAndReturnDAL().Add(lstSales.Last, Utility.Utility.EnumActions.Save, ""))
        Next
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.SignInAtTill(lstSales(0).Shop.ShopID)
        Dim objSource As New SqlConnectionStringBuilder(SQLHelper.CON_STR)

        Using frm As New Zenbevel.TransferInvoices
            frm.Show()
            Dim grdSales As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdEmail")
            Dim cboPOS As ComboBox = TestHelpers.Ctl(Of ComboBox)(frm, "ComboBox1")
            TestHelpers.Ctl(Of Button)(frm, "btnUseLocalSrc").PerformClick()
            cboPOS.SelectedIndex = cboPOS.FindStringExact(strPOS)
            TestHelpers.Ctl(Of Button)(frm, "btnSearch").PerformClick()
            Assert.Equal(3, grdSales.RowCount)
            Dim colTick As Janus.Windows.GridEX.GridEXColumn = grdSales.RootTable.Columns.First(Function(col) col.ActAsSelector)
            grdSales.GetRow(0).Cells(colTick).Value = True
            grdSales.GetRow(2).Cells(colTick).Value = True
            TestHelpers.Ctl(Of TextBox)(frm, "txtServerName").Text = objSource.DataSource
            TestHelpers.Ctl(Of TextBox)(frm, "txtUser").Text = objSource.UserID
            TestHelpers.Ctl(Of TextBox)(frm, "txtPassword").Text = objSource.Password
            TestHelpers.Ctl(Of TextBox)(frm, "txtDbName").Text = strCopy
            TestHelpers.Ctl(Of Button)(frm, "btnTest").PerformClick()
            TestHelpers.Ctl(Of Button)(frm, "btnTransfer").PerformClick()
            Assert.Equal("Transfered successfully", grdSales.GetRow(0).Cells("Transfer Status").Text)
            Assert.Equal("Transfered successfully", grdSales.GetRow(2).Cells("Transfer Status").Text)

            TestHelpers.Ctl(Of Button)(frm, "btnSearch").PerformClick()
            Assert.Equal(1, grdSales.RowCount)
            Assert.Equal(lstSales(1).SaleID, CInt(grdSales.GetRow(0).Cells(0).Value))
        End Using

        Dim strLines As String = "SELECT {0} FROM tblSales s INNER JOIN tblSalesLineItems l ON l.shop_id = s.shop_id AND l.sale_id = s.sale_id WHERE s.pos_code = '" & strPOS & "'"
        Assert.Equal(2, CInt(AdministrationEnv.ScalarIn(strCopy, String.Format(strLines, "COUNT(*)"))))
        Assert.Equal(4.0, CDbl(AdministrationEnv.ScalarIn(strCopy, String.Format(strLines, "SUM(l.qty)"))))
        Dim dtHistory As DataTable = PointOfSaleData.Rows("SELECT SalesId FROM tblSalesTransferHistory WHERE ShopId = " & lstSales(0).Shop.ShopID & " AND SalesId IN (" & String.Join(",", lstSales.Select(Function(objSale) objSale.SaleID)) & ") ORDER BY SalesId")
        Assert.Equal({lstSales(0).SaleID, lstSales(2).SaleID}, dtHistory.Rows.Cast(Of DataRow).Select(Function(dr) CInt(dr(0))))
    End Sub

    ''' <summary>
    ''' With another database as the source and the local one as the destination (Use Local),
    ''' Transfer needs no destination fields: with no sale ticked it only asks for one.
    ''' </summary>
    <Fact>
    Public Sub LocalDestinationNeedsNoDestinationFields()
        PointOfSaleData.LoadConfiguration()
        Dim strCopy As String = "ZenbevelTestCopy"
        Dim objStart As New ProcessStartInfo(IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "tools", "services")), "--fresh " & strCopy)
        objStart.UseShellExecute = False
        Using objServices As Process = Process.Start(objStart)
            objServices.WaitForExit(120000)
        End Using
        PointOfSaleData.SignInAtTill(PointOfSaleData.ShopID())
        Dim objSource As New SqlConnectionStringBuilder(SQLHelper.CON_STR)

        Using frm As New Zenbevel.TransferInvoices
            frm.Show()
            TestHelpers.Ctl(Of TextBox)(frm, "txtServerNameSrc").Text = objSource.DataSource
            TestHelpers.Ctl(Of TextBox)(frm, "txtUserSrc").Text = objSource.UserID
            TestHelpers.Ctl(Of TextBox)(frm, "txtPasswordSrc").Text = objSource.Password
            TestHelpers.Ctl(Of TextBox)(frm, "txtDBNameSrc").Text = strCopy
            TestHelpers.Ctl(Of Button)(frm, "btnTestSrc").PerformClick()
            TestHelpers.Ctl(Of Button)(frm, "btnUseLocal").PerformClick()
            MessageBoxes.Seen.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnTransfer").PerformClick()
        End Using
        Assert.Equal({"Please select records"}, MessageBoxes.Seen.ToArray())
    End Sub

End Class
