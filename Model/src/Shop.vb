' Holds one shop's record: identity and contact details, tax numbers and percentages, links to
' priority, group, type and city objects, and ShopConfiguration name/value entries. Most
' properties store and return their fields directly. The two date properties hide Nullable storage
' behind a plain DateTime, and shopOwnerShip stores a String but exposes an Integer. Creating a
' Shop also creates its ShopPriority, ShopGroup, ShopType, City and ActivityLog objects and an
' empty configuration list, so those members can be read at once without a Nothing check.
Imports System
Public Class Shop

#Region "Shop Property Attributes"
    Private _shopID As Integer = 0
    ''' <summary>
    ''' These string fields start as String.Empty, so a new Shop gives empty text rather than
    ''' Nothing for its name, code, address, phones, email, tax numbers and comments.
    ''' </summary>
    Private _shopName As String = String.Empty
    Private _shopCode As String = String.Empty
    Private _shopMembershipCode As String = String.Empty
    ''' <summary>
    ''' These four related objects are created eagerly with the Shop, and each Shop owns its own
    ''' instances. Reading a property such as City returns that same object, so changes made through
    ''' it alter this shop's object.
    ''' </summary>
    Private _shopPriority As New ShopPriority
    Private _shopGroup As New ShopGroup
    Private _shopType As New ShopType
    Private _City As New City
    ''' <summary>
    ''' The opening and closing dates are Nullable so the field can hold no value. The public
    ''' properties below turn that into a plain DateTime.
    ''' </summary>
    Private _shopOpeningDate As Nullable(Of DateTime)
    Private _shopClosingDate As Nullable(Of DateTime)
    Private _shopAddress As String = String.Empty
    Private _shopPhone1 As String = String.Empty
    Private _shopPhone2 As String = String.Empty
    Private _shopEmail As String = String.Empty
    Private _SortOrder As Integer = 0
    Private _Comments As String = String.Empty
    Private _IsReplicatedShop As Boolean = False
    Private _shopSTNNo As String = String.Empty
    Private _shopNTNNo As String = String.Empty
    Private _PrintSTNNo As Boolean = False
    Private _PrintNTNNo As Boolean = False
    Private _STPercentage As Double = 0.0
    Private _IsSTApplicable As Boolean = False
    Private _IncomeTaxPercentage As Double = 0.0
    ''' <summary>
    ''' Neither of these fields has an initializer: _IncludeSourceQty defaults to False, and
    ''' _STRMode starts as Nothing, unlike the other strings here.
    ''' </summary>
    Private _IncludeSourceQty As Boolean
    Private _STRMode As String
    ''' <summary>
    ''' Ownership is held as text but is read and written as an Integer through shopOwnerShip. The
    ''' empty default reads back as 0.
    ''' </summary>
    Private _shopOwnerShip As String = String.Empty
    ''' <summary>
    ''' ShopConfigItem starts as Nothing, while ShopConfigurationItems starts as an empty list, so
    ''' only the list can be used without assigning it first.
    ''' </summary>
    Private _ShopConfigItem As ShopConfiguration
    Private _ShopConfigurationItems As New List(Of ShopConfiguration)
    Private _ActivityLog As New ActivityLog
#End Region

#Region "Shop Public Properties"
    Public Property ShopID() As Integer
        Get
            Return _shopID
        End Get
        Set(ByVal Value As Integer)
            _shopID = Value
        End Set
    End Property

    Public Property ShopName() As String
        Get
            Return _shopName
        End Get
        Set(ByVal Value As String)
            _shopName = Value
        End Set
    End Property

    Public Property ShopCode() As String
        Get
            Return _shopCode
        End Get
        Set(ByVal Value As String)
            _shopCode = Value
        End Set
    End Property

    Public Property shopMembershipCode() As String
        Get
            Return _shopMembershipCode
        End Get
        Set(ByVal Value As String)
            _shopMembershipCode = Value
        End Set
    End Property

    Public Property shopPriority() As ShopPriority
        Get
            Return _shopPriority
        End Get
        Set(ByVal Value As ShopPriority)
            _shopPriority = Value
        End Set
    End Property

    Public Property shopGroup() As ShopGroup
        Get
            Return _shopGroup
        End Get
        Set(ByVal Value As ShopGroup)
            _shopGroup = Value
        End Set
    End Property

    Public Property shopType() As ShopType
        Get
            Return _shopType
        End Get
        Set(ByVal Value As ShopType)
            _shopType = Value
        End Set
    End Property

    Public Property City() As City
        Get
            Return _City
        End Get
        Set(ByVal Value As City)
            _City = Value
        End Set
    End Property

    Public Property shopOpeningDate() As DateTime
        Get
            ' GetValueOrDefault returns DateTime.MinValue when no date was ever set, so through
            ' this property "no opening date" looks the same as that minimum date.
            Return _shopOpeningDate.GetValueOrDefault()
        End Get
        Set(ByVal Value As DateTime)
            ' Any assigned DateTime makes the Nullable hold a value, and this property offers no
            ' way to clear it back to no value.
            _shopOpeningDate = Value
        End Set
    End Property

    Public Property shopClosingDate() As DateTime
        Get
            Return _shopClosingDate.GetValueOrDefault()
        End Get
        Set(ByVal Value As DateTime)
            _shopClosingDate = Value
        End Set
    End Property

    Public Property shopAddress() As String
        Get
            Return _shopAddress
        End Get
        Set(ByVal Value As String)
            _shopAddress = Value
        End Set
    End Property

    Public Property shopPhone1() As String
        Get
            Return _shopPhone1
        End Get
        Set(ByVal Value As String)
            _shopPhone1 = Value
        End Set
    End Property

    Public Property shopPhone2() As String
        Get
            Return _shopPhone2
        End Get
        Set(ByVal Value As String)
            _shopPhone2 = Value
        End Set
    End Property

    Public Property shopEmail() As String
        Get
            Return _shopEmail
        End Get
        Set(ByVal Value As String)
            _shopEmail = Value
        End Set
    End Property

    Public Property shopOwnerShip() As Integer
        Get
            ' Empty text, the initial value, reads as 0. Otherwise CInt converts the stored text
            ' back, so setting 3 stores "3" and the getter then returns 3.
            Return If(_shopOwnerShip = String.Empty, 0, CInt(_shopOwnerShip))
        End Get
        Set(ByVal Value As Integer)
            ' Implicit conversion stores the Integer in its String form, so an assigned 0 is kept
            ' as "0", not String.Empty, and still reads back as 0.
            _shopOwnerShip = Value
        End Set
    End Property

    Public Property SortOrder() As Integer
        Get
            Return _SortOrder
        End Get
        Set(ByVal Value As Integer)
            _SortOrder = Value
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal Value As String)
            _Comments = Value
        End Set
    End Property

    Public Property IsReplicatedShop() As Boolean
        Get
            Return _IsReplicatedShop
        End Get
        Set(ByVal Value As Boolean)
            _IsReplicatedShop = Value
        End Set
    End Property

    Public Property shopSTNNo() As String
        Get
            Return _shopSTNNo
        End Get
        Set(ByVal Value As String)
            _shopSTNNo = Value
        End Set
    End Property
    Public Property shopNTNNo() As String
        Get
            Return _shopNTNNo
        End Get
        Set(ByVal Value As String)
            _shopNTNNo = Value
        End Set
    End Property

    Public Property PrintSTNNo() As Boolean
        Get
            Return _PrintSTNNo
        End Get
        Set(ByVal Value As Boolean)
            _PrintSTNNo = Value
        End Set
    End Property

    Public Property PrintNTNNo() As Boolean
        Get
            Return _PrintNTNNo
        End Get
        Set(ByVal Value As Boolean)
            _PrintNTNNo = Value
        End Set
    End Property

    ''' <summary>
    ''' STPercentage and IncomeTaxPercentage are stored as given with no range check, and nothing in
    ''' this class applies them or reads IsSTApplicable.
    ''' </summary>
    Public Property STPercentage() As Double
        Get
            Return _STPercentage
        End Get
        Set(ByVal Value As Double)
            _STPercentage = Value
        End Set
    End Property

    Public Property IsSTApplicable() As Boolean
        Get
            Return _IsSTApplicable
        End Get
        Set(ByVal Value As Boolean)
            _IsSTApplicable = Value
        End Set
    End Property

    Public Property IncomeTaxPercentage() As Double
        Get
            Return _IncomeTaxPercentage
        End Get
        Set(ByVal Value As Double)
            _IncomeTaxPercentage = Value
        End Set
    End Property

    Public Property ShopConfigItem() As ShopConfiguration
        Get
            Return _ShopConfigItem
        End Get
        Set(ByVal Value As ShopConfiguration)
            _ShopConfigItem = Value
        End Set
    End Property

    Public Property ShopConfigurationItems() As List(Of ShopConfiguration)
        Get
            ' Returns the list object itself, so items a caller adds or removes change this shop's
            ' configuration entries directly.
            Return _ShopConfigurationItems
        End Get
        Set(ByVal Value As List(Of ShopConfiguration))
            ' Assigning replaces the whole list. Assigning Nothing leaves later readers with
            ' Nothing instead of the initial empty list.
            _ShopConfigurationItems = Value
        End Set
    End Property

    Public Property ActivityLog As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property IncludeSourceQty As Boolean
        Get
            Return _IncludeSourceQty
        End Get
        Set(ByVal value As Boolean)
            _IncludeSourceQty = value
        End Set
    End Property
    Public Property STRMode As String
        Get
            Return _STRMode
        End Get
        Set(ByVal value As String)
            _STRMode = value
        End Set
    End Property
#End Region

End Class
