Imports DAL
Imports Model

' What the product tests share: the configuration list the DAL reads (the login loads it into the
' application's hash table) and a fresh line item, made as frmDefLineItem makes it, to define
' categories, templates and products under. Names carry a unique suffix so runs don't collide.
Friend NotInheritable Class ProductData

    Friend Shared Sub LoadConfiguration()
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString) = New SystemConfigurationDAL().GetAll()
    End Sub

    Friend Shared Function Logged(Of T)(ByVal objModel As T, ByVal objLog As ActivityLog) As T
        objLog.ShopID = -1
        objLog.ScreenTitle = "Product tests"
        objLog.LogGroup = "Definition"
        objLog.UserID = 1
        Return objModel
    End Function

    Friend Shared Function NewLineItem() As LineItem
        LoadConfiguration()
        Dim objLineItem As New LineItem
        With objLineItem
            .LineItemName = Unique("Line ")
            .LineItemCode = Unique("L")
            .ProductCode = ""
            .Comments = ""
            .SortOrder = 1
        End With
        Logged(objLineItem, objLineItem.ActivityLog)
        Assert.True(New LineItemDAL().Add(objLineItem))
        Return objLineItem
    End Function

    ''' <summary>
    ''' A product of a line item without sizes and colours, at its READONLY size and colour, with a
    ''' price: what frmDefProduct's FillModel("Product") hands to ProductDAL.Add.
    ''' </summary>
    Friend Shared Function NewProduct(ByVal objLineItem As LineItem, ByVal dblPrice As Double, Optional ByVal strNumber As String = "") As Product
        Dim objProduct As New Product
        With objProduct
            .LineItemID = objLineItem.LineItemID
            .ProductNumber = If(strNumber = "", Unique("P"), strNumber)
            .ProductCode = .ProductNumber
            .ItemName = Unique("Product ")
            .TechnicalDetails = ""
            .OtherCode = ""
            .VATType = "Percentage"
            .BasicDesigned = 1
            .CostType = 1
            .Status = 1
            .AverageCost = dblPrice / 2
            .Price = dblPrice
            .CreationDate = Date.Today
            .OpeningDate = Date.Today
            .Sizes = New List(Of Size)
            .Combinations = New List(Of Combinations)
            Dim objSize As New Size
            objSize.SizeID = CInt(New SizeDAL().GetAll().Select("[Line Item ID] = " & objLineItem.LineItemID)(0)("Size ID"))
            .Sizes.Add(objSize)
            Dim objColour As New Combinations
            objColour.CombinationID = CInt(New CombinationDAL().GetAll().Select("[Line Item ID] = " & objLineItem.LineItemID)(0)("Combinition ID"))
            .Combinations.Add(objColour)
        End With
        Logged(objProduct, objProduct.ActivityLog)
        Assert.True(New ProductDAL().Add(objProduct))
        Return objProduct
    End Function

End Class
