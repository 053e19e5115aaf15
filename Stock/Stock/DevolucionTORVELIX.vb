' Holds the fields of a Windows Forms window that inherits System.Windows.Forms.Form and is split
' across partial class files: service objects, in-memory DataTables, SQL data readers, state flags
' and counters, decimal amounts, dates and the designer-declared controls. All of it is declared
' and nothing executes here. Any method of the class shares these fields, so a value set in one
' handler stays for the next until it is overwritten. Controls declared WithEvents can have their
' events bound through Handles clauses.
Imports CrystalDecisions.Shared

Imports System
Imports System.Drawing.Printing
Imports BD
Imports Funcion
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' These fields hold instances of the SentDevolucion, SentIva, SentVentas and ZalroRex
    ''' types. The form keeps each one as a field, so the same instance stays with the form for as
    ''' long as the form lives.
    ''' </summary>
    Private sentDevolucion As SentDevolucion.Devolucion
    Private sentIva As SentIva.IVA
    Private sentVentas As SentVentas.Ventas
    Private ZalroRex As ZalroRex.Cobranzas
    ''' <summary>
    ''' These DataTable fields start as Nothing, so each must be assigned before any member of it is
    ''' read or a NullReferenceException follows.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detDevolucion As DataTable
    ''' <summary>
    ''' This is the only DataTable created with New, so it exists, with no columns or rows, from the
    ''' moment the form is constructed.
    ''' </summary>
    Private detVentas As New DataTable
    Private detPrecio As DataTable
    ''' <summary>
    ''' Two SqlDataReader fields share one declaration. While a reader stays open, its SqlConnection
    ''' cannot run another command unless multiple active result sets are enabled, so each must be
    ''' closed before its connection is reused.
    ''' </summary>
    Private dr, drVentas As SqlDataReader
    ''' <summary>
    ''' Starts as False until assigned.
    ''' </summary>
    Private CargarDatos As Boolean
    Private Color1, Color2 As String
    ''' <summary>
    ''' These Integer fields start at 0. Candecimales shares the declaration, so it is an Integer
    ''' like the EstadoDetalle counters.
    ''' </summary>
    Private EstadoDetalle, EstadoDetalle6, EstadoDetalle7, EstadoDetalle8, Candecimales As Integer
    Private Linea, Linea_6, Linea_7, Linea_8 As Integer
    Private precioventalista As Decimal
    Private tipoCliente As Long
    Private activotxt As TextBox
    ''' <summary>
    ''' These Decimal fields start at 0 and use Decimal arithmetic, so amounts such as 0.1 plus 0.2
    ''' come out exactly 0.3 rather than carrying binary rounding error.
    ''' </summary>
    Private canventa, prelisventa, prenetventa, prebruventa, cosventa, ivaventa, descventa As Decimal
    Private porcomiventa, costopromedio As Decimal
    Private CargarFormaPago As Integer
    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to this control's events; any
    ''' handler for it must be attached with AddHandler.
    ''' </summary>
    Private txtPrecio As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' A class-level Dim is Private, so these Dim fields have the same access as the Private ones
    ''' around them.
    ''' </summary>
    Dim RetornarPrioridad As Integer
    Private encontro As Integer
    Private totalsaldo As Decimal
    Private totalsaldofactura As Decimal
    Dim ClienteExento As Integer
    Dim CantidadAux As Decimal
    ''' <summary>
    ''' Three DataTables share one declaration and all start as Nothing.
    ''' </summary>
    Private detDsn, detSimcard, detTarjetas As DataTable
    Private Sucursal, Ip As String
    Private NumsucursalTimb, ipboleta, NumeroSugerido, TimbradoVendedor As String
    ''' <summary>
    ''' Until assigned, these Date fields hold the minimum value of the Date type, not the current
    ''' date.
    ''' </summary>
    Private HOY, FecValidez As Date
    Private validez As String
    Private FECHA As Date
    Private FechaPeriodo1 As Date
    Private FechaPeriodo2 As Date
    ''' <summary>
    ''' Both strings start as Nothing, not as an empty string.
    ''' </summary>
    Private FEC_TEM1, tim As String

    ''' <summary>
    ''' Friend makes each control visible to other code in the same assembly. WithEvents means that
    ''' assigning a new instance to a field moves its Handles-bound handlers to that instance.
    ''' </summary>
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
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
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
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Two ColorPicker controls from the LaMarvin.Windows.Forms library, declared WithEvents like
    ''' the rest.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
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
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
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
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The Temp controls are TxtMoneda instances like the numbered ones, declared WithEvents, so
    ''' their events can be handled the same way.
    ''' </summary>
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Last control field; the components container follows it, outside the WithEvents group.
    ''' </summary>
    Friend WithEvents Label28 As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

End Class
End Namespace
