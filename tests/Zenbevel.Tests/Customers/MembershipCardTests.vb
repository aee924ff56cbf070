Imports System.Data.SqlClient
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

    <Fact>
    Public Sub ProcessWithNoCardTypeChosenKeepsTheMembersType()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, False)
        CustomerData.Scalar("INSERT INTO tblDefGroupPolicy (member_type_id, Switch_after_points) VALUES (@Type, 10)", New SqlParameter("@Type", objCustomer.MemberTypeID))
        CustomerData.Scalar("INSERT INTO tblMemberPointsEarnings (member_id, shop_id, earned_points, earning_date) VALUES (@Member, @Shop, 20, GETDATE())", New SqlParameter("@Member", objCustomer.MemberID), New SqlParameter("@Shop", intShopID))
        CustomerData.SignIn(intShopID)
        Using frm As New Zenbevel.frmCardStatusReprotAndAction
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "cboReadyToUpgrad").SelectedValue = objCustomer.MemberTypeID
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Equal(1, TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").RowCount)
            TestHelpers.Ctl(Of CheckBox)(frm, "cboSelectAll").Checked = True
            ' Upgrade all cards to is left at its placeholder.
            TestHelpers.Ctl(Of Button)(frm, "btnProcess").PerformClick()
        End Using
        Assert.Equal(objCustomer.MemberTypeID, CInt(CustomerData.Scalar("SELECT member_type_id FROM tblMemberInfo WHERE member_id = " & objCustomer.MemberID)))
    End Sub

    ' A type chosen after the cards were generated does not change them: the saved members keep the
    ' type their codes were generated with.
    <Fact>
    Public Sub BulkCardsKeepTheTypeTheyWereGeneratedWith()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim intType As Integer = CustomerData.NewType(5)
        Dim intOtherType As Integer = CustomerData.NewType(10)
        CustomerData.SignIn(intShopID)
        Using frm As New Zenbevel.frmDefMembershipCard
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "cboShop").SelectedValue = intShopID
            TestHelpers.Ctl(Of ComboBox)(frm, "cboMembershipType").SelectedValue = intType
            TestHelpers.Ctl(Of TextBox)(frm, "txtMemershipCards").Text = "1"
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateMemberCards").PerformClick()
            TestHelpers.Ctl(Of ComboBox)(frm, "cboMembershipType").SelectedValue = intOtherType
            frm.Save()
        End Using
        Assert.Equal(intType, CInt(CustomerData.Row("SELECT member_type_id FROM tblMemberInfo WHERE shop_id = " & intShopID)("member_type_id")))
    End Sub

    ' Membership card printing (frmMembershipCardPrinting): a member ticked and printed is then
    ' logged as printed by Update (its status becomes Active).
    <Fact>
    Public Sub TickedCardsPrintedAndThenUpdatedAreLoggedAsPrinted()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, False)
        CustomerData.SignIn(intShopID)
        Dim strReportPath As String = Utility.ModUtlVariables.gstrReportPath
        Utility.ModUtlVariables.gstrReportPath = AppDomain.CurrentDomain.BaseDirectory & "\Reports"
        Try
            Using frm As New Zenbevel.frmMembershipCardPrinting
                frm.Show()
                Dim dtCards As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
                dtCards.Select("[Member Id] = " & objCustomer.MemberID)(0)("Print Card") = True
                TestHelpers.Ctl(Of Button)(frm, "btnPrint").PerformClick()
                Assert.Contains(objCustomer.MemberName, TestHelpers.ShownReportText())
                frm.Update()
            End Using
        Finally
            Utility.ModUtlVariables.gstrReportPath = strReportPath
        End Try
        Assert.Equal("Active", CustomerData.Scalar("SELECT status FROM tblMemberInfo WHERE member_id = " & objCustomer.MemberID))
    End Sub

End Class
