''' <summary>
''' Carries the filter values for a goods-received report: an optional date range or a relative day
''' offset, shop, vendor and line-item ID strings, a product code, and two byte flags. Each property
''' simply gets or sets its backing field, so the class does no validation and leaves the meaning of
''' the flags and strings to its callers.
''' </summary>
Public Class RptGrnReport
    ''' <summary>
    ''' A Byte flag rather than a Boolean; it starts at 0, so an unset option reads as zero.
    ''' </summary>
    Private _ApplyDate As Byte = 0
    ''' <summary>
    ''' Nullable, so an unset bound can be told apart from a real date; both bounds stay Nothing
    ''' until they are assigned.
    ''' </summary>
    Private _FromDate As Date?
    Private _ToDate As Date?
    ''' <summary>
    ''' A Double that starts at 0, so it can hold fractional day counts; nothing here ties it to
    ''' FromDate or ToDate.
    ''' </summary>
    Private _RelativeDaysFrom As Double = 0
    ''' <summary>
    ''' The ID filters start as String.Empty rather than Nothing, so callers can read them on a new
    ''' instance without a null check.
    ''' </summary>
    Private _vendorIDs As String = String.Empty
    Private _LineItemIDs As String = String.Empty
    Private _ProductCode As String = String.Empty
    Private _ItemWise As Byte = 0
    Private _ShopIDs As String = String.Empty
    Public Property ShopIDs() As String
        Get
            Return _ShopIDs
        End Get
        Set(ByVal value As String)
            _ShopIDs = value
        End Set
    End Property
    Public Property vendorIDs() As String
        Get
            Return _vendorIDs
        End Get
        Set(ByVal value As String)
            _vendorIDs = value
        End Set
    End Property
    Public Property LineItemIDs() As String
        Get
            Return _LineItemIDs
        End Get
        Set(ByVal value As String)
            _LineItemIDs = value
        End Set
    End Property
    Public Property ApplyDate() As Byte
        Get
            Return _ApplyDate
        End Get
        Set(ByVal value As Byte)
            _ApplyDate = value
        End Set
    End Property

    Public Property ItemWise() As Byte
        Get
            Return _ItemWise
        End Get
        Set(ByVal value As Byte)
            _ItemWise = value
        End Set
    End Property
    Public Property ProductCode() As String
        Get
            Return _ProductCode
        End Get
        Set(ByVal value As String)
            _ProductCode = value
        End Set
    End Property
    Public Property RelativeDaysFrom() As Double
        Get
            Return _RelativeDaysFrom
        End Get
        Set(ByVal value As Double)
            _RelativeDaysFrom = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when it was never set, so check HasValue before reading Value.
    ''' </summary>
    Public Property ToDate() As Date?
        Get
            Return _ToDate
        End Get
        Set(ByVal value As Date?)
            _ToDate = value
        End Set
    End Property

    Public Property FromDate() As Date?
        Get
            Return _FromDate
        End Get
        Set(ByVal value As Date?)
            _FromDate = value
        End Set
    End Property
End Class
