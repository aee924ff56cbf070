''' <summary>
''' Holds the backup step settings of one log-shipping setup: where backups go, how often they run,
''' the date and time window, a failure alert message and record timestamps. LogShippID ties it to
''' its parent through an integer key; the restore, copy-file and secondary-server classes use a key
''' with the same name. It has no logic; callers fill and read each property directly.
''' </summary>
Public Class LogShipp_Backup


#Region "Fields"
    Private _ID As Integer
    Private _LogShippID As Integer
    Private _BackupLocation As String
    ''' <summary>
    ''' The interval is a bare count, and Interval_Measure holds its unit as an integer code, so the
    ''' two must be read together. The same count of 15 means a different span under each
    ''' Interval_Measure code.
    ''' </summary>
    Private _Backup_Interval As Integer
    Private _Interval_Measure As Integer
    ''' <summary>
    ''' Start and end are split into separate date and time fields, each a full Date; the caller
    ''' decides which part of each value matters.
    ''' </summary>
    Private _BackupStart_Date As Date
    Private _BackupEnd_Date As Date
    Private _BackupStart_Time As Date
    Private _BackupEnd_Time As Date
    Private _AlertMsg_Failure As String
    ''' <summary>
    ''' Not nullable: CreatedON and UpdatedON read Date.MinValue until set. LogShipping, by
    ''' contrast, keeps its timestamps nullable internally.
    ''' </summary>
    Private _CreatedON As Date
    Private _UpdatedON As Date
#End Region

#Region "Property"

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

    Public Property BackupLocation() As String
        Get
            Return _BackupLocation
        End Get
        Set(ByVal value As String)
            _BackupLocation = value
        End Set
    End Property

    Public Property Backup_Interval() As Integer
        Get
            Return _Backup_Interval
        End Get
        Set(ByVal value As Integer)
            _Backup_Interval = value
        End Set
    End Property

    Public Property BackupStart_Date() As Date
        Get
            Return _BackupStart_Date
        End Get
        Set(ByVal value As Date)
            _BackupStart_Date = value
        End Set
    End Property

    Public Property BackupEnd_Date() As Date
        Get
            Return _BackupEnd_Date
        End Get
        Set(ByVal value As Date)
            _BackupEnd_Date = value
        End Set
    End Property

    Public Property BackupStart_Time() As Date
        Get
            Return _BackupStart_Time

        End Get
        Set(ByVal value As Date)
            _BackupStart_Time = value

        End Set
    End Property

    Public Property BackupEnd_Time() As Date
        Get
            Return _BackupEnd_Time
        End Get
        Set(ByVal value As Date)
            _BackupEnd_Time = value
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
    Public Property Interval_Measure() As Integer
        Get
            Return _Interval_Measure
        End Get
        Set(ByVal value As Integer)
            _Interval_Measure = value
        End Set
    End Property
#End Region


End Class
