Imports DAL
Imports Model

' Discounts (frmDiscounts): a discount for all products at selected shops, saved with its shops, and
' listed in the master grid in the column order the screen reads it by.
Public Class DiscountTests

    <Fact>
    Public Sub DiscountIsSavedWithTheShopsTicked()
        ProductData.LoadConfiguration()
        Dim dtShops As DataTable = New DiscountDAL().GetShopList()
        For Each drShop As DataRow In dtShops.Rows
            drShop(0) = (drShop Is dtShops.Rows(0))
        Next
        Dim objDiscount As New Discount
        With objDiscount
            .DiscountName = TestHelpers.Unique("Discount ")
            .DiscountCode = TestHelpers.Unique("D")
            .Discountstartdate = Date.Today
            .DiscountEndDate = Date.Today.AddDays(30)
            .DiscountStartTime = Date.Today
            .DiscountEndTime = Date.Today.AddHours(23)
            .Comments = ""
            .Discount = 15
            .DiscountType = "1"
            .ChargedTo = "2"
            .DiscountCategory = "False"
            .WhichProducts = "All"
            .WhichShops = "Selected"
            .MktApplicableFor = "All"
            .IsAllTime = True
            .IsAllDays = True
            .SelectedDaysIDs = "Monday,Tuesday,Wednesday,Thursday,Friday,Saturday,Sunday"
            .DtShops = dtShops
        End With
        ProductData.Logged(objDiscount, objDiscount.ActivityLog)
        Assert.True(New DiscountDAL().Add(objDiscount))

        Dim drRows() As DataRow = New DiscountDAL().GetAll().Select("[Discount Code] = '" & objDiscount.DiscountCode & "'")
        Assert.Single(drRows)
        ' frmDiscounts reads: 0 ID, 7 type ID, 9 charged to, 10 discount, 13 shops, 18 all days.
        Assert.Equal("1", drRows(0)(7).ToString())
        Assert.Equal("Invoice", drRows(0)(9).ToString())
        Assert.Equal(15.0, CDbl(drRows(0)(10)))
        Assert.Equal("Selected", drRows(0)(13).ToString())

        objDiscount.DiscountID = CInt(drRows(0)(0))
        Dim dtTicked As DataTable = New DiscountDAL().GetSelectedShopList(objDiscount)
        Assert.Equal(1, dtTicked.Rows.Count)
        Assert.Equal(CInt(dtShops.Rows(0)(1)), CInt(dtTicked.Rows(0)(0)))
    End Sub

End Class
