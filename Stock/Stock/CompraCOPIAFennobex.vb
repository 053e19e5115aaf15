' Declares the working fields and the on-screen controls of a Windows Forms form in the Stock
' namespace. Every field starts at its type's default value (0, False, Nothing or Date.MinValue)
' until something assigns it. Class-level Dim fields are Private, while the Friend control fields
' can be reached from anywhere in the same assembly. Because the controls are declared WithEvents,
' Handles clauses can bind event handlers to them, and assigning a new instance to one of these
' fields moves those handlers to the new object. Option Strict Off allows late binding and
' implicit narrowing conversions, so type mismatches surface only at run time.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Management

Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    Dim ExtracionCash As String
    ''' <summary>
    ''' A single As clause gives all three names the type Date. Each starts as Date.MinValue
    ''' (midnight, 1 January of year 1), so an unassigned value compares earlier than any real date.
    ''' </summary>
    Dim FECHAVAL, FechaPeriodo1, FechaPeriodo2 As Date
    Dim HOY As Date
    Dim FecValidez As Date
    ''' <summary>
    ''' String fields start as Nothing rather than as a string object. Calling a member such as Trim
    ''' or Length on one before it is assigned raises NullReferenceException.
    ''' </summary>
    Dim validez As String
    ''' <summary>
    ''' Long is a signed 64-bit integer, so it can hold any value from a SQL Server bigint column
    ''' without overflow.
    ''' </summary>
    Dim ACTIVO As Long
    Dim tim As String
    ''' <summary>
    ''' DataTable fields stay Nothing until a table is assigned, so reading Rows on one before that
    ''' raises NullReferenceException.
    ''' </summary>
    Dim dtTipoGasto As DataTable
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps base-10 fractions exact: 0.1D + 0.2D equals 0.3D, whereas the same sum in
    ''' Double is 0.30000000000000004.
    ''' </summary>
    Dim porcentaje_Iva As Decimal

    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' These numbered Integer fields are independent values that each start at 0. Changing one has
    ''' no effect on the others.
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
    ''' Starts as False, like every Boolean field.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim candecimales As Integer
    ''' <summary>
    ''' Decimal arithmetic on these totals throws OverflowException instead of wrapping when a
    ''' result exceeds about 7.9 × 10^28.
    ''' </summary>
    Dim totaldescuento As Decimal
    Dim totaliva As Decimal
    Dim totalfactura As Decimal
    Dim ultimoC As Decimal
    Dim NumeroAnterior As Integer
    Dim numero As String
    Dim prod As Long
    ''' <summary>
    ''' Both dtCodigo and dtDescripcion are DataTable, because the trailing As clause applies to
    ''' every name in the list.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As System.Data.DataTable
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until Close is called. While this reader is open,
    ''' the same connection cannot run another command unless multiple active result sets are
    ''' enabled on it.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim CuatroPrimero As String
    Dim CuatroUltimo As String
    Dim CantidadAux As Decimal
    Dim costoppUltimo As Decimal
    Dim actualizaDetalle As Boolean
    Dim detFormaPago As System.Data.DataTable
    Dim dtCheque As System.Data.DataTable
    Dim dtTarjeta As System.Data.DataTable
    Dim dtNotaCredito As System.Data.DataTable
    Dim dtRetencion As System.Data.DataTable
    Dim timbradoRetencion As String
    ''' <summary>
    ''' Byte is unsigned and holds 0 to 255. Assigning 256 or -1 raises OverflowException at run
    ''' time, even with Option Strict Off, unless integer overflow checks are turned off for the
    ''' project.
    ''' </summary>
    Dim TipoUsuario As Byte
    ''' <summary>
    ''' Both names are Byte, since the As clause covers the whole list.
    ''' </summary>
    Dim TieneCheque, GeneradoEnCaja As Byte
    Dim TipoComprobante As Long
    ''' <summary>
    ''' Control fields declared WithEvents are Nothing until an instance is created and assigned.
    ''' Handles clauses that name them take effect only once they are assigned.
    ''' </summary>
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Dim GenerarRetencion As Byte
    ''' <summary>
    ''' An IContainer holds components so they can be disposed together. It stays Nothing until a
    ''' container is created and assigned.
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
    ''' <summary>
    ''' A ToolTip is a component rather than a control, so it is not part of any Controls
    ''' collection. It shows text for whichever controls it is given.
    ''' </summary>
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
    ''' This is the older System.Windows.Forms.DataGrid, not DataGridView. It displays whatever
    ''' DataSource and DataMember it is bound to.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' The Value of a NumericUpDown is a Decimal kept between Minimum and Maximum, which default to
    ''' 0 and 100. Setting Value to 150 with those defaults raises ArgumentOutOfRangeException.
    ''' </summary>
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
    ''' This field is a second DataGrid, independent of dgDetalle. Each grid keeps its own binding
    ''' and current row.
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
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdCargarGastosCompras As System.Windows.Forms.Button
    Friend WithEvents cmdCargarOrdenesCompra As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents dgGastoCompra As System.Windows.Forms.DataGrid
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents cmdCargarPorcentajePrecio As System.Windows.Forms.Button
    ''' <summary>
    ''' Each of these grid fields holds a separate control instance. Selection or edits in one do
    ''' not carry over to another.
    ''' </summary>
    Friend WithEvents dgPorcentajePrecio As System.Windows.Forms.DataGrid
    Friend WithEvents pbEliminarPorcentaje As System.Windows.Forms.PictureBox
    Friend WithEvents pbActualizarPorcentaje As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancelarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cmdConsulta As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    ''' <summary>
    ''' The Text of a TextBox is always a String. With Option Strict Off, using it as a number
    ''' converts implicitly, so text such as "abc" raises InvalidCastException at that point.
    ''' </summary>
    Friend WithEvents CodigoLinea As System.Windows.Forms.TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents dgTarjeta As System.Windows.Forms.DataGrid
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' A Panel is a container: controls in its Controls collection are positioned relative to it
    ''' and are hidden along with it when its Visible property is False.
    ''' </summary>
    Friend WithEvents Panel7 As System.Windows.Forms.Panel

End Class
End Namespace
