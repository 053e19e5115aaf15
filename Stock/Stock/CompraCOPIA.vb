' Declares the state of a Windows Forms form: DataTables and DataSets for several detail grids,
' Decimal totals, eight numbered line counters with matching status integers, working dates, and
' controls declared WithEvents. Because the class is Partial, all its declarations compile into
' one type, so every method of the form reads and writes these same field instances. The Imports
' let members such as Math.Round and the SqlClient types be written without their namespace.
Imports System.Math
Imports System.Data.SqlClient
Imports BD.Datos
Imports Funcion.Funciones
Imports SentProducto.Producto
Imports SentClientes.Cliente
Imports sentLimiteCredito.LimiteCredito
Imports SentCierreCaja.CierreCaja
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports WinPopup.WinPopup
Imports SentCliente
Imports SentCompras.Compras
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports sentcompras
Imports sentCompra
Imports SentAjustes.Ajustes
Imports SentConcepto.Concepto
Imports SentBackup.BackupRestore
Imports SentTransferencias

Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' All three names share the single As Long clause, and Public lets code outside the form read
    ''' or set them directly, unlike the Dim fields below, which are Private.
    ''' </summary>
    Public CodLinea, CodLineaDsn, CodLineaSimCard As Long
    Dim TipoImpresion As String

    Dim ExtracionCash As String

    Dim FECHAVAL As Date    'USADO PARA EL MANEJO DE VALIDEZ DE PRECIO
    Dim FechaPeriodo1 As Date
    Dim FechaPeriodo2 As Date
    Dim HOY As Date
    ''' <summary>
    ''' Each As clause types only the names listed since the previous As, so this line declares a
    ''' Date, a String and two Longs. None is initialised here, so the Date holds DateTime.MinValue,
    ''' the String holds Nothing and the Longs hold 0 until assigned.
    ''' </summary>
    Dim FecValidez As Date, validez As String, ACTIVO As Long, manejavenc As Long

    Dim tim As String ' Para saber si el timbrado esta activo, y para obligar o no control de vencimiento

    ''' <summary>
    ''' Visual Basic names are case-insensitive, so these fields share their spelling with the
    ''' imported namespaces. Inside this class an unqualified sentCompras, sentCierreCaja or
    ''' SentRangoComprobanteDetalle in an expression binds to the field; reaching the namespace from
    ''' code here needs a Global. prefix. The fields are Nothing until an instance is assigned.
    ''' </summary>
    Dim sentCierreCaja As SentCierreCaja.CierreCaja
    Dim SentRangoComprobanteDetalle As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim sentCompras As SentCompras.Compras
    Private myDataSet As DataSet
    Private myDataSet2 As DataSet
    ''' <summary>
    ''' Public, so callers outside the form can reach the detail rows. Nothing is created here, so
    ''' the reference is Nothing until a DataTable is assigned.
    ''' </summary>
    Public detCompra As DataTable
    Private detPaganza As DataTable
    ''' <summary>
    ''' Both names share one As clause, so both are DataTable references and both start as Nothing.
    ''' </summary>
    Private detOrdenCompra, detGastoCompra As DataTable
    Private detPorcentajePrecio As DataTable
    Private detTarjeta As DataTable
    Private detDsn As DataTable
    Private detSimcard As DataTable
    Private detRango As DataTable
    Private detprecio As DataTable
    Private dtTipoGasto As DataTable
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps percentage and money arithmetic exact in base ten, avoiding the rounding drift
    ''' of Double.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' The eight Linea counters share suffixes with the eight EstadoDetalle integers below. Editing
    ''' one of a pair without the other breaks that correspondence. As fields, all of them start at
    ''' 0.
    ''' </summary>
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim Linea_3 As Integer
    Dim Linea_4 As Integer
    Dim Linea_5 As Integer
    Dim Linea_6 As Integer
    Dim Linea_7 As Integer
    Dim Linea_8 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim EstadoDetalle3 As Integer
    Dim EstadoDetalle4 As Integer
    Dim EstadoDetalle5 As Integer
    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim EstadoDetalle8 As Integer
    ''' <summary>
    ''' False when the form is constructed. It stays at whatever was last assigned for the form's
    ''' lifetime.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim candecimales As Integer

    ''' <summary>
    ''' These Decimal totals start at 0 and keep their values between method calls, so any routine
    ''' that adds into them has to reset them before recomputing a new document.
    ''' </summary>
    Dim totaldescuento As Decimal
    Dim totaliva As Decimal
    Dim totalfactura As Decimal
    Dim ultimoC As Decimal
    Dim NumeroAnterior As Integer


    Dim numero As String
    ''' <summary>
    ''' Only a reference slot: no TextBox is created here, so it is Nothing until one of the form's
    ''' text boxes is assigned to it.
    ''' </summary>
    Dim activotxt As System.Windows.Forms.TextBox
    Dim prod As Long
    Dim CargarDatos As Boolean
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' An open SqlDataReader occupies its connection: unless the connection string enables multiple
    ''' active result sets, the reader must be closed before that connection runs another command.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Private dsprecio As DataSet
    Dim CuatroPrimero As String
    Dim CuatroUltimo As String

    Dim CantidadAux As Decimal
    Dim CodigoProducto As Long
    Dim costoppUltimo As Decimal
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' All five names are DataTable references from the one As clause, each Nothing until assigned.
    ''' </summary>
    Dim detFormaPago, dtCheque, dtTarjeta, dtNotaCredito, dtRetencion As DataTable
    Dim timbradoRetencion As String
    Dim modificaPagos As Integer
    ''' <summary>
    ''' Byte holds 0 to 255. With the default checked conversions, assigning a value outside that
    ''' range raises an OverflowException.
    ''' </summary>
    Dim TipoUsuario As Byte
    Dim TieneCheque As Byte
    Dim GeneradoEnCaja As Byte
    Dim TipoComprobante As Long


    ''' <summary>
    ''' WithEvents lets Handles clauses bind event procedures to these controls. Assigning a
    ''' different instance to one of these fields moves those handlers from the old control to the
    ''' new one.
    ''' </summary>
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label

    ''' <summary>
    ''' A Byte like the flags above, so it is limited to the range 0 to 255 and starts at 0.
    ''' </summary>
    Private GenerarRetencion As Byte
    ''' <summary>
    ''' Components added to this container are disposed together when the container itself is
    ''' disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared as the older System.Windows.Forms.DataGrid rather than DataGridView. Its column
    ''' styles and binding follow the DataGrid model, so code written for DataGridView does not
    ''' apply to it.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Also a DataGrid, so it follows the same DataGrid model as dgDetalle.
    ''' </summary>
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Also a DataGrid, and like the other declarations here it stays Nothing until an instance is
    ''' assigned.
    ''' </summary>
    Friend WithEvents dgOrdenCompra As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarOrden As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarOrden As System.Windows.Forms.Button
    Friend WithEvents cmdCancelarGasto As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarGasto As System.Windows.Forms.Button
    Friend WithEvents pbActualizarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarGasto As System.Windows.Forms.PictureBox
    Friend WithEvents pbActualizarGasto As System.Windows.Forms.PictureBox

End Class
End Namespace
