''' <summary>
''' Models one category tied to a line item through LineItemID, with a name, code, sort order,
''' comments and a read-only flag. Each value sits in a plain field behind a property that stores
''' and returns it unchanged.
''' </summary>
Public Class Category
    Private _CategoryID As Integer
    Private _LineItemID As Integer
    ''' <summary>
    ''' CategoryName, CategoryCode and Comments have no initializer, so they read as Nothing until
    ''' assigned.
    ''' </summary>
    Private _CategoryName As String
    Private _CategoryCode As String
    ''' <summary>
    ''' SortOrder starts at 0, so new categories all share 0 until given a value. Equal values are
    ''' not rejected here.
    ''' </summary>
    Private _SortOrder As Integer
    Private _Comments As String
    ''' <summary>
    ''' IsReadOnly is only stored. No setter in this class consults it, so the other properties stay
    ''' writable when it is True.
    ''' </summary>
    Private _IsReadOnly As Boolean
    Private _ActivityLog As New ActivityLog
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property CategoryID() As Integer
        Get
            Return _CategoryID
        End Get
        Set(ByVal value As Integer)
            _CategoryID = value
        End Set
    End Property
    Public Property LineItemID() As Integer
        Get
            Return _LineItemID
        End Get
        Set(ByVal value As Integer)
            _LineItemID = value
        End Set
    End Property
    Public Property CategoryName() As String
        Get
            Return _CategoryName
        End Get
        Set(ByVal value As String)
            _CategoryName = value
        End Set
    End Property
    Public Property CategoryCode() As String
        Get
            Return _CategoryCode
        End Get
        Set(ByVal value As String)
            _CategoryCode = value
        End Set
    End Property
    Public Property SortOrder() As Integer
        Get
            Return _SortOrder
        End Get
        Set(ByVal value As Integer)
            _SortOrder = value
        End Set
    End Property
    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
        End Set
    End Property
End Class
