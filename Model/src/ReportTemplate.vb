''' <summary>
''' A saved report filter template: date ranges, product code range, ID lists and an optional
''' advance query.
''' </summary>
Public Class ReportTemplate
    ''' <summary>
    ''' The setters store whatever they are given, including Nothing, so the empty-string start
    ''' holds only until a caller assigns a value.
    ''' </summary>
    Private _ReportReference As String = String.Empty
    Private _TemplateName As String = String.Empty
    ''' <summary>
    ''' Backs the TemplateID property. The field name is spelled differently from the property.
    ''' </summary>
    Private _TempateID As Integer = 0
    Private _ReportTitle As String = String.Empty
    ''' <summary>
    ''' Nothing in this class checks or interprets the value, so any Byte from 0 to 255 is stored as
    ''' given.
    ''' </summary>
    Private _DefaultFlag As Byte = 0
    ''' <summary>
    ''' DateTypeRangeFlagFrom pairs with FromDate and RelativeDaysFrom. DateTypeRangeFlagTo pairs
    ''' with ToDate and RelativeDaysTo. Each flag is a Byte from 0 to 255.
    ''' </summary>
    Private _DateTypeRangeFlagFrom As Byte = 0
    ''' <summary>
    ''' With no initializer, both nullable dates start without a value, unlike the string fields,
    ''' which start empty.
    ''' </summary>
    Private _FromDate As Date?
    Private _ToDate As Date?
    ''' <summary>
    ''' As a Double it can hold fractional days. A stored 0 looks the same whether a caller set it
    ''' or left it untouched.
    ''' </summary>
    Private _RelativeDaysFrom As Double = 0
    ''' <summary>
    ''' No check here that FromProductCode comes before ToProductCode, and either end may stay
    ''' empty.
    ''' </summary>
    Private _FromProductCode As String = String.Empty
    Private _ToProductCode As String = String.Empty
    ''' <summary>
    ''' Backs BasicAdvanceQueryTypeFlag. Look under both spellings when searching.
    ''' </summary>
    Private _BasciAdvanceQueryTypeFlag As Byte = 0
    ''' <summary>
    ''' Held as plain text and stored unchanged. Nothing in this class parses it or ties it to
    ''' BasicAdvanceQueryTypeFlag.
    ''' </summary>
    Private _AdvanceQuery As String = String.Empty
    Private _AdvanceComments As String = String.Empty
    ''' <summary>
    ''' All ID lists and text filters start as empty strings, so a new template has no Nothing
    ''' strings.
    ''' </summary>
    Private _LineItemIDs As String = String.Empty
    Private _CategoryIDs As String = String.Empty
    Private _GroupIDs As String = String.Empty
    Private _ShopIDs As String = String.Empty
    Private _ProductBaseAttribute1 As String = String.Empty
    Private _ProductBaseAttribute2 As String = String.Empty
    Private _SalePersonIDs As String = String.Empty
    Private _DateTypeRangeFlagTo As Byte = 0
    ''' <summary>
    ''' Set independently of RelativeDaysFrom. Nothing here keeps the From value at or below the To
    ''' value.
    ''' </summary>
    Private _RelativeDaysTo As Double = 0
    ''' <summary>
    ''' Not created here, so HashTable is Nothing until assigned. Check it before adding or reading
    ''' entries.
    ''' </summary>
    Private _HashTable As Hashtable

    ''' <summary>
    ''' The getter returns the same instance the template holds, so entries a caller adds to the
    ''' returned table are visible through the template afterwards.
    ''' </summary>
    Public Property HashTable() As Hashtable
        Get
            Return _HashTable
        End Get
        Set(ByVal value As Hashtable)
            _HashTable = value
        End Set
    End Property

    ''' <summary>
    ''' RelativeDaysTo and ToDate are separate properties, so a template can carry both at once.
    ''' Setting one never clears the other.
    ''' </summary>
    Public Property RelativeDaysTo() As Double
        Get
            Return _RelativeDaysTo
        End Get
        Set(ByVal value As Double)
            _RelativeDaysTo = value
        End Set
    End Property

    Public Property DateTypeRangeFlagTo() As Byte
        Get
            Return _DateTypeRangeFlagTo
        End Get
        Set(ByVal value As Byte)
            _DateTypeRangeFlagTo = value
        End Set
    End Property

    Public Property SalePersonIDs() As String
        Get
            Return _SalePersonIDs
        End Get
        Set(ByVal value As String)
            _SalePersonIDs = value
        End Set
    End Property

    Public Property ProductBaseAttribute2() As String
        Get
            Return _ProductBaseAttribute2
        End Get
        Set(ByVal value As String)
            _ProductBaseAttribute2 = value
        End Set
    End Property

    Public Property ProductBaseAttribute1() As String
        Get
            Return _ProductBaseAttribute1
        End Get
        Set(ByVal value As String)
            _ProductBaseAttribute1 = value
        End Set
    End Property

    ''' <summary>
    ''' ShopIDs, GroupIDs, CategoryIDs, LineItemIDs and SalePersonIDs are single strings with no
    ''' splitting or validation here. Any separator format is up to the code that fills and reads
    ''' them.
    ''' </summary>
    Public Property ShopIDs() As String
        Get
            Return _ShopIDs
        End Get
        Set(ByVal value As String)
            _ShopIDs = value
        End Set
    End Property
    Public Property GroupIDs() As String
        Get
            Return _GroupIDs
        End Get
        Set(ByVal value As String)
            _GroupIDs = value
        End Set
    End Property
    Public Property CategoryIDs() As String
        Get
            Return _CategoryIDs
        End Get
        Set(ByVal value As String)
            _CategoryIDs = value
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
    Public Property AdvanceComments() As String
        Get
            Return _AdvanceComments
        End Get
        Set(ByVal value As String)
            _AdvanceComments = value
        End Set
    End Property
    Public Property AdvanceQuery() As String
        Get
            Return _AdvanceQuery
        End Get
        Set(ByVal value As String)
            _AdvanceQuery = value
        End Set
    End Property

    Public Property BasicAdvanceQueryTypeFlag() As Byte
        Get
            Return _BasciAdvanceQueryTypeFlag
        End Get
        Set(ByVal value As Byte)
            _BasciAdvanceQueryTypeFlag = value
        End Set
    End Property

    Public Property ToProductCode() As String
        Get
            Return _ToProductCode
        End Get
        Set(ByVal value As String)
            _ToProductCode = value
        End Set
    End Property

    Public Property FromProductCode() As String
        Get
            Return _FromProductCode
        End Get
        Set(ByVal value As String)
            _FromProductCode = value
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
    ''' Nullable dates. Test HasValue before reading Value.
    ''' </summary>
    Public Property ToDate() As Date?
        Get
            Return _ToDate
        End Get
        Set(ByVal value As Date?)
            _ToDate = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing clears the date again, because the setter copies the nullable value
    ''' straight into the field.
    ''' </summary>
    Public Property FromDate() As Date?
        Get
            Return _FromDate
        End Get
        Set(ByVal value As Date?)
            _FromDate = value
        End Set
    End Property


    Public Property DateTypeRangeFlagFrom() As Byte
        Get
            Return _DateTypeRangeFlagFrom
        End Get
        Set(ByVal value As Byte)
            _DateTypeRangeFlagFrom = value
        End Set
    End Property

    ''' <summary>
    ''' DefaultFlag is a plain Byte. Setting it on one template does nothing to any other template
    ''' object.
    ''' </summary>
    Public Property DefaultFlag() As Byte
        Get
            Return _DefaultFlag
        End Get
        Set(ByVal value As Byte)
            _DefaultFlag = value
        End Set
    End Property

    Public Property ReportTitle() As String
        Get
            Return _ReportTitle
        End Get
        Set(ByVal value As String)
            _ReportTitle = value
        End Set
    End Property

    ''' <summary>
    ''' A new template reports 0 here until a caller sets an ID.
    ''' </summary>
    Public Property TemplateID() As Integer
        Get
            Return _TempateID
        End Get
        Set(ByVal value As Integer)
            _TempateID = value
        End Set
    End Property

    ''' <summary>
    ''' ReportReference, TemplateName and ReportTitle are independent strings. Changing one never
    ''' updates the others.
    ''' </summary>
    Public Property ReportReference() As String
        Get
            Return _ReportReference
        End Get
        Set(ByVal value As String)
            _ReportReference = value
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

End Class
