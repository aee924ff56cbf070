''' <summary>
''' Records one right that a security group holds on a form or control, with an IsSelected flag and
''' an ActivityLog carried along with it. The properties only store what callers assign, and
''' GroupInfo, FormInfo and ActivityLog stay Nothing until set.
''' </summary>
Public Class SecurityGroupRights
    Private _RightID As Integer
    ''' <summary>
    ''' A bare integer, whereas the form is held as a full SecurityForm object; it is 0 until
    ''' assigned.
    ''' </summary>
    Private _ControlID As Integer
    Private _GroupInfo As SecurityGroup
    Private _FormInfo As SecurityForm
    ''' <summary>
    ''' Selection state is stored apart from RightID, and nothing in this class keeps the two
    ''' consistent.
    ''' </summary>
    Private _IsSelected As Boolean
    ''' <summary>
    ''' Unlike the one in SuppPurchaseReturn, this is not created up front, so it is Nothing until a
    ''' caller sets it.
    ''' </summary>
    Private _ActivityLog As ActivityLog

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property IsSelected() As Boolean
        Get
            Return _IsSelected
        End Get
        Set(ByVal value As Boolean)
            _IsSelected = value
        End Set
    End Property

    Public Property FormInfo() As SecurityForm
        Get
            Return _FormInfo
        End Get
        Set(ByVal value As SecurityForm)
            _FormInfo = value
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

    Public Property ControlID() As Integer
        Get
            Return _ControlID
        End Get
        Set(ByVal value As Integer)
            _ControlID = value
        End Set
    End Property
    Public Property RightID() As Integer
        Get
            Return _RightID
        End Get
        Set(ByVal value As Integer)
            _RightID = value
        End Set
    End Property

End Class
