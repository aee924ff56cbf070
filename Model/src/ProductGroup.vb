''' <summary>
''' Holds one product group as a data object: ID, name, code, a LineItemID, sort order, comments and
''' a Boolean read-only flag, each behind an unchecked read/write property. Each instance creates
''' its own ActivityLog through the field initializer. The group refers to a line item only by
''' Integer ID, so no LineItem object is loaded or checked here.
''' </summary>
Public Class ProductGroup

    '/ tblProductGroup Information
    Private _ProductGroupID As Integer
    Private _ProductGroupName As String
    Private _ProductGroupCode As String
    ''' <summary>
    ''' Same Integer type as LineItem.LineItemID, so values copy across directly; it starts at 0
    ''' until set, and nothing here rejects an ID with no matching line item.
    ''' </summary>
    Private _LineItemID As Integer
    Private _SortOrder As Integer
    Private _Comments As String
    Private _IsReadOnly As Boolean
    Private _ActivityLog As New ActivityLog()

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property ProductGroupID() As Integer
        Get
            Return _ProductGroupID
        End Get
        Set(ByVal value As Integer)
            _ProductGroupID = value
        End Set
    End Property

    Public Property ProductGroupName() As String
        Get
            Return _ProductGroupName
        End Get
        Set(ByVal value As String)
            _ProductGroupName = value
        End Set
    End Property
    Public Property ProductGroupCode() As String
        Get
            Return _ProductGroupCode
        End Get
        Set(ByVal value As String)
            _ProductGroupCode = value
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
