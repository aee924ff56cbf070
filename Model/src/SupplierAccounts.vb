''' <summary>
''' Holds one entry in a supplier account: shop, supplier, amount, transaction id, type and date, a
''' cheque bounce flag and a row GUID. Each property stores its value unchanged. The class neither
''' signs the amount by transaction_type nor checks the supplier or shop, so the caller must compute
''' any balance from these entries.
''' </summary>
Public Class SupplierAccounts
    Private _supp_account_id As Integer
    Private _shop_id As Integer
    Private _supplier_id As Integer
    Private _amount As Double
    ''' <summary>
    ''' transaction_id is a bare Integer and transaction_type a free String. Nothing here ties the
    ''' id to a particular kind of record or limits the type to a set of values.
    ''' </summary>
    Private _transaction_id As Integer
    Private _transaction_type As String
    ''' <summary>
    ''' Spelled tranaction_date in both the field and the property, so code that reads it must use
    ''' that spelling.
    ''' </summary>
    Private _tranaction_date As Date
    ''' <summary>
    ''' Defaults to False, so an entry counts as not bounced until a caller sets the flag.
    ''' </summary>
    Private _cheque_bounce_status As Boolean
    Private _rowguid As Guid
    ''' <summary>
    ''' Each instance builds its own ActivityLog when it is constructed.
    ''' </summary>
    Private _ActivityLog As ActivityLog = New ActivityLog

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property supp_account_id() As Integer
        Get
            Return _supp_account_id
        End Get
        Set(ByVal Value As Integer)
            _supp_account_id = Value
        End Set
    End Property
    Public Property shop_id() As Integer
        Get
            Return _shop_id
        End Get
        Set(ByVal Value As Integer)
            _shop_id = Value
        End Set
    End Property
    Public Property supplier_id() As Integer
        Get
            Return _supplier_id
        End Get
        Set(ByVal Value As Integer)
            _supplier_id = Value
        End Set
    End Property
    Public Property amount() As Double
        Get
            Return _amount
        End Get
        Set(ByVal Value As Double)
            _amount = Value
        End Set
    End Property
    Public Property transaction_id() As Integer
        Get
            Return _transaction_id
        End Get
        Set(ByVal Value As Integer)
            _transaction_id = Value
        End Set
    End Property

    Public Property transaction_type() As String
        Get
            Return _transaction_type
        End Get
        Set(ByVal Value As String)
            _transaction_type = Value
        End Set
    End Property
    Public Property tranaction_date() As Date
        Get
            Return _tranaction_date
        End Get
        Set(ByVal Value As Date)
            _tranaction_date = Value
        End Set
    End Property
    Public Property cheque_bounce_status() As Boolean
        Get
            Return _cheque_bounce_status
        End Get
        Set(ByVal Value As Boolean)
            _cheque_bounce_status = Value
        End Set
    End Property

    Public Property rowguid() As Guid
        Get
            Return _rowguid
        End Get
        Set(ByVal Value As Guid)
            _rowguid = Value
        End Set
    End Property

End Class
