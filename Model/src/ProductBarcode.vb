''' <summary>
''' Holds the settings of one product barcode template: image and report file names, a
''' size-and-colour flag, an active flag, row and column counts, margins and a maximum product code.
''' Every value is a private field behind a read/write property, with no checks and no ActivityLog.
''' Margins are held as Strings, so any arithmetic on them needs a conversion first. An equality
''' test between margins compares text, so "5" and "5.0" count as different.
''' </summary>
Public Class ProductBarcode

#Region "Proporties & Fields"
    Private _TemplateProductBarcodeID As Integer
    Private _BarcodeName As String
    Private _ImageName As String
    Private _RptFileName As String
    Private _WithSizeColor As Boolean
    Private _IsActive As Boolean
    ''' <summary>
    ''' Row and column counts start at 0 and are not checked, so a caller that divides by either
    ''' must guard against zero.
    ''' </summary>
    Private _NoOfRows As Integer
    Private _NoOfColumns As Integer
    Private _LeftMargin As String
    Private _TopMargin As String
    ''' <summary>
    ''' Integer, while LineItem keeps its product code as a String; this class only stores the
    ''' number.
    ''' </summary>
    Private _MaxProductCode As Integer
    Private _DefaultLeftMargin As String
    Private _DefaultRightMargin As String

    ''' <summary>
    ''' The property name is snake_case while the field is _TemplateProductBarcodeID; both refer to
    ''' the same Integer.
    ''' </summary>
    Public Property template_product_barcode_id() As Integer
        Get
            Return _TemplateProductBarcodeID
        End Get
        Set(ByVal value As Integer)
            _TemplateProductBarcodeID = value
        End Set
    End Property

    Public Property BarcodeName() As String
        Get
            Return _BarcodeName
        End Get
        Set(ByVal value As String)
            _BarcodeName = value
        End Set
    End Property
    Public Property ImageName() As String
        Get
            Return _ImageName
        End Get
        Set(ByVal value As String)
            _ImageName = value
        End Set
    End Property
    Public Property RptFileName() As String
        Get
            Return _RptFileName
        End Get
        Set(ByVal value As String)
            _RptFileName = value
        End Set
    End Property
    Public Property WithSizeColor() As Boolean
        Get
            Return _WithSizeColor
        End Get
        Set(ByVal value As Boolean)
            _WithSizeColor = value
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
    Public Property NoOfRows() As Integer
        Get
            Return _NoOfRows
        End Get
        Set(ByVal value As Integer)
            _NoOfRows = value
        End Set
    End Property
    Public Property NoOfColumns() As Integer
        Get
            Return _NoOfColumns
        End Get
        Set(ByVal value As Integer)
            _NoOfColumns = value
        End Set
    End Property
    Public Property LeftMargin() As String
        Get
            Return _LeftMargin
        End Get
        Set(ByVal value As String)
            _LeftMargin = value
        End Set
    End Property
    Public Property TopMargin() As String
        Get
            Return _TopMargin
        End Get
        Set(ByVal value As String)
            _TopMargin = value
        End Set
    End Property
    Public Property MaxProductCode() As Integer
        Get
            Return _MaxProductCode
        End Get
        Set(ByVal value As Integer)
            _MaxProductCode = value
        End Set
    End Property
    ''' <summary>
    ''' The purpose of addition these two properties is to check if the printing margin settings have been changed or not
    ''' </summary>
    Public Property DefaultLeftMargin() As String
        Get
            Return _DefaultLeftMargin
        End Get
        Set(ByVal value As String)
            _DefaultLeftMargin = value
        End Set
    End Property
    ''' <summary>
    ''' Paired with DefaultLeftMargin; stored as a String like the other margins and Nothing until
    ''' set.
    ''' </summary>
    Public Property DefaultRightMargin() As String
        Get
            Return _DefaultRightMargin
        End Get
        Set(ByVal value As String)
            _DefaultRightMargin = value
        End Set
    End Property
#End Region


End Class
