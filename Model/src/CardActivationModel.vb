''' <summary>
''' Gathers the values used for a card activation: identity and contact text plus numeric city and
''' area values, each behind a pass-through property without checks. It also carries its own
''' ActivityLog.
''' </summary>
Public Class CardActivationModel
    ''' <summary>
    ''' All six strings are declared on one line with no initializer, so each starts as Nothing.
    ''' MobileNO and HomeNO are text, which keeps any leading zeros a caller supplies.
    ''' </summary>
    Private _NIC, _FamilyCode, _SecurityCode, _CustomerName, _MobileNO, _HomeNO As String
    ''' <summary>
    ''' city and Area are Integers that start at 0. The Area property in this class returns this
    ''' number, not an Area object.
    ''' </summary>
    Private _city, _Area As Integer
    Private _ActivityLog As New ActivityLog
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    ''' <summary>
    ''' Properties declared without an access modifier are Public in a VB class, so NIC through Area
    ''' are as visible as ActivityLog.
    ''' </summary>
    Property NIC() As String
        Get
            Return _NIC
        End Get
        Set(ByVal value As String)
            _NIC = value
        End Set
    End Property
    Property SecurityCode() As String
        Get
            Return _SecurityCode
        End Get
        Set(ByVal value As String)
            _SecurityCode = value
        End Set
    End Property
    Property FamilyCode() As String
        Get
            Return _FamilyCode
        End Get
        Set(ByVal value As String)
            _FamilyCode = value
        End Set
    End Property
    Property CustomerName() As String
        Get
            Return _CustomerName
        End Get
        Set(ByVal value As String)
            _CustomerName = value
        End Set
    End Property
    Property MobileNO() As String
        Get
            Return _MobileNO
        End Get
        Set(ByVal value As String)
            _MobileNO = value
        End Set
    End Property
    Property HomeNO() As String
        Get
            Return _HomeNO
        End Get
        Set(ByVal value As String)
            _HomeNO = value
        End Set
    End Property
    Property city() As Integer
        Get
            Return _city
        End Get
        Set(ByVal value As Integer)
            _city = value
        End Set
    End Property
    Property Area() As Integer
        Get
            Return _Area
        End Get
        Set(value As Integer)
            _Area = value
        End Set
    End Property
End Class
