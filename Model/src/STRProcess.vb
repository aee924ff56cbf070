''' <summary>
''' Carries the working values for one STR entry that moves stock from a dispatching shop to a
''' receiving shop: identifiers, statuses, dates, quantities, reference and CartoonNumber values,
''' adjustments, and flags for the dispatch, receipt and HO account cases. It holds no logic. Every
''' property reads or writes a private field, and the constructor only creates the ActivityLog.
''' Several figures appear twice under different names, such as DispatchQty beside dblDispatchedQty
''' and ReceiveQty beside dblReceivedQty. These are separate fields that the class never reconciles,
''' so a caller must read the one that the other code writes.
''' </summary>
Public Class STRProcess

    Private _PhysicalInvWastagID As Integer
    Private _DiscCase As Integer
    Private _ActivityLog As ActivityLog
    Private _STRID As String
    Private _StrMasterID As String
    Private _StrComments As String
    Private _STRStatus As String
    Private _DispatchStatus As String
    Private _ReceiptStatus As String
    Private _DispatchShopId As Integer
    Private _ReceiveShopId As Integer
    ''' <summary>
    ''' Four independent Boolean switches, all False on a new instance. Nothing here stops
    ''' BlnIsDispatch and BlnIsReceipt from both being True, so callers decide which combinations
    ''' are valid.
    ''' </summary>
    Private _BlnProductCodeOnly As Boolean
    Private _BlnIsDispatch As Boolean
    Private _BlnIsReceipt As Boolean
    Private _BlnIsHOAccount As Boolean
    ''' <summary>
    ''' DispatchedDate and ReceiveDate are unrelated Date fields, so a receive date earlier than the
    ''' dispatch date is accepted.
    ''' </summary>
    Private _DispatchedDate As Date
    Private _ReceiveDate As Date
    Private _DispatchQty As Double
    Private _ProductItemId As String
    Private _Comments As String
    Private _CurrentUserID As Integer
    Private _DispatchRefNo As String
    Private _DeliveryMode As String
    Private _RefNumber As String
    Private _CartoonNumber As String
    Private _ReceiveQty As Double
    Private _dblDispatchedQty As Double
    Private _dblReceivedQty As Double

    ''' <summary>
    ''' Swapped, loss and adjustment are three separate Double figures. The class never adds them
    ''' together or subtracts them from any quantity, so the caller works out any balance built from
    ''' them.
    ''' </summary>
    Private _dblSwapped As Double
    Private _dblLoss As Double
    Private _dblAdjustment As Double

    ''' <summary>
    ''' dblNewSTRQty and dblTotalSTRQty are stored independently, and assigning a new quantity does
    ''' not add it to the total. With a total of 20 and a new quantity of 5, the total stays 20
    ''' until the caller sets it to 25.
    ''' </summary>
    Private _dblNewSTRQty As Double
    Private _dblTotalSTRQty As Double
    Private _dblSTRShopAdjustment As Double
    Private _STRItemAdjustmentID As Integer
    ''' <summary>
    ''' ProductPrice is a Double with no rounding when set, so a currency value keeps any binary
    ''' fraction error from its source.
    ''' </summary>
    Private _ProductPrice As Double

    Public Property dblSwapped() As Double
        Get
            Return _dblSwapped
        End Get
        Set(ByVal value As Double)
            _dblSwapped = value
        End Set
    End Property
    Public Property dblLoss() As Double
        Get
            Return _dblLoss
        End Get
        Set(ByVal value As Double)
            _dblLoss = value
        End Set
    End Property

    Public Property dblAdjustment() As Double
        Get
            Return _dblAdjustment
        End Get
        Set(ByVal value As Double)
            _dblAdjustment = value
        End Set
    End Property


    Public Property dblNewSTRQty() As Double
        Get
            Return _dblNewSTRQty
        End Get
        Set(ByVal value As Double)
            _dblNewSTRQty = value
        End Set
    End Property

    Public Property dblTotalSTRQty() As Double
        Get
            Return _dblTotalSTRQty
        End Get
        Set(ByVal value As Double)
            _dblTotalSTRQty = value
        End Set
    End Property

    Public Property dblSTRShopAdjustment() As Double
        Get
            Return _dblSTRShopAdjustment
        End Get
        Set(ByVal value As Double)
            _dblSTRShopAdjustment = value
        End Set
    End Property

    Public Property STRItemAdjustmentID() As Double
        Get
            Return _STRItemAdjustmentID
        End Get
        Set(ByVal value As Double)
            _STRItemAdjustmentID = value
        End Set
    End Property

    Public Property dblReceivedQty() As Double
        Get
            Return _dblReceivedQty
        End Get
        Set(ByVal value As Double)
            _dblReceivedQty = value
        End Set
    End Property


    Public Property dblDispatchedQty() As Double
        Get
            Return _dblDispatchedQty
        End Get
        Set(ByVal value As Double)
            _dblDispatchedQty = value
        End Set
    End Property


    Public Property ReceiveShopId() As String
        Get
            Return _ReceiveShopId
        End Get
        Set(ByVal value As String)
            _ReceiveShopId = value
        End Set
    End Property

    Public Property ReceiveQty() As Double
        Get
            Return _ReceiveQty
        End Get
        Set(ByVal value As Double)
            _ReceiveQty = value
        End Set
    End Property


    ''' <summary>
    ''' CartoonNumber is a String, so leading zeros or letters in the value are kept as entered.
    ''' </summary>
    Public Property CartoonNumber() As String
        Get
            Return _CartoonNumber
        End Get
        Set(ByVal value As String)
            _CartoonNumber = value
        End Set
    End Property



    ''' <summary>
    ''' Creates the ActivityLog so that it is not Nothing on a new instance. Every other reference
    ''' field, such as STRID or Comments, starts as Nothing and must be set before use.
    ''' </summary>
    Public Sub New()
        _ActivityLog = New ActivityLog
    End Sub

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal Value As ActivityLog)
            _ActivityLog = Value
        End Set
    End Property


    ''' <summary>
    ''' PhysicalInvWastagID is an Integer that defaults to zero, kept under this spelling.
    ''' </summary>
    Public Property PhysicalInvWastagID() As Integer
        Get
            Return _PhysicalInvWastagID
        End Get
        Set(ByVal value As Integer)
            _PhysicalInvWastagID = value
        End Set
    End Property


    Public Property STRID() As String
        Get
            Return _STRID
        End Get
        Set(ByVal Value As String)
            _STRID = Value
        End Set
    End Property


    ''' <summary>
    ''' StrMasterID and STRID are both Strings, and no link between them is enforced here.
    ''' </summary>
    Public Property StrMasterID() As String
        Get
            Return _StrMasterID
        End Get
        Set(ByVal Value As String)
            _StrMasterID = Value
        End Set
    End Property

    Public Property StrComments() As String
        Get
            Return _StrComments
        End Get
        Set(ByVal Value As String)
            _StrComments = Value
        End Set
    End Property

    ''' <summary>
    ''' STRStatus, DispatchStatus and ReceiptStatus are free text with no set of allowed values
    ''' checked, so their spelling must match whatever the reading code compares against.
    ''' </summary>
    Public Property STRStatus() As String
        Get
            Return _STRStatus
        End Get
        Set(ByVal Value As String)
            _STRStatus = Value
        End Set
    End Property

    Public Property DispatchStatus() As String
        Get
            Return _DispatchStatus
        End Get
        Set(ByVal Value As String)
            _DispatchStatus = Value
        End Set
    End Property

    Public Property ReceiptStatus() As String
        Get
            Return _ReceiptStatus
        End Get
        Set(ByVal Value As String)
            _ReceiptStatus = Value
        End Set
    End Property

    Public Property DispatchShopId() As String
        Get
            Return _DispatchShopId
        End Get
        Set(ByVal Value As String)
            _DispatchShopId = Value
        End Set
    End Property

    Public Property BlnProductCodeOnly() As Boolean
        Get
            Return _BlnProductCodeOnly
        End Get
        Set(ByVal Value As Boolean)
            _BlnProductCodeOnly = Value
        End Set
    End Property

    Public Property BlnIsDispatch() As Boolean
        Get
            Return _BlnIsDispatch
        End Get
        Set(ByVal Value As Boolean)
            _BlnIsDispatch = Value
        End Set
    End Property

    Public Property BlnIsReceipt() As Boolean
        Get
            Return _BlnIsReceipt
        End Get
        Set(ByVal Value As Boolean)
            _BlnIsReceipt = Value
        End Set
    End Property

    Public Property BlnIsHOAccount() As Boolean
        Get
            Return _BlnIsHOAccount
        End Get
        Set(ByVal Value As Boolean)
            _BlnIsHOAccount = Value
        End Set
    End Property

    Public Property DispatchedDate() As Date
        Get
            Return _DispatchedDate
        End Get
        Set(ByVal Value As Date)
            _DispatchedDate = Value
        End Set
    End Property

    Public Property ReceiveDate() As Date
        Get
            Return _ReceiveDate
        End Get
        Set(ByVal Value As Date)
            _ReceiveDate = Value
        End Set
    End Property

    Public Property DispatchQty() As Double
        Get
            Return _DispatchQty
        End Get
        Set(ByVal Value As Double)
            _DispatchQty = Value
        End Set
    End Property

    ''' <summary>
    ''' ProductItemId is a String here, while product_item_id is an Integer in PurchaseOrderDetail,
    ''' so comparing the two needs a conversion.
    ''' </summary>
    Public Property ProductItemId() As String
        Get
            Return _ProductItemId
        End Get
        Set(ByVal Value As String)
            _ProductItemId = Value
        End Set
    End Property

    ''' <summary>
    ''' Comments is kept apart from StrComments, and the two text fields are never merged.
    ''' </summary>
    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal Value As String)
            _Comments = Value
        End Set
    End Property

    ''' <summary>
    ''' CurrentUserID starts at zero on a new instance and is not filled in automatically.
    ''' </summary>
    Public Property CurrentUserID() As Integer
        Get
            Return _CurrentUserID
        End Get
        Set(ByVal Value As Integer)
            _CurrentUserID = Value
        End Set
    End Property
    Public Property DispatchRefNo() As Integer
        Get
            Return _DispatchRefNo
        End Get
        Set(ByVal Value As Integer)
            _DispatchRefNo = Value
        End Set
    End Property

    ''' <summary>
    ''' DeliveryMode is stored as free text with no list of allowed modes.
    ''' </summary>
    Public Property DeliveryMode() As String
        Get
            Return _DeliveryMode
        End Get
        Set(ByVal Value As String)
            _DeliveryMode = Value
        End Set
    End Property

    ''' <summary>
    ''' RefNumber is separate from DispatchRefNo, and the class never copies one into the other.
    ''' </summary>
    Public Property RefNumber() As String
        Get
            Return _RefNumber
        End Get
        Set(ByVal Value As String)
            _RefNumber = Value
        End Set
    End Property
    Public Property ProductPrice() As Double
        Get
            Return _ProductPrice
        End Get
        Set(ByVal value As Double)
            _ProductPrice = value
        End Set
    End Property
End Class
