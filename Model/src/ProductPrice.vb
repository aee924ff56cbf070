' Holds one price record for a product or product item: the amount, a start and end date, a
' read-only flag, an action string and an optional list of ProductItem objects. Properties pass
' values straight through to their fields, so nothing here ties StartDate to EndDate or
' ProductItemID to ProductID.
Imports System
Public Class ProductPrice
#Region "ProductPrice Property Attributes"
    Private _productPriceID As Integer
    Private _productPrice As Double
    ''' <summary>
    ''' StartDate and EndDate are plain DateTime, not Nullable. A date that was never assigned reads
    ''' as DateTime.MinValue and cannot be told apart from one explicitly set to that value.
    ''' </summary>
    Private _startDate As DateTime
    Private _endDate As DateTime
    ''' <summary>
    ''' IsReadonly is typed String rather than Boolean and starts as Nothing, so any test of it is
    ''' done by the caller as a string comparison.
    ''' </summary>
    Private _ISReadonly As String
    Private _productItemID As Integer
    Private _productID As Integer
    ''' <summary>
    ''' This list has no initializer, so ProductItems is Nothing until a list is assigned, and code
    ''' that adds to it must create the list first. The getter returns the list object itself, so
    ''' changes made through it are seen by every holder of this price.
    ''' </summary>
    Private _productItems As List(Of ProductItem)
    Private _Action As String
    Private _ActivityLog As New ActivityLog
#End Region

#Region "ProductPrice Public Properties"

    Public Property ProductPriceID() As Integer
        Get
            Return _productPriceID
        End Get
        Set(ByVal Value As Integer)
            _productPriceID = Value
        End Set
    End Property

    Public Property ProductPrice() As Double
        Get
            Return _productPrice
        End Get
        Set(ByVal Value As Double)
            _productPrice = Value
        End Set
    End Property

    Public Property StartDate() As DateTime
        Get
            Return _startDate
        End Get

        Set(ByVal Value As DateTime)
            _startDate = Value
        End Set
    End Property

    Public Property EndDate() As DateTime
        Get
            Return _endDate
        End Get

        Set(ByVal Value As DateTime)
            _endDate = Value
        End Set
    End Property

    Public Property IsReadonly() As String
        Get
            Return _ISReadonly
        End Get

        Set(ByVal Value As String)
            _ISReadonly = Value
        End Set
    End Property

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

    Public Property ProductItems() As List(Of ProductItem)
        Get
            Return _productItems
        End Get

        Set(ByVal Value As List(Of ProductItem))
            _productItems = Value
        End Set
    End Property

    Public Property Action() As String
        Get
            Return _Action
        End Get
        Set(ByVal Value As String)
            _Action = Value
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
#End Region
End Class
