' Supplies the Crystal Reports caching layer with new impPresupuesto3 report documents through the
' ICachedReport contract. The host calls CreateReport to build each instance and reads the
' unchanging cache settings below. Nothing is retained between calls, and each property setter
' ignores the value it receives.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

Namespace stock
    <ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
    Public Class CachedimpPresupuesto3
        Inherits Component
        Implements ICachedReport

        Public Sub New()
        End Sub

        Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
            Dim rpt As impPresupuesto3 = New impPresupuesto3
            ' Each call creates a separate report and gives it this component's Site, so the
            ' report shares the container of the component that created it.
            rpt.Site = Me.Site
            CreateReport = rpt
        End Function

        ''' <summary>
        ''' Reads as True every time, letting the host cache the report.
        ''' </summary>
        Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Fixed at False, so this report opts out of shared database logon.
        ''' </summary>
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
            Get
                Return False
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Returns the library's default timeout whatever value is assigned.
        ''' </summary>
        Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
            Get
                Return CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set(ByVal value As TimeSpan)
            End Set
        End Property

        ''' <summary>
        ''' Returns Nothing for any request and ignores the argument, so no request-specific key is
        ''' offered.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
            Dim key As String
            key = Nothing
            Return key
        End Function
    End Class
End Namespace
