' Delivers impEtiqueta7 report documents to the Crystal Reports cache by way of ICachedReport. The
' cache consults the fixed settings below, invokes CreateReport each time a new document is
' required and GetCustomizedCacheKey to obtain a key. The class holds no state other than its
' inherited Site.
Namespace Stock
<Global.System.Drawing.ToolboxBitmap(GetType(Global.CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedimpEtiqueta7
    Inherits Global.System.ComponentModel.Component
    Implements Global.CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The empty setter drops assignments, so reads always give True.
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
    ''' Fixed at False regardless of assignment, so database logon details are kept apart for each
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
    ''' Always the library's default timeout constant; setting it changes nothing.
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
    ''' Makes a new report on each call and assigns it this component's Site so both belong to one
    ''' container; ownership of the document passes to the caller.
    ''' </summary>
    Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report As Global.Stock.impEtiqueta7
        report = New Global.Stock.impEtiqueta7()
        report.Site = Me.Site
        Return report
    End Function

    ''' <summary>
    ''' The request is not examined and Nothing comes back, so no custom cache key is offered.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        Return key
    End Function
End Class
End Namespace
