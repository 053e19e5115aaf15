' Connects Crystal Reports report classes to cache-source components for stock and
' sales-statistics reports. Each Cached component implements ICachedReport. A caller gets a new
' report document from CreateReport, reads IsCacheable, ShareDBLogonInfo and CacheTimeOut to
' decide whether and how long to keep it, and asks GetCustomizedCacheKey for a key. The two report
' classes shown take their layout from an embedded .rpt resource named by FullResourceName. They
' expose that layout's sections through read-only properties that index ReportDefinition.Sections
' by position. No state is shared between instances, every cache and resource setting is a fixed
' value, and every setter discards what it is given.
Namespace stock
''' <summary>
''' Cache source for infEstadisticoVentasImporteVendedor. ToolboxBitmap looks up report.bmp in the
''' assembly that holds CrystalDecisions.Shared.ExportOptions, so the component appears in the
''' designer toolbox with that library's report icon.
''' </summary>
<System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), _
    "report.bmp")> _
Public Class CachedinfEstadisticoVentasImporteVendedor
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport 
    
    ''' <summary>
    ''' Builds a fresh infEstadisticoVentasImporteVendedor on every call rather than handing back a
    ''' stored instance, so keeping and reusing documents is left to whoever calls through
    ''' ICachedReport. Copying Site places the report in the same container as this component, so a
    ''' report created on a design surface sees the same site services.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report as New infEstadisticoVentasImporteVendedor()
        report.Site = Me.Site
        return report
    End Function


    ''' <summary>
    ''' Always answers True, so callers may keep the created document. The empty setter makes an
    ''' assignment of False have no effect, and changing this behaviour means overriding the
    ''' property.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable 
        Get
            Return true 
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Fixed at False, so the cached report is marked as not sharing database logon information. As
    ''' with every setting in this class, the setter ignores its value.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Takes the library's default timeout constant rather than a value of its own. To give this
    ''' report another lifetime, override the property, because assigning to it does nothing.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set (value as TimeSpan)
        End set
    End Property
    
    ''' <summary>
    ''' Returns Nothing for every request, whatever the RequestContext contains. No custom key is
    ''' supplied, and the choice of key is left to the caching code that calls this method.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(request as CrystalDecisions.Shared.RequestContext) as String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key as String = Nothing
        
        ' Override this method to provide your own cache key
        
        return key 
    End Function
    
End Class

    ''' <summary>
    ''' Strongly typed report whose layout is embedded as infExistenciaInventario.rpt. The
    ''' ReportClass base locates the layout through the resource-name properties below, and the
    ''' SectionN properties give typed access to the sections of the loaded definition.
    ''' </summary>
    Public Class infExistenciaInventario
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
        
        ''' <summary>
        ''' Short file name of the embedded layout. Assignments are ignored, so the name only
        ''' changes by editing this getter, and it has to stay in step with FullResourceName.
        ''' </summary>
        Public Overrides Property ResourceName() As String
            Get
                Return "infExistenciaInventario.rpt"
            End Get
            Set(ByVal value As String)
                ' Do nothing
            End Set
        End Property
        
        ''' <summary>
        ''' Constant True flag read by the ReportClass base. Like the resource names, it cannot be
        ''' changed by assignment.
        ''' </summary>
        Public Overrides Property NewGenerator() As Boolean
            Get
                Return true
            End Get
            Set(ByVal value As Boolean)
                ' Do nothing
            End set
        End Property

        
        ''' <summary>
        ''' Manifest resource name of the embedded layout, formed from the root namespace stock
        ''' followed by the file name. If either the .rpt file or the project's root namespace is
        ''' renamed, this string must change with it, or the layout resource will not be found.
        ''' </summary>
        Public Overrides Property FullResourceName() As String
            Get
                Return "stock.infExistenciaInventario.rpt"
            End Get
            Set(ByVal value As String)
                ' Do nothing
            End Set
        End Property
        
        ''' <summary>
        ''' Section properties map by position, not by the number in their name. Section1 is index 0
        ''' and Section2 is index 1, but Section6 is index 2. The two attributes hide each property
        ''' from the Properties window and stop the designer from writing it into generated code.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(0)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(1)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section6() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Index 2 is the third section in the .rpt layout. Reordering sections in the
                ' layout changes what this and every other positional property returns, even
                ' though the property names stay the same.
                Return Me.ReportDefinition.Sections(2)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section8() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(3)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section10() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(4)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section12() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(5)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section14() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(6)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Section3 comes after Section14 at index 7. The numbers in these names are
                ' labels, not positions, so look up a section by the index it reads.
                Return Me.ReportDefinition.Sections(7)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section15() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(8)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section13() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(9)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section11() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(10)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section9() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(11)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section7() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(12)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(13)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Reads index 14, the last of the fifteen positions this class exposes. Every
                ' property here therefore relies on the layout having at least fifteen sections.
                Return Me.ReportDefinition.Sections(14)
            End Get
        End Property
    End Class

''' <summary>
''' Cache source for infExistenciaInventario. Its members behave like those of
''' CachedinfEstadisticoVentasImporteVendedor, and only the report type created in CreateReport
''' differs.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), _
    "report.bmp")> _
Public Class CachedinfExistenciaInventario
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport 
    
    ''' <summary>
    ''' Each call yields a new infExistenciaInventario, which loads its layout from the embedded
    ''' resource named in that class. The Site is copied so the report shares this component's
    ''' container.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report as New infExistenciaInventario()
        report.Site = Me.Site
        return report
    End Function


    ''' <summary>
    ''' Constant True, and the setter discards its value, the same as in the other cache sources.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable 
        Get
            Return true 
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Constant False for logon sharing. Assigning to it has no effect.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Default timeout from CachedReportConstants. Override the property to change the lifetime,
    ''' because the setter is empty.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set (value as TimeSpan)
        End set
    End Property
    
    ''' <summary>
    ''' Supplies no custom key for any request, so entries for this report are keyed however the
    ''' caching code chooses when it is given Nothing.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(request as CrystalDecisions.Shared.RequestContext) as String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key as String = Nothing
        
        ' Override this method to provide your own cache key
        
        return key 
    End Function
    
End Class

''' <summary>
''' Cache source for infExistenciaInventariocompra. It follows the same pattern as the other Cached
''' components, and only the report type it creates differs.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), _
    "report.bmp")> _
