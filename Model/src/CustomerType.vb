''' <summary>
''' Describes one customer type as a data object: names, codes, a discount percentage, sort and
''' default settings, an earning-points percentage and an active flag. Each value sits in a private
''' field behind an unchecked read/write property. The constructor, not a field initializer, creates
''' the ActivityLog, so every new instance starts with its own log object. Numeric fields start at
''' 0, IsActive at False and String fields at Nothing until a caller sets them.
''' </summary>
Public Class CustomerType
    Private _customer_type_id As Integer
    Private _customer_type_name As String
    Private _customer_type_code As String
    ''' <summary>
    ''' Double, so fractional percentages such as 12.5 are kept; compare the Integer
    ''' _EarningPointsPercentage below, which cannot hold 12.5 as a fraction.
    ''' </summary>
    Private _discount_percentage As Double
    Private _percentage_code As String
    Private _comments As String
    ''' <summary>
    ''' The read-only status is held as a String, not a Boolean, so callers compare text; this class
    ''' gives no meaning to any value.
    ''' </summary>
    Private _readonly As String
    Private _sort_order As Integer
    ''' <summary>
    ''' Integer, not Boolean; this class attaches no meaning to particular values, so callers decide
    ''' which numbers mark the default type.
    ''' </summary>
    Private _default_type As Integer
    Private _ActivityLog As ActivityLog
    Private _EarningPointsPercentage As Integer
    Private _IsActive As Boolean
    ''' <summary>
    ''' Integer identifier only; no category object is held or checked here.
    ''' </summary>
    Private _TypeCategoryID As Integer

    Public Sub New()
        _ActivityLog = New ActivityLog
    End Sub

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property customer_type_id() As Integer
        Get
            Return _customer_type_id
        End Get
        Set(ByVal value As Integer)
            _customer_type_id = value
        End Set
    End Property
    Public Property TypeCategoryID() As Integer
        Get
            Return _TypeCategoryID
        End Get
        Set(ByVal value As Integer)
            _TypeCategoryID = value
        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            Return _IsActive
        End Get
        Set(ByVal value As Boolean)
            _IsActive = value
        End Set
    End Property
    Public Property customer_type_name() As String
        Get
            Return _customer_type_name
        End Get
        Set(ByVal value As String)
            _customer_type_name = value
        End Set
    End Property
    Public Property customer_type_code() As String
        Get
            Return _customer_type_code
        End Get
        Set(ByVal value As String)
            _customer_type_code = value
        End Set
    End Property
    Public Property discount_percentage() As Double
        Get
            Return _discount_percentage
        End Get
        Set(ByVal value As Double)
            _discount_percentage = value
        End Set
    End Property
    Public Property percentage_code() As String
        Get
            Return _percentage_code
        End Get
        Set(ByVal value As String)
            _percentage_code = value
        End Set
    End Property
    Public Property comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            _comments = value
        End Set
    End Property
    Public Property isReadonly() As String
        Get
            Return _readonly
        End Get
        Set(ByVal value As String)
            _readonly = value
        End Set
    End Property
    Public Property sort_order() As Integer
        Get
            Return _sort_order
        End Get
        Set(ByVal value As Integer)
            _sort_order = value
        End Set
    End Property
    Public Property default_type() As Integer
        Get
            Return _default_type
        End Get
        Set(ByVal value As Integer)
            _default_type = value
        End Set
    End Property
    Public Property EarningPointsPercentage() As Integer
        Get
            Return _EarningPointsPercentage
        End Get
        Set(ByVal value As Integer)
            _EarningPointsPercentage = value
        End Set
    End Property
End Class
