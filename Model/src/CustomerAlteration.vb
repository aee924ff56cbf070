' Holds one customer alteration order as a plain data record: order and reference numbers, dates,
' customer contact details, amounts, payment modes, status, the employee and a list of detail
' items. Pairs of date and comment fields are kept per stage named by the properties (DispToHo,
' RecvAtHo, SendToShop, RecvAtShopFromHo, ClearAtShop, TimeBarred). ActivityLog is built in the
' constructor while UserInfo and ListofAlterations are built by their field initialisers, so all
' three are ready after New. No member computes or validates anything, so callers set every value,
' totals and balances included.
Imports Utility.Utility.DatabaseOperations.Miscellaneous

Public Class CustomerAlteration
    Private _OrderAltrationID As Integer
    Private _ShopID As Integer
    ''' <summary>
    ''' RefNo is an Integer here, unlike the String RefNo of AdvanceOrdering, so a reference
    ''' containing letters cannot be held.
    ''' </summary>
    Private _RefNo As Integer
    Private _OrderNo As Integer
    ''' <summary>
    ''' Date fields that are never set read as Date.MinValue, since a VB Date cannot be Nothing.
    ''' </summary>
    Private _OrderDate As Date
    Private _DeliveryDate As Date
    Private _CustomerName As String
    Private _CustomerAddress As String
    Private _CustomerContactNo As String
    ''' <summary>
    ''' TotalAmount, AdvanceReceived and BalanceAmount are stored separately; no code here derives
    ''' one from the others, so with a total of 500 and an advance of 200, BalanceAmount stays 0
    ''' until a caller sets 300.
    ''' </summary>
    Private _TotalAmount As Double
    Private _AdvanceReceived As Double
    ''' <summary>
    ''' RefType and Status are free strings; no set of allowed values is enforced here.
    ''' </summary>
    Private _RefType As String
    Private _Status As String
    ''' <summary>
    ''' EmployeeID is a plain key; it reads 0 until set.
    ''' </summary>
    Private _EmployeeID As Integer
    Private _Comments As String
    ''' <summary>
    ''' Each stage keeps its own date and comment field; setting a later stage does not clear or
    ''' require an earlier one.
    ''' </summary>
    Private _DispToHoDate As Date
    Private _DispToHoComments As String
    Private _RecvAtHoDate As Date
    Private _RecvAtHoDateComments As String
    Private _SendToShopDate As Date
    Private _SendToShopComments As String
    Private _RecvAtShopFromHoDate As Date
    Private _RecvAtShopFromHoComments As String
    Private _ClearAtShopDate As Date
    Private _ClearAtShopComments As String
    Private _TimeBarredDate As Date
    Private _TimeBarredComments As String
    Private _BalanceAmount As Double
    ''' <summary>
    ''' Payment mode and card ID come in pairs, one for the advance and one for the balance; nothing
    ''' here ties a card ID to a particular mode.
    ''' </summary>
    Private _PaymentModeforAdvance As String
    Private _CreditCardIDForAdvance As Integer
    Private _PaymentModeForBalance As String
    Private _CreditCardIDforBalance As Double
    ''' <summary>
    ''' Made at field initialisation, so the list exists even before the constructor body runs; the
    ''' setter can still replace it, Nothing included.
    ''' </summary>
    Private _ListofAlterations As New List(Of CustomerAlterationDtlItems)
    Private _ActivityLog As ActivityLog
    ''' <summary>
    ''' Created by its field initialiser, so each alteration starts with its own SecurityUser rather
    ''' than Nothing.
    ''' </summary>
    Private _UserInfo As New SecurityUser
    ''' <summary>
    ''' Plain text; this class does not parse or split it.
    ''' </summary>
    Private _ListOfDeletedIDs As String
    Private _POSCode As String
    ''' <summary>
    ''' DBDateForUpdate, BlnUpdatingBalance and TryDate are carried values only; nothing here reads
    ''' them to change behaviour.
    ''' </summary>
    Private _DBDateForUpdate As Date
    Private _BlnUpdatingBalance As Boolean
    Private _TryDate As Date

    ''' <summary>
    ''' Only ActivityLog needs creating here; the other object fields are built by their
    ''' initialisers.
    ''' </summary>
    Public Sub New()
        _ActivityLog = New ActivityLog
    End Sub

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    ''' <summary>
    ''' The setter accepts Nothing, which would undo the default built at field initialisation.
    ''' </summary>
    Public Property UserInfo() As SecurityUser
        Get
            Return _UserInfo
        End Get
        Set(ByVal value As SecurityUser)
            _UserInfo = value
        End Set
    End Property
    Public Property OrderAltrationID() As Integer
        Get
            Return _OrderAltrationID
        End Get
        Set(ByVal value As Integer)
            _OrderAltrationID = value
        End Set
    End Property
    Public Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property
    Public Property RefNo() As Integer
        Get
            Return _RefNo
        End Get
        Set(ByVal value As Integer)
            _RefNo = value
        End Set
    End Property
    Public Property OrderNo() As Integer
        Get
            Return _OrderNo
        End Get
        Set(ByVal value As Integer)
            _OrderNo = value
        End Set
    End Property
    Public Property OrderDate() As Date
        Get
            Return _OrderDate
        End Get
        Set(ByVal value As Date)
            _OrderDate = value
        End Set
    End Property
    Public Property DeliveryDate() As Date
        Get
            Return _DeliveryDate
        End Get
        Set(ByVal value As Date)
            _DeliveryDate = value
        End Set
    End Property
    Public Property CustomerName() As String
        Get
            Return _CustomerName
        End Get
        Set(ByVal value As String)
            _CustomerName = value
        End Set
    End Property
    Public Property CustomerAddress() As String
        Get
            Return _CustomerAddress
        End Get
        Set(ByVal value As String)
            _CustomerAddress = value
        End Set
    End Property
    Public Property CustomerContactNo() As String
        Get
            Return _CustomerContactNo
        End Get
        Set(ByVal value As String)
            _CustomerContactNo = value
        End Set
    End Property
    Public Property TotalAmount() As Double
        Get
            Return _TotalAmount
        End Get
        Set(ByVal value As Double)
            _TotalAmount = value
        End Set
    End Property
    Public Property AdvanceReceived() As Double
        Get
            Return _AdvanceReceived
        End Get
        Set(ByVal value As Double)
            _AdvanceReceived = value
        End Set
    End Property
    Public Property RefType() As String
        Get
            Return _RefType
        End Get
        Set(ByVal value As String)
            _RefType = value
        End Set
    End Property
    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property
    Public Property EmployeeID() As Integer
        Get
            Return _EmployeeID
        End Get
        Set(ByVal value As Integer)
            _EmployeeID = value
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
    Public Property DispToHoDate() As Date
        Get
            Return _DispToHoDate
        End Get
        Set(ByVal value As Date)
            _DispToHoDate = value
        End Set
    End Property
    Public Property DispToHoComments() As String
        Get
            Return _DispToHoComments
        End Get
        Set(ByVal value As String)
            _DispToHoComments = value
        End Set
    End Property
    Public Property RecvAtHoDate() As Date
        Get
            Return _RecvAtHoDate
        End Get
        Set(ByVal value As Date)
            _RecvAtHoDate = value
        End Set
    End Property
    ''' <summary>
    ''' TryDate sits among the stage properties but has no comment field partner.
    ''' </summary>
    Public Property TryDate() As Date
        Get
            Return _TryDate
        End Get
        Set(ByVal value As Date)
            _TryDate = value
        End Set
    End Property
    Public Property RecvAtHoDateComments() As String
        Get
            Return _RecvAtHoDateComments
        End Get
        Set(ByVal value As String)
            _RecvAtHoDateComments = value
        End Set
    End Property
    Public Property SendToShopDate() As Date
        Get
            Return _SendToShopDate
        End Get
        Set(ByVal value As Date)
            _SendToShopDate = value
        End Set
    End Property
    Public Property SendToShopComments() As String
        Get
            Return _SendToShopComments
        End Get
        Set(ByVal value As String)
            _SendToShopComments = value
        End Set
    End Property
    Public Property RecvAtShopFromHoDate() As Date
        Get
            Return _RecvAtShopFromHoDate
        End Get
        Set(ByVal value As Date)
            _RecvAtShopFromHoDate = value
        End Set
    End Property
    Public Property RecvAtShopFromHoComments() As String
        Get
            Return _RecvAtShopFromHoComments
        End Get
        Set(ByVal value As String)
            _RecvAtShopFromHoComments = value
        End Set
    End Property
    Public Property ClearAtShopDate() As Date
        Get
            Return _ClearAtShopDate
        End Get
        Set(ByVal value As Date)
            _ClearAtShopDate = value
        End Set
    End Property
    Public Property ClearAtShopComments() As String
        Get
            Return _ClearAtShopComments
        End Get
        Set(ByVal value As String)
            _ClearAtShopComments = value
        End Set
    End Property
    Public Property TimeBarredDate() As Date
        Get
            Return _TimeBarredDate
        End Get
        Set(ByVal value As Date)
            _TimeBarredDate = value
        End Set
    End Property
    Public Property TimeBarredComments() As String
        Get
            Return _TimeBarredComments
        End Get
        Set(ByVal value As String)
            _TimeBarredComments = value
        End Set
    End Property
    Public Property BalanceAmount() As Double
        Get
            Return _BalanceAmount
        End Get
        Set(ByVal value As Double)
            _BalanceAmount = value
        End Set
    End Property
    Public Property PaymentModeforAdvance() As String
        Get
            Return _PaymentModeforAdvance
        End Get
        Set(ByVal value As String)
            _PaymentModeforAdvance = value
        End Set
    End Property
    Public Property CreditCardIDForAdvance() As Integer
        Get
            Return _CreditCardIDForAdvance
        End Get
        Set(ByVal value As Integer)
            _CreditCardIDForAdvance = value
        End Set
    End Property
    Public Property PaymentModeForBalance() As String
        Get
            Return _PaymentModeForBalance
        End Get
        Set(ByVal value As String)
            _PaymentModeForBalance = value
        End Set
    End Property
    Public Property CreditCardIDforBalance() As Integer
        Get
            Return _CreditCardIDforBalance
        End Get
        Set(ByVal value As Integer)
            _CreditCardIDforBalance = value
        End Set
    End Property
    ''' <summary>
    ''' The getter hands back the same List instance, so callers add or remove detail items in place
    ''' on this object.
    ''' </summary>
    Public Property ListofAlterations() As List(Of CustomerAlterationDtlItems)
        Get
            Return _ListofAlterations
        End Get
        Set(ByVal value As List(Of CustomerAlterationDtlItems))
            _ListofAlterations = value
        End Set
    End Property
    Public Property ListOfDeletedIDs() As String
        Get
            Return _ListOfDeletedIDs
        End Get
        Set(ByVal value As String)
            _ListOfDeletedIDs = value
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
    Public Property DBDateForUpdate() As Date
        Get
            Return _DBDateForUpdate
        End Get
        Set(ByVal value As Date)
            _DBDateForUpdate = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False; only the value set by a caller is returned.
    ''' </summary>
    Public Property BlnUpdatingBalance() As Boolean
        Get
            Return _BlnUpdatingBalance
        End Get
        Set(ByVal value As Boolean)
            _BlnUpdatingBalance = value
        End Set
    End Property

End Class
