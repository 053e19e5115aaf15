' Declares the per-instance state of a Windows Forms form in the stock namespace, as one part of a
' partial class whose parts the compiler joins into a single type. Private scalar fields keep
' numeric, text and flag values that the class's methods can share between calls for as long as
' the form lives. Each field starts at its type default: zero for numbers, False for Boolean, and
' Nothing for strings and object references. Friend WithEvents fields hold the form's controls, so
' methods of the class can attach to their events with Handles clauses, and other code in the same
' assembly can reach them. Option Strict Off lets assignments between these fields narrow
' implicitly instead of failing to compile. For example, a Decimal 2.5 stored into an Integer
' field becomes 2, because Visual Basic rounds halves to the even number.
Option Strict Off
Option Explicit On
Namespace stock
Partial Public Class VentasConsignacion
    Inherits System.Windows.Forms.Form

#Region "Variables de instancia"


    Private CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal holds base-10 fractions exactly, so a value such as 10.5 multiplied by a price
    ''' carries no binary rounding error.
    ''' </summary>
    Private porcentaje_Iva As Decimal

    ''' <summary>
    ''' One As clause types both names, so Color1 and Color2 are each String, and each starts as
    ''' Nothing.
    ''' </summary>
    Private Color1, Color2 As String
    ''' <summary>
    ''' As with the colours, one As clause makes Linea and Linea_2 both Integer, and both start at
    ''' 0.
    ''' </summary>
    Private Linea, Linea_2 As Integer

    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer

    ''' <summary>
    ''' This reader outlives any single method because it is a field. While it stays open, its
    ''' connection cannot run another command unless multiple active result sets are enabled, so it
    ''' must be closed before that connection is reused.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' Starts False for every new instance of the form. Because it is an instance field and not
    ''' Shared, two open copies of the form keep separate values.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean

    ''' <summary>
    ''' These Long fields are 64-bit. Under Option Strict Off, assigning one to an Integer compiles,
    ''' but it throws an OverflowException at run time if the value lies outside the Int32 range.
    ''' </summary>
    Private codmoneda As Long
    Private tipocliente As Long
    Private precioventalista As Decimal

    Private VencimientoFactura As Integer
    Private PorcientoDescuento As Decimal
    Private LimiteCredito As Decimal
    Private totalsaldo As Decimal
    Private ControlLimite As Integer
    Private ModificaPrecio As Integer
    Private StockNegativo As Integer
    Private cuentacuota As Long
    ''' <summary>
    ''' Held as text rather than Date, so any date comparison or arithmetic on it needs an explicit
    ''' conversion first. Text comparison orders "10" before "9".
    ''' </summary>
    Private fechaPV As String
    Private decimales As Integer
    Private candecimales As Integer
    Private numero As String
    Private NumeroAnterior As Integer
    Private Estado As Integer
    Private diasVencimiento As Integer

    ''' <summary>
    ''' Declared Decimal rather than Integer, so fractional values are kept exactly and are not
    ''' truncated when assigned.
    ''' </summary>
    Private cantidadcuotas As Decimal
    Private frecuencia As Decimal

    Private madre As String
    Private madretabla As String
    Private ultimafila As Integer
    Private m As Integer
    Private con As Integer
    Private ban As Integer

    ''' <summary>
    ''' These two rates are separate Decimal fields from porcentaje_Iva, so setting one does not
    ''' change the others.
    ''' </summary>
    Private PORIVA As Decimal
    Private COIVA As Decimal

    Private rango1 As String
    Private rango2 As String
    Private numtalle As String
    Private men As String
    Private tipoprecio As Integer

    Private cantidadLineas As Integer
    Private codcompro As Long
#End Region

    ''' <summary>
    ''' An IContainer can hold components so that disposing the container disposes all of them
    ''' together. It stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method in the class handle a control's events through a Handles clause.
    ''' Replacing the field's object moves those handlers to the new object automatically.
    ''' </summary>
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
    ''' <summary>
    ''' These two controls come from an external colour-picker library. Because they are WithEvents,
    ''' their events can be handled the same way as the built-in controls.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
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
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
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
    ''' <summary>
    ''' This field has the same TxtMoneda type as the numbered fields above and is declared
    ''' WithEvents like them.
    ''' </summary>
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
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label

End Class
End Namespace
