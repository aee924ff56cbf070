''' <summary>
''' Links one right ID to a user and a form control, forming a per-user control permission record.
''' It only holds the references that callers assign, and nothing here checks that UserInfo or
''' FormControlInfo has been set.
''' </summary>
Public Class SecurityControlRight
    Private _rightID As Integer
    Private _userInfo As SecurityUser
    Private _formControlInfo As SecurityFormControls

    Public Property RightID() As Integer
        Get
            Return _rightID
        End Get
        Set(ByVal value As Integer)
            _rightID = value
        End Set
    End Property
    Public Property UserInfo() As SecurityUser
        Get
            Return _userInfo
        End Get
        Set(ByVal value As SecurityUser)
            _userInfo = value
        End Set
    End Property
    Public Property FormControlInfo() As SecurityFormControls
        Get
            Return _formControlInfo
        End Get
        Set(ByVal value As SecurityFormControls)
            _formControlInfo = value
        End Set
    End Property
End Class
