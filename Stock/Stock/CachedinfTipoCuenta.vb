' Wraps the infTipoCuenta report for caching by the Crystal Reports report-source layer. Every
' call to CreateReport yields a new report. The cache settings come from constant getters whose
' setters ignore their values.
Option Strict Off

Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine


Namespace stock
''' <summary>
''' The designer toolbox shows the "report.bmp" resource taken from the ExportOptions assembly.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedinfTipoCuenta
    Inherits Global.System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ' Methods
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Each invocation creates and returns a separate report.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report As infTipoCuenta
        report = New infTipoCuenta
        ' The report inherits this component's Site, which is Nothing when there is no container.
        report.Site = MyBase.Site
        Return report
    End Function

    ''' <summary>
    ''' Nothing is always returned, because the request is never examined.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        Return key
    End Function

    ' Properties
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            ' Do nothing
        End Set
    End Property

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' The value is always True, whatever is assigned through the setter.
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' The value is always False, and setting it has no effect.
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

End Class
End Namespace
