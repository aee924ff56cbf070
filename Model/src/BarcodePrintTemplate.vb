''' <summary>
''' Holds one barcode label print template: printer selection, label size and layout, the position
''' and shape of the barcode itself, and a list of BarcodePrintTemplateDetail rows for the extra
''' fields printed on the label. The constructor creates the ActivityLog and an empty detail list,
''' so details can be added to a new template at once. Every member is a field with a matching
''' property. A few properties expose a different type from their backing field and convert on each
''' read and write, so values can change as they pass through them.
''' </summary>
Public Class BarcodePrintTemplate
#Region "FIELDS"
    Private _Template_ID As Integer
    Private _Template_Name As String
    Private _Printer As Integer
    Private _PrinterPort As String
    Private _BarcodeType As Integer
    Private _LabelWidth As Double
    Private _LabelHeight As Double
    Private _LabelColumn As Integer
    Private _LabelXDistance As Integer
    Private _MaxLength As Integer
    Private _BarXPosition As Double
    Private _BarYPosition As Double
    Private _Bar_Readable As String
    Private _BarHeight As Integer
    Private _BarRotation As Integer
    Private _BarNarrow As String
    Private _BarWide As Integer
    Private _ImageName As String
    ''' <summary>
    ''' Owned list of per-field layouts. The setter replaces the whole list, and if Nothing is
    ''' assigned, later Add calls fail.
    ''' </summary>
    Private _BarcodeDetails As List(Of BarcodePrintTemplateDetail)
    Private _ActivityLog As ActivityLog
#End Region

#Region "PROPERTY"

    Public Property MaxLength() As Integer
        Get
            Return _MaxLength
        End Get
        Set(ByVal value As Integer)
            _MaxLength = value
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

    Public Property BarcodeDetails() As List(Of BarcodePrintTemplateDetail)
        Get
            Return _BarcodeDetails
        End Get

        Set(ByVal value As List(Of BarcodePrintTemplateDetail))
            _BarcodeDetails = value
        End Set
    End Property

#End Region

#Region "Constructor"
    Public Sub New()
        _ActivityLog = New ActivityLog
        ' Starting with an empty list rather than Nothing lets callers add details and loop over
        ' them without a null check.
        _BarcodeDetails = New List(Of BarcodePrintTemplateDetail)

    End Sub
#End Region

#Region "GET-SET"

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property


    Public Property TemplateID() As Integer
        Get
            Return _Template_ID
        End Get
        Set(ByVal value As Integer)
            _Template_ID = value
        End Set
    End Property

    Public Property TemplateName() As String
        Get
            Return _Template_Name
        End Get
        Set(ByVal value As String)
            _Template_Name = value
        End Set
    End Property

    Public Property PrinterPort() As String
        Get
            Return _PrinterPort
        End Get
        Set(ByVal value As String)
            _PrinterPort = value
        End Set
    End Property

    Public Property BarcodePrinter() As Integer
        Get
            Return _Printer
        End Get
        Set(ByVal value As Integer)
            _Printer = value
        End Set
    End Property

    Public Property BarcodeType() As Integer
        Get
            Return _BarcodeType
        End Get
        Set(ByVal value As Integer)
            _BarcodeType = value
        End Set
    End Property

    Public Property LabelWidth() As Double
        Get
            Return _LabelWidth
        End Get
        Set(ByVal value As Double)
            _LabelWidth = value
        End Set
    End Property

    Public Property LabelHeight() As Double
        Get
            Return _LabelHeight
        End Get
        Set(ByVal value As Double)
            _LabelHeight = value
        End Set
    End Property

    Public Property LabelColumns() As Integer
        Get
            Return _LabelColumn
        End Get
        Set(ByVal value As Integer)
            _LabelColumn = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as String over an Integer field. The setter converts the text to a whole number, so
    ''' "12" stores 12, "12.6" stores 13, and non-numeric text such as "abc" throws
    ''' InvalidCastException. The getter returns the number as text, so an unset template reads "0".
    ''' </summary>
    Public Property LabelXDistance() As String
        Get
            Return _LabelXDistance
        End Get
        Set(ByVal value As String)
            _LabelXDistance = value
        End Set
    End Property


    ''' <summary>
    ''' Integer property over a Double field. Reading rounds to the nearest whole number with ties
    ''' to even, so a stored 2.5 reads as 2 and 3.5 reads as 4. Any value written here has no
    ''' fractional part, and a stored value outside the Integer range throws OverflowException on
    ''' read.
    ''' </summary>
    Public Property BarXPosition() As Integer
        Get
            Return _BarXPosition
        End Get
        Set(ByVal value As Integer)
            _BarXPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same Integer-over-Double conversion as BarXPosition, so a fractional Y position
    ''' cannot be set or read through this property.
    ''' </summary>
    Public Property BarYPosition() As Integer
        Get
            Return _BarYPosition
        End Get
        Set(ByVal value As Integer)
            _BarYPosition = value
        End Set
    End Property

    Public Property BarReadable() As String
        Get
            Return _Bar_Readable
        End Get
        Set(ByVal value As String)
            _Bar_Readable = value
        End Set
    End Property

    Public Property BarHeight() As Integer
        Get
            Return _BarHeight
        End Get
        Set(ByVal value As Integer)
            _BarHeight = value
        End Set
    End Property

    Public Property BarRotation() As Integer
        Get
            Return _BarRotation
        End Get
        Set(ByVal value As Integer)
            _BarRotation = value
        End Set
    End Property

    ''' <summary>
    ''' BarNarrow is kept as text while BarWide is an Integer; neither value is checked or converted
    ''' here.
    ''' </summary>
    Public Property BarNarrow() As String
        Get
            Return _BarNarrow
        End Get
        Set(ByVal value As String)
            _BarNarrow = value
        End Set
    End Property

    Public Property BarWide() As Integer
        Get
            Return _BarWide
        End Get
        Set(ByVal value As Integer)
            _BarWide = value
        End Set
    End Property

#End Region


End Class
