Imports System.ComponentModel

Namespace Reportes
''' <summary>
''' Viewer-facing component for the sales-by-seller report. The toolbox icon comes from the
''' "report.bmp" resource in the assembly of the ExportOptions type.
''' </summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), _
  "report.bmp")> _
Public Class CachedInfRangoVentasxVendedorProducto2
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

#Region " ICachedReport Methods "

    ''' <summary>
    ''' Indicates if the report should be cached
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Fixed at true, since the setter drops assignments.
            Return True
        End Get
        Set(value As Boolean)
            ' do nothing
        End Set
    End Property


    ''' <summary>
    ''' Always false. Assignments are ignored, so changing this takes a derived class that overrides
    ''' the property.
    ''' </summary>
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
            ' Library default timeout, and assignments are ignored.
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
        ' A new report object every call. It shares this component's Site, which stays Nothing if
        ' the component is not sited.
        Dim report As New InfRangoVentasxVendedorProducto2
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
