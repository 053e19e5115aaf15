' Declares the instance state and control references of a Windows Forms form in the Stock
' namespace. Because the class is Partial, these declarations merge at compile time with any other
' Partial VentasLX block into one class. The fields hold data tables, SQL data readers and numeric
' and string values shared by every member of the form, so one method can read what another stored
' earlier. None is initialized here, so each starts at its type's default until assigned.
Imports Funcion
Imports SentTransferencias
Imports SentCierreCaja
Imports System.Drawing.Printing
Imports BD
Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both DataTable fields start as Nothing, so code that reads their Rows or Columns throws
    ''' NullReferenceException unless a table has been assigned first.
    ''' </summary>
    Dim detallePedido As System.Data.DataTable
    Dim detPedidoNo As System.Data.DataTable
    Private CargarFormaPago As Integer
    ''' <summary>
    ''' At class level, Dim declares a Private field, so these fields are exactly as hidden as the
    ''' ones marked Private and the two keywords differ only in style.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed, so with three reader fields
    ''' each must be closed before another command runs on the same connection, unless that
    ''' connection allows multiple active result sets.
    ''' </summary>
    Dim dr As System.Data.SqlClient.SqlDataReader
    Dim dr2 As System.Data.SqlClient.SqlDataReader
    Dim dr3 As System.Data.SqlClient.SqlDataReader
    ''' <summary>
    ''' Starts False and, as a field, keeps its value between calls, so a check on it holds across
    ''' events of the same form instance.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim listaprecio As Long
    Dim ClienteExento As Integer
    ''' <summary>
    ''' Decimal keeps base-10 values exactly, so sums and comparisons of these fields avoid the
    ''' binary rounding a Double would add.
    ''' </summary>
    Private SaldoCtaCte As Decimal
    Dim NUMPRECIOLISTA As String
    Dim precioventalista As Decimal
    Dim precioventalistaActual As Decimal
    Private VencimientoFactura As Integer
    Private PorcientoDescuento As Decimal
    Private LimiteCredito As Decimal
    Private totalsaldo As Decimal
    Private ControlLimite As Integer
    Private ModificaPrecio As Integer
    Private StockNegativo As Integer
    Private cuentacuota As Long
    Private fechaPV As String
    Private decimales As Integer
    Private canDecimales As Integer
    ''' <summary>
    ''' String fields start as Nothing, so calling a member such as Length or Trim on one before it
    ''' is assigned throws NullReferenceException.
    ''' </summary>
    Private numero As String
    Private NumeroAnterior As Integer
    Private Estado As Integer
    Private diasVencimiento As Integer
    Private cantidadcuotas As Decimal
    Private frecuencia As Decimal
    Private madre As String
    Private madretabla As String
    Private ultimafila As Integer
    Private m As Integer
    Private con As Integer
    Private ban As Integer
    Private tipoprecio As Integer
    Private codcompro As Long
    Private numcompro As String
    Private diasPendientes As Integer
    Private minimafecha As String
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    Private porcen As Decimal
    Private UsuarioVenta As Long
    Private nombrereport As String
    Private cotizacionMP As Decimal
    Private porcenComision As Decimal
    Private ultimaLinea As Integer
    Private ultimocosto As Decimal
    Private sino As String
    Private candisponible As Decimal
    Private costopro As Decimal
    Private costoacumulado As Decimal
    Private costoahora As Decimal
    Private costoproorigen As Decimal
    Private comision As Decimal
    Private cantidadLineas As Integer
    Private promediocomision As Decimal
    Private men As String
    Private codSucursalPertenece As Long
    Private numSucursalPertenece As String
    Private totalcheques As Decimal
    Private codestado As Long
    Private codventaBase As Long
    Private dif As Decimal
    Private porcentajeDescuentopromo As String
    Private _asd As String
    Private nrotran As String
    Private obs As String
    Private ii As Integer
    Private aux As Integer
    Private costo As Integer
    Private costopp As Integer
    Private c As Integer
    Private pendiente As Decimal
    Private clientecredito As Integer
    Private bloqueado As Integer
    Private codpresuX As Integer
    Private dtDetalleTransferencia As Data.DataTable
    Private puerto As String
    Private recalculo As Decimal
    Private dtCantidad As Data.DataTable
    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    ''' <remarks></remarks>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly. WithEvents means
    ''' that assigning a new instance to the field detaches Handles-bound handlers from the old
    ''' instance and attaches them to the new one.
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
    ''' DataGrid is the older Windows Forms grid, not DataGridView, so code written for DataGridView
    ''' does not carry over to it.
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like every control field here, it stays Nothing until an instance is assigned, so handlers
    ''' bound to it with Handles cannot fire before that assignment.
    ''' </summary>
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox

End Class
End Namespace
