Imports DAL
Imports Model

' What the P2 tests share: the configuration list the DAL reads (the login loads it into the
' application's hash table) and a fresh line item, made as frmDefLineItem makes it, to define
' categories, templates and products under. Names carry a unique suffix so runs don't collide.
Friend Module P2Data

    Friend Sub LoadConfiguration()
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString) = New SystemConfigurationDAL().GetAll()
    End Sub

    Friend Function Unique(ByVal strPrefix As String) As String
        Return strPrefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Friend Function Logged(Of T)(ByVal objModel As T, ByVal objLog As ActivityLog) As T
        objLog.ShopID = -1
        objLog.ScreenTitle = "P2 tests"
        objLog.LogGroup = "Definition"
        objLog.UserID = 1
        Return objModel
    End Function

    Friend Function NewLineItem() As LineItem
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

End Module
