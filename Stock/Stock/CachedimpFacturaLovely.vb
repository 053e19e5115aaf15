Option Strict On
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel

Namespace Stock
''' <summary>
''' Lets a report viewer obtain impFacturaLovely through ICachedReport.
''' </summary>
<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")>
Public Class CachedimpFacturaLovely
    Inherits Component
    Implements ICachedReport


    ''' <summary>
    ''' Builds a new report on every call, given this component's Site.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report As New impFacturaLovely
        report.Site = Me.Site
        Return report
    End Function

    ''' <summary>
    ''' Always Nothing; the request argument is never read.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey _
           (ByVal request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        'The default cache Key is created by ViewerCore 								    'using the name of the rpt file.

        'If more than one client use the same report or if 							    'the parameters are used to customize the content of 							    'the report then you should write your own logic to 							    'determine the cache key.  This function will be 							    'called for each request so you should write your own 							    'lightweight logic to calculate the key, you can 							    'return null to opt out of caching for a particular 							    'request
        Dim Key As String = Nothing

        Return Key
    End Function


    ''' <summary>
    ''' The setter discards its value, so this stays True; the two properties below likewise always
    ''' return the library defaults and ignore assignments.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get

        Set(ByVal Value As Boolean)
        End Set
    End Property


    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_SHARE_DB_LOGON_INFO
        End Get

        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get

        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property
End Class
End Namespace
