' Holds the instance state of one part of a partial Windows Forms form class. It declares scalar
' fields for codes, amounts, counts and texts, one class-level SqlDataReader, several DataTable
' fields, and the Friend WithEvents controls the form shows. None of the fields has an
' initializer, so each starts at its type's default until assigned: numbers at zero, Boolean at
' False, and String, DataTable, reader and control fields at Nothing. Every value here is shared
' by any member of the class that reads or writes it, and it lasts for the life of the form
' instance.
Imports System.Data.SqlClient
Imports SentVentasPunto

Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    Dim campo_clave_tablas1 As String
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    ''' <summary>
    ''' In VB.NET every name in a multi-name Dim takes the type after As, so Color1 and Color2 are
    ''' both String. The same rule gives cotizacion, cotizacion1 and cotizacion2 the type TxtMoneda,
    ''' and every name on each other multi-name line its line's type.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' VB.NET names are case-insensitive, so a new member spelled linea or LINEA would clash with
    ''' Linea. The Labels Linea1 through Linea6 further down are separate controls and have no link
    ''' to this Integer.
    ''' </summary>
    Dim Linea, Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' At class level an open reader keeps its connection occupied until it is closed. Without
    ''' multiple active result sets, no other command can run on that connection while dr is open.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Starts as False and keeps whatever value it last got, across any number of calls, until the
    ''' form instance is gone.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Long in VB.NET is 64-bit, so codes up to 9,223,372,036,854,775,807 fit. Integer fields such
    ''' as NumeroAnterior and lineaCobro are 32-bit and overflow past 2,147,483,647.
    ''' </summary>
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim precioventalista As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim cuentacuota As Long
    ''' <summary>
    ''' fechaPV, minimafecha, vencimientotar and the Fecha field hold text, not dates. Comparing two
    ''' of them therefore orders by characters, so "10" sorts before "9" because the character 1
    ''' comes before 9.
    ''' </summary>
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim canDecimalesLimiteCredito As Integer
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
    ''' <summary>
    ''' These DataTable fields start as Nothing. Reading Rows or Columns on one before it is
    ''' assigned raises NullReferenceException.
    ''' </summary>
    Dim dtFormaCobro As DataTable
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    Dim codCliente, codVenta, codForCobro, codBanco, codEstado, codTarjeta As Long
    Dim Fecha, Moneda, Cliente, Venta, FormaCobro, Banco, Cheque, Librador, TipoTarjeta, Tarjeta, NumComprobante As String
    Dim NumNotaCredito As String
    ''' <summary>
    ''' cuotas is an Integer, while cantidadcuotas and cantidadcuotasTar are Decimal. CInt on a
    ''' Decimal rounds half to even, so 2.5 gives 2 and 3.5 gives 4. A value above 2,147,483,647
    ''' raises OverflowException.
    ''' </summary>
    Dim cuotas As Integer
    ''' <summary>
    ''' Decimal keeps base-10 digits exactly, so 0.1 + 0.2 gives 0.3 with no binary rounding error.
    ''' A result beyond about 7.9E28 raises OverflowException, and division by zero raises
    ''' DivideByZeroException instead of giving infinity.
    ''' </summary>
    Dim importeIngresado, importeTotal As Decimal
    Dim diferencia, vuelto, importeAuxiliar As Decimal
    Dim importeCobro, aux As Decimal
    Dim canDecimalesRedondeo As Integer
    Dim canDecimalesFormaCobro As Integer
    Dim lineaCobro As Integer
    Dim men As String
    Dim puerto As String
    Dim auxtipocomprobante As Long
    Dim dtcodigo As DataTable
    Dim cantidadcuotasTar As Decimal
    Dim frecuenciaTar As Decimal
    Dim diasVencimientoTar As Integer
    Dim codclientetarjeta As Long
    Dim vencimientotar As String
    Dim EstadoAnulado As Long
    Dim ActuaFactura As Long
    Dim FctNueva As String
    Dim FctNueva1 As String
    Dim Cont1111 As Long

    ''' <summary>
    ''' IContainer extends IDisposable, and disposing the container disposes each component that was
    ''' added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new object to one moves any Handles-clause
    ''' handlers from the old object to the new one. Assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Despite its name, TextBox4 is a Label. It shows text but takes no typing and cannot receive
    ''' keyboard focus.
    ''' </summary>
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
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
    ''' <summary>
    ''' One ToolTip component can serve any number of controls. Each control's text is registered on
    ''' the ToolTip through SetToolTip, not set on the control itself.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A PictureBox is not selectable, so Tab or a click never gives these images keyboard focus.
    ''' They react to the mouse or to code only.
    ''' </summary>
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
    ''' This is the older DataGrid type, not DataGridView. Its visible columns are shaped through
    ''' DataGridTableStyle objects rather than a Columns collection.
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
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons exclude each other only within the same parent container. rbCotizacion1Venta
    ''' and rbCotizacion2Venta switch each other off only if they share a parent, and the Compra
    ''' pair declared later follows the same rule.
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
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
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
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' A TextBox accepts up to 32,767 characters by default, whether typed or pasted. Longer text
    ''' needs a larger MaxLength.
    ''' </summary>
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox

End Class
End Namespace
