' Hands out infVentasComisionProfesionales report documents to a Crystal Reports caching report
' source through ICachedReport. The source reads the three properties to decide whether and for
' how long to cache, then calls CreateReport whenever it needs a report instance.
Namespace stock
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>
Public Class CachedinfVentasComisionProfesionales
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Always returns True, and the setter throws away any assigned value, so caching cannot be
    ''' turned off through this property.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Always reports False, whatever value is assigned.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(Value As Boolean)
        End Set
    End Property
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(Value As TimeSpan)
        End Set
    End Property
    ''' <summary>
    ''' Builds a new report document on every call and gives it this component's Site; if the Site
    ''' is Nothing, Nothing is passed on.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rptDoc As infVentasComisionProfesionales = New infVentasComisionProfesionales()
        rptDoc.Site = Site
        Return rptDoc
    End Function
    ''' <summary>
    ''' Ignores the request and returns Nothing, so no customized cache key is supplied.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        Return key
    End Function
End Class
End Namespace
