' Lets Crystal Reports treat infControlProdSinComponentes as a cacheable report source. The
' properties answer with constants, and CreateReport creates a new report on each call and gives
' it this component's Site.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System

Namespace stock
<System.Drawing.ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedinfControlProdSinComponentes
    Inherits System.ComponentModel.Component
    Implements ICachedReport

#Region "Constructors..."

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "IComponent Members"

    ''' <summary>
    ''' The getter returns True unconditionally and the setter is empty, so caching cannot be
    ''' disabled through this property.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Overloads Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Every read yields CachedReportConstants.DEFAULT_TIMEOUT; assigned values are not stored.
    ''' </summary>
    Public Overridable Overloads Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property

#End Region

#Region "IReportSource Members"

    Public Overridable Overloads Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As infControlProdSinComponentes = New infControlProdSinComponentes
        ' Sharing the Site lets the report reach the same container and services as this
        ' component.
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Overloads Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Because the key stays Nothing and the request is ignored, no customized cache key is
        ' produced.
        Dim key As String = Nothing
        Return key
    End Function

#End Region

End Class
End Namespace
