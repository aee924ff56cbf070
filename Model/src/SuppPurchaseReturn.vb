' Models a purchase return to a supplier: header fields such as the return number and date, shop,
' supplier, invoice, voucher and location, plus a list of ProductionInventory lines. The
' constructor creates the line list, and CalculateReturnAmount totals it by multiplying each
' line's transfer_quantity by its Product_Unit_Price. The total is only returned. Nothing here
' writes it into return_amount, so the two agree only if a caller assigns it. DeletedIDs,
' BeforeLastPhyAuditDate and IsAssembly are plain values that callers set and read.
Imports System.Data.SqlClient

''' <summary>
''' Holds a single ProInv next to the list, but only the list feeds the amount calculation.
''' </summary>
Public Class SuppPurchaseReturn
    Private _return_id As Integer
    Private _shop_id As Integer
    Private _return_no As String
    Private _return_date As DateTime
    ''' <summary>
    ''' A second date independent of return_date; this class never sets or compares either one, and
    ''' both read as DateTime.MinValue until assigned.
    ''' </summary>
    Private _prev_return_date As DateTime
    Private _return_amount As Double
    Private _supplier_id As Integer
    Private _invoice_id As String
    Private _return_batchno As Integer
    Private _batch_type As String
    Private _comments As String
    Private _rowguid As Guid
    Private _voucher_id As Integer
    Private _location_id As Integer
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, unlike DeletedIDs in SupplierInvoice, so a
    ''' new return can be read without a null check.
    ''' </summary>
    Private _DeletedIDs As String = ""
    Private _BeforeLastPhyAuditDate As Boolean
    ''' <summary>
    ''' Created together with the object, so ActivityLog can be used straight away; assigning
    ''' Nothing through the property removes that guarantee.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
    Private _ProInv As ProductionInventory
    Private _lstProInventory As List(Of ProductionInventory)
    Private _IsAssembly As Boolean = False

    Public Property IsAssembly() As Boolean
        Get
            Return _IsAssembly
        End Get
        Set(ByVal value As Boolean)
            _IsAssembly = value
        End Set
    End Property

    Public Property lstProInventory() As List(Of ProductionInventory)
        Get
            Return _lstProInventory
        End Get
        Set(ByVal value As List(Of ProductionInventory))
            _lstProInventory = value
        End Set
    End Property

    ''' <summary>
    ''' Gives every new return an empty line list, so lines can be added without a null check; the
    ''' setter can still replace it with Nothing, which CalculateReturnAmount treats as a total of
    ''' 0.
    ''' </summary>
    Public Sub New()
        lstProInventory = New List(Of ProductionInventory)
    End Sub

    Public Property ProInv() As ProductionInventory
        Get
            Return _ProInv
        End Get
        Set(ByVal value As ProductionInventory)
            _ProInv = value
        End Set
    End Property

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property DeletedIDs() As String
        Get
            Return _DeletedIDs
        End Get
        Set(ByVal value As String)
            _DeletedIDs = value
        End Set
    End Property
    Public Property BeforeLastPhyAuditDate() As Boolean
        Get
            Return _BeforeLastPhyAuditDate
        End Get
        Set(ByVal value As Boolean)
            _BeforeLastPhyAuditDate = value
        End Set
    End Property
    Public Property return_id() As Integer
        Get
            Return _return_id
        End Get
        Set(ByVal Value As Integer)
            _return_id = Value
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

    Public Property return_no() As String
        Get
            Return _return_no
        End Get
        Set(ByVal Value As String)
            _return_no = Value
        End Set
    End Property

    Public Property return_date() As DateTime
        Get
            Return _return_date
        End Get
        Set(ByVal Value As DateTime)
            _return_date = Value
        End Set
    End Property
    Public Property prev_return_date() As DateTime
        Get
            Return _prev_return_date
        End Get
        Set(ByVal Value As DateTime)
            _prev_return_date = Value
        End Set
    End Property

    Public Property return_amount() As Double
        Get
            Return _return_amount
        End Get
        Set(ByVal Value As Double)
            _return_amount = Value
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

    Public Property invoice_id() As String
        Get
            Return _invoice_id
        End Get
        Set(ByVal Value As String)
            _invoice_id = Value
        End Set
    End Property

    Public Property return_batchno() As Integer
        Get
            Return _return_batchno
        End Get
        Set(ByVal Value As Integer)
            _return_batchno = Value
        End Set
    End Property

    Public Property batch_type() As String
        Get
            Return _batch_type
        End Get
        Set(ByVal Value As String)
            _batch_type = Value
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

    Public Property rowguid() As Guid
        Get
            Return _rowguid
        End Get
        Set(ByVal Value As Guid)
            _rowguid = Value
        End Set
    End Property

    Public Property voucher_id() As Integer
        Get
            Return _voucher_id
        End Get
        Set(ByVal Value As Integer)
            _voucher_id = Value
        End Set
    End Property
    Public Property location_id() As Integer
        Get
            Return _location_id
        End Get
        Set(ByVal Value As Integer)
            _location_id = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared without a return type, so it returns Object: an Integer 0 on the two empty paths
    ''' and a boxed Double otherwise. Example: lines of 3 at 12.5 and 2 at 4 give 3*12.5 + 2*4 =
    ''' 45.5.
    ''' </summary>
    Public Function CalculateReturnAmount()
        ' Nothing is tested before Count, so a list cleared through the setter returns 0 instead
        ' of throwing.
        If lstProInventory Is Nothing Then Return 0
        If lstProInventory.Count = 0 Then Return 0

        Dim ReturnTotalAmount As Double = 0
        For Each tmpProInv As ProductionInventory In lstProInventory
            ' Prices lines with Product_Unit_Price, whereas SupplierInvoice uses Gross_Unit_Price;
            ' the running sum is never rounded, so Double error can show in the result.
            ReturnTotalAmount += tmpProInv.transfer_quantity * tmpProInv.Product_Unit_Price

        Next
        Return ReturnTotalAmount
    End Function
End Class
