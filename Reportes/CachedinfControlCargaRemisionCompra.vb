' Supplies a Crystal Reports cache with infControlCargaRemisionCompra reports. The cache may store
' them, without shared database logon information, for the default timeout, and it gets each new
' report from CreateReport.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Reportes
    ''' <summary>
    ''' The toolbox icon is the report.bmp resource, looked up in the assembly that defines
    ''' ExportOptions.
    ''' </summary>
    <ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
    Public Class CachedinfControlCargaRemisionCompra
        Inherits System.ComponentModel.Component
        Implements ICachedReport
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
        ''' Fixed to False; a value assigned through the setter is dropped.
        ''' </summary>
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            ' Creates the report fresh on every call, so callers never share a report object
            ' through this method.
            Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = New infControlCargaRemisionCompra
            rpt.Site = Me.Site
            Return rpt
        End Function
        Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
            Get
                Return CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set(ByVal Value As TimeSpan)
            End Set
        End Property
    End Class
End Namespace
