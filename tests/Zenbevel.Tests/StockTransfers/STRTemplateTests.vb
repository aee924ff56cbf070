Imports DAL

' The STR template job (frmSTRTemplate.Save -> STRTemplateDAL.Add): a line item's quantities per
' shop and size, listed back for the one to many STR (GetExistingTemplate, with its placeholder).
Public Class STRTemplateTests

    ''' <summary>
    ''' Saves a template for a new line item with one detail row (7 for the shop in that item's
    ''' first size), then reads it back through the existence check, the template list and the
    ''' detail.
    ''' </summary>
    <Fact>
    Public Sub TemplateIsSavedAndListedForItsLineItem()
        Dim objLineItem As Model.LineItem = ProductData.NewLineItem()
        ' The new line item must already have at least one size, or the (0) index throws.
        Dim intSize As Integer = CInt(New SizeDAL().GetAll().Select("[Line Item ID] = " & objLineItem.LineItemID)(0)("Size ID"))
        Dim objTemplate As New Model.STRTemplate
        With objTemplate
            .FieldName = TestHelpers.Unique("Template ")
            .Comments = ""
            .LineItemID = objLineItem.LineItemID
            .ActivityLog.ShopID = -1
            .ActivityLog.ScreenTitle = "Stock transfer tests"
            .ActivityLog.UserID = 1
            Dim objDetail As New Model.STRTemplateDetail
            objDetail.ShopID = StockTransferData.Shop
            objDetail.SizeID = intSize
            objDetail.Qty = 7
            .ListofTemplate.Add(objDetail)
        End With
        Dim objDAL As New STRTemplateDAL
        ' The name comes from TestHelpers.Unique, so it is absent before Add and present after it.
        Assert.False(objDAL.ISTemplateAlreadyExist(objTemplate.FieldName, objLineItem.LineItemID))
        Assert.True(objDAL.Add(objTemplate))
        Assert.True(objDAL.ISTemplateAlreadyExist(objTemplate.FieldName, objLineItem.LineItemID))

        Dim dtTemplates As DataTable = objDAL.GetExistingTemplate(objLineItem.LineItemID)
        ' The line item is new, so the list holds just two rows: the placeholder with Template ID
        ' 0 first, then the one saved here.
        Assert.Equal(2, dtTemplates.Rows.Count)
        Assert.Equal(0, CInt(dtTemplates.Rows(0)("Template ID")))
        Assert.Equal(objTemplate.FieldName, dtTemplates.Rows(1)("Template Name").ToString)
        ' The detail is fetched by the ID the list gave the saved template, so this checks the
        ' stored quantity.
        Dim dtDetail As DataTable = objDAL.GetExistingTemplateDetail(CInt(dtTemplates.Rows(1)("Template ID")))
        Assert.Equal(7.0, CDbl(dtDetail.Select("[Shop ID] = " & StockTransferData.Shop)(0)("Quantity")))
    End Sub

End Class
