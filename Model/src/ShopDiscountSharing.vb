' Records a discount's split into ShopShare and HOShare for a shop over a start and end date, with
' the discount's ID and type, comments and an IsNewEntry flag. It can also carry a list of further
' ShopDiscountSharing records. Properties store values directly, and the two dates hide Nullable
' storage behind DateTime.
Imports System

Public Class ShopDiscountSharing

#Region "ShopDiscountSharing Property Attributes"
    Private _ShopDiscountSharingID As Integer
    ''' <summary>
    ''' _shop has no initializer, so Shop is Nothing until it is assigned.
    ''' </summary>
    Private _shop As Shop
    Private _DiscountID As Integer = 0
    Private _DiscountType As String = String.Empty
    ''' <summary>
    ''' Both shares are Integers that default to 0, so a fractional split cannot be stored. Nothing
    ''' here requires the two shares to add up to any total.
    ''' </summary>
    Private _ShopShare As Integer = 0
    Private _HOShare As Integer = 0
    ''' <summary>
    ''' The start and end dates are Nullable fields. The getters return DateTime.MinValue when no
    ''' value was set, and the setters always store a value.
    ''' </summary>
    Private _StartDate As Nullable(Of DateTime)
    Private _EndDate As Nullable(Of DateTime)
    Private _Comments As String = String.Empty
    ''' <summary>
    ''' IsNewEntry defaults to False, so a caller must set it to mark a record as new.
    ''' </summary>
    Private _IsNewEntry As Boolean = False
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' Starts empty, so constructing a record does not recurse into building more records.
    ''' </summary>
    Private _ShopDiscountSharingLists As New List(Of ShopDiscountSharing)
#End Region

#Region "Discount Type Public Properties"
    Public Property ShopDiscountSharingID() As Integer
        Get
            Return _ShopDiscountSharingID
        End Get
        Set(ByVal Value As Integer)
            _ShopDiscountSharingID = Value
        End Set
    End Property

    Public Property DiscountID() As Integer
        Get
            Return _DiscountID
        End Get
        Set(ByVal Value As Integer)
            _DiscountID = Value
        End Set
    End Property

    Public Property DiscountType() As String
        Get
            Return _DiscountType
        End Get
        Set(ByVal Value As String)
            _DiscountType = Value
        End Set
    End Property

    Public Property ShopShare() As Integer
        Get
            Return _ShopShare
        End Get
        Set(ByVal Value As Integer)
            _ShopShare = Value
        End Set
    End Property

    Public Property HOShare() As Integer
        Get
            Return _HOShare
        End Get
        Set(ByVal Value As Integer)
            _HOShare = Value
        End Set
    End Property

    Public Property StartDate() As DateTime
        Get
            ' For example, a record whose StartDate was never assigned returns 01/01/0001
            ' 00:00:00, the same as one explicitly given DateTime.MinValue.
            Return _StartDate.GetValueOrDefault()
        End Get
        Set(ByVal Value As DateTime)
            _StartDate = Value
        End Set
    End Property

    Public Property EndDate() As DateTime
        Get
            Return _EndDate.GetValueOrDefault()
        End Get
        Set(ByVal Value As DateTime)
            _EndDate = Value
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

    Public Property IsNewEntry() As Boolean
        Get
            Return _IsNewEntry
        End Get
        Set(ByVal Value As Boolean)
            _IsNewEntry = Value
        End Set
    End Property

    Public Property ShopDiscountSharingLists() As List(Of ShopDiscountSharing)
        Get
            Return _ShopDiscountSharingLists
        End Get
        Set(ByVal value As List(Of ShopDiscountSharing))
            _ShopDiscountSharingLists = value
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

    Public Property Shop() As Shop
        Get
            Return _shop
        End Get
        Set(ByVal Value As Shop)
            _shop = Value
        End Set
    End Property
#End Region
End Class
