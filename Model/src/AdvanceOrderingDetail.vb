''' <summary>
''' Holds one line of an advance order: its own ID, the order and shop it belongs to, the product
''' item, quantity, unit price and a row-state text, plus an ActivityLog made in the constructor.
''' </summary>
Public Class AdvanceOrderingDetail
	Private _order_detail_id As Integer
	Private _order_id As Integer
	Private _shop_id As Integer
	Private _product_item_id As Integer
	''' <summary>
	''' Stored as Double, so fractional quantities such as 1.5 are kept as given.
	''' </summary>
	Private _qty As Double
	Private _Product_Unit_Price As Double
	''' <summary>
	''' Free text with no default; it is Nothing until a caller sets it, and no value is checked
	''' here.
	''' </summary>
	Private _RowState As String
	Private _ActivityLog As ActivityLog

	Public Sub New()
		_ActivityLog = New ActivityLog
	End Sub

	Public Property Order_Detail_ID() As Integer
		Get
			Return _order_detail_id
		End Get
		Set(ByVal value As Integer)
			_order_detail_id = value
		End Set
	End Property

	''' <summary>
	''' Set independently of the parent AdvanceOrdering.OrderID; nothing here keeps the two in step.
	''' </summary>
	Public Property order_ID() As Integer
		Get
			Return _order_id
		End Get
		Set(ByVal value As Integer)
			_order_id = value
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

	Public Property order_Qty() As Double
		Get
			Return _qty
		End Get
		Set(ByVal value As Double)
			_qty = value
		End Set
	End Property

	Public Property Product_Unit_Price() As Double
		Get
			Return _Product_Unit_Price
		End Get
		Set(ByVal value As Double)
			_Product_Unit_Price = value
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
End Class
