' Holds one item of an alteration order: item name, quantity, unit price, garment, fabric,
' occasion, embroidery and instruction texts, and the shop ID. ActivityLog is made in the
' constructor and UserInfo by its field initialiser, so both are ready after New; every other
' member is a plain get/set with no checks.
Imports Utility.Utility.DatabaseOperations.Miscellaneous

Public Class CustomerAlterationDtlItems
    Private _OrderAltrationDtlID As Integer
    Private _ItemName As String
    Private _Qty As Integer
    ''' <summary>
    ''' Unit price and quantity are kept apart; no line total is computed here, so callers multiply
    ''' them when needed, e.g. 3 × 150.0 = 450.0.
    ''' </summary>
    Private _UnitPrice As Double
    Private _Garment As String
    ''' <summary>
    ''' The garment, fabric, occasion, embroidery and instruction texts are free strings and stay
    ''' Nothing until set.
    ''' </summary>
    Private _Fabric As String
    Private _Occasion As String
    Private _Embroidery As String
    Private _Instructions As String
    ''' <summary>
    ''' Set independently of the parent CustomerAlteration.ShopID; nothing here copies it across.
    ''' </summary>
    Private _ShopId As Integer
    Private _ActivityLog As ActivityLog
    ''' <summary>
    ''' A fresh SecurityUser per item, separate from the one on the parent CustomerAlteration.
    ''' </summary>
    Private _UserInfo As New SecurityUser

    Public Sub New()
        _ActivityLog = New ActivityLog
    End Sub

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
    Public Property OrderAltrationDtlID() As Integer
        Get
            Return _OrderAltrationDtlID
        End Get
        Set(ByVal value As Integer)
            _OrderAltrationDtlID = value
        End Set
    End Property
    Public Property ItemName() As String
        Get
            Return _ItemName
        End Get
        Set(ByVal value As String)
            _ItemName = value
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
    Public Property UnitPrice() As Double
        Get
            Return _UnitPrice
        End Get
        Set(ByVal value As Double)
            _UnitPrice = value
        End Set
    End Property
    Public Property Garment() As String
        Get
            Return _Garment
        End Get
        Set(ByVal value As String)
            _Garment = value
        End Set
    End Property
    Public Property Fabric() As String
        Get
            Return _Fabric
        End Get
        Set(ByVal value As String)
            _Fabric = value
        End Set
    End Property
    Public Property Occasion() As String
        Get
            Return _Occasion
        End Get
        Set(ByVal value As String)
            _Occasion = value
        End Set
    End Property
    Public Property Embroidery() As String
        Get
            Return _Embroidery
        End Get
        Set(ByVal value As String)
            _Embroidery = value
        End Set
    End Property
    Public Property Instructions() As String
        Get
            Return _Instructions
        End Get
        Set(ByVal value As String)
            _Instructions = value
        End Set
    End Property
    Public Property ShopID() As Integer
        Get
            Return _ShopId
        End Get
        Set(ByVal value As Integer)
            _ShopId = value
        End Set
    End Property

End Class
