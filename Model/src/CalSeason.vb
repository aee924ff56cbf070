''' <summary>
''' Describes one calendar season with a name, code, sort order and start and end dates, all exposed
''' through pass-through properties. The two dates are stored independently, and neither setter
''' compares them with the other. Any ordering between StartSeason and EndSeason must be kept by the
''' callers that fill this object.
''' </summary>
Public Class CalSeason
    Private _CalSeasonID As Integer
    Private _CalSeasonName As String
    Private _CalSeasonCode As String
    ''' <summary>
    ''' An unset Date field holds Date.MinValue (1 January 0001), which readers may need to treat as
    ''' "not given".
    ''' </summary>
    Private _StartSeason As Date
    Private _EndSeason As Date
    Private _SortOrder As Integer
    Private _Comments As String
    ''' <summary>
    ''' IsReadOnly is only stored; no setter in this class consults it.
    ''' </summary>
    Private _IsReadOnly As Boolean
    Private _ActivityLog As New ActivityLog
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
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

    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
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
    Public Property EndSeason() As Date
        Get
            Return _EndSeason
        End Get
        Set(ByVal value As Date)
            _EndSeason = value
        End Set
    End Property
    Public Property StartSeason() As Date
        Get
            Return _StartSeason
        End Get
        Set(ByVal value As Date)
            _StartSeason = value
        End Set
    End Property
    Public Property CalSeasonCode() As String
        Get
            Return _CalSeasonCode
        End Get
        Set(ByVal value As String)
            _CalSeasonCode = value
        End Set
    End Property
    Public Property CalSeasonName() As String
        Get
            Return _CalSeasonName
        End Get
        Set(ByVal value As String)
            _CalSeasonName = value
        End Set
    End Property
    ''' <summary>
    ''' CalSeasonID is typed String while its field is Integer, so every get turns the number into
    ''' text (42 becomes "42") and every set turns text back into a number. A non-numeric value such
    ''' as "abc" raises an InvalidCastException at run time.
    ''' </summary>
    Public Property CalSeasonID() As String
        Get
            Return _CalSeasonID
        End Get
        Set(ByVal value As String)
            _CalSeasonID = value
        End Set
    End Property
End Class
