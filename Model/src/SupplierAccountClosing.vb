''' <summary>
''' Records one supplier account closing: the supplier, closing date and balance, comments, the user
''' and an ActivityLog. There is no constructor, so Supplier, User and ActivityLog start as Nothing
''' and must be assigned before anything dereferences them. ID, ClosingBalance and Comments begin at
''' their initialised defaults.
''' </summary>
Public Class SupplierAccountClosing
    Private _ID As Integer = 0
    Private _Supplier As Supplier
    ''' <summary>
    ''' ClosingDate has no initializer, so it holds the default Date value until set.
    ''' </summary>
    Private _ClosingDate As Date
    ''' <summary>
    ''' ClosingBalance is a Double with no sign check, so a negative balance is stored as given.
    ''' </summary>
    Private _ClosingBalance As Double = 0
    Private _Comments As String = String.Empty
    Private _User As SecurityUser
    Private _ActivityLog As ActivityLog

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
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

    Public Property ClosingDate() As Date
        Get
            Return _ClosingDate
        End Get
        Set(ByVal value As Date)
            _ClosingDate = value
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

    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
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

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
End Class
