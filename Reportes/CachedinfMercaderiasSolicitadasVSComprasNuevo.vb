' Wraps infMercaderiasSolicitadasVSComprasNuevo for report caching. CreateReport returns a new
' instance sited like this component. The caching settings are constants: caching is on, database
' logon info is not shared, and the timeout is CachedReportConstants.DEFAULT_TIMEOUT, whatever
' callers assign.
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Drawing

Namespace Reportes
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedinfMercaderiasSolicitadasVSComprasNuevo
    Inherits Component
    Implements ICachedReport

    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rptDoc As New infMercaderiasSolicitadasVSComprasNuevo
        ' The report inherits this component's site, which is Nothing when the component sits in
        ' no container.
        rptDoc.Site = Site
        Return rptDoc
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The same value, Nothing, is returned for any request.
        Dim key As String = Nothing
        Return key
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get

        Set(ByVal Value As Boolean)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Reads the shared default from CachedReportConstants, so changing that constant changes every
    ''' wrapper that reads it here.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            ' do nothing
        End Set
    End Property

End Class
End Namespace
