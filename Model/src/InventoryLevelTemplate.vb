''' <summary>
''' Holds a named inventory-level template for one shop: Min, Max, Opt and Reorder quantities plus
''' an activity log. Min and Max are stored as Integers but exposed as strings, while Opt and
''' Reorder are plain Integers.
''' </summary>
Public Class InventoryLevelTemplate

#Region "Declaration"
    Private _ShopID As Integer
    Private _TemplateName As String
    Private _Min As Integer
    Private _Max As Integer
    Private _Opt As Integer
    Private _reorder As Integer
    Private _ActivityLog As New ActivityLog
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
    Public Property TemplateName() As String
        Get
            Return _TemplateName
        End Get
        Set(ByVal value As String)
            _TemplateName = value
        End Set
    End Property
    ''' <summary>
    ''' Setting converts the text with Visual Basic rules: "10.5" rounds half to even and stores 10,
    ''' Nothing stores 0, and non-numeric text throws.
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
    ''' Uses the same conversion as Min, and the class does not check that Max is at least Min.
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
    Public Property Reorder() As Integer
        Get
            Return _reorder
        End Get
        Set(ByVal value As Integer)
            _reorder = value
        End Set
    End Property

#End Region
End Class
