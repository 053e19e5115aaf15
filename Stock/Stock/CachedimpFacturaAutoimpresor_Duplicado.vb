Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
<Global.System.Drawing.ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedimpFacturaAutoimpresor_Duplicado
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    'Method used to specify if the cache will be shared.
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Always True; the setter discards any assigned value.
            Return True
        End Get
        Set(Value As Boolean)
        End Set
    End Property

    'Method used to specify if the cache will be shared.
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False, and assignments are discarded, so logon info is never shared.
            Return False
        End Get
        Set(Value As Boolean)
        End Set
    End Property

    'Method used to specify the cache duration. 
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Always the shared default timeout; an assigned value is discarded.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(Value As TimeSpan)
        End Set
    End Property

    ' Method used to create the ReportDocument instance.
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Each call builds a new report instance.
        Dim report As New impFacturaAutoimpresor_Duplicado
        ' Passes this component's Site on to the new report; Site is Nothing while the component
        ' is not sited.
        report.Site = Site
        Return report
    End Function

    ' Method used to set a customized cache key.
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Nothing means no customized cache key is supplied, and the request argument is never
        ' read.
        Dim key As String = Nothing
        Return key
    End Function

End Class
End Namespace
