' Wraps the rptreceivablepayable report as an ICachedReport component so the Crystal Reports
' engine can cache its instances. Each setting is fixed in its getter. CreateReport builds a new
' document sited like this component, and the customized key is always Nothing.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class Cachedrptreceivablepayable
    Inherits System.ComponentModel.Component
    Implements ICachedReport

    Public Overridable Property IsCacheable() As Boolean _
     Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' The setter below is empty, so assigning False has no effect on caching.
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean _
     Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan _
     Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' The timeout comes from the shared CachedReportConstants value. Any value assigned is
            ' ignored.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)

        End Set
    End Property


    Public Overridable Function CreateReport() As ReportDocument _
     Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rptDoc As rptreceivablepayable = New rptreceivablepayable
        ' Without this the new report would have no container of its own and would not share this
        ' component's services.
        rptDoc.Site = Me.Site
        Return rptDoc
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String _
     Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        ' Nothing means this wrapper supplies no custom cache key.
        key = Nothing
        Return key
    End Function
End Class
