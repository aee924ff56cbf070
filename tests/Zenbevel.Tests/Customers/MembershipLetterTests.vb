Imports DAL
Imports Model

' Membership letters, labels and coupons (frmMembershipLetters, spMembershipMailingLabel through
' CustomerDAL.GetMememberMailinglbl): the members of the chosen shops, of those only the ticked ones
' when any are ticked, and no member whose mail is blocked.
Public Class MembershipLetterTests

    <Fact>
    Public Sub LabelsListTheShopsMembersOrOnlyTheTickedOnes()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objFirst As Customer = CustomerData.NewCustomer(intShopID, False)
        Dim objSecond As Customer = CustomerData.NewCustomer(intShopID, False)
        Dim objBlocked As Customer = CustomerData.NewCustomer(intShopID, False)
        CustomerData.Scalar("UPDATE tblMemberInfo SET mailing_status = 0 WHERE member_id = " & objBlocked.MemberID & " SELECT 1")
        Dim objDAL As New DALReports
        objDAL.ExecuteQuery("DELETE FROM tblTempSelection")
        Try
            Dim dtMembers As DataTable = New CustomerDAL().GetMememberMailinglbl(1, "", CStr(intShopID))
            Assert.Equal(New String() {objFirst.MemberName, objSecond.MemberName}.OrderBy(Function(s) s), dtMembers.Rows.Cast(Of DataRow).Select(Function(dr) CStr(dr("member_name"))).OrderBy(Function(s) s))

            ' The letters screen ticks members by their card number.
            Dim strNo As String = CStr(dtMembers.Select("member_id = " & objSecond.MemberID)(0)("customer_no"))
            objDAL.ExecuteQuery("INSERT INTO tblTempSelection (SelectedNo) VALUES ('" & strNo & "')")
            dtMembers = New CustomerDAL().GetMememberMailinglbl(1, "", CStr(intShopID))
            Assert.Single(dtMembers.Rows)
            Assert.Equal(objSecond.MemberName, dtMembers.Rows(0)("member_name"))
        Finally
            objDAL.ExecuteQuery("DELETE FROM tblTempSelection")
        End Try
    End Sub

End Class
