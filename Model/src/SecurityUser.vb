''' <summary>
''' A user of the program (tblSecurityUser) with the group and shop it belongs to and the POS
''' computer it signed in on. GroupInfo, ShopInfo and ActivityLog are created with each instance.
''' UserEndDate is Nothing while the user has no end date.
''' </summary>
Public Class SecurityUser
    ''' <summary>
    ''' UserID is 0 on a new instance until it is set.
    ''' </summary>
    Private _UserID As Integer
    ''' <summary>
    ''' Every String field starts as String.Empty, so a new user's text properties read as empty
    ''' text rather than Nothing until they are assigned.
    ''' </summary>
    Private _UserName As String = String.Empty
    Private _LoginID As String = String.Empty
    ''' <summary>
    ''' Held exactly as assigned. Neither this field nor its property changes or checks the value.
    ''' </summary>
    Private _LoginPassword As String = String.Empty
    Private _UserEmail As String = String.Empty
    Private _UserComments As String = String.Empty
    ''' <summary>
    ''' Nullable(Of Date) lets the field hold no date at all. Its default is no value, not the
    ''' earliest Date.
    ''' </summary>
    Private _UserEndDate As Nullable(Of Date)
    ''' <summary>
    ''' Every Boolean field starts False, so on a new instance each flag from IsCostUser to
    ''' AllowPOSPriceEditing is off until it is set.
    ''' </summary>
    Private _IsCostUser As Boolean
    Private _SystemLanguage As String = String.Empty
    Private _IsRightToLeft As Boolean
    Private _IsWebUser As Boolean
    Private _ApplyAdjustment As Boolean
    Private _ApplyOpenAdjustment As Boolean
    Private _RestrictPOSCustomerEntry As Boolean
    Private _RestrictPOSProductEntry As Boolean
    Private _AllowPOSDiscountEditing As Boolean
    Private _AllowPOSPriceEditing As Boolean
    ''' <summary>
    ''' POSCode and POSType start as empty text and keep it until they are assigned.
    ''' </summary>
    Private _POSCode As String = String.Empty
    Private _POSType As String = String.Empty
    ''' <summary>
    ''' Creating a SecurityUser also creates a SecurityGroup, which builds its own ActivityLog, then
    ''' a Shop and this user's ActivityLog. A new user therefore carries two separate ActivityLog
    ''' objects.
    ''' </summary>
    Private _GroupInfo As New SecurityGroup
    Private _ShopInfo As New Shop
    Private _ActivityLog As New ActivityLog

    Public Property UserID() As Integer
        Get
            Return _UserID
        End Get
        Set(ByVal value As Integer)
            _UserID = value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal value As String)
            _UserName = value
        End Set
    End Property
    Public Property LoginID() As String
        Get
            Return _LoginID
        End Get
        Set(ByVal value As String)
            _LoginID = value
        End Set
    End Property
    Public Property LoginPassword() As String
        Get
            Return _LoginPassword
        End Get
        Set(ByVal value As String)
            _LoginPassword = value
        End Set
    End Property
    Public Property UserEmail() As String
        Get
            Return _UserEmail
        End Get
        Set(ByVal value As String)
            _UserEmail = value
        End Set
    End Property
    Public Property UserComments() As String
        Get
            Return _UserComments
        End Get
        Set(ByVal value As String)
            _UserComments = value
        End Set
    End Property
    ''' <summary>
    ''' HasValue is False while there is no end date. Reading Value then raises
    ''' InvalidOperationException, so callers test HasValue or use GetValueOrDefault first.
    ''' </summary>
    Public Property UserEndDate() As Nullable(Of Date)
        Get
            Return _UserEndDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            _UserEndDate = value
        End Set
    End Property
    Public Property IsCostUser() As Boolean
        Get
            Return _IsCostUser
        End Get
        Set(ByVal value As Boolean)
            _IsCostUser = value
        End Set
    End Property
    Public Property SystemLanguage() As String
        Get
            Return _SystemLanguage
        End Get
        Set(ByVal value As String)
            _SystemLanguage = value
        End Set
    End Property
    Public Property IsRightToLeft() As Boolean
        Get
            Return _IsRightToLeft
        End Get
        Set(ByVal value As Boolean)
            _IsRightToLeft = value
        End Set
    End Property
    Public Property IsWebUser() As Boolean
        Get
            Return _IsWebUser
        End Get
        Set(ByVal value As Boolean)
            _IsWebUser = value
        End Set
    End Property
    Public Property ApplyAdjustment() As Boolean
        Get
            Return _ApplyAdjustment
        End Get
        Set(ByVal value As Boolean)
            _ApplyAdjustment = value
        End Set
    End Property
    Public Property ApplyOpenAdjustment() As Boolean
        Get
            Return _ApplyOpenAdjustment
        End Get
        Set(ByVal value As Boolean)
            _ApplyOpenAdjustment = value
        End Set
    End Property
    Public Property RestrictPOSCustomerEntry() As Boolean
        Get
            Return _RestrictPOSCustomerEntry
        End Get
        Set(ByVal value As Boolean)
            _RestrictPOSCustomerEntry = value
        End Set
    End Property
    Public Property RestrictPOSProductEntry() As Boolean
        Get
            Return _RestrictPOSProductEntry
        End Get
        Set(ByVal value As Boolean)
            _RestrictPOSProductEntry = value
        End Set
    End Property
    Public Property AllowPOSDiscountEditing() As Boolean
        Get
            Return _AllowPOSDiscountEditing
        End Get
        Set(ByVal value As Boolean)
            _AllowPOSDiscountEditing = value
        End Set
    End Property
    Public Property AllowPOSPriceEditing() As Boolean
        Get
            Return _AllowPOSPriceEditing
        End Get
        Set(ByVal value As Boolean)
            _AllowPOSPriceEditing = value
        End Set
    End Property
    Public Property POSCode() As String
        Get
            Return _POSCode
        End Get
        Set(ByVal value As String)
            _POSCode = value
        End Set
    End Property
    Public Property POSType() As String
        Get
            Return _POSType
        End Get
        Set(ByVal value As String)
            _POSType = value
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the object it is given, not a copy, so users assigned the same
    ''' SecurityGroup share it and a change made through one is seen through all. Setting Nothing
    ''' makes a later GroupInfo.GroupType raise NullReferenceException.
    ''' </summary>
    Public Property GroupInfo() As SecurityGroup
        Get
            Return _GroupInfo
        End Get
        Set(ByVal value As SecurityGroup)
            _GroupInfo = value
        End Set
    End Property
    ''' <summary>
    ''' ShopInfo works the same way: the given Shop is stored by reference, and Nothing replaces the
    ''' Shop created with the instance.
    ''' </summary>
    Public Property ShopInfo() As Shop
        Get
            Return _ShopInfo
        End Get
        Set(ByVal value As Shop)
            _ShopInfo = value
        End Set
    End Property
    ''' <summary>
    ''' Each user starts with its own ActivityLog, separate from the one inside GroupInfo.
    ''' </summary>
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
End Class
