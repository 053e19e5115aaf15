' Provides impFacturaAutoimpresoresteno report documents to the Crystal Reports cache via the
' ICachedReport interface. The cache checks the fixed settings below, calls CreateReport each time
' it needs a fresh document and GetCustomizedCacheKey for a key. No state is held beyond the
' inherited component Site.
Namespace Stock
<Global.System.Drawing.ToolboxBitmap(GetType(Global.CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedimpFacturaAutoimpresoresteno
    Inherits Global.System.ComponentModel.Component
    Implements Global.CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The setter throws its value away, so this reads True no matter what is assigned.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements Global.CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Stays False since assignments are ignored, keeping database logon details separate for each
    ''' cached instance.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements Global.CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always the library's default timeout constant; assigning a different value has no effect.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As Global.System.TimeSpan Implements Global.CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return Global.CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Creates a new report per call and hands it this component's Site so both share one
    ''' container; the returned document is the caller's to manage.
    ''' </summary>
    Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report As Global.Stock.impFacturaAutoimpresoresteno
        report = New Global.Stock.impFacturaAutoimpresoresteno()
        report.Site = Me.Site
        Return report
    End Function

    ''' <summary>
    ''' Ignores the request and always returns Nothing, so the cache is given no custom key.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        Return key
    End Function
End Class
End Namespace
