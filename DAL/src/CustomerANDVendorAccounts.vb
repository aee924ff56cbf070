Imports System.Data.SqlClient
Imports Utility.clsSQLDBUtility
''' <summary>
''' Holds the values for one customer or vendor account transaction as plain properties over private
''' fields, with no validation or database access of its own.
''' </summary>
Public Class CustomerANDVendorAccounts
    ''' <summary>
    ''' Assigning Nothing to an Integer gives 0, so EntityTransactionID starts at 0 until set.
    ''' Likewise, _NetTotal below starts at 0.0.
    ''' </summary>
    Private _EntitiyTransactionID As Integer = Nothing
    ''' <summary>
    ''' Shop, User and ActivityLog start as Nothing, so callers must assign them before any code
    ''' reads their members.
    ''' </summary>
    Private _Shop As Model.Shop
    Private _NetTotal As Double = Nothing
    ''' <summary>
    ''' Never initialised here, so TransactionDate holds Date's default value, midnight of 1 January
    ''' of year 1, until assigned.
    ''' </summary>
    Private _TransactionDate As Date
    Private _TransactionComments As String = String.Empty
    ''' <summary>
    ''' Action and TransactionMode both default to 1 when the caller leaves them unset.
    ''' </summary>
    Private _Action As Integer = 1
    Private _TransactionEntity As String = String.Empty
    Private _TransactionMode As Integer = 1
    Private _User As Model.SecurityUser
    Private _ActivityLog As Model.ActivityLog
    ''' <summary>
    ''' Starts False and only changes through the IsEntityDeleting property.
    ''' </summary>
    Private _IsEntityDeleting As Boolean = False
    Public Property IsEntityDeleting() As Boolean
        Get
            Return _IsEntityDeleting
        End Get
        Set(ByVal Value As Boolean)
            _IsEntityDeleting = Value
        End Set
    End Property
    Public Property ActivityLog() As Model.ActivityLog
        Get
            Return (_ActivityLog)
        End Get
        Set(ByVal Value As Model.ActivityLog)
            _ActivityLog = Value
        End Set
    End Property
    Public Property User() As Model.SecurityUser
        Get
            Return (_User)
        End Get
        Set(ByVal Value As Model.SecurityUser)
            _User = Value
        End Set
    End Property
    Public Property TransactionMode() As Integer
        Get
            Return (_TransactionMode)
        End Get
        Set(ByVal Value As Integer)
            _TransactionMode = Value
        End Set
    End Property
    Public Property TransactionEntity() As String
        Get
            Return (_TransactionEntity)
        End Get
        Set(ByVal Value As String)
            _TransactionEntity = Value
        End Set
    End Property
    Public Property Action() As Integer
        Get
            Return (_Action)
        End Get
        Set(ByVal Value As Integer)
            _Action = Value
        End Set
    End Property
    Public Property TransactionComments() As String
        Get
            Return (_TransactionComments)
        End Get
        Set(ByVal Value As String)
            _TransactionComments = Value
        End Set
    End Property
    Public Property TransactionDate() As Date
        Get
            Return (_TransactionDate)
        End Get
        Set(ByVal Value As Date)
            _TransactionDate = Value
        End Set
    End Property
    Public Property NetTotal() As Double
        Get
            Return (_NetTotal)
        End Get
        Set(ByVal Value As Double)
            _NetTotal = Value
        End Set
    End Property
    Public Property Shop() As Model.Shop
        Get
            Return (_Shop)
        End Get
        Set(ByVal Value As Model.Shop)
            _Shop = Value
        End Set
    End Property
    ''' <summary>
    ''' The property name is spelled differently from its backing field _EntitiyTransactionID, so
    ''' searches for one spelling will miss the other.
    ''' </summary>
    Public Property EntityTransactionID() As Integer
        Get
            Return (_EntitiyTransactionID)
        End Get
        Set(ByVal Value As Integer)
            _EntitiyTransactionID = Value
        End Set
    End Property
End Class
