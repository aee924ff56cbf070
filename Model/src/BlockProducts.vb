''' <summary>
''' Carries the input for a product-blocking action: the chosen products and shops, both as object
''' lists and as comma-separated text, a Boolean BlockProducts flag and an activity log. The list
''' forms and the text forms are stored independently, and nothing here derives one from the other.
''' Each value is only stored and returned.
''' </summary>
Public Class BlockProducts

#Region "Declaration"
    ''' <summary>
    ''' Starts as Nothing, as does _Shops, so both must be assigned before anything enumerates
    ''' ItemIds or Shops.
    ''' </summary>
    Private _ProductItems As List(Of ProductItem)
    Private _Shops As List(Of Shop)
    Private _ActivityLog As New ActivityLog
    Private _CommaSeparatedShops As String
    Private _CommaSeparatedItems As String
    Private _BlockProducts As Boolean

#End Region
#Region "Property"
    Public Property BlockProducts() As Boolean
        Get
            Return _BlockProducts
        End Get
        Set(ByVal value As Boolean)
            _BlockProducts = value
        End Set
    End Property
    Public Property CommaSeparatedItems() As String
        Get
            Return _CommaSeparatedItems
        End Get
        Set(ByVal value As String)
            _CommaSeparatedItems = value
        End Set
    End Property
    ''' <summary>
    ''' The property name has an extra "s" compared with its field, so binding code must use
    ''' CommasSeparatedShops as spelled.
    ''' </summary>
    Public Property CommasSeparatedShops() As String
        Get
            Return _CommaSeparatedShops
        End Get
        Set(ByVal value As String)
            _CommaSeparatedShops = value
        End Set
    End Property

    Public Sub New()
    End Sub
    Public Property Shops() As List(Of Shop)
        Get
            Return _Shops
        End Get
        Set(ByVal value As List(Of Shop))
            _Shops = value
        End Set
    End Property

    Public Property ItemIds() As List(Of ProductItem)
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
