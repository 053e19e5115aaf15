' Wraps the infServiciosdelDia report so the Crystal Reports cache can build and keep it through
' ICachedReport. The cache checks the fixed property values for caching, timeout and logon sharing
' before calling CreateReport for a fresh instance.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

Namespace Reportes
'''<summary>
'''Summary description for CachedinfServiciosdelDia.
'''</summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedinfServiciosdelDia
    Inherits Component
    Implements ICachedReport
    
    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Always true; anything assigned is discarded by the empty setter.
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
            ' Reads false on every call, so cached copies keep separate database logon details.
            Return false
        End Get
        Set(value As Boolean)
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' The common default timeout applies here; the setter does not store values.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(value As TimeSpan)
        End Set
    End Property
    
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As infServiciosdelDia = New infServiciosdelDia
        ' The report receives this component's Site so both share one container.
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' Nothing leaves the key to the cache, since no custom key is built.
        Dim key As String = Nothing
        Return key
    End Function
End Class
End Namespace
