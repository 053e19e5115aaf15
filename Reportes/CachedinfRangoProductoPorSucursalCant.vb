Imports System.ComponentModel

Namespace Reportes
''' <summary>
''' Component that hands the report to a viewer that caches it. The toolbox icon is the "report.bmp"
''' resource taken from the assembly that holds the ExportOptions type.
''' </summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), _
  "report.bmp")> _
Public Class CachedinfRangoProductoPorSucursalCant
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

#Region " ICachedReport Methods "

    ''' <summary>
    ''' Indicates if the report should be cached
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Always true, and the setter ignores assignments, so caching can only be switched off
            ' in a derived class.
            Return True
        End Get
        Set(value As Boolean)
            ' do nothing
        End Set
    End Property


    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(value As Boolean)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' The CacheDuration property indicates the length of time (in minutes) that
    ''' the report job should remain in the cache.After this time span, when 
    ''' the same report is requested, the report will be re-run.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Library default, and the setter ignores assignments, so a different timeout needs an
            ' override.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(value As TimeSpan)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Create an instance of the actual report object
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Each call builds a new report, which takes this component's Site. When the component is
        ' not sited, that is Nothing.
        Dim report As New infRangoProductoPorSucursalCant
        report.Site = Site
        Return report
    End Function

    ''' <summary>
    ''' Create a customized cache key. You can derive from this base class and override this
    ''' method if you want to provide your own caching scheme
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The default key is null which lets the page framework build one for you.
        Return Nothing
    End Function

#End Region
End Class
End Namespace
