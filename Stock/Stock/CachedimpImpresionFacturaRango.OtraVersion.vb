Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
<Global.System.Drawing.ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedimpImpresionFacturaRango
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    'Method used to specify if the cache will be shared.
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Always True; whatever the setter receives is dropped.
            Return True
        End Get
        Set(Value As Boolean)
        End Set
    End Property

    'Method used to specify if the cache will be shared.
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False; the setter ignores its value.
            Return False
        End Get
        Set(Value As Boolean)
        End Set
    End Property

    'Method used to specify the cache duration. 
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Always the shared default timeout; the setter ignores its value.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(Value As TimeSpan)
        End Set
    End Property

    ' Method used to create the ReportDocument instance.
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' A new report instance is created on every call.
        Dim report As New impImpresionFacturaRango
        ' The report takes this component's Site, which stays Nothing unless the component is
        ' sited.
        report.Site = Site
        Return report
    End Function

    ' Method used to set a customized cache key.
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' No customized key is built; the request is ignored and Nothing is returned on every
        ' call.
        Dim key As String = Nothing
        Return key
    End Function

End Class
End Namespace
