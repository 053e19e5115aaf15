' A Windows Forms window whose constructor builds the designer controls and then runs a fixed
' chain of setup calls: MakeTable, MakeTableOrigenCosto, Limpiar, event wiring through Principal,
' Configuraciones and Principal.ConfiguracionProduccion. The DataTable, color, line and state
' fields hold form-level state, and none of them is filled in this code. The VB alias gives
' Microsoft.VisualBasic members the short prefix VB.
Imports VB = Microsoft.VisualBasic

Namespace Stock
Partial Public Class PRODUCCIONHUEVOS
    Inherits System.Windows.Forms.Form
    Dim sentProduccionHuevos As New SentProduccionHuevos.PRODUCCIONHUEVOS

    Dim Color1 As String
    Dim Color2 As String
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtMoneda As DataTable
    Dim dtDetalle As DataTable
    Dim dtOrigenCostoHuevos As DataTable
    Dim codSucursalPertenece As Long
    Dim Linea As Integer
    ''' <summary>
    ''' CargarDatos is the only field here given a starting value, True; the rest start at their
    ''' type defaults.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim estadoDetalle As Integer

    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmdCerrarProduccion As System.Windows.Forms.Button

    'DECIMALES
    Dim candecimales As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        MakeTable()
        MakeTableOrigenCosto()
        Limpiar()
        ' Principal.AsignarEventos receives the whole form, so it must run after
        ' InitializeComponent has created the controls.
        Principal.AsignarEventos(Me)
        Configuraciones()
        Principal.ConfiguracionProduccion()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer container is released only on an explicit Dispose call, when disposing is
        ' True; either way the base class is disposed afterwards.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button

End Class
End Namespace
