' Declares the state held by a Windows Forms window: private fields of String, Integer, Long,
' Decimal, Boolean, DataTable and SqlDataReader types, plus Friend WithEvents references to its
' labels, text boxes, grids, buttons and panels. The fields live on the form instance rather than
' being passed as arguments, so a value one member stores stays visible to every later member
' until it is reassigned. Many number-like values are typed as String, so any arithmetic or
' ordering on them needs an explicit conversion first. The SqlClient import supplies the reader
' type used by one of the fields.
Imports System.Data.SqlClient
Imports System.Threading
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    'instancia de la interfaz

    'Formas de cobro

    Private vuelto As String
    ''' <summary>
    ''' Kept as text rather than Date, so comparing it with another date needs a parse first;
    ''' comparing the raw strings orders them character by character.
    ''' </summary>
    Private InicioValidezTimbrado As String
    Private Serie As String


    ''' <summary>
    ''' Both branch values below are plain strings, so an empty string and Nothing are distinct
    ''' states until something checks for both.
    ''' </summary>
    Private SucursalCobIP As String
    Private SucursalCobSucursal As String
    Private CodSucursal As String

    ''' <summary>
    ''' A DataTable field is Nothing until assigned, so reading its Rows before filling it raises
    ''' NullReferenceException.
    ''' </summary>
    Private dtMaq As DataTable


    ''' <summary>
    ''' A Boolean field starts as False on every new form instance.
    ''' </summary>
    Private cobrarmora As Boolean
    ''' <summary>
    ''' Having no As clause, this field is typed Object and starts as Nothing.
    ''' </summary>
    Private componentesmora

    Private dtenviocrreo As DataTable
    ''' <summary>
    ''' Integer fields such as this one start at 0 until a member sets them.
    ''' </summary>
    Private CargarFormaPago As Integer
    ''' <summary>
    ''' A class-level Dim is Private. Decimal keeps base-ten fractions exact, so a rate such as 0.1
    ''' multiplies without binary rounding error.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Private Linea As Integer
    Private Linea_2 As Integer
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until closed, so this shared reader must be closed
    ''' before another command runs on the same connection.
    ''' </summary>
    Private dr As SqlDataReader

    ''' <summary>
    ''' Starts as False, so it reads as not done until a member sets it.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    Private codmoneda As Long
    Private tipocliente As Long
    Private listaprecio As Long
    ''' <summary>
    ''' A class-level Dim is Private; the Integer starts at 0.
    ''' </summary>
    Dim ClienteExento As Integer
    Private NUMPRECIOLISTA As String
    Private precioventalista As Decimal
    Private precioventalistaActual As Decimal
    Private VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Private LimiteCredito As Decimal
    Private totalsaldo As Decimal
    Private ControlLimite As Integer
    Private ModificaPrecio As Integer
    Private StockNegativo As Integer
    ''' <summary>
    ''' Long holds values beyond the Integer limit of 2,147,483,647.
    ''' </summary>
    Private cuentacuota As Long
    Private fechaPV As String
    Private decimales As Integer
    Private canDecimales As Integer
    ''' <summary>
    ''' Held as String, so ordering numbers this way is textual, and leading zeros are kept rather
    ''' than dropped.
    ''' </summary>
    Private numero As String
    Private numeroParaCompararPqHaceDeOtraForma As String
    ''' <summary>
    ''' These range bounds are strings, so a direct comparison is character-wise: "10" &lt; "9" is
    ''' True as text although 10 &gt; 9 as numbers. Comparing same-length strings or converted
    ''' numbers avoids this.
    ''' </summary>
    Private DesdeRango As String
    Private HastaRango As String
    Private FechitaHastaValidezTimbrado As String
    ''' <summary>
    ''' Integer, so a count beyond 2,147,483,647 overflows on assignment.
    ''' </summary>
    Private NumeroAnterior As Integer
    Private Estado As Integer
    Private diasVencimiento As Integer
    ''' <summary>
    ''' Typed Decimal, so fractional values are allowed here.
    ''' </summary>
    Private cantidadcuotas As Decimal
    Private frecuencia As Decimal
    Private madre As String
    Private madretabla As String
    Private ultimafila As Integer
    Private m As Integer
    Private con As Integer
    Private ban As Integer
    Private tipoprecio As Integer
    ''' <summary>
    ''' The code is a Long while the matching number is text, so the two need different comparison
    ''' rules.
    ''' </summary>
    Private codcompro As Long
    Private numcompro As String
    Private diasPendientes As Integer
    Private minimafecha As String
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    Private porcen As Decimal
    ''' <summary>
    ''' Long, starting at 0 until assigned.
    ''' </summary>
    Private UsuarioVenta As Long
    Private nombrereport As String
    Private cotizacionMP As Decimal
    Private porcenComision As Decimal

    ''' <summary>
    ''' The Decimal fields below keep running and averaged amounts; being fields, their values carry
    ''' over between uses unless a member resets them to 0.
    ''' </summary>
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


    ''' <summary>
    ''' One total is Decimal and the next is a String, so moving a value between them needs a
    ''' conversion in each direction.
    ''' </summary>
    Private totalcheques As Decimal
    Private codestado As Long
    Private totalcobrado As Decimal
    Private totalcobrado2 As String
    ''' <summary>
    ''' Stored as text, so a numeric value must be converted before use as a number.
    ''' </summary>
    Private puerto As String
    Private etiquetaPesable As String
    Private CNescafe As String
    Private CBelen As String
    Private CGrano As String
    Private tipoCafe As String
    Private grCafe As String
    Private _ban As String
    ''' <summary>
    ''' The G, N and B groups each have eight String fields with the same suffix order, followed by
    ''' five Ag fields; all start as Nothing.
    ''' </summary>
    Private cCortoG As String
    Private cLargoG As String
    Private cCortadoG As String
    Private cCLG As String
    Private cCapuG As String
    Private cLecheG As String
    Private cChocoG As String
    Private cCocidoG As String
    Private cCortoN As String
    Private cLargoN As String
    Private cCortadoN As String
    Private cCLN As String
    Private cCapuN As String
    Private cLecheN As String
    Private cChocoN As String
    Private cCocidoN As String
    Private cCortoB As String
    Private cLargoB As String
    Private cCortadoB As String
    Private cCLB As String
    Private cCapuB As String
    Private cLecheB As String
    Private cChocoB As String
    Private cCocidoB As String
    Private cCafeNAg As String
    Private cCafeGAg As String
    Private cLecheAg As String
    Private cChocoAg As String
    Private cCocidoAg As String

    Private grNescafe As String
    Private grBelen As String
    Private grGrano As String
    ''' <summary>
    ''' Totals, costs and prices here are Strings, so each must be parsed before it is added or
    ''' compared numerically.
    ''' </summary>
    Private _Total As String
    Private _ulCosto As String
    Private _cosProm As String
    Private _PreGrano As String
    Private _PreNesc As String
    Private _PreBelen As String
    ''' <summary>
    ''' Nothing until assigned, like the other DataTable fields.
    ''' </summary>
    Private dtConta As DataTable
    Private _x As Integer
    Private _y As Integer
    Private Y As Integer
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this field; assigning a new instance detaches the
    ''' handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    ''' <summary>
    ''' More fields of the namespace-qualified TxtMoneda class, following the same WithEvents rule.
    ''' </summary>
    Friend WithEvents TxtMoneda54 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda55 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda56 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda57 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda58 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda59 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda60 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda53 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda66 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda67 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda68 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda69 As TxtMoneda.TxtMoneda
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label133 As System.Windows.Forms.Label
    ''' <summary>
    ''' Three similarly named comprobante text boxes are separate controls, and each holds its own
    ''' text.
    ''' </summary>
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents txtTipoComprobante0 As System.Windows.Forms.TextBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents txtTipoComprobante1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Each button below raises Click through any Handles clause bound to its field.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents TxtWhatsapp As System.Windows.Forms.TextBox
    Friend WithEvents Label162 As System.Windows.Forms.Label
    Friend WithEvents txtTipoComprobante As System.Windows.Forms.TextBox
    Friend WithEvents lblTipoComprobante As System.Windows.Forms.Label
    Friend WithEvents Label164 As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend makes these controls reachable from other code in the same assembly, not only from
    ''' this class.
    ''' </summary>
    Friend WithEvents txtRuc As System.Windows.Forms.TextBox
    Friend WithEvents lblCorreo As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnEnviar As System.Windows.Forms.Button
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents Label163 As System.Windows.Forms.Label
    Friend WithEvents Email As System.Windows.Forms.Label
    Friend WithEvents txtEmailSet As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The controls from here through the label below share the mora naming, and each keeps its own
    ''' state.
    ''' </summary>
    Friend WithEvents btncargarmora As System.Windows.Forms.Button
    Friend WithEvents panelmora As System.Windows.Forms.Panel
    Friend WithEvents TextBox52 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda207 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda206 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda205 As TxtMoneda.TxtMoneda
    Friend WithEvents btncancelarmora As System.Windows.Forms.Button
    Friend WithEvents btnconfirmarmora As System.Windows.Forms.Button
    ''' <summary>
    ''' This field is a DataGridView, while dgDetalle and DgCuotas below are the older DataGrid
    ''' control, so their column and row APIs differ.
    ''' </summary>
    Friend WithEvents dgdetallemora As System.Windows.Forms.DataGridView
    Friend WithEvents txtdescripcionmora As System.Windows.Forms.TextBox
    Friend WithEvents txtcodigomora As System.Windows.Forms.TextBox
    Friend WithEvents Label170 As System.Windows.Forms.Label
    Friend WithEvents Label169 As System.Windows.Forms.Label
    Friend WithEvents Label168 As System.Windows.Forms.Label
    Friend WithEvents Label167 As System.Windows.Forms.Label
    Friend WithEvents Label166 As System.Windows.Forms.Label
    Friend WithEvents Label165 As System.Windows.Forms.Label
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents txtbcocliente As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label172 As System.Windows.Forms.Label
    ''' <summary>
    ''' A class-level Dim is Private; the counter starts at 0.
    ''' </summary>
    Dim _Contador As Integer

    ''' <summary>
    ''' The IContainer type lets components be grouped and disposed together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' Typed by the namespace-qualified WinPopup class, and bound with WithEvents like the other
    ''' controls.
    ''' </summary>
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A single ToolTip can supply tips for many controls at once.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A DataGrid, unlike a DataGridView, shows rows through its DataSource and DataMember rather
    ''' than through a Rows collection.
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
    ''' Also a DataGrid, so it follows the same binding model as dgDetalle.
    ''' </summary>
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons uncheck one another only within the same parent container.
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
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents Label146 As System.Windows.Forms.Label
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents Label148 As System.Windows.Forms.Label
    Friend WithEvents Label150 As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckBox raises CheckedChanged each time its Checked value flips.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label114 As System.Windows.Forms.Label

End Class
End Namespace
