' Links a shop to an account head under a ShopBABID key, with comments, and carries a list of
' further ShopAccounts records.
Imports System

Public Class ShopAccounts

#Region "ShopAccounts Property Attributes"
    Private _ShopBABID As Integer
    ''' <summary>
    ''' Shop and AccountHead start as Nothing, so callers must assign both before reading through
    ''' them.
    ''' </summary>
    Private _shop As Shop
    Private _AccountHead As AccountHead
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' Comments starts as String.Empty, and ActivityLog is created for each instance.
    ''' </summary>
    Private _Comments As String = String.Empty
    ''' <summary>
    ''' The list starts empty, so building one ShopAccounts does not build more of them. Each
    ''' element added later has its own separate list.
    ''' </summary>
    Private _ShopAccountList As New List(Of ShopAccounts)
#End Region

#Region "ShopAccounts Public Properties"
    Public Property ShopBABID() As Integer
        Get
            Return _ShopBABID
        End Get
        Set(ByVal Value As Integer)
            _ShopBABID = Value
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

    Public Property AccountHead() As AccountHead
        Get
            Return _AccountHead
        End Get
        Set(ByVal Value As AccountHead)
            _AccountHead = Value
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

    Public Property ShopAccountList() As List(Of ShopAccounts)
        Get
            Return _ShopAccountList
        End Get
        Set(ByVal value As List(Of ShopAccounts))
            _ShopAccountList = value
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
