Imports System.IO
Imports System.Windows.Forms
Imports Model

' The customer loader (frmCustomerLoader): an Excel 8.0 workbook (CustomerLoader.xls beside this file:
' name, type, gender, credit limit, opening balance, expiry date, city, area, phones, email,
' occupation) is read through the Jet provider's stand-in into the grid, and its customers are saved
' in the signed-in shop in the General Public group, with their type (made with its percentage code
' when new; Ordinary when none is given), city and opening balance; outside edition 1 the head
' office (administrators) group may not load.
Public Class CustomerLoaderTests

    Private Shared Function Workbook() As String
        ' The loader cuts the file name at its first dot, so the workbook is copied to a dotless folder.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), TestHelpers.Unique("p6loader") & ".xls")
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(CustomerLoaderTests).Assembly.Location), "..", "..", "Customers", "CustomerLoader.xls"), strFile, True)
        Return strFile
    End Function

    <Fact>
    Public Sub LoadedCustomersAreSavedInTheShop()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim strType As String = TestHelpers.Unique("Loaded ")
        CustomerData.SignIn(intShopID)
        Using frmMain As New Zenbevel.MDIParent1, frm As New Zenbevel.frmCustomerLoader
            frm.MdiParent = frmMain
            frm.Show()
            TestHelpers.Ctl(Of OpenFileDialog)(frm, "OpenFileDialog1").FileName = Workbook()
            frm.proReadExcelFile()
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            Assert.Equal(13, grd.RootTable.Columns.Count)
            Assert.Equal("Bilal Khan", grd.GetRow(0).Cells(0).Value)
            Assert.Equal(5000.0, grd.GetRow(0).Cells(3).Value)
            ' A type of this run's own, as if the sheet named it.
            CType(grd.DataSource, DataTable).Rows(0)(1) = strType
            Assert.True(frm.Save())
        End Using
        Dim drCustomer As DataRow = CustomerData.Row("SELECT m.member_id, m.credit_limit, m.gender, m.phone_mobile, t.field_name AS type_name, t.percentage_code, t.comments, c.field_name AS city_name, g.field_name AS group_name " & _
                                               "FROM tblMemberInfo m JOIN tblDefMemberTypes t ON t.member_type_id = m.member_type_id JOIN tblDefCities c ON c.city_id = m.city_id " & _
                                               "JOIN tblDefMembershipGroups g ON g.group_id = m.group_id " & _
                                               "WHERE m.shop_id = " & intShopID & " AND m.member_name = 'Bilal Khan'")
        Assert.Equal(5000D, CDec(drCustomer("credit_limit")))
        Assert.Equal(strType, drCustomer("type_name"))
        Assert.NotEqual("", drCustomer("percentage_code").ToString())
        Assert.True(IsDBNull(drCustomer("comments")))
        Assert.Equal("Lahore", drCustomer("city_name"))
        Assert.Equal("General Public", drCustomer("group_name"))
        Assert.Equal("03001111111", drCustomer("phone_mobile"))
        Assert.Equal(250D, CDec(CustomerData.Scalar("SELECT closing_balance FROM tblMemberClosing WHERE member_id = " & drCustomer("member_id"))))
        ' A row without a type gets the Ordinary type.
        Assert.Equal("Ordinary", CustomerData.Scalar("SELECT t.field_name FROM tblMemberInfo m JOIN tblDefMemberTypes t ON t.member_type_id = m.member_type_id WHERE m.shop_id = " & intShopID & " AND m.member_name = 'Sana Iqbal'"))
    End Sub

    <Fact>
    Public Sub HeadOfficeGroupLoadsNothingInThisEdition()
        CustomerData.SignIn(CustomerData.NewShop())
        Using frm As New Zenbevel.frmCustomerLoader
            frm.Show()
            Assert.False(TestHelpers.Ctl(Of Button)(frm, "btnLoadFile").Enabled)
            Assert.False(TestHelpers.Ctl(Of Button)(frm, "btnSaveCustomers").Enabled)
        End Using
    End Sub

End Class
