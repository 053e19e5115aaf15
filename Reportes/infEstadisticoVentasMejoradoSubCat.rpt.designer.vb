Imports System.ComponentModel
Imports System.Drawing

Namespace Reportes


    <ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
    Public Class CachedinfEstadisticoVentasMejoradoSubCat
        Inherits Component
        Implements CrystalDecisions.ReportSource.ICachedReport

        Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
            Get
                Return True
            End Get
            Set(ByVal Value As Boolean)
                ' Do nothing, report is always cacheable
            End Set
        End Property

        Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
                ' Do nothing
            End Set
        End Property

        Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
            Get
                Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set(ByVal Value As TimeSpan)
                ' Do nothing, CacheTimeOut is the constant TIMEOUT
            End Set
        End Property

        Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
            Dim _report As New infEstadisticoVentasMejoradoSubCat()
            _report.Site = Me.Site
            Return _report
        End Function

        Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            Return key
        End Function
    End Class

End Namespace
