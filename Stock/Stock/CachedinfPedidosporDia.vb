' Exposes the infPedidosporDia report to the Crystal Reports caching framework through
' ICachedReport. CreateReport builds a fresh report instance for each call, and the properties fix
' the caching policy: the report is cacheable, database logon information is not shared, and the
' timeout is the library default. Every property setter discards its value, so this policy can
' only be changed by overriding the members.
Namespace Stock
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedinfPedidosporDia
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Create an instance of the strongly typed report class.
        Dim rptStronglyTyped As infPedidosporDia = New infPedidosporDia
        ' Handing over this component's Site places the report in the same container context, and
        ' Site is Nothing when the component is not sited.
        rptStronglyTyped.Site = Me.Site

        Return rptStronglyTyped
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As System.String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Returning Nothing supplies no custom key, so nothing from the request context is added
        ' to the cache key.
        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' This is fixed at True, and the empty setter means assigning False has no effect.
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

    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property
End Class
End Namespace
