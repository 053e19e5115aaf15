' Declares the state of the DebitosMod window in the Stock namespace: class-level fields for
' data-access helpers, in-memory DataTables and DataSets, numeric and text working values, and the
' controls the form shows. Every field here is shared by all methods of the class, and none has an
' initializer, so each starts at its type default (Nothing, 0 or False) until some code assigns
' it. The Partial keyword lets this declaration merge with any other declaration of DebitosMod in
' the namespace into one class. The Imports lines that name classes (Funcion.Funcion, Fecha.Fecha
' and others) bring those classes' shared members into scope without qualification, and
' System.Drawing.Color lets color names such as Red be written without the Color prefix.
Imports Funcion.Funcion
Imports Fecha.Fecha
Imports TxtMoneda
Imports System.Drawing.Color
Imports sentSaldoCliente.SaldoCliente
Imports System.Data.SqlClient
Imports SentMaquinas.MaquinaCliente
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports SentIva.IVA
Imports LaMarvin.Windows.Forms

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form
#Region "Declaracion de DataGrids y DataTables"
    ''' <summary>
    ''' Holds a Funcion.Funcion instance; it is Nothing until assigned, so calling an instance
    ''' member through it before then raises a NullReferenceException.
    ''' </summary>
    Private sentFuncion As Funcion.Funcion
    Private sentfuncion2 As Funcion.Cadenas
    ''' <summary>
    ''' At class level, Dim gives Private access, the same as the explicit Private on the
    ''' surrounding helper fields.
    ''' </summary>
    Dim sentVentas As SentVentas.Ventas
    Dim sentIva As SentIva.IVA
    Dim SentSaldoCliente As SentSaldoCliente.SaldoCliente
    Private sentautorizacion As SentAutorizacion.Autorizacion
    Private sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Each variable on this line carries its own As DataTable clause, and all four start as
    ''' Nothing, so a table must be created or assigned before its Rows or Columns are read.
    ''' </summary>
    Dim dtFormaCobro As DataTable, dtCheque As DataTable, dtTarjeta As DataTable, dtNotaCredito As DataTable
    Dim vuelto As String
    ''' <summary>
    ''' Mixes two DataTables and a SentMaquinas.MaquinaCliente helper on one line. Each keeps the
    ''' type in its own As clause.
    ''' </summary>
    Dim dtMaquina As DataTable, dtMaq As DataTable, SentMaquinaDetalle As SentMaquinas.MaquinaCliente

    ''' <summary>
    ''' Has no As clause, so its type is Object, and member calls on it are resolved late, at run
    ''' time, rather than checked when compiling.
    ''' </summary>
    Dim myDataSet2
    Dim detVentas As DataTable
    Dim detCobranza As DataTable
    Dim detPrecio As DataTable
    Dim detRemision As DataTable
    Dim CargarFormaPago As Integer
