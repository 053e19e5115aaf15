' Declares the state of a Windows Forms form in the Stock namespace: ten DataTable fields, Integer
' and Decimal working values, String values, a shared SqlDataReader, a byte buffer with a
' MemoryStream, and the controls the designer places on the form. The class is Partial, so its
' declaration can span several source files, and every member declared here is visible to all of
' them. No field has an initializer, so each reference field starts as Nothing and each numeric
' field as zero until code assigns it.
Imports System.Data.SqlClient
Imports Funcion.Funcion

Imports System.IO

Namespace Stock
Partial Public Class VentasPresupuesto
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Class-level Dim fields are Private; each table stays Nothing until one is created or
    ''' assigned, so reading Rows or Columns before that raises a NullReferenceException.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim detPrecio As DataTable
    Dim detVentas As DataTable
    Dim detCobranza As DataTable
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    Dim dtFormaCobro As DataTable
    Dim dtPresupuestoVenta As DataTable

    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Decimal holds base-10 values exactly, so adding 0.1 and 0.2 gives 0.3, not the
    ''' 0.30000000000000004 that Double arithmetic produces.
    ''' </summary>
    Dim LimiteCredito As Decimal
    Dim ClienteExento As Integer
    Dim diasVencimiento As Integer
    Dim precioventalista As Decimal
    Dim CargarFormaPago As Integer

    Dim PrecioSinIva As Decimal
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' Each Linea field has an EstadoDetalle field with the same suffix (none, 2, 3, 6, 7 and 8);
    ''' all twelve are Integer and start at 0.
    ''' </summary>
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

    Dim codmoneda As Long
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal

    'DECLARO VARIABLES PARA FORMA COBRO 
    Dim codForCobro As Long
    Dim codBanco As Long
    Dim codEstado As Long
    Dim codTarjeta As Long
    ''' <summary>
    ''' Fecha is a String, not a Date, so it carries no date check of its own; comparing two such
    ''' strings with &lt; orders them by characters, which follows date order only when the text
    ''' puts the year first.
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
    ''' <summary>
    ''' These Decimal totals begin at 0, so a sum built on them is correct without resetting them
    ''' first, but a later run reuses whatever value an earlier one left behind.
    ''' </summary>
    Dim importeIngresado As Decimal
    Dim importeTotal As Decimal
    Dim diferencia As Decimal
    Dim vuelto As Decimal
    Dim importeAuxiliar As Decimal
    Dim importeCobro As Decimal

    Dim aux As Decimal
    Dim canDecimales As Integer
    Dim canDecimalesRedondeo As Integer
    Dim canDecimalesFormaCobro As Integer
    Dim lineaCobro As Integer
    ''' <summary>
    ''' RetornarPrioridad is the only Public field declared here, so code outside the class can read
    ''' and set it; the Dim fields are Private, and the controls below are Friend.
    ''' </summary>
    Public RetornarPrioridad As Integer

    Dim productoDescuento As Boolean

    Dim puerto As String
    Dim listaprecio As Long
    Dim comision As Decimal
    ''' <summary>
    ''' minimafecha is also a String, so the same character-order rule as Fecha applies to any
    ''' comparison made with it.
    ''' </summary>
    Dim minimafecha As String

    Dim porcen As Decimal
    Dim totalsaldo As Decimal

    ''' <summary>
    ''' A single reader field is shared by all the class's code; a SqlConnection allows only one
    ''' open reader by default, so this one must be closed before another command runs on the same
    ''' connection.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' MemoryStream implements IDisposable, so a stream held in this field keeps its buffer alive
    ''' until it is disposed or the field is cleared.
    ''' </summary>
    Dim MemoryFile As MemoryStream
    Dim datos() As Byte
    Dim imagen As String
    Dim codventaBase As Long

    Dim codcompro As Long
    Dim numcompro As String
    Dim numero As String


    Dim MontoMiniCarga As Decimal

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this class handle these controls' events through Handles clauses;
    ''' assigning a new control to one of these fields moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    ''' <summary>
    ''' The TxtMoneda suffixes run from 1 to 27 but are declared out of order and skip 26, so a
    ''' control's number says nothing about its position or tab order.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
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
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal held between Minimum and Maximum, so it can be assigned to
    ''' the Decimal fields above without conversion.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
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
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid rather than DataGridView; it binds through
    ''' DataSource and DataMember, and its columns are shaped through TableStyles.
    ''' </summary>
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdCobro As System.Windows.Forms.Button

End Class
End Namespace
