' Holds one product item as plain properties: a product and a size, two combination identifiers,
' an average cost price and a customer SKU code. Each property reads and writes its own backing
' field with no checks or conversion, so whatever a caller assigns is returned unchanged.
Imports System
Public Class ProductItem

#Region "ProductItem Property Attributes"
    Private _productItemID As Integer
    Private _productID As Integer
    Private _sizeID As Integer
    Private _productCombinitionID As Integer
    Private _avgCostPrice As Double
    ''' <summary>
    ''' _combinitionID and _productCombinitionID are separate fields. Setting one leaves the other
    ''' at its own value, which is 0 until it is assigned.
    ''' </summary>
    Private _combinitionID As Integer
    ''' <summary>
    ''' The $ type character makes this a String. With no initializer it starts as Nothing, not an
    ''' empty string, so CustomerSKUCode reads Nothing until it is set.
    ''' </summary>
    Private _CustomerSKUCode$
    ''' <summary>
    ''' This object is created with the instance, so ActivityLog is not Nothing on a new
    ''' ProductItem, and each item gets its own log object.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
#End Region
 
#Region "ProductItem Public Properties"

    Public Property ProductItemID() As Integer
        Get
            Return _productItemID
        End Get

        Set(ByVal Value As Integer)
            _productItemID = Value
        End Set
    End Property

    Public Property ProductID() As Integer
        Get
            Return _productID
        End Get

        Set(ByVal Value As Integer)
            _productID = Value
        End Set
    End Property

    Public Property SizeID() As Integer
        Get
            Return _sizeID
        End Get

        Set(ByVal Value As Integer)
            _sizeID = Value
        End Set
    End Property

    Public Property ProductCombinitionID() As Integer
        Get
            Return _productCombinitionID
        End Get

        Set(ByVal Value As Integer)
            _productCombinitionID = Value
        End Set
    End Property

    Public Property AvgCostPrice() As Double
        Get
            Return _avgCostPrice
        End Get

        Set(ByVal Value As Double)
            _avgCostPrice = Value
        End Set
    End Property

    Public Property CombinitionID() As Integer
        Get
            Return _combinitionID
        End Get

        Set(ByVal Value As Integer)
            _combinitionID = Value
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

    Public Property CustomerSKUCode() As String
        Get
            Return _CustomerSKUCode
        End Get
        Set(ByVal Value As String)
            _CustomerSKUCode = Value
        End Set
    End Property
#End Region
End Class
