Imports System.ComponentModel

Namespace stock
''' <summary>
''' Gives report viewers and reporting services a new copy of the report, with fixed caching
''' settings.
''' </summary>
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedinfVentasAcumuladosVendedorUltimo
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Every setter in this class ignores its value, so the caching settings can change only by
    ''' overriding, not by assignment.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Database logon details are not shared between cached report instances.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Uses the library's default cache lifetime.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As System.TimeSpan)
        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rptdoc As infVentasAcumuladosVendedorUltimo
        rptdoc = New infVentasAcumuladosVendedorUltimo
        ' The new report takes this component's site. If this component has no site, the report
        ' gets Nothing as well.
        rptdoc.Site = Site
        Return rptdoc
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Always returns Nothing, so no request-specific value is added to the cache key.
        Dim key As String = Nothing
        '
        '  optional
        '  The key is used to cache the ReportDocument based on the 
        ' returned string.  The ReportDocument will be cached on the combination
        ' of the name and the returned string value.  This is helpful if you
        ' do not want to cache on things such as Parameters which have little
        ' effect on the structure of the report.
        '
        Return key
    End Function

End Class
End Namespace
