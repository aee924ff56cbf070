''' <summary>
''' Describes a product-number change as two ranges, an old from/to pair and a new from/to pair, all
''' held as text, plus a change type, a code length and an activity log. No validation or mapping
''' happens here; each value is only stored and returned.
''' </summary>
Public Class ChangeProductNo
    ''' <summary>
    ''' Ids are text rather than numbers, so leading zeros in an id are kept.
    ''' </summary>
    Private _OldProductIdFrom As String
    Private _OldProductIdTo As String
    Private _NewProductIdFrom As String
    Private _NewProductIdTo As String
    ''' <summary>
    ''' Free text; this class imposes no set of allowed values.
    ''' </summary>
    Private _ChangeType As String
    ''' <summary>
    ''' Defaults to 0 until set, and nothing here checks it against the lengths of the product id
    ''' strings.
    ''' </summary>
    Private _CodeLength As Integer
    Private _ActivityLog As New ActivityLog

    Public Property CodeLength() As Integer
        Get
            Return _CodeLength
        End Get
        Set(ByVal value As Integer)
            _CodeLength = value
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

    Public Property ChangeType() As String
        Get
            Return _ChangeType
        End Get
        Set(ByVal value As String)
            _ChangeType = value
        End Set
    End Property

    Public Property OldProductIdFrom() As String
        Get
            Return _OldProductIdFrom
        End Get
        Set(ByVal value As String)
            _OldProductIdFrom = value
        End Set
    End Property
    Public Property OldProductIdTo() As String
        Get
            Return _OldProductIdTo
        End Get
        Set(ByVal value As String)
            _OldProductIdTo = value
        End Set
    End Property

    Public Property NewProductIdFrom() As String
        Get
            Return _NewProductIdFrom
        End Get
        Set(ByVal value As String)
            _NewProductIdFrom = value
        End Set
    End Property
    Public Property NewProductIdTo() As String
        Get
            Return _NewProductIdTo
        End Get
        Set(ByVal value As String)
            _NewProductIdTo = value
        End Set
    End Property

End Class
