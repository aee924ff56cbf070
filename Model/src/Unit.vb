''' <summary>
''' Holds one unit record: id, name, code, sort position, comments, a read-only flag and an activity
''' log, each stored and returned as assigned.
''' </summary>
Public Class Unit

#Region "Declaration"
    ''' <summary>
    ''' 0 until assigned, while UnitName and UnitCode start as Nothing.
    ''' </summary>
    Private _UnitID As Integer
    Private _UnitName As String
    Private _UnitCode As String
    ''' <summary>
    ''' No ordering or uniqueness is enforced here.
    ''' </summary>
    Private _SortOrder As Integer
    Private _Comments As String
    ''' <summary>
    ''' Defaults to False and is not checked by the setters, so it never blocks changes to this
    ''' object.
    ''' </summary>
    Private _IsReadOnly As Boolean
    ''' <summary>
    ''' Created for each instance before any property is set.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
#End Region
#Region "Property"
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property UnitID() As Integer
        Get
            Return _UnitID
        End Get
        Set(ByVal value As Integer)
            _UnitID = value
        End Set
    End Property
    Public Property UnitName() As String
        Get
            Return _UnitName
        End Get
        Set(ByVal value As String)
            _UnitName = value
        End Set
    End Property
    Public Property UnitCode() As String
        Get
            Return _UnitCode
        End Get
        Set(ByVal value As String)
            _UnitCode = value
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

#End Region
End Class
