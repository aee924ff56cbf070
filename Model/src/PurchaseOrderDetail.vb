' Models one purchase order line: the product, quantity, purchase unit and factor, unit, net and
' retail prices, sale tax and supplier article code, linked to its order through po_id. Every
' property stores and returns its field unchanged, and each line builds its own ActivityLog when
' created. No price or tax is derived here, so figures such as the net rate must be supplied
' already worked out.
Imports Util

Public Class PurchaseOrderDetail
    Private _po_detail_id As Integer
    ''' <summary>
    ''' po_id ties this line to a PurchaseOrder, but it is only a number. Adding the line to that
    ''' order's list does not set it.
    ''' </summary>
    Private _po_id As Integer
    Private _product_item_id As Integer
    ''' <summary>
    ''' The quantity is a Double, so fractional amounts in the purchase unit can be held.
    ''' </summary>
    Private _po_qty As Double
    Private _Comments As String
    Private _Product_Unit_Price As Double
    Private _Purchase_Unit As String
    ''' <summary>
    ''' A Double here, so a factor such as 12 or 0.5 is kept exactly as given. ProductionInventory
    ''' stores the same-named value as an Integer.
    ''' </summary>
    Private _Purchase_factor As Double
    ''' <summary>
    ''' Net_Unit_Rate is stored beside Product_Unit_Price and SaleTax rather than computed from
    ''' them, so changing a price never refreshes it.
    ''' </summary>
    Private _Net_Unit_Rate As Double
    Private _SaleTax As Double
    Private _Product_Retail_Price As Double
    Private _Supplier_Article_code As String
    Private _shop_id As Integer
    ''' <summary>
    ''' Kept per line, independent of the parent order's UserType.
    ''' </summary>
    Private _UserType As String
    ''' <summary>
    ''' The field initializer gives each detail its own ActivityLog instead of sharing the order's.
    ''' </summary>
    Private _ActivityLog As ActivityLog = New ActivityLog

    Public Property UserType() As String
        Get
            Return _UserType
        End Get
        Set(ByVal value As String)
            _UserType = value
        End Set
    End Property

    Public Property po_detail_id() As Integer
        Get
            Return _po_detail_id
        End Get
        Set(ByVal Value As Integer)
            _po_detail_id = Value
        End Set
    End Property

    Public Property po_id() As Integer
        Get
            Return _po_id
        End Get
        Set(ByVal Value As Integer)
            _po_id = Value
        End Set
    End Property
    Public Property product_item_id() As Integer
        Get
            Return _product_item_id
        End Get
        Set(ByVal Value As Integer)
            _product_item_id = Value
        End Set
    End Property

    Public Property po_qty() As Double
        Get
            Return _po_qty
        End Get
        Set(ByVal Value As Double)
            _po_qty = Value
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal Value As String)
            _Comments = Value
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

    Public Property Purchase_Unit() As String
        Get
            Return _Purchase_Unit
        End Get
        Set(ByVal Value As String)
            _Purchase_Unit = Value
        End Set
    End Property

    Public Property Purchase_factor() As Double
        Get
            Return _Purchase_factor
        End Get
        Set(ByVal Value As Double)
            _Purchase_factor = Value
        End Set
    End Property

    Public Property Net_Unit_Rate() As Double
        Get
            Return _Net_Unit_Rate
        End Get
        Set(ByVal Value As Double)
            _Net_Unit_Rate = Value
        End Set
    End Property

    Public Property SaleTax() As Double
        Get
            Return _SaleTax
        End Get
        Set(ByVal Value As Double)
            _SaleTax = Value
        End Set
    End Property


    Public Property Product_Retail_Price() As Double
        Get
            Return _Product_Retail_Price
        End Get
        Set(ByVal Value As Double)
            _Product_Retail_Price = Value
        End Set
    End Property

    Public Property Supplier_Article_code() As String
        Get
            Return _Supplier_Article_code
        End Get
        Set(ByVal Value As String)
            _Supplier_Article_code = Value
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

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

End Class
