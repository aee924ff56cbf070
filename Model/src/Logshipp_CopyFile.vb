''' <summary>
''' Holds the copy step settings of one log-shipping setup: the copy location, an interval with its
''' unit code, a date and time window, two flags and record timestamps, linked to the parent by
''' LogShippID. It follows the same pattern as LogShipp_Backup and LogShipp_Restore but has no
''' failure alert message. None of its values are checked here.
''' </summary>
Public Class Logshipp_CopyFile


#Region "feldis"
    Private _ID As Integer
    Private _LogShippID As Integer
    ''' <summary>
    ''' Createand_Restore and ISDBExist both read False on a new instance until they are set.
    ''' </summary>
    Private _Createand_Restore As Boolean
    Private _CopyFileLocation As String
    ''' <summary>
    ''' CopyFile_Interval is a bare count whose unit is the Interval_Measure code, as in the backup
    ''' and restore classes; zero or negative values are stored unchanged.
    ''' </summary>
    Private _CopyFile_Interval As Integer
    Private _Interval_Measure As Integer
    Private _CopyFileStart_Date As Date
    Private _CopyFileEnd_Date As Date
    ''' <summary>
    ''' Times are full Date values kept separate from the dates. The class never checks that the end
    ''' comes after the start, so an end time of 08:00 with a start of 18:00 is accepted.
    ''' </summary>
    Private _CopyFileStart_Time As Date
    Private _CopyFileEnd_Time As Date
    Private _ISDBExist As Boolean
    ''' <summary>
    ''' Not nullable: the timestamps read Date.MinValue until set.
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
    Public Property Createand_Restore() As Boolean
        Get
            Return _Createand_Restore
        End Get
        Set(ByVal value As Boolean)
            _Createand_Restore = value
        End Set
    End Property

    Public Property CopyFileLocation() As String
        Get
            Return _CopyFileLocation
        End Get
        Set(ByVal value As String)
            _CopyFileLocation = value
        End Set
    End Property

    Public Property CopyFile_Interval() As Integer
        Get
            Return _CopyFile_Interval
        End Get
        Set(ByVal value As Integer)
            _CopyFile_Interval = value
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
    Public Property ISDBExist() As Boolean
        Get
            Return _ISDBExist
        End Get
        Set(ByVal value As Boolean)
            _ISDBExist = value
        End Set
    End Property
    Public Property CopyFileStart_Date() As Date
        Get
            Return _CopyFileStart_Date
        End Get
        Set(ByVal value As Date)
            _CopyFileStart_Date = value
        End Set
    End Property

    Public Property CopyFileEnd_Date() As Date
        Get
            Return _CopyFileEnd_Date
        End Get
        Set(ByVal value As Date)
            _CopyFileEnd_Date = value
        End Set
    End Property

    Public Property CopyFileStart_Time() As Date
        Get
            Return _CopyFileStart_Time
        End Get
        Set(ByVal value As Date)
            _CopyFileStart_Time = value
        End Set
    End Property

    Public Property CopyFileEnd_Time() As Date
        Get
            Return _CopyFileEnd_Time
        End Get
        Set(ByVal value As Date)
            _CopyFileEnd_Time = value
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
