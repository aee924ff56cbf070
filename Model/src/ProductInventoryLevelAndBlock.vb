''' <summary>
''' Holds inventory-level settings for one product, size and combination in one shop, with shop and
''' product names, plus str-prefixed strings that carry several shops, line items, products, sizes
''' or combinations at once. Min and Max are Integers exposed as strings, and the reorder point is a
''' Double exposed as an Integer, so each read and write converts. Each object gets its own activity
''' log.
''' </summary>
Public Class ProductInventoryLevelAndBlock

#Region "Declaration"
    Private _ShopID As Integer
    Private _ShopName As String
    ''' <summary>
    ''' LineItem is text, while the other identifiers are Integers.
    ''' </summary>
    Private _LineItem As String
    Private _CombinationID As Integer
    Private _SizeID As Integer
    ''' <summary>
    ''' 0 until set, like the other Integer identifiers.
    ''' </summary>
    Private _ProductInventoryId As Integer
    Private _ProductName As String
    ''' <summary>
    ''' The template is kept only by name as text; no link to an InventoryLevelTemplate object is
    ''' held.
    ''' </summary>
    Private _TemplateName As String
    Private _Min As Integer
    Private _Max As Integer
    Private _Opt As Integer
    ''' <summary>
    ''' The str-prefixed fields are plain strings, not lists, and nothing here parses them or checks
    ''' them against ShopID, CombinationID or SizeID.
    ''' </summary>
    Private _strShops As String
    Private _strLineItems As String
    Private _strProducts As String
    Private _strSizes As String
    Private _strCombinations As String
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' A Double field, but it is written only through Reorderpoint, which takes an Integer, so it
    ''' only ever holds whole numbers.
    ''' </summary>
    Private _ReorderPoint As Double
#End Region
#Region "Property"
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property
    Public Property strProducts() As String
        Get
            Return _strProducts
        End Get
        Set(ByVal value As String)
            _strProducts = value
        End Set
    End Property
    Public Property strShops() As String
        Get
            Return _strShops
        End Get
        Set(ByVal value As String)
            _strShops = value
        End Set
    End Property
    Public Property strSizes() As String
        Get
            Return _strSizes
        End Get
        Set(ByVal value As String)
            _strSizes = value
        End Set
    End Property
    Public Property strCombinations() As String
        Get
            Return _strCombinations
        End Get
        Set(ByVal value As String)
            _strCombinations = value
        End Set
    End Property
    Public Property strLineItems() As String
        Get
            Return _strLineItems
        End Get
        Set(ByVal value As String)
            _strLineItems = value
        End Set
    End Property


    Public Property TemplateName() As String
        Get
            Return _TemplateName
        End Get
        Set(ByVal value As String)
            _TemplateName = value
        End Set
    End Property
    ''' <summary>
    ''' Setting converts the text with Visual Basic rules: "4.5" stores 4, Nothing stores 0, and
    ''' non-numeric text throws.
    ''' </summary>
    Public Property Min() As String
        Get
            Return _Min
        End Get
        Set(ByVal value As String)
            _Min = value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same conversion as Min; Max is not compared with Min or Opt here.
    ''' </summary>
    Public Property Max() As String
        Get
            Return _Max
        End Get
        Set(ByVal value As String)
            _Max = value
        End Set
    End Property
    Public Property Opt() As Integer
        Get
            Return _Opt
        End Get
        Set(ByVal value As Integer)
            _Opt = value
        End Set
    End Property
    Public Property CombinationID() As Integer
        Get
            Return _CombinationID
        End Get
        Set(ByVal value As Integer)
            _CombinationID = value
        End Set
    End Property
    Public Property ProductInventoryId() As Integer
        Get
            Return _ProductInventoryId
        End Get
        Set(ByVal value As Integer)
            _ProductInventoryId = value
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
    Public Property ShopName() As String
        Get
            Return _ShopName
        End Get
        Set(ByVal value As String)
            _ShopName = value
        End Set
    End Property
    Public Property SizeID() As Integer
        Get
            Return _SizeID
        End Get
        Set(ByVal value As Integer)
            _SizeID = value
        End Set
    End Property
    Public Property LineItem() As String
        Get
            Return _LineItem
        End Get
        Set(ByVal value As String)
            _LineItem = value
        End Set
    End Property

    ''' <summary>
    ''' Declared as Integer over a Double field. The getter narrows with rounding, which changes
    ''' nothing here because the setter only stores whole numbers.
    ''' </summary>
    Public Property Reorderpoint() As Integer
        Get
            Return _ReorderPoint
        End Get
        Set(value As Integer)
            _ReorderPoint = value
        End Set
    End Property
#End Region
End Class
