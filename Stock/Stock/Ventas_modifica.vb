' Declares the per-instance state of a Windows Forms form: date values, decimal amounts, integer
' counters and codes, DataTable holders, a SqlDataReader, text fields for payment details, and the
' control fields declared WithEvents. Nothing shown assigns any of these fields, so each starts at
' its type's default: Nothing for String, DataTable and control fields, 0 for numeric fields, and
' False for Boolean. No field is Shared, so each open instance of the form keeps its own copies
' and two instances never see each other's values. The Imports line lets SqlDataReader be named
' without its System.Data.SqlClient prefix.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region "VariablesFecha"

    ''' <summary>
    ''' Date fields hold Date.MinValue (1 January of year 1) until assigned, not the current date.
    ''' </summary>
    Dim HOY As Date 'para tomar fecha
    ''' <summary>
    ''' Date is a value type, so it can never hold Nothing; assigning Nothing stores Date.MinValue
    ''' instead, so a test for an unset date has to compare against that value.
    ''' </summary>
    Dim FecValidez As Date
    ''' <summary>
    ''' validez is text while FecValidez is a Date; converting between them with CDate or Date.Parse
    ''' follows the current culture, so "03/04" can read as 3 April or as 4 March.
    ''' </summary>
    Dim validez As String
    Dim FECHA_temp As Date
    ''' <summary>
    ''' Subtracting FechaPeriodo1 from FechaPeriodo2 gives a TimeSpan, which is negative when the
    ''' second date is earlier; while both are unset the difference is zero.
    ''' </summary>
    Dim FechaPeriodo1 As Date
    Dim FechaPeriodo2 As Date
#End Region

#Region "VariablesClases"
#End Region

#Region "VariablesData"
#End Region

#Region "VariablesVarias"
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' DataTable fields start as Nothing, so reading Rows or Columns from dtCodigo or dtDescripcion
    ''' before a table is assigned throws NullReferenceException.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Decimal keeps amounts and rates in base 10, so a value such as 0.1 adds without binary
    ''' rounding drift. It holds 0 until set.
    ''' </summary>
    Dim LimiteCredito As Decimal
    ''' <summary>
    ''' An Integer rather than a Boolean, so CBool turns any nonzero value into True, not only 1;
    ''' both 2 and -1 read as True.
    ''' </summary>
    Dim ClienteExento As Integer
    Dim diasVencimiento As Integer
    Dim precioventalista As Decimal
    Dim CargarFormaPago As Integer
    Dim PrecioSinIva As Decimal
    ''' <summary>
    ''' A Boolean field starts False, so any test of it made before it is assigned takes the False
    ''' branch.
    ''' </summary>
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' Integer tops out at 2,147,483,647. Fields declared Long, such as CodLineaTarjeta, reach
    ''' 9,223,372,036,854,775,807, so a Long value copied into one of these can overflow.
    ''' </summary>
    Dim Linea_3 As Integer
    ''' <summary>
    ''' Linea, Linea_2, Linea_3, Linea_6 and Linea_7 are separate Integer fields that each start at
    ''' 0; they are unrelated to the Label controls Linea1 to Linea6 declared further down, whose
    ''' names differ only by the underscore.
    ''' </summary>
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim Linea_6 As Integer
    Dim Linea_7 As Integer
    ''' <summary>
    ''' EstadoDetalle, EstadoDetalle2, EstadoDetalle3, EstadoDetalle6 and EstadoDetalle7 all start
    ''' at 0, so a value of 0 cannot tell an unset state apart from one set to 0.
    ''' </summary>
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim EstadoDetalle3 As Integer
    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim CuatroPrimero As String
    Dim CuatroUltimo As String
    ''' <summary>
    ''' Decimal arithmetic throws OverflowException beyond about 7.9 × 10^28 instead of wrapping
    ''' around, and it rounds results to at most 28 decimal places.
    ''' </summary>
    Dim CantidadAux As Decimal
    Dim CantidadAux1 As Decimal
    Dim CodTpy As Long
    Dim CodProducto As Long
    ''' <summary>
    ''' This is a String, while CantidadAux and CantidadAux1 are Decimal, so it must be converted
    ''' before any arithmetic with them.
    ''' </summary>
    Dim cantidad As String
    Dim NumTpy As String
    ''' <summary>
    ''' CodigProducto and CodProducto are two distinct Long fields; writing one leaves the other
    ''' unchanged.
    ''' </summary>
    Dim CodigProducto As Long
    ''' <summary>
    ''' Rango1 and Rango2 are text, so a string comparison puts "10" before "9"; ordering them by
    ''' number requires converting them first.
    ''' </summary>
    Dim Rango1 As String
    Dim Rango2 As String
#End Region

#Region "FormularioOriginal(CrearFactura)"

    ''' <summary>
    ''' A SqlDataReader holds its connection until it is closed. Unless the connection enables MARS,
    ''' no other command can run on that connection while this reader is open.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim codmoneda As Long
    Dim totalsaldo As Decimal
    ''' <summary>
    ''' When used as the digit count for Math.Round on a Decimal, the value must lie between 0 and
    ''' 28, or ArgumentOutOfRangeException is thrown; the default midpoint rule rounds to even, so
    ''' 2.345 rounded to 2 digits gives 2.34 and 2.355 gives 2.36.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Decimal rather than an integer type, so a fractional count such as 2.5 is stored without
    ''' error.
    ''' </summary>
    Dim cantidadcuotas As Decimal
    Dim cuentacuota As Long
    Dim Estado As Integer
    Dim fechaPV As String
    ''' <summary>
    ''' Private gives the same access that a plain Dim gives a class field.
    ''' </summary>
    Private decimales As Integer
    Dim frecuencia As Decimal
    'Usadas para la grilla mydatagrid
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    Dim nombrereport As String
    Dim numcompro As String
    'VARIABLES USADAS PARA EL COBRO
    Dim canDecimalesFormaCobro As Integer
    Dim dtFormaCobro As DataTable
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    ''' <summary>
    ''' These Long codes start at 0, so a code of 0 looks the same as one that was never assigned.
    ''' </summary>
    Dim codForCobro As Long
    Dim codBanco As Long
    Dim codEstado As Long
    Dim codTarjeta As Long
    ''' <summary>
    ''' Holds a String, not a Date, so comparing two such values orders them as text rather than by
    ''' date.
    ''' </summary>
    Dim Fecha As String
    Dim Moneda As String
    Dim FormaCobro As String
    Dim Banco As String
    Dim Cheque As String
    Dim Librador As String
    Dim TipoTarjeta As String
    Dim Tarjeta As String
    Dim NumNotaCredito As String

    Dim importeIngresado As Decimal
    Dim importeTotal As Decimal
    ''' <summary>
    ''' Decimal subtraction keeps the larger scale of its two operands, so 100.00 minus 87.5 gives
    ''' 12.50, and ToString shows the trailing zero.
    ''' </summary>
    Dim diferencia As Decimal
    Dim vuelto As Decimal
    Dim importeAuxiliar As Decimal
    Dim importeCobro As Decimal
    Dim aux As Decimal
    Dim canDecimalesRedondeo As Integer
    Dim lineaCobro As Integer
    Dim codcomprobante As Long

#End Region

    Dim NROCEL As String
    ''' <summary>
    ''' String fields start as Nothing, so calling a method such as Trim on one before it is
    ''' assigned throws NullReferenceException.
    ''' </summary>
    Dim CodVentaModificar As String

#Region " Código generado por el Diseñador de Windows Forms "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning another control to one of
    ''' these fields moves its handlers to the new instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' One ToolTip component can hold tips for any number of controls, each set by calling
    ''' SetToolTip on this field.
    ''' </summary>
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
    ''' DataGrid is the older Windows Forms grid, distinct from DataGridView; it shows a DataTable
    ''' through DataSource and takes its column layout from TableStyles, and the same applies to
    ''' DgCuotas and dgFormaCobro.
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
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons in the same container clear each other automatically when one is checked, so
    ''' the container each button sits in decides which ones exclude each other.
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
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal kept between Minimum and Maximum, which default to 0 and
    ''' 100; assigning a value outside that range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' btCancelar and btAceptar are separate controls from cmdCancelar, and each button raises its
    ''' own Click event.
    ''' </summary>
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cmdCobro As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' TabControl1 shows one TabPage at a time; controls on a page that is not shown still exist
    ''' and keep their values.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgFormaCobro As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
#End Region

End Class
End Namespace
