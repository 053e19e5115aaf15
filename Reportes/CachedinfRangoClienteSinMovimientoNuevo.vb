' Wraps the infRangoClienteSinMovimientoNuevo report as a component that the Crystal Reports cache
' can ask for new report instances. Its caching settings are fixed: it is always cacheable, shares
' no logon, uses the default timeout and builds no custom key.
Imports System.ComponentModel
Imports System.Drawing

Namespace Reportes
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedinfRangoClienteSinMovimientoNuevo
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

#Region " ICachedReport Methods "

    ''' <summary>
    ''' Builds a new report on every call, so each caller gets its own document.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As New infRangoClienteSinMovimientoNuevo
        ' Copies this component's site; if the component is unsited, Nothing is copied.
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' The empty setter discards assignments, so this always reads True.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False, which declines shared database logon information.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Returning Nothing means no part of the request shapes the cache key.
        Return Nothing
    End Function

#End Region

End Class
End Namespace
