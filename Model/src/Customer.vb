' Holds what one member record carries: identity, addresses, contact numbers, card and renewal
' details, fees, credit settings, several Boolean options and a list of CustAccList entries. Every
' property passes straight through to a private field, with no validation and no derived values. A
' caller that changes one field must therefore update any related field itself. The constructor
' and field initializers make ActivityLog, Shop, CityArea and CustList non-null on a new object.
' String fields start as Nothing and plain dates as Date.MinValue. CustAccList, defined below
' Customer, describes one entry of that list.
Imports System.Collections.Generic
Public Class Customer
    Private _MemberID As Integer
    ''' <summary>
    ''' MemberNo and MemberRefNo are separate Integers, both 0 until set, and nothing keeps them
    ''' related.
    ''' </summary>
    Private _MemberNo As Integer
    ''' <summary>
    ''' Shop is created inline, so Customer.Shop returns a new Shop instance rather than Nothing on
    ''' a fresh customer. Assigning the property replaces that instance.
    ''' </summary>
    Private _Shop As New Shop
    Private _MemberRefNo As Integer
    Private _FeeExemption As Integer
    Private _MemberTypeID As Integer
    ''' <summary>
    ''' StartDate, ExpiryDate and EndDate are independent plain Dates that start at Date.MinValue.
    ''' None is computed from another, so a renewal must set each one explicitly.
    ''' </summary>
    Private _StartDate As Date
    Private _ExpiryDate As Date
    Private _MemberName As String
    Private _MemberOccupation As String
    Private _SpouseName As String
    Private _SpouseOccupation As String
    Private _HouseAddress As String
    Private _BlockAddress As String
    Private _StreetAddress As String
    ''' <summary>
    ''' CityArea holds a whole Area object created with the customer. Its ID fields start at 0 and
    ''' its AreaName at Nothing until filled.
    ''' </summary>
    Private _CityArea As New Area
    Private _country As String
    Private _Email As String
    Private _PhoneRes As String
    Private _PhoneOff As String
    Private _PhoneMobile As String
    ''' <summary>
    ''' status is free text, while MailingStatus is an Integer, and nothing here maps one to the
    ''' other.
    ''' </summary>
    Private _status As String
    Private _MailingStatus As Integer
    Private _GroupID As Integer
    Private _CardDuplicateNO As Integer
    Private _Comments As String
    Private _MemberDOB As Date?
    ''' <summary>
    ''' MemberAnni is a non-nullable Date, unlike the field behind MemberDOB, so an anniversary that
    ''' was never set reads as Date.MinValue.
    ''' </summary>
    Private _MemberAnni As Date
    Private _NICNo As String
    Private _Gender As String
    Private _EndDate As Date
    Private _MemberSecurityCode As String
    ''' <summary>
    ''' CreditLimit and AllowCredit are stored independently. A limit of 5000 with AllowCredit False
    ''' is kept exactly as set, and any rule combining the two lives in callers.
    ''' </summary>
    Private _CreditLimit As Integer
    Private _AllowCredit As Boolean
    Private _CreditCardId As Integer
    Private _CustAddress As String
    ''' <summary>
    ''' MemberRedemptionShopID is an Integer kept apart from the Shop object, and nothing keeps the
    ''' two in step.
    ''' </summary>
    Private _MemberRedemptionShopID As Integer
    Private _IsReadOnly As Boolean
    ''' <summary>
    ''' This field is declared without an initializer, and the constructor assigns it. Any further
    ''' constructor must also create the log, or ActivityLog will be Nothing.
    ''' </summary>
    Private _ActivityLog As ActivityLog
    Private _GLAccountNo As Integer
    ''' <summary>
    ''' The fees and TotalPayable are stored independently. Setting MmebershipFee to 1000 and
    ''' MemberDiscount to 100 leaves TotalPayable at 0 on a new customer until a caller assigns the
    ''' total it has computed, such as 900.
    ''' </summary>
    Private _MembershipFee, _RenewFee, _MemberDiscount, _TotalPayable As Double
    ''' <summary>
    ''' PaymentMode is an Integer code stored without any range check.
    ''' </summary>
    Private _PaymentMode As Integer
    ''' <summary>
    ''' This field backs the DuplicateCard property. It is a Boolean flag, separate from the Integer
    ''' CardDuplicateNO, and setting one does not change the other.
    ''' </summary>
    Private _DuplicateCardNo As Boolean
    Private _RenewCard As Boolean
    Private _ChangeMemberCode As Boolean
    Private _CustomerRefName As String
    Private _RefPhoneRes As String
    ''' <summary>
    ''' OnlyApplied, SingleSearch, ShowExpired, ShowPendingRequests and ExactValue are Boolean
    ''' options carried on the same object as the member data. All start as False, and nothing in
    ''' this class reads them.
    ''' </summary>
    Private _OnlyApplied As Boolean
    Private _SingleSearch As Boolean
    Private _ShowExpired As Boolean
    Private _ShowPendingRequests As Boolean
    Private _ExactValue As Boolean
    Private _PosCode As String
    ''' <summary>
    ''' OpeningBalance starts at 0 and OpeningDate at Date.MinValue, and each is set independently
    ''' of the other.
    ''' </summary>
    Private _OpeningBalance As Double
    Private _OpeningDate As Date
    ''' <summary>
    ''' PurchaseFrom and PurchaseTo are strings kept apart from PurchaseFromDate and PurchaseToDate.
    ''' Setting one form never updates the other, so a caller must fill whichever form its consumer
    ''' reads.
    ''' </summary>
    Private _PurchaseFrom As String
    Private _PurchaseTo As String

    Private _PurchaseFromDate As Date
    Private _PurchaseToDate As Date
    ''' <summary>
    ''' CustList starts as an empty list, so callers can add entries at once. The setter replaces
    ''' the list and also accepts Nothing, after which adding through CustList raises a
    ''' NullReferenceException.
    ''' </summary>
    Private _CustList As New List(Of CustAccList)
    Private _FamilyCode As String
    Private _AlternateCardNo As String
    ''' <summary>
    ''' CardRenewReason is an Integer code stored next to RenewRemarks and RenewDate but not linked
    ''' to them in any way.
    ''' </summary>
    Private _CardRenewReason As Integer
    Public Property AlternateCardNo() As String
        Get
            Return _AlternateCardNo
        End Get
        Set(value As String)
            _AlternateCardNo = value
        End Set
    End Property
    Private _RenewRemarks As String
    Private _RenewDate As Date
    Public Property CardRenewReason() As Integer
        Get
            Return _CardRenewReason
        End Get
        Set(value As Integer)
            _CardRenewReason = value
        End Set
    End Property

    Public Property RenewRemarks() As String
        Get
            Return _RenewRemarks
        End Get
        Set(value As String)
            _RenewRemarks = value
        End Set
    End Property
    Public Property RenewDate() As Date
        Get
            Return _RenewDate
        End Get
        Set(value As Date)
            _RenewDate = value
        End Set
    End Property
    Public Property FamilyCode() As String
        Get
            Return _FamilyCode
        End Get
        Set(value As String)
            _FamilyCode = value
        End Set
    End Property

    ''' <summary>
    ''' Creates the ActivityLog, which lacks an inline initializer, unlike Shop, CityArea and
    ''' CustList. Every Customer built through this constructor therefore starts with a log.
    ''' </summary>
    Public Sub New()
        _ActivityLog = New Model.ActivityLog
    End Sub

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property MemberID() As Integer
        Get
            Return _MemberID
        End Get
        Set(ByVal value As Integer)
            _MemberID = value
        End Set
    End Property
    Public Property MemberNo() As Integer
        Get
            Return _MemberNo
        End Get
        Set(ByVal value As Integer)
            _MemberNo = value
        End Set
    End Property
    Public Property Shop() As Shop
        Get
            Return _Shop
        End Get
        Set(ByVal value As Shop)
            _Shop = value
        End Set
    End Property
    Public Property MemberRefNo() As Integer
        Get
            Return _MemberRefNo
        End Get
        Set(ByVal value As Integer)
            _MemberRefNo = value
        End Set
    End Property
    Public Property FeeExemption() As Integer
        Get
            Return _FeeExemption
        End Get
        Set(ByVal value As Integer)
            _FeeExemption = value
        End Set
    End Property
    Public Property MemberTypeID() As Integer
        Get
            Return _MemberTypeID
        End Get
        Set(ByVal value As Integer)
            _MemberTypeID = value
        End Set
    End Property
    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal value As Date)
            _StartDate = value
        End Set
    End Property
    Public Property ExpiryDate() As Date
        Get
            Return _ExpiryDate
        End Get
        Set(ByVal value As Date)
            _ExpiryDate = value
        End Set
    End Property
    Public Property MemberName() As String
        Get
            Return _MemberName
        End Get
        Set(ByVal value As String)
            _MemberName = value
        End Set
    End Property
    Public Property MemberOccupation() As String
        Get
            Return _MemberOccupation
        End Get
        Set(ByVal value As String)
            _MemberOccupation = value
        End Set
    End Property
    Public Property SpouseName() As String
        Get
            Return _SpouseName
        End Get
        Set(ByVal value As String)
            _SpouseName = value
        End Set
    End Property
    Public Property SpouseOccupation() As String
        Get
            Return _SpouseOccupation
        End Get
        Set(ByVal value As String)
            _SpouseOccupation = value
        End Set
    End Property
    Public Property HouseAddress() As String
        Get
            Return _HouseAddress
        End Get
        Set(ByVal value As String)
            _HouseAddress = value
        End Set
    End Property
    Public Property BlockAddress() As String
        Get
            Return _BlockAddress
        End Get
        Set(ByVal value As String)
            _BlockAddress = value
        End Set
    End Property
    Public Property StreetAddress() As String
        Get
            Return _StreetAddress
        End Get
        Set(ByVal value As String)
            _StreetAddress = value
        End Set
    End Property
    Public Property CityArea() As Area
        Get
            Return _CityArea
        End Get
        Set(ByVal value As Area)
            _CityArea = value
        End Set
    End Property
    Public Property country() As String
        Get
            Return _country
        End Get
        Set(ByVal value As String)
            _country = value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property
    Public Property PhoneRes() As String
        Get
            Return _PhoneRes
        End Get
        Set(ByVal value As String)
            _PhoneRes = value
        End Set
    End Property
    Public Property PhoneOff() As String
        Get
            Return _PhoneOff
        End Get
        Set(ByVal value As String)
            _PhoneOff = value
        End Set
    End Property
    Public Property PhoneMobile() As String
        Get
            Return _PhoneMobile
        End Get
        Set(ByVal value As String)
            _PhoneMobile = value
        End Set
    End Property
    Public Property status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            _status = value
        End Set
    End Property
    Public Property MailingStatus() As Integer
        Get
            Return _MailingStatus
        End Get
        Set(ByVal value As Integer)
            _MailingStatus = value
        End Set
    End Property
    Public Property GroupID() As Integer
        Get
            Return _GroupID
        End Get
        Set(ByVal value As Integer)
            _GroupID = value
        End Set
    End Property
    ''' <summary>
    ''' CardDuplicateNO is an Integer kept apart from the DuplicateCard Boolean, and setting one
    ''' leaves the other unchanged.
    ''' </summary>
    Public Property CardDuplicateNO() As Integer
        Get
            Return _CardDuplicateNO
        End Get
        Set(ByVal value As Integer)
            _CardDuplicateNO = value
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
    ''' <summary>
    ''' The field is Date? but this property is Date, so reading it before a birth date is set
    ''' returns Date.MinValue. Setting always stores a
    ''' value, so the date cannot be cleared through this property.
    ''' </summary>
    Public Property MemberDOB() As Date
        Get
            Return _MemberDOB.GetValueOrDefault()
        End Get
        Set(ByVal value As Date)
            _MemberDOB = value
        End Set
    End Property
    Public Property MemberAnni() As Date
        Get
            Return _MemberAnni
        End Get
        Set(ByVal value As Date)
            _MemberAnni = value
        End Set
    End Property

    Public Property NICNo() As String
        Get
            Return _NICNo
        End Get
        Set(ByVal value As String)
            _NICNo = value
        End Set
    End Property
    Public Property Gender() As String
        Get
            Return _Gender
        End Get
        Set(ByVal value As String)
            _Gender = value
        End Set
    End Property
    Public Property EndDate() As Date
        Get
            Return _EndDate
        End Get
        Set(ByVal value As Date)
            _EndDate = value
        End Set
    End Property
    Public Property MemberSecurityCode() As String
        Get
            Return _MemberSecurityCode
        End Get
        Set(ByVal value As String)
            _MemberSecurityCode = value
        End Set
    End Property
    Public Property CreditLimit() As Integer
        Get
            Return _CreditLimit
        End Get
        Set(ByVal value As Integer)
            _CreditLimit = value
        End Set
    End Property
    Public Property AllowCredit() As Boolean
        Get
            Return _AllowCredit
        End Get
        Set(ByVal value As Boolean)
            _AllowCredit = value
        End Set
    End Property
    ''' <summary>
    ''' VB ignores case in names, so CreditCardID reads and writes _CreditCardId.
    ''' </summary>
    Public Property CreditCardID() As Integer
        Get
            Return _CreditCardId
        End Get
        Set(ByVal value As Integer)
            _CreditCardId = value
        End Set
    End Property
    Public Property CustAddress() As String
        Get
            Return _CustAddress
        End Get
        Set(ByVal value As String)
            _CustAddress = value
        End Set
    End Property

    Public Property MemberRedemptionShopID() As Integer
        Get
            Return _MemberRedemptionShopID
        End Get
        Set(ByVal value As Integer)
            _MemberRedemptionShopID = value
        End Set
    End Property
    ''' <summary>
    ''' GlAccNumber reads and writes _GLAccountNo, even though the property and field names differ.
    ''' </summary>
    Public Property GlAccNumber() As Integer
        Get
            Return _GLAccountNo
        End Get
        Set(ByVal value As Integer)
            _GLAccountNo = value
        End Set
    End Property
    ''' <summary>
    ''' MmebershipFee, with this exact spelling, is the only property that reads and writes
    ''' _MembershipFee.
    ''' </summary>
    Public Property MmebershipFee() As Double
        Get
            Return _MembershipFee
        End Get
        Set(ByVal value As Double)
            _MembershipFee = value
        End Set
    End Property
    Public Property RenewFee() As Double
        Get
            Return _RenewFee
        End Get
        Set(ByVal value As Double)
            _RenewFee = value
        End Set
    End Property
    Public Property MemberDiscount() As Double
        Get
            Return _MemberDiscount
        End Get
        Set(ByVal value As Double)
            _MemberDiscount = value
        End Set
    End Property
    ''' <summary>
    ''' TotalPayable returns only what was last assigned and is never recalculated from the fee or
    ''' discount properties.
    ''' </summary>
    Public Property TotalPayable() As Double
        Get
            Return _TotalPayable
        End Get
        Set(ByVal value As Double)
            _TotalPayable = value
        End Set
    End Property
    Public Property PaymentMode() As Integer
        Get
            Return _PaymentMode
        End Get
        Set(ByVal value As Integer)
            _PaymentMode = value
        End Set
    End Property
    Public Property DuplicateCard() As Boolean
        Get
            Return _DuplicateCardNo
        End Get
        Set(ByVal value As Boolean)
            _DuplicateCardNo = value
        End Set
    End Property
    ''' <summary>
    ''' ReNewCard is backed by _RenewCard. Because VB ignores case, callers may also write
    ''' RenewCard.
    ''' </summary>
    Public Property ReNewCard() As Boolean
        Get
            Return _RenewCard
        End Get
        Set(ByVal value As Boolean)
            _RenewCard = value
        End Set
    End Property
    Public Property ChangeMemberCode() As Boolean
        Get
            Return _ChangeMemberCode
        End Get
        Set(ByVal value As Boolean)
            _ChangeMemberCode = value
        End Set
    End Property
    Public Property CustomerRefName() As String
        Get
            Return _CustomerRefName
        End Get
        Set(ByVal value As String)
            _CustomerRefName = value
        End Set
    End Property
    Public Property RefPhoneRes() As String
        Get
            Return _RefPhoneRes
        End Get
        Set(ByVal value As String)
            _RefPhoneRes = value
        End Set
    End Property
    Public Property OnlyApplied() As Boolean
        Get
            Return _OnlyApplied
        End Get
        Set(ByVal value As Boolean)
            _OnlyApplied = value
        End Set
    End Property
    Public Property SingleSearch() As Boolean
        Get
            Return _SingleSearch
        End Get
        Set(ByVal value As Boolean)
            _SingleSearch = value
        End Set
    End Property
    Public Property ExactValue() As Boolean
        Get
            Return _ExactValue
        End Get
        Set(ByVal value As Boolean)
            _ExactValue = value
        End Set
    End Property
    Public Property PosCode() As String
        Get
            Return _PosCode
        End Get
        Set(ByVal value As String)
            _PosCode = value
        End Set
    End Property
    Public Property OpeningBalance() As Double
        Get
            Return _OpeningBalance
        End Get
        Set(ByVal value As Double)
            _OpeningBalance = value
        End Set
    End Property
    Public Property OpeningDate() As Date
        Get
            Return _OpeningDate
        End Get
        Set(ByVal value As Date)
            _OpeningDate = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the list object itself, so callers that add to or remove from CustList
    ''' change this customer's entries directly.
    ''' </summary>
    Public Property CustList() As List(Of CustAccList)
        Get
            Return _CustList
        End Get
        Set(ByVal value As List(Of CustAccList))
            _CustList = value
        End Set
    End Property
    Public Property ShowExpired() As Boolean
        Get
            Return _ShowExpired
        End Get
        Set(ByVal value As Boolean)
            _ShowExpired = value
        End Set
    End Property
    Public Property ShowPendingRequests() As Boolean
        Get
            Return _ShowPendingRequests
        End Get
        Set(ByVal value As Boolean)
            _ShowPendingRequests = value
        End Set
    End Property
    Public Property PurchaseFrom() As String
        Get
            Return _PurchaseFrom
        End Get
        Set(value As String)
            _PurchaseFrom = value
        End Set
    End Property
    Public Property PurchaseTo() As String
        Get
            Return _PurchaseTo
        End Get
        Set(value As String)
            _PurchaseTo = value
        End Set
    End Property

    Public Property PurchaseFromDate() As Date
        Get
            Return _PurchaseFromDate
        End Get
        Set(value As Date)
            _PurchaseFromDate = value
        End Set
    End Property
    Public Property PurchaseToDate() As Date
        Get
            Return _PurchaseToDate
        End Get
        Set(value As Date)
            _PurchaseToDate = value
        End Set
    End Property
