' Wraps the infClientes report as a component that implements ICachedReport: CreateReport returns
' a new report tied to this component's site, and the remaining members give fixed answers and
' discard anything assigned.
Imports System.ComponentModel
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
<System.Drawing.ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedinfClientes
    Inherits System.ComponentModel.Component
    Implements ICachedReport


    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' The request is never read, and this method returns Nothing for every call.
    ''' </summary>
    Public Overridable Function [GetCustomizedCacheKey](ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Function [CreateReport]() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As New infClientes

        ' Giving the report this component's site puts it in the same container; a component with
        ' no site hands on Nothing.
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

    ''' <summary>
    ''' The getter returns False whatever was set, because the setter keeps nothing; only an
    ''' override in a subclass can change the result.
    ''' </summary>
    Public Overridable Property [ShareDBLogonInfo]() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            'do nothing
        End Set
    End Property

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
