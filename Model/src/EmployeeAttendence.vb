''' <summary>
''' Holds one attendance record for a shop employee on a given date: the Shop and ShopEmployee
''' objects, clock-in and clock-out times, a status, a type and comments. It has no constructor, so
''' Shop, Employee and ActivityLog stay Nothing until they are assigned.
''' </summary>
Public Class EmployeeAttendence
#Region "Feilds"
    Private _ID As Integer
    Private _Shop As Shop
    Private _Employee As ShopEmployee
    ''' <summary>
    ''' Not nullable: an unset AttendenceDate reads as Date.MinValue (1 January 0001), not Nothing.
    ''' </summary>
    Private _AttendenceDate As Date
    ''' <summary>
    ''' TimeIn and TimeOut are nullable, so a record can exist before either time is known; an unset
    ''' value reads as Nothing rather than a default date.
    ''' </summary>
    Private _TimeIn As Date?
    Private _TimeOut As Date?
    ''' <summary>
    ''' Status and Type are free text; the class does not restrict them to any set of values.
    ''' </summary>
    Private _Status As String
    Private _Comments As String
    Private _ActivityLog As ActivityLog

    Private _Type As String
#End Region

#Region "Property"
    Public Property Type As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = value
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

    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property

    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    Public Property TimeOut() As Date?
        Get
            Return _TimeOut
        End Get
        Set(ByVal value As Date?)
            _TimeOut = value
        End Set
    End Property

    Public Property TimeIn() As Date?
        Get
            Return _TimeIn
        End Get
        Set(ByVal value As Date?)
            _TimeIn = value
        End Set
    End Property

    Public Property AttendenceDate() As Date
        Get
            Return _AttendenceDate
        End Get
        Set(ByVal value As Date)
            _AttendenceDate = value
        End Set
    End Property

    Public Property Employee() As ShopEmployee
        Get
            Return _Employee
        End Get
        Set(ByVal value As ShopEmployee)
            _Employee = value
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

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
#End Region

End Class
