''' <summary>
''' Holds one account head record as a plain property bag. Each public property reads and writes its
''' own private field, with no validation, conversion or change notification, so values pass through
''' unchanged between the caller and whatever loads or saves the object. Unlike several sibling
''' models, every string field here starts as String.Empty. Reading AccountType, AccountName,
''' AccountCode or Comments on a new object therefore yields "" rather than Nothing.
''' </summary>
Public Class AccountHead
    Private _AccountID As Integer
    Private _AccountName As String = String.Empty
    Private _AccountCode As String = String.Empty
    Private _SortOrder As Integer
    Private _Comments As String = String.Empty
    Private _IsReadOnly As Boolean
    ''' <summary>
    ''' Each instance gets its own ActivityLog from this initializer, so the getter returns a usable
    ''' object until a caller assigns a different one or Nothing.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
    Private _AccountType As String = String.Empty
    ''' <summary>
    ''' ShopID is 0 until set, and nothing here checks it against any shop or against AccountType.
    ''' </summary>
    Private _ShopID As Integer
    Public Property AccountType() As String
        Get
            Return _AccountType
        End Get
        Set(ByVal value As String)
            _AccountType = value
        End Set
    End Property

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property AccountID() As Integer
        Get
            Return _AccountID
        End Get
        Set(ByVal value As Integer)
            _AccountID = value
        End Set
    End Property
    Public Property AccountName() As String
        Get
            Return _AccountName
        End Get
        Set(ByVal value As String)
            _AccountName = value
        End Set
    End Property
    Public Property AccountCode() As String
        Get
            Return _AccountCode
        End Get
        Set(ByVal value As String)
            _AccountCode = value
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
    Public Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property
End Class
