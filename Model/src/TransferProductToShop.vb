''' <summary>
''' Holds a list of product items to be moved into one shop, identified by its ID, along with an
''' ActivityLog.
''' </summary>
Public Class TransferProductToShop


#Region "Fields"
    Private _Shop_ID As Integer
    ''' <summary>
    ''' Not initialized, so ProductItems is Nothing until a list is assigned, and it must be set
    ''' before items are added.
    ''' </summary>
    Private _ProductItems As List(Of ProductItem)
    Private _ActivityLog As ActivityLog = New ActivityLog
#End Region

#Region "Properties"
    Public Property ShopID() As Integer
        Get
            Return _Shop_ID
        End Get
        Set(ByVal value As Integer)
            _Shop_ID = value
        End Set
    End Property

    Public Property ProductItems() As List(Of ProductItem)
        Get
            Return _ProductItems
        End Get
        Set(ByVal value As List(Of ProductItem))
            _ProductItems = value
        End Set
    End Property

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
#End Region

End Class
