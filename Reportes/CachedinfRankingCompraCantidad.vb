' Wraps the infRankingCompraCantidad report for the Crystal Reports cache through ICachedReport.
' The cache reads the three properties to decide caching, timeout and logon sharing, then calls
' CreateReport for a fresh instance.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

Namespace Reportes
'''<summary>
'''Summary description for CachedinfRankingCompraCantidad.
'''</summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedinfRankingCompraCantidad
    Inherits Component
    Implements ICachedReport
    
    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Always true; the empty setter discards assignments, so caching cannot be switched off
    ''' through this property.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set(value As Boolean)
        End Set
    End Property
    
    ''' <summary>
    ''' Fixed at false, so cached copies do not share database logon details; assignments are
    ''' ignored.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set(value As Boolean)
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(value As TimeSpan)
        End Set
    End Property
    
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As infRankingCompraCantidad = New infRankingCompraCantidad
        ' Hands on this component's Site so the new report joins the same container.
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' Nothing supplies no custom key, leaving the choice of key to the cache.
        Dim key As String = Nothing
        Return key
    End Function
End Class
End Namespace
