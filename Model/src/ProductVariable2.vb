' Mirrors ProductVariable1 field for field: a named and coded value tied to a line item, with sort
' order, comments and a read-only flag. Each property is a direct pass-through to its field.
Imports System

Public Class ProductVariable2
    ''' <summary>
    ''' The log object is built with each instance, so ActivityLog starts non-Nothing and is not
    ''' shared between instances.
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

    Private _ProductVariable2ID As Integer
    Public Property ProductVariable2ID() As Integer
        Get
            Return _ProductVariable2ID
        End Get
        Set(ByVal value As Integer)
            _ProductVariable2ID = value
        End Set
    End Property
    ''' <summary>
    ''' LineItemID is just an Integer that callers copy in, and it reads 0 until assigned. Nothing
    ''' in this class checks that it matches an existing line item.
    ''' </summary>
    Private _LineItemID As Integer
    Public Property LineItemID() As Integer
        Get
            Return _LineItemID
        End Get
        Set(ByVal value As Integer)
            _LineItemID = value
        End Set
    End Property
    ''' <summary>
    ''' These String fields have no initializer, so ProductVariable2Name, ProductVariable2Code and
    ''' Comments read as Nothing, not an empty string, on a new instance.
    ''' </summary>
    Private _ProductVariable2Name As String
    Public Property ProductVariable2Name() As String
        Get
            Return _ProductVariable2Name
        End Get
        Set(ByVal value As String)
            _ProductVariable2Name = value
        End Set
    End Property
    Private _ProductVariable2Code As String
    Public Property ProductVariable2Code() As String
        Get
            Return _ProductVariable2Code
        End Get
        Set(ByVal value As String)
            _ProductVariable2Code = value
        End Set
    End Property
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
    ''' <summary>
    ''' IsReadOnly is a stored flag only and defaults to False. No setter here checks it before
    ''' writing.
    ''' </summary>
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
