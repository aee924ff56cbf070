''' <summary>
''' Carries one supplier payment together with the figures behind a supplier's balance: opening
''' balance, purchases, returns and the amount already paid. NetPayables is computed from those four
''' figures on every read and rounded to Utility.Utility.gintAmountRound places, so it cannot go
''' stale and cannot be set. The payment itself is described by amount, mode, cheque number, bank,
''' date, comments and an Invoice reference. Shop, User, ActivityLog and SupplierLedger link it to
''' the rest of the model. TransactionType defaults to SUPPLIER_PAYMENT.
''' </summary>
Public Class SupplierPayments

    ''' <summary>
    ''' Does nothing beyond the field initialisers, so reference properties such as Supplier,
    ''' PaymentMode, Invoice and SupplierLedger start as Nothing.
    ''' </summary>
    Public Sub New()
    End Sub
    Private _ID As Integer = 0
    Private _Supplier As Supplier
    Private _PaymentAmount As Double = 0
    Private _PaymentMode As SupplierPaymentMode
    ''' <summary>
    ''' The text fields start empty rather than Nothing, so they can be read on a new payment
    ''' without a null check.
    ''' </summary>
    Private _Comments As String = String.Empty
    Private _ChequeNo As String = String.Empty
    Private _BankName As String = String.Empty

    Private _OpeningBalance As Double = 0
    Private _TotalPurchases As Double = 0
    Private _TotalReturns As Double = 0
    Private _PaidAmount As Double = 0
    Private _NetPayables As Double = 0

    ''' <summary>
    ''' Backs the Invoice property and holds an Invoice object.
    ''' </summary>
    Private _InvoiceNo As Invoice

    Private _Shop As Shop

    Private _ActivityLog As ActivityLog
    Private _IsCheckBounce As Boolean
    ''' <summary>
    ''' Starts as SUPPLIER_PAYMENT, so a new payment needs no explicit type; any other
    ''' EnumTransactionType member can be set through the property.
    ''' </summary>
    Private _TransactionType As Utility.Utility.EnumTransactionType = Utility.Utility.EnumTransactionType.SUPPLIER_PAYMENT
    ''' <summary>
    ''' A non-nullable Date, so it reads as Date.MinValue until assigned.
    ''' </summary>
    Private _PaymentDate As Date

    Private _User As SecurityUser

    Private _SupplierLedger As SupplierLedger
    Public Property SupplierLedger() As SupplierLedger
        Get
            Return _SupplierLedger
        End Get
        Set(ByVal value As SupplierLedger)
            _SupplierLedger = value
        End Set
    End Property


    Public Property User() As SecurityUser
        Get
            Return _User
        End Get
        Set(ByVal value As SecurityUser)
            _User = value
        End Set
    End Property

    Public Property PaymentDate() As Date
        Get
            Return _PaymentDate
        End Get
        Set(ByVal value As Date)
            _PaymentDate = value
        End Set
    End Property
    Public Property TransactionType() As Utility.Utility.EnumTransactionType
        Get
            Return _TransactionType
        End Get
        Set(ByVal value As Utility.Utility.EnumTransactionType)
            _TransactionType = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes _IsCheckBounce, which is False on a new instance.
    ''' </summary>
    Public Property IsCechkBounce() As Boolean
        Get
            Return _IsCheckBounce
        End Get
        Set(ByVal value As Boolean)
            _IsCheckBounce = value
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
    Public Property Shop() As Shop
        Get
            Return _Shop
        End Get
        Set(ByVal value As Shop)
            _Shop = value
        End Set
    End Property
    Public Property Invoice() As Invoice
        Get
            Return _InvoiceNo
        End Get
        Set(ByVal value As Invoice)
            _InvoiceNo = value
        End Set
    End Property

    ''' <summary>
    ''' Paid amounts lower the balance, while returns are added alongside purchases. Example, if
    ''' gintAmountRound is 2: opening 100, purchases 250.456, paid 80 and returns 10 give 100 +
    ''' 250.456 - 80 + 10 = 280.456, which rounds to 280.46. Math.Round uses round-half-to-even
    ''' here, so 0.125 becomes 0.12.
    ''' </summary>
    Public ReadOnly Property NetPayables() As Double
        Get
            Return (Math.Round(_OpeningBalance + _TotalPurchases - _PaidAmount + _TotalReturns, Utility.Utility.gintAmountRound))
        End Get
    End Property
    ''' <summary>
    ''' Feeds NetPayables; PaymentAmount is not part of that sum.
    ''' </summary>
    Public Property PaidAmount() As Double
        Get
            Return _PaidAmount
        End Get
        Set(ByVal value As Double)
            _PaidAmount = value
        End Set
    End Property
    Public Property TotalReturns() As Double
        Get
            Return _TotalReturns
        End Get
        Set(ByVal value As Double)
            _TotalReturns = value
        End Set
    End Property

    Public Property TotalPurchases() As Double
        Get
            Return _TotalPurchases
        End Get
        Set(ByVal value As Double)
            _TotalPurchases = value
        End Set
    End Property
    Public Property OpeningBalance() As Double
        Get
            Return _OpeningBalance
        End Get
        Set(ByVal value As Double)
            _OpeningBalance = value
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
    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property

    Public Property PaymentMode() As SupplierPaymentMode
        Get
            Return _PaymentMode
        End Get
        Set(ByVal value As SupplierPaymentMode)
            _PaymentMode = value
        End Set
    End Property

    ''' <summary>
    ''' The amount of this payment. NetPayables changes only when PaidAmount is updated, not when
    ''' this value is set.
    ''' </summary>
    Public Property PaymentAmount() As Double
        Get
            Return _PaymentAmount
        End Get
        Set(ByVal value As Double)
            _PaymentAmount = value
        End Set
    End Property

    Public Property Supplier() As Supplier
        Get
            Return _Supplier
        End Get
        Set(ByVal value As Supplier)
            _Supplier = value
        End Set
    End Property


    ''' <summary>
    ''' Starts at 0 until a caller assigns an ID.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
End Class
