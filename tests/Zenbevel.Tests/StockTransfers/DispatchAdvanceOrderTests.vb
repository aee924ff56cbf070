Imports DAL
Imports Model

' Dispatch of advance orders (frmDispatchAdvanceOrder): a customer's goods dispatched from a shop
' of its own (StockAuditData) without an order, as the screen's FillModel and FillModelDetail fill
' the dispatch and its lines and Save hands it to DispatchAdvanceOrderDAL.Add.
Public Class DispatchAdvanceOrderTests

    Private ReadOnly intShop As Integer = StockAuditData.NewShop()

    ''' <summary>A new dispatch of dblQty of the item to the member, filled as the screen's FillModel fills it for Save.</summary>
    Private Function NewDispatch(ByVal intMember As Integer, ByVal intItem As Integer, ByVal dblQty As Double) As DispatchAdvanceOrder
        Dim objDispatch As New DispatchAdvanceOrder
        With objDispatch
            .DispatchNo = CInt(DispatchAdvanceOrderDAL.GetDispatchNo())
            .DispatchDate = Date.Now
            .MemberID = intMember
            .orderID = 0
            .RefNo = ""
            .Comments = ""
            .ShopID = intShop
            .Status = False
            .ActivityLog.ShopID = intShop
            .ActivityLog.ScreenTitle = "Dispatch advance order tests"
            .ActivityLog.LogGroup = "Shop Activities"
            .ActivityLog.UserID = 1
            .DODetail = New DispatchAdvanceOrderDetail
            .DODetail.Product_Item_ID = intItem
            .DODetail.Qty = dblQty
            .DODetail.Price = 100
            .DODetail.shop_ID = intShop
            .DODetail.RowState = "Add"
            .DispatchAdvanceOrderDetail.Add(.DODetail)
        End With
        Return objDispatch
    End Function

    ' Two users fill their dispatches (the screen takes the number as it validates, before the
    ' save confirmation) and then both save: each dispatch is stored under a number of its own.
    <Fact>
    Public Sub TwoDispatchesSavedAtTheSameTimeGetNumbersOfTheirOwn()
        Dim intMember As Integer = CustomerData.NewCustomer(intShop, False).MemberID
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        Dim objFirst As DispatchAdvanceOrder = NewDispatch(intMember, intItem, 2)
        Dim objSecond As DispatchAdvanceOrder = NewDispatch(intMember, intItem, 3)
        Assert.True(New DispatchAdvanceOrderDAL().Add(objFirst))
        Assert.True(New DispatchAdvanceOrderDAL().Add(objSecond))

        Dim dtNumbers As DataTable = New DALReports().GetDataTable("SELECT dispatch_no FROM tblDispatchOrder WHERE dispatch_id IN (" & objFirst.DispatchID & ", " & objSecond.DispatchID & ")", Nothing, CommandType.Text)
        Assert.Equal(2, dtNumbers.Rows.Count)
        Assert.NotEqual(dtNumbers.Rows(0)(0).ToString, dtNumbers.Rows(1)(0).ToString)
    End Sub

    ' Dispatches saved until one is numbered 10 or more: the next one takes the number after it
    ' (11 after 10), as dispatch numbers are whole numbers, not text in which 9 is the highest.
    <Fact>
    Public Sub DispatchAfterTheTenthTakesTheNextNumber()
        Dim intMember As Integer = CustomerData.NewCustomer(intShop, False).MemberID
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        Dim objLast As DispatchAdvanceOrder
        Do
            objLast = NewDispatch(intMember, intItem, 1)
            Assert.True(New DispatchAdvanceOrderDAL().Add(objLast))
        Loop While objLast.DispatchNo < 10
        Dim objNext As DispatchAdvanceOrder = NewDispatch(intMember, intItem, 1)
        Assert.True(New DispatchAdvanceOrderDAL().Add(objNext))
        Assert.Equal(objLast.DispatchNo + 1, objNext.DispatchNo)
    End Sub

End Class
