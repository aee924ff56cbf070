''' <summary>
''' Carries one production inventory transaction line as plain data: the shop, date, batch, product
''' item and transferred quantity, along with its pricing, discount, tax, purchase unit, expiry and
''' cost figures. Every property passes straight through to its private field with no validation or
''' derived values, so the caller must work out any total, such as a discounted or taxed price. Some
''' values come in pairs, with an Old_ copy beside the current one, and the class keeps both without
''' linking them. Each instance builds its own ActivityLog when created.
''' </summary>
Public Class ProductionInventory
    Private _production_inventory_id As Integer
    Private _transaction_date As Date
    Private _shop_id As Integer
    Private _transfer_quantity As Double
    ''' <summary>
    ''' Stored separately from transfer_quantity. Assigning one never updates the other, so a caller
    ''' that needs both the earlier and the new quantity must set both.
    ''' </summary>
    Private _Old_transfer_quantity As Double
    Private _comments As String
    ''' <summary>
    ''' Batch_No is an Integer, while product_batch_no below is a String. They are distinct fields,
    ''' and neither is filled from the other.
    ''' </summary>
    Private _Batch_No As Integer
    Private _Product_Item_ID As Integer
    Private _batch_type As String
    Private _price As Double
    ''' <summary>
    ''' Kept under the spelling Product_distcount. It sits beside Product_Discount_amount as a
    ''' separate value, and the class computes neither one from the other or from price.
    ''' </summary>
    Private _Product_distcount As Double
    ''' <summary>
    ''' Typed as Integer, unlike the Double quantity fields around them, so these two fields hold
    ''' only whole numbers.
    ''' </summary>
    Private _Product_Sampling As Integer
    Private _Product_scheme As Integer
    Private _Purchase_Unit As String
    ''' <summary>
    ''' Purchase_factor is an Integer here but a Double in PurchaseOrderDetail. Copying a factor
    ''' across therefore needs a conversion and drops any fraction.
    ''' </summary>
    Private _Purchase_factor As Integer
    ''' <summary>
    ''' Purchase_qty is held separately from transfer_quantity. Nothing here multiplies it by
    ''' Purchase_factor, so any unit conversion happens in the caller.
    ''' </summary>
    Private _Purchase_qty As Double
    Private _Gross_Unit_Price As Double
    Private _Product_Unit_Price As Double
    ''' <summary>
    ''' Nullable, so an item without an expiry can be stored as Nothing. Callers must check HasValue
    ''' before reading Value, which throws when the field is empty.
    ''' </summary>
    Private _expiry_date As Nullable(Of Date)
    Private _product_ref_no As String
    ''' <summary>
    ''' Holds a second reference number beside product_ref_no. Like Old_transfer_quantity, it is
    ''' never set automatically from the current value.
    ''' </summary>
    Private _Old_product_ref_no As String
    Private _product_batch_no As String
    Private _Tax_At_Retail_Price As Double
    Private _Product_Discount_amount As Double
    Private _Sale_Tax_Amount As Double
    Private _Sale_Tax As Double
    ''' <summary>
    ''' pro_Weight is an Integer, so it can hold only whole-number weights.
    ''' </summary>
    Private _pro_Weight As Integer
    Private _Product_Cost_Type As String
    ''' <summary>
    ''' A free String with no allowed values enforced here. Whatever marker a caller writes is
    ''' returned as is.
    ''' </summary>
    Private _RowState As String
    ''' <summary>
    ''' Created per instance, so two ProductionInventory objects share one ActivityLog only if a
    ''' caller assigns the same object to both.
    ''' </summary>
    Private _ActivityLog As ActivityLog = New ActivityLog
    Private _WeightedAvgCost As Double
    ''' <summary>
    ''' Defaults to False on a new instance, so a caller that wants the flag on must set it
    ''' explicitly.
    ''' </summary>
    Private _AllowUpdateSKUCost As Boolean
    ''' <summary>
    ''' N_Rate, like WeightedAvgCost and the price fields, is a Double with no rounding applied when
    ''' it is set.
    ''' </summary>
    Private _N_Rate As Double

    Public Property AllowUpdateSKUCost() As Boolean
        Get
            Return _AllowUpdateSKUCost
        End Get
        Set(ByVal value As Boolean)
            _AllowUpdateSKUCost = value
        End Set
    End Property

    Public Property WeightedAvgCost() As Double
        Get
            Return _WeightedAvgCost
        End Get
        Set(ByVal value As Double)
            _WeightedAvgCost = value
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

    Public Property production_inventory_id() As Integer
        Get
            Return _production_inventory_id
        End Get
        Set(ByVal Value As Integer)
            _production_inventory_id = Value
        End Set
    End Property

    Public Property transaction_date() As Date
        Get
            Return _transaction_date
        End Get
        Set(ByVal Value As Date)
            _transaction_date = Value
        End Set
    End Property
    Public Property shop_id() As Integer
        Get
            Return _shop_id
        End Get
        Set(ByVal Value As Integer)
            _shop_id = Value
        End Set
    End Property

    Public Property transfer_quantity() As Double
        Get
            Return _transfer_quantity
        End Get
        Set(ByVal Value As Double)
            _transfer_quantity = Value
        End Set
    End Property

    Public Property Old_transfer_quantity() As Double
        Get
            Return _Old_transfer_quantity
        End Get
        Set(ByVal Value As Double)
            _Old_transfer_quantity = Value
        End Set
    End Property

    Public Property comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal Value As String)
            _comments = Value
        End Set
    End Property
    Public Property Batch_No() As Integer
        Get
            Return _Batch_No
        End Get
        Set(ByVal Value As Integer)
            _Batch_No = Value
        End Set
    End Property
    Public Property Product_Item_ID() As Integer
        Get
            Return _Product_Item_ID
        End Get
        Set(ByVal Value As Integer)
            _Product_Item_ID = Value
        End Set
    End Property
    Public Property batch_type() As String
        Get
            Return _batch_type
        End Get
        Set(ByVal Value As String)
            _batch_type = Value
        End Set
    End Property
    Public Property price() As Double
        Get
            Return _price
        End Get
        Set(ByVal Value As Double)
            _price = Value
        End Set
    End Property
    Public Property Product_distcount() As Double
        Get
            Return _Product_distcount
        End Get
        Set(ByVal Value As Double)
            _Product_distcount = Value
        End Set
    End Property

    Public Property Product_Sampling() As Integer
        Get
            Return _Product_Sampling
        End Get
        Set(ByVal Value As Integer)
            _Product_Sampling = Value
        End Set
    End Property

    Public Property Product_scheme() As Integer
        Get
            Return _Product_scheme
        End Get
        Set(ByVal Value As Integer)
            _Product_scheme = Value
        End Set
    End Property

    Public Property Purchase_Unit() As String
        Get
            Return _Purchase_Unit
        End Get
        Set(ByVal Value As String)
            _Purchase_Unit = Value
        End Set
    End Property
    Public Property Purchase_factor() As Integer
        Get
            Return _Purchase_factor
        End Get
        Set(ByVal Value As Integer)
            _Purchase_factor = Value
        End Set
    End Property
    Public Property Purchase_qty() As Double
        Get
            Return _Purchase_qty
        End Get
        Set(ByVal Value As Double)
            _Purchase_qty = Value
        End Set
    End Property

    Public Property Gross_Unit_Price() As Double
        Get
            Return _Gross_Unit_Price
        End Get
        Set(ByVal Value As Double)
            _Gross_Unit_Price = Value
        End Set
    End Property

    Public Property Product_Unit_Price() As Double
        Get
            Return _Product_Unit_Price
        End Get
        Set(ByVal Value As Double)
            _Product_Unit_Price = Value
        End Set
    End Property
    Public Property expiry_date() As Nullable(Of Date)
        Get
            Return _expiry_date
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _expiry_date = Value
        End Set
    End Property
    Public Property product_ref_no() As String
        Get
            Return _product_ref_no
        End Get
        Set(ByVal Value As String)
            _product_ref_no = Value
        End Set
    End Property

    Public Property Old_product_ref_no() As String
        Get
            Return _Old_product_ref_no
        End Get
        Set(ByVal Value As String)
            _Old_product_ref_no = Value
        End Set
    End Property


    Public Property product_batch_no() As String
        Get
            Return _product_batch_no
        End Get
        Set(ByVal Value As String)
            _product_batch_no = Value
        End Set
    End Property
    Public Property Tax_At_Retail_Price() As Double
        Get
            Return _Tax_At_Retail_Price
        End Get
        Set(ByVal Value As Double)
            _Tax_At_Retail_Price = Value
        End Set
    End Property
    Public Property Product_Discount_amount() As Double
        Get
            Return _Product_Discount_amount
        End Get
        Set(ByVal Value As Double)
            _Product_Discount_amount = Value
        End Set
    End Property
    Public Property Sale_Tax_Amount() As Double
        Get
            Return _Sale_Tax_Amount
        End Get
        Set(ByVal Value As Double)
            _Sale_Tax_Amount = Value
        End Set
    End Property

    Public Property Sale_Tax() As Double
        Get
            Return _Sale_Tax
        End Get
        Set(ByVal Value As Double)
            _Sale_Tax = Value
        End Set
    End Property

    Public Property pro_Weight() As Integer
        Get
            Return _pro_Weight
        End Get
        Set(ByVal Value As Integer)
            _pro_Weight = Value
        End Set
    End Property
    Public Property Product_Cost_Type() As String
        Get
            Return _Product_Cost_Type
        End Get
        Set(ByVal Value As String)
            _Product_Cost_Type = Value
        End Set
    End Property

    Public Property N_Rate() As Double
        Get
            Return _N_Rate
        End Get
        Set(ByVal Value As Double)
            _N_Rate = Value
        End Set
    End Property
    Public Property RowState() As String
        Get
            Return _RowState
        End Get
        Set(ByVal Value As String)
            _RowState = Value
        End Set
    End Property

End Class
