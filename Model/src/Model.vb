''' <summary>
''' Holds data only: each class is a set of auto-properties or properties over private fields. Apart
''' from one rounding getter and one conditional assignment in a constructor, nothing here computes,
''' validates or persists values, so totals are stored exactly as the callers assign them. Header
''' classes carry their detail rows in lists, and ShopAccountTransaction carries a list of its own
''' type. Most classes create an ActivityLog when an instance is made. Some lists start empty and
''' others start as Nothing, so callers must check which before adding rows.
''' </summary>
Public Class ModelDailyCashFlow
    ''' <summary>
    ''' PhysicalCashTotal is stored apart from the PhysicalCash5 to PhysicalCash5000 and
    ''' PhysicalCashOther properties; nothing here sums them into it, so code that changes one must
    ''' update the other.
    ''' </summary>
    Property PhysicalCashTotal As Double
    Property SDRID As String
    Property UserName As String
    ''' <summary>
    ''' SumbittedCash keeps this exact spelling, so anything that binds by property name must use it
    ''' as written.
    ''' </summary>
    Property SumbittedCash As Double
    Property POSCode As String
    Property ShiftName As String
    ''' <summary>
    ''' TransactionDate is declared DateTime while SDRDate and UpdatedOn are Date; in Visual Basic
    ''' both mean System.DateTime, so all three keep a time of day and none is truncated here.
    ''' </summary>
    Property TransactionDate As DateTime
    Property PhysicalCash20 As Double
    Property PhysicalCash5000 As Double
    Property PhysicalCashOther As Double
    Property PhysicalCash10 As Double
    Property PhysicalCash5 As Double
    Property PhysicalCash50 As Double
    Property PhysicalCash100 As Double
    Property PhysicalCash500 As Double
    Property PhysicalCash1000 As Double
    ''' <summary>
    ''' FranchisePaidToHO is a Double, while ShopOpeningBalance.FranchiseClosingPayableToHO is an
    ''' Integer, so moving a value from this property into that one needs a narrowing conversion.
    ''' </summary>
    Property FranchisePaidToHO As Double
    Property PosMsg As String
    Property SDRDate As Date
    Property UpdatedOn As Date
    ''' <summary>
    ''' The New in these auto-property declarations creates a fresh ActivityLog and Shop for each
    ''' instance, so they are not Nothing after construction unless a caller assigns Nothing, and
    ''' two instances share them only if a caller assigns the same object to both.
    ''' </summary>
    Property ActivityLog As New ActivityLog
    Property Shop As New Shop
End Class

''' <summary>
''' Carries the same shift, date, SDRID and PhysicalCash properties as ModelDailyCashFlow, plus a
''' message, a closing balance and a cash difference; the two are unrelated types, so values must be
''' copied between them property by property.
''' </summary>
Public Class ModelPOSClosing

    Property ActivityLog As New ActivityLog
    Property Shop As New Shop

    Property ShiftName As String
    Property SDRDate As Date
    Property Message As String

    Property PhysicalCash5000 As Double
    Property PhysicalCash1000 As Double
    Property PhysicalCash500 As Double
    Property PhysicalCash100 As Double
    Property PhysicalCash50 As Double
    Property PhysicalCash20 As Double
    Property PhysicalCash10 As Double
    Property PhysicalCash5 As Double
    Property PhysicalCashOther As Double
    Property UpdatedOn As Date
    Property TransactionDate As Date
    Property SDRID As String

    ''' <summary>
    ''' ClosingBalance and CashDifference are plain stored values; whatever difference a caller
    ''' works out, say from 1200 counted against 1250 expected, only appears here if the caller
    ''' computes it and assigns it.
    ''' </summary>
    Property ClosingBalance As Double
    Property CashDifference As Double

End Class

