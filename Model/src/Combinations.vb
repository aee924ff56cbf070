''' <summary>
''' Has the same shape as Category: a combination record linked to a line item, with a name, code,
''' sort order, comments and a read-only flag behind pass-through properties.
''' </summary>
Public Class Combinations
    Private _CombinationID As Integer
    ''' <summary>
    ''' The string fields start as Nothing rather than String.Empty.
    ''' </summary>
    Private _CombinationName As String
    Private _CombinationCode As String
    ''' <summary>
    ''' LineItemID is 0 until set and is not checked against any line item here.
    ''' </summary>
    Private _LineItemID As Integer
    Private _SortOrder As Integer
    Private _Comments As String
    ''' <summary>
    ''' IsReadOnly is a stored flag only, and the setters here keep accepting new values whatever it
    ''' holds.
    ''' </summary>
    Private _IsReadOnly As Boolean
    ''' <summary>
    ''' Each instance builds its own ActivityLog, so the property returns an object until replaced.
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
    Public Property CombinationID() As Integer
        Get
            Return _CombinationID
        End Get
        Set(ByVal value As Integer)
            _CombinationID = value
        End Set
    End Property
    Public Property CombinationName() As String
        Get
            Return _CombinationName
        End Get
        Set(ByVal value As String)
            _CombinationName = value
        End Set
    End Property
    Public Property CombinationCode() As String
        Get
            Return _CombinationCode
        End Get
        Set(ByVal value As String)
            _CombinationCode = value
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
