' Holds the form-level state and control references for a Windows Forms form whose fields cover
' invoicing ranges, pricing, credit, costing and payment totals. Because the fields are declared
' at class level, every method of the form reads and writes the same values, so a value set while
' handling one event persists into later ones until it is reassigned. Fields that are never
' assigned keep their type defaults: Nothing for strings, zero for numeric types and False for
' Boolean.
Imports CrystalDecisions.CrystalReports.Engine.ReportDocument
Imports System.Xml.Serialization

Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so only this class can reach them.
    ''' These seven are String, so any numeric use, such as comparing RangoDesde with RangoHasta,
    ''' requires an explicit conversion, and each starts as Nothing.
    ''' </summary>
    Dim SucursalIP As String
    Dim PuntoExpedicionIP As String
    Dim Serie As String
    Dim InicioValidez As String
    Dim NroTimbrado As String
    Dim RangoDesde As String
    Dim RangoHasta As String
    Dim validez As String

    Dim vuelto As String

    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' In VB.NET one As clause applies to every name in the list, so all four variables here are
    ''' Integer. The same holds for the multi-name declarations of Long and Decimal further down.
    ''' </summary>
    Dim Linea, Linea_2, EstadoDetalle, EstadoDetalle2 As Integer
    ''' <summary>
    ''' A data reader kept at form level stays open across method calls and ties up its connection
    ''' until it is closed, so only one reader can use that connection at a time.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' Starts as False, so the first check of this flag sees nothing added yet.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda, tipocliente, listaprecio As Long
    Dim ClienteExento As Integer
    Dim NUMPRECIOLISTA As String
    Dim precioventalista, precioventalistaActual As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento, LimiteCredito, totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio, StockNegativo As Integer
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales, canDecimales As Integer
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
    Dim minimafecha As String
    Dim descuentogra, descuentoexe As Decimal
    Dim porcen As Decimal
    Dim UsuarioVenta As Long
    Dim nombrereport As String
    Dim cotizacionMP As Decimal
    Dim porcenComision As Decimal
    Dim ultimaLinea As Integer
    Dim ultimocosto As Decimal
    Dim sino As String
    ''' <summary>
    ''' All five are Decimal. Decimal avoids the binary rounding that Double would add to cost
    ''' arithmetic, such as summing unit costs.
    ''' </summary>
    Dim candisponible, costopro, costoacumulado, costoahora, costoproorigen As Decimal
    Dim comision As Decimal
    Dim cantidadLineas As Integer
    Dim promediocomision As Decimal
    Dim men As String
    Dim codSucursalPertenece As Long
    Dim numSucursalPertenece As String
    Dim totalcheques As Decimal

    Dim codestado As Long
    Dim totalcobrado As Decimal
    Dim totalcobrado2 As String
    Dim puerto As String
    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses. Assigning
    ''' a different instance to a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents Label31 As Label
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label53 As Label
    Friend WithEvents txtSucursalCob As TextBox
    Friend WithEvents lblSucursalCob As Label
    Friend WithEvents btnEnviar As Button
    Friend WithEvents btnImprimir As Button

    Dim etiquetaPesable As String

    ''' <summary>
    ''' The component container that owns designer-created components, such as ToolTip1, is released
    ''' when the form is disposed.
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
    ''' This control is the older DataGrid, not DataGridView, so its rows come from a bound data
    ''' source rather than being added directly.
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
End Class
End Namespace
