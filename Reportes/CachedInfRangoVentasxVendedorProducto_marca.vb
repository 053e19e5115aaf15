' Caching wrapper for InfRangoVentasxVendedorProducto_marca. CreateReport hands each caller a new
' report that carries this component's site. The cache settings are hard-coded: caching is on,
' logon sharing is off, and the timeout is the shared default.
Imports System.ComponentModel
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Reportes
    
    ''' <summary>
    ''' The toolbox bitmap is looked up as "report.bmp" beside ExportOptions.
    ''' </summary>
    <ToolboxBitmap(GetType(ExportOptions), "report.bmp")>  _
    Public Class CachedInfRangoVentasxVendedorProducto_marca
        Inherits Component
        Implements ICachedReport
        
        #Region "ICachedReport Members"
        
        ''' <summary>
        ''' No per-request key is built; the request parameter is unused and the result is always
        ''' Nothing.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            
            Return key
        End Function
        
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            Dim rpt As InfRangoVentasxVendedorProducto_marca = New InfRangoVentasxVendedorProducto_marca()
            ' Passing the site along means the report resolves services through the same container
            ' as this wrapper.
            rpt.Site = Me.Site
            
            Return rpt
        End Function
        
        ''' <summary>
        ''' Constant true; writing to this property has no effect.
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
        ''' Returns the shared default, so this report's cache lifetime cannot be set per instance.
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
