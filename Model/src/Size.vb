' Holds one size record tied to a line item, with name, code, sort order, comments and a read-only
' flag. ProductItem refers to sizes only through its SizeID integer.
Imports System
Public Class Size
    ''' <summary>
    ''' Although declared outside the region, this works like the others: a log object is created
    ''' for each instance, so ActivityLog is not Nothing on a new Size.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
#Region "Size Property Attributes"

    Private _SizeID As Integer
    Private _LineItemID As Integer
    ''' <summary>
    ''' Size name, code and comments have no initializer and read as Nothing until assigned.
    ''' </summary>
    Private _SizeName As String
    Private _SizeCode As String
    Private _SortOrder As Integer
    Private _Comments As String
    Private _IsReadOnly As Boolean

#End Region

#Region "Size Properties"
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property SizeID() As Integer
        Get
            Return _SizeID
        End Get

        Set(ByVal Value As Integer)
            _SizeID = Value
        End Set
    End Property

    Public Property LineItemID() As Integer
        Get
            Return _LineItemID
        End Get

        Set(ByVal Value As Integer)
            _LineItemID = Value
        End Set
    End Property

    Public Property SizeName() As String
        Get
            Return _SizeName
        End Get

        Set(ByVal Value As String)
            _SizeName = Value
        End Set
    End Property

    Public Property SizeCode() As String
        Get
            Return _SizeCode
        End Get

        Set(ByVal Value As String)
            _SizeCode = Value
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
    ''' No setter here checks IsReadOnly, so a Size marked read-only can still have its fields
    ''' changed through these properties.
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
