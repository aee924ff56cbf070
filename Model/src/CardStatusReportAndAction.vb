''' <summary>
''' Carries only a member ID and a member type ID, both 0 until set, and has no ActivityLog.
''' </summary>
Public Class CardStatusReportAndAction

    Private _MemberID As Integer
    Private _MemberTypeID As Integer
    Public Property MemberId() As Integer
        Get
            Return _MemberID
        End Get
        Set(value As Integer)
            _MemberID = value
        End Set
    End Property
    ''' <summary>
    ''' VB names ignore case, so callers may write MemberTypeID for this property.
    ''' </summary>
    Public Property MEmberTypeID() As Integer
        Get
            Return _MemberTypeID
        End Get
        Set(value As Integer)
            _MemberTypeID = value
        End Set
    End Property

End Class
