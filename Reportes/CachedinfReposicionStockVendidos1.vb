' Connects the infReposicionStockVendidos1 report to the Crystal Reports caching service by
' implementing ICachedReport. Fixed property values tell the cache how to keep the report, and
' CreateReport supplies a newly built instance on request.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

Namespace Reportes
'''<summary>
'''Summary description for CachedinfReposicionStockVendidos1.
'''</summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedinfReposicionStockVendidos1
    Inherits Component
    Implements ICachedReport
    
    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Always reports the report as cacheable; values assigned through the setter are dropped.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set(value As Boolean)
        End Set
    End Property
    
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            ' Database logon details stay unshared between cached copies because this always reads
            ' false.
            Return false
        End Get
        Set(value As Boolean)
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' The shared default from CachedReportConstants applies; the setter ignores new
            ' timeouts.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(value As TimeSpan)
        End Set
    End Property
    
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As infReposicionStockVendidos1 = New infReposicionStockVendidos1
        ' Passing the Site on keeps the report in the same container as this component.
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' Nothing means no custom cache key is supplied for any request.
        Dim key As String = Nothing
        Return key
    End Function
End Class
End Namespace
