Namespace Reportes
''' <summary>
''' Cache wrapper for InfMozos; each CreateReport call builds a new instance. Its settings live only
''' in the getters, so changing them means overriding these Overridable members.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedInfMozos
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    #Region " IcachedReport Methods "
    
    ''' <summary>
    ''' The request is ignored, and no custom key is returned.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        
        ' If you want to customize the cache key, you can write your own code here and return it back at the end.
        key = Nothing
        
        Return key
    End Function
    
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As InfMozos
        rpt = New InfMozos
        ' The new report takes this component's Site.
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
            ' do nothing, since this report is always cacheable
        End Set
    End Property
    
    
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
            ' do nothing, since this report is never shared
        End Set
    End Property
    
    
    ''' <summary>
    ''' This is always the library default timeout, because the setter ignores any value.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
            ' do nothing, use default time out value
        End Set
    End Property
    
    #End Region
    
End Class
End Namespace
