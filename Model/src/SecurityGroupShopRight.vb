''' <summary>
''' Pairs a security group with a list of shops, so one record can carry the shops for that group
''' along with an ActivityLog. The class never creates the Shops list, so a caller must assign one
''' before adding shops to it.
''' </summary>
Public Class SecurityGroupShopRight
    Private _ID As Integer
    ''' <summary>
    ''' Starts as Nothing, so calling Shops.Add on a new instance throws NullReferenceException
    ''' until a list has been assigned.
    ''' </summary>
    Private _Shops As List(Of Shop)
    Private _GroupInfo As SecurityGroup
    Private _ActivityLog As ActivityLog

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

    Public Property GroupInfo() As SecurityGroup
        Get
            Return _GroupInfo
        End Get
        Set(ByVal value As SecurityGroup)
            _GroupInfo = value
        End Set
    End Property

    Public Property Shops() As List(Of Shop)
        Get
            Return _Shops
        End Get
        Set(ByVal value As List(Of Shop))
            _Shops = value
        End Set
    End Property
End Class
