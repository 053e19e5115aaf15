' Exposes InfRangoPagareSimple to a report cache as a designer component. Each CreateReport call
' returns a new report, and the settings below are constants whose setters silently do nothing.
Imports System.ComponentModel
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Reportes
    
    ''' <summary>
    ''' The toolbox icon comes from "report.bmp" in the assembly of ExportOptions.
    ''' </summary>
    <ToolboxBitmap(GetType(ExportOptions), "report.bmp")>  _
    Public Class CachedInfRangoPagareSimple
        Inherits Component
        Implements ICachedReport
        
        #Region "ICachedReport Members"
        
        ''' <summary>
        ''' The request is ignored and Nothing is returned every time, so no custom key is produced.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            
            Return key
        End Function
        
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            Dim rpt As InfRangoPagareSimple = New InfRangoPagareSimple()
            ' The report inherits this component's site, so it shares the same host container.
            rpt.Site = Me.Site
            
            Return rpt
        End Function
        
        Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
            Get
                Return true
            End Get
            Set
            End Set
        End Property
        
        ''' <summary>
        ''' Database logon information is never shared; assignments are dropped by the empty setter.
        ''' </summary>
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
            Get
                Return false
            End Get
            Set
            End Set
        End Property
        
        ''' <summary>
        ''' Uses the common default timeout rather than a value for this report.
        ''' </summary>
        Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
            Get
                Return CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set
            End Set
        End Property
        
        #End Region
    End Class
End Namespace
