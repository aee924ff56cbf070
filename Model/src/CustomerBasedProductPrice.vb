''' <summary>
''' Holds one per-customer price for a SKU item as a plain data object. Each value lives in a
''' private field behind a read/write property with no checks, so callers can fill and read it in
''' any order. A new ActivityLog is created for every instance, so ActivityLog is never Nothing
''' unless a caller assigns Nothing.
''' </summary>
Public Class CustomerBasedProductPrice
    Private _CustomerBasedProdPriceID As Integer
    Private _CustomerID As Integer
    Private _SKUItemID As Integer
    Private _SKUItemCode As String
    Private _ProductName As String
    ''' <summary>
    ''' Held as a single String that this class never splits or parses, so its format is set by
    ''' whoever fills it; it stays Nothing until assigned.
    ''' </summary>
    Private _StrSelectdShopsID As String
    Private _StrDeletedShopsID As String
    ''' <summary>
    ''' Double, so the price is kept in binary floating point; it starts at 0 until set.
    ''' </summary>
    Private _Price As Double
    ''' <summary>
    ''' Starts as Date.MinValue until a caller sets it, since no constructor or initializer gives it
    ''' another value.
    ''' </summary>
    Private _LastUpdate As Date
    Private _ActivityLog As New ActivityLog

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property CustomerBasedProdPriceID() As Integer
        Get
            Return _CustomerBasedProdPriceID
        End Get
        Set(ByVal value As Integer)
            _CustomerBasedProdPriceID = value
        End Set
    End Property
    Public Property CustomerID() As Integer
        Get
            Return _CustomerID
        End Get
        Set(ByVal value As Integer)
            _CustomerID = value
        End Set
    End Property
    Public Property SKUItemID() As Integer
        Get
            Return _SKUItemID
        End Get
        Set(ByVal value As Integer)
            _SKUItemID = value
        End Set
    End Property
    Public Property ProductName() As String
        Get
            Return _ProductName
        End Get
        Set(ByVal value As String)
            _ProductName = value
        End Set
    End Property
    Public Property StrSelectdShopsID() As String
        Get
            Return _StrSelectdShopsID
        End Get
        Set(ByVal value As String)
            _StrSelectdShopsID = value
        End Set
    End Property
    Public Property StrDeletedShopsID() As String
        Get
            Return _StrDeletedShopsID
        End Get
        Set(ByVal value As String)
            _StrDeletedShopsID = value
        End Set
    End Property
    Public Property Price() As Double
        Get
            Return _Price
        End Get
        Set(ByVal value As Double)
            _Price = value
        End Set
    End Property

    Public Property LastUpdate() As Date
        Get
            Return _LastUpdate
        End Get
        Set(ByVal value As Date)
            _LastUpdate = value
        End Set
    End Property

End Class
