' Hands impFacturaNuevoFormatoContinuoTINTO report documents to the Crystal Reports cache through
' ICachedReport. The cache reads the constant settings below, calls CreateReport whenever a new
' document is needed and GetCustomizedCacheKey for a key. The class keeps no state apart from the
' inherited component Site.
Namespace Stock
<Global.System.Drawing.ToolboxBitmap(GetType(Global.CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedimpFacturaNuevoFormatoContinuoTINTO
    Inherits Global.System.ComponentModel.Component
    Implements Global.CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Any value assigned is dropped by the empty setter, so this always reports True.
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
    ''' Fixed at False because the setter does nothing, so database logon details are never shared
    ''' between cached instances.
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
    ''' Returns the library's default timeout constant; a set value is never kept.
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
    ''' Each call builds a fresh report and gives it this component's Site so it sits in the same
    ''' container; the caller takes ownership of the returned document.
    ''' </summary>
    Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report As Global.Stock.impFacturaNuevoFormatoContinuoTINTO
        report = New Global.Stock.impFacturaNuevoFormatoContinuoTINTO()
        report.Site = Me.Site
        Return report
    End Function

    ''' <summary>
    ''' Nothing is returned for any request, so no customized cache key reaches the cache.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        Return key
    End Function
End Class
End Namespace
