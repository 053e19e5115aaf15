' Wraps one Crystal report type as a designer component that a report cache can query for fresh
' report instances and caching settings. CreateReport builds the report, and the properties give
' fixed answers that ignore any value assigned to them.
Imports System.ComponentModel
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Reportes
    
    ''' <summary>
    ''' The toolbox icon is read from the resource named "report.bmp" in the assembly that defines
    ''' ExportOptions.
    ''' </summary>
    <ToolboxBitmap(GetType(ExportOptions), "report.bmp")>  _
    Public Class CachedInfMargenDeGanancioPorListaDePrecio
        Inherits Component
        Implements ICachedReport
        
        #Region "ICachedReport Members"
        
        ''' <summary>
        ''' Always returns Nothing and never reads the request, so no per-request cache key is
        ''' supplied.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            
            Return key
        End Function
        
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            Dim rpt As InfMargenDeGanancioPorListaDePrecio = New InfMargenDeGanancioPorListaDePrecio()
            ' Copying the site links the new report to whatever container hosts this component.
            rpt.Site = Me.Site
            
            Return rpt
        End Function
        
        ''' <summary>
        ''' Reports caching as allowed; the empty setter discards assignments.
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
        ''' The timeout comes from a shared constant, so changing it affects every class that reads
        ''' it.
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
