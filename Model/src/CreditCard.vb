''' <summary>
''' Describes one credit card type with an ID, name, code, sort order and comments, exposed through
''' pass-through properties, plus a per-instance ActivityLog.
''' </summary>
Public Class CreditCard
    Private _CreditCardID As Integer
    Private _CreditCardName As String
    Private _CreditCardCode As String
    Private _SortOrder As Integer
    Private _Comments As String
    ''' <summary>
    ''' This read-only marker is a String, not a Boolean as in the sibling models, so callers store
    ''' and compare text. A new object returns Nothing from ISReadonly.
    ''' </summary>
    Private _ISReadOnly As String
    Private _ActivityLog As New ActivityLog
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property CreditCardID() As Integer
        Get
            Return _CreditCardID
        End Get
        Set(ByVal value As Integer)
            _CreditCardID = value
        End Set
    End Property
    Public Property CreditCardName() As String
        Get
            Return _CreditCardName
        End Get
        Set(ByVal value As String)
            _CreditCardName = value
        End Set
    End Property
    Public Property CreditCardCode() As String
        Get
            Return _CreditCardCode
        End Get
        Set(ByVal value As String)
            _CreditCardCode = value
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
    ''' <summary>
    ''' VB ignores case, so ISReadonly also answers to IsReadOnly, but its type stays String.
    ''' Assigning True stores the text "True".
    ''' </summary>
    Public Property ISReadonly() As String
        Get
            Return _ISReadOnly
        End Get
        Set(ByVal value As String)
            _ISReadOnly = value
        End Set
    End Property
End Class
