''' <summary>
''' Carries all settings of one discount scheme: identity and code, amount and type, validity dates
''' and times, and day, shop and product selections. It can also hold working DataTables that a
''' caller attaches. Every value sits in a private field behind a read/write property, with no
''' validation and no logic linking fields. Any rule tying IsAllTime to the start and end times, or
''' IsAllDays to the selected days, is not enforced here. Field initializers create ActivityLog and
''' Shop for each instance, while DtProducts and DtShops stay Nothing until assigned.
''' </summary>
Public Class Discount
    Private _DiscountID As Integer
    Private _DiscountName As String
    Private _DiscountCode As String
    ''' <summary>
    ''' Double, so a duration may be fractional; this class fixes no unit and does not derive it
    ''' from the start and end dates.
    ''' </summary>
    Private _DiscountDuration As Double
    Private _Discountstartdate As Date
    Private _DiscountEndDate As Date
    Private _SortOrder As Integer
    ''' <summary>
    ''' The discount value itself, a Double starting at 0; this class never reads DiscountType or
    ''' DiscountCategory to decide how it is applied.
    ''' </summary>
    Private _Discount As Double
    Private _DiscountType As String
    Private _WhichProducts As String
    Private _Comments As String
    Private _DiscountCategory As String
    Private _WhichShops As String
    ''' <summary>
    ''' Stored as an Integer but exposed through the String property IsReadOnly, so every read and
    ''' write goes through Visual Basic's implicit conversion between the two.
    ''' </summary>
    Private _ReadOnly As Integer
    Private _MktApplicableFor As String
    ''' <summary>
    ''' Kept as Date fields apart from the start and end dates; this class never merges a date with
    ''' a time, and all four start at Date.MinValue.
    ''' </summary>
    Private _DiscountStartTime As Date
    Private _DiscountEndTime As Date
    Private _IsAllTime As Boolean
    Private _IsAllDays As Boolean
    Private _DaysofWeeks As String
    Private _ChargeTo As String
    Private _SelectedDaysIDs As String
    ''' <summary>
    ''' These selection fields are Strings holding whatever list text the caller builds; none is
    ''' split, trimmed or checked here, and each is Nothing until set.
    ''' </summary>
    Private _ListOfSelectedShopId As String
    Private _ListOfSelectedProductIDs As String
    Private _ListOfSelectedDiscIDs As String
    Private _ListOfSelectedpDisTypeIDs As String
    Private _ListOfSelectedProductDisc As String
    Private _ListOfSelectedProductDiscType As String
    ''' <summary>
    ''' Long, unlike the Integer DiscountID, so it can hold values beyond Integer range; nothing
    ''' keeps the two IDs in agreement.
    ''' </summary>
    Private _SelectedDiscID As Long
    ''' <summary>
    ''' Integer with no meaning assigned in this class; callers decide what each value selects.
    ''' </summary>
    Private _DiscCase As Integer
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' Created with New Shop for each Discount so Shop members can be set right away; it is
    ''' separate from the shop-ID strings above.
    ''' </summary>
    Private _Shop As New Shop
    ''' <summary>
    ''' These DataTable references start as Nothing, so callers must assign a table before reading
    ''' its rows.
    ''' </summary>
    Private _DtProducts As DataTable
    Private _DtShops As DataTable
    ''' <summary>
    ''' Defaults to False, and nothing in this class resets it, so a caller that sets it must clear
    ''' it again.
    ''' </summary>
    Private _ClearGridPressed As Boolean

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property DiscountID() As Integer
        Get
            Return _DiscountID
        End Get
        Set(ByVal value As Integer)
            _DiscountID = value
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
    Public Property DiscountName() As String
        Get
            Return _DiscountName
        End Get
        Set(ByVal value As String)
            _DiscountName = value
        End Set
    End Property
    Public Property DiscountCode() As String
        Get
            Return _DiscountCode
        End Get
        Set(ByVal value As String)
            _DiscountCode = value
        End Set
    End Property
    Public Property DiscountDuration() As Double
        Get
            Return _DiscountDuration
        End Get
        Set(ByVal value As Double)
            _DiscountDuration = value
        End Set
    End Property
    Public Property Discountstartdate() As Date
        Get
            Return _Discountstartdate
        End Get
        Set(ByVal value As Date)
            _Discountstartdate = value
        End Set
    End Property
    Public Property DiscountEndDate() As Date
        Get
            Return _DiscountEndDate
        End Get
        Set(ByVal value As Date)
            _DiscountEndDate = value
        End Set
    End Property
    Public Property SortOrder() As Integer
        Get
            Return _SortOrder
        End Get
        Set(ByVal value As Integer)
            _SortOrder = value
        End Set
    End Property
  
    Public Property DiscountType() As String
        Get
            Return _DiscountType
        End Get
        Set(ByVal value As String)
            _DiscountType = value
        End Set
    End Property
    ''' <summary>
    ''' The public name ChargedTo reads and writes the field _ChargeTo.
    ''' </summary>
    Public Property ChargedTo() As String
        Get
            Return _ChargeTo
        End Get
        Set(ByVal value As String)
            _ChargeTo = value
        End Set
    End Property

    Public Property WhichProducts() As String
        Get
            Return _WhichProducts
        End Get
        Set(ByVal value As String)
            _WhichProducts = value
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
    Public Property DiscountCategory() As String
        Get
            Return _DiscountCategory
        End Get
        Set(ByVal value As String)
            _DiscountCategory = value
        End Set
    End Property
    Public Property WhichShops() As String
        Get
            Return _WhichShops
        End Get
        Set(ByVal value As String)
            _WhichShops = value
        End Set
    End Property
    ''' <summary>
    ''' The getter turns the Integer field into its decimal text, so 1 becomes "1"; the setter
    ''' converts text back to an Integer, so text that is not numeric raises InvalidCastException.
    ''' </summary>
    Public Property IsReadOnly() As String
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As String)
            _ReadOnly = value
        End Set
    End Property
    Public Property MktApplicableFor() As String
        Get
            Return _MktApplicableFor
        End Get
        Set(ByVal value As String)
            _MktApplicableFor = value
        End Set
    End Property
    Public Property DiscountStartTime() As Date
        Get
            Return _DiscountStartTime
        End Get
        Set(ByVal value As Date)
            _DiscountStartTime = value
        End Set
    End Property
    Public Property DiscountEndTime() As Date
        Get
            Return _DiscountEndTime
        End Get
        Set(ByVal value As Date)
            _DiscountEndTime = value
        End Set
    End Property
    Public Property IsAllTime() As Boolean
        Get
            Return _IsAllTime
        End Get
        Set(ByVal value As Boolean)
            _IsAllTime = value
        End Set
    End Property
    Public Property ClearGridPressed() As Boolean
        Get
            Return _ClearGridPressed
        End Get
        Set(ByVal value As Boolean)
            _ClearGridPressed = value
        End Set
    End Property
    Public Property IsAllDays() As Boolean
        Get
            Return _IsAllDays
        End Get
        Set(ByVal value As Boolean)
            _IsAllDays = value
        End Set
    End Property
    Public Property DaysofWeeks() As String
        Get
            Return _DaysofWeeks
        End Get
        Set(ByVal value As String)
            _DaysofWeeks = value
        End Set
    End Property
    Public Property SelectedDiscID() As Long
        Get
            Return _SelectedDiscID
        End Get
        Set(ByVal value As Long)
            _SelectedDiscID = value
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
    Public Property ListOfSelectedShopId() As String
        Get
            Return _ListOfSelectedShopId
        End Get
        Set(ByVal value As String)
            _ListOfSelectedShopId = value
        End Set
    End Property
    Public Property ListOfSelectedProductIDs() As String
        Get
            Return _ListOfSelectedProductIDs
        End Get
        Set(ByVal value As String)
            _ListOfSelectedProductIDs = value
        End Set
    End Property
    Public Property ListOfSelectedDiscIDs() As String
        Get
            Return _ListOfSelectedDiscIDs
        End Get
        Set(ByVal value As String)
            _ListOfSelectedDiscIDs = value
        End Set
    End Property
    Public Property ListOfSelectedpDisTypeIDs() As String
        Get
            Return _ListOfSelectedpDisTypeIDs
        End Get
        Set(ByVal value As String)
            _ListOfSelectedpDisTypeIDs = value
        End Set
    End Property
    Public Property ListOfSelectedProductDisc() As String
        Get
            Return _ListOfSelectedProductDisc
        End Get
        Set(ByVal value As String)
            _ListOfSelectedProductDisc = value
        End Set
    End Property
    Public Property ListOfSelectedProductDiscType() As String
        Get
            Return _ListOfSelectedProductDiscType
        End Get
        Set(ByVal value As String)
            _ListOfSelectedProductDiscType = value
        End Set
    End Property
    Public Property DiscCase() As Integer
        Get
            Return _DiscCase
        End Get
        Set(ByVal value As Integer)
            _DiscCase = value
        End Set
    End Property
    Public Property SelectedDaysIDs() As String
        Get
            Return _SelectedDaysIDs
        End Get
        Set(ByVal value As String)
            _SelectedDaysIDs = value
        End Set
    End Property
    Public Property DtProducts() As DataTable
        Get
            Return _DtProducts
        End Get
        Set(ByVal value As DataTable)
            _DtProducts = value
        End Set
    End Property
    Public Property DtShops() As DataTable
        Get
            Return _DtShops
        End Get
        Set(ByVal value As DataTable)
            _DtShops = value
        End Set
    End Property
End Class
