' Wraps the embedded report layout crptWarehouseTransfer.rpt in a typed ReportClass, and adds a
' Component that hands out new copies of that report to the Crystal Reports caching framework. The
' typed class reaches its eight sections and eight parameter fields by fixed position. Callers
' create the report, either directly or through CreateReport, and set parameters such as
' Parameter_TransferId and Parameter_shopID. Then they view or export it.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel


''' <summary>
''' The base ReportClass finds the layout through ResourceName, and every other member here is a
''' positional view into that loaded layout.
''' </summary>
Public Class crptWarehouseTransfer
    Inherits ReportClass
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Overrides Property ResourceName() As String
        Get
            ' The setter discards any assigned value, so the report always binds to this one
            ' embedded resource name.
            Return "crptWarehouseTransfer.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Sections are fetched by zero-based position, not by name, and indexes 0 through 7 must
    ''' follow the section order in the .rpt layout. Inserting or reordering a section in the
    ''' designer makes every property below return a different section. Browsable(false) and Hidden
    ''' keep these accessors out of the property grid and out of designer serialization.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ReportHeaderSection2() As Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section8() As Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section13() As Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_blnEnablePointInQty() As IParameterField
        Get
            ' Parameter fields are also read by position, 0 through 7, from
            ' DataDefinition.ParameterFields. For example, Parameter_TransferId returns whatever
            ' field sits at index 4, so each name is only correct while the layout keeps its
            ' parameter order.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_ShowHeader() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Flag() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_shopID() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_TransferId() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_ReportHeaderrpt_strCompanyAddress() As IParameterField
        Get
            ' The three ReportHeaderrpt parameters sit at indexes 5 to 7, after the first five
            ' parameters. Adding a parameter ahead of them in the layout shifts all three.
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_ReportHeaderrpt_strCompanyName() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_ReportHeaderrpt_ShowAddress() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property
End Class


    ''' <summary>
    ''' Holds no report of its own and builds a separate crptWarehouseTransfer each time the caching
    ''' framework calls CreateReport.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
    Public Class CachedcrptWarehouseTransfer
        Inherits System.ComponentModel.Component
        Implements ICachedReport

        Public Sub New()
            MyBase.New()
        End Sub

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As crptWarehouseTransfer

        rpt = New crptWarehouseTransfer

        ' Copying Site gives the new report the same design-time site as this component.
        rpt.Site = Me.Site

        CreateReport = rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Returns Nothing, so no caller-specific cache key is derived from the request.
        Dim key As String = Nothing

        Return key
    End Function

    ' ------------------------------------------------------------
    ' Gets or sets a value that indicates whether the report is cacheable. 
    ' ------------------------------------------------------------

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Fixed at True, and assigning IsCacheable has no effect because the setter is empty.
            Return True
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    ' ------------------------------------------------------------
    ' Gets or sets a value that indicates whether all the callers can share the
    ' same data source logon information (such as login and password) for
    ' the report
    ' ------------------------------------------------------------

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Fixed at False, so data source logon information is not shared among callers, and
            ' the setter ignores assignments.
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    ' ------------------------------------------------------------
    ' Gets or set the time span for which an in process report is cached.
    ' ------------------------------------------------------------

    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Always reports the library's default timeout constant, and assigned values are
            ' dropped by the empty setter.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As System.TimeSpan)

        End Set
    End Property

End Class
