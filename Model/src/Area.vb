''' <summary>
''' Carries one area record, tied to a city through CityID, as a set of pass-through properties with
''' no validation. Each getter returns exactly what the matching setter last stored.
''' </summary>
Public Class Area
    Private _CityAreaID As Integer
    Private _CityID As Integer
    ''' <summary>
    ''' These string fields have no initializer, unlike those in AccountHead. AreaName, AreaCode and
    ''' Comments therefore return Nothing on a new object, and callers that concatenate or trim them
    ''' must allow for that.
    ''' </summary>
    Private _AreaName As String
    Private _AreaCode As String
    ''' <summary>
    ''' SortOrder and both ID fields are 0 until set, and no range or uniqueness rule is applied to
    ''' them here.
    ''' </summary>
    Private _SortOrder As Integer
    Private _Comments As String
    Private _IsReadOnly As Boolean
    ''' <summary>
    ''' A fresh ActivityLog is created for each instance, so the property is non-empty unless
    ''' replaced.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property CityAreaID() As Integer
        Get
            Return _CityAreaID
        End Get
        Set(ByVal value As Integer)
            _CityAreaID = value
        End Set
    End Property
    Public Property CityID() As Integer
        Get
            Return _CityID
        End Get
        Set(ByVal value As Integer)
            _CityID = value
        End Set
    End Property
    Public Property AreaName() As String
        Get
            Return _AreaName
        End Get
        Set(ByVal value As String)
            _AreaName = value
        End Set
    End Property
    Public Property AreaCode() As String
        Get
            Return _AreaCode
        End Get
        Set(ByVal value As String)
            _AreaCode = value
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
    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
        End Set
    End Property
End Class
