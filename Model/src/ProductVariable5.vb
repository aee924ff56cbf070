' Holds one lookup record keyed by Value_Addition_By_ID, with a name, code, sort order, comments
' and read-only flag. Properties store and return values without validation.
Imports System
Public Class ProductVariable5
    ''' <summary>
    ''' A fresh ActivityLog is created for every instance, so the property is not Nothing on a new
    ''' object.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Private _Value_Addition_By_ID As Integer
    Public Property Value_Addition_By_ID() As Integer
        Get
            Return _Value_Addition_By_ID
        End Get
        Set(ByVal value As Integer)
            _Value_Addition_By_ID = value
        End Set
    End Property
    ''' <summary>
    ''' The strings start as Nothing, not String.Empty, unlike the Shop lookup classes.
    ''' </summary>
    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Private _Code As String
    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal value As String)
            _Code = value
        End Set
    End Property
    ''' <summary>
    ''' SortOrder and Value_Addition_By_ID both read 0 until set, IsReadOnly reads False, and no
    ''' setter here consults IsReadOnly.
    ''' </summary>
    Private _SortOrder As Integer
    Public Property SortOrder() As Integer
        Get
            Return _SortOrder
        End Get
        Set(ByVal value As Integer)
            _SortOrder = value
        End Set
    End Property
    Private _Comments As String
    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property
    Private _IsReadOnly As Boolean
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
        End Set
    End Property
End Class
