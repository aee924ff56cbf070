' Holds one shop priority lookup record with ID, name, code, sort order, comments and read-only
' flag, each a direct pass-through property. Every new Shop creates one through its shopPriority
' field.
Imports System

Public Class ShopPriority

#Region "ShopPriority Property Attributes"
    ''' <summary>
    ''' Every field has an explicit default of 0, String.Empty or False, so a new instance does not
    ''' expose Nothing for its strings.
    ''' </summary>
    Private _ShopPriorityID As Integer = 0
    Private _ShopPriorityName As String = String.Empty
    Private _ShopPriorityCode As String = String.Empty
    ''' <summary>
    ''' SortOrder is stored as given, and this class neither sorts nor compares by it.
    ''' </summary>
    Private _SortOrder As Integer = 0
    Private _Comments As String = String.Empty
    Private _IsReadOnly As Boolean = False
    ''' <summary>
    ''' ActivityLog is built with the instance and is a separate object from the Shop's own log.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
#End Region

#Region "ShopPriority Public Properties"
    Public Property ActivityLog As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property ShopPriorityID() As Integer
        Get
            Return _ShopPriorityID
        End Get

        Set(ByVal Value As Integer)
            _ShopPriorityID = Value
        End Set
    End Property

    Public Property ShopPriorityName() As String
        Get
            Return _ShopPriorityName
        End Get

        Set(ByVal Value As String)
            _ShopPriorityName = Value
        End Set
    End Property

    Public Property ShopPriorityCode() As String
        Get
            Return _ShopPriorityCode
        End Get
        Set(ByVal Value As String)
            _ShopPriorityCode = Value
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
    ''' Setting IsReadOnly to True does not stop the other setters here from changing values.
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
