' Lets the Crystal Reports cache obtain impFacturaNuevoFormato350A documents through this
' component. The cache reads the constant policy properties, requests a new document from
' CreateReport when needed, and may ask GetCustomizedCacheKey for text to add to its key.
Namespace stock
''' <summary>
''' The designer toolbox shows the report.bmp resource from the assembly that defines ExportOptions.
''' </summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedimpFacturaNuevoFormato350A
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport


    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The empty setter leaves the value fixed at False.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property


    ''' <summary>
    ''' Each call builds a separate impFacturaNuevoFormato350A and copies Site onto it, so the
    ''' report shares this component's container.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report As New impFacturaNuevoFormato350A
        report.Site = Site
        Return report
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The default Cache Key is generated internally, 
        ' you can add additional text to the Key by returning it here.
        Dim key As String = Nothing

        Return key
    End Function
End Class
End Namespace