Public Class CachedinfExistenciaInventariocompra
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport 
    
    ''' <summary>
    ''' Creates a new infExistenciaInventariocompra on every call and gives it this component's
    ''' Site, so the report lives in the same container.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report as New infExistenciaInventariocompra()
        report.Site = Me.Site
        return report
    End Function


    ''' <summary>
    ''' Always True. The empty setter means the value cannot be switched off without overriding.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable 
        Get
            Return true 
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Always False, and writes are discarded.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Returns the library default timeout, and any assigned TimeSpan is ignored.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set (value as TimeSpan)
        End set
    End Property
    
    ''' <summary>
    ''' Returns Nothing regardless of the request, leaving the cache key to the calling code.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(request as CrystalDecisions.Shared.RequestContext) as String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key as String = Nothing
        
        ' Override this method to provide your own cache key
        
        return key 
    End Function
    
End Class

''' <summary>
''' Cache source for infExistenciaInventarioventa. Its members follow the pattern of the other
''' Cached components except for the report type created.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), _
    "report.bmp")> _
Public Class CachedinfExistenciaInventarioventa
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport 
    
    ''' <summary>
    ''' Each call builds a new infExistenciaInventarioventa and passes on this component's Site, so
    ''' the report joins the same container.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report as New infExistenciaInventarioventa()
        report.Site = Me.Site
        return report
    End Function


    ''' <summary>
    ''' Fixed True, and the setter ignores its value.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable 
        Get
            Return true 
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Fixed False for logon sharing, and assignments are ignored.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Library default timeout, and assignments have no effect.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set (value as TimeSpan)
        End set
    End Property
    
    ''' <summary>
    ''' Always Nothing, so no request-specific cache key is produced for this report.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(request as CrystalDecisions.Shared.RequestContext) as String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key as String = Nothing
        
        ' Override this method to provide your own cache key
        
        return key 
    End Function
    
End Class

 ''' <summary>
 ''' Strongly typed report for the embedded layout infExistenciaInventario_det.rpt. It is built like
 ''' infExistenciaInventario but exposes seventeen sections instead of fifteen.
 ''' </summary>
 Public Class infExistenciaInventario_det
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
        
        ''' <summary>
        ''' Short resource file name. It must match the suffix of FullResourceName, and the setter
        ''' discards any value.
        ''' </summary>
        Public Overrides Property ResourceName() As String
            Get
                Return "infExistenciaInventario_det.rpt"
            End Get
            Set(ByVal value As String)
                ' Do nothing
            End Set
        End Property
        
        ''' <summary>
        ''' Constant True flag for the ReportClass base, and it cannot be changed by assignment.
        ''' </summary>
        Public Overrides Property NewGenerator() As Boolean
            Get
                Return true
            End Get
            Set(ByVal value As Boolean)
                ' Do nothing
            End set
        End Property

        
        ''' <summary>
        ''' Embedded resource name made of the root namespace stock plus the file name. A rename of
        ''' the .rpt or of the root namespace needs this string updated as well.
        ''' </summary>
        Public Overrides Property FullResourceName() As String
            Get
                Return "stock.infExistenciaInventario_det.rpt"
            End Get
            Set(ByVal value As String)
                ' Do nothing
            End Set
        End Property
        
        ''' <summary>
        ''' Positional mapping again: Section1 is index 0 and Section2 is index 1, while Section6
        ''' jumps to index 2. The attributes keep these properties out of the Properties window and
        ''' out of designer-generated code.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(0)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(1)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section6() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(2)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section8() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(3)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section10() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(4)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section12() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(5)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section14() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(6)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section16() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Section16 sits at index 7, between Section14 and Section3. This is where this
                ' layout's order departs from the fifteen-section report, in which index 7 is
                ' Section3.
                Return Me.ReportDefinition.Sections(7)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Section3 is index 8 here but index 7 in infExistenciaInventario. The same
                ' property name can therefore refer to a different position in each report class.
                Return Me.ReportDefinition.Sections(8)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section17() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Section17 at index 9 is the second section this layout has beyond those of
                ' infExistenciaInventario, which shifts every later index up by two.
                Return Me.ReportDefinition.Sections(9)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section15() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(10)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section13() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(11)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section11() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(12)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section9() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(13)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section7() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(14)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                Return Me.ReportDefinition.Sections(15)
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false),  Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Reads index 16, the last of the seventeen positions, so these properties rely on
                ' the layout holding at least seventeen sections. For example, Section5 is index
                ' 14 in the other report but 16 here.
                Return Me.ReportDefinition.Sections(16)
            End Get
        End Property
    End Class


''' <summary>
''' Cache source for infExistenciaInventario_det. It matches the other Cached components except for
''' the report type it instantiates.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), _
    "report.bmp")> _
Public Class CachedinfExistenciaInventario_det
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport 
    
    ''' <summary>
    ''' Builds a fresh infExistenciaInventario_det on every call, so its seventeen-section layout is
    ''' loaded anew. It also copies this component's Site onto the report.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report as New infExistenciaInventario_det()
        report.Site = Me.Site
        return report
    End Function


    ''' <summary>
    ''' Always True. Assigning False does nothing unless the property is overridden.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable 
        Get
            Return true 
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Always False, and the setter ignores its value.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set (value as Boolean)
        End set
    End Property

    ''' <summary>
    ''' Library default timeout. To change it, override the property, because the setter is empty.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set (value as TimeSpan)
        End set
    End Property
    
    ''' <summary>
    ''' Returns Nothing for every request, so this report gets no custom cache key and the caching
    ''' code decides how entries are keyed.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(request as CrystalDecisions.Shared.RequestContext) as String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key as String = Nothing
        
        ' Override this method to provide your own cache key
        
        return key 
    End Function
    
End Class
End Namespace
