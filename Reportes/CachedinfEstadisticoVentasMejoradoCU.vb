' Wraps infEstadisticoVentasMejoradoCU for a Crystal Reports cache. The cache reads the fixed
' caching settings here and calls CreateReport whenever it needs a report object.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Reportes
    <ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
    Public Class CachedinfEstadisticoVentasMejoradoCU
        Inherits System.ComponentModel.Component
        Implements ICachedReport
        ''' <summary>
        ''' No per-request key is built: the request is not read and Nothing is returned.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            Return key
        End Function
        Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
            Get
                Return True
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property
        ''' <summary>
        ''' Reading this yields False; assigning to it has no effect.
        ''' </summary>
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = New infEstadisticoVentasMejoradoCU
            ' The new report gets this component's Site, or Nothing when this component is not
            ' sited.
            rpt.Site = Me.Site
            Return rpt
        End Function
        Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
            Get
                ' Setting CacheTimeOut does not change this; the shared default is returned every
                ' time.
                Return CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set(ByVal Value As TimeSpan)
            End Set
        End Property
    End Class
End Namespace
