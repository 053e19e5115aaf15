' Serves InfRangoVentasxVendedorProducto_resumen to a report cache. A report instance is created
' on each CreateReport call with the wrapper's site. The remaining members answer the cache's
' questions with constants and discard assigned values.
Imports System.ComponentModel
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Reportes
    
    ''' <summary>
    ''' The toolbox picture is "report.bmp", found through the ExportOptions type's assembly.
    ''' </summary>
    <ToolboxBitmap(GetType(ExportOptions), "report.bmp")>  _
    Public Class CachedInfRangoVentasxVendedorProducto_resumen
        Inherits Component
        Implements ICachedReport
        
        #Region "ICachedReport Members"
        
        ''' <summary>
        ''' The request is never examined; Nothing is the only possible result.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            
            Return key
        End Function
        
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            Dim rpt As InfRangoVentasxVendedorProducto_resumen = New InfRangoVentasxVendedorProducto_resumen()
            ' Copying Site keeps the report attached to the container that hosts this wrapper.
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
        ''' Logon details are never shared, and assigning this property changes nothing.
        ''' </summary>
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
            Get
                Return false
            End Get
            Set
            End Set
        End Property
        
        ''' <summary>
        ''' Same shared default timeout as the other wrappers; this property has no storage of its
        ''' own.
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
