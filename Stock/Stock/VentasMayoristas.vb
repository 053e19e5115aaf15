' Declares the instance state of a Windows Forms form whose class body is split across partial
' files, with no methods in this part. Plain fields hold lookup tables, a data set, a database
' reader, a background task, monetary and count values and status flags, which the rest of the
' class reads and writes between events. Alongside them sit WithEvents references to text boxes,
' labels, buttons, pictures, panels, radio buttons, a check box, a numeric spinner, a grid and
' currency boxes. None of the declarations has an initializer, so each reference starts as
' Nothing, each number as zero and each Boolean as False until other code of the class assigns it.
Imports LaMarvin.Windows.Forms
Imports BD.Database
Imports System.Threading
Imports System.IO.Ports
Imports SentVentasMayoristas
Imports SentDetalleVentasMayoristas
Imports SentDetalleFormula
Imports SentFormula
Imports SentTipoTransacAfecta
Imports SentChofer
Imports SentMov
Imports TxtConta
Imports System.Drawing.Printing
Imports System.ComponentModel

Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form
    'representa el estado del comprobante electronico
    Dim estado As String
    Dim enviar_ruc As String
    ''' <summary>
    ''' The name resolves through the System.Threading import to System.Threading.Tasks.Task; it
    ''' stays Nothing until a task is assigned, so any status check on it must handle Nothing first.
    ''' </summary>
    Dim enviarComprobante As Threading.Tasks.Task
    Dim rucrequest As Boolean
    Dim rucestado As String
    Dim razonsocial As String
    ''' <summary>
    ''' Public, so code outside the form can read or reset this Integer, which starts at zero for
    ''' each new instance.
    ''' </summary>
    Public reintentoEnvios As Integer
    Dim lbl_estado As String
    Dim ruc_valido As Boolean
    ''' <summary>
    ''' Typed as String rather than a number, so arithmetic or comparisons on it need an explicit
    ''' conversion.
    ''' </summary>
    Dim cant_impresion As String

    ''' <summary>
    ''' Each of these DataTable fields is Nothing until assigned, and touching Rows or Columns
    ''' before that raises a NullReferenceException.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim detalleTransferencia As DataTable
    Dim dtDescripcion As DataTable
    Dim detPrecio As DataTable
    Dim detVentas As DataTable
    Dim detCobranza As DataTable
    Dim dtPresupuestoVenta As DataTable
    Dim dtEnvase As DataTable
    ''' <summary>
    ''' One shared reader field; a SqlDataReader keeps its connection occupied until it is closed,
    ''' so this field can hold only one open result set at a time.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim dtTDJRegalo As DataTable
    ''' <summary>
    ''' A single As clause applies to every name in the list, so Color1 and Color2 are both String.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Decimal keeps base-ten amounts exact, e.g. 0.1 + 0.2 gives exactly 0.3, which Double would
    ''' not; both values start at 0.
    ''' </summary>
    Dim LimiteCredito, saldo As Decimal
    Dim ClienteExento As Integer
    Dim diasVencimiento As Integer
    Dim precioventalista As Decimal
    Dim CargarFormaPago As Integer
    Dim PrecioSinIva As Decimal
    Dim actualizaDetalle As Boolean
    Dim codClienteAso As String


    ''' <summary>
    ''' Seven line counters with suffixes blank, 2, 3, 6, 7, 8 and 9, matching the suffixes of the
    ''' seven EstadoDetalle fields below one for one.
    ''' </summary>
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim Linea_3 As Integer
    Dim Linea_6 As Integer
    Dim Linea_7 As Integer
    Dim Linea_8 As Integer
    Dim Linea_9 As Integer

    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim EstadoDetalle3 As Integer
    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim EstadoDetalle8 As Integer
    Dim EstadoDetalle9 As Integer
    Dim ultimocosto As Decimal
    Dim ultimaLinea As Integer
    Dim conLineaDetalle As Integer
    Dim aux As String
    Dim codmoneda As Long
    ''' <summary>
    ''' All four names in this list are Decimal, since one As clause covers every name before it.
    ''' </summary>
    Dim cantidadcuotas, frecuencia, descuentogra, descuentoexe As Decimal
    Public RetornarPrioridad As Integer
    Dim codTransferencia As Long
    Dim productoDescuento As Boolean
    Dim canDecimales As Integer
    Dim codSucursalPertenece As Long
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive this control's events; assigning a new
    ''' object to the field detaches those handlers from the old one and attaches them to the new
    ''' one.
    ''' </summary>
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents Label51 As Label
    Friend WithEvents lblTransferencia As Label

    Dim dsEnvase As DataSet
    ''' <summary>
    ''' Both names are Public Integer fields, so other classes can set them directly on the form
    ''' instance.
    ''' </summary>
    Public lineaTrans, f10 As Integer
    Friend WithEvents Label53 As Label
    Dim CIUsa_chk As Boolean
    Friend WithEvents Label57 As Label
    Friend WithEvents btn_ReenvioVenta As Button
    Dim enFuncionamiento As Boolean
    Dim banlong12 As Integer

    ''' <summary>
    ''' Private container reference, Nothing until the class assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Despite its name this field is a Label, so members that exist only on TextBox, such as
    ''' SelectionStart, are not available on it.
    ''' </summary>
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
    ''' <summary>
    ''' Referenced by its full name even though the LaMarvin.Windows.Forms import would let the
    ''' short name resolve.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    ''' <summary>
    ''' TxtMoneda is both the namespace and the type name, which is why every one of these fields is
    ''' written with the doubled, qualified name.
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
    ''' <summary>
    ''' Radio buttons placed in the same parent container are mutually exclusive, so checking one
    ''' clears the other.
    ''' </summary>
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' A NumericUpDown exposes its Value as Decimal and rejects values outside its Minimum to
    ''' Maximum range.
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
    ''' A DataGrid rather than a DataGridView: it binds through DataSource and DataMember and
    ''' formats its columns through TableStyles.
    ''' </summary>
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
End Class
End Namespace
