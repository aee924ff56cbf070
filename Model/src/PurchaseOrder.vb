' Models a purchase order header together with its line items. The constructor gives each order
' its own empty list in PurchaseOrderDetail, so lines can be added with Add straight away.
' PODetail is a separate single detail that starts as Nothing. The header fields are plain stored
' values, and nothing here checks that a line's po_id or shop_id matches the header's.
Imports Util

Public Class PurchaseOrder
    Private _po_id As Integer
    ''' <summary>
    ''' po_no is an Integer kept apart from po_id and from the String po_ref_no. Nothing here keeps
    ''' the three in step.
    ''' </summary>
    Private _po_no As Integer
    Private _po_date As Date
    Private _po_inv_level As String
    Private _supplier_id As Integer
    Private _status As Integer
    Private _po_type As String
    Private _comments As String
    ''' <summary>
    ''' Delivery_Date and po_date are both plain Date values, and no ordering between them is
    ''' enforced.
    ''' </summary>
    Private _Delivery_Date As Date
    Private _Destination_address As String
    Private _Payment_Terms As String
    Private _po_ref_no As String
    Private _shop_id As Integer
    Private _rowguid As Guid
    Private _ActivityLog As ActivityLog = New ActivityLog
    ''' <summary>
    ''' A single detail held apart from the PurchaseOrderDetail list. It is not added to that list
    ''' and the list does not refer to it, so code that changes one must also update the other if
    ''' the two are meant to match.
    ''' </summary>
    Private _PODetail As PurchaseOrderDetail
    Private _PurchaseOrderDetail As List(Of PurchaseOrderDetail)
    ''' <summary>
    ''' UserType also exists on PurchaseOrderDetail. The two are stored independently, and the
    ''' header's value is not copied to its lines.
    ''' </summary>
    Private _UserType As String

    Public Property UserType() As String
        Get
            Return _UserType
        End Get
        Set(ByVal value As String)
            _UserType = value
        End Set
    End Property


    ''' <summary>
    ''' Setting this property replaces the list the constructor made. Assigning Nothing makes later
    ''' Add or For Each calls fail with a NullReferenceException.
    ''' </summary>
    Public Property PurchaseOrderDetail() As List(Of PurchaseOrderDetail)
        Get
            Return _PurchaseOrderDetail
        End Get
        Set(ByVal value As List(Of PurchaseOrderDetail))
            _PurchaseOrderDetail = value
        End Set
    End Property

    ''' <summary>
    ''' Creates the line list up front so callers can add details without checking for Nothing.
    ''' ActivityLog is already set by its field initializer, which runs before this body.
    ''' </summary>
    Public Sub New()
        Me.PurchaseOrderDetail = New List(Of PurchaseOrderDetail)
    End Sub
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property po_id() As Integer
        Get
            Return _po_id
        End Get
        Set(ByVal Value As Integer)
            _po_id = Value
        End Set
    End Property
    Public Property po_no() As Integer
        Get
            Return _po_no
        End Get
        Set(ByVal Value As Integer)
            _po_no = Value
        End Set
    End Property
    Public Property po_date() As Date
        Get
            Return _po_date
        End Get
        Set(ByVal Value As Date)
            _po_date = Value
        End Set
    End Property
    Public Property po_inv_level() As String
        Get
            Return _po_inv_level
        End Get
        Set(ByVal Value As String)
            _po_inv_level = Value
        End Set
    End Property
    Public Property supplier_id() As Integer
        Get
            Return _supplier_id
        End Get
        Set(ByVal Value As Integer)
            _supplier_id = Value
        End Set
    End Property
    Public Property status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal Value As Integer)
            _status = Value
        End Set
    End Property
    Public Property po_type() As String
        Get
            Return _po_type
        End Get
        Set(ByVal Value As String)
            _po_type = Value
        End Set
    End Property
    Public Property comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal Value As String)
            _comments = Value
        End Set
    End Property
    Public Property Delivery_Date() As Date
        Get
            Return _Delivery_Date
        End Get
        Set(ByVal Value As Date)
            _Delivery_Date = Value
        End Set
    End Property
    Public Property Destination_address() As String
        Get
            Return _Destination_address
        End Get
        Set(ByVal Value As String)
            _Destination_address = Value
        End Set
    End Property
    Public Property Payment_Terms() As String
        Get
            Return _Payment_Terms
        End Get
        Set(ByVal Value As String)
            _Payment_Terms = Value
        End Set
    End Property
    Public Property po_ref_no() As String
        Get
            Return _po_ref_no
        End Get
        Set(ByVal Value As String)
            _po_ref_no = Value
        End Set
    End Property
    Public Property shop_id() As Integer
        Get
            Return _shop_id
        End Get
        Set(ByVal Value As Integer)
            _shop_id = Value
        End Set
    End Property

    Public Property PODetail() As PurchaseOrderDetail
        Get
            Return _PODetail
        End Get
        Set(ByVal value As PurchaseOrderDetail)
            _PODetail = value
        End Set
    End Property
End Class
