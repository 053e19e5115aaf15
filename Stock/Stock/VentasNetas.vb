' Declares the per-instance state of a partial Windows Forms form: plain fields for amounts,
' percentages, codes, counters and strings, plus WithEvents references to its labels, text boxes,
' picture boxes, group boxes, panel and grid. No methods appear here, so every field keeps its
' language default until assigned. The Imports let members of System.Data.SqlClient,
' MetroFramework and the listed modules be used without qualification.
Imports Funcion.Cadenas
Imports MetroFramework
Imports System.Data.SqlClient
Imports SentVentas.Ventas
Imports SentIva.Iva
Imports SentAutorizacion.Autorizacion
Imports SentSaldoCliente.SaldoCliente


Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A new instance starts with every numeric field at zero and every String field at Nothing, so
    ''' any read before assignment sees those defaults.
    ''' </summary>
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' In VB.NET a single As clause after a comma list gives every name that type, so all four here
    ''' are Integer; the grouped declarations further down follow the same rule.
    ''' </summary>
    Dim Linea, Linea_2, EstadoDetalle, EstadoDetalle2 As Integer
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy. It has to be closed before another command
    ''' runs on that connection, unless MARS is enabled on the connection.
    ''' </summary>
    Dim dr As SqlDataReader


#Region " Código generado por el Diseñador de Windows Forms "


#End Region
    ''' <summary>
    ''' Starts False for every new instance of the form.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Long in VB.NET is 64-bit, so this and the other Long codes can hold values beyond the 32-bit
    ''' Integer range.
    ''' </summary>
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim precioventalista As Decimal
    Dim ultimocostociva As Decimal
    Dim preciofinal As Decimal
    Dim VencimientoFactura As Integer
    ''' <summary>
    ''' All three are Decimal, so amounts and percentages keep exact base-ten values. For example,
    ''' 0.1 + 0.2 gives exactly 0.3 rather than a binary approximation.
    ''' </summary>
    Dim PorcientoDescuento, LimiteCredito, totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String
    Dim NumeroAnterior, Estado, diasVencimiento As Integer
    ''' <summary>
    ''' These two are Decimal rather than Integer, so they can hold fractional values such as 1.5
    ''' without rounding.
    ''' </summary>
    Dim cantidadcuotas, frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim ultimafila, m, con, ban As Integer
    Dim tipoprecio As Integer
    ''' <summary>
    ''' codcompro is a numeric Long while numcompro is a String, so numcompro keeps leading zeros
    ''' exactly as assigned, for example "0012" stays four characters.
    ''' </summary>
    Dim codcompro As Long
    Dim numcompro As String
    Dim diasPendientes As Integer
    Dim minimafecha As String
    Dim descuentogra, descuentoexe, porcen As Decimal
    Dim UsuarioVenta As Long
    Dim nombrereport As String
    Dim cotizacionMP As Decimal
    Dim porcenComision As Decimal
    Dim ultimaLinea As Integer
    Dim ultimocosto As Decimal
    Dim costopro As Decimal
    Dim sino As String
    Dim candisponible As Decimal
    Dim rango1, rango2, ultimo_nro As String
    Dim comparar As Integer
    Dim ultimoinventario As String
    ''' <summary>
    ''' All four start as Nothing, so concatenation with &amp; still works (Nothing &amp; "x" gives
    ''' "x"), but calling a member such as Length before assignment throws NullReferenceException.
    ''' </summary>
    Dim ruc, cedula, dirCliente, telCliente As String
    Dim chequerechazado As String
    Dim chequenodepositado As String
    Dim Timbrado, iniciovigencia, finvigencia As String
    Dim preciobrutociva As Decimal
    Dim precionetociva As Decimal
    Dim preciobrutosiva As Decimal
    Dim precionetosiva As Decimal
    ''' <summary>
    ''' WithEvents lets methods bind to these controls through Handles clauses, and assigning
    ''' another control to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Label44 As Label
    Friend WithEvents TextBox26 As TextBox
    Friend WithEvents Label48 As Label

    ''' <summary>
    ''' Unlike the Friend control fields, this container is Private, so code outside the class
    ''' cannot reach it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As TextBox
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
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    ''' <summary>
    ''' dgDetalle is the older Windows Forms DataGrid rather than DataGridView, so its API
    ''' (TableStyles, CurrentRowIndex) differs from DataGridView's.
    ''' </summary>
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents Linea5 As Label
    Friend WithEvents Linea3 As Label
    Friend WithEvents Linea4 As Label
    Friend WithEvents Linea6 As Label
    Friend WithEvents Linea1 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
End Class
End Namespace
