' Lets a report cache obtain new infRangoProductoPorSucursalNuevo reports and read fixed caching
' settings. Only CreateReport does any real work; every property returns a constant and ignores
' assignment.
Imports System.ComponentModel
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Reportes
    
    ''' <summary>
    ''' The icon resource "report.bmp" is taken from the assembly containing ExportOptions.
    ''' </summary>
    <ToolboxBitmap(GetType(ExportOptions), "report.bmp")>  _
    Public Class CachedinfRangoProductoPorSucursalNuevo
        Inherits Component
        Implements ICachedReport
        
        #Region "ICachedReport Members"
        
        ''' <summary>
        ''' Always Nothing, whatever the request, so the caller gets no custom key from this class.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            
            Return key
        End Function
        
        Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
            Dim rpt As infRangoProductoPorSucursalNuevo = New infRangoProductoPorSucursalNuevo()
            ' The new report takes on this component's site, so both belong to the same host.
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
        ''' False on every read; the setter is empty.
        ''' </summary>
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
            Get
                Return false
            End Get
            Set
            End Set
        End Property
        
        ''' <summary>
        ''' Shared default timeout; edits to the constant apply to all wrappers that use it.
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
