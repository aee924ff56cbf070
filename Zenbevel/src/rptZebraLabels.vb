''' <summary>
''' Wraps the embedded rptZebraLabels.rpt layout in a strongly typed ReportClass, and adds
''' CachedrptZebraLabels as a cacheable report source for viewers. ResourceName picks the resource
''' that the base class loads. The Section and parameter properties index that definition by
''' position, so they depend on the .rpt keeping five sections and keeping its single parameter
''' field first. The cached class hands out a new report for each request, copies its own Site onto
''' it, and lets the engine generate cache keys.
''' </summary>
Public Class rptZebraLabels
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    
    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' The returned name must match the embedded .rpt resource for the base class to find the
    ''' layout; writes are ignored.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "rptZebraLabels.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Sections are read by zero-based position, from 0 for Section1 through 4 for
            ' Section5, so the layout must have at least five sections.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_blnEnablePointInValue() As CrystalDecisions.Shared.IParameterField
        Get
            ' Only parameter field 0 is exposed; if the report gained a parameter ahead of this
            ' one, this property would return that other field instead.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
End Class

'''<summary>
'''Represents the strongly typed cached report source for rptZebraLabels.rpt.
'''</summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedrptZebraLabels
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    
    Public Sub New()
        MyBase.New()
    End Sub
    
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' The report always reports itself cacheable; the setter drops any assigned value.
            Return true
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Uses the library's default cache timeout; assignments have no effect.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Each call creates a separate report instance, and the following line copies this
        ' component's Site onto it through the ReportDocument base.
        Dim result As rptZebraLabels = New rptZebraLabels()
        CType(result,CrystalDecisions.CrystalReports.Engine.ReportDocument).Site = Me.Site
        Return result
    End Function
    
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        'The key will be automatically generated when Nothing is returned from this method. 
        'To customize key generation, assign key with a string value in this function.
        Return key
    End Function
End Class
