' Provides the impFacturaLegal report to a Crystal Reports report cache through the ICachedReport
' members. The cache decides from the constant property values whether and how long to cache, then
' calls CreateReport for a new document that inherits this component's Site. GetCustomizedCacheKey
' never builds a key. Any value written to a property is thrown away by its empty setter.
Option Strict Off
Option Explicit On


Imports System.ComponentModel
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedimpFacturaLegal
    Inherits Component
    Implements ICachedReport
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            ' Returns True on every read, whatever was last assigned.
            Return True
        End Get
        Set(Value As Boolean)
        End Set
    End Property
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' The value comes from the shared default constant. The setter below keeps nothing.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(Value As TimeSpan)
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        ' Create the report document
        Dim reportDoc As ReportDocument
        reportDoc = New impFacturaLegal()
        ' Set the site to ensure the report will be serialized if needed
        reportDoc.Site = Site
        Return reportDoc
    End Function

    Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        ' The request is ignored, and the result is always Nothing.
        Return key
    End Function

End Class
End Namespace
