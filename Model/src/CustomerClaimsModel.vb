''' <summary>
''' Carries the data for a customer claims screen in three groups: fields for adding a record (ERF
''' number and id, issue date, member, products, comments, price, discount, percentage and
''' HODecision figures), search filters (CCF number range, member text, date range, shop ids,
''' selected CCF and status), and the current user and form name. Nothing here calculates prices or
''' checks dates; every value is stored exactly as assigned.
''' </summary>
Public Class CustomerClaimsModel
#Region "Declarations"
    ''' <summary>
    ''' Field initializers run before the constructor body, so this log and _ProductInfo already
    ''' exist when New runs.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' Shop selection is a single string, not a list, and this class does no parsing of it.
    ''' </summary>
    Private _ShopIDs As String
    Private _formName As String
    Private _Username As String
    Private _CCFNoSearchFrom As String
    Private _CCFNoSearchTo As String
    Private _MemberSearch As String
    ''' <summary>
    ''' FromDateSearch and ToDateSearch default to Date.MinValue when unset, and they are stored
    ''' whether or not DateFlag is set.
    ''' </summary>
    Private _FromDateSearch As Date
    Private _ToDateSearch As Date
    ''' <summary>
    ''' An Integer flag with no range check; 0 when unset.
    ''' </summary>
    Private _DateFlag As Integer
    ''' <summary>
    ''' SelectedCCF and CCFStatus are free text, and no allowed values are enforced.
    ''' </summary>
    Private _SelectedCCF As String
    Private _CCFStatus As String
    ''' <summary>
    ''' Nothing until assigned; unlike Member, the constructor creates no default user.
    ''' </summary>
    Private _User As SecurityUser
    Private _ERFID As Integer
    ''' <summary>
    ''' An empty list for each instance, so products can be appended right away.
    ''' </summary>
    Private _ProductInfo As New List(Of Product)
    Private _Member As Customer
    ''' <summary>
    ''' The text ERFNO and the numeric ERFID are stored independently; setting one never changes the
    ''' other.
    ''' </summary>
    Private _ERFNO As String
    Private _IssueDate As Date
    Private _Comments As String
    Private _Erf_Item_ID As Integer
    ''' <summary>
    ''' ToDate belongs to the add fields and is separate from ToDateSearch, which is used for
    ''' filtering.
    ''' </summary>
    Private _ToDate As Date
    ''' <summary>
    ''' CurrentPrice, Discount, MemberPercentage and HODecision are Doubles with no relation
    ''' enforced here, and binary floating point stores a value such as 0.1 only approximately.
    ''' </summary>
    Private _CurrentPrice As Double
    Private _Discount As Double
    Private _MemberPercentage As Double
    Private _HODecision As Double
#End Region
#Region "Properties"
    Public Property DateFlag() As Integer
        Get
            Return _DateFlag
        End Get
        Set(ByVal value As Integer)
            _DateFlag = value
        End Set
    End Property
    Public Property CurrentPrice() As Double
        Get
            Return _CurrentPrice
        End Get
        Set(ByVal value As Double)
            _CurrentPrice = value
        End Set
    End Property
    Public Property HODecision() As Double
        Get
            Return _HODecision
        End Get
        Set(ByVal value As Double)
            _HODecision = value
        End Set
    End Property
    Public Property Discount() As Double
        Get
            Return _Discount
        End Get
        Set(ByVal value As Double)
            _Discount = value
        End Set
    End Property
    Public Property MemberPercentage() As Double
        Get
            Return _MemberPercentage
        End Get
        Set(ByVal value As Double)
            _MemberPercentage = value
        End Set
    End Property

    Public Sub New()
        ' Assigned through the property, which with this simple setter is the same as writing the
        ' field; Member stays non-Nothing until a caller assigns Nothing.
        Member = New Customer
    End Sub

#End Region


#Region "Add model"
    Public Property ToDate() As Date
        Get
            Return _ToDate
        End Get
        Set(ByVal value As Date)
            _ToDate = value
        End Set
    End Property
    Public Property Erf_Item_ID() As Integer
        Get
            Return _Erf_Item_ID
        End Get
        Set(ByVal value As Integer)
            _Erf_Item_ID = value
        End Set
    End Property
    Public Property ERFNO() As String
        Get
            Return _ERFNO
        End Get
        Set(ByVal value As String)
            _ERFNO = value
        End Set
    End Property
    Public Property IssueDate() As Date
        Get
            Return _IssueDate
        End Get
        Set(ByVal value As Date)
            _IssueDate = value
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
    Public Property Member() As Customer
        Get
            Return _Member
        End Get
        Set(ByVal value As Customer)
            _Member = value
        End Set
    End Property
    Public Property ERFID() As Integer
        Get
            Return _ERFID
        End Get
        Set(ByVal value As Integer)
            _ERFID = value
        End Set
    End Property
    Public Property User() As SecurityUser
        Get
            Return _User
        End Get
        Set(ByVal value As SecurityUser)
            _User = value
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

    Public Property ProductInfo() As List(Of Product)
        Get
            Return _ProductInfo
        End Get
        Set(ByVal value As List(Of Product))
            _ProductInfo = value
        End Set
    End Property

#End Region
#Region "Watch Model"
    Public Property ShopIDs() As String
        Get
            Return _ShopIDs
        End Get
        Set(ByVal value As String)
            _ShopIDs = value
        End Set
    End Property
    Public Property CCFNoSearchFrom() As String
        Get
            Return _CCFNoSearchFrom
        End Get
        Set(ByVal value As String)
            _CCFNoSearchFrom = value
        End Set
    End Property
    Public Property CCFNoSearchTo() As String
        Get
            Return _CCFNoSearchTo
        End Get
        Set(ByVal value As String)
            _CCFNoSearchTo = value
        End Set
    End Property
    Public Property MemberSearch() As String
        Get
            Return _MemberSearch
        End Get
        Set(ByVal value As String)
            _MemberSearch = value
        End Set
    End Property
    Public Property FromDateSearch() As Date
        Get
            Return _FromDateSearch
        End Get
        Set(ByVal value As Date)
            _FromDateSearch = value
        End Set
    End Property
    Public Property ToDateSearch() As Date
        Get
            Return _ToDateSearch
        End Get
        Set(ByVal value As Date)
            _ToDateSearch = value
        End Set
    End Property

    Public Property SelectedCCF() As String
        Get
            Return _SelectedCCF
        End Get
        Set(ByVal value As String)
            _SelectedCCF = value
        End Set
    End Property
    Public Property CCFStatus() As String
        Get
            Return _CCFStatus
        End Get
        Set(ByVal value As String)
            _CCFStatus = value
        End Set
    End Property
#End Region

    Public Property formName() As String
        Get
            Return _formName
        End Get
        Set(ByVal value As String)
            _formName = value
        End Set
    End Property
    ''' <summary>
    ''' UserName is plain text kept apart from the User object; setting one does not update the
    ''' other.
    ''' </summary>
    Public Property UserName() As String
        Get
            Return _Username
        End Get
        Set(ByVal value As String)
            _Username = value
        End Set
    End Property
End Class
