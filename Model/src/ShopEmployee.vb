' Holds one shop employee: the shop, a code, name, type, salary, start and end dates, a
' sales-person flag and an attached user number. Properties are direct pass-throughs.
Imports System

Public Class ShopEmployee

#Region "ShopEmployee Property Attributes"
    ''' <summary>
    ''' A new Shop is built for every ShopEmployee, and that Shop builds its own priority, group,
    ''' type, city and log objects and an empty configuration list. Shop is therefore not Nothing,
    ''' but it holds defaults until replaced or filled.
    ''' </summary>
    Private _Shop As New Shop
    Private _ShopEmployeeID As Integer
    ''' <summary>
    ''' AttachedUser is a bare Integer that defaults to 0, and nothing here ties it to a user
    ''' record.
    ''' </summary>
    Private _AttachedUser As Integer
    Private _EmployeeCode As String = String.Empty
    Private _EmployeeName As String = String.Empty
    ''' <summary>
    ''' EmployeeType is created with the instance and is not Nothing on a new employee.
    ''' </summary>
    Private _EmployeeType As New EmployeeType
    ''' <summary>
    ''' Salary is an Int64, so it holds whole amounts only, with no fractional part.
    ''' </summary>
    Private _EmployeeSalary As Int64 = 0
    ''' <summary>
    ''' Assigning Nothing to a Date gives DateTime.MinValue, so both dates start at 01/01/0001
    ''' 00:00:00. These fields are not Nullable, so an unset end date cannot be told apart from that
    ''' minimum date.
    ''' </summary>
    Private _EmployeeStartDate As Date = Nothing
    Private _EmployeeEndDate As Date = Nothing
    Private _IsSalesPerson As Boolean = False
    Private _ActivityLog As New ActivityLog
#End Region
 
#Region "ShopEmployee Public Properties"
    Public Property AttachedUser() As Integer
        Get
            Return _AttachedUser
        End Get
        Set(ByVal value As Integer)
            _AttachedUser = value
        End Set
    End Property
    Public Property ActivityLog As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property ShopEmployeeID() As Integer
        Get
            Return _ShopEmployeeID
        End Get

        Set(ByVal Value As Integer)
            _ShopEmployeeID = Value
        End Set
    End Property

    Public Property Shop() As Shop
        Get
            Return _Shop
        End Get

        Set(ByVal Value As Shop)
            _Shop = Value
        End Set
    End Property


    Public Property EmployeeCode() As String
        Get
            Return _EmployeeCode
        End Get

        Set(ByVal Value As String)
            _EmployeeCode = Value
        End Set
    End Property

    Public Property EmployeeName() As String
        Get
            Return _EmployeeName
        End Get

        Set(ByVal Value As String)
            _EmployeeName = Value
        End Set
    End Property

    Public Property EmployeeType() As EmployeeType
        Get
            Return _EmployeeType
        End Get

        Set(ByVal Value As EmployeeType)
            _EmployeeType = Value
        End Set
    End Property

    Public Property EmployeeSalary() As Int64
        Get
            Return _EmployeeSalary
        End Get

        Set(ByVal Value As Int64)
            _EmployeeSalary = Value
        End Set
    End Property

    Public Property EmployeeStartDate() As DateTime
        Get
            Return _EmployeeStartDate
        End Get

        Set(ByVal Value As DateTime)
            _EmployeeStartDate = Value
        End Set
    End Property

    Public Property EmployeeEndDate() As DateTime
        Get
            Return _EmployeeEndDate
        End Get

        Set(ByVal Value As DateTime)
            _EmployeeEndDate = Value
        End Set
    End Property

    Public Property IsSalesPerson() As Boolean
        Get
            Return _IsSalesPerson
        End Get

        Set(ByVal Value As Boolean)
            _IsSalesPerson = Value
        End Set
    End Property
#End Region
End Class
