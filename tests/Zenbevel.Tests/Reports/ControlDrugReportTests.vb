Imports System.Windows.Forms

' E-25 control drug report through its screen: the shop list is hidden, so the report runs for the
' signed-in shop (the shop's sales of the item in the range land in tblRptControlDrugs).
Public Class ControlDrugReportTests

    <Fact>
    Public Sub ControlDrugReportRunsForTheSignedInShop()
        Dim intLineItem, intItem As Integer
        Dim intShopID As Integer = ShopAccountForms.SignInAtShopWithASale(intLineItem, intItem)
        Using frm As New Zenbevel.rptControlDrugReport
            frm.Show()
            Zenbevel.rptControlDrugReport.product_item_id = intItem
            Zenbevel.rptControlDrugReport.product_code = "CD" & intItem
            TestHelpers.Ctl(Of TextBox)(frm, "txtProduct").Text = "CD" & intItem
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Equal(New String() {}, ShopAccountForms.Messages.ToArray())
            Assert.Equal(3D, CDec(ShopAccountData.Scalar("select sum(Qty) from tblRptControlDrugs where [Invoice Type] = 'Sale'")))
        End Using
    End Sub

End Class
