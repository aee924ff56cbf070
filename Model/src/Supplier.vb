''' <summary>
''' Holds one supplier's master record: id, code and name, contact details, SupplierNTN, city,
''' linked GLAccount, opening balance and date, sort position, comments, a read-only flag, an
''' activity log and a list of SuppAcList entries. The activity log and the list are created for
''' every instance. Every property is a plain pass-through with no validation or formatting.
''' </summary>
Public Class Supplier

#Region "Declaration"
    ''' <summary>
    ''' 0 until assigned, while SupplierCode and SupplierName start as Nothing.
    ''' </summary>
    Private _SupplierID As Integer
    Private _SupplierName As String
    Private _SupplierCode As String
    ''' <summary>
    ''' The phone, mobile, email and fax fields are unvalidated text that may stay Nothing.
    ''' </summary>
    Private _Phone1 As String
    Private _Phone2 As String
    Private _Mobile As String
    Private _EMail As String
    Private _Fax As String
    Private _Address As String
    ''' <summary>
    ''' Defaults to False. The setters ignore it, so it does not stop changes to this object.
    ''' </summary>
    Private _IsReadOnly As Boolean
    ''' <summary>
    ''' An Integer defaulting to 0; no uniqueness among suppliers is enforced here.
    ''' </summary>
    Private _SortOrder As Integer
    Private _Comments As String
    Private _ContactPerson As String
    Private _SupplierNTN As String
    ''' <summary>
    ''' Nothing until assigned, as is _SupplierGLAccount, so code reading SupplierCity or
    ''' SupplierGLAccount must check for Nothing before using their members.
    ''' </summary>
    Private _SupplierCity As City
    Private _SupplierGLAccount As GLAccount
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' A Double starting at 0; binary floating point stores amounts such as 0.10 only
    ''' approximately.
    ''' </summary>
    Private _OpeningBalance As Double
    ''' <summary>
    ''' Defaults to Date.MinValue, so an unset opening date cannot be told apart from that value.
    ''' </summary>
    Private _OpeningDate As Date
    ''' <summary>
    ''' Each entry is a SuppAcList object that carries its own ActivityLog and SecurityUser.
    ''' </summary>
    Private _SuppList As New List(Of SuppAcList)
#End Region

#Region "Property"
    Public Property OpeningBalance() As Double
        Get
            Return _OpeningBalance
        End Get
        Set(ByVal value As Double)
            _OpeningBalance = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning replaces the log that the field initializer created for this instance.
    ''' </summary>
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property SupplierGLAccount() As GLAccount
        Get
            Return _SupplierGLAccount
        End Get
        Set(ByVal value As GLAccount)
            _SupplierGLAccount = value
        End Set
    End Property

    Public Property SupplierCity() As City
        Get
            Return _SupplierCity
        End Get
        Set(ByVal value As City)
            _SupplierCity = value
        End Set
    End Property
    Public Property SupplierNTN() As String
        Get
            Return _SupplierNTN
        End Get
        Set(ByVal value As String)
            _SupplierNTN = value
        End Set
    End Property
    Public Property ContactPerson() As String
        Get
            Return _ContactPerson
        End Get
        Set(ByVal value As String)
            _ContactPerson = value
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
    Public Property SortOrder() As Integer
        Get
            Return _SortOrder
        End Get
        Set(ByVal value As Integer)
            _SortOrder = value
        End Set
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
        End Set
    End Property
    Public Property Address() As String
        Get
            Return _Address
        End Get
        Set(ByVal value As String)
            _Address = value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return _Fax
        End Get
        Set(ByVal value As String)
            _Fax = value
        End Set
    End Property
    Public Property Mobile() As String
        Get
            Return _Mobile
        End Get
        Set(ByVal value As String)
            _Mobile = value
        End Set
    End Property
    Public Property EMail() As String
        Get
            Return _EMail
        End Get
        Set(ByVal value As String)
            _EMail = value
        End Set
    End Property
    Public Property Phone2() As String
        Get
            Return _Phone2
        End Get
        Set(ByVal value As String)
            _Phone2 = value
        End Set
    End Property
    Public Property Phone1() As String
        Get
            Return _Phone1
        End Get
        Set(ByVal value As String)
            _Phone1 = value
        End Set
    End Property

    Public Property SupplierCode() As String
        Get
            Return _SupplierCode
        End Get
        Set(ByVal value As String)
            _SupplierCode = value
        End Set
    End Property
    Public Property SupplierName() As String
        Get
            Return _SupplierName
        End Get
        Set(ByVal value As String)
            _SupplierName = value
        End Set
    End Property
    Public Property SupplierID() As Integer
        Get
            Return _SupplierID
        End Get
        Set(ByVal value As Integer)
            _SupplierID = value
        End Set
    End Property


    Public Property OpeningDate() As Date
        Get
            Return _OpeningDate
        End Get
        Set(ByVal value As Date)
            _OpeningDate = value
        End Set
    End Property


    ''' <summary>
    ''' The setter stores the caller's list reference without copying it, so later changes to that
    ''' list show here.
    ''' </summary>
    Public Property SuppList() As List(Of SuppAcList)
        Get
            Return _SuppList
        End Get
        Set(ByVal value As List(Of SuppAcList))
            _SuppList = value
        End Set
    End Property
#End Region

End Class
