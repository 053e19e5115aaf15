' Wraps the infRangoMaquinasCantAgru1 report as a component that the Crystal Reports cache can ask
' for new report instances. Its caching settings are fixed: it is always cacheable, shares no
' logon, uses the default timeout and builds no custom key.
Imports System.ComponentModel
Imports System.Drawing

Namespace Reportes
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedinfRangoMaquinasCantAgru1
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

#Region " ICachedReport Methods "

    ''' <summary>
    ''' Each call yields a fresh report instance, never a stored one.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As New infRangoMaquinasCantAgru1
        ' Shares this component's site with the report; Nothing when unsited.
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Assignments are discarded by the empty setter, so this stays True.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Returns the library default; any TimeSpan assigned is ignored.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Nothing is returned, so the request adds no custom part to the cache key.
        Return Nothing
    End Function

#End Region

End Class
End Namespace
