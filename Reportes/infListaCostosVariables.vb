' Ties a Crystal Reports layout embedded as infListaCostosVariables.rpt to a typed report class
' and adds a component that creates it for cache-aware callers. The report class fixes its
' resource names and exposes ten sections by position, and the section property names do not
' follow that position order. CachedinfListaCostosVariables reports constant cache settings
' through ICachedReport and returns a new report from CreateReport, which callers then fill or
' display through the section accessors.
Imports System.ComponentModel

Namespace Reportes
Public Class infListaCostosVariables
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Bare file name of the embedded layout; assignments are ignored by the empty setter.
    ''' </summary>
    Public Overloads Overrides Property ResourceName() As String
        Get
            Return "infListaCostosVariables.rpt"
        End Get
        Set
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fixed at True, and the empty setter means nothing can turn it off.
    ''' </summary>
    Public Overloads Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Must equal the manifest name of the embedded .rpt: the Reportes namespace plus ResourceName.
    ''' If the file or namespace is renamed, update this string and ResourceName together.
    ''' </summary>
    Public Overloads Overrides Property FullResourceName() As String
        Get
            Return "Reportes.infListaCostosVariables.rpt"
        End Get
        Set
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Each Section property is hidden from the property grid and from designer serialization, and
    ''' returns the section at a fixed index in ReportDefinition.Sections.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    ''' <summary>
    ''' The number in a property name is not its index: Section18 returns Sections(2), Section14
    ''' returns 3, Section16 returns 4. Reorder sections in the layout and these mappings silently
    ''' point at different sections.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section18() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section14() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section16() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section17() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section15() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    ''' <summary>
    ''' Section4 and Section5 are the last two positions, 8 and 9. A layout with fewer than ten
    ''' sections makes these accessors throw.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

End Class


''' <summary>
''' Supplies infListaCostosVariables to ICachedReport consumers. Each setter is empty, so the cache
''' settings below cannot be overridden.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedinfListaCostosVariables
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Reports False, so database logon details are not shared among cached copies of this report.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    ''' <summary>
    ''' Each call builds a new infListaCostosVariables and copies this component's Site onto it, so
    ''' the report is sited in the same container.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As New infListaCostosVariables
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' Returning Nothing means no request-specific key is produced; the request parameter is
    ''' unused.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        key = Nothing
        Return key
    End Function
End Class
End Namespace