''' <summary>
''' Header of a physical stock check whose item rows sit in PhysicalInvItemsList, with optional
''' tabular data in DetailTable and STRsCollection; only SessionSTR and ActivityLog are
''' auto-properties, and the other accessors simply read and write their backing fields.
''' </summary>
Public Class PhysicalInventoryChecks
    Property SessionSTR As String
    Property ActivityLog As New ActivityLog
    Private _PCheckID As Integer
    Private _ShopID As Integer
    Private _CheckDate As Date
    Private _UserID As Integer
    Private _Status As String
    ''' <summary>
    ''' Not initialised, so PhysicalInvItemsList returns Nothing until a list is assigned; once
    ''' assigned, the getter hands out that same list object, so items added through it change this
    ''' check's rows directly.
    ''' </summary>
    Private _PhysicalInvItemsList As List(Of PhysicalInventoryItems)
    ''' <summary>
    ''' _DetailTable and _STRsCollection also start as Nothing, so reading rows or columns before
    ''' assignment fails.
    ''' </summary>
    Private _DetailTable As DataTable
    ''' <summary>
    ''' PhyCheckIdsList is a single String despite its name; nothing here splits, joins or validates
    ''' what it holds.
    ''' </summary>
    Private _PhyCheckIdsList As String
    Private _ImplementPhysicalAudit As Boolean
    Private _STRsCollection As DataTable
    Private _SessionPath As String

    Property PCheckID() As Integer
        Get
            Return _PCheckID
        End Get
        Set(ByVal value As Integer)
            _PCheckID = value
        End Set
    End Property

    Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property

    ''' <summary>
    ''' CheckDate holds DateTime.MinValue until a value is assigned, and nothing here checks it
    ''' against a real date.
    ''' </summary>
    Property CheckDate() As Date
        Get
            Return _CheckDate
        End Get
        Set(ByVal value As Date)
            _CheckDate = value
        End Set
    End Property

    Property UserID() As Integer
        Get
            Return _UserID
        End Get
        Set(ByVal value As Integer)
            _UserID = value
        End Set
    End Property

    Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    Property DetailTable() As DataTable
        Get
            Return _DetailTable
        End Get
        Set(ByVal value As DataTable)
            _DetailTable = value
        End Set
    End Property

    Property PhysicalInvItemsList() As List(Of PhysicalInventoryItems)
        Get
            Return _PhysicalInvItemsList
        End Get
        Set(value As List(Of PhysicalInventoryItems))
            _PhysicalInvItemsList = value
        End Set
    End Property

    Property PhyCheckIdsList() As String
        Get
            Return _PhyCheckIdsList
        End Get
        Set(ByVal value As String)
            _PhyCheckIdsList = value
        End Set
    End Property

    ''' <summary>
    ''' ImplementPhysicalAudit is False until set; nothing in this class reads it.
    ''' </summary>
    Public Property ImplementPhysicalAudit As Boolean
        Get
            Return _ImplementPhysicalAudit
        End Get
        Set(value As Boolean)
            _ImplementPhysicalAudit = value
        End Set
    End Property

    Property STRsCollection As DataTable
        Get
            Return _STRsCollection
        End Get
        Set(value As DataTable)
            _STRsCollection = value
        End Set
    End Property


    Property SessionPath As String
        Get
            Return _SessionPath
        End Get
        Set(value As String)
            _SessionPath = value
        End Set
    End Property

End Class

''' <summary>
''' One item row of a physical stock check, linked to its header only through the PCheckID and
''' ShopID values the caller sets; nothing checks them against the PhysicalInventoryChecks instance
''' whose list holds the row.
''' </summary>
Public Class PhysicalInventoryItems

    ''' <summary>
    ''' PCheckItemsID is a Long while PCheckID and the other IDs are Integer, so the item's own ID
    ''' can exceed Integer.MaxValue but the IDs it refers to cannot.
    ''' </summary>
    Private _PCheckItemsID As Long
    Private _PCheckID As Integer
    Private _ShopID As Integer
    ''' <summary>
    ''' SystemQuantity and PhysicalQuantity are Double, so fractional quantities are kept; nothing
    ''' here computes their difference or derives Amount from them.
    ''' </summary>
    Private _SystemQuantity As Double
    Private _PhysicalQuantity As Double
    Private _ChargedTo As String
    Private _Comments As String
    ''' <summary>
    ''' ProductPrice, OtherDiscountAmount, MemDiscountAmount and CostPrice are Integer while Amount
    ''' is Double, so these prices hold only whole values; a Double converted with CInt rounds half
    ''' to even, so 12.5 becomes 12 and 13.5 becomes 14.
    ''' </summary>
    Private _ProductPrice As Integer
    Private _OtherDiscountID As Integer
    Private _OtherDiscountAmount As Integer
    Private _MemDiscountAmount As Integer
    Private _ProductItemID As Integer
    Private _DisplayItem As Boolean
    Private _CostPrice As Integer
    ''' <summary>
    ''' Flag is a free string; no allowed values are defined or checked here.
    ''' </summary>
    Private _Flag As String
    Private _Amount As Double

    Public Property Amount As Double
        Get
            Return _Amount
        End Get
        Set(value As Double)
            _Amount = value
        End Set
    End Property

    Property PCheckItemsID() As Long
        Get
            Return _PCheckItemsID
        End Get
        Set(ByVal value As Long)
            _PCheckItemsID = value
        End Set
    End Property

    Property PCheckID() As Integer
        Get
            Return _PCheckID
        End Get
        Set(ByVal value As Integer)
            _PCheckID = value
        End Set
    End Property

    Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property

    Property SystemQuantity() As Double
        Get
            Return _SystemQuantity
        End Get
        Set(ByVal value As Double)
            _SystemQuantity = value
        End Set
    End Property

    Property PhysicalQuantity() As Double
        Get
            Return _PhysicalQuantity
        End Get
        Set(ByVal value As Double)
            _PhysicalQuantity = value
        End Set
    End Property

    Property ChargedTo() As String
        Get
            Return _ChargedTo
        End Get
        Set(ByVal value As String)
            _ChargedTo = value
        End Set
    End Property

    Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property

    Property ProductPrice() As Integer
        Get
            Return _ProductPrice
        End Get
        Set(ByVal value As Integer)
            _ProductPrice = value
        End Set
    End Property

    Property OtherDiscountID() As Integer
        Get
            Return _OtherDiscountID
        End Get
        Set(ByVal value As Integer)
            _OtherDiscountID = value
        End Set
    End Property

    Property OtherDiscountAmount() As Integer
        Get
            Return _OtherDiscountAmount
        End Get
        Set(ByVal value As Integer)
            _OtherDiscountAmount = value
        End Set
    End Property

    Property MemDiscountAmount() As Integer
        Get
            Return _MemDiscountAmount
        End Get
        Set(ByVal value As Integer)
            _MemDiscountAmount = value
        End Set
    End Property

    Property ProductItemID() As Integer
        Get
            Return _ProductItemID
        End Get
        Set(ByVal value As Integer)
            _ProductItemID = value
        End Set
    End Property

    Property DisplayItem() As Boolean
        Get
            Return _DisplayItem
        End Get
        Set(ByVal value As Boolean)
            _DisplayItem = value
        End Set
    End Property

    Public Property CostPrice As Integer
        Get
            Return _CostPrice
        End Get
        Set(value As Integer)
            _CostPrice = value
        End Set
    End Property

    Public Property Flag As String
        Get
            Return _Flag
        End Get
        Set(value As String)
            _Flag = value
        End Set
    End Property

