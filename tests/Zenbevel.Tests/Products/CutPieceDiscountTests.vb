Imports DAL

' Cut-piece discounts (frmCutPieceDiscount): the slabs are kept in the CutPiece_Discount setting as
' "no,from,to,discount" joined by "|", and read back as grid rows.
Public Class CutPieceDiscountTests

    <Fact>
    Public Sub SlabsAreStoredAndReadBack()
        Assert.True(New CutPieceDiscountDAL().Update("1,0,1.5,20|2,1.5,3,10", -1, 1))
        Dim dtSlabs As DataTable = New CutPieceDiscountDAL().GetAll()
        Assert.Equal(2, dtSlabs.Rows.Count)
        Assert.Equal(1.5, CDbl(dtSlabs.Rows(0)("EndRange")))
        Assert.Equal(10.0, CDbl(dtSlabs.Rows(1)("Discount")))

        Assert.True(New CutPieceDiscountDAL().Update("1,0,2,25", -1, 1))
        Assert.Equal(1, New CutPieceDiscountDAL().GetAll().Rows.Count)
    End Sub

    ''' <summary>
    ''' The sale screen's Cut-Piece box gives a line the discount of the slab its quantity falls in
    ''' (the slabs as the sign-in loads them) and a line outside every slab none; the sale is saved so.
    ''' </summary>
    <Fact>
    Public Sub SaleScreenGivesTheDiscountOfTheSlab()
        Assert.True(New CutPieceDiscountDAL().Update("1,0,2,10|2,2.01,5,20", -1, 1))
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim intInSlab As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        Dim intOutside As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 200))
        Dim objBill As Model.SaleAndReturn = SaleTests.CashInvoice(PointOfSaleData.NewPOSCode(), intInSlab, 3, 100)
        Dim objLine As New Model.SaleAndReturnItems(0, intOutside, 6, 200, 200)
        objLine.ProductBatchNo = ""
        objBill.ListOfSaleItems.Add(objLine)
        Assert.True(New NonPaymentTillDAL().Add(objBill, Utility.Utility.EnumActions.Save, ""))
        PointOfSaleData.SignInAtTill(objBill.Shop.ShopID)
        Using frm As New Zenbevel.frmSaleAndReturn
            frm.Show()
            PointOfSaleData.ScanBill(frm, objBill.SaleID)
            TestHelpers.Ctl(Of System.Windows.Forms.CheckBox)(frm, "chkCPDiscount").Checked = True
            TestHelpers.Ctl(Of System.Windows.Forms.TextBox)(frm, "txtCash").Text = "1440"
            ProductForms.SendKeyDown(frm, System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        End Using
        Dim dtLines As DataTable = PointOfSaleData.Rows("SELECT l.product_discount_amount, s.NT_amount FROM tblSales s INNER JOIN tblSalesLineItems l ON l.shop_id = s.shop_id AND l.sale_id = s.sale_id WHERE s.shop_id = " & objBill.Shop.ShopID & " AND s.pos_code = 'POS1' AND l.product_item_id IN (" & intInSlab & ", " & intOutside & ") ORDER BY l.product_item_id")
        Assert.Equal(2, dtLines.Rows.Count)
        Assert.Equal(20.0, CDbl(dtLines.Rows(0)("product_discount_amount")))
        Assert.Equal(0.0, CDbl(dtLines.Rows(1)("product_discount_amount")))
        Assert.Equal(1440.0, CDbl(dtLines.Rows(0)("NT_amount")))
    End Sub

End Class
