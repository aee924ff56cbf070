''' <summary>
''' Holds one template row: a shop, a size and a quantity. It also has its own ActivityLog, made in
''' the constructor, and a SecurityUser, made by its field initializer, so neither is Nothing after
''' New.
''' </summary>
Public Class STRTemplateDetail
    Private _ShopID As Integer
    Private _SizeID As Integer
    ''' <summary>
    ''' Qty is a Double, so fractional quantities are kept, while ShopID and SizeID hold whole
    ''' numbers.
    ''' </summary>
    Private _Qty As Double
    Private _ActivityLog As ActivityLog
    ''' <summary>
    ''' UserInfo here is a separate object from the parent STRTemplate's UserInfo, and nothing
    ''' copies one into the other.
    ''' </summary>
    Private _UserInfo As New SecurityUser
    Public Sub New()
        _ActivityLog = New ActivityLog
    End Sub
    Public Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property

    Public Property SizeID() As Integer
        Get
            Return _SizeID
        End Get
        Set(ByVal value As Integer)
            _SizeID = value
        End Set
    End Property

    Public Property Qty() As Double
        Get
            Return _Qty
        End Get
        Set(ByVal value As Double)
            _Qty = value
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

    Public Property UserInfo() As SecurityUser
        Get
            Return _UserInfo
        End Get
        Set(ByVal value As SecurityUser)
            _UserInfo = value
        End Set
    End Property
End Class
