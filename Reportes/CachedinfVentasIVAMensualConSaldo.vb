Imports System.ComponentModel

Namespace Reportes
''' <summary>
''' Viewer-facing component for the monthly VAT report. Its toolbox icon is the "report.bmp"
''' resource in the assembly of the ExportOptions type.
''' </summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), _
  "report.bmp")> _
Public Class CachedinfVentasIVAMensualConSaldo
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

#Region " ICachedReport Methods "

    ''' <summary>
    ''' Indicates if the report should be cached
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Always true, because the setter discards assignments.
            Return True
        End Get
        Set(value As Boolean)
            ' do nothing
        End Set
    End Property


    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always false and not settable, so only an override changes it.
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
            ' Library default value, and setting the property has no effect.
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
        ' Builds a separate report on every call and passes on this component's Site, which is
        ' Nothing when unsited.
        Dim report As New infVentasIVAMensualConSaldo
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
