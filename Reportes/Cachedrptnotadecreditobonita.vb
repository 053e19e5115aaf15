' Exposes the rptnotadecreditobonita report to Crystal Reports' caching as an ICachedReport
' component. The cache reads the fixed property answers to decide whether and how long to keep the
' report, calls CreateReport to build a new instance, and calls GetCustomizedCacheKey to choose
' its key. Every property setter discards its value, so these answers cannot be changed at run
' time.
Namespace Reportes
<System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> Public Class Cachedrptnotadecreditobonita
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Caching stays enabled even after IsCacheable is set to False, because the empty
            ' setter ignores it.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False, whatever is assigned.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Uses the library's default timeout rather than a report-specific span.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim _Report As New rptnotadecreditobonita()
        ' Gives the new report the same component site as this wrapper, so it sits in the same
        ' container.
        _Report.Site = Me.Site
        Return _Report
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        'The default is to return Nothing which will then use the 
        'report name as the key.  If a non-null, non-empty value
        'is returned then it will be used as the key instead.
        Return key
    End Function

End Class
End Namespace
