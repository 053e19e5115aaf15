Option Strict Off
Option Explicit On

Namespace Stock
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedimpNotaCreditoElectronicaLogo
    Inherits System.ComponentModel.Component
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
	
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
	
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument _
            Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
		
        Dim rpt As New impNotaCreditoElectronicaLogo
		
        rpt.Site = Me.Site
        Return rpt
    End Function
	
    ''' <summary>
    ''' Allows the to provide a customized report-specific cache key to the caching system 
    ''' to be used when saving a report snapshot instance into the cache. 
    ''' </summary>
    ''' <param name="request">The current report request</param>
    ''' <returns>A string containing the report cache key</returns>
    ''' <remarks>Returning Nothing from this method will cause the default cache key to be used
    ''' </remarks>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String _
          Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
		
        Dim key As String = Nothing
		
        'Return 'key' for caching purposes. 
        'If Nothing or String.empty is returned, caching will not be performed for this report.
        Return key
    End Function
	
End Class
End Namespace
