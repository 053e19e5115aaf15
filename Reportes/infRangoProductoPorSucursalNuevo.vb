' Ties a Crystal report class to its embedded .rpt layout and gives typed access to six sections.
' Name and generator properties return constants and discard writes. Each Section getter indexes
' ReportDefinition.Sections on every read, and the property names do not match the indexes they
' read.
Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Reportes
    
''' <summary>
''' Built by CachedinfRangoProductoPorSucursalNuevo.CreateReport, which also copies the wrapper's
''' site onto it.
''' </summary>
Public Class infRangoProductoPorSucursalNuevo
    Inherits ReportClass
    
    ''' <summary>
    ''' Only calls the ReportClass constructor; nothing is configured here.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Overrides Property ResourceName() As String
        Get
            ' Layout file name; must stay consistent with FullResourceName below.
            Return "infRangoProductoPorSucursalNuevo.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Always true; the setter is empty.
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public Overrides Property FullResourceName() As String
        Get
            ' Full manifest resource name, including the Reportes namespace prefix, under which
            ' the layout is expected to be embedded.
            Return "Reportes.infRangoProductoPorSucursalNuevo.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Not browsable and never serialized by the designer; this is a runtime shortcut only.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 0, the first section.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section12() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section12 reads index 2, so with six sections the name does not give the position.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section3 is the fourth section, at index 3.
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section5 is the last, index 5; removing a section from the layout would change which
            ' section each property returns.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
End Class
End Namespace
