Imports DAL
Imports Model

' Customer orders and alterations (frmAlteration): the order its Save hands to
' CustomerAlterationDAL.Add under the shop's next reference number, read back with its lines.
Public Class AlterationTests

    <Fact>
    Public Sub OrderTakesTheNextReferenceAndKeepsItsLines()
        P5Data.LoadConfiguration()
        Dim objDAL As New CustomerAlterationDAL
        Dim intShop As Integer = P5Data.ShopID()
        Dim intRefNo As Integer = objDAL.GetNextRefNo(intShop)

        Dim objOrder As New CustomerAlteration
        With objOrder
            .ShopID = intShop
            .RefNo = intRefNo
            .OrderNo = intRefNo
            .OrderDate = Date.Today
            .DeliveryDate = Date.Today.AddDays(7)
            .CustomerName = "P5 customer"
            .CustomerAddress = ""
            .CustomerContactNo = ""
            .TotalAmount = 900
            .AdvanceReceived = 0
            .RefType = "Alteration"
            .Status = "Pending"
            .Comments = ""
            .PaymentModeforAdvance = "Cash"
            .CreditCardIDForAdvance = -1
            .ActivityLog.ShopID = intShop
            .ActivityLog.UserID = 1
            .ActivityLog.ScreenTitle = "Customer Order & Alteration"
            .ActivityLog.LogGroup = "Shop Activities"
            Dim objLine As New CustomerAlterationDtlItems
            objLine.ShopID = intShop
            objLine.ItemName = "Trouser hem"
            objLine.Qty = 3
            objLine.UnitPrice = 300
            objLine.Garment = 0
            .ListofAlterations.Add(objLine)
        End With
        Assert.True(objDAL.Add(objOrder))

        Assert.Equal(intRefNo + 1, objDAL.GetNextRefNo(intShop))
        Dim dtLines As DataTable = objDAL.GetDetail(objOrder.OrderAltrationID, 0, intShop)
        Assert.Equal(1, dtLines.Rows.Count)
        Assert.Equal("Trouser hem", dtLines.Rows(0)("Item Name").ToString)
        Assert.Equal(900.0, CDbl(dtLines.Rows(0)("Total Price")))
    End Sub

End Class
