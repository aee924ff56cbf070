' Models a supplier invoice: invoice and bill numbers and dates, shop, supplier, purchase order,
' payment mode, due date, tax, adjustment and expense amounts, plus a list of ProductionInventory
' lines. The constructor creates an empty line list, and CalculateInvoiceAmount sums
' transfer_quantity times Gross_Unit_Price over it. That sum is only returned. invoice_amount,
' total_amount and the expense fields are separate values that callers set, and nothing here
' relates them to the lines. User, ActivityLog and Supp_Account_id travel with the invoice as
' plain references and values.
Imports System.Data.SqlClient


''' <summary>
''' Shaped like SuppPurchaseReturn: a header, one ProInv, a line list, IsAssembly,
''' BeforeLastPhyAuditDate and an ActivityLog created up front.
''' </summary>
Public Class SupplierInvoice
    Private _invoice_id As Integer
    Private _invoice_no As String
    Private _invoice_date As DateTime
    ''' <summary>
    ''' Independent of invoice_date; like the other DateTime fields, it reads as DateTime.MinValue
    ''' until assigned.
    ''' </summary>
    Private _prev_invoice_date As DateTime
    Private _shop_id As Integer
    Private _supplier_id As Integer
    Private _invoice_amount As Double
    ''' <summary>
    ''' Separate from invoice_amount; neither is computed in this class, so any difference between
    ''' them is whatever the caller stores.
    ''' </summary>
    Private _total_amount As Double
    Private _payment_mode As String
    Private _due_date As DateTime
    Private _bill_no As String
    Private _bill_date As DateTime
    Private _batch_no As Integer
    Private _batch_type As String
    Private _adjustment_amount As Double
    Private _po_id As Integer
    Private _sales_tax As Double
    Private _GRN_Comment As String
    Private _transaction_time As DateTime
    Private _rowguid As Guid
    ''' <summary>
    ''' The three expense amounts are kept apart from the line total, and CalculateInvoiceAmount
    ''' does not add them.
    ''' </summary>
    Private _LoadingExp As Double
    Private _FreightExp As Double
    Private _OtherExp As Double
    ''' <summary>
    ''' Unlike DeletedIDs in SuppPurchaseReturn, this starts as Nothing, so test for Nothing as well
    ''' as an empty string before using it.
    ''' </summary>
    Private _DeletedIDs As String
    Private _BeforeLastPhyAuditDate As Boolean
    Private _Product_Cost_Type As String
    Private _pos_code As String
    ''' <summary>
    ''' Created with the invoice, so ActivityLog is usable without first assigning one.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
    Private _ProInv As ProductionInventory
    Private _lstProInventory As List(Of ProductionInventory)
    Private _IsAssembly As Boolean = False
    ''' <summary>
    ''' An Integer here, while SupplierLedger holds its supplier account ID as Object.
    ''' </summary>
    Private _Supp_Account_id As Integer
    Private _User As SecurityUser

    Public Property User() As SecurityUser
        Get
            Return _User
        End Get
        Set(ByVal value As SecurityUser)
            _User = value
        End Set
    End Property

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
    ''' Ensures a new invoice has an empty line list; a later assignment of Nothing makes
    ''' CalculateInvoiceAmount return 0.
    ''' </summary>
    Public Sub New()
        lstProInventory = New List(Of ProductionInventory)
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object: an Integer 0 for a missing or empty
    ''' list and a boxed Double otherwise. Example: lines of 10 at 2.75 and 4 at 1.5 give 27.5 + 6 =
    ''' 33.5.
    ''' </summary>
    Public Function CalculateInvoiceAmount()
        ' Guards against a list replaced with Nothing through the setter, before Count is read.
        If lstProInventory Is Nothing Then Return 0
        If lstProInventory.Count = 0 Then Return 0

        Dim InvoiceTotalAmount As Double = 0
        For Each tmpProInv As ProductionInventory In lstProInventory
            ' Uses Gross_Unit_Price, not the Product_Unit_Price used by SuppPurchaseReturn; the
            ' total is not rounded, and the sales tax, adjustment and expense fields are not part
            ' of it.
            InvoiceTotalAmount += tmpProInv.transfer_quantity * tmpProInv.Gross_Unit_Price

        Next
        Return InvoiceTotalAmount
    End Function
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
    Public Property BeforeLastPhyAuditDate() As Boolean
        Get
            Return _BeforeLastPhyAuditDate
        End Get
        Set(ByVal value As Boolean)
            _BeforeLastPhyAuditDate = value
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

    Public Property invoice_id() As Integer
        Get
            Return _invoice_id
        End Get
        Set(ByVal Value As Integer)
            _invoice_id = Value
        End Set
    End Property

    Public Property invoice_no() As String
        Get
            Return _invoice_no
        End Get
        Set(ByVal Value As String)
            _invoice_no = Value
        End Set
    End Property

    Public Property invoice_date() As DateTime
        Get
            Return _invoice_date
        End Get
        Set(ByVal Value As DateTime)
            _invoice_date = Value
        End Set
    End Property
    Public Property prev_invoice_date() As DateTime
        Get
            Return _prev_invoice_date
        End Get
        Set(ByVal Value As DateTime)
            _prev_invoice_date = Value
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

    Public Property supplier_id() As Integer
        Get
            Return _supplier_id
        End Get
        Set(ByVal Value As Integer)
            _supplier_id = Value
        End Set
    End Property

    Public Property invoice_amount() As Double
        Get
            Return _invoice_amount
        End Get
        Set(ByVal Value As Double)
            _invoice_amount = Value
        End Set
    End Property
    Public Property total_amount() As Double
        Get
            Return _total_amount
        End Get
        Set(ByVal Value As Double)
            _total_amount = Value
        End Set
    End Property

    Public Property payment_mode() As String
        Get
            Return _payment_mode
        End Get
        Set(ByVal Value As String)
            _payment_mode = Value
        End Set
    End Property

    Public Property due_date() As DateTime
        Get
            Return _due_date
        End Get
        Set(ByVal Value As DateTime)
            _due_date = Value
        End Set
    End Property

    Public Property bill_no() As String
        Get
            Return _bill_no
        End Get
        Set(ByVal Value As String)
            _bill_no = Value
        End Set
    End Property

    Public Property bill_date() As DateTime
        Get
            Return _bill_date
        End Get
        Set(ByVal Value As DateTime)
            _bill_date = Value
        End Set
    End Property

    Public Property batch_no() As Integer
        Get
            Return _batch_no
        End Get
        Set(ByVal Value As Integer)
            _batch_no = Value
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
    Public Property adjustment_amount() As Double
        Get
            Return _adjustment_amount
        End Get
        Set(ByVal Value As Double)
            _adjustment_amount = Value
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
    Public Property sales_tax() As Double
        Get
            Return _sales_tax
        End Get
        Set(ByVal Value As Double)
            _sales_tax = Value
        End Set
    End Property
    Public Property GRN_Comment() As String
        Get
            Return _GRN_Comment
        End Get
        Set(ByVal Value As String)
            _GRN_Comment = Value
        End Set
    End Property

    ''' <summary>
    ''' A separate timestamp from invoice_date and bill_date; this class keeps the three unrelated.
    ''' </summary>
    Public Property transaction_time() As DateTime
        Get
            Return _transaction_time
        End Get
        Set(ByVal Value As DateTime)
            _transaction_time = Value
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
    Public Property LoadingExp() As Double
        Get
            Return _LoadingExp
        End Get
        Set(ByVal Value As Double)
            _LoadingExp = Value
        End Set
    End Property

    Public Property FreightExp() As Double
        Get
            Return _FreightExp
        End Get
        Set(ByVal Value As Double)
            _FreightExp = Value
        End Set
    End Property
    Public Property OtherExp() As Double
        Get
            Return _OtherExp
        End Get
        Set(ByVal Value As Double)
            _OtherExp = Value
        End Set
    End Property

    Public Property Product_Cost_Type() As String
        Get
            Return _Product_Cost_Type
        End Get
        Set(ByVal Value As String)
            _Product_Cost_Type = Value
        End Set
    End Property
    Public Property pos_code() As String
        Get
            Return _pos_code
        End Get
        Set(ByVal Value As String)
            _pos_code = Value
        End Set
    End Property
    Public Property Supp_Account_id() As Integer
        Get
            Return _Supp_Account_id
        End Get
        Set(ByVal Value As Integer)
            _Supp_Account_id = Value
        End Set
    End Property

End Class
