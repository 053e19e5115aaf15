' Typed Crystal Reports class for an invoice layout kept as an embedded .rpt resource in the Stock
' namespace. Its resource name properties are fixed, since every setter discards its value. The
' section properties give named access to the report's sections by position, hidden from the
' property grid and designer serialization.
Option Strict On
Option Explicit On


Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel

Namespace Stock
Public Class impFacturaNuevoFormatoContinuonPrr
    Inherits ReportClass

    ''' <summary>
    ''' Short file name of the layout; the setter ignores any assigned value.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "impFacturaNuevoFormatoContinuonPrr.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always reports True and ignores assignment.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Namespace prefix plus file name; this must match the embedded resource's manifest name for
    ''' the layout to load.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Stock.impFacturaNuevoFormatoContinuonPrr.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section6() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Names do not follow index order: Section6 is index 2 and Section7 index 4, so
            ' reordering sections in the layout changes what each property returns.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section7() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 6 is the seventh and last section reached here; a layout with fewer sections
            ' makes this access fail.
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

End Class
End Namespace
