Imports System.Windows.Forms
Imports Model

' Bulk membership cards (frmDefMembershipCard, CustomerDAL.GetAllBulkInfo / AddBulkCardInfo): the
' cards generated for a shop go on from the shop's next membership number, after the customers
' already defined there, and are saved as members of the chosen type.
Public Class MembershipCardTests

    <Fact>
    Public Sub BulkCardsGoOnAfterTheShopsCustomers()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, False)
        CustomerData.SignIn(intShopID)
        Using frm As New Zenbevel.frmDefMembershipCard
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "cboShop").SelectedValue = intShopID
            TestHelpers.Ctl(Of ComboBox)(frm, "cboMembershipType").SelectedValue = objCustomer.MemberTypeID
            TestHelpers.Ctl(Of TextBox)(frm, "txtMemershipCards").Text = "1"
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateMemberCards").PerformClick()
            frm.Save()
        End Using
        Dim drCard As DataRow = CustomerData.Row("SELECT member_no, member_type_id, status FROM tblMemberInfo WHERE shop_id = " & intShopID & " AND member_id <> " & objCustomer.MemberID)
        Assert.Equal(objCustomer.MemberNo + 1, CInt(drCard("member_no")))
        Assert.Equal(objCustomer.MemberTypeID, CInt(drCard("member_type_id")))
        Assert.Equal("Applied", drCard("status"))
    End Sub

End Class
