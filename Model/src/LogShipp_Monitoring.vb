''' <summary>
''' Connection settings for the monitoring server of a log shipping setup, linked to the parent by
''' LogShippID. Values are stored without checks.
''' </summary>
Public Class LogShipp_Monitoring


#Region "Fields"
    Private _ID As Integer
    Private _LogShippID As Integer
    Private _InstanceName As String
    Private _SQLUser As String
    Private _SQLPass As String
    ''' <summary>
    ''' Until set, both date fields hold Date's default of 1/1/0001 at midnight, and the getters
    ''' return that as is because nothing marks a date as unset.
    ''' </summary>
    Private _CreatedON As Date
    Private _UpdatedON As Date
    ''' <summary>
    ''' Held as an Integer even though the ConnectMode property exposes a String, so every read and
    ''' write goes through a runtime conversion between the two.
    ''' </summary>
    Private _ConnectMode As Integer
#End Region

    Public Property Id() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

    ''' <summary>
    ''' Zero until set. The parent row is not checked for existence.
    ''' </summary>
    Public Property LogShippID() As Integer
        Get
            Return _LogShippID
        End Get
        Set(ByVal value As Integer)
            _LogShippID = value
        End Set
    End Property

    Public Property InstanceName() As String
        Get
            Return _InstanceName
        End Get
        Set(ByVal value As String)
            _InstanceName = value
        End Set
    End Property

    Public Property SQLUser() As String
        Get
            Return _SQLUser
        End Get
        Set(ByVal value As String)
            _SQLUser = value
        End Set
    End Property

    Public Property SQLPass() As String
        Get
            Return _SQLPass
        End Get
        Set(ByVal value As String)
            _SQLPass = value
        End Set
    End Property

    ''' <summary>
    ''' Reads turn the stored number into text, so 2 comes back as "2". Writes turn text into a
    ''' number: "2" stores 2, Nothing stores 0, and text that isn't numeric, such as "abc", throws
    ''' an InvalidCastException before the field changes.
    ''' </summary>
    Public Property ConnectMode() As String
        Get
            Return _ConnectMode
        End Get
        Set(ByVal value As String)
            _ConnectMode = value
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

End Class
