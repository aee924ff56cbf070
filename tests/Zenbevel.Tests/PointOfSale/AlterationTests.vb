Imports System.Windows.Forms
Imports DAL
Imports Janus.Windows.GridEX
Imports Model

' Customer orders and alterations (frmAlteration): the order its Save hands to
' CustomerAlterationDAL.Add under the shop's next reference number, read back with its lines.
Public Class AlterationTests

    ''' <summary>An order of the shop under the reference number, with no lines and no advance, as the screen's Save fills it.</summary>
    Private Shared Function NewOrder(ByVal intShop As Integer, ByVal intRefNo As Integer) As CustomerAlteration
        Dim objOrder As New CustomerAlteration
        With objOrder
            .ShopID = intShop
            .RefNo = intRefNo
            .OrderNo = intRefNo
            .OrderDate = Date.Today
            .DeliveryDate = Date.Today.AddDays(7)
            .CustomerName = "Test customer"
            .CustomerAddress = ""
            .CustomerContactNo = ""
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
        End With
        Return objOrder
    End Function

    <Fact>
    Public Sub OrderTakesTheNextReferenceAndKeepsItsLines()
        PointOfSaleData.LoadConfiguration()
        Dim objDAL As New CustomerAlterationDAL
        Dim intShop As Integer = PointOfSaleData.ShopID()
        Dim intRefNo As Integer = objDAL.GetNextRefNo(intShop)

        Dim objOrder As CustomerAlteration = NewOrder(intShop, intRefNo)
        With objOrder
            .TotalAmount = 900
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

    ' The screen as the shop staff use it, at a shop with no orders yet (it opens on a new order):
    ' Save refuses an empty order with the screen's own message, then saves a customer and phone
    ' with two lines and an advance.
    <Fact>
    Public Sub ShopStaffSaveAnOrderOnTheScreenButNotAnEmptyOne()
        StockAuditData.SignIn("shop", StockAuditData.NewShop())
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Zenbevel.ModUtlGlobalFunctions.SetActiveLanguage(Utility.Utility.EnumLanguagConstants.ENGL_US)
        Dim strName As String = TestHelpers.Unique("Test ")
        Using frm As New Zenbevel.frmAlteration
            frm.Show()
            Dim btnSave As Button = Ctl(Of Button)(frm, "btnSave")
            Assert.True(btnSave.Enabled)
            btnSave.PerformClick()
            Assert.Contains(Zenbevel.ModUtlGlobalFunctions.GetMessageString("gstrMsgNameRequired"), MessageBoxes.Seen)

            Ctl(Of TextBox)(frm, "txtCustomer").Text = strName
            Ctl(Of TextBox)(frm, "txtPhone").Text = "0300 1234567"
            Dim dtLines As DataTable = CType(Ctl(Of GridEX)(frm, "grdDetailEntry").DataSource, DataTable)
            For Each objLine As Object() In {New Object() {"Trouser hem", 2, 60}, New Object() {"Shirt stitching", 1, 300}}
                Dim drLine As DataRow = dtLines.NewRow()
                drLine("Item Name") = objLine(0)
                drLine("Qty") = objLine(1)
                drLine("Unit Price") = objLine(2)
                drLine("Total Price") = objLine(1) * objLine(2)
                dtLines.Rows.Add(drLine)
            Next
            Ctl(Of TextBox)(frm, "txtAdvance").Text = "100"
            btnSave.PerformClick()
        End Using

        Dim drOrder As DataRow = PointOfSaleData.Row("SELECT order_altration_id, total_amount, advance_received FROM tblShopOrderAlteration WHERE customer_name LIKE '%" & strName & "'")
        Assert.Equal(420.0, CDbl(drOrder("total_amount")))
        Assert.Equal(100.0, CDbl(drOrder("advance_received")))
        Assert.Equal(2, PointOfSaleData.Rows("SELECT item_name FROM tblShopOrderDetail WHERE order_altration_id = " & drOrder("order_altration_id")).Rows.Count)
    End Sub

    ' Orders saved until one has reference number 10 or more: the next reference number is the one
    ' after it (11 after 10), as reference numbers are whole numbers, not text in which 9 is the highest.
    <Fact>
    Public Sub OrderAfterTheTenthTakesTheNextReference()
        PointOfSaleData.LoadConfiguration()
        Dim objDAL As New CustomerAlterationDAL
        Dim intShop As Integer = StockAuditData.NewShop()
        Dim intRefNo As Integer
        Do
            intRefNo = objDAL.GetNextRefNo(intShop)
            Assert.True(objDAL.Add(NewOrder(intShop, intRefNo)))
        Loop While intRefNo < 10
        Assert.Equal(intRefNo + 1, objDAL.GetNextRefNo(intShop))
    End Sub

End Class
