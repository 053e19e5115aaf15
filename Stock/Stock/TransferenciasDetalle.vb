' Declares the per-instance state of the TransferenciasDetalle form: data tables, counters, option
' flags, text fields and the references to its Windows Forms controls. It has no methods of its
' own. Because the class is Partial, these declarations join any other Partial
' TransferenciasDetalle declaration in the same namespace to form one class, so every field here
' is state shared by all of that class's code. Fields declared with Dim are private, Public ones
' can be read and set by other classes, and Friend control fields are visible across the assembly.
' No field is initialized explicitly, so each starts at its type's default: 0, False or Nothing.
Imports Funcion.UtilidadesVarias
Imports Funcion.Fecha
Imports Funcion.Archivo
Imports SentTransferencias.Datos
Imports Funcion.TipoComprobanteFuncion
Imports SentVentas.Datos
Imports Funcion.Coneccion
Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Public, so other forms can read and set the retry count. As an Integer field it starts at 0.
    ''' </summary>
    Public intentoReenvios As Integer
    ''' <summary>
    ''' Holds the running send so later code can check or wait on it. Starting another send replaces
    ''' this reference. Task code that runs off the UI thread must reach controls through Invoke.
    ''' </summary>
    Private enviarComprobante As System.Threading.Tasks.Task
    ''' <summary>
    ''' Kept as text. Converting a non-numeric value to a number throws, so check it before any
    ''' arithmetic.
    ''' </summary>
    Dim cant_impresion As String
    ''' <summary>
    ''' These Integer fields start at 0, and as Dim fields only code inside this class can change
    ''' them.
    ''' </summary>
    Dim Linea As Integer
    Dim Linea_9 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle9 As Integer
    ''' <summary>
    ''' Each DataTable reference stays Nothing until assigned, so reading Rows or Columns on one
    ''' before that throws NullReferenceException.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtBalanza As DataTable
    Dim detTransferencias As DataTable
    Dim dtMoneda As DataTable
    Dim dtEnvase As DataTable
    Dim dt As DataTable
    ''' <summary>
    ''' Importing SentTransferencias.Datos does not bring SentTransferencias's own members into
    ''' scope, so this type has to carry its SentTransferencias prefix.
    ''' </summary>
    Dim datosBalanza As SentTransferencias.DatosBalanza
    ''' <summary>
    ''' Public and not assigned here, so it is Nothing until some code sets it, and other classes
    ''' can replace it at any time.
    ''' </summary>
    Public cadenas As Funcion.Cadenas

    Dim Estado As Integer
    Dim Candecimales As Integer
    Dim decimales As Integer
    Dim usuario As String
    ''' <summary>
    ''' Every Boolean flag from here through the last one in this block starts False and stays False
    ''' until code sets it.
    ''' </summary>
    Dim usarDestino As Boolean
    ''' <summary>
    ''' Declared as Long, so values beyond Integer's limit of about 2.1 billion still fit. Both
    ''' fields start at 0.
    ''' </summary>
    Dim codSucursalPertenece As Long
    Dim codSucursalPerteneceDestino As Long
    Dim actualizarProduccionBalanceado As Boolean
    Dim actualizarProduccionProducto As Boolean
    Dim iniciarProduccionPolloProductos As Boolean
    Dim ActualizarEntradaInicialPollito As Boolean
    Dim actualizarProduccionDevolucion As Boolean
    Dim iniciarProduccion As Boolean
    Dim actualizarProduccion As Boolean
    Dim consultaRucGrabarpara_queataje As Boolean

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Friend opens these control fields to the whole assembly. WithEvents means that assigning a
    ''' new control to a field moves any Handles-bound event handlers from the old instance to the
    ''' new one.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    ''' <summary>
    ''' A plain String placed among the controls, not a control itself. It starts as Nothing, so
    ''' calling String methods on it before it is assigned throws.
    ''' </summary>
    Dim fechaFin As String

    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents btn_ReenvioVenta As System.Windows.Forms.Button
    ''' <summary>
    ''' Decimal keeps base-10 quantities exact: 0.1 + 0.2 gives exactly 0.3, which Double would not.
    ''' </summary>
    Dim cantPOLLOSaTransferir As Decimal
    ''' <summary>
    ''' Holds components that need disposing together with the form. It is Nothing until assigned,
    ''' so code that uses it must check it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These navigation and editing buttons are WithEvents, so their Click handlers can be bound
    ''' with Handles clauses. A handler runs only once it is attached that way or through
    ''' AddHandler.
    ''' </summary>
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    ''' <summary>
    ''' Both ColorPicker controls are written with their full LaMarvin.Windows.Forms prefix because
    ''' that namespace is not imported in this file.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' TxtMoneda1 and TxtMoneda2 are TxtMoneda.TxtMoneda controls rather than plain TextBoxes, so
    ''' they expose that control's own members as well as the inherited ones.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the older DataGrid, not DataGridView. Its column layout and current-cell members
    ''' differ, so DataGridView code does not apply to it.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' These PictureBox fields are declared WithEvents, so their Click and other events can be
    ''' bound with Handles clauses in the same way as the buttons' events.
    ''' </summary>
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared as a plain TextBox although named like the TxtMoneda fields, so none of TxtMoneda's
    ''' members exist on it and its Text needs explicit numeric conversion.
    ''' </summary>
    Friend WithEvents TxtMoneda7 As System.Windows.Forms.TextBox

#End Region
End Class
End Namespace
