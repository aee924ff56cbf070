''' <summary>
''' Holds the top-level record of one log-shipping setup: its name, enabled flag, database name,
''' replication and publisher flags, comments, primary server name, and creation and update
''' timestamps. Its integer ID matches, by name and type, the LogShippID key of the backup, restore,
''' copy-file and secondary-server classes. The two timestamps are nullable internally but exposed
''' as plain Dates.
''' </summary>
Public Class LogShipping
#Region "Fields"
    Private _ID As Integer
    Private _Name As String
    Private _Enabled As Boolean
    Private _DBName As String
    Private _IsReplicated As Boolean
    Private _IsPublisher As Boolean
    Private _Comments As String
    Private _PrimaryServerName As String
    ''' <summary>
    ''' Nullable fields behind non-nullable properties. They start as Nothing, but once set they
    ''' always hold a value, because the setter takes a plain Date.
    ''' </summary>
    Private _CreatedON As Date?
    Private _UpdatedON As Date?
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

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal value As Boolean)
            _Enabled = value
        End Set
    End Property

    Public Property DBName() As String
        Get
            Return _DBName
        End Get
        Set(ByVal value As String)
            _DBName = value
        End Set
    End Property

    Public Property IsPublisher() As Boolean
        Get
            Return _IsPublisher
        End Get
        Set(ByVal value As Boolean)
            _IsPublisher = value
        End Set
    End Property


    Public Property IsReplicated() As Boolean
        Get
            Return _IsReplicated
        End Get
        Set(ByVal value As Boolean)
            _IsReplicated = value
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

    Public Property PrimaryServerName() As String
        Get
            Return _PrimaryServerName
        End Get
        Set(ByVal value As String)
            _PrimaryServerName = value
        End Set
    End Property

    Public Property CreatedON() As Date
        Get
            ' GetValueOrDefault turns an unset timestamp into Date.MinValue, so a caller cannot
            ' tell an unset value from one set to 1 January 0001.
            Return _CreatedON.GetValueOrDefault()
        End Get
        Set(ByVal value As Date)
            _CreatedON = value
        End Set
    End Property

    Public Property UpdatedON() As Date
        Get
            Return _UpdatedON.GetValueOrDefault()
        End Get
        Set(ByVal value As Date)
            ' Assigning Nothing to this Date parameter passes Date.MinValue, which is stored as a
            ' value; the field cannot be reset to Nothing through the property.
            _UpdatedON = value
        End Set
    End Property
#End Region

End Class
