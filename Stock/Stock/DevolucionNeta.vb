' Declares the instance state of a Windows Forms form: number fields for amounts, quantities,
' codes and flags, SqlDataReader and DataTable holders for query results, and WithEvents
' references to its controls. No methods live here. Each field belongs to the form instance, so
' any code that reads or assigns it works on one shared copy per open form. Fields with no
' initializer start at their type defaults: zero for numbers, False for Boolean, and Nothing for
' strings, readers, tables and controls.
Imports System.Drawing.SystemIcons
Imports System.Data.SqlClient
Imports sentDevolucionCompra
Imports FnFE
Imports FacturacionElectronica

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both names are String, because in VB one As clause after a comma list gives its type to
    ''' every name before it.
    ''' </summary>
    Private numero, NroTimbrado As String

    Private CargarFormaPago As Integer
    Private porcentaje_Iva As Decimal
    Private Color1, Color2 As String
    Private Linea, Linea_2, EstadoDetalle, EstadoDetalle2 As Integer
    ''' <summary>
    ''' A reader kept in a field stays open between calls until it is closed. On a connection
    ''' without multiple active result sets, running another command on that connection fails while
    ''' the reader is open.
    ''' </summary>
    Private dr As SqlDataReader
    Private dr1 As SqlDataReader
    Private drVentas As SqlDataReader

    Private TablesAlreadyAdded As Boolean
    Private codmoneda As Long
    Private precioventalista As Decimal
    Private cuentacuota As Long
    ''' <summary>
    ''' Only fechaPV is a String. The As Decimal at the end types every name after it, from canventa
    ''' to porcomiventa.
    ''' </summary>
    Private fechaPV As String, canventa, prelisventa, prenetventa, prebruventa, cosventa, ivaventa, descventa, porcomiventa As Decimal
    Private encontro, encontroentrega As Integer
    Private existeVenta As Long

    Private decimales As Integer
    Private candecimales As Integer
    Private tipoCliente As Long
    ''' <summary>
    ''' This field has no WithEvents, so Handles clauses cannot bind to this control's events. Any
    ''' handler must be attached with AddHandler.
    ''' </summary>
    Private txtPrecio As TxtMoneda.TxtMoneda
    Private totalsaldo As Decimal
    Private totalsaldofactura As Decimal
    Private CostoMonedaProducto As Decimal
    Private CostoMonedaCompra As Decimal
    Private activotxt As TextBox
    Private ultimoinventario As String
    ''' <summary>
    ''' These two are Strings, unlike the Decimal cantEntregada declared below, so any arithmetic on
    ''' them needs a string-to-number conversion.
    ''' </summary>
    Private canpendiente, cantEntregada2 As String
    Private preciobrutosiva As Decimal
    Private precionetosiva As Decimal
    Private sino As String
    Private porcen As Decimal
    Private ultimoPrecio As Decimal
    Private precionetociva As Decimal
    Private NetoConIva As Decimal
    Private Sucursal As String
    Private NuevoP As Boolean
    ''' <summary>
    ''' Starts as Nothing, so it must be given a DataTable before its rows are read.
    ''' </summary>
    Private detEntrega As DataTable
    Private drEntrega As SqlDataReader
    Private drEntrega2 As SqlDataReader
    Private CantidadTotal As SqlDataReader
    Private cantEntregada, cantPendiente, cantEntrega, cantVendida As Decimal
    Private canventa1, canventa2 As Decimal
    Private nombrereport As String
    Private canDevuelta As Long
    Private Timbrado As String
    Private iniciovigencia As String
    Private finvigencia As String
    ''' <summary>
    ''' Assigning a new control to a WithEvents field moves its Handles-clause handlers from the old
    ''' control to the new one.
    ''' </summary>
    Friend WithEvents Label32 As Label
    Friend WithEvents TextBox17 As TextBox

    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents TxtTipoTransaccion As TextBox
    Friend WithEvents Lbl_Tipooperacion As Label
    Friend WithEvents cmdEnviarMail As Button
    Friend WithEvents lblDatoComprobanteDE As LinkLabel
    Friend WithEvents Label42 As Label
    Friend WithEvents TxtTotalAnticipo As TxtMoneda.TxtMoneda
    Private codcompro As Long
    ''' <summary>
    ''' Friend lets code elsewhere in the assembly set this flag before the form runs. It starts as
    ''' False.
    ''' </summary>
    Friend IgnorarValidacionesPorModulo As Boolean

    ''' <summary>
    ''' Holds non-visual components in the standard Windows Forms pattern and stays Nothing until it
    ''' is assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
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
    ''' <summary>
    ''' This is System.Windows.Forms.DataGrid, which is distinct from DataGridView. It shows data
    ''' through DataSource or SetDataBinding.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
End Class
End Namespace
