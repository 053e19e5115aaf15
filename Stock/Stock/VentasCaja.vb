' Declares the working state and the control references of a Windows Forms window class, under
' Option Strict Off so implicit narrowing conversions and late-bound calls compile without casts.
' Because the class is Partial, every field here belongs to one class and is shared by all of its
' members. Each field starts at its type default: Nothing for strings, tables and the reader, zero
' for numbers, False for the flag. Fractional values are Decimal, a base-10 type that keeps
' amounts like 0.1 exact, while whole-number values use Integer, Long or Short. Control fields are
' WithEvents so methods with Handles clauses can react to their events.
Option Strict Off
Imports Funcion
Imports System.Data
Imports System.Data.SqlClient
Imports BD.Env
Imports System.Drawing.Printing
Imports metro = MetroFramework
Imports TextConta


Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A class-level Dim makes these fields Private, and a string field stays Nothing until
    ''' assigned, so calling a String method on one before it is set raises a
    ''' NullReferenceException.
    ''' </summary>
    Dim Timbrado As String
    Dim iniciovigencia As String
    Dim finvigencia As String
    ''' <summary>
    ''' These DataTable fields stay Nothing until a table is created or assigned, so reading Rows or
    ''' Columns before that throws a NullReferenceException.
    ''' </summary>
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    Dim dtFormaCobro As DataTable
    Private dtPresupuestoVenta As DataTable
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    ''' <summary>
    ''' Color1 and Color2 are both String, because in a VB.NET Dim every name before As takes that
    ''' type; the paired Decimal, String and Integer declarations below follow the same rule.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Unlike the other non-control fields this one is Public, so any code holding a reference to
    ''' the form instance can read or set it.
    ''' </summary>
    Public IpMaquinafinal As String
    Dim RemiAso As String
    ''' <summary>
    ''' Short limits this field to -32768 through 32767; with Option Strict Off, assigning a larger
    ''' Integer compiles but throws OverflowException at run time.
    ''' </summary>
    Dim ModalidadPago As Short
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim Linea_3 As Integer
    Dim Linea_6 As Integer
    Dim Linea_7 As Integer
    Dim Linea_8 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim EstadoDetalle3 As Integer
    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim EstadoDetalle8 As Integer
    ''' <summary>
    ''' Only one reader is kept for the whole form; while a SqlDataReader is open its connection
    ''' cannot run another command unless multiple active result sets are enabled, so it has to be
    ''' closed before the connection is reused.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Starts False and, as a single class-level flag, keeps its value for the life of the form
    ''' instance rather than being reset on each call.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Long is a 64-bit integer, so these fields hold values far beyond the Integer limit of
    ''' 2147483647 without overflow.
    ''' </summary>
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim listaprecio As Long
    Dim listaprecioDetalle As Long
    Dim NUMPRECIOLISTA As String
    Dim precioventalista, preciofactura As Decimal
    Dim DIRENVIO As String
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento, LimiteCredito, totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero, rango2 As String
    Dim NumeroAnterior As Integer
    Dim Estado As Integer
    Dim diasVencimiento As Integer
    Dim cantidadcuotas, frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim ultimafila As Integer
    ''' <summary>
    ''' m, con and ban are all Integer and start at 0.
    ''' </summary>
    Dim m, con, ban As Integer
    Dim tipoprecio As Integer
    Dim codcompro As Long
    Dim numcompro As String
    Dim diasPendientes As Integer
    Dim minimafecha As String
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    Dim porcen As Decimal
    Dim UsuarioVenta As Long
    Dim nombrereport As String
    Dim cotizacionMP As Decimal
    Dim porcenComision As Decimal
    Dim ultimaLinea As Integer
    Dim ultimocosto As Decimal
    Dim sino As String
    Dim candisponible As Decimal
    Dim costopro As Decimal
    Dim costoacumulado As Decimal
    Dim costoahora As Decimal
    Dim costoproorigen As Decimal
    Dim codventaBase As Long
    Dim porcenPrecio As Decimal
    Dim precio As Decimal
    Dim dtcodigo As DataTable
    Dim codForCobro As Long
    Dim codBanco As Long
    Dim codEstado As Long
    Dim codTarjeta As Long
    Dim Fecha As String
    Dim Moneda As String
    Dim FormaCobro As String
    Dim Banco As String
    Dim Cheque As String
    Dim Librador As String
    Dim TipoTarjeta As String
    Dim Tarjeta As String
    Dim NumNotaCredito As String
    ''' <summary>
    ''' Decimal fields in this block start at 0; Decimal arithmetic raises OverflowException instead
    ''' of wrapping when a result exceeds about 7.9e28.
    ''' </summary>
    Dim importeIngresado As Decimal
    Dim importeTotal As Decimal
    Dim diferencia As Decimal
    Dim vuelto As Decimal
    Dim importeAuxiliar As Decimal
    Dim importeCobro As Decimal
    Dim aux As Decimal
    Dim canDecimalesRedondeo As Integer
    Dim canDecimalesFormaCobro As Integer
    Dim lineaCobro As Integer
    Dim preciobrutociva As Decimal
    Dim precionetociva As Decimal
    ''' <summary>
    ''' Friend WithEvents makes each control reachable from the whole assembly and lets Handles
    ''' clauses bind to its events; assigning a new control to such a field moves those handlers to
    ''' the new instance.
    ''' </summary>
    Friend WithEvents btnEnviar As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents GroupBox9 As Windows.Forms.GroupBox
    Friend WithEvents Label74 As Label
    Friend WithEvents Label75 As Label
    Friend WithEvents Label76 As Label
    Friend WithEvents lblDatosRemision As Label
    Friend WithEvents cmdEnviarMail As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents CheckBox1 As CheckBox
    Dim PorcentajeIvaProduc As Decimal
    ''' <summary>
    ''' Container for non-visual components of the form; disposing it disposes every component that
    ''' was added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Nuevo2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents Copiar2 As PictureBox
    Friend WithEvents Zoom2 As PictureBox
    Friend WithEvents Copiar1 As PictureBox
    Friend WithEvents Zoom1 As PictureBox
    Friend WithEvents Nuevo1 As PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid; it shows whatever its DataSource and DataMember
    ''' point to, such as a DataTable or one table of a DataSet.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Radio buttons that share a parent container uncheck one another automatically, so at most
    ''' one of such a group is checked at a time.
    ''' </summary>
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    ''' <summary>
    ''' RadioButton1 through RadioButton4 follow the same grouping rule as rbCotizacion1Compra and
    ''' rbCotizacion2Compra, depending on which container each is placed in.
    ''' </summary>
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
End Namespace
