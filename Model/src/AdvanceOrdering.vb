''' <summary>
''' Holds one advance order header in memory: its identifiers, dates, shop and member keys,
''' reference text, comments, status and a list of detail lines. The constructor sets up an
''' ActivityLog and an empty detail list, so both can be used straight after New without a null
''' check. Every other member is a plain get/set over its own field with no checks, so any value,
''' including unset dates or Nothing strings, is accepted as given.
''' </summary>
Public Class AdvanceOrdering
	Private _order_id As Integer
	Private _order_no As Integer
	Private _order_date As Date
	Private _shop_id As Integer
	Private _member_id As Integer
	Private _order_ref_no As String
	Private _due_Date As Date
	Private _comments As String
	Private _status As Boolean
	Private _DeletedIDs As String
	Private _rowguid As Guid
	Private _ActivityLog As ActivityLog
	''' <summary>
	''' A single detail held apart from the AdvanceOrderDetail list; nothing here adds it to that
	''' list, and it stays Nothing until assigned.
	''' </summary>
	Private _AODetail As AdvanceOrderingDetail
	Public Property AdvanceOrderDetail() As List(Of AdvanceOrderingDetail)
		Get
			Return _AdvanceOrderDetail
		End Get
		Set(ByVal value As List(Of AdvanceOrderingDetail))
			_AdvanceOrderDetail = value
		End Set
	End Property
	Private _AdvanceOrderDetail As List(Of AdvanceOrderingDetail)
	Public Sub New()
		_ActivityLog = New ActivityLog
		' Assigned through the property; a caller can later replace the whole list, Nothing
		' included, since the setter does no check.
		AdvanceOrderDetail = New List(Of AdvanceOrderingDetail)
	End Sub


	Public Property ActivityLog() As ActivityLog
		Get
			Return _ActivityLog
		End Get
		Set(ByVal value As ActivityLog)
			_ActivityLog = value
		End Set
	End Property

	Public Property OrderID() As Integer
		Get
			Return _order_id
		End Get
		Set(ByVal value As Integer)
			_order_id = value
		End Set
	End Property

	Public Property OrderNo() As Integer
		Get
			Return _order_no
		End Get
		Set(ByVal value As Integer)
			_order_no = value
		End Set
	End Property

	''' <summary>
	''' OrderDate and DueDate are independent; no rule here keeps DueDate on or after OrderDate.
	''' </summary>
	Public Property OrderDate() As Date
		Get
			Return _order_date
		End Get
		Set(ByVal value As Date)
			_order_date = value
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
			Return _order_ref_no
		End Get
		Set(ByVal value As String)
			_order_ref_no = value
		End Set
	End Property

	Public Property DueDate() As Date
		Get
			Return _due_Date
		End Get
		Set(ByVal value As Date)
			_due_Date = value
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

	''' <summary>
	''' Free text; its contents are not parsed or checked here.
	''' </summary>
	Public Property DeletedIDs() As String
		Get
			Return _DeletedIDs
		End Get
		Set(ByVal value As String)
			_DeletedIDs = value
		End Set
	End Property

	Public Property AODetail() As AdvanceOrderingDetail
		Get
			Return _AODetail
		End Get
		Set(ByVal value As AdvanceOrderingDetail)
			_AODetail = value
		End Set
	End Property
End Class
