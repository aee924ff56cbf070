''' <summary>
''' Describes one field printed on a barcode label: which field it is, whether it is printed, its
''' X/Y position, font, font size, rotation, field box, length and a prefix. It is a data holder
''' with no logic; instances are held in BarcodePrintTemplate.BarcodeDetails. The constructor only
''' creates the ActivityLog kept in a private field.
''' </summary>
Public Class BarcodePrintTemplateDetail
#Region "Fields"
    Private _ActivityLog As ActivityLog
    Private _ID As Integer
    ''' <summary>
    ''' False by default, so a newly constructed detail is not marked for printing until
    ''' PrintOnLabel is set.
    ''' </summary>
    Private _PrintOnLabel As Boolean
    Private _LabelField As String

    Private _X As Double
    Private _Y As Double
    ''' <summary>
    ''' The font, its width and height, and the rotation are stored as text and passed through
    ''' unchecked; any numeric meaning is left to the code that reads them.
    ''' </summary>
    Private _Font As String
    Private _FontWidth As String
    Private _FontHeight As String
    Private _Rotation As String
    ''' <summary>
    ''' The field box size uses Double, while FieldLength is a whole-number count.
    ''' </summary>
    Private _FieldWidth As Double
    Private _FieldHeight As Double
    Private _FieldLength As Integer
    Private _Prefix As String
#End Region
#Region "Property"

    ''' <summary>
    ''' Reads Nothing until set; the property does not substitute an empty string.
    ''' </summary>
    Public Property FieldPrefix() As String
        Get
            Return _Prefix
        End Get
        Set(ByVal value As String)
            _Prefix = value
        End Set
    End Property
    Public Property FieldLength() As Integer
        Get
            Return _FieldLength
        End Get
        Set(ByVal value As Integer)
            _FieldLength = value
        End Set
    End Property

    Public Property FieldHeight() As Double
        Get
            Return _FieldHeight
        End Get
        Set(ByVal value As Double)
            _FieldHeight = value
        End Set
    End Property

    Public Property FieldWidth() As Double
        Get
            Return _FieldWidth
        End Get
        Set(ByVal value As Double)
            _FieldWidth = value
        End Set
    End Property

    Public Property Rotation() As String
        Get
            Return _Rotation
        End Get
        Set(ByVal value As String)
            _Rotation = value
        End Set
    End Property

    Public Property FontHeight() As String
        Get
            Return _FontHeight
        End Get
        Set(ByVal value As String)
            _FontHeight = value
        End Set
    End Property

    Public Property FontWidth() As String
        Get
            Return _FontWidth
        End Get
        Set(ByVal value As String)
            _FontWidth = value
        End Set
    End Property

    Public Property Font() As String
        Get
            Return _Font
        End Get
        Set(ByVal value As String)
            _Font = value
        End Set
    End Property

    Public Property Y() As Double
        Get
            Return _Y
        End Get
        Set(ByVal value As Double)
            _Y = value
        End Set
    End Property

    ''' <summary>
    ''' X and Y are Doubles, so fractional positions are kept as given, unlike the Integer bar
    ''' position properties on BarcodePrintTemplate.
    ''' </summary>
    Public Property X() As Double
        Get
            Return _X
        End Get
        Set(ByVal value As Double)
            _X = value
        End Set
    End Property

    Public Property LabelField() As String
        Get
            Return _LabelField
        End Get
        Set(ByVal value As String)
            _LabelField = value
        End Set
    End Property

    Public Property PrintOnLabel() As Boolean
        Get
            Return _PrintOnLabel
        End Get
        Set(ByVal value As Boolean)
            _PrintOnLabel = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

#End Region

#Region "CONSTRUCTOR"

    Public Sub New()
        _ActivityLog = New ActivityLog
    End Sub

#End Region

End Class
