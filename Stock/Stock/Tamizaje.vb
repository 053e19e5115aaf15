' Declares the fields and controls of a Windows Forms window in the Stock namespace, and builds it
' in its constructor. The constructor lays out the controls, then calls MakeTable, Limpiar,
' Principal.AsignarEventos and Configuraciones in that fixed order. Helper objects, DataTables and
' decimal working values are fields, so every method of the class shares them. Dispose releases
' the component container before the base form does its own cleanup.
Imports System.Data.OleDb
Imports System.data.sqlclient
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Data
Imports SentRangoComprobanteDetalle
Imports Funcion
Imports SentTamizaje
Namespace Stock
Partial Public Class Tamizaje
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' These helper objects are created once per form instance by field initializers, which VB runs
    ''' right after MyBase.New() and before InitializeComponent. Every method of the form then
    ''' shares the same instances.
    ''' </summary>
    Private sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private SentTamizaje As New SentTamizaje.Tamizaje
    Private sentVentas As New SentVentas.Ventas
    Private sentAjustes As New SentAjustes.Ajustes
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    ''' <summary>
    ''' CargarDatos starts as True for each new form.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private EstadoDetalle As Integer
    ''' <summary>
    ''' Of the DataTable fields, only detPrecio is created with the form. dtCodigo through dtMoneda
    ''' start as Nothing, so they must be assigned before any member of theirs is used.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detAjustes As DataTable
    Private dtDetalle As DataTable
    Private dtDatos As DataTable
    Private dtMoneda As DataTable
    Private detPrecio As New DataTable
    ''' <summary>
    ''' These Decimal fields start at zero, and the Integer fields below start at 0.
    ''' </summary>
    Private costo As Decimal
    Private cotiproducto As Decimal
    Private cotizacion As Decimal
    Private cantidad As Decimal
    Dim Candecimales As Integer
    Dim Decimales As Integer
    Private codSucursalPertenece As Long
    Private sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' InitializeComponent comes first so every WithEvents control below exists before the four
    ''' setup calls run. Moving those calls above it would have them run while the control fields
    ''' are still Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        MakeTable()
        Limpiar()
        ' The form passes itself to Principal.AsignarEventos after MakeTable and Limpiar have
        ' already run.
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization, so managed
        ' components are released only on that path. The Nothing check covers a form whose
        ' container was never created.
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form's Dispose always runs, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Container that InitializeComponent may fill with non-visual components such as ToolTip1, so
    ''' that Dispose can release them together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents so that Handles clauses in this class can attach event
    ''' handlers to it, and those handlers move along with the control if the field is reassigned.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' dgDetalle is the older System.Windows.Forms.DataGrid control, not a DataGridView, so code
    ''' that works with it must use the DataGrid API.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Textbox4 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNumSucursal As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripSucursal As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents Label25 As Label
    ''' <summary>
    ''' Button fields typed only as Button and Label rely on a System.Windows.Forms import to
    ''' resolve, unlike the fully qualified declarations above.
    ''' </summary>
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdModificar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label

#End Region

End Class
End Namespace
