Option Strict Off
Option Explicit On

Namespace Reportes
''' <summary>
''' The toolbox icon is report.bmp, found in the assembly that holds ExportOptions.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedinfStockValorizado1 
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    
    #Region " IReportSource Members "
    
    Public Overridable Function GetCustomizedCacheKey (request As CrystalDecisions.Shared.RequestContext) As String Implements _
        CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The request goes unused, so Nothing is always returned and no custom key is added.
        Dim key as string = Nothing
        
        ' The key is used by the cache manager to determine if there is a cache-hit or cache-miss
        ' The return value determines how the report is cached.  If a non empty string is returned the report will
        ' be cached, otherwise the report won't be cached.  If the report is parameterized, the parameter fields
        ' and current values are automatically included in the key as well.

        Return key
    End Function

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements _
        CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As infStockValorizado = New infStockValorizado()
        ' Copies this component's site onto the report so both share one container. Every call
        ' creates a new report.
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Property ShareDBLogonInfo As Boolean Implements _
        CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' The setter drops its value, so logon details are never shared.
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut As TimeSpan Implements _
        CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
        End Set
    End Property


    ''' <summary>
    ''' The setters here and on CacheTimeOut are empty, so this stays True and the timeout stays the
    ''' default.
    ''' </summary>
    Public Overridable Property IsCacheable As Boolean Implements _
        CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    
    #End Region
    
End Class

End Namespace
