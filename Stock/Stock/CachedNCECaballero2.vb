' Supplies NCECaballero2 report instances to the Crystal Reports caching layer through
' ICachedReport. CreateReport builds a fresh report on each call and gives it this component's
' Site. The property setters ignore what is assigned, so caching stays on, logon sharing stays off
' and the timeout stays at the library default.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.ComponentModel

Namespace stock

<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedNCECaballero2
    Inherits Component
    Implements ICachedReport

#Region " ICachedReport Members "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report As ReportDocument
        ' Each call returns a new instance, and copying Site gives the report the same site as
        ' this component.
        report = New NCECaballero2
        report.Site = Site
        Return report
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        ' No custom key is built from the request, so the result is always Nothing.
        key = Nothing
        Return key
    End Function


    ''' <summary>
    ''' The setter discards its value, so IsCacheable reads True whatever is assigned;
    ''' ShareDBLogonInfo and CacheTimeOut below work the same way with False and the default
    ''' timeout.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False

        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)

        End Set
    End Property

#End Region
End Class
End Namespace