End Class

''' <summary>
''' Header of a sale or return whose lines sit in ListOfSaleItems and whose kind is held in
''' TransactionType. GrossTotal, the discounts, AdjustmentAmount, VATAmount, NetTotal, CashAmount,
''' CreditCardAmount and BalanceAmount are stored exactly as assigned, so the code that fills them
''' keeps them consistent with each other and with the lines.
''' </summary>
Public Class SaleAndReturn
    Private _POSInvoiceNo As String
    Private _Shop As Shop
    Private _UserInfo As SecurityUser
    Private _Employee As ShopEmployee
    Private _SaleID As Integer
    Private _SaleDateTime As Date
    Private _Customer As Customer
    Private _CreditCard As CreditCard
    Private _TransactionType As Utility.Utility.EnumSaleTransactionType
    Private _GrossTotal As Double
    Private _CustomerDiscount As Double
    Private _MarketingDiscount As Double
    Private _AdjustmentAmount As Double
    Private _VATAmount As Double
    Private _CashAmount As Double
    Private _CreditCardAmount As Double
    Private _BalanceAmount As Double
    Private _NetTotal As Double
    Private _Comments As String
    Private _ActivityLog As ActivityLog
    Private _ListOfSaleItems As List(Of SaleAndReturnItems)
    Private _HoldingSaleID As Integer
    Private _CustomerShopID As Integer
    ''' <summary>
    ''' Setting _AllowCutPieceDiscount to False repeats the Boolean default; _NoOfCopies has no
    ''' initialiser and starts at 0.
    ''' </summary>
    Private _AllowCutPieceDiscount As Boolean = False
    Private _NoOfCopies As Integer
    ''' <summary>
    ''' _ExternalRefType and _ExternalRefID start as empty strings rather than Nothing, so calling
    ''' string methods on them before assignment does not throw, while the same call on POSInvoiceNo
    ''' or Comments would.
    ''' </summary>
    Private _ExternalRefType As String = ""
    Private _ExternalRefID As String = ""

    ''' <summary>
    ''' Creates every reference-typed member except the strings, so callers can set properties on
    ''' Shop, Customer, CreditCard, UserInfo, Employee and ActivityLog and add to ListOfSaleItems
    ''' without creating them first; the setters still accept Nothing, which would undo this.
    ''' </summary>
    Public Sub New()
        Me._Shop = New Shop
        Me._Customer = New Customer
        Me._CreditCard = New CreditCard
        Me._UserInfo = New SecurityUser
        Me._Employee = New ShopEmployee
        ' The list starts empty, so a sale with no lines has a Count of 0 rather than a Nothing
        ' list.
        Me._ListOfSaleItems = New List(Of SaleAndReturnItems)
        Me._ActivityLog = New ActivityLog
    End Sub

    Public Property POSInvoiceNo() As String
        Get
            Return Me._POSInvoiceNo
        End Get
        Set(value As String)
            Me._POSInvoiceNo = value
        End Set
    End Property

    Property Shop() As Shop
        Get
            Return Me._Shop
        End Get
        Set(ByVal value As Shop)
            Me._Shop = value
        End Set
    End Property

    Property UserInfo() As SecurityUser
        Get
            Return Me._UserInfo
        End Get
        Set(ByVal value As SecurityUser)
            Me._UserInfo = value
        End Set
    End Property

    Property Employee() As ShopEmployee
        Get
            Return Me._Employee
        End Get
        Set(ByVal value As ShopEmployee)
            Me._Employee = value
        End Set
    End Property

    Property SaleID() As Integer
        Get
            Return Me._SaleID
        End Get
        Set(ByVal value As Integer)
            Me._SaleID = value
        End Set
    End Property

    Property SaleDateTime() As Date
        Get
            Return Me._SaleDateTime
        End Get
        Set(ByVal value As Date)
            Me._SaleDateTime = value
        End Set
    End Property

    Property Customer() As Customer
        Get
            Return Me._Customer
        End Get
        Set(ByVal value As Customer)
            Me._Customer = value
        End Set
    End Property

    Property CreditCard() As CreditCard
        Get
            Return Me._CreditCard
        End Get
        Set(ByVal value As CreditCard)
            Me._CreditCard = value
        End Set
    End Property

    ''' <summary>
    ''' TransactionType holds the enum's zero value until assigned, whether or not the enum names a
    ''' member with that value.
    ''' </summary>
    Property TransactionType() As Utility.Utility.EnumSaleTransactionType
        Get
            Return Me._TransactionType
        End Get
        Set(ByVal value As Utility.Utility.EnumSaleTransactionType)
            Me._TransactionType = value
        End Set
    End Property

    Property GrossTotal() As Double
        Get
            Return Me._GrossTotal
        End Get
        Set(ByVal value As Double)
            Me._GrossTotal = value
        End Set
    End Property

    Property CustomerDiscount() As Double
        Get
            Return Me._CustomerDiscount
        End Get
        Set(ByVal value As Double)
            Me._CustomerDiscount = value
        End Set
    End Property

    Property MarketingDiscount() As Double
        Get
            Return Me._MarketingDiscount
        End Get
        Set(ByVal value As Double)
            Me._MarketingDiscount = value
        End Set
    End Property

    Property AdjustmentAmount() As Double
        Get
            Return Me._AdjustmentAmount
        End Get
        Set(ByVal value As Double)
            Me._AdjustmentAmount = value
        End Set
    End Property

    Property VATAmount() As Double
        Get
            Return Me._VATAmount
        End Get
        Set(ByVal value As Double)
            Me._VATAmount = value
        End Set
    End Property

    Property CashAmount() As Double
        Get
            Return Me._CashAmount
        End Get
        Set(ByVal value As Double)
            Me._CashAmount = value
        End Set
    End Property

    Property CreditCardAmount() As Double
        Get
            Return Me._CreditCardAmount
        End Get
        Set(ByVal value As Double)
            Me._CreditCardAmount = value
        End Set
    End Property
    Property BalanceAmount() As Double
        Get
            Return Me._BalanceAmount
        End Get
        Set(ByVal value As Double)
            Me._BalanceAmount = value
        End Set
    End Property

    Property NetTotal() As Double
        Get
            Return Me._NetTotal
        End Get
        Set(ByVal value As Double)
            Me._NetTotal = value
        End Set
    End Property

    Property Comments() As String
        Get
            Return Me._Comments
        End Get
        Set(ByVal value As String)
            Me._Comments = value
        End Set
    End Property

    Property ActivityLog() As ActivityLog
        Get
            Return Me._ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            Me._ActivityLog = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the list object itself, so lines added through it belong to this sale;
    ''' assigning a new list replaces every existing line at once.
    ''' </summary>
    Property ListOfSaleItems() As List(Of SaleAndReturnItems)
        Get
            Return Me._ListOfSaleItems
        End Get
        Set(ByVal value As List(Of SaleAndReturnItems))
            Me._ListOfSaleItems = value
        End Set
    End Property

    ''' <summary>
    ''' HoldingSaleID and CustomerShopID are 0 until assigned, and nothing here treats 0 as a
    ''' special value.
    ''' </summary>
    Property HoldingSaleID() As Integer
        Get
            Return Me._HoldingSaleID
        End Get
        Set(ByVal value As Integer)
            Me._HoldingSaleID = value
        End Set
    End Property

    Property CustomerShopID() As Integer
        Get
            Return Me._CustomerShopID
        End Get
        Set(ByVal value As Integer)
            Me._CustomerShopID = value
        End Set
    End Property

    Public Property AllowCutPieceDiscount As Boolean
        Get
            Return _AllowCutPieceDiscount
        End Get
        Set(value As Boolean)
            _AllowCutPieceDiscount = value
        End Set
    End Property

    Public Property NoOfCopies As Integer
        Get
            Return _NoOfCopies
        End Get
        Set(value As Integer)
            _NoOfCopies = value
        End Set
    End Property

    Public Property ExternalRefID As String
        Get
            Return _ExternalRefID
        End Get
        Set(value As String)
            _ExternalRefID = value
        End Set
    End Property


    Public Property ExternalRefType As String
        Get
            Return _ExternalRefType
        End Get
        Set(value As String)
            _ExternalRefType = value
        End Set
    End Property

