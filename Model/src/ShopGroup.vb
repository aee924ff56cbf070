' Holds one shop group lookup record with ID, name, code, sort order, comments and read-only flag.
' Shop creates one of these for each new shop through its shopGroup field.
Imports System

Public Class ShopGroup

#Region "ShopGroup Property Attributes"
    Private _ShopGroupID As Integer
    ''' <summary>
    ''' Name, code and comments default to String.Empty rather than Nothing. With no explicit
    ''' initializers, the ID and SortOrder default to 0 and IsReadOnly to False.
    ''' </summary>
    Private _ShopGroupName As String = String.Empty
    Private _ShopGroupCode As String = String.Empty
    Private _SortOrder As Integer
    Private _Comments As String = String.Empty
    Private _IsReadOnly As Boolean
    ''' <summary>
    ''' Each group gets its own ActivityLog at construction, so every new Shop also carries this
    ''' nested log through its group.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
#End Region

#Region "ShopGroup Public Properties"
    Public Property ActivityLog As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    ''' <summary>
    ''' ShopGroupID reads 0 on a new instance, and so does the default group held by every new Shop
    ''' until it is assigned.
    ''' </summary>
    Public Property ShopGroupID() As Integer
        Get
            Return _ShopGroupID
        End Get

        Set(ByVal Value As Integer)
            _ShopGroupID = Value
        End Set
    End Property

    Public Property ShopGroupName() As String
        Get
            Return _ShopGroupName
        End Get

        Set(ByVal Value As String)
            _ShopGroupName = Value
        End Set
    End Property

    Public Property ShopGroupCode() As String
        Get
            Return _ShopGroupCode
        End Get
        Set(ByVal Value As String)
            _ShopGroupCode = Value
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
    ''' IsReadOnly is a stored flag only, and these setters write values whatever it holds.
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
