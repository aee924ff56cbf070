''' <summary>
''' One line of a dispatch, tied to its header by Dispatch_ID.
''' </summary>
Public Class DispatchAdvanceOrderDetail
	''' <summary>
	''' Holds one dispatch line as plain get and set properties that store whatever value is given,
	''' with no checks, so zero or negative quantities and prices are kept unchanged.
	''' </summary>
	Private _dispatch_detail_id As Integer
	Private _dispatch_id As Integer
	Private _shop_id As Integer
	Private _product_item_id As Integer
	''' <summary>
	''' Quantity is a Double, so a fractional amount such as 2.5 is kept as given.
	''' </summary>
	Private _qty As Double
	Private _Product_Unit_Price As Double
	''' <summary>
	''' RowState is a free string that nothing here restricts, and it stays Nothing until a caller
	''' sets it.
	''' </summary>
	Private _RowState As String
	Private _ActivityLog As ActivityLog

	''' <summary>
	''' Each line gets its own ActivityLog.
	''' </summary>
	Public Sub New()
		_ActivityLog = New ActivityLog
	End Sub

	''' <summary>
	''' Every Integer id reads 0 until it is assigned.
	''' </summary>
	Public Property Dispatch_Detail_ID() As Integer
		Get
			Return _dispatch_detail_id
		End Get
		Set(ByVal value As Integer)
			_dispatch_detail_id = value
		End Set
	End Property

	Public Property Dispatch_ID() As Integer
		Get
			Return _dispatch_id
		End Get
		Set(ByVal value As Integer)
			_dispatch_id = value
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

	Public Property Qty() As Double
		Get
			Return _qty
		End Get
		Set(ByVal value As Double)
			_qty = value
		End Set
	End Property

	''' <summary>
	''' Reads and writes _Product_Unit_Price. The name differs from Product_Unit_Price on
	''' AdvanceOrderingDetail.
	''' </summary>
	Public Property Price() As Double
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
			' Setting a new log, or Nothing, replaces the reference to the log that the
			' constructor created.
			_ActivityLog = value
		End Set
	End Property

End Class
