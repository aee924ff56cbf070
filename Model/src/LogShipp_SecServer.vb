''' <summary>
''' Holds how to reach the secondary server of one log-shipping setup: instance name, connection
''' mode, SQL login name and password, target database and record timestamps, linked to the parent
''' by LogShippID. It is a data holder; nothing is validated or combined into a connection string
''' here.
''' </summary>
Public Class LogShipp_SecServer


#Region "Fields"
    Private _ID As Integer
    Private _LogShippID As Integer
    Private _InstanceName As String
    ''' <summary>
    ''' ConnMode is free text. The class does not tie SQLUser and SQLPass to any particular mode, so
    ''' both may be set or left as Nothing under any mode.
    ''' </summary>
    Private _ConnMode As String
    Private _SQLUser As String
    Private _SQLPass As String
    Private _SecServerDB As String
    ''' <summary>
    ''' CreatedON and UpdatedON are not nullable and read Date.MinValue until set.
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

    Public Property InstanceName() As String
        Get
            Return _InstanceName
        End Get
        Set(ByVal value As String)
            _InstanceName = value
        End Set
    End Property

    Public Property ConnMode() As String
        Get
            Return _ConnMode
        End Get
        Set(ByVal value As String)
            _ConnMode = value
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

    Public Property SecServerDB() As String
        Get
            Return _SecServerDB
        End Get
        Set(ByVal value As String)
            _SecServerDB = value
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
