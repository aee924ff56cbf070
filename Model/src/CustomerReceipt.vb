''' <summary>
''' Carries one customer receipt or payment transaction: identifiers, amounts, payment details and
''' balance figures sit in private fields behind read/write properties with no validation. The
''' constructor builds new Customer, Shop and CreditCard objects, and the field initializer builds
''' the ActivityLog. Callers can therefore set nested members, such as those of Customer or Shop,
''' right after New without a null check. Some property names differ from their backing fields:
''' OpeningBalance reads and writes _OpeningAmount, and LastClsoingDate reads and writes
''' _LastClosingDate. Search by property as well as by field when tracing a value.
''' </summary>
Public Class CustomerReceipt

    Private _CustomerReceiptID As Integer
    ''' <summary>
    ''' Reference to a whole Shop object that the constructor fills; MemberShopID is a separate
    ''' Integer, and nothing here keeps the two in step.
    ''' </summary>
    Private _Shop As Shop
    Private _Customer As Customer
    Private _ReceiptNO As String
    Private _TransactionDate As Date
    ''' <summary>
    ''' General amount of the transaction, held apart from the SaleAmount, ReceiveAmount and
    ''' PaidAmount fields below; nothing in this class derives one from the others.
    ''' </summary>
    Private _Amount As Double
    Private _BankName As String
    Private _ChequeNo As String
    ''' <summary>
    ''' Integer code only; the class does not check it against BankName or ChequeNo, so those text
    ''' fields may be Nothing whatever the payment type.
    ''' </summary>
    Private _PaymentTypeID As Integer
    Private _MemberShopID As Integer
    Private _TransactionType As String
    Private _Comments As String
    ''' <summary>
    ''' Kept as a Date separate from _TransactionDate; both start at Date.MinValue until set, and
    ''' this class never combines them.
    ''' </summary>
    Private _TransactionTime As Date
    Private _PostCode As String
    Private _ActivityLog As New ActivityLog
    Private _LastClosingDate As Date
    Private _OpeningAmount As Double 'Net amount of all invoices to be settled (Total Invoice - Total Recevied)
    Private _LastClosingAmount As Double 'Amount on which customer has bought last item or receives
    Private _SaleAmount As Double 'Initial Bill amount present in Invoice
    Private _ReceiveAmount As Double 'Amount Customer has returned
    Private _PaidAmount As Double 'Amount Paid to customer (Refund, Credit payments)
    Private _POSCOde As String
    ''' <summary>
    ''' Long rather than Double, so a credit limit holds only whole numbers while the balance
    ''' figures around it can carry fractions.
    ''' </summary>
    Private _CreditLimit As Long
    Private _CreditCard As CreditCard
   
    ''' <summary>
    ''' Creating the nested objects here means the Customer, Shop and CreditCard properties return
    ''' usable instances from the start; assigning Nothing to any of them later removes that
    ''' guarantee.
    ''' </summary>
    Public Sub New()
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

    Public Property CustomerReceiptID() As Integer
        Get
            Return _CustomerReceiptID
        End Get
        Set(ByVal value As Integer)
            _CustomerReceiptID = value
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

    Public Property MemberShopID() As Integer
        Get
            Return _MemberShopID
        End Get
        Set(ByVal value As Integer)
            _MemberShopID = value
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

    Public Property ReceiptNO() As String
        Get
            Return _ReceiptNO
        End Get
        Set(ByVal value As String)
            _ReceiptNO = value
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

    ''' <summary>
    ''' Reads and writes _LastClosingDate, so a search for the field name will not find callers that
    ''' use this property.
    ''' </summary>
    Public Property LastClsoingDate() As Date
        Get
            Return _LastClosingDate
        End Get
        Set(ByVal value As Date)
            _LastClosingDate = value
        End Set
    End Property
    ''' <summary>
    ''' The public name differs from its field: the value is stored in _OpeningAmount, whose meaning
    ''' is noted at its declaration.
    ''' </summary>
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
    Public Property CreditCard() As CreditCard
        Get
            Return _CreditCard
        End Get
        Set(ByVal value As CreditCard)
            _CreditCard = value
        End Set
    End Property
End Class
