''' <summary>
''' Holds one product-assembly row: the Integer IDs ProductIDAssembly and ProductIDPart, a quantity,
''' a start date, a Product object and a row-state string. Each value sits behind an unchecked
''' read/write property, all inside one region. ActivityLog is created for each instance, but
''' Product stays Nothing until a caller assigns it.
''' </summary>
Public Class ProductAssembly

#Region "Attributes and Properties..."
    Private _productAssemblyID As Integer
    ''' <summary>
    ''' Double, so fractional quantities such as 0.5 are kept; nothing here rejects zero or negative
    ''' values.
    ''' </summary>
    Private _Quantity As Double
    Private _startDate As Date
    Private _productIDAssembly As Integer
    Private _productIDPart As Integer
    Private _product As Product
    ''' <summary>
    ''' Free text with no values defined in this class; callers choose what each string means.
    ''' </summary>
    Private _RowState As String
    Private _ActivityLog As New ActivityLog()

    Public Property RowState() As String
        Get
            Return _RowState
        End Get
        Set(ByVal value As String)
            _RowState = value
        End Set
    End Property
    Public Property ProductAssemblyID() As Integer
        Get
            Return _productAssemblyID
        End Get
        Set(ByVal value As Integer)
            _productAssemblyID = value
        End Set
    End Property

    Public Property Quantity() As Double
        Get
            Return _Quantity
        End Get
        Set(ByVal value As Double)
            _Quantity = value
        End Set
    End Property

    Public Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            _startDate = value
        End Set
    End Property
    Public Property ProductIDAssembly() As Integer
        Get
            Return _productIDAssembly
        End Get
        Set(ByVal value As Integer)
            _productIDAssembly = value
        End Set
    End Property
    Public Property ProductIDPart() As Integer
        Get
            Return _productIDPart
        End Get
        Set(ByVal value As Integer)
            _productIDPart = value
        End Set
    End Property

    Public Property Product() As Product
        Get
            Return _product
        End Get
        Set(ByVal value As Product)
            _product = value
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
#End Region

End Class
