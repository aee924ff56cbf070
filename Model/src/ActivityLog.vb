''' <summary>
''' What one change writes to the logs: the SQL statement with its table and type for the SQL log,
''' and the screen, action, reference and group for the activity log, with the user and shop that
''' made it. ShopIDList names the shops (comma separated) that the statement is also logged for in
''' the data log. The DAL's UtilityDAL.BuildSQLLog and BuildActivityLog write it.
''' </summary>
Public Class ActivityLog
    Private _SQLType As String = String.Empty
    Private _TableName As String = String.Empty
    Private _SQL As String = String.Empty
    Private _ShopIDList As String = String.Empty
    Private _ScreenTitle As String = String.Empty
    Private _FormAction As String = String.Empty
    Private _LogRef As String = String.Empty
    Private _RefType As String = String.Empty
    Private _LogGroup As String = String.Empty
    Private _UserID As Integer
    Private _ShopID As Integer
    Private _LogDate As Date

    Public Property SQLType() As String
        Get
            Return _SQLType
        End Get
        Set(ByVal value As String)
            _SQLType = value
        End Set
    End Property
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property
    Public Property SQL() As String
        Get
            Return _SQL
        End Get
        Set(ByVal value As String)
            _SQL = value
        End Set
    End Property
    Public Property ShopIDList() As String
        Get
            Return _ShopIDList
        End Get
        Set(ByVal value As String)
            _ShopIDList = value
        End Set
    End Property
    Public Property ScreenTitle() As String
        Get
            Return _ScreenTitle
        End Get
        Set(ByVal value As String)
            _ScreenTitle = value
        End Set
    End Property
    Public Property FormAction() As String
        Get
            Return _FormAction
        End Get
        Set(ByVal value As String)
            _FormAction = value
        End Set
    End Property
    Public Property LogRef() As String
        Get
            Return _LogRef
        End Get
        Set(ByVal value As String)
            _LogRef = value
        End Set
    End Property
    Public Property RefType() As String
        Get
            Return _RefType
        End Get
        Set(ByVal value As String)
            _RefType = value
        End Set
    End Property
    Public Property LogGroup() As String
        Get
            Return _LogGroup
        End Get
        Set(ByVal value As String)
            _LogGroup = value
        End Set
    End Property
    Public Property UserID() As Integer
        Get
            Return _UserID
        End Get
        Set(ByVal value As Integer)
            _UserID = value
        End Set
    End Property
    Public Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property
    Public Property LogDate() As Date
        Get
            Return _LogDate
        End Get
        Set(ByVal value As Date)
            _LogDate = value
        End Set
    End Property
End Class
