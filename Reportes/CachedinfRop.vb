' Makes the infRop report available to the Crystal Reports caching service through ICachedReport.
' The cache reads the fixed property values to decide how to store it, and calls CreateReport to
' obtain a new instance.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

Namespace Reportes
'''<summary>
'''Summary description for CachedinfRop.
'''</summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedinfRop
    Inherits Component
    Implements ICachedReport
    
    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Always cacheable; the setter has no body, so assignments are lost.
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
            ' Returns false every time, keeping database logon details unshared between cached
            ' copies.
            Return false
        End Get
        Set(value As Boolean)
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' Uses the shared CachedReportConstants timeout; new values are ignored.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(value As TimeSpan)
        End Set
    End Property
    
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As infRop = New infRop
        ' Sharing the Site places the fresh report in this component's container.
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' No custom key is produced; Nothing is returned for every request.
        Dim key As String = Nothing
        Return key
    End Function
End Class
End Namespace
