' Supplies impMiniFactura to Crystal Reports' report caching. CreateReport hands out a new report
' instance bound to this component's site. The other properties return fixed caching settings, and
' their setters discard any value assigned.
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System

Namespace Reportes
<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedimpMiniFactura
    Inherits Component
    Implements ICachedReport

    Public Sub New()
    End Sub

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        ' A new report is built on every call, so callers never share one instance through this
        ' factory.
        Dim rpt As ReportDocument = New impMiniFactura
        rpt.Site = Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' No per-request key is computed, and the request argument is ignored.
        Dim key As String = Nothing
        Return key
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' The timeout comes from the library's default constant, and an assigned value is
            ' dropped like in the other setters.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
            ' Do nothing
        End Set
    End Property

End Class
End Namespace
