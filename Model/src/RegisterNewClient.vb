''' <summary>
''' Holds the registration data for one computer joining the system: its ID, name, POS code, type
''' and port info, plus flags for head-office computers and non-payment tills. The constructor
''' creates an ActivityLog, so the object can be filled and passed on without assigning one.
''' </summary>
Public Class RegisterNewClient

    Private _ComputerID As Integer
    Private _ComputerName As String
    Private _POSCode As String
    ''' <summary>
    ''' Both flags default to False, so a newly registered computer is neither a head-office
    ''' computer nor a non-payment till until set.
    ''' </summary>
    Private _IsHeadOfficeComputer As Boolean
    ''' <summary>
    ''' ComputerType and PortInfo are free text and are not checked against any list here.
    ''' </summary>
    Private _ComputerType As String
    Private _IsNonPaymentTill As Boolean
    Private _PortInfo As String
    Private _ActivityLog As ActivityLog

    Public Sub New()
        _ActivityLog = New ActivityLog
    End Sub

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    ''' <summary>
    ''' ComputerID stays 0 until it is set.
    ''' </summary>
    Public Property ComputerID() As Integer
        Get
            Return _ComputerID
        End Get
        Set(ByVal value As Integer)
            _ComputerID = value
        End Set
    End Property
    Public Property ComputerName() As String
        Get
            Return _ComputerName
        End Get
        Set(ByVal value As String)
            _ComputerName = value
        End Set
    End Property
    Public Property POSCode() As String
        Get
            Return _POSCode
        End Get
        Set(ByVal value As String)
            _POSCode = value
        End Set
    End Property
    Public Property IsHeadOfficeComputer() As Boolean
        Get
            Return _IsHeadOfficeComputer
        End Get
        Set(ByVal value As Boolean)
            _IsHeadOfficeComputer = value
        End Set
    End Property
    Public Property ComputerType() As String
        Get
            Return _ComputerType
        End Get
        Set(ByVal value As String)
            _ComputerType = value
        End Set
    End Property

    Public Property IsNonPaymentTill() As Boolean
        Get
            Return _IsNonPaymentTill
        End Get
        Set(ByVal value As Boolean)
            _IsNonPaymentTill = value
        End Set
    End Property
    Public Property PortInfo() As String
        Get
            Return _PortInfo
        End Get
        Set(ByVal value As String)
            _PortInfo = value
        End Set
    End Property
End Class
