Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel


Namespace Reportes
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedimpFacturaAutoAnteriorSinNuevasColumnas
    Inherits Component
    Implements ICachedReport
    Public Sub New()
        MyBase.New
    End Sub
    
    <Global.System.Runtime.CompilerServices.SpecialNameAttribute(),  _
     Browsable(false),  _
     EditorBrowsable(EditorBrowsableState.Never),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
        End Set
    End Property
    
    <Global.System.Runtime.CompilerServices.SpecialNameAttribute(),  _
     Browsable(false),  _
     EditorBrowsable(EditorBrowsableState.Never),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
        End Set
    End Property
    
    <Global.System.Runtime.CompilerServices.SpecialNameAttribute(),  _
     Browsable(false),  _
     EditorBrowsable(EditorBrowsableState.Never),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
    
    '''<summary>
    '''Refreshes the report by using a new data.
    '''</summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As impFacturaAutoAnteriorSinNuevasColumnas = New impFacturaAutoAnteriorSinNuevasColumnas()
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        
        'The following is the recommended default which will be used if user doesn't override the method
        'Please DO NOT place the logic to get the user name here--it belongs in the Application layer
        'To enable sharing of cache across users, do not use the logic to modify the key
        
        Return key
    End Function
End Class
End Namespace