End Class

''' <summary>
''' One line of a sale or return; its detail ID, product ID, quantity and prices are fixed by the
''' only constructor and exposed read-only, so changing them means building a new item, while VAT,
''' cost, the discounts, the batch number and Con_Factor stay settable.
''' </summary>
Public Class SaleAndReturnItems
    Private _SaleDetailID As Integer
    Private _ProductItemID As Integer
    Private _RetailPrice As Double
    Private _TaggedPrice As Double
    Private _Qty As Double

    Private _VATValue As Double
    Private _AvgCost As Double
    Private _ProductUnitDiscount As Double
    Private _ProductDiscountID As Double
    Private _CustomerDiscountPerUnit As Double
    Private _MarketingDiscountOnProduct As Double
    Private _AdjustmentOnProduct As Double
    Private _ProductBatchNo As String
    Private _Con_Factor As Double

    ''' <summary>
    ''' There is no parameterless constructor, so every item is built here. RetailPrice is copied
    ''' only when UnitPrice is positive and otherwise stays 0: New(1, 42, 3, 150) gives 150, while
    ''' New(1, 42, 3) or a UnitPrice of -5 gives 0. TagedPrice is copied as given, including
    ''' negative values, and Qty is not checked, so zero or negative quantities are stored.
    ''' </summary>
    Public Sub New(ByVal intSaleDetailID As Integer, ByVal SKUID As Integer, ByVal Qty As Double, Optional ByVal UnitPrice As Double = 0, Optional ByVal TagedPrice As Double = 0)
        Me._SaleDetailID = intSaleDetailID
        Me._ProductItemID = SKUID
        Me._Qty = Qty
        If UnitPrice > 0 Then
            Me._RetailPrice = UnitPrice
        End If
        Me._TaggedPrice = TagedPrice
    End Sub

    Public ReadOnly Property SaleDetailID() As Integer
        Get
            Return Me._SaleDetailID
        End Get
    End Property

    Public ReadOnly Property ProductItemID() As Integer
        Get
            Return Me._ProductItemID
        End Get
    End Property

    Public ReadOnly Property RetailPrice() As Double
        Get
            Return Me._RetailPrice
        End Get
    End Property

    Public ReadOnly Property TaggedPrice() As Double
        Get
            Return Me._TaggedPrice
        End Get
    End Property

    Public ReadOnly Property Qty() As Double
        Get
            Return Me._Qty
        End Get
    End Property

    Public Property VATValue() As Double
        Get
            Return Me._VATValue
        End Get
        Set(ByVal value As Double)
            Me._VATValue = value
        End Set
    End Property

    Public Property AvgCost() As Double
        Get
            Return Me._AvgCost
        End Get
        Set(ByVal value As Double)
            Me._AvgCost = value
        End Set
    End Property

    Public Property ProductUnitDiscount() As Double
        Get
            Return Me._ProductUnitDiscount
        End Get
        Set(ByVal value As Double)
            Me._ProductUnitDiscount = value
        End Set
    End Property

    ''' <summary>
    ''' ProductDiscountID is a Double even though the other IDs here are Integer; an Integer ID
    ''' assigned to it widens without loss.
    ''' </summary>
    Public Property ProductDiscountID() As Double
        Get
            Return Me._ProductDiscountID
        End Get
        Set(ByVal value As Double)
            Me._ProductDiscountID = value
        End Set
    End Property

    Public Property CustomerDiscountPerUnit() As Double
        Get
            Return Me._CustomerDiscountPerUnit
        End Get
        Set(ByVal value As Double)
            Me._CustomerDiscountPerUnit = value
        End Set
    End Property

    Public Property MarketingDiscountOnProduct() As Double
        Get
            Return Me._MarketingDiscountOnProduct
        End Get
        Set(ByVal value As Double)
            Me._MarketingDiscountOnProduct = value
        End Set
    End Property

    Public Property AdjustmentOnProduct() As Double
        Get
            Return Me._AdjustmentOnProduct
        End Get
        Set(ByVal value As Double)
            Me._AdjustmentOnProduct = value
        End Set
    End Property

    Public Property ProductBatchNo() As String
        Get
            Return Me._ProductBatchNo
        End Get
        Set(ByVal value As String)
            Me._ProductBatchNo = value
        End Set
    End Property

    ''' <summary>
    ''' Con_Factor starts at 0 and is not applied to Qty or to any price in this class.
    ''' </summary>
    Public Property Con_Factor() As Double
        Get
            Return Me._Con_Factor
        End Get
        Set(ByVal value As Double)
            Me._Con_Factor = value
        End Set
    End Property


