''' <summary>
''' Collects the inputs gathered before an STR is generated: source shop, date, mode, two reference
''' numbers, a media choice, three DataTables of delivery media, products and destination shops, the
''' Inc_SourceQty flag and an activity log. The tables are Nothing until assigned and are held by
''' reference, so changes made to them elsewhere show through these properties.
''' </summary>
Public Class strBeforeGeneration
#Region "Declaration"
    ''' <summary>
    ''' Exposed as MediaID; Source_ShopID and Destination_Shop likewise differ from their field
    ''' names.
    ''' </summary>
    Private _Media_ID As Integer
    ''' <summary>
    ''' The Media text and MediaID are stored independently.
    ''' </summary>
    Private _Media As String
    Private _STR_RefNo As String
    Private _SourceShopID As Integer
    ''' <summary>
    ''' Each DataTable property stores the caller's table itself, not a copy.
    ''' </summary>
    Private _dtDelivery_Media As DataTable
    Private _dtSTRProduct As DataTable
    Private _dtDestinationShop As DataTable
    ''' <summary>
    ''' Defaults to Date.MinValue until set.
    ''' </summary>
    Private _STRDate As Date
    Private _Inc_SourceQty As Boolean
    ''' <summary>
    ''' Free text; no allowed modes are enforced here.
    ''' </summary>
    Private _STR_Mode As String

    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' RefNo and STR_RefNo are separate strings, and setting one leaves the other unchanged.
    ''' </summary>
    Private _RefNo As String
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

    Public Property MediaID() As Integer
        Get
            Return _Media_ID
        End Get
        Set(ByVal value As Integer)
            _Media_ID = value
        End Set
    End Property
    Public Property Media() As String
        Get
            Return _Media
        End Get
        Set(ByVal value As String)
            _Media = value
        End Set
    End Property
    Public Property STRDate() As Date
        Get
            Return _STRDate
        End Get
        Set(ByVal value As Date)
            _STRDate = value
        End Set
    End Property
    Public Property STR_RefNo() As String
        Get
            Return _STR_RefNo
        End Get
        Set(ByVal value As String)
            _STR_RefNo = value
        End Set
    End Property
    Public Property Source_ShopID() As Integer
        Get
            Return _SourceShopID
        End Get
        Set(ByVal value As Integer)
            _SourceShopID = value
        End Set
    End Property
    Public Property Destination_Shop() As DataTable
        Get
            Return _dtDestinationShop
        End Get
        Set(ByVal value As DataTable)
            _dtDestinationShop = value
        End Set
    End Property
    Public Property STR_Products() As DataTable
        Get
            Return _dtSTRProduct
        End Get
        Set(ByVal value As DataTable)
            _dtSTRProduct = value
        End Set
    End Property
    Public Property Delivery_Media() As DataTable
        Get
            Return _dtDelivery_Media
        End Get
        Set(ByVal value As DataTable)
            _dtDelivery_Media = value
        End Set
    End Property
    
    Public Property Inc_SourceQty() As Boolean
        Get
            Return _Inc_SourceQty
        End Get
        Set(ByVal value As Boolean)
            _Inc_SourceQty = value
        End Set
    End Property
    Public Property STR_Mode() As String
        Get
            Return _STR_Mode
        End Get
        Set(ByVal value As String)
            _STR_Mode = value
        End Set
    End Property

    Public Property RefNo() As String
        Get
            Return _RefNo
        End Get
        Set(ByVal value As String)
            _RefNo = value
        End Set
    End Property
#End Region

End Class
