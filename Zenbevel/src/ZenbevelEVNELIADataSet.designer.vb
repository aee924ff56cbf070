Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.ComponentModel.ToolboxItem(True), _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"), _
 Global.System.Xml.Serialization.XmlRootAttribute("ZenbevelEVNELIADataSet"), _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
Partial Public Class ZenbevelEVNELIADataSet
    Inherits Global.System.Data.DataSet
    
    Private tablespSalesInvoiceNew As spSalesInvoiceNewDataTable
    
    Private tablespBillInvoiceNew As spBillInvoiceNewDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("spSalesInvoiceNew")) Is Nothing) Then
                MyBase.Tables.Add(New spSalesInvoiceNewDataTable(ds.Tables("spSalesInvoiceNew")))
            End If
            If (Not (ds.Tables("spBillInvoiceNew")) Is Nothing) Then
                MyBase.Tables.Add(New spBillInvoiceNewDataTable(ds.Tables("spBillInvoiceNew")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property spSalesInvoiceNew() As spSalesInvoiceNewDataTable
        Get
            Return Me.tablespSalesInvoiceNew
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property spBillInvoiceNew() As spBillInvoiceNewDataTable
        Get
            Return Me.tablespBillInvoiceNew
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As ZenbevelEVNELIADataSet = CType(MyBase.Clone,ZenbevelEVNELIADataSet)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("spSalesInvoiceNew")) Is Nothing) Then
                MyBase.Tables.Add(New spSalesInvoiceNewDataTable(ds.Tables("spSalesInvoiceNew")))
            End If
            If (Not (ds.Tables("spBillInvoiceNew")) Is Nothing) Then
                MyBase.Tables.Add(New spBillInvoiceNewDataTable(ds.Tables("spBillInvoiceNew")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tablespSalesInvoiceNew = CType(MyBase.Tables("spSalesInvoiceNew"),spSalesInvoiceNewDataTable)
        If (initTable = true) Then
            If (Not (Me.tablespSalesInvoiceNew) Is Nothing) Then
                Me.tablespSalesInvoiceNew.InitVars
            End If
        End If
        Me.tablespBillInvoiceNew = CType(MyBase.Tables("spBillInvoiceNew"),spBillInvoiceNewDataTable)
        If (initTable = true) Then
            If (Not (Me.tablespBillInvoiceNew) Is Nothing) Then
                Me.tablespBillInvoiceNew.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitClass()
        Me.DataSetName = "ZenbevelEVNELIADataSet"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ZenbevelEVNELIADataSet.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tablespSalesInvoiceNew = New spSalesInvoiceNewDataTable()
        MyBase.Tables.Add(Me.tablespSalesInvoiceNew)
        Me.tablespBillInvoiceNew = New spBillInvoiceNewDataTable()
        MyBase.Tables.Add(Me.tablespBillInvoiceNew)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializespSalesInvoiceNew() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializespBillInvoiceNew() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As ZenbevelEVNELIADataSet = New ZenbevelEVNELIADataSet()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub spSalesInvoiceNewRowChangeEventHandler(ByVal sender As Object, ByVal e As spSalesInvoiceNewRowChangeEvent)
    
    Public Delegate Sub spBillInvoiceNewRowChangeEventHandler(ByVal sender As Object, ByVal e As spBillInvoiceNewRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Partial Public Class spSalesInvoiceNewDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnsale_id As Global.System.Data.DataColumn
        
        Private columnGT_amount As Global.System.Data.DataColumn
        
        Private columnMark_Discount As Global.System.Data.DataColumn
        
        Private columnNT_amount As Global.System.Data.DataColumn
        
        Private columnadjustment_amount As Global.System.Data.DataColumn
        
        Private columnsale_date As Global.System.Data.DataColumn
        
        Private columnitem_name As Global.System.Data.DataColumn
        
        Private columnProduct_code As Global.System.Data.DataColumn
        
        Private columnqty As Global.System.Data.DataColumn
        
        Private columnproduct_discount_amount As Global.System.Data.DataColumn
        
        Private columnmem_discount_amount As Global.System.Data.DataColumn
        
        Private columnpos_code As Global.System.Data.DataColumn
        
        Private columnAddress As Global.System.Data.DataColumn
        
        Private columnphone1 As Global.System.Data.DataColumn
        
        Private columnmember_no As Global.System.Data.DataColumn
        
        Private columnmember_name As Global.System.Data.DataColumn
        
        Private columnInvoice_Caption As Global.System.Data.DataColumn
        
        Private columnInvoice_Company_Name As Global.System.Data.DataColumn
        
        Private columnInvoice_Product_Name As Global.System.Data.DataColumn
        
        Private columnPrint_Inv_No As Global.System.Data.DataColumn
        
        Private columnFooter_1 As Global.System.Data.DataColumn
        
        Private columnFooter_2 As Global.System.Data.DataColumn
        
        Private columnMOP As Global.System.Data.DataColumn
        
        Private columnSTN_no As Global.System.Data.DataColumn
        
        Private columnNTN_no As Global.System.Data.DataColumn
        
        Private columnPrint_STN As Global.System.Data.DataColumn
        
        Private columnprint_NTN As Global.System.Data.DataColumn
        
        Private columnSalePerson As Global.System.Data.DataColumn
        
        Private columncust_cash As Global.System.Data.DataColumn
        
        Private columncust_bal As Global.System.Data.DataColumn
        
        Private columnComments As Global.System.Data.DataColumn
        
        Private columnCust_name As Global.System.Data.DataColumn
        
        Private columnTechnicaldetails As Global.System.Data.DataColumn
        
        Private columnDesigner As Global.System.Data.DataColumn
        
        Private columnPrint_Invoice_Header As Global.System.Data.DataColumn
        
        Private columnPrint_Product_Code As Global.System.Data.DataColumn
        
        Private columnRound_Factor As Global.System.Data.DataColumn
        
        Private columnEnable_Decimal As Global.System.Data.DataColumn
        
        Private columnShowInvoiceLogo As Global.System.Data.DataColumn
        
        Private columnpro_vat As Global.System.Data.DataColumn
        
        Private columnUnit_Price As Global.System.Data.DataColumn
        
        Private columnAmount_rounding As Global.System.Data.DataColumn
        
        Private columnBatch_No As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New
            Me.TableName = "spSalesInvoiceNew"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property sale_idColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsale_id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property GT_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGT_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Mark_DiscountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMark_Discount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property NT_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNT_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property adjustment_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnadjustment_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property sale_dateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsale_date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property item_nameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnitem_name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Product_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProduct_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property qtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnqty
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property product_discount_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnproduct_discount_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property mem_discount_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmem_discount_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property pos_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpos_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property AddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAddress
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property phone1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnphone1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property member_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmember_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property member_nameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmember_name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Invoice_CaptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoice_Caption
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Invoice_Company_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoice_Company_Name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Invoice_Product_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoice_Product_Name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Print_Inv_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrint_Inv_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Footer_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFooter_1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Footer_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFooter_2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property MOPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMOP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property STN_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTN_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property NTN_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNTN_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Print_STNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrint_STN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property print_NTNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnprint_NTN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property SalePersonColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSalePerson
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property cust_cashColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncust_cash
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property cust_balColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncust_bal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property CommentsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComments
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Cust_nameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCust_name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property TechnicaldetailsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTechnicaldetails
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DesignerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDesigner
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Print_Invoice_HeaderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrint_Invoice_Header
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Print_Product_CodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrint_Product_Code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Round_FactorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRound_Factor
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Enable_DecimalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEnable_Decimal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ShowInvoiceLogoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShowInvoiceLogo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property pro_vatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpro_vat
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Unit_PriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUnit_Price
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Amount_roundingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAmount_rounding
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Batch_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBatch_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Default ReadOnly Property Item(ByVal index As Integer) As spSalesInvoiceNewRow
            Get
                Return CType(Me.Rows(index),spSalesInvoiceNewRow)
            End Get
        End Property
        
        Public Event spSalesInvoiceNewRowChanging As spSalesInvoiceNewRowChangeEventHandler
        
        Public Event spSalesInvoiceNewRowChanged As spSalesInvoiceNewRowChangeEventHandler
        
        Public Event spSalesInvoiceNewRowDeleting As spSalesInvoiceNewRowChangeEventHandler
        
        Public Event spSalesInvoiceNewRowDeleted As spSalesInvoiceNewRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddspSalesInvoiceNewRow(ByVal row As spSalesInvoiceNewRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddspSalesInvoiceNewRow( _
                    ByVal sale_id As String,  _
                    ByVal GT_amount As Decimal,  _
                    ByVal Mark_Discount As Decimal,  _
                    ByVal NT_amount As Decimal,  _
                    ByVal adjustment_amount As Decimal,  _
                    ByVal sale_date As Date,  _
                    ByVal item_name As String,  _
                    ByVal Product_code As String,  _
                    ByVal qty As Decimal,  _
                    ByVal product_discount_amount As Decimal,  _
                    ByVal mem_discount_amount As Decimal,  _
                    ByVal pos_code As String,  _
                    ByVal Address As String,  _
                    ByVal phone1 As String,  _
                    ByVal member_no As String,  _
                    ByVal member_name As String,  _
                    ByVal Invoice_Caption As String,  _
                    ByVal Invoice_Company_Name As String,  _
                    ByVal Invoice_Product_Name As String,  _
                    ByVal Print_Inv_No As String,  _
                    ByVal Footer_1 As String,  _
                    ByVal Footer_2 As String,  _
                    ByVal MOP As String,  _
                    ByVal STN_no As String,  _
                    ByVal NTN_no As String,  _
                    ByVal Print_STN As Boolean,  _
                    ByVal print_NTN As Boolean,  _
                    ByVal SalePerson As String,  _
                    ByVal cust_cash As Decimal,  _
                    ByVal cust_bal As Decimal,  _
                    ByVal Comments As String,  _
                    ByVal Cust_name As String,  _
                    ByVal Technicaldetails As String,  _
                    ByVal Designer As String,  _
                    ByVal Print_Invoice_Header As String,  _
                    ByVal Print_Product_Code As String,  _
                    ByVal Round_Factor As String,  _
                    ByVal Enable_Decimal As String,  _
                    ByVal ShowInvoiceLogo As String,  _
                    ByVal pro_vat As Decimal,  _
                    ByVal Unit_Price As Decimal,  _
                    ByVal Amount_rounding As String,  _
                    ByVal Batch_No As String) As spSalesInvoiceNewRow
            Dim rowspSalesInvoiceNewRow As spSalesInvoiceNewRow = CType(Me.NewRow,spSalesInvoiceNewRow)
            Dim columnValuesArray() As Object = New Object() {sale_id, GT_amount, Mark_Discount, NT_amount, adjustment_amount, sale_date, item_name, Product_code, qty, product_discount_amount, mem_discount_amount, pos_code, Address, phone1, member_no, member_name, Invoice_Caption, Invoice_Company_Name, Invoice_Product_Name, Print_Inv_No, Footer_1, Footer_2, MOP, STN_no, NTN_no, Print_STN, print_NTN, SalePerson, cust_cash, cust_bal, Comments, Cust_name, Technicaldetails, Designer, Print_Invoice_Header, Print_Product_Code, Round_Factor, Enable_Decimal, ShowInvoiceLogo, pro_vat, Unit_Price, Amount_rounding, Batch_No}
            rowspSalesInvoiceNewRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowspSalesInvoiceNewRow)
            Return rowspSalesInvoiceNewRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As spSalesInvoiceNewDataTable = CType(MyBase.Clone,spSalesInvoiceNewDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New spSalesInvoiceNewDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub InitVars()
            Me.columnsale_id = MyBase.Columns("sale_id")
            Me.columnGT_amount = MyBase.Columns("GT_amount")
            Me.columnMark_Discount = MyBase.Columns("Mark_Discount")
            Me.columnNT_amount = MyBase.Columns("NT_amount")
            Me.columnadjustment_amount = MyBase.Columns("adjustment_amount")
            Me.columnsale_date = MyBase.Columns("sale_date")
            Me.columnitem_name = MyBase.Columns("item_name")
            Me.columnProduct_code = MyBase.Columns("Product_code")
            Me.columnqty = MyBase.Columns("qty")
            Me.columnproduct_discount_amount = MyBase.Columns("product_discount_amount")
            Me.columnmem_discount_amount = MyBase.Columns("mem_discount_amount")
            Me.columnpos_code = MyBase.Columns("pos_code")
            Me.columnAddress = MyBase.Columns("Address")
            Me.columnphone1 = MyBase.Columns("phone1")
            Me.columnmember_no = MyBase.Columns("member_no")
            Me.columnmember_name = MyBase.Columns("member_name")
            Me.columnInvoice_Caption = MyBase.Columns("Invoice_Caption")
            Me.columnInvoice_Company_Name = MyBase.Columns("Invoice_Company_Name")
            Me.columnInvoice_Product_Name = MyBase.Columns("Invoice_Product_Name")
            Me.columnPrint_Inv_No = MyBase.Columns("Print_Inv_No")
            Me.columnFooter_1 = MyBase.Columns("Footer_1")
            Me.columnFooter_2 = MyBase.Columns("Footer_2")
            Me.columnMOP = MyBase.Columns("MOP")
            Me.columnSTN_no = MyBase.Columns("STN_no")
            Me.columnNTN_no = MyBase.Columns("NTN_no")
            Me.columnPrint_STN = MyBase.Columns("Print_STN")
            Me.columnprint_NTN = MyBase.Columns("print_NTN")
            Me.columnSalePerson = MyBase.Columns("SalePerson")
            Me.columncust_cash = MyBase.Columns("cust_cash")
            Me.columncust_bal = MyBase.Columns("cust_bal")
            Me.columnComments = MyBase.Columns("Comments")
            Me.columnCust_name = MyBase.Columns("Cust_name")
            Me.columnTechnicaldetails = MyBase.Columns("Technicaldetails")
            Me.columnDesigner = MyBase.Columns("Designer")
            Me.columnPrint_Invoice_Header = MyBase.Columns("Print_Invoice_Header")
            Me.columnPrint_Product_Code = MyBase.Columns("Print_Product_Code")
            Me.columnRound_Factor = MyBase.Columns("Round_Factor")
            Me.columnEnable_Decimal = MyBase.Columns("Enable_Decimal")
            Me.columnShowInvoiceLogo = MyBase.Columns("ShowInvoiceLogo")
            Me.columnpro_vat = MyBase.Columns("pro_vat")
            Me.columnUnit_Price = MyBase.Columns("Unit_Price")
            Me.columnAmount_rounding = MyBase.Columns("Amount_rounding")
            Me.columnBatch_No = MyBase.Columns("Batch_No")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.columnsale_id = New Global.System.Data.DataColumn("sale_id", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsale_id)
            Me.columnGT_amount = New Global.System.Data.DataColumn("GT_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGT_amount)
            Me.columnMark_Discount = New Global.System.Data.DataColumn("Mark_Discount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMark_Discount)
            Me.columnNT_amount = New Global.System.Data.DataColumn("NT_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNT_amount)
            Me.columnadjustment_amount = New Global.System.Data.DataColumn("adjustment_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnadjustment_amount)
            Me.columnsale_date = New Global.System.Data.DataColumn("sale_date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsale_date)
            Me.columnitem_name = New Global.System.Data.DataColumn("item_name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnitem_name)
            Me.columnProduct_code = New Global.System.Data.DataColumn("Product_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProduct_code)
            Me.columnqty = New Global.System.Data.DataColumn("qty", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnqty)
            Me.columnproduct_discount_amount = New Global.System.Data.DataColumn("product_discount_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnproduct_discount_amount)
            Me.columnmem_discount_amount = New Global.System.Data.DataColumn("mem_discount_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmem_discount_amount)
            Me.columnpos_code = New Global.System.Data.DataColumn("pos_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpos_code)
            Me.columnAddress = New Global.System.Data.DataColumn("Address", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAddress)
            Me.columnphone1 = New Global.System.Data.DataColumn("phone1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnphone1)
            Me.columnmember_no = New Global.System.Data.DataColumn("member_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmember_no)
            Me.columnmember_name = New Global.System.Data.DataColumn("member_name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmember_name)
            Me.columnInvoice_Caption = New Global.System.Data.DataColumn("Invoice_Caption", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoice_Caption)
            Me.columnInvoice_Company_Name = New Global.System.Data.DataColumn("Invoice_Company_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoice_Company_Name)
            Me.columnInvoice_Product_Name = New Global.System.Data.DataColumn("Invoice_Product_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoice_Product_Name)
            Me.columnPrint_Inv_No = New Global.System.Data.DataColumn("Print_Inv_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrint_Inv_No)
            Me.columnFooter_1 = New Global.System.Data.DataColumn("Footer_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFooter_1)
            Me.columnFooter_2 = New Global.System.Data.DataColumn("Footer_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFooter_2)
            Me.columnMOP = New Global.System.Data.DataColumn("MOP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMOP)
            Me.columnSTN_no = New Global.System.Data.DataColumn("STN_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTN_no)
            Me.columnNTN_no = New Global.System.Data.DataColumn("NTN_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNTN_no)
            Me.columnPrint_STN = New Global.System.Data.DataColumn("Print_STN", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrint_STN)
            Me.columnprint_NTN = New Global.System.Data.DataColumn("print_NTN", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprint_NTN)
            Me.columnSalePerson = New Global.System.Data.DataColumn("SalePerson", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSalePerson)
            Me.columncust_cash = New Global.System.Data.DataColumn("cust_cash", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncust_cash)
            Me.columncust_bal = New Global.System.Data.DataColumn("cust_bal", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncust_bal)
            Me.columnComments = New Global.System.Data.DataColumn("Comments", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComments)
            Me.columnCust_name = New Global.System.Data.DataColumn("Cust_name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCust_name)
            Me.columnTechnicaldetails = New Global.System.Data.DataColumn("Technicaldetails", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTechnicaldetails)
            Me.columnDesigner = New Global.System.Data.DataColumn("Designer", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDesigner)
            Me.columnPrint_Invoice_Header = New Global.System.Data.DataColumn("Print_Invoice_Header", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrint_Invoice_Header)
            Me.columnPrint_Product_Code = New Global.System.Data.DataColumn("Print_Product_Code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrint_Product_Code)
            Me.columnRound_Factor = New Global.System.Data.DataColumn("Round_Factor", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRound_Factor)
            Me.columnEnable_Decimal = New Global.System.Data.DataColumn("Enable_Decimal", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEnable_Decimal)
            Me.columnShowInvoiceLogo = New Global.System.Data.DataColumn("ShowInvoiceLogo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShowInvoiceLogo)
            Me.columnpro_vat = New Global.System.Data.DataColumn("pro_vat", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpro_vat)
            Me.columnUnit_Price = New Global.System.Data.DataColumn("Unit_Price", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUnit_Price)
            Me.columnAmount_rounding = New Global.System.Data.DataColumn("Amount_rounding", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAmount_rounding)
            Me.columnBatch_No = New Global.System.Data.DataColumn("Batch_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBatch_No)
            Me.columnsale_id.ReadOnly = true
            Me.columnsale_id.MaxLength = 30
            Me.columnitem_name.MaxLength = 250
            Me.columnProduct_code.MaxLength = 250
            Me.columnqty.AllowDBNull = false
            Me.columnproduct_discount_amount.ReadOnly = true
            Me.columnmem_discount_amount.ReadOnly = true
            Me.columnpos_code.MaxLength = 5
            Me.columnAddress.MaxLength = 500
            Me.columnphone1.MaxLength = 25
            Me.columnmember_no.ReadOnly = true
            Me.columnmember_no.MaxLength = 16
            Me.columnmember_name.MaxLength = 50
            Me.columnInvoice_Caption.ReadOnly = true
            Me.columnInvoice_Caption.MaxLength = 250
            Me.columnInvoice_Company_Name.ReadOnly = true
            Me.columnInvoice_Company_Name.MaxLength = 250
            Me.columnInvoice_Product_Name.ReadOnly = true
            Me.columnInvoice_Product_Name.MaxLength = 250
            Me.columnPrint_Inv_No.ReadOnly = true
            Me.columnPrint_Inv_No.MaxLength = 250
            Me.columnFooter_1.ReadOnly = true
            Me.columnFooter_1.MaxLength = 250
            Me.columnFooter_2.ReadOnly = true
            Me.columnFooter_2.MaxLength = 250
            Me.columnMOP.ReadOnly = true
            Me.columnMOP.MaxLength = 12
            Me.columnSTN_no.MaxLength = 50
            Me.columnNTN_no.MaxLength = 50
            Me.columnSalePerson.MaxLength = 50
            Me.columnComments.MaxLength = 500
            Me.columnCust_name.MaxLength = 50
            Me.columnTechnicaldetails.MaxLength = 250
            Me.columnDesigner.MaxLength = 50
            Me.columnPrint_Invoice_Header.ReadOnly = true
            Me.columnPrint_Invoice_Header.MaxLength = 250
            Me.columnPrint_Product_Code.ReadOnly = true
            Me.columnPrint_Product_Code.MaxLength = 250
            Me.columnRound_Factor.ReadOnly = true
            Me.columnRound_Factor.MaxLength = 250
            Me.columnEnable_Decimal.ReadOnly = true
            Me.columnEnable_Decimal.MaxLength = 250
            Me.columnShowInvoiceLogo.ReadOnly = true
            Me.columnpro_vat.ReadOnly = true
            Me.columnUnit_Price.ReadOnly = true
            Me.columnAmount_rounding.ReadOnly = true
            Me.columnAmount_rounding.MaxLength = 250
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewspSalesInvoiceNewRow() As spSalesInvoiceNewRow
            Return CType(Me.NewRow,spSalesInvoiceNewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New spSalesInvoiceNewRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(spSalesInvoiceNewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.spSalesInvoiceNewRowChangedEvent) Is Nothing) Then
                RaiseEvent spSalesInvoiceNewRowChanged(Me, New spSalesInvoiceNewRowChangeEvent(CType(e.Row,spSalesInvoiceNewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.spSalesInvoiceNewRowChangingEvent) Is Nothing) Then
                RaiseEvent spSalesInvoiceNewRowChanging(Me, New spSalesInvoiceNewRowChangeEvent(CType(e.Row,spSalesInvoiceNewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.spSalesInvoiceNewRowDeletedEvent) Is Nothing) Then
                RaiseEvent spSalesInvoiceNewRowDeleted(Me, New spSalesInvoiceNewRowChangeEvent(CType(e.Row,spSalesInvoiceNewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.spSalesInvoiceNewRowDeletingEvent) Is Nothing) Then
                RaiseEvent spSalesInvoiceNewRowDeleting(Me, New spSalesInvoiceNewRowChangeEvent(CType(e.Row,spSalesInvoiceNewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemovespSalesInvoiceNewRow(ByVal row As spSalesInvoiceNewRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As ZenbevelEVNELIADataSet = New ZenbevelEVNELIADataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "spSalesInvoiceNewDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
        
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Partial Public Class spBillInvoiceNewDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnsale_id As Global.System.Data.DataColumn
        
        Private columnGT_amount As Global.System.Data.DataColumn
        
        Private columnMark_Discount As Global.System.Data.DataColumn
        
        Private columnNT_amount As Global.System.Data.DataColumn
        
        Private columnadjustment_amount As Global.System.Data.DataColumn
        
        Private columnsale_date As Global.System.Data.DataColumn
        
        Private columnitem_name As Global.System.Data.DataColumn
        
        Private columnProduct_code As Global.System.Data.DataColumn
        
        Private columnqty As Global.System.Data.DataColumn
        
        Private columnproduct_discount_amount As Global.System.Data.DataColumn
        
        Private columnmem_discount_amount As Global.System.Data.DataColumn
        
        Private columnpos_code As Global.System.Data.DataColumn
        
        Private columnAddress As Global.System.Data.DataColumn
        
        Private columnphone1 As Global.System.Data.DataColumn
        
        Private columnmember_no As Global.System.Data.DataColumn
        
        Private columnmember_name As Global.System.Data.DataColumn
        
        Private columnInvoice_Caption As Global.System.Data.DataColumn
        
        Private columnInvoice_Company_Name As Global.System.Data.DataColumn
        
        Private columnInvoice_Product_Name As Global.System.Data.DataColumn
        
        Private columnPrint_Inv_No As Global.System.Data.DataColumn
        
        Private columnFooter_1 As Global.System.Data.DataColumn
        
        Private columnFooter_2 As Global.System.Data.DataColumn
        
        Private columnMOP As Global.System.Data.DataColumn
        
        Private columnSTN_no As Global.System.Data.DataColumn
        
        Private columnNTN_no As Global.System.Data.DataColumn
        
        Private columnPrint_STN As Global.System.Data.DataColumn
        
        Private columnprint_NTN As Global.System.Data.DataColumn
        
        Private columnSalePerson As Global.System.Data.DataColumn
        
        Private columncust_cash As Global.System.Data.DataColumn
        
        Private columncust_bal As Global.System.Data.DataColumn
        
        Private columnComments As Global.System.Data.DataColumn
        
        Private columnCust_name As Global.System.Data.DataColumn
        
        Private columnTechnicaldetails As Global.System.Data.DataColumn
        
        Private columnDesigner As Global.System.Data.DataColumn
        
        Private columnPrint_Invoice_Header As Global.System.Data.DataColumn
        
        Private columnPrint_Product_Code As Global.System.Data.DataColumn
        
        Private columnRound_Factor As Global.System.Data.DataColumn
        
        Private columnEnable_Decimal As Global.System.Data.DataColumn
        
        Private columnUnit_Price As Global.System.Data.DataColumn
        
        Private columnpro_vat As Global.System.Data.DataColumn
        
        Private columnAmount_rounding As Global.System.Data.DataColumn
        
        Private columnBatch_No As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New
            Me.TableName = "spBillInvoiceNew"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property sale_idColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsale_id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property GT_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGT_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Mark_DiscountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMark_Discount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property NT_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNT_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property adjustment_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnadjustment_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property sale_dateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsale_date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property item_nameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnitem_name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Product_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProduct_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property qtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnqty
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property product_discount_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnproduct_discount_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property mem_discount_amountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmem_discount_amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property pos_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpos_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property AddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAddress
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property phone1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnphone1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property member_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmember_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property member_nameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmember_name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Invoice_CaptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoice_Caption
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Invoice_Company_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoice_Company_Name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Invoice_Product_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoice_Product_Name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Print_Inv_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrint_Inv_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Footer_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFooter_1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Footer_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFooter_2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property MOPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMOP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property STN_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTN_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property NTN_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNTN_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Print_STNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrint_STN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property print_NTNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnprint_NTN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property SalePersonColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSalePerson
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property cust_cashColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncust_cash
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property cust_balColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncust_bal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property CommentsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComments
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Cust_nameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCust_name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property TechnicaldetailsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTechnicaldetails
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DesignerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDesigner
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Print_Invoice_HeaderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrint_Invoice_Header
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Print_Product_CodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrint_Product_Code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Round_FactorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRound_Factor
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Enable_DecimalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEnable_Decimal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Unit_PriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUnit_Price
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property pro_vatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpro_vat
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Amount_roundingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAmount_rounding
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Batch_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBatch_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Default ReadOnly Property Item(ByVal index As Integer) As spBillInvoiceNewRow
            Get
                Return CType(Me.Rows(index),spBillInvoiceNewRow)
            End Get
        End Property
        
        Public Event spBillInvoiceNewRowChanging As spBillInvoiceNewRowChangeEventHandler
        
        Public Event spBillInvoiceNewRowChanged As spBillInvoiceNewRowChangeEventHandler
        
        Public Event spBillInvoiceNewRowDeleting As spBillInvoiceNewRowChangeEventHandler
        
        Public Event spBillInvoiceNewRowDeleted As spBillInvoiceNewRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddspBillInvoiceNewRow(ByVal row As spBillInvoiceNewRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddspBillInvoiceNewRow( _
                    ByVal sale_id As String,  _
                    ByVal GT_amount As Decimal,  _
                    ByVal Mark_Discount As Decimal,  _
                    ByVal NT_amount As Decimal,  _
                    ByVal adjustment_amount As Decimal,  _
                    ByVal sale_date As Date,  _
                    ByVal item_name As String,  _
                    ByVal Product_code As String,  _
                    ByVal qty As Decimal,  _
                    ByVal product_discount_amount As Decimal,  _
                    ByVal mem_discount_amount As Decimal,  _
                    ByVal pos_code As String,  _
                    ByVal Address As String,  _
                    ByVal phone1 As String,  _
                    ByVal member_no As String,  _
                    ByVal member_name As String,  _
                    ByVal Invoice_Caption As String,  _
                    ByVal Invoice_Company_Name As String,  _
                    ByVal Invoice_Product_Name As String,  _
                    ByVal Print_Inv_No As String,  _
                    ByVal Footer_1 As String,  _
                    ByVal Footer_2 As String,  _
                    ByVal MOP As String,  _
                    ByVal STN_no As String,  _
                    ByVal NTN_no As String,  _
                    ByVal Print_STN As Boolean,  _
                    ByVal print_NTN As Boolean,  _
                    ByVal SalePerson As String,  _
                    ByVal cust_cash As Decimal,  _
                    ByVal cust_bal As Decimal,  _
                    ByVal Comments As String,  _
                    ByVal Cust_name As String,  _
                    ByVal Technicaldetails As String,  _
                    ByVal Designer As String,  _
                    ByVal Print_Invoice_Header As String,  _
                    ByVal Print_Product_Code As String,  _
                    ByVal Round_Factor As String,  _
                    ByVal Enable_Decimal As String,  _
                    ByVal Unit_Price As Decimal,  _
                    ByVal pro_vat As Decimal,  _
                    ByVal Amount_rounding As String,  _
                    ByVal Batch_No As String) As spBillInvoiceNewRow
            Dim rowspBillInvoiceNewRow As spBillInvoiceNewRow = CType(Me.NewRow,spBillInvoiceNewRow)
            Dim columnValuesArray() As Object = New Object() {sale_id, GT_amount, Mark_Discount, NT_amount, adjustment_amount, sale_date, item_name, Product_code, qty, product_discount_amount, mem_discount_amount, pos_code, Address, phone1, member_no, member_name, Invoice_Caption, Invoice_Company_Name, Invoice_Product_Name, Print_Inv_No, Footer_1, Footer_2, MOP, STN_no, NTN_no, Print_STN, print_NTN, SalePerson, cust_cash, cust_bal, Comments, Cust_name, Technicaldetails, Designer, Print_Invoice_Header, Print_Product_Code, Round_Factor, Enable_Decimal, Unit_Price, pro_vat, Amount_rounding, Batch_No}
            rowspBillInvoiceNewRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowspBillInvoiceNewRow)
            Return rowspBillInvoiceNewRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As spBillInvoiceNewDataTable = CType(MyBase.Clone,spBillInvoiceNewDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New spBillInvoiceNewDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub InitVars()
            Me.columnsale_id = MyBase.Columns("sale_id")
            Me.columnGT_amount = MyBase.Columns("GT_amount")
            Me.columnMark_Discount = MyBase.Columns("Mark_Discount")
            Me.columnNT_amount = MyBase.Columns("NT_amount")
            Me.columnadjustment_amount = MyBase.Columns("adjustment_amount")
            Me.columnsale_date = MyBase.Columns("sale_date")
            Me.columnitem_name = MyBase.Columns("item_name")
            Me.columnProduct_code = MyBase.Columns("Product_code")
            Me.columnqty = MyBase.Columns("qty")
            Me.columnproduct_discount_amount = MyBase.Columns("product_discount_amount")
            Me.columnmem_discount_amount = MyBase.Columns("mem_discount_amount")
            Me.columnpos_code = MyBase.Columns("pos_code")
            Me.columnAddress = MyBase.Columns("Address")
            Me.columnphone1 = MyBase.Columns("phone1")
            Me.columnmember_no = MyBase.Columns("member_no")
            Me.columnmember_name = MyBase.Columns("member_name")
            Me.columnInvoice_Caption = MyBase.Columns("Invoice_Caption")
            Me.columnInvoice_Company_Name = MyBase.Columns("Invoice_Company_Name")
            Me.columnInvoice_Product_Name = MyBase.Columns("Invoice_Product_Name")
            Me.columnPrint_Inv_No = MyBase.Columns("Print_Inv_No")
            Me.columnFooter_1 = MyBase.Columns("Footer_1")
            Me.columnFooter_2 = MyBase.Columns("Footer_2")
            Me.columnMOP = MyBase.Columns("MOP")
            Me.columnSTN_no = MyBase.Columns("STN_no")
            Me.columnNTN_no = MyBase.Columns("NTN_no")
            Me.columnPrint_STN = MyBase.Columns("Print_STN")
            Me.columnprint_NTN = MyBase.Columns("print_NTN")
            Me.columnSalePerson = MyBase.Columns("SalePerson")
            Me.columncust_cash = MyBase.Columns("cust_cash")
            Me.columncust_bal = MyBase.Columns("cust_bal")
            Me.columnComments = MyBase.Columns("Comments")
            Me.columnCust_name = MyBase.Columns("Cust_name")
            Me.columnTechnicaldetails = MyBase.Columns("Technicaldetails")
            Me.columnDesigner = MyBase.Columns("Designer")
            Me.columnPrint_Invoice_Header = MyBase.Columns("Print_Invoice_Header")
            Me.columnPrint_Product_Code = MyBase.Columns("Print_Product_Code")
            Me.columnRound_Factor = MyBase.Columns("Round_Factor")
            Me.columnEnable_Decimal = MyBase.Columns("Enable_Decimal")
            Me.columnUnit_Price = MyBase.Columns("Unit_Price")
            Me.columnpro_vat = MyBase.Columns("pro_vat")
            Me.columnAmount_rounding = MyBase.Columns("Amount_rounding")
            Me.columnBatch_No = MyBase.Columns("Batch_No")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.columnsale_id = New Global.System.Data.DataColumn("sale_id", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsale_id)
            Me.columnGT_amount = New Global.System.Data.DataColumn("GT_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGT_amount)
            Me.columnMark_Discount = New Global.System.Data.DataColumn("Mark_Discount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMark_Discount)
            Me.columnNT_amount = New Global.System.Data.DataColumn("NT_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNT_amount)
            Me.columnadjustment_amount = New Global.System.Data.DataColumn("adjustment_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnadjustment_amount)
            Me.columnsale_date = New Global.System.Data.DataColumn("sale_date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsale_date)
            Me.columnitem_name = New Global.System.Data.DataColumn("item_name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnitem_name)
            Me.columnProduct_code = New Global.System.Data.DataColumn("Product_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProduct_code)
            Me.columnqty = New Global.System.Data.DataColumn("qty", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnqty)
            Me.columnproduct_discount_amount = New Global.System.Data.DataColumn("product_discount_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnproduct_discount_amount)
            Me.columnmem_discount_amount = New Global.System.Data.DataColumn("mem_discount_amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmem_discount_amount)
            Me.columnpos_code = New Global.System.Data.DataColumn("pos_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpos_code)
            Me.columnAddress = New Global.System.Data.DataColumn("Address", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAddress)
            Me.columnphone1 = New Global.System.Data.DataColumn("phone1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnphone1)
            Me.columnmember_no = New Global.System.Data.DataColumn("member_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmember_no)
            Me.columnmember_name = New Global.System.Data.DataColumn("member_name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmember_name)
            Me.columnInvoice_Caption = New Global.System.Data.DataColumn("Invoice_Caption", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoice_Caption)
            Me.columnInvoice_Company_Name = New Global.System.Data.DataColumn("Invoice_Company_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoice_Company_Name)
            Me.columnInvoice_Product_Name = New Global.System.Data.DataColumn("Invoice_Product_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoice_Product_Name)
            Me.columnPrint_Inv_No = New Global.System.Data.DataColumn("Print_Inv_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrint_Inv_No)
            Me.columnFooter_1 = New Global.System.Data.DataColumn("Footer_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFooter_1)
            Me.columnFooter_2 = New Global.System.Data.DataColumn("Footer_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFooter_2)
            Me.columnMOP = New Global.System.Data.DataColumn("MOP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMOP)
            Me.columnSTN_no = New Global.System.Data.DataColumn("STN_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTN_no)
            Me.columnNTN_no = New Global.System.Data.DataColumn("NTN_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNTN_no)
            Me.columnPrint_STN = New Global.System.Data.DataColumn("Print_STN", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrint_STN)
            Me.columnprint_NTN = New Global.System.Data.DataColumn("print_NTN", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnprint_NTN)
            Me.columnSalePerson = New Global.System.Data.DataColumn("SalePerson", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSalePerson)
            Me.columncust_cash = New Global.System.Data.DataColumn("cust_cash", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncust_cash)
            Me.columncust_bal = New Global.System.Data.DataColumn("cust_bal", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncust_bal)
            Me.columnComments = New Global.System.Data.DataColumn("Comments", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComments)
            Me.columnCust_name = New Global.System.Data.DataColumn("Cust_name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCust_name)
            Me.columnTechnicaldetails = New Global.System.Data.DataColumn("Technicaldetails", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTechnicaldetails)
            Me.columnDesigner = New Global.System.Data.DataColumn("Designer", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDesigner)
            Me.columnPrint_Invoice_Header = New Global.System.Data.DataColumn("Print_Invoice_Header", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrint_Invoice_Header)
            Me.columnPrint_Product_Code = New Global.System.Data.DataColumn("Print_Product_Code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrint_Product_Code)
            Me.columnRound_Factor = New Global.System.Data.DataColumn("Round_Factor", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRound_Factor)
            Me.columnEnable_Decimal = New Global.System.Data.DataColumn("Enable_Decimal", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEnable_Decimal)
            Me.columnUnit_Price = New Global.System.Data.DataColumn("Unit_Price", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUnit_Price)
            Me.columnpro_vat = New Global.System.Data.DataColumn("pro_vat", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpro_vat)
            Me.columnAmount_rounding = New Global.System.Data.DataColumn("Amount_rounding", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAmount_rounding)
            Me.columnBatch_No = New Global.System.Data.DataColumn("Batch_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBatch_No)
            Me.columnsale_id.ReadOnly = true
            Me.columnsale_id.MaxLength = 30
            Me.columnitem_name.MaxLength = 350
            Me.columnProduct_code.ReadOnly = true
            Me.columnProduct_code.MaxLength = 250
            Me.columnqty.AllowDBNull = false
            Me.columnproduct_discount_amount.ReadOnly = true
            Me.columnmem_discount_amount.ReadOnly = true
            Me.columnpos_code.MaxLength = 5
            Me.columnAddress.MaxLength = 500
            Me.columnphone1.MaxLength = 25
            Me.columnmember_no.ReadOnly = true
            Me.columnmember_no.MaxLength = 16
            Me.columnmember_name.MaxLength = 50
            Me.columnInvoice_Caption.ReadOnly = true
            Me.columnInvoice_Caption.MaxLength = 250
            Me.columnInvoice_Company_Name.ReadOnly = true
            Me.columnInvoice_Company_Name.MaxLength = 250
            Me.columnInvoice_Product_Name.ReadOnly = true
            Me.columnInvoice_Product_Name.MaxLength = 250
            Me.columnPrint_Inv_No.ReadOnly = true
            Me.columnPrint_Inv_No.MaxLength = 250
            Me.columnFooter_1.ReadOnly = true
            Me.columnFooter_1.MaxLength = 250
            Me.columnFooter_2.ReadOnly = true
            Me.columnFooter_2.MaxLength = 250
            Me.columnMOP.ReadOnly = true
            Me.columnMOP.MaxLength = 12
            Me.columnSTN_no.MaxLength = 50
            Me.columnNTN_no.MaxLength = 50
            Me.columnSalePerson.MaxLength = 50
            Me.columnComments.MaxLength = 250
            Me.columnCust_name.MaxLength = 50
            Me.columnTechnicaldetails.MaxLength = 250
            Me.columnDesigner.MaxLength = 50
            Me.columnPrint_Invoice_Header.ReadOnly = true
            Me.columnPrint_Invoice_Header.MaxLength = 250
            Me.columnPrint_Product_Code.ReadOnly = true
            Me.columnPrint_Product_Code.MaxLength = 250
            Me.columnRound_Factor.ReadOnly = true
            Me.columnRound_Factor.MaxLength = 250
            Me.columnEnable_Decimal.ReadOnly = true
            Me.columnEnable_Decimal.MaxLength = 250
            Me.columnUnit_Price.ReadOnly = true
            Me.columnpro_vat.ReadOnly = true
            Me.columnAmount_rounding.ReadOnly = true
            Me.columnAmount_rounding.MaxLength = 250
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewspBillInvoiceNewRow() As spBillInvoiceNewRow
            Return CType(Me.NewRow,spBillInvoiceNewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New spBillInvoiceNewRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(spBillInvoiceNewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.spBillInvoiceNewRowChangedEvent) Is Nothing) Then
                RaiseEvent spBillInvoiceNewRowChanged(Me, New spBillInvoiceNewRowChangeEvent(CType(e.Row,spBillInvoiceNewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.spBillInvoiceNewRowChangingEvent) Is Nothing) Then
                RaiseEvent spBillInvoiceNewRowChanging(Me, New spBillInvoiceNewRowChangeEvent(CType(e.Row,spBillInvoiceNewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.spBillInvoiceNewRowDeletedEvent) Is Nothing) Then
                RaiseEvent spBillInvoiceNewRowDeleted(Me, New spBillInvoiceNewRowChangeEvent(CType(e.Row,spBillInvoiceNewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.spBillInvoiceNewRowDeletingEvent) Is Nothing) Then
                RaiseEvent spBillInvoiceNewRowDeleting(Me, New spBillInvoiceNewRowChangeEvent(CType(e.Row,spBillInvoiceNewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemovespBillInvoiceNewRow(ByVal row As spBillInvoiceNewRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As ZenbevelEVNELIADataSet = New ZenbevelEVNELIADataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "spBillInvoiceNewDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Partial Public Class spSalesInvoiceNewRow
        Inherits Global.System.Data.DataRow
        
        Private tablespSalesInvoiceNew As spSalesInvoiceNewDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablespSalesInvoiceNew = CType(Me.Table,spSalesInvoiceNewDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property sale_id() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.sale_idColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'sale_id' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.sale_idColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property GT_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.GT_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GT_amount' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.GT_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Mark_Discount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Mark_DiscountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mark_Discount' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Mark_DiscountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property NT_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.NT_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NT_amount' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.NT_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property adjustment_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.adjustment_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'adjustment_amount' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.adjustment_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property sale_date() As Date
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.sale_dateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'sale_date' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.sale_dateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property item_name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.item_nameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'item_name' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.item_nameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Product_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Product_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Product_code' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Product_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property qty() As Decimal
            Get
                Return CType(Me(Me.tablespSalesInvoiceNew.qtyColumn),Decimal)
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.qtyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property product_discount_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.product_discount_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'product_discount_amount' in table 'spSalesInvoiceNew' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.product_discount_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property mem_discount_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.mem_discount_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'mem_discount_amount' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.mem_discount_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property pos_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.pos_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pos_code' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.pos_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Address() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.AddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Address' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.AddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property phone1() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.phone1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'phone1' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.phone1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property member_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.member_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'member_no' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.member_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property member_name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.member_nameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'member_name' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.member_nameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Invoice_Caption() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Invoice_CaptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Invoice_Caption' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Invoice_CaptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Invoice_Company_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Invoice_Company_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Invoice_Company_Name' in table 'spSalesInvoiceNew' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Invoice_Company_NameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Invoice_Product_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Invoice_Product_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Invoice_Product_Name' in table 'spSalesInvoiceNew' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Invoice_Product_NameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Print_Inv_No() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Print_Inv_NoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Print_Inv_No' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Print_Inv_NoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Footer_1() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Footer_1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Footer_1' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Footer_1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Footer_2() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Footer_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Footer_2' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Footer_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property MOP() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.MOPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MOP' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.MOPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property STN_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.STN_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STN_no' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.STN_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property NTN_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.NTN_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NTN_no' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.NTN_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Print_STN() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Print_STNColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Print_STN' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Print_STNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property print_NTN() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.print_NTNColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'print_NTN' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.print_NTNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property SalePerson() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.SalePersonColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SalePerson' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.SalePersonColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property cust_cash() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.cust_cashColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cust_cash' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.cust_cashColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property cust_bal() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.cust_balColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cust_bal' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.cust_balColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Comments() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.CommentsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Comments' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.CommentsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Cust_name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Cust_nameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Cust_name' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Cust_nameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Technicaldetails() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.TechnicaldetailsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Technicaldetails' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.TechnicaldetailsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Designer() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.DesignerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Designer' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.DesignerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Print_Invoice_Header() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Print_Invoice_HeaderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Print_Invoice_Header' in table 'spSalesInvoiceNew' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Print_Invoice_HeaderColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Print_Product_Code() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Print_Product_CodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Print_Product_Code' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Print_Product_CodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Round_Factor() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Round_FactorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Round_Factor' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Round_FactorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Enable_Decimal() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Enable_DecimalColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Enable_Decimal' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Enable_DecimalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property ShowInvoiceLogo() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.ShowInvoiceLogoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShowInvoiceLogo' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.ShowInvoiceLogoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property pro_vat() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.pro_vatColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pro_vat' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.pro_vatColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Unit_Price() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Unit_PriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Unit_Price' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Unit_PriceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Amount_rounding() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Amount_roundingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Amount_rounding' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Amount_roundingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Batch_No() As String
            Get
                Try 
                    Return CType(Me(Me.tablespSalesInvoiceNew.Batch_NoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Batch_No' in table 'spSalesInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespSalesInvoiceNew.Batch_NoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Issale_idNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.sale_idColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setsale_idNull()
            Me(Me.tablespSalesInvoiceNew.sale_idColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsGT_amountNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.GT_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetGT_amountNull()
            Me(Me.tablespSalesInvoiceNew.GT_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsMark_DiscountNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Mark_DiscountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetMark_DiscountNull()
            Me(Me.tablespSalesInvoiceNew.Mark_DiscountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsNT_amountNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.NT_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetNT_amountNull()
            Me(Me.tablespSalesInvoiceNew.NT_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isadjustment_amountNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.adjustment_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setadjustment_amountNull()
            Me(Me.tablespSalesInvoiceNew.adjustment_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Issale_dateNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.sale_dateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setsale_dateNull()
            Me(Me.tablespSalesInvoiceNew.sale_dateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isitem_nameNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.item_nameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setitem_nameNull()
            Me(Me.tablespSalesInvoiceNew.item_nameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsProduct_codeNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Product_codeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetProduct_codeNull()
            Me(Me.tablespSalesInvoiceNew.Product_codeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isproduct_discount_amountNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.product_discount_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setproduct_discount_amountNull()
            Me(Me.tablespSalesInvoiceNew.product_discount_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ismem_discount_amountNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.mem_discount_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setmem_discount_amountNull()
            Me(Me.tablespSalesInvoiceNew.mem_discount_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ispos_codeNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.pos_codeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setpos_codeNull()
            Me(Me.tablespSalesInvoiceNew.pos_codeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsAddressNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.AddressColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetAddressNull()
            Me(Me.tablespSalesInvoiceNew.AddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isphone1Null() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.phone1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setphone1Null()
            Me(Me.tablespSalesInvoiceNew.phone1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ismember_noNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.member_noColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setmember_noNull()
            Me(Me.tablespSalesInvoiceNew.member_noColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ismember_nameNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.member_nameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setmember_nameNull()
            Me(Me.tablespSalesInvoiceNew.member_nameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsInvoice_CaptionNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Invoice_CaptionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetInvoice_CaptionNull()
            Me(Me.tablespSalesInvoiceNew.Invoice_CaptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsInvoice_Company_NameNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Invoice_Company_NameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetInvoice_Company_NameNull()
            Me(Me.tablespSalesInvoiceNew.Invoice_Company_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsInvoice_Product_NameNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Invoice_Product_NameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetInvoice_Product_NameNull()
            Me(Me.tablespSalesInvoiceNew.Invoice_Product_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPrint_Inv_NoNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Print_Inv_NoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPrint_Inv_NoNull()
            Me(Me.tablespSalesInvoiceNew.Print_Inv_NoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsFooter_1Null() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Footer_1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetFooter_1Null()
            Me(Me.tablespSalesInvoiceNew.Footer_1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsFooter_2Null() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Footer_2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetFooter_2Null()
            Me(Me.tablespSalesInvoiceNew.Footer_2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsMOPNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.MOPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetMOPNull()
            Me(Me.tablespSalesInvoiceNew.MOPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsSTN_noNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.STN_noColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetSTN_noNull()
            Me(Me.tablespSalesInvoiceNew.STN_noColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsNTN_noNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.NTN_noColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetNTN_noNull()
            Me(Me.tablespSalesInvoiceNew.NTN_noColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPrint_STNNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Print_STNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPrint_STNNull()
            Me(Me.tablespSalesInvoiceNew.Print_STNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isprint_NTNNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.print_NTNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setprint_NTNNull()
            Me(Me.tablespSalesInvoiceNew.print_NTNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsSalePersonNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.SalePersonColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetSalePersonNull()
            Me(Me.tablespSalesInvoiceNew.SalePersonColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Iscust_cashNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.cust_cashColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setcust_cashNull()
            Me(Me.tablespSalesInvoiceNew.cust_cashColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Iscust_balNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.cust_balColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setcust_balNull()
            Me(Me.tablespSalesInvoiceNew.cust_balColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsCommentsNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.CommentsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetCommentsNull()
            Me(Me.tablespSalesInvoiceNew.CommentsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsCust_nameNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Cust_nameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetCust_nameNull()
            Me(Me.tablespSalesInvoiceNew.Cust_nameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsTechnicaldetailsNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.TechnicaldetailsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetTechnicaldetailsNull()
            Me(Me.tablespSalesInvoiceNew.TechnicaldetailsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsDesignerNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.DesignerColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetDesignerNull()
            Me(Me.tablespSalesInvoiceNew.DesignerColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPrint_Invoice_HeaderNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Print_Invoice_HeaderColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPrint_Invoice_HeaderNull()
            Me(Me.tablespSalesInvoiceNew.Print_Invoice_HeaderColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPrint_Product_CodeNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Print_Product_CodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPrint_Product_CodeNull()
            Me(Me.tablespSalesInvoiceNew.Print_Product_CodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsRound_FactorNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Round_FactorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetRound_FactorNull()
            Me(Me.tablespSalesInvoiceNew.Round_FactorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsEnable_DecimalNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Enable_DecimalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetEnable_DecimalNull()
            Me(Me.tablespSalesInvoiceNew.Enable_DecimalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsShowInvoiceLogoNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.ShowInvoiceLogoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetShowInvoiceLogoNull()
            Me(Me.tablespSalesInvoiceNew.ShowInvoiceLogoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ispro_vatNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.pro_vatColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setpro_vatNull()
            Me(Me.tablespSalesInvoiceNew.pro_vatColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsUnit_PriceNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Unit_PriceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetUnit_PriceNull()
            Me(Me.tablespSalesInvoiceNew.Unit_PriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsAmount_roundingNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Amount_roundingColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetAmount_roundingNull()
            Me(Me.tablespSalesInvoiceNew.Amount_roundingColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBatch_NoNull() As Boolean
            Return Me.IsNull(Me.tablespSalesInvoiceNew.Batch_NoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBatch_NoNull()
            Me(Me.tablespSalesInvoiceNew.Batch_NoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Partial Public Class spBillInvoiceNewRow
        Inherits Global.System.Data.DataRow
        
        Private tablespBillInvoiceNew As spBillInvoiceNewDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablespBillInvoiceNew = CType(Me.Table,spBillInvoiceNewDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property sale_id() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.sale_idColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'sale_id' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.sale_idColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property GT_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.GT_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GT_amount' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.GT_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Mark_Discount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Mark_DiscountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mark_Discount' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Mark_DiscountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property NT_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.NT_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NT_amount' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.NT_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property adjustment_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.adjustment_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'adjustment_amount' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.adjustment_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property sale_date() As Date
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.sale_dateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'sale_date' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.sale_dateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property item_name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.item_nameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'item_name' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.item_nameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Product_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Product_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Product_code' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Product_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property qty() As Decimal
            Get
                Return CType(Me(Me.tablespBillInvoiceNew.qtyColumn),Decimal)
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.qtyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property product_discount_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.product_discount_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'product_discount_amount' in table 'spBillInvoiceNew' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.product_discount_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property mem_discount_amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.mem_discount_amountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'mem_discount_amount' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.mem_discount_amountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property pos_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.pos_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pos_code' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.pos_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Address() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.AddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Address' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.AddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property phone1() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.phone1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'phone1' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.phone1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property member_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.member_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'member_no' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.member_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property member_name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.member_nameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'member_name' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.member_nameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Invoice_Caption() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Invoice_CaptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Invoice_Caption' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Invoice_CaptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Invoice_Company_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Invoice_Company_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Invoice_Company_Name' in table 'spBillInvoiceNew' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Invoice_Company_NameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Invoice_Product_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Invoice_Product_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Invoice_Product_Name' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Invoice_Product_NameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Print_Inv_No() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Print_Inv_NoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Print_Inv_No' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Print_Inv_NoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Footer_1() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Footer_1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Footer_1' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Footer_1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Footer_2() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Footer_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Footer_2' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Footer_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property MOP() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.MOPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MOP' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.MOPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property STN_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.STN_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STN_no' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.STN_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property NTN_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.NTN_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NTN_no' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.NTN_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Print_STN() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Print_STNColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Print_STN' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Print_STNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property print_NTN() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.print_NTNColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'print_NTN' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.print_NTNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property SalePerson() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.SalePersonColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SalePerson' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.SalePersonColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property cust_cash() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.cust_cashColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cust_cash' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.cust_cashColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property cust_bal() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.cust_balColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cust_bal' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.cust_balColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Comments() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.CommentsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Comments' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.CommentsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Cust_name() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Cust_nameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Cust_name' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Cust_nameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Technicaldetails() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.TechnicaldetailsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Technicaldetails' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.TechnicaldetailsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Designer() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.DesignerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Designer' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.DesignerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Print_Invoice_Header() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Print_Invoice_HeaderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Print_Invoice_Header' in table 'spBillInvoiceNew' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Print_Invoice_HeaderColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Print_Product_Code() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Print_Product_CodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Print_Product_Code' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Print_Product_CodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Round_Factor() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Round_FactorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Round_Factor' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Round_FactorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Enable_Decimal() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Enable_DecimalColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Enable_Decimal' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Enable_DecimalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Unit_Price() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Unit_PriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Unit_Price' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Unit_PriceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property pro_vat() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.pro_vatColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pro_vat' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.pro_vatColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Amount_rounding() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Amount_roundingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Amount_rounding' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Amount_roundingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property Batch_No() As String
            Get
                Try 
                    Return CType(Me(Me.tablespBillInvoiceNew.Batch_NoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Batch_No' in table 'spBillInvoiceNew' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablespBillInvoiceNew.Batch_NoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Issale_idNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.sale_idColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setsale_idNull()
            Me(Me.tablespBillInvoiceNew.sale_idColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsGT_amountNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.GT_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetGT_amountNull()
            Me(Me.tablespBillInvoiceNew.GT_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsMark_DiscountNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Mark_DiscountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetMark_DiscountNull()
            Me(Me.tablespBillInvoiceNew.Mark_DiscountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsNT_amountNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.NT_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetNT_amountNull()
            Me(Me.tablespBillInvoiceNew.NT_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isadjustment_amountNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.adjustment_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setadjustment_amountNull()
            Me(Me.tablespBillInvoiceNew.adjustment_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Issale_dateNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.sale_dateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setsale_dateNull()
            Me(Me.tablespBillInvoiceNew.sale_dateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isitem_nameNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.item_nameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setitem_nameNull()
            Me(Me.tablespBillInvoiceNew.item_nameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsProduct_codeNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Product_codeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetProduct_codeNull()
            Me(Me.tablespBillInvoiceNew.Product_codeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isproduct_discount_amountNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.product_discount_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setproduct_discount_amountNull()
            Me(Me.tablespBillInvoiceNew.product_discount_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ismem_discount_amountNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.mem_discount_amountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setmem_discount_amountNull()
            Me(Me.tablespBillInvoiceNew.mem_discount_amountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ispos_codeNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.pos_codeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setpos_codeNull()
            Me(Me.tablespBillInvoiceNew.pos_codeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsAddressNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.AddressColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetAddressNull()
            Me(Me.tablespBillInvoiceNew.AddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isphone1Null() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.phone1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setphone1Null()
            Me(Me.tablespBillInvoiceNew.phone1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ismember_noNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.member_noColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setmember_noNull()
            Me(Me.tablespBillInvoiceNew.member_noColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ismember_nameNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.member_nameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setmember_nameNull()
            Me(Me.tablespBillInvoiceNew.member_nameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsInvoice_CaptionNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Invoice_CaptionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetInvoice_CaptionNull()
            Me(Me.tablespBillInvoiceNew.Invoice_CaptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsInvoice_Company_NameNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Invoice_Company_NameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetInvoice_Company_NameNull()
            Me(Me.tablespBillInvoiceNew.Invoice_Company_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsInvoice_Product_NameNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Invoice_Product_NameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetInvoice_Product_NameNull()
            Me(Me.tablespBillInvoiceNew.Invoice_Product_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPrint_Inv_NoNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Print_Inv_NoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPrint_Inv_NoNull()
            Me(Me.tablespBillInvoiceNew.Print_Inv_NoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsFooter_1Null() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Footer_1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetFooter_1Null()
            Me(Me.tablespBillInvoiceNew.Footer_1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsFooter_2Null() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Footer_2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetFooter_2Null()
            Me(Me.tablespBillInvoiceNew.Footer_2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsMOPNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.MOPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetMOPNull()
            Me(Me.tablespBillInvoiceNew.MOPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsSTN_noNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.STN_noColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetSTN_noNull()
            Me(Me.tablespBillInvoiceNew.STN_noColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsNTN_noNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.NTN_noColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetNTN_noNull()
            Me(Me.tablespBillInvoiceNew.NTN_noColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPrint_STNNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Print_STNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPrint_STNNull()
            Me(Me.tablespBillInvoiceNew.Print_STNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Isprint_NTNNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.print_NTNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setprint_NTNNull()
            Me(Me.tablespBillInvoiceNew.print_NTNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsSalePersonNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.SalePersonColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetSalePersonNull()
            Me(Me.tablespBillInvoiceNew.SalePersonColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Iscust_cashNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.cust_cashColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setcust_cashNull()
            Me(Me.tablespBillInvoiceNew.cust_cashColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Iscust_balNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.cust_balColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setcust_balNull()
            Me(Me.tablespBillInvoiceNew.cust_balColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsCommentsNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.CommentsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetCommentsNull()
            Me(Me.tablespBillInvoiceNew.CommentsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsCust_nameNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Cust_nameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetCust_nameNull()
            Me(Me.tablespBillInvoiceNew.Cust_nameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsTechnicaldetailsNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.TechnicaldetailsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetTechnicaldetailsNull()
            Me(Me.tablespBillInvoiceNew.TechnicaldetailsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsDesignerNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.DesignerColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetDesignerNull()
            Me(Me.tablespBillInvoiceNew.DesignerColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPrint_Invoice_HeaderNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Print_Invoice_HeaderColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPrint_Invoice_HeaderNull()
            Me(Me.tablespBillInvoiceNew.Print_Invoice_HeaderColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPrint_Product_CodeNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Print_Product_CodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPrint_Product_CodeNull()
            Me(Me.tablespBillInvoiceNew.Print_Product_CodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsRound_FactorNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Round_FactorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetRound_FactorNull()
            Me(Me.tablespBillInvoiceNew.Round_FactorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsEnable_DecimalNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Enable_DecimalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetEnable_DecimalNull()
            Me(Me.tablespBillInvoiceNew.Enable_DecimalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsUnit_PriceNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Unit_PriceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetUnit_PriceNull()
            Me(Me.tablespBillInvoiceNew.Unit_PriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function Ispro_vatNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.pro_vatColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub Setpro_vatNull()
            Me(Me.tablespBillInvoiceNew.pro_vatColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsAmount_roundingNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Amount_roundingColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetAmount_roundingNull()
            Me(Me.tablespBillInvoiceNew.Amount_roundingColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBatch_NoNull() As Boolean
            Return Me.IsNull(Me.tablespBillInvoiceNew.Batch_NoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBatch_NoNull()
            Me(Me.tablespBillInvoiceNew.Batch_NoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class spSalesInvoiceNewRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As spSalesInvoiceNewRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal row As spSalesInvoiceNewRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Row() As spSalesInvoiceNewRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class spBillInvoiceNewRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As spBillInvoiceNewRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal row As spBillInvoiceNewRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Row() As spBillInvoiceNewRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
