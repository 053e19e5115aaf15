' Declares the state of a Windows Forms sales form: private fields for values that the form reads
' and tracks, plus the labels, text boxes, picture boxes, grids and panel it shows. The imports
' bring in SQL Server data access, Crystal Reports viewing, report engine and shared types, and
' printing support for the form's code. Every control and the myDataGrid field are declared
' WithEvents, so handlers written with Handles clauses receive their events. Until assigned, the
' numeric fields hold zero, the Boolean holds False, and the String and reader fields hold
' Nothing.
Imports SentDetallePc.DetPc
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.Resources
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports BD.datos
Imports System.Drawing.Printing

Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form


    'Declaraciones necesarias
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps this and the other Decimal fields below in exact base-ten arithmetic, so sums
    ''' and percentages computed from them carry no binary rounding error.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' One reader is kept at form level; ADO.NET allows only one open SqlDataReader per connection
    ''' unless multiple active result sets are enabled, so it has to be closed before another
    ''' command runs on the same connection.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new grid to it moves every Handles-bound
    ''' handler to the new instance, and assigning Nothing detaches them.
    ''' </summary>
    Dim WithEvents myDataGrid As System.Windows.Forms.DataGrid 'La red
    ''' <summary>
    ''' Starts False, the Boolean default, until the form's code sets it.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim precioventalista As Decimal
    Dim ultimocostociva As Decimal
    Dim preciofinal As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim cuentacuota As Long
    ''' <summary>
    ''' Held as String rather than Date, so it is Nothing, not a date value, until assigned.
    ''' </summary>
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String
    Dim NumeroAnterior As Integer
    Dim Estado As Integer
    Dim diasVencimiento As Integer
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    Dim tipoprecio As Integer
    Dim codcompro As Long
    Dim numcompro As String
    Dim diasPendientes As Integer
    ''' <summary>
    ''' Like fechaPV, this date-like value is text and starts as Nothing.
    ''' </summary>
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
    Dim costopro As Decimal
    Dim sino As String
    Dim candisponible As Decimal
    Dim rango1 As String
    Dim rango2 As String
    Dim ultimo_nro As String
    Dim comparar As Integer
    Dim ultimoinventario As String
    Dim ruc As String
    Dim cedula As String
    Dim dirCliente As String
    Dim telCliente As String
    Dim chequerechazado As String
    Dim chequenodepositado As String
    ''' <summary>
    ''' The promotion bounds are Strings as well, so nothing orders them as dates unless they are
    ''' converted first.
    ''' </summary>
    Dim iniciopromo As String
    Dim finpromo As String
    Dim codtipocliente As Long

    ''' <summary>
    ''' Timbrado and its two vigencia bounds are text fields that stay Nothing until filled.
    ''' </summary>
    Dim Timbrado As String
    Dim iniciovigencia As String
    Dim finvigencia As String

    'Fecha: 03/06/2024 COMENTARIO: Agregado el Control 
    Friend WithEvents Label44 As Label
    ''' <summary>
    ''' Friend with WithEvents, like the controls below, so it can be reached from the same assembly
    ''' and bound by Handles clauses.
    ''' </summary>
    Friend WithEvents TextBox26 As TextBox
    Friend WithEvents Label48 As Label
    'FIN COMENTARIO

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from anywhere in the same assembly, not only from this
    ''' form.
    ''' </summary>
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
    ''' <summary>
    ''' The Private WithEvents controls from here to Nuevo1 can be reached only inside this class,
    ''' unlike the Friend controls around them.
    ''' </summary>
    Private WithEvents WinPopup1 As WinPopup.WinPopup
    Private WithEvents txtFocus As System.Windows.Forms.TextBox
    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Private WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Private WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Private WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Private WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Private WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Private WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Private WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Private WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Private WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A second DataGrid, separate from the myDataGrid field, and visible to the assembly because
    ''' it is Friend.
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' Private like txtFocus, so only this class can reach it.
    ''' </summary>
    Private WithEvents textfocus2 As System.Windows.Forms.TextBox

End Class
End Namespace
