''' <summary>
''' Represents one supplier ledger entry: the shop and supplier it belongs to, an amount, a
''' transaction ID, type and date, and a cheque-bounce flag. Amount, TransactionID and ChequeBounce
''' get explicit defaults, while TransactionType, Shop, Supplier and ActivityLog stay Nothing until
''' set. SupplierPayments holds one of these entries in its SupplierLedger property.
''' </summary>
Public Class SupplierLedger
    ''' <summary>
    ''' Typed as Object, so it accepts any value, including Nothing or a boxed Integer; callers must
    ''' convert it before any numeric use, and it starts as Nothing.
    ''' </summary>
    Private _SupplierAccountID As Object

    Private _Shop As Shop
    Private _Supplier As Supplier
    Private _Amount As Double = 0
    Private _TransactionID As Integer = 0
    Private _TransactionType As String
    ''' <summary>
    ''' A non-nullable Date, so an unset entry reads as Date.MinValue rather than Nothing.
    ''' </summary>
    Private _TransactionDate As Date
    Private _ChequeBounce As Boolean = False
    ''' <summary>
    ''' Not created here, so ActivityLog is Nothing on a new entry until it is assigned.
    ''' </summary>
    Private _ActivityLog As ActivityLog

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property ChequeBounce() As Boolean
        Get
            Return _ChequeBounce
        End Get
        Set(ByVal value As Boolean)
            _ChequeBounce = value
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

    Public Property TransactionType() As String
        Get
            Return _TransactionType
        End Get
        Set(ByVal value As String)
            _TransactionType = value
        End Set
    End Property

    Public Property TransactionID() As Integer
        Get
            Return _TransactionID
        End Get
        Set(ByVal value As Integer)
            _TransactionID = value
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

    Public Property Supplier() As Supplier
        Get
            Return _Supplier
        End Get
        Set(ByVal value As Supplier)
            _Supplier = value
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

    Public Property SupplierAccountID() As Object
        Get
            Return _SupplierAccountID
        End Get
        Set(ByVal value As Object)
            _SupplierAccountID = value
        End Set
    End Property
End Class
