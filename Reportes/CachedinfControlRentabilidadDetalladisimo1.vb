Option Strict Off
Option Explicit On

Namespace Reportes
''' <summary>
''' The toolbox icon is report.bmp from the assembly holding ExportOptions.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedinfControlRentabilidadDetalladisimo1 
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    
    #Region " IReportSource Members "
    
    Public Overridable Function GetCustomizedCacheKey (request As CrystalDecisions.Shared.RequestContext) As String Implements _
        CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The request is ignored, so Nothing is always returned and no custom key is added.
        Dim key as string = Nothing
        
        ' The key is used by the cache manager to determine if there is a cache-hit or cache-miss
        ' The return value determines how the report is cached.  If a non empty string is returned the report will
        ' be cached, otherwise the report won't be cached.  If the report is parameterized, the parameter fields
        ' and current values are automatically included in the key as well.

        Return key
    End Function
    
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements _
        CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As infControlRentabilidadDetalladisimo = New infControlRentabilidadDetalladisimo()
        ' Gives the report this component's site so both sit in the same container. A fresh report
        ' is built on every call.
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Property ShareDBLogonInfo As Boolean Implements _
        CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Assigning True has no effect because the setter keeps nothing, so logon details are
            ' never shared.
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
    ''' As with CacheTimeOut, the setter is empty, so this always reports True.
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
