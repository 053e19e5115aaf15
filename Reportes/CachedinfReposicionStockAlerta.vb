' Lets the Crystal Reports cache create and hold the infReposicionStockAlerta report through
' ICachedReport. The cache consults the fixed property values for caching, timeout and logon
' sharing, and calls CreateReport whenever it needs a new instance.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

Namespace Reportes
'''<summary>
'''Summary description for CachedinfReposicionStockAlerta.
'''</summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedinfReposicionStockAlerta
    Inherits Component
    Implements ICachedReport
    
    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Reads as true regardless of any earlier assignment, since the setter does nothing.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set(value As Boolean)
        End Set
    End Property
    
    ''' <summary>
    ''' Always false, so database logon details are not shared across cached copies; the setter
    ''' discards values.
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
            ' Uses the common default timeout; setting this property changes nothing.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(value As TimeSpan)
        End Set
    End Property
    
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As infReposicionStockAlerta = New infReposicionStockAlerta
        ' Each call returns a new report carrying this component's Site.
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' No custom key is built; the method always returns Nothing.
        Dim key As String = Nothing
        Return key
    End Function
End Class
End Namespace
