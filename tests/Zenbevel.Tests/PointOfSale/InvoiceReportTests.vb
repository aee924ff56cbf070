Imports System.Windows.Forms
Imports DAL
Imports Model

' C-65 Invoice Reports (frmInvoiceReports): Generate Invoice and Generate Challan drop and create the
' views vewInvoiceDetails and vewDeliveryChallan for the dates, shops and customer chosen, then open
' the invoice and delivery challan reports on them.
Public Class InvoiceReportTests

    <Fact>
    Public Sub InvoiceAndChallanShowTheSaleMade()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 300)
        Dim objSale As SaleAndReturn = SaleTests.CashInvoice(PointOfSaleData.NewPOSCode(), PurchasingData.ProductItemID(objProduct), 2, 300)
        Assert.True(New SaleAndReturnDAL().Add(objSale, Utility.Utility.EnumActions.Save, ""))
        ShopAccountForms.SignIn(objSale.Shop.ShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strReportPath As String = Utility.ModUtlVariables.gstrReportPath
        Utility.ModUtlVariables.gstrReportPath = AppDomain.CurrentDomain.BaseDirectory & "\Reports"

        Dim strInvoice, strChallan As String
        Try
            Using frm As New Zenbevel.frmInvoiceReports
                frm.Show()
                strInvoice = ReportText(frm, "btnGenerateInvoice")
                strChallan = ReportText(frm, "btnGenerateChallan")
            End Using
        Finally
            Utility.ModUtlVariables.gstrReportPath = strReportPath
        End Try

        Assert.Empty(ShopAccountForms.Messages)
        Assert.Contains(objProduct.ItemName & ",2.00,300.00," & objSale.SaleID & ",", strInvoice)
        Assert.Contains(objProduct.ItemName & ",2.00," & objSale.SaleID & ",", strChallan)
    End Sub

    ''' <summary>The text of the report window the button opens.</summary>
    Private Function ReportText(ByVal frm As Form, ByVal strButton As String) As String
        TestHelpers.Ctl(Of Button)(frm, strButton).PerformClick()
        Return TestHelpers.ShownReportText()
    End Function

End Class
