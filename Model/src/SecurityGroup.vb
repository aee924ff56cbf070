''' <summary>
''' A security group (tblSecurityGroup). GroupType 1 sees all shops, 2 the shops given to the
''' group, 3 only the user's own shop. IsSelectedShop is set when the group works on selected shops.
''' </summary>
Public Class SecurityGroup
    Private _GroupID As Integer
    Private _GroupName As String = String.Empty
    Private _GroupType As Integer
    Private _IsSelectedShop As Boolean
    Private _ActivityLog As New ActivityLog

    Public Property GroupID() As Integer
        Get
            Return _GroupID
        End Get
        Set(ByVal value As Integer)
            _GroupID = value
        End Set
    End Property
    Public Property GroupName() As String
        Get
            Return _GroupName
        End Get
        Set(ByVal value As String)
            _GroupName = value
        End Set
    End Property
    Public Property GroupType() As Integer
        Get
            Return _GroupType
        End Get
        Set(ByVal value As Integer)
            _GroupType = value
        End Set
    End Property
    Public Property IsSelectedShop() As Boolean
        Get
            Return _IsSelectedShop
        End Get
        Set(ByVal value As Boolean)
            _IsSelectedShop = value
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
End Class
