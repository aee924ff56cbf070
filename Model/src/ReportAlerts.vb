''' <summary>
''' Describes a report alert: a name, an alert type, which of the daily, weekly and monthly
''' schedules apply, and user and report template lists each held as one string. Every value sits
''' behind a pass-through property, and there is a per-instance ActivityLog.
''' </summary>
Public Class ReportAlerts
    Private _AlertID As Integer
    Private _AlertName As String
    ''' <summary>
    ''' The three schedule flags are independent Booleans that start as False. An alert can
    ''' therefore have none, one or several of them set at once.
    ''' </summary>
    Private _Daily, _Weekly, _Monthly As Boolean
    ''' <summary>
    ''' UserList and Report_Template_List are each a single string that starts as Nothing. Any
    ''' splitting into items happens outside this class.
    ''' </summary>
    Private _UserList, _Report_Template_List, _AlertType As String
    Private _ActivityLog As New ActivityLog
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    ''' <summary>
    ''' LineItemID is the only accessor for _AlertID, so reading or writing LineItemID reads or
    ''' writes the alert's ID. No property named AlertID exists.
    ''' </summary>
    Public Property LineItemID() As Integer
        Get
            Return _AlertID
        End Get
        Set(ByVal value As Integer)
            _AlertID = value
        End Set
    End Property
    Public Property AlertName() As String
        Get
            Return _AlertName
        End Get
        Set(ByVal value As String)
            _AlertName = value
        End Set
    End Property
    Public Property UserList() As String
        Get
            Return _UserList
        End Get
        Set(ByVal value As String)
            _UserList = value
        End Set
    End Property
    Public Property Report_Template_List() As String
        Get
            Return _Report_Template_List
        End Get
        Set(ByVal value As String)
            _Report_Template_List = value
        End Set
    End Property
    Public Property AlertType() As String
        Get
            Return _AlertType
        End Get
        Set(ByVal value As String)
            _AlertType = value
        End Set
    End Property
    Public Property Daily() As Boolean
        Get
            Return _Daily
        End Get
        Set(ByVal value As Boolean)
            _Daily = value
        End Set
    End Property
    Public Property Weekly() As Boolean
        Get
            Return _Weekly
        End Get
        Set(ByVal value As Boolean)
            _Weekly = value
        End Set
    End Property
    Public Property Monthly() As Boolean
        Get
            Return _Monthly
        End Get
        Set(ByVal value As Boolean)
            _Monthly = value
        End Set
    End Property
End Class