#End Region

    ''' <summary>
    ''' Decimal keeps base-10 values exact: 0.1D + 0.2D equals 0.3D, whereas the same sum in Double
    ''' gives 0.30000000000000004. This matters for percentage and amount fields like this one.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String, Color2 As String
    Dim Linea As Integer, Linea_2 As Integer
    Dim EstadoDetalle As Integer, EstadoDetalle2 As Integer
    ''' <summary>
    ''' Starts as False, like the other Boolean fields here, including TablesAlreadyAdded.
    ''' </summary>
    Dim CargarDatos As Boolean
    Dim dsRecorrer As DataSet
    Dim dsMoverVentas As DataSet
    ''' <summary>
    ''' While a SqlDataReader is open, its SqlConnection cannot run another command unless
    ''' MultipleActiveResultSets is enabled, so the reader held here must be closed before that
    ''' connection is reused.
    ''' </summary>
    Dim dr As SqlDataReader

    ''' <summary>
    ''' Because the field is WithEvents, any Handles clause bound to it follows whichever DataGrid
    ''' is assigned. Assigning a new grid moves the handlers to it, and assigning Nothing detaches
    ''' them.
    ''' </summary>
    Friend WithEvents myDataGrid As DataGrid
    Friend WithEvents mydatagrid2 As DataGrid
    ''' <summary>
    ''' Long is 64-bit. Converting a Decimal into these fields rounds half to even, so CLng(2.5)
    ''' gives 2 and CLng(3.5) gives 4.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean, codmoneda As Long, tipocliente As Long, listaprecio As Long, ClienteExento As Integer
    ''' <summary>
    ''' NUMPRECIOLISTA is text while the two price fields beside it are Decimal, so moving a value
    ''' between them needs an explicit or implicit conversion.
    ''' </summary>
    Dim NUMPRECIOLISTA As String, precioventalista As Decimal, precioventalistaActual As Decimal
    Dim VencimientoFactura As Integer, PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal, totalsaldo As Decimal, ControlLimite As Integer
    Dim ModificaPrecio As Integer, StockNegativo As Integer
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' A String keeps leading zeros that an Integer drops: "0012" stays four characters, while 12
    ''' does not. That is a difference between numero and NumeroAnterior when they are compared or
    ''' converted.
    ''' </summary>
    Dim numero As String, NumeroAnterior As Integer, Estado As Integer
    Dim diasVencimiento As Integer, cantidadcuotas As Decimal, frecuencia As Decimal
    Dim madre As String, madretabla As String, detVentas2 As DataTable
    Dim ultimafila As Integer
    ''' <summary>
    ''' txtPrecio is declared without WithEvents, so no Handles clause can refer to it; its events
    ''' can be wired only with AddHandler.
    ''' </summary>
    Dim m As Integer, con As Integer, ban As Integer, txtPrecio As TxtMoneda.TxtMoneda
    Dim tipoprecio As Integer, codcompro As Long, numcompro As String
    Dim diasPendientes As Integer
    Dim minimafecha As String
    Dim autorizavenci As Long, autorizalimi As Long
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    Dim porcen As Decimal
    Dim UsuarioVenta As Long
    ''' <summary>
    ''' Like txtPrecio, this plain TextBox field cannot appear in a Handles clause, and it starts as
    ''' Nothing.
    ''' </summary>
    Dim estadotxt As TextBox
    Dim nombrereport As String
    Dim cotizacionMP As Decimal
    Dim activotxt As TextBox
    Dim porcenComision As Decimal

    Dim TablaIva As DataTable
    Dim dsIva2 As DataSet
    Dim TablaDescuento As DataTable
    Dim dsDescuento As DataSet
    Dim ultimaLinea As Integer
    Dim ultimocosto As Decimal
    Dim sino As String

    Dim candisponible As Decimal
    Dim costopro As Decimal
    Dim costoacumulado As Decimal, costoahora As Decimal
    Dim costoproorigen As Decimal
    Dim comision As Decimal

    Dim cantidadLineas As Integer
    Dim promediocomision As Decimal

    Dim men As String
    Dim codSucursalPertenece As Long, numSucursalPertenece As String
    Dim totalcheques As Decimal

    Dim codestado As Long
    Dim totalcobrado As Decimal, totalcobrado2 As String

    Dim puerto As String, etiquetaPesable As String
    ''' <summary>
    ''' Each String field here starts as Nothing rather than as text. Len(Nothing) returns 0 and
    ''' Nothing &amp; "x" gives "x", but calling .Length or .Trim on an unassigned field throws.
    ''' </summary>
    Dim CNescafe As String, CBelen As String, CGrano As String, tipoCafe As String, grCafe As String, _ban As String
    Dim cCortoG As String, cLargoG As String, cCortadoG As String, cCLG As String
    Dim cCapuG As String, cLecheG As String, cChocoG As String, cCocidoG As String
    Dim cCortoN As String, cLargoN As String, cCortadoN As String, cCLN As String
    Dim cCapuN As String, cLecheN As String, cChocoN As String, cCocidoN As String
    Dim cCortoB As String, cLargoB As String, cCortadoB As String, cCLB As String
    Dim cCapuB As String, cLecheB As String, cChocoB As String, cCocidoB As String
    Dim cCafeNAg As String, cCafeGAg As String, cLecheAg As String, cChocoAg As String, cCocidoAg As String
    Dim grNescafe As String, grBelen As String, grGrano As String
    Dim _Total As String, _ulCosto As String, _cosProm As String
    Dim _PreGrano As String, _PreNesc As String, _PreBelen As String, _iva As String
    Dim dtConta As DataTable
    ''' <summary>
    ''' Visual Basic names ignore case, so Y and y would be the same identifier; Y differs from _y
    ''' only through the leading underscore.
    ''' </summary>
    Dim _x As Integer, _y As Integer, Y As Integer
    ''' <summary>
    ''' These controls are declared WithEvents outside the designer region, so handlers can bind to
    ''' them with Handles clauses just as they can to the designer-declared controls.
    ''' </summary>
    Friend WithEvents TxtMoneda61 As TxtMoneda.TxtMoneda
    Friend WithEvents Label160 As System.Windows.Forms.Label
    Friend WithEvents Label159 As System.Windows.Forms.Label
    Friend WithEvents Label161 As System.Windows.Forms.Label
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread through the message loop, and only
    ''' while Enabled is True, at the Interval given in milliseconds.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TxtMoneda192 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda191 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda190 As TxtMoneda.TxtMoneda

    Dim _Contador As Integer
    Dim INGRESO As String

    ''' <summary>
    ''' A second, independent timer; enabling or stopping one has no effect on the other.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    ''' <summary>
    ''' RadioButtons that share a parent container clear each other automatically when AutoCheck is
    ''' on, so checking this button unchecks any sibling in the same container.
    ''' </summary>
    Friend WithEvents rbDeposito As System.Windows.Forms.RadioButton
    Friend WithEvents TxtWhatsapp As System.Windows.Forms.TextBox
    Friend WithEvents Label162 As System.Windows.Forms.Label

    Dim FCOBRO As String
#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly, not only from
    ''' within this form.
    ''' </summary>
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
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid control. It shows whatever DataTable or DataSet is
    ''' bound to it, and it shares its type with myDataGrid and mydatagrid2.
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
    ''' <summary>
    ''' TxtMoneda.TxtMoneda controls are declared WithEvents like the standard TextBoxes, so their
    ''' events can be handled through Handles clauses.
    ''' </summary>
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblPedido As System.Windows.Forms.Label
    Friend WithEvents lblDescripSuc As System.Windows.Forms.Label
    Friend WithEvents txtNumSucursal As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents ConsultaCli As System.Windows.Forms.Button
    Friend WithEvents ConsultaPro As System.Windows.Forms.Button
    Friend WithEvents cmdPedido As System.Windows.Forms.Button
    Friend WithEvents cmdImpBorrador As System.Windows.Forms.Button
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents TextBox44 As System.Windows.Forms.TextBox
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents Label146 As System.Windows.Forms.Label
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents Label148 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents Label149 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The radio buttons here clear each other automatically only if they sit in the same parent
    ''' container.
    ''' </summary>
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The field type is written in full as Fecha.Fecha. The Imports Fecha.Fecha line at the top
    ''' brings only that class's shared members into scope, so it does not shorten the type name
    ''' here.
    ''' </summary>
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Label150 As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckBox starts unchecked unless its Checked property is set, and toggling it raises
    ''' CheckedChanged, which can be handled here because the field is WithEvents.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label158 As System.Windows.Forms.Label
    Friend WithEvents Label157 As System.Windows.Forms.Label
    Friend WithEvents Label156 As System.Windows.Forms.Label
    Friend WithEvents Label155 As System.Windows.Forms.Label
    ''' <summary>
    ''' These TxtMoneda controls are numbered out of order. The numbers in the names say nothing
    ''' about screen position or tab order.
    ''' </summary>
    Friend WithEvents TxtMoneda181 As TxtMoneda.TxtMoneda
    Friend WithEvents Label154 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda182 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda179 As TxtMoneda.TxtMoneda
    Friend WithEvents Label153 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda180 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda156 As TxtMoneda.TxtMoneda
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda157 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda154 As TxtMoneda.TxtMoneda
    Friend WithEvents Label151 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda155 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox49 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox48 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox47 As System.Windows.Forms.TextBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
#End Region

End Class
End Namespace
