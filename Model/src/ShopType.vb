' Holds one shop type lookup record with ID, name, code, sort order, comments and read-only flag.
' Each new Shop creates its own instance through its shopType field.
Imports System
Public Class ShopType

#Region "ShopType Property Attributes"
    Private _ShopTypeID As Integer
    ''' <summary>
    ''' The strings start as String.Empty. ShopTypeID and SortOrder start at 0 and IsReadOnly at
    ''' False by language default.
    ''' </summary>
    Private _ShopTypeName As String = String.Empty
    Private _ShopTypeCode As String = String.Empty
    Private _SortOrder As Integer
    Private _Comments As String = String.Empty
    Private _IsReadOnly As Boolean
    ''' <summary>
    ''' A separate ActivityLog is created for each instance.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
#End Region

#Region "ShopType Public Properties"
    Public Property ActivityLog As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    ''' <summary>
    ''' A new ShopType reads ShopTypeID as 0 until a caller assigns one.
    ''' </summary>
    Public Property ShopTypeID() As Integer
        Get
            Return _ShopTypeID
        End Get

        Set(ByVal Value As Integer)
            _ShopTypeID = Value
        End Set
    End Property

    Public Property ShopTypeName() As String
        Get
            Return _ShopTypeName
        End Get

        Set(ByVal Value As String)
            _ShopTypeName = Value
        End Set
    End Property

    Public Property ShopTypeCode() As String
        Get
            Return _ShopTypeCode
        End Get
        Set(ByVal Value As String)
            _ShopTypeCode = Value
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

    ''' <summary>
    ''' IsReadOnly is only a stored flag. The setters in this class do not consult it, so values can
    ''' still be changed when it is True.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get

        Set(ByVal Value As Boolean)
            _IsReadOnly = Value
        End Set
    End Property
#End Region
End Class