End Class
''' <summary>
''' Describes one entry of Customer.CustList: the integers CustGLID, CustCID and CustCShopID and the
''' text CustCNo, plus an ActivityLog and a SecurityUser created for each entry.
''' </summary>
Public Class CustAccList
    Private _CustGLID As Integer
    Public Property CustGLID() As Integer
        Get
            Return _CustGLID
        End Get
        Set(value As Integer)
            _CustGLID = value
        End Set
    End Property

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
    ''' UserInfo starts as a new SecurityUser, so it is non-null on a new entry until a caller
    ''' assigns something else.
    ''' </summary>
    Private _UserInfo As New SecurityUser
    Public Property UserInfo() As SecurityUser
        Get
            Return _UserInfo
        End Get
        Set(ByVal value As SecurityUser)
            _UserInfo = value
        End Set
    End Property

    Private _CustCID As Integer
    Public Property CustCID() As Integer
        Get
            Return _CustCID
        End Get
        Set(ByVal value As Integer)
            _CustCID = value
        End Set
    End Property
    ''' <summary>
    ''' CustCNo is text while the other IDs in this class are Integers, so any leading zeros or
    ''' letters in it are kept as given.
    ''' </summary>
    Private _CustCNo As String
    Public Property CustCNo() As String
        Get
            Return _CustCNo
        End Get
        Set(ByVal value As String)
            _CustCNo = value
        End Set
    End Property
    Private _CustCShopID As Integer
    Public Property CustCShopID() As Integer
        Get
            Return _CustCShopID
        End Get
        Set(ByVal value As Integer)
            _CustCShopID = value
        End Set
    End Property
End Class