End Class

''' <summary>
''' Has no members, so an instance carries no data beyond its type.
''' </summary>
Public Class ShopAccountClosing


End Class

''' <summary>
''' One shop account entry. It refers to SaleID, MemberID, ErfID, EntityID and CustomerOrderID, all
''' Integers that default to 0, and ShopAccountsList lets one instance carry further entries of the
''' same type.
''' </summary>
Public Class ShopAccountTransaction
    Private _AccountRecordID As Integer
    Private _ShopID As Integer
    Private _AccountID As Integer
    Private _TransactionDate As Date
    Private _Amount As Double
    Private _Comments As String
    Private _SaleID As Integer
    ''' <summary>
    ''' _CCCommission is a Double, but the CCCommission property reads and writes Integer, so only
    ''' whole values reach it through the property.
    ''' </summary>
    Private _CCCommission As Double
    Private _CreditFor As String
    Private _MemberID As Integer
    Private _ErfID As Integer
    Private _TransactionEntity As String
    Private _EntityID As Integer
    Private _TransactionTime As DateTime
    Private _PosCode As String
    Private _CustomerOrderID As Integer
    Private _IsCreditSales As Boolean

    ''' <summary>
    ''' Starts as Nothing, so ShopAccountsList must be given a list before entries are added to it.
    ''' </summary>
    Private _ShopAccountsList As List(Of ShopAccountTransaction)
    Private _ActivityLog As New ActivityLog

    Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Property AccountRecordID() As Integer
        Get
            Return _AccountRecordID
        End Get
        Set(ByVal value As Integer)
            _AccountRecordID = value
        End Set
    End Property

    Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property

    Property AccountID() As Integer
        Get
            Return _AccountID
        End Get
        Set(ByVal value As Integer)
            _AccountID = value
        End Set
    End Property

    Property TransactionDate() As Date
        Get
            Return _TransactionDate
        End Get
        Set(ByVal value As Date)
            _TransactionDate = value
        End Set
    End Property

    Property Amount() As Double
        Get
            Return _Amount
        End Get
        Set(ByVal value As Double)
            _Amount = value
        End Set
    End Property

    Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property

    Property SaleID() As Integer
        Get
            Return _SaleID
        End Get
        Set(ByVal value As Integer)
            _SaleID = value
        End Set
    End Property

    ''' <summary>
    ''' The setter widens the Integer into the Double field and the getter converts it back with
    ''' CInt, so values round-trip unchanged: 25 is stored as 25.0 and read back as 25. A fractional
    ''' commission must be converted before it is assigned; CInt(2.5) gives 2 and CInt(3.5) gives 4.
    ''' </summary>
    Property CCCommission() As Integer
        Get
            Return CInt(_CCCommission)
        End Get
        Set(ByVal value As Integer)
            _CCCommission = value
        End Set
    End Property

    Property CreditFor() As String
        Get
            Return _CreditFor
        End Get
        Set(ByVal value As String)
            _CreditFor = value
        End Set
    End Property

    Property MemberID() As Integer
        Get
            Return _MemberID
        End Get
        Set(ByVal value As Integer)
            _MemberID = value
        End Set
    End Property

    Property ErfID() As Integer
        Get
            Return _ErfID
        End Get
        Set(ByVal value As Integer)
            _ErfID = value
        End Set
    End Property

    Property TransactionEntity() As String
        Get
            Return _TransactionEntity
        End Get
        Set(ByVal value As String)
            _TransactionEntity = value
        End Set
    End Property

    Property EntityID() As Integer
        Get
            Return _EntityID
        End Get
        Set(ByVal value As Integer)
            _EntityID = value
        End Set
    End Property

    ''' <summary>
    ''' TransactionTime and TransactionDate are both System.DateTime, and nothing here keeps their
    ''' date parts equal.
    ''' </summary>
    Property TransactionTime() As DateTime
        Get
            Return _TransactionTime
        End Get
        Set(ByVal value As DateTime)
            _TransactionTime = value
        End Set
    End Property
    Property PosCode() As String
        Get
            Return _PosCode
        End Get
        Set(ByVal value As String)
            _PosCode = value
        End Set
    End Property
    Property CustomerOrderID() As Integer
        Get
            Return _CustomerOrderID
        End Get
        Set(ByVal value As Integer)
            _CustomerOrderID = value
        End Set
    End Property
    ''' <summary>
    ''' IsCreditSales is False until set.
    ''' </summary>
    Property IsCreditSales() As Boolean
        Get
            Return _IsCreditSales
        End Get
        Set(ByVal value As Boolean)
            _IsCreditSales = value
        End Set
    End Property

    Property ShopAccountsList() As List(Of ShopAccountTransaction)
        Get
            Return _ShopAccountsList
        End Get
        Set(ByVal value As List(Of ShopAccountTransaction))
            _ShopAccountsList = value
        End Set
    End Property
End Class

''' <summary>
''' A dated balance record for a shop with opening, closing and cash difference amounts; nothing
''' here derives ClosingBalance or CashDifference from OpeningBalance or from any other value.
''' </summary>
Public Class ShopOpeningBalance
    Private _ShopOpenBalanceID As Integer
    Private _Dated As Date
    Private _OpeningBalance As Double
    ''' <summary>
    ''' DailyTransactionClosed is an Integer, not a Boolean, so any whole number can be stored; no
    ''' meaning for particular values is defined here.
    ''' </summary>
    Private _DailyTransactionClosed As Integer
    Private _ShopID As Integer
    Private _CashDifference As Double
    Private _ClosingBalance As Double
    Private _Comments As String
    ''' <summary>
    ''' FranchiseClosingPayableToHO is an Integer while the other amounts are Double, so it holds
    ''' only whole amounts; a Double passed through CInt is rounded half to even.
    ''' </summary>
    Private _FranchiseClosingPayableToHO As Integer
    Private _TransactionTime As DateTime
    ''' <summary>
    ''' SDRRefID is an Integer, while ModelDailyCashFlow and ModelPOSClosing carry SDRID as a
    ''' String, so copying between them needs an explicit conversion that fails on text that is not
    ''' numeric.
    ''' </summary>
    Private _SDRRefID As Integer
    ''' <summary>
    ''' IsValidToCloseAccount starts as False, and nothing in this class computes it.
    ''' </summary>
    Private _IsValidToCloseAccount As Boolean
    Private _ActivityLog As New ActivityLog

    Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Property ShopOpenBalanceID() As Integer
        Get
            Return _ShopOpenBalanceID
        End Get
        Set(ByVal value As Integer)
            _ShopOpenBalanceID = value
        End Set
    End Property

    Property Dated() As Date
        Get
            Return _Dated
        End Get
        Set(ByVal value As Date)
            _Dated = value
        End Set
    End Property

    Property OpeningBalance() As Double
        Get
            Return _OpeningBalance
        End Get
        Set(ByVal value As Double)
            _OpeningBalance = value
        End Set
    End Property

    Property DailyTransactionClosed() As Integer
        Get
            Return _DailyTransactionClosed
        End Get
        Set(ByVal value As Integer)
            _DailyTransactionClosed = value
        End Set
    End Property

    Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property

    Property CashDifference() As Double
        Get
            Return _CashDifference
        End Get
        Set(ByVal value As Double)
            _CashDifference = value
        End Set
    End Property

    Property ClosingBalance() As Double
        Get
            Return _ClosingBalance
        End Get
        Set(ByVal value As Double)
            _ClosingBalance = value
        End Set
    End Property

    Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property

    Property FranchiseClosingPayableToHO() As Integer
        Get
            Return _FranchiseClosingPayableToHO
        End Get
        Set(ByVal value As Integer)
            _FranchiseClosingPayableToHO = value
        End Set
    End Property
    Property TransactionTime() As DateTime
        Get
            Return _TransactionTime
        End Get
        Set(ByVal value As DateTime)
            _TransactionTime = value
        End Set
    End Property

    Property SDRRefID() As Integer
        Get
            Return _SDRRefID
        End Get
        Set(ByVal value As Integer)
            _SDRRefID = value
        End Set
    End Property

    Property IsValidToCloseAccount() As Boolean
        Get
            Return _IsValidToCloseAccount
        End Get
        Set(ByVal value As Boolean)
            _IsValidToCloseAccount = value
        End Set
    End Property

End Class

''' <summary>
''' Header of a stock audit whose detail rows sit in StockAuditDetailList; the single
''' StockAuditDetail property is separate from that list and is not added to it. Property names
''' differ from the underscored fields: ShopStockAuditID reads _shop_stock_id, for example.
''' </summary>
Public Class ShopStockAudit
    Private _shop_stock_id As Integer
    Private _shop_id As Integer
    Private _shop_stock_no As Integer
    Private _shop_stock_date As Date
    Private _comments As String
    Private _pos_code As String
    ''' <summary>
    ''' DeletedIDs is a plain String; nothing here splits it or changes StockAuditDetailList because
    ''' of it.
    ''' </summary>
    Private _DeletedIDs As String
    Private _rowguid As Guid
    Private _ActivityLog As ActivityLog
    Private _StockAuditDetail As ShopStockAuditDetail
    ''' <summary>
    ''' Created with the instance, so the list starts empty rather than Nothing, unlike
    ''' _StockAuditDetail.
    ''' </summary>
    Private _StockAuditDetailList As New List(Of ShopStockAuditDetail)
    Public Property StockAuditDetailList() As List(Of ShopStockAuditDetail)
        Get
            Return _StockAuditDetailList
        End Get
        Set(ByVal value As List(Of ShopStockAuditDetail))
            _StockAuditDetailList = value
        End Set
    End Property

    ''' <summary>
    ''' The detail list already exists by this point because its field initialiser runs before the
    ''' constructor body, so the constructor only has to create the ActivityLog.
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
    Public Property ShopStockAuditID() As Integer
        Get
            Return _shop_stock_id
        End Get
        Set(ByVal value As Integer)
            _shop_stock_id = value
        End Set
    End Property

    Public Property ShopID() As Integer
        Get
            Return _shop_id
        End Get
        Set(ByVal value As Integer)
            _shop_id = value
        End Set
    End Property

    ''' <summary>
    ''' ShopStockAuditNo is separate from ShopStockAuditID; nothing here assigns either value or
    ''' links them.
    ''' </summary>
    Public Property ShopStockAuditNo() As Integer
        Get
            Return _shop_stock_no
        End Get
        Set(ByVal value As Integer)
            _shop_stock_no = value
        End Set
    End Property

    Public Property ShopStockAuditDate() As Date
        Get
            Return _shop_stock_date
        End Get
        Set(ByVal value As Date)
            _shop_stock_date = value
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            _comments = value
        End Set
    End Property

    Public Property POSCode() As String
        Get
            Return _pos_code
        End Get
        Set(ByVal value As String)
            _pos_code = value
        End Set
    End Property

    Public Property DeletedIDs() As String
        Get
            Return _DeletedIDs
        End Get
        Set(ByVal value As String)
            _DeletedIDs = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored object itself, so changes made through it affect any other
    ''' holder of that object.
    ''' </summary>
    Public Property StockAuditDetail() As ShopStockAuditDetail
        Get
            Return _StockAuditDetail
        End Get
        Set(ByVal value As ShopStockAuditDetail)
            _StockAuditDetail = value
        End Set
    End Property
End Class

''' <summary>
''' One product row of a stock audit, tied to its header only by the ShopStockAuditID and ShopID
''' values the caller sets; ProductRate reads and writes _unit_Price.
''' </summary>
Public Class ShopStockAuditDetail
    Private _shop_stock_Detail_ID As Integer
    Private _shop_stock_ID As Integer
    Private _shop_id As Integer
    Private _product_item_id As Integer
    Private _unit_Price As Double
    Private _system_qty As Double
    ''' <summary>
    ''' Inventory1 to Inventory4 and TotalQty are independent values; nothing here adds the four
    ''' counts into TotalQty or compares them with SystemQty, so counts of 10, 5, 0 and 2 leave
    ''' TotalQty at whatever was assigned rather than 17.
    ''' </summary>
    Private _inv_1 As Double
    Private _inv_2 As Double
    Private _inv_3 As Double
    Private _inv_4 As Double
    Private _total_qty As Double
    Private _ActivityLog As ActivityLog

    ''' <summary>
    ''' Gives each detail row its own ActivityLog, separate from the header's.
    ''' </summary>
    Public Sub New()
        _ActivityLog = New ActivityLog
    End Sub
    Public Property ShopStockDetailID() As Integer
        Get
            Return _shop_stock_Detail_ID
        End Get
        Set(ByVal value As Integer)
            _shop_stock_Detail_ID = value
        End Set
    End Property

    Public Property ShopStockAuditID() As Integer
        Get
            Return _shop_stock_ID
        End Get
        Set(ByVal value As Integer)
            _shop_stock_ID = value
        End Set
    End Property

    Public Property ShopID() As Integer
        Get
            Return _shop_id
        End Get
        Set(ByVal value As Integer)
            _shop_id = value
        End Set
    End Property

    Public Property ProductItemID() As Integer
        Get
            Return _product_item_id
        End Get
        Set(ByVal value As Integer)
            _product_item_id = value
        End Set
    End Property

    Public Property ProductRate() As Double
        Get
            Return _unit_Price
        End Get
        Set(ByVal value As Double)
            _unit_Price = value
        End Set
    End Property

    Public Property SystemQty() As Double
        Get
            Return _system_qty
        End Get
        Set(ByVal value As Double)
            _system_qty = value
        End Set
    End Property

    Public Property Inventory1() As Double
        Get
            Return _inv_1
        End Get
        Set(ByVal value As Double)
            _inv_1 = value
        End Set
    End Property

    Public Property Inventory2() As Double
        Get
            Return _inv_2
        End Get
        Set(ByVal value As Double)
            _inv_2 = value
        End Set
    End Property

    Public Property Inventory3() As Double
        Get
            Return _inv_3
        End Get
        Set(ByVal value As Double)
            _inv_3 = value
        End Set
    End Property

    Public Property Inventory4() As Double
        Get
            Return _inv_4
        End Get
        Set(ByVal value As Double)
            _inv_4 = value
        End Set
    End Property

    Public Property TotalQty() As Double
        Get
            Return _total_qty
        End Get
        Set(ByVal value As Double)
            _total_qty = value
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
End Class

''' <summary>
''' Header of a warehouse transfer built like ShopStockAudit: TransferDetailList is created empty
''' with the instance, the single TransferDetail starts as Nothing and is not part of that list,
''' DeletedIDs is a string nothing here interprets, and the constructor creates the ActivityLog.
''' </summary>
Public Class WarehouseTransfer
    Private _warehouse_transfer_id As Integer
    Private _shop_id As Integer
    Private _warehouse_transfer_no As Integer
    Private _warehouse_transfer_date As Date
    Private _comments As String
    Private _DeletedIDs As String
    Private _rowguid As Guid
    Private _ActivityLog As ActivityLog
    Private _TransferDetail As WarehouseTransferDetail
    Private _TransferDetailList As New List(Of WarehouseTransferDetail)
    ''' <summary>
    ''' The getter returns the list object itself, so rows added through it belong to this transfer;
    ''' assigning another list replaces every row.
    ''' </summary>
    Public Property TransferDetailList() As List(Of WarehouseTransferDetail)
        Get
            Return _TransferDetailList
        End Get
        Set(ByVal value As List(Of WarehouseTransferDetail))
            _TransferDetailList = value
        End Set
    End Property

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
    Public Property WarehouseTransferID() As Integer
        Get
            Return _warehouse_transfer_id
        End Get
        Set(ByVal value As Integer)
            _warehouse_transfer_id = value
        End Set
    End Property

    Public Property ShopID() As Integer
        Get
            Return _shop_id
        End Get
        Set(ByVal value As Integer)
            _shop_id = value
        End Set
    End Property

    ''' <summary>
    ''' WarehouseTransferNo and WarehouseTransferID are independent; nothing here assigns either
    ''' value or links them.
    ''' </summary>
    Public Property WarehouseTransferNo() As Integer
        Get
            Return _warehouse_transfer_no
        End Get
        Set(ByVal value As Integer)
            _warehouse_transfer_no = value
        End Set
    End Property

    Public Property WarehouseTransferDate() As Date
        Get
            Return _warehouse_transfer_date
        End Get
        Set(ByVal value As Date)
            _warehouse_transfer_date = value
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            _comments = value
        End Set
    End Property

    Public Property DeletedIDs() As String
        Get
            Return _DeletedIDs
        End Get
        Set(ByVal value As String)
            _DeletedIDs = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning TransferDetail does not add it to TransferDetailList, and the getter returns the
    ''' stored object itself rather than a copy.
    ''' </summary>
    Public Property TransferDetail() As WarehouseTransferDetail
        Get
            Return _TransferDetail
        End Get
        Set(ByVal value As WarehouseTransferDetail)
            _TransferDetail = value
        End Set
    End Property
End Class
