' Hands a Crystal Reports cache new impFactuElec report documents through ICachedReport. The cache
' calls CreateReport for instances and reads the fixed properties for caching, lifetime and logon
' sharing.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Namespace stock
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.[Shared].ExportOptions), "report.bmp")> _
Public Class CachedimpFactuElec
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport


    Public Overridable Function [GetCustomizedCacheKey](ByVal request As CrystalDecisions.[Shared].RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' No key is built from the request, so every call returns Nothing.
        Dim key As String = Nothing

        Return key
    End Function

    Public Overridable Function [CreateReport]() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Each call builds a separate report; copying this component's Site puts it in the same
        ' container.
        Dim report = New impFactuElec()
        report.Site = Me.Site
        Return report
    End Function

    Public Overridable Property [IsCacheable]() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' Fixed at True; the empty setter ignores any assigned value.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property [ShareDBLogonInfo]() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' Always False, so logon information is not shared; assignments are ignored.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property [CacheTimeOut]() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Library default timeout; an assigned TimeSpan has no effect.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property

End Class
End Namespace
