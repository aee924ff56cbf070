''' <summary>
''' Holds one customer or vendor account transaction: the shop, net total, date, comments, the
''' entity, payment mode and the database action to perform. Action and TransactionMode keep enum
''' members as plain Integers, defaulting to Save and Cash, so a new instance describes a cash entry
''' to save unless a caller changes them.
''' </summary>
Public Class CustomerANDVendorAccounts
    Private _EntitiyTransactionID As Integer = 0
    ''' <summary>
    ''' Nothing until set, so anything reading Shop must allow for a missing shop.
    ''' </summary>
    Private _Shop As Shop
    Private _NetTotal As Double = 0
    ''' <summary>
    ''' Left at Date's default, Date.MinValue, until assigned; no current-date default is applied.
    ''' </summary>
    Private _TransactionDate As Date
    Private _TransactionComments As String = String.Empty
    ''' <summary>
    ''' The enum value is stored as an Integer, so any integer can be assigned later, including one
    ''' that matches no DatabaseAction member.
    ''' </summary>
    Private _Action As Integer = Utility.Utility.DatabaseAction.Save
    Private _TransactionEntity As String = String.Empty
    ''' <summary>
    ''' Stored the same way as _Action; the default is the Cash member of EnumModeOfPayment.
    ''' </summary>
    Private _TransactionMode As Integer = Utility.Utility.EnumModeOfPayment.Cash

    Public Property TransactionMode() As Integer
        Get
            Return _TransactionMode
        End Get
        Set(value As Integer)
            _TransactionMode = value
        End Set
    End Property

    Public Property TransactionEntity() As String
        Get
            Return _TransactionEntity
        End Get
        Set(value As String)
            _TransactionEntity = value
        End Set
    End Property

    Public Property Action() As Integer
        Get
            Return _Action
        End Get
        Set(ByVal value As Integer)
            _Action = value
        End Set
    End Property

    Public Property TransactionComments() As String
        Get
            Return _TransactionComments
        End Get
        Set(ByVal value As String)
            _TransactionComments = value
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

    Public Property NetTotal() As Double
        Get
            Return _NetTotal
        End Get
        Set(ByVal value As Double)
            _NetTotal = value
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

    Public Property EntityTransactionID() As Integer
        Get
            Return _EntitiyTransactionID
        End Get
        Set(ByVal value As Integer)
            _EntitiyTransactionID = value
        End Set
    End Property

End Class
