''' <summary>
''' Serves two roles: one message record (id, from, to, text, status and date) and a search filter
''' (a shop id string and a from/to date range). Both groups live on the same object, so a caller
''' may fill only the group it needs while the rest keep their defaults.
''' </summary>
Public Class ShopMessage
    ''' <summary>
    ''' MessageDate is separate from the filter dates and defaults to Date.MinValue.
    ''' </summary>
    Private _MessageDate As Date
    Private _MessageID As Integer
    ''' <summary>
    ''' Status is a bare Integer; no allowed values are enforced, and it defaults to 0.
    ''' </summary>
    Private _MessageStatus As Integer
    Private _MessageContext As String
    ''' <summary>
    ''' MessageTo and MessageFrom are plain text, not shop objects.
    ''' </summary>
    Private _MessageTo As String
    Private _MessageFrom As String
    Private _ActivityLog As New ActivityLog
    Private _ShopIDs As String
    ''' <summary>
    ''' Filter dates default to Date.MinValue, and nothing here checks that FromDate comes before
    ''' ToDate.
    ''' </summary>
    Private _FromDate As Date
    Private _ToDate As Date

    Public Property MessageID() As Integer
        Get
            Return _MessageID
        End Get
        Set(ByVal value As Integer)
            _MessageID = value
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

    Public Property ShopIDs() As String
        Get
            Return _ShopIDs
        End Get
        Set(ByVal value As String)
            _ShopIDs = value
        End Set
    End Property

    Public Property FromDate() As Date
        Get
            Return _FromDate
        End Get
        Set(ByVal value As Date)
            _FromDate = value
        End Set
    End Property

    Public Property ToDate() As Date
        Get
            Return _ToDate
        End Get
        Set(ByVal value As Date)
            _ToDate = value
        End Set
    End Property
    ''' <summary>
    ''' Empty; all state comes from field defaults, including a fresh ActivityLog.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Property MessageFrom() As String
        Get
            Return _MessageFrom
        End Get
        Set(ByVal value As String)
            _MessageFrom = value
        End Set
    End Property

    Public Property MessageTo() As String
        Get
            Return _MessageTo
        End Get
        Set(ByVal value As String)
            _MessageTo = value
        End Set
    End Property

    Public Property MessageContext() As String
        Get
            Return _MessageContext
        End Get
        Set(ByVal value As String)
            _MessageContext = value
        End Set
    End Property

    Public Property MessageStatus() As Integer
        Get
            Return _MessageStatus
        End Get
        Set(ByVal value As Integer)
            _MessageStatus = value
        End Set
    End Property

    Public Property MessageDate() As Date
        Get
            Return _MessageDate
        End Get
        Set(ByVal value As Date)
            _MessageDate = value
        End Set
    End Property

End Class
