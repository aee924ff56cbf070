''' <summary>
''' Carries one customer payment or receipt: its shop and customer, payment number, date and time,
''' amount, bank and cheque details, payment type, transaction type and comments, plus balance
''' figures and a credit limit. The constructor builds ActivityLog, Customer, Shop and CreditCard,
''' so code can write to their members right after New without null checks. The balance figures
''' (opening, last closing, sale, receive, paid) are stored as given; unlike CustomerAccountClosing,
''' no member here combines them into a balance.
''' </summary>
Public Class CustomerPayment

    Private _CustomerPaymentID As Integer
    Private _Shop As Shop
    Private _Customer As Customer
    Private _PaymentNO As String
    Private _TransactionDate As Date
    Private _Amount As Double
    Private _BankName As String
    ''' <summary>
    ''' Bank name and cheque number are free strings with no check that they match the payment type.
    ''' </summary>
    Private _ChequeNo As String
    ''' <summary>
    ''' PaymentTypeID and TransactionType are stored as given; no mapping between them is kept here.
    ''' </summary>
    Private _PaymentTypeID As Integer
    Private _TransactionType As String
    ''' <summary>
    ''' MemberShopID is a separate integer and is not taken from the Shop object.
    ''' </summary>
    Private _MemberShopID As Integer
    Private _Comments As String
    ''' <summary>
    ''' TransactionDate and TransactionTime are separate Date fields; nothing here keeps the date
    ''' part of one equal to the other.
    ''' </summary>
    Private _TransactionTime As Date
    Private _PostCode As String
    Private _ActivityLog As ActivityLog
    ''' <summary>
    ''' Exposed through the property spelled LastClsoingDate, so the field and property names
    ''' differ.
    ''' </summary>
    Private _LastClosingDate As Date
    ''' <summary>
    ''' Backs the OpeningBalance property, so the property and field names differ.
    ''' </summary>
    Private _OpeningAmount As Double
    Private _LastClosingAmount As Double
    Private _SaleAmount As Double
    Private _ReceiveAmount As Double
    Private _PaidAmount As Double
    Private _POSCOde As String
    ''' <summary>
    ''' Held as a Long, so unlike the Double amounts it keeps whole numbers only.
    ''' </summary>
    Private _CreditLimit As Long
    Private _CreditCard As CreditCard

    ''' <summary>
    ''' Creating the nested objects here lets a caller set, for example, Customer members at once;
    ''' replacing them through the setters, Nothing included, removes that guarantee.
    ''' </summary>
    Public Sub New()
        _ActivityLog = New ActivityLog
        _Customer = New Customer
        _Shop = New Shop
        _CreditCard = New CreditCard
    End Sub

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property CustomerPaymentID() As Integer
        Get
            Return _CustomerPaymentID
        End Get
        Set(ByVal value As Integer)
            _CustomerPaymentID = value
        End Set
    End Property
    Public Property MemberShopID() As Integer
        Get
            Return _MemberShopID
        End Get
        Set(ByVal value As Integer)
            _MemberShopID = value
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
    Public Property PaymentNO() As String
        Get
            Return _PaymentNO
        End Get
        Set(ByVal value As String)
            _PaymentNO = value
        End Set
    End Property
    Public Property TransactionDate() As Date
        Get
            Return _TransactionDate
        End Get
        Set(ByVal value As Date)
            _TransactionDate = value
        End Set
    End Property
    Public Property Amount() As Double
        Get
            Return _Amount
        End Get
        Set(ByVal value As Double)
            _Amount = value
        End Set
    End Property
    Public Property BankName() As String
        Get
            Return _BankName
        End Get
        Set(ByVal value As String)
            _BankName = value
        End Set
    End Property
    Public Property ChequeNo() As String
        Get
            Return _ChequeNo
        End Get
        Set(ByVal value As String)
            _ChequeNo = value
        End Set
    End Property
    Public Property PaymentTypeID() As Integer
        Get
            Return _PaymentTypeID
        End Get
        Set(ByVal value As Integer)
            _PaymentTypeID = value
        End Set
    End Property
    Public Property TransactionType() As String
        Get
            Return _TransactionType
        End Get
        Set(ByVal value As String)
            _TransactionType = value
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
    Public Property TransactionTime() As Date
        Get
            Return _TransactionTime
        End Get
        Set(ByVal value As Date)
            _TransactionTime = value
        End Set
    End Property
    Public Property PostCode() As String
        Get
            Return _PostCode
        End Get
        Set(ByVal value As String)
            _PostCode = value
        End Set
    End Property
    Public Property LastClsoingDate() As Date
        Get
            Return _LastClosingDate
        End Get
        Set(ByVal value As Date)
            _LastClosingDate = value
        End Set
    End Property
    Public Property OpeningBalance() As Double
        Get
            Return _OpeningAmount
        End Get
        Set(ByVal value As Double)
            _OpeningAmount = value
        End Set
    End Property
    Public Property LastClosingAmount() As Double
        Get
            Return _LastClosingAmount
        End Get
        Set(ByVal value As Double)
            _LastClosingAmount = value
        End Set
    End Property
    Public Property SaleAmount() As Double
        Get
            Return _SaleAmount
        End Get
        Set(ByVal value As Double)
            _SaleAmount = value
        End Set
    End Property
    Public Property ReceiveAmount() As Double
        Get
            Return _ReceiveAmount
        End Get
        Set(ByVal value As Double)
            _ReceiveAmount = value
        End Set
    End Property
    Public Property PaidAmount() As Double
        Get
            Return _PaidAmount
        End Get
        Set(ByVal value As Double)
            _PaidAmount = value
        End Set
    End Property
    Public Property POSCode() As String
        Get
            Return _POSCOde
        End Get
        Set(ByVal value As String)
            _POSCOde = value
        End Set
    End Property
    Public Property CreditLimit() As Long
        Get
            Return _CreditLimit
        End Get
        Set(ByVal value As Long)
            _CreditLimit = value
        End Set
    End Property

    ''' <summary>
    ''' Non-Nothing after construction unless a caller replaces it.
    ''' </summary>
    Public Property CreditCard() As CreditCard
        Get
            Return _CreditCard
        End Get
        Set(ByVal value As CreditCard)
            _CreditCard = value
        End Set
    End Property

End Class
