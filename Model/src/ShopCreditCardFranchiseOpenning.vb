''' <summary>
''' Holds the credit card and franchise amounts for one shop, along with an ownership value and an
''' ActivityLog created together with the object.
''' </summary>
Public Class ShopCreditCardFranchiseOpenning
#Region "Fields"
    Private _Shop_ID As Integer
    Private _OwnerShip As String
    Private _CreditCard As Double
    Private _Franchise As Double
    ''' <summary>
    ''' Initialized at the declaration, so every instance has a log without needing a constructor.
    ''' </summary>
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

    ''' <summary>
    ''' OwnerShop reads and writes _OwnerShip, and Frenchise below reads and writes _Franchise;
    ''' callers must use the property names as spelled.
    ''' </summary>
    Public Property OwnerShop() As String
        Get
            Return _OwnerShip
        End Get
        Set(ByVal value As String)
            _OwnerShip = value
        End Set
    End Property

    Public Property CreditCard() As Double
        Get
            Return _CreditCard
        End Get
        Set(ByVal value As Double)
            _CreditCard = value
        End Set
    End Property

    Public Property Frenchise() As Double
        Get
            Return _Franchise
        End Get
        Set(ByVal value As Double)
            _Franchise = value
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
