''' <summary>
''' Holds one dispatch of an advance order: dispatch ID, number, date, shop and member keys,
''' reference text, the linked order ID, comments, status, a text of deleted IDs and a list of
''' dispatch detail lines. Its layout mirrors AdvanceOrdering, and the constructor likewise creates
''' an ActivityLog and an empty detail list so both can be used straight away. Members are plain
''' get/set with no checks.
''' </summary>
Public Class DispatchAdvanceOrder

	Private _dispatch_id As Integer
	Private _dispatch_no As Integer
	Private _dispatch_date As Date
	Private _shop_id As Integer
	Private _member_id As Integer
	Private _dispatch_ref_no As String
	''' <summary>
	''' Links this dispatch to an order by ID only; no AdvanceOrdering object is held, and no check
	''' is made that the order exists.
	''' </summary>
	Private _order_id As Integer
	Private _comments As String
	Private _status As Boolean
	''' <summary>
	''' Exposed as DeleteIds, not DeletedIDs as on AdvanceOrdering; code that copies between the two
	''' must use both names.
	''' </summary>
	Private _DeletedIDs As String
	Private _rowguid As Guid
	Private _ActivityLog As ActivityLog
	''' <summary>
	''' A single detail kept apart from the list; it stays Nothing until assigned and is not added
	''' to the list here.
	''' </summary>
	Private _DODetail As DispatchAdvanceOrderDetail
	Public Property DispatchAdvanceOrderDetail() As List(Of DispatchAdvanceOrderDetail)
		Get
			Return _DispatchAdvanceOrderDetail
		End Get
		Set(ByVal value As List(Of DispatchAdvanceOrderDetail))
			_DispatchAdvanceOrderDetail = value
		End Set
	End Property
	Private _DispatchAdvanceOrderDetail As List(Of DispatchAdvanceOrderDetail)
	Public Sub New()
		_ActivityLog = New ActivityLog
		Me.DispatchAdvanceOrderDetail = New List(Of DispatchAdvanceOrderDetail)
	End Sub

	Public Property ActivityLog() As ActivityLog
		Get
			Return _ActivityLog
		End Get
		Set(ByVal value As ActivityLog)
			_ActivityLog = value
		End Set
	End Property

	Public Property DispatchID() As Integer
		Get
			Return _dispatch_id
		End Get
		Set(ByVal value As Integer)
			_dispatch_id = value
		End Set
	End Property

	Public Property DispatchNo() As Integer
		Get
			Return _dispatch_no
		End Get
		Set(ByVal value As Integer)
			_dispatch_no = value
		End Set
	End Property

	Public Property DispatchDate() As Date
		Get
			Return _dispatch_date
		End Get
		Set(ByVal value As Date)
			_dispatch_date = value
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

	Public Property MemberID() As Integer
		Get
			Return _member_id
		End Get
		Set(ByVal value As Integer)
			_member_id = value
		End Set
	End Property

	Public Property RefNo() As String
		Get
			Return _dispatch_ref_no
		End Get
		Set(ByVal value As String)
			_dispatch_ref_no = value
		End Set
	End Property

	Public Property orderID() As Integer
		Get
			Return _order_id
		End Get
		Set(ByVal value As Integer)
			_order_id = value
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

	Public Property Status() As Boolean
		Get
			Return _status
		End Get
		Set(ByVal value As Boolean)
			_status = value
		End Set
	End Property
	Public Property DeleteIds() As String
		Get
			Return _DeletedIDs
		End Get
		Set(ByVal value As String)
			_DeletedIDs = value
		End Set
	End Property

	Public Property DODetail() As DispatchAdvanceOrderDetail
		Get
			Return _DODetail
		End Get
		Set(ByVal value As DispatchAdvanceOrderDetail)
			_DODetail = value
		End Set
	End Property
End Class
