''' <summary>
''' Carries a customer's account closing for a shop: the closing date and balance, comments, time
''' and the figures since the last closing. CalCulateClosingBalance derives a balance from the last
''' closing balance, sales, payments and receipts, while ClosingBalance is a separate stored value
''' that this class never fills from it. No ActivityLog is created here, so it is Nothing until
''' assigned.
''' </summary>
Public Class CustomerAccountClosing
	Private _MemberClosingID As Integer
	Private _Customer As Customer
	Private _Shop As Shop
	Private _ClosingDate As Date
	Private _ClosingBalance As Double
	Private _Comments As String
	Private _TransactionTime As Date
	Private _ActivityLog As ActivityLog
	''' <summary>
	''' Nothing for a Date is Date.MinValue, so an unset last closing date reads as that minimum
	''' rather than a null.
	''' </summary>
	Private _LastClosingDate As Date = Nothing
	''' <summary>
	''' Starts at -1, not 0, and the calculation uses it as is: with no other amount set,
	''' CalCulateClosingBalance returns -1.
	''' </summary>
	Private _LastClosingBalance As Double = -1
	Private _TotalSalesAmount As Double = 0
	Private _ReceiptAmount As Double = 0
	Private _PayAmount As Double = 0

	Public Property PayAmount() As Double
		Get
			Return _PayAmount
		End Get
		Set(ByVal value As Double)
			_PayAmount = value
		End Set
	End Property
	Public Property ReceiptAmount() As Double
		Get
			Return _ReceiptAmount
		End Get
		Set(ByVal value As Double)
			_ReceiptAmount = value
		End Set
	End Property
	Public Property TotalSalesAmount() As Double
		Get
			Return _TotalSalesAmount
		End Get
		Set(ByVal value As Double)
			_TotalSalesAmount = value
		End Set
	End Property
	Public Property LastClosingBalance() As Double
		Get
			Return _LastClosingBalance
		End Get
		Set(ByVal value As Double)
			_LastClosingBalance = value
		End Set
	End Property

	Public Property LastClosingDate() As Date
		Get
			Return _LastClosingDate
		End Get
		Set(ByVal value As Date)
			_LastClosingDate = value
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

	Public Property TransactionTime() As Date
		Get
			Return _TransactionTime
		End Get
		Set(ByVal value As Date)
			_TransactionTime = value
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
	Public Property ClosingBalance() As Double
		Get
			Return _ClosingBalance
		End Get
		Set(ByVal value As Double)
			_ClosingBalance = value
		End Set
	End Property
	Public Property ClosingDate() As Date
		Get
			Return _ClosingDate
		End Get
		Set(ByVal value As Date)
			_ClosingDate = value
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
	Public Property Customer() As Customer
		Get
			Return _Customer
		End Get
		Set(ByVal value As Customer)
			_Customer = value
		End Set
	End Property
	Public Property MemberClosingID() As Integer
		Get
			Return _MemberClosingID
		End Get
		Set(ByVal value As Integer)
			_MemberClosingID = value
		End Set
	End Property
	''' <summary>
	''' Sales and payments add to the last balance and receipts subtract: last 100, sales 50, pay
	''' 20, receipt 30 gives 100 + 50 + 20 - 30 = 140. Computed on each read, never cached.
	''' </summary>
	Public ReadOnly Property CalCulateClosingBalance() As Double
		Get
			Return _LastClosingBalance + _TotalSalesAmount + _PayAmount - _ReceiptAmount
		End Get
	End Property
End Class
