' Wraps the infColor report as a component that implements ICachedReport: CreateReport returns a
' new report bound to this component's site, and the fixed settings have setters that do nothing.
Imports System.ComponentModel
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
<System.Drawing.ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedinfColor
    Inherits System.ComponentModel.Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Nothing is returned no matter what the request holds.
    ''' </summary>
    Public Overridable Function [GetCustomizedCacheKey](ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Function [CreateReport]() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As New infColor

        ' A new report is built on each call and gets the same site as this component, or Nothing
        ' if this component has no site.
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Property [IsCacheable]() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            'do nothing
        End Set
    End Property

    Public Overridable Property [ShareDBLogonInfo]() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' Assigning a TimeSpan has no effect, so the getter returns
    ''' CachedReportConstants.DEFAULT_TIMEOUT even right after a set; only a subclass override can
    ''' change it.
    ''' </summary>
    Public Overridable Property [CacheTimeOut]() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
            'do nothing
        End Set
    End Property
End Class
End Namespace
