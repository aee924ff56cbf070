' Holds one shop-specific price for an SKU item: the shop and item keys, the product name, the
' price, a last-update time, and two strings of shop IDs for selected and deleted shops. Each
' property is a plain pass-through to its field.
Imports System

Public Class ShopBasedProductPrice
#Region "ShopBasedProductPrice Property Attributes"
    Private _ShopBasedProdPriceID As Integer
    Private _ShopID As Integer
    Private _SKUItemID As Integer
    Private _SKUItemCode As String
    Private _ProductName As String
    ''' <summary>
    ''' The selected and deleted shop IDs are carried as single Strings and start as Nothing. This
    ''' class neither splits nor validates them.
    ''' </summary>
    Private _StrSelectdShopsID As String
    Private _StrDeletedShopsID As String
    ''' <summary>
    ''' Price is a Double that defaults to 0, so a record without a price reads as a zero price.
    ''' </summary>
    Private _Price As Double
    ''' <summary>
    ''' Declared as Date but exposed as DateTime. In Visual Basic these are the same type, so no
    ''' conversion happens, and an unset value reads as DateTime.MinValue.
    ''' </summary>
    Private _LastUpdate As Date
    ''' <summary>
    ''' ActivityLog is created for each instance and is not Nothing on a new object.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
#End Region

#Region "ShopBasedProductPrice Public Properties"

    Public Property ActivityLog As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property ShopBasedProdPriceID() As Integer
        Get
            Return _ShopBasedProdPriceID
        End Get
        Set(ByVal Value As Integer)
            _ShopBasedProdPriceID = Value
        End Set
    End Property

    Public Property ShopID() As Integer
        Get
            Return _ShopID
        End Get

        Set(ByVal Value As Integer)
            _ShopID = Value
        End Set
    End Property
    Public Property SKUItemID() As Integer
        Get
            Return _SKUItemID
        End Get

        Set(ByVal Value As Integer)
            _SKUItemID = Value
        End Set
    End Property
    Public Property ProductName() As String
        Get
            Return _ProductName
        End Get

        Set(ByVal Value As String)
            _ProductName = Value
        End Set
    End Property
    Public Property StrSelectdShopsID() As String
        Get
            Return _StrSelectdShopsID
        End Get

        Set(ByVal Value As String)
            _StrSelectdShopsID = Value
        End Set
    End Property
    Public Property StrDeletedShopsID() As String
        Get
            Return _StrDeletedShopsID
        End Get

        Set(ByVal Value As String)
            _StrDeletedShopsID = Value
        End Set
    End Property
    Public Property Price() As Double
        Get
            Return _Price
        End Get
        Set(ByVal Value As Double)
            _Price = Value
        End Set
    End Property

    Public Property LastUpdate() As DateTime
        Get
            Return _LastUpdate
        End Get
        Set(ByVal Value As DateTime)
            _LastUpdate = Value
        End Set
    End Property
#End Region
End Class
