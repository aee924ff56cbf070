''' <summary>
''' Holds one membership policy record: membertypeid and policyID, group and policy names,
''' validSwitchTo, switchAfterPoints, cashDisc, points, onePointEqual, minPointredemtion and
''' nearToExpire, plus an activity log. The point and discount figures use Decimal, so a value like
''' 0.1 is held exactly in base ten rather than approximated as a Double would be. No relations
''' between the figures are checked here.
''' </summary>
Public Class MembershipPolicyModel
#Region "Declaration"
    Private _membertypeid As Int32
    Private _policyID As Int32
    Private _grpName As String
    Private _policyName As String
    ''' <summary>
    ''' An Int32 that is 0 when unset; nothing here checks it against membertypeid.
    ''' </summary>
    Private _validSwitchTo As Int32
    ''' <summary>
    ''' Decimal fields start at 0, so an unset threshold or rate reads as zero rather than as
    ''' missing.
    ''' </summary>
    Private _switchAfterPoints As Decimal
    Private _cashDisc As Decimal
    Private _points As Decimal
    Private _onePointEqual As Decimal
    ''' <summary>
    ''' Nothing here compares this minimum with points.
    ''' </summary>
    Private _minPointredemtion As Decimal
    ''' <summary>
    ''' An Int32 count whose unit this class does not fix; 0 when unset.
    ''' </summary>
    Private _nearToExpire As Int32
    Private _ActivityLog As New ActivityLog
#End Region

#Region "Property"
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property membertypeid() As Int32
        Get
            Return _membertypeid
        End Get
        Set(ByVal value As Int32)
            _membertypeid = value
        End Set
    End Property
    Public Property policyID() As Int32
        Get
            Return _policyID
        End Get
        Set(ByVal value As Int32)
            _policyID = value
        End Set
    End Property
    Public Property policyName() As String
        Get
            Return _policyName
        End Get
        Set(ByVal value As String)
            _policyName = value
        End Set
    End Property
    Public Property grpName() As String
        Get
            Return _grpName
        End Get
        Set(ByVal value As String)
            _grpName = value
        End Set
    End Property

    Public Property validSwitchTo() As Int32
        Get
            Return _validSwitchTo
        End Get
        Set(ByVal value As Int32)
            _validSwitchTo = value
        End Set
    End Property
    Public Property switchAfterPoints() As Decimal
        Get
            Return _switchAfterPoints
        End Get
        Set(ByVal value As Decimal)
            _switchAfterPoints = value
        End Set
    End Property
    Public Property cashDisc() As Decimal
        Get
            Return _cashDisc
        End Get
        Set(ByVal value As Decimal)
            _cashDisc = value
        End Set
    End Property

    Public Property points() As Decimal
        Get
            Return _points
        End Get
        Set(ByVal value As Decimal)
            _points = value
        End Set
    End Property

    Public Property onePointEqual() As Decimal
        Get
            Return _onePointEqual
        End Get
        Set(ByVal value As Decimal)
            _onePointEqual = value
        End Set
    End Property
    Public Property minPointredemtion() As Decimal
        Get
            Return _minPointredemtion
        End Get
        Set(ByVal value As Decimal)
            _minPointredemtion = value
        End Set
    End Property
    Public Property nearToExpire() As Int32
        Get
            Return _nearToExpire
        End Get
        Set(ByVal value As Int32)
            _nearToExpire = value
        End Set
    End Property
#End Region
End Class
