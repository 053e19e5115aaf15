' Declares the fields and on-screen controls of a Windows Forms window, along with its constructor
' and disposal. The constructor first builds the designer controls, then calls MakeTable, Limpiar,
' Principal.AsignarEventos and Configuraciones in that fixed order. The data tables, flags and
' helper objects declared at the top are per-form state that the other members of this partial
' class can share.
Imports System.Data.OleDb
Imports SentDevolucion
Imports SentIva
Imports SentVentas
Imports TxtMoneda
Imports TxtConta
Imports WinPopup
Imports System.Math
Imports ZalroRex
Imports FirmaDigital
Imports SentRangoComprobanteDetalle
Imports System.Drawing.Drawing2D
Imports FacturacionElectronica
Imports SentSucursal

Namespace Stock
Partial Public Class DevolucionFE
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These initializers run once for each form instance, right after MyBase.New and before
    ''' InitializeComponent, so every window gets its own helper objects and empty tables.
    ''' </summary>
    Dim sentDevolucion As New Global.SentDevolucion.Devolucion
    Dim sentIva As New Global.SentIva.IVA
    Dim sentVentas As New Global.SentVentas.Ventas
    Dim ZalroRex As New Global.ZalroRex.Cobranzas
    Dim dtDatos As New DataTable
    Dim detPrecio As New DataTable
    ''' <summary>
    ''' Starts as True for each new form; the code shown never changes it.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim ClienteExento As Integer = 0
    ''' <summary>
    ''' Created here in code as a standalone TxtMoneda instance. It is a separate object from the
    ''' TxtMoneda1 to TxtMoneda15 controls declared below.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim InicioValidezTimbrado As String = ""
    Dim Vig As Object = ""
    Dim Serie As String = ""

#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'El Diseñador de Windows Forms requiere esta llamada.
		InitializeComponent()
		' Runs only after InitializeComponent, so the controls it creates already exist when these
		' four calls run.
		MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

	'Form reemplaza a Dispose para limpiar la lista de componentes.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' Disposing is False when called from the finalizer, so the components container is
		' released only on an explicit Dispose call.
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

    ''' <summary>
    ''' Declared WithEvents so that handlers using Handles clauses attach automatically when a
    ''' control is assigned to the field.
    ''' </summary>
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents txtFocus As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents btnEnviar As Button
    Friend WithEvents btnImprimir As Button
    Friend WithEvents txtSucursalCob As TextBox
    Friend WithEvents lblSucursalCob As Label
    Friend WithEvents Label32 As Label
#End Region
End Class
End Namespace
