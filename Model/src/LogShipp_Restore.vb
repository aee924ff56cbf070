''' <summary>
''' Holds the restore step settings of one log-shipping setup: the restore location, an interval and
''' its unit, a date and time window, a once-daily option with its time, a failure alert message and
''' timestamps. It mirrors LogShipp_Backup field for field and adds the two once-daily members. It
''' links to its parent through the integer LogShippID. Every member is a property with no checks.
''' </summary>
Public Class LogShipp_Restore


#Region "Fields"
    Private _ID As Integer
    Private _LogShippID As Integer
    Private _RestoreLocation As String
    ''' <summary>
    ''' Restore_Interval is a count whose unit comes from Interval_Measure, so both must be read
    ''' together; zero is accepted unchanged.
    ''' </summary>
    Private _Restore_Interval As Integer
    Private _Interval_Measure As Integer
    Private _RestoreStart_Date As Date
    Private _RestoreEnd_Date As Date
    ''' <summary>
    ''' Start and end times are full Date values held separately from the start and end dates. The
    ''' class does not combine or compare them, so an end before the start is accepted.
    ''' </summary>
    Private _RestoreStart_Time As Date
    Private _RestoreEnd_Time As Date
    Private _AlertMsg_Failure As String
    Private _CreatedON As Date
    Private _UpdatedON As Date
    ''' <summary>
    ''' False by default. Restore_Daily_On is kept whether or not this flag is set, so callers
    ''' decide which schedule applies.
    ''' </summary>
    Private _Restore_OnceDaily As Boolean
    ''' <summary>
    ''' This Date reads Date.MinValue until set, so an unset daily time cannot be told apart from
    ''' midnight on 1 January 0001.
    ''' </summary>
    Private _Restore_Daily_On As Date
#End Region
#Region "Properties"

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

    Public Property LogShippID() As Integer
        Get
            Return _LogShippID
        End Get
        Set(ByVal value As Integer)
            _LogShippID = value
        End Set
    End Property

    Public Property RestoreLocation() As String
        Get
            Return _RestoreLocation
        End Get
        Set(ByVal value As String)
            _RestoreLocation = value
        End Set
    End Property

    Public Property Restore_Interval() As Integer
        Get
            Return _Restore_Interval
        End Get
        Set(ByVal value As Integer)
            _Restore_Interval = value
        End Set
    End Property
    Public Property Interval_Measure() As Integer
        Get
            Return _Interval_Measure
        End Get
        Set(ByVal value As Integer)
            _Interval_Measure = value
        End Set
    End Property
    Public Property RestoreStart_Date() As Date
        Get
            Return _RestoreStart_Date
        End Get
        Set(ByVal value As Date)
            _RestoreStart_Date = value
        End Set
    End Property

    Public Property RestoreEnd_Date() As Date
        Get
            Return _RestoreEnd_Date
        End Get
        Set(ByVal value As Date)
            _RestoreEnd_Date = value
        End Set
    End Property

    Public Property RestoreStart_Time() As Date
        Get
            Return _RestoreStart_Time
        End Get
        Set(ByVal value As Date)
            _RestoreStart_Time = value
        End Set
    End Property

    Public Property RestoreEnd_Time() As Date
        Get
            Return _RestoreEnd_Time
        End Get
        Set(ByVal value As Date)
            _RestoreEnd_Time = value
        End Set
    End Property

    Public Property AlertMsg_Failure() As String
        Get
            Return _AlertMsg_Failure
        End Get
        Set(ByVal value As String)
            _AlertMsg_Failure = value
        End Set
    End Property
    Public Property Restore_OnceDaily() As Boolean
        Get
            Return _Restore_OnceDaily
        End Get
        Set(ByVal value As Boolean)
            _Restore_OnceDaily = value
        End Set
    End Property
    Public Property Restore_Daily_On() As Date
        Get
            Return _Restore_Daily_On
        End Get
        Set(ByVal value As Date)
            _Restore_Daily_On = value
        End Set
    End Property

    Public Property CreatedON() As Date
        Get
            Return _CreatedON
        End Get
        Set(ByVal value As Date)
            _CreatedON = value
        End Set
    End Property

    Public Property UpdatedON() As Date
        Get
            Return _UpdatedON
        End Get
        Set(ByVal value As Date)
            _UpdatedON = value
        End Set
    End Property
#End Region

End Class
