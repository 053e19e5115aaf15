' Wraps infResumenGeneral_Ventas for a report cache. CreateReport returns a new report bound to
' this component's site; the other members report fixed caching choices and ignore writes.
Imports System.ComponentModel
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Reportes
    
    ''' <summary>
    ''' "report.bmp" is loaded as the icon from the assembly that holds ExportOptions.
    ''' </summary>
    <ToolboxBitmap(GetType(ExportOptions), "report.bmp")>  _
    Public Class CachedinfResumenGeneral_Ventas
        Inherits Component
        Implements ICachedReport
        
        #Region "ICachedReport Members"
        
        ''' <summary>
        ''' Returns Nothing on every call and never reads the request, so no custom key is given.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            
            Return key
        End Function
        
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            Dim rpt As infResumenGeneral_Ventas = New infResumenGeneral_Ventas()
            ' The report is placed in the same site, and so the same container, as this component.
            rpt.Site = Me.Site
            
            Return rpt
        End Function
        
        ''' <summary>
        ''' Caching is allowed; the setter is intentionally empty.
        ''' </summary>
        Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
            Get
                Return true
            End Get
            Set
            End Set
        End Property
        
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
            Get
                Return false
            End Get
            Set
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the shared default timeout; setting a value has no effect.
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
