''' <summary>
''' Pairs SuppZenbevelID with SuppGLID, both Integers defaulting to 0, and gives each instance a
''' fresh ActivityLog and SecurityUser.
''' </summary>
Public Class SuppAcList

#Region "Declaration"
    Private _SuppZenbevelID As Integer
    ''' <summary>
    ''' Supplier keeps a list of these objects in SuppList.
    ''' </summary>
    Private _SuppGLID As Integer
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' Created for each instance, so UserInfo is never Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private _UserInfo As New SecurityUser
#End Region
#Region "Property"
    Public Property SuppZenbevelID() As Integer
        Get
            Return _SuppZenbevelID
        End Get
        Set(ByVal value As Integer)
            _SuppZenbevelID = value
        End Set
    End Property
    Public Property SuppGLID() As Integer
        Get
            Return _SuppGLID
        End Get
        Set(ByVal value As Integer)
            _SuppGLID = value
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
    Public Property UserInfo() As SecurityUser
        Get
            Return _UserInfo
        End Get
        Set(ByVal value As SecurityUser)
            _UserInfo = value
        End Set
    End Property
#End Region
End Class
