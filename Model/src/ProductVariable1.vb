' Holds one record of a named, coded value attached to a line item, with a sort position,
' free-text comments and a read-only flag. Each property simply stores and returns its own field.
Imports System

Public Class ProductVariable1
    ''' <summary>
    ''' This object is created with the instance, so ActivityLog is not Nothing unless a caller
    ''' assigns Nothing through the setter.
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

    Private _ProductVariable1ID As Integer
    Public Property ProductVariable1ID() As Integer
        Get
            Return _ProductVariable1ID
        End Get
        Set(ByVal value As Integer)
            _ProductVariable1ID = value
        End Set
    End Property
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
    ''' Name, code and comments have no initializer and start as Nothing rather than String.Empty. A
    ''' string method called on them before assignment raises a NullReferenceException.
    ''' </summary>
    Private _ProductVariable1Name As String
    Public Property ProductVariable1Name() As String
        Get
            Return _ProductVariable1Name
        End Get
        Set(ByVal value As String)
            _ProductVariable1Name = value
        End Set
    End Property
    Private _ProductVariable1Code As String
    Public Property ProductVariable1Code() As String
        Get
            Return _ProductVariable1Code
        End Get
        Set(ByVal value As String)
            _ProductVariable1Code = value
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
    ''' IsReadOnly defaults to False, and SortOrder and the IDs default to 0 until set. The setters
    ''' here never consult IsReadOnly, so values stay writable when it is True.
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
