' Wraps the rptMembershipMailingLabel report so the Crystal Reports caching layer can serve it.
' The cache reads IsCacheable, ShareDBLogonInfo and CacheTimeOut to decide whether and how long to
' keep a report, and calls CreateReport when it needs a new document. The setters discard any
' assigned value, so every getter returns the same fixed answer.
Imports System.ComponentModel

<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedrptMembershipMailingLabel
   Inherits Component
   Implements CrystalDecisions.ReportSource.ICachedReport 
   Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable 
      Get
         Return True
      End Get
      Set
      End Set
   End Property


   Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo 
      Get
         Return False
      End Get
      Set
      End Set
   End Property

   Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut 
      Get
         Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
      End Get
      Set
      End Set
   End Property

   Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport 
      Dim rptDoc As rptMembershipMailingLabel = New rptMembershipMailingLabel()
      ' Gives the new report the same container site as this component.
      rptDoc.Site = Me.Site
	  
      Return rptDoc
   End Function

   Public Overridable Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey 
      ' Returning Nothing supplies no custom key, whatever the request holds.
      Dim key As String = Nothing

      Return key
   End Function

End Class
