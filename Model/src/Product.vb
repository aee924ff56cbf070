''' <summary>
''' Product record with its sizes, combinations and items. Only ActivityLog is created on
''' construction. Sizes, Combinations, ProductItems and Product stay Nothing until assigned, so
''' check them before use.
''' </summary>
Public Class Product

    '/ tblProduct Information
    Private _productID As Integer
    ''' <summary>
    ''' Each private field below is plain storage for the property of the same name. Integer, Double
    ''' and Boolean fields start at zero or False, Date fields at Date.MinValue, and String and
    ''' object fields at Nothing.
    ''' </summary>
    Private _lineItemID As Integer
    Private _itemName As String
    Private _sortOrder As Integer
    Private _categoryID As Integer
    ''' <summary>
    ''' An integer code for gender. No set of allowed values is enforced here, so zero means "not
    ''' set" only if callers treat it that way.
    ''' </summary>
    Private _gender As Integer 'New added
    Private _averageCost As Double
    Private _productLifeType As Integer
    Private _productCode As String
    ''' <summary>
    ''' Stored apart from _productCode and _otherCode. Nothing here links the three codes or checks
    ''' that they are unique.
    ''' </summary>
    Private _productNumber As String 'New added
    Private _calendarSeasonID As Integer
    Private _technicalDetails As String
    Private _supplierID As Integer
    ''' <summary>
    ''' Held as Integer like the other type and ID fields in this block, so any whole number is
    ''' accepted.
    ''' </summary>
    Private _BasicDesigned As Integer
    Private _valueAdditionByID As Integer
    Private _productGroupID As Integer
    Private _acquireType As Integer
    Private _manufactureType As Integer
    Private _purchaseType As Integer
    Private _packagingCodeID As Integer
    Private _ageGroupsID As Integer
    ''' <summary>
    ''' Integer code. Any value is accepted here, and it is zero until set.
    ''' </summary>
    Private _status As Integer
    Private _IsDefault As Integer
    ''' <summary>
    ''' Kept as raw text. This class does not parse it or apply it to Price or CustomDiscount.
    ''' </summary>
    Private _memberDiscountCriteria As String
    Private _customDiscount As Integer
    Private _numberOfPieces As Integer
    Private _creationDate As Date
    ''' <summary>
    ''' The thumbnail and picture are two independent strings. Setting one does not fill or check
    ''' the other.
    ''' </summary>
    Private _productThumbnail As String
    Private _productPic As String
    Private _subcategoryID As Integer
    Private _costType As Integer
    Private _IsUserDefine As Boolean
    Private _otherCode As String
    Private _purConUnit As Integer
    ''' <summary>
    ''' Starts at 0 until set. Because it is a Double, dividing by it gives Infinity or NaN rather
    ''' than an error, so callers using it as a divisor should check for zero first.
    ''' </summary>
    Private _purConFactor As Double
    Private _taxAtRetailPrice As Boolean
    ''' <summary>
    ''' SaleTax and VAT are separate Double fields that both start at 0. Neither is derived from the
    ''' other.
    ''' </summary>
    Private _saleTax As Double
    Private _barcodePrint As Boolean
    Private _VAT As Double
    Private _VATType As String
    Private _Comments As String
    Private _Price As Double
    Private _OpeningDate As Date 'Opening date of the product
    ''' <summary>
    ''' A single key, unrelated by code to the _productItems list declared further down.
    ''' </summary>
    Private _ProductItemId As Integer
    ''' <summary>
    ''' Holds another instance of this same class. Nothing stops it pointing back at its owner, so
    ''' recursive walks must guard against cycles.
    ''' </summary>
    Private _product As Product
    ''' <summary>
    ''' Created at declaration, so each new Product has its own ActivityLog without any setup. The
    ''' setter can still replace it, including with Nothing.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' Reference fields. The getters hand back the same list object, so adding to or removing from
    ''' a returned list changes this product's list directly.
    ''' </summary>
    Private _sizes As List(Of Size)
    Private _combinations As List(Of Combinations)
    Private _productItems As List(Of ProductItem)
    ''' <summary>
    ''' Plain strings. Their format, such as any separator between IDs, is not defined or checked in
    ''' this class.
    ''' </summary>
    Private _deleteSizeIDs As String
    Private _deleteCombinationIDs As String
    ''' <summary>
    ''' Defaults to False, and nothing in this class reads it.
    ''' </summary>
    Private _AllowUpdateAvgCost As Boolean
    ''' <summary>
    ''' No instance is created here, so it stays Nothing until assigned.
    ''' </summary>
    Private _ReOrderLevel As ProductInventoryLevelAndBlock


    '----------Properties----------------------------------
    Public Property ProductID() As Integer
        Get
            Return _productID
        End Get
        Set(ByVal value As Integer)
            ' No range or duplicate check, so zero or a negative value is stored as given.
            _productID = value
        End Set
    End Property

    ''' <summary>
    ''' Plain integer key. It is zero until set, and nothing here checks that a matching LineItem
    ''' exists.
    ''' </summary>
    Public Property LineItemID() As Integer
        Get
            Return _lineItemID
        End Get
        Set(ByVal value As Integer)
            _lineItemID = value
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
    ''' Stored without trimming or length checks, so Nothing and an empty string are both possible.
    ''' </summary>
    Public Property ItemName() As String
        Get
            Return _itemName
        End Get
        Set(ByVal value As String)
            _itemName = value
        End Set
    End Property
    ''' <summary>
    ''' Only stored here. No collection in this class is sorted by it.
    ''' </summary>
    Public Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            _sortOrder = value
        End Set
    End Property
    Public Property CategoryID() As Integer
        Get
            Return _categoryID
        End Get
        Set(ByVal value As Integer)
            _categoryID = value
        End Set
    End Property
    Public Property Gender() As Integer
        Get
            Return _gender
        End Get
        Set(ByVal value As Integer)
            _gender = value
        End Set
    End Property
    ''' <summary>
    ''' AllowUpdateAvgCost is a separate flag, and this setter does not consult it. Any value is
    ''' stored as given.
    ''' </summary>
    Public Property AverageCost() As Double
        Get
            Return _averageCost
        End Get
        Set(ByVal value As Double)
            _averageCost = value
        End Set
    End Property
    Public Property ProductLifeType() As Integer
        Get
            Return _productLifeType
        End Get
        Set(ByVal value As Integer)
            _productLifeType = value
        End Set
    End Property
    ''' <summary>
    ''' Stored exactly as passed in. No uniqueness check, case change or trimming is applied.
    ''' </summary>
    Public Property ProductCode() As String
        Get
            Return _productCode
        End Get
        Set(ByVal value As String)
            _productCode = value
        End Set
    End Property
    Public Property ProductNumber() As String
        Get
            Return _productNumber
        End Get
        Set(ByVal value As String)
            _productNumber = value
        End Set
    End Property
    Public Property CalendarSeasonID() As Integer
        Get
            Return _calendarSeasonID
        End Get
        Set(ByVal value As Integer)
            _calendarSeasonID = value
        End Set
    End Property
    Public Property TechnicalDetails() As String
        Get
            Return _technicalDetails
        End Get
        Set(ByVal value As String)
            _technicalDetails = value
        End Set
    End Property
    ''' <summary>
    ''' A bare key with no lookup, so a zero or unknown supplier ID is accepted.
    ''' </summary>
    Public Property SupplierID() As Integer
        Get
            Return _supplierID
        End Get
        Set(ByVal value As Integer)
            _supplierID = value
        End Set
    End Property
    Public Property BasicDesigned() As Integer
        Get
            Return _BasicDesigned
        End Get
        Set(ByVal value As Integer)
            _BasicDesigned = value
        End Set
    End Property
    Public Property ValueAdditionByID() As Integer
        Get
            Return _valueAdditionByID
        End Get
        Set(ByVal value As Integer)
            _valueAdditionByID = value
        End Set
    End Property
    Public Property ProductGroupID() As Integer
        Get
            Return _productGroupID
        End Get
        Set(ByVal value As Integer)
            _productGroupID = value
        End Set
    End Property
    Public Property AcquireType() As Integer
        Get
            Return _acquireType
        End Get
        Set(ByVal value As Integer)
            _acquireType = value
        End Set
    End Property
    Public Property ManufactureType() As Integer
        Get
            Return _manufactureType
        End Get
        Set(ByVal value As Integer)
            _manufactureType = value
        End Set
    End Property
    Public Property PurchaseType() As Integer
        Get
            Return _purchaseType
        End Get
        Set(ByVal value As Integer)
            _purchaseType = value
        End Set
    End Property
    ''' <summary>
    ''' The property name ends in "Id" while the field ends in "ID". Both refer to the same value.
    ''' </summary>
    Public Property PackagingCodeId() As Integer
        Get
            Return _packagingCodeID
        End Get
        Set(ByVal value As Integer)
            _packagingCodeID = value
        End Set
    End Property
    Public Property AgeGroupsID() As Integer
        Get
            Return _ageGroupsID
        End Get
        Set(ByVal value As Integer)
            _ageGroupsID = value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            _status = value
        End Set
    End Property
    ''' <summary>
    ''' Integer, not Boolean, so values other than zero and one can be stored.
    ''' </summary>
    Public Property IsDefault() As Integer
        Get
            Return _IsDefault
        End Get
        Set(ByVal value As Integer)
            _IsDefault = value
        End Set
    End Property

    Public Property MemberDiscountCriteria() As String
        Get
            Return _memberDiscountCriteria
        End Get
        Set(ByVal value As String)
            _memberDiscountCriteria = value
        End Set
    End Property
    ''' <summary>
    ''' Integer, so whole values only, while Price and AverageCost are Double.
    ''' </summary>
    Public Property CustomDiscount() As Integer
        Get
            Return _customDiscount
        End Get
        Set(ByVal value As Integer)
            _customDiscount = value
        End Set
    End Property
    ''' <summary>
    ''' Independent of the ProductItems list, so its value need not equal that list's Count.
    ''' </summary>
    Public Property NumberOfPieces() As Integer
        Get
            Return _numberOfPieces
        End Get
        Set(ByVal value As Integer)
            _numberOfPieces = value
        End Set
    End Property
    ''' <summary>
    ''' CreationDate and OpeningDate are Date values, so they read Date.MinValue when never set.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            Return _creationDate
        End Get
        Set(ByVal value As Date)
            _creationDate = value
        End Set
    End Property
    Public Property ProductThumbnail() As String
        Get
            Return _productThumbnail
        End Get
        Set(ByVal value As String)
            _productThumbnail = value
        End Set
    End Property
    Public Property ProductPic() As String
        Get
            Return _productPic
        End Get
        Set(ByVal value As String)
            _productPic = value
        End Set
    End Property
    Public Property SubCategoryID() As Integer
        Get
            Return _subcategoryID
        End Get
        Set(ByVal value As Integer)
            _subcategoryID = value
        End Set
    End Property
    Public Property CostType() As Integer
        Get
            Return _costType
        End Get
        Set(ByVal value As Integer)
            _costType = value
        End Set
    End Property
    ''' <summary>
    ''' Separate from CreationDate. Nothing checks the order of the two dates.
    ''' </summary>
    Public Property OpeningDate() As Date
        Get
            Return _OpeningDate
        End Get
        Set(ByVal value As Date)
            _OpeningDate = value
        End Set
    End Property

    ''' <summary>
    ''' False until set. No other member in this class reads it.
    ''' </summary>
    Public Property IsUserDefine() As Boolean
        Get
            Return _IsUserDefine
        End Get
        Set(ByVal value As Boolean)
            _IsUserDefine = value
        End Set
    End Property
    ''' <summary>
    ''' Another free-text code, stored as given alongside ProductCode and ProductNumber.
    ''' </summary>
    Public Property OtherCode() As String
        Get
            Return _otherCode
        End Get
        Set(ByVal value As String)
            _otherCode = value
        End Set
    End Property
    ''' <summary>
    ''' PurConUnit and PurConFactor are stored independently, and no conversion is applied to either
    ''' here.
    ''' </summary>
    Public Property PurConUnit() As Integer
        Get
            Return _purConUnit
        End Get
        Set(ByVal value As Integer)
            _purConUnit = value
        End Set
    End Property
    Public Property PurConFactor() As Double
        Get
            Return _purConFactor
        End Get
        Set(ByVal value As Double)
            _purConFactor = value
        End Set
    End Property
    ''' <summary>
    ''' TaxAtRetailPrice, SaleTax, VAT and VATType are stored as given. Nothing in this class
    ''' computes tax from Price.
    ''' </summary>
    Public Property TaxAtRetailPrice() As Boolean
        Get
            Return _taxAtRetailPrice
        End Get
        Set(ByVal value As Boolean)
            _taxAtRetailPrice = value
        End Set
    End Property
    Public Property SaleTax() As Double
        Get
            Return _saleTax
        End Get
        Set(ByVal value As Double)
            _saleTax = value
        End Set
    End Property
    ''' <summary>
    ''' A stored flag only. This class performs no printing based on it.
    ''' </summary>
    Public Property BarcodePrint() As Boolean
        Get
            Return _barcodePrint
        End Get
        Set(ByVal value As Boolean)
            _barcodePrint = value
        End Set
    End Property
    Public Property VAT() As Double
        Get
            Return _VAT
        End Get
        Set(ByVal value As Double)
            _VAT = value
        End Set
    End Property
    Public Property VATType() As String
        Get
            Return _VATType
        End Get
        Set(ByVal value As String)
            _VATType = value
        End Set
    End Property
    ''' <summary>
    ''' Accepts zero and negative values, and no tax or discount is applied on the way in or out.
    ''' </summary>
    Public Property Price() As Double
        Get
            Return _Price
        End Get
        Set(ByVal value As Double)
            _Price = value
        End Set
    End Property
    ''' <summary>
    ''' A single integer kept apart from the ProductItems list. Changing the list does not change
    ''' it.
    ''' </summary>
    Public Property ProductItemId() As Integer
        Get
            Return _ProductItemId
        End Get
        Set(ByVal value As Integer)
            _ProductItemId = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored instance itself, so changes made through the returned object affect this
    ''' product's log.
    ''' </summary>
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the stored reference, not a copy. Editing the returned Product edits the
    ''' one held here.
    ''' </summary>
    Public Property Product() As Product
        Get
            Return _product
        End Get
        Set(ByVal value As Product)
            _product = value
        End Set
    End Property
    ''' <summary>
    ''' The three lists below are not created by this class, so they are Nothing until assigned.
    ''' </summary>
    Public Property Sizes() As List(Of Size)
        Get
            Return _sizes
        End Get
        Set(ByVal value As List(Of Size))
            _sizes = value
        End Set
    End Property
    
    ''' <summary>
    ''' The element type and the property share the name Combinations. Inside this class the name
    ''' refers to the property, and in the type argument it refers to the type.
    ''' </summary>
    Public Property Combinations() As List(Of Combinations)
        Get
            Return _combinations
        End Get
        Set(ByVal value As List(Of Combinations))
            _combinations = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning a list stores that reference. Later changes the caller makes to the same list show
    ''' up here.
    ''' </summary>
    Public Property ProductItems() As List(Of ProductItem)
        Get
            Return _productItems
        End Get
        Set(ByVal value As List(Of ProductItem))
            _productItems = value
        End Set
    End Property
    ''' <summary>
    ''' IDs to delete are held as one string each, separate from the Sizes and Combinations lists.
    ''' Removing an entry from a list does not fill these.
    ''' </summary>
    Public Property DeleteSizeIDs() As String
        Get
            Return _deleteSizeIDs
        End Get
        Set(ByVal value As String)
            _deleteSizeIDs = value
        End Set
    End Property
    ''' <summary>
    ''' Like DeleteSizeIDs, this is filled only by assignment. Setting Combinations does not change
    ''' it.
    ''' </summary>
    Public Property DeleteCombinationIDs() As String
        Get
            Return _deleteCombinationIDs
        End Get
        Set(ByVal value As String)
            _deleteCombinationIDs = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False. Setting it has no effect on AverageCost within this class.
    ''' </summary>
    Public Property AllowUpdateAvgCost() As Boolean
        Get
            Return _AllowUpdateAvgCost
        End Get
        Set(ByVal value As Boolean)
            _AllowUpdateAvgCost = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns Nothing until a value is assigned, so callers must check before reading
    ''' its members.
    ''' </summary>
    Public Property ReOrderLevel() As ProductInventoryLevelAndBlock
        Get
            Return _ReOrderLevel
        End Get
        Set(ByVal value As ProductInventoryLevelAndBlock)
            _ReOrderLevel = value
        End Set
    End Property
End Class
