' Declares the state of the Windows Forms form VentasCobro. Its private fields hold text, integer,
' Long, Decimal and Boolean values, and the rest are references to the controls and components it
' holds. No field has an initializer, so each starts at its type's default until assigned: Nothing
' for strings and object references, 0 for numbers and False for Boolean. The controls are
' declared WithEvents, so handlers can attach through Handles clauses, and giving such a field a
' new object moves those handlers to it.
Imports SentVentas
Imports SentAutorizacion
Imports SentIva
Imports SentSaldoCliente
Imports SentCrystal.Seleccionar
Imports SentRangoComprobanteDetalle
Imports Stock.Funcion
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Data.SqlClient


Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level declares a Private field, and this one starts as Nothing, so any string
    ''' operation on it has to allow for Nothing until it is set.
    ''' </summary>
    Dim vuelto As String
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal stores base-10 values exactly, so a value such as 10.5 is kept without binary
    ''' rounding error. It starts at 0.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    ''' <summary>
    ''' Each name on a multi-name Dim takes its own As clause, so both of these are Strings that
    ''' start as Nothing.
    ''' </summary>
    Dim Color1 As String, Color2 As String
    Dim Linea As Integer, Linea_2 As Integer
    Dim EstadoDetalle As Integer, EstadoDetalle2 As Integer
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed. On a connection without
    ''' multiple active result sets, no other command can run while this reader is open, so it must
    ''' be closed before the connection is used again.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Long is a 64-bit integer, so these fields can hold values up to 9,223,372,036,854,775,807.
    ''' </summary>
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim listaprecio As Long
    Dim ClienteExento As Integer
    Dim NUMPRECIOLISTA As String
    Dim precioventalista As Decimal
    Dim precioventalistaActual As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim Clienteconf As Integer
    Dim cuentacuota As Long
    ''' <summary>
    ''' This is held as text rather than as a Date, so comparing or ordering two such values
    ''' compares characters, not calendar order, unless they are parsed first.
    ''' </summary>
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' numero is text while NumeroAnterior is an Integer, so moving a value between them needs a
    ''' conversion, and that conversion fails on non-numeric text.
    ''' </summary>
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

    Dim comision As Decimal
    Dim cantidadLineas As Integer
    Dim promediocomision As Decimal
    Dim men As String
    Dim codSucursalPertenece As Long
    Dim numSucursalPertenece As String
    Dim totalcheques As Decimal
    Dim codestado As Long
    Dim totalcobrado As Decimal
    ''' <summary>
    ''' This is a String counterpart to the Decimal above. Converting text to Decimal follows the
    ''' current culture's decimal separator, so "1,5" and "1.5" parse differently depending on
    ''' locale.
    ''' </summary>
    Dim totalcobrado2 As String
    Dim puerto As String
    Dim etiquetaPesable As String
    Dim condicioncontado As Integer
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    ''' <summary>
    ''' This Private field is the only one here with an underscore prefix, and it starts as Nothing.
    ''' </summary>
    Private _NroTimbrado As String
    ''' <summary>
    ''' An IContainer collects components so that disposing the container disposes each one it
    ''' holds. It stays Nothing until assigned.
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
    ''' DataGrid is the older Windows Forms grid. It shows whatever is set as its DataSource and
    ''' takes its column layout from its TableStyles collection.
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
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This second DataGrid is independent of dgDetalle, so its DataSource and TableStyles are set
    ''' separately.
    ''' </summary>
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' This is the first of sixteen fields of the TxtMoneda type, numbered 1 to 16. The numbering
    ''' runs in order except that NumericUpDown1 sits between 15 and 16.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With AutoCheck on, checking a RadioButton clears the others in the same parent container, so
    ''' the two radio buttons act as a pair only if they share a parent.
    ''' </summary>
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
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
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal and must stay within Minimum and Maximum, or setting it
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Nine command buttons follow, each declared WithEvents so that a Click handler can bind to it
    ''' through a Handles clause.
    ''' </summary>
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
End Class
End Namespace
