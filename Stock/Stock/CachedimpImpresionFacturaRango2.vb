Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
<Global.System.Drawing.ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedimpImpresionFacturaRango2
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    'Method used to specify if the cache will be shared.
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Fixed at True; assigned values have no effect.
            Return True
        End Get
        Set(Value As Boolean)
        End Set
    End Property

    'Method used to specify if the cache will be shared.
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Fixed at False; assigned values have no effect.
            Return False
        End Get
        Set(Value As Boolean)
        End Set
    End Property

    'Method used to specify the cache duration. 
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Fixed at the shared default; assigned timeouts have no effect.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(Value As TimeSpan)
        End Set
    End Property

    ' Method used to create the ReportDocument instance.
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Every call constructs a separate report instance.
        Dim report As New impImpresionFacturaRango2
        ' The component's Site is handed to the report and is Nothing when the component is
        ' unsited.
        report.Site = Site
        Return report
    End Function

    ' Method used to set a customized cache key.
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Returning Nothing supplies no customized key; the request argument is not read.
        Dim key As String = Nothing
        Return key
    End Function

End Class
End Namespace
