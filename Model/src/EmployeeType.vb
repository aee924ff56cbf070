''' <summary>
''' Holds one employee type as a data object: an Integer ID, name and code strings, a sort order,
''' comments and a Boolean read-only flag, each behind a read/write property with no checks. The
''' ActivityLog field initializer gives every instance its own log object.
''' </summary>
Public Class EmployeeType
    '/ tblEmployeeType Information
    Private _EmployeeTypeID As Integer
    Private _EmployeeTypeName As String
    Private _EmployeeTypeCode As String
    ''' <summary>
    ''' Integer defaulting to 0; this class does nothing to resolve ties between equal values.
    ''' </summary>
    Private _SortOrder As Integer
    Private _Comments As String
    ''' <summary>
    ''' Boolean here, while CustomerType and LineItem keep their read-only marker as a String, so
    ''' code moving values between these types must convert.
    ''' </summary>
    Private _Isreadonly As Boolean
    Private _ActivityLog As New ActivityLog()


    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property EmployeeTypeID() As Integer
        Get
            Return _EmployeeTypeID
        End Get
        Set(ByVal value As Integer)
            _EmployeeTypeID = value
        End Set
    End Property


    Public Property EmployeeTypeName() As String
        Get
            Return _EmployeeTypeName
        End Get
        Set(ByVal value As String)
            _EmployeeTypeName = value
        End Set
    End Property

    Public Property EmployeeTypeCode() As String
        Get
            Return _EmployeeTypeCode
        End Get
        Set(ByVal value As String)
            _EmployeeTypeCode = value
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

    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property

    Public Property Isreadonly() As Boolean
        Get
            Return _Isreadonly
        End Get
        Set(ByVal value As Boolean)
            _Isreadonly = value
        End Set
    End Property

End Class
