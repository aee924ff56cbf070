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

    <Fact>
    Public Sub ControlDrugReportOpensWithTheStockBeforeTheFromDate()
        Dim intLineItem As Integer
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddDays(-1).AddHours(10), 3, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.rptControlDrugReport
            frm.Show()
            Zenbevel.rptControlDrugReport.product_item_id = intItem
            Zenbevel.rptControlDrugReport.product_code = "CD" & intItem
            TestHelpers.Ctl(Of TextBox)(frm, "txtProduct").Text = "CD" & intItem
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = Date.Today.AddDays(-1)
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Equal(New String() {}, ShopAccountForms.Messages.ToArray())
            ' Yesterday's sale of 3 is a row of the report, so the opening is the stock before it.
            Assert.Contains("OpeningBalance,0" & Environment.NewLine, TestHelpers.ShownReportText())
        End Using
    End Sub

End Class
