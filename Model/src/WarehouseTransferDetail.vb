''' <summary>
''' Holds one line of a warehouse-to-shop transfer: the transfer and detail IDs, the shop and
''' product item IDs, the unit price, the quantity moved, the warehouse and shop quantities, and a
''' RowState string. It is a data holder; no quantity is derived from another here.
''' </summary>
Public Class WarehouseTransferDetail
#Region "FIELDS"

    Private _warehouse_transfer_detail_id As Integer
    Private _warehouse_transfer_id As Integer
    Private _shop_id As Integer
    Private _product_item_id As Integer
    ''' <summary>
    ''' _unit_Price is exposed as ProductRate and _qty as TransferQty, so the property names differ
    ''' from the field names.
    ''' </summary>
    Private _unit_Price As Double
    Private _qty As Double
    ''' <summary>
    ''' WarehouseQty and ShopQty are stored as given; nothing here subtracts TransferQty from one or
    ''' adds it to the other.
    ''' </summary>
    Private _warehouse_qty As Double
    Private _shop_qty As Double
    ''' <summary>
    ''' Free text; the class assigns it no values of its own.
    ''' </summary>
    Private _RowState As String
    Private _ActivityLog As ActivityLog = New ActivityLog

#End Region

#Region "PROPERTY"

    Public Property TransferDetailID() As Integer
        Get
            Return _warehouse_transfer_detail_id
        End Get
        Set(ByVal value As Integer)
            _warehouse_transfer_detail_id = value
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

    Public Property shop_ID() As Integer
        Get
            Return _shop_id
        End Get
        Set(ByVal value As Integer)
            _shop_id = value
        End Set
    End Property

    Public Property Product_Item_ID() As Integer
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

    Public Property TransferQty() As Double
        Get
            Return _qty
        End Get
        Set(ByVal value As Double)
            _qty = value
        End Set
    End Property

    Public Property WarehouseQty() As Double
        Get
            Return _warehouse_qty
        End Get
        Set(ByVal value As Double)
            _warehouse_qty = value
        End Set
    End Property

    Public Property ShopQty() As Double
        Get
            Return _shop_qty
        End Get
        Set(ByVal value As Double)
            _shop_qty = value
        End Set
    End Property


    Public Property RowState() As String
        Get
            Return _RowState
        End Get
        Set(ByVal value As String)
            _RowState = value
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
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Empty, because the ActivityLog field initializer already runs before this body on every
    ''' construction.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region

End Class
