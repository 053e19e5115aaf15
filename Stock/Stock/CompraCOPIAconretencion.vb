' Declares, inside the Stock namespace, a Windows Forms form class made up only of fields:
' DataTables, Decimal amounts, Integer and Long counters and codes, String fields, Boolean and
' Byte flags, and the controls laid out on the form. With no initializers or methods here, every
' field starts at its type's default until some code assigns it: Nothing for tables, controls and
' strings, 0 for numbers, False for Boolean. Any code reading these fields has to cope with those
' defaults. Because the class is Partial, these declarations merge with any other Partial
' declaration of the same class into one type, so each member name must be unique across all of
' them.
Namespace Stock
Partial Public Class CompraCOPIAconretencion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    'variables miembro '
    Private SentRangoComprobanteDetalle As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' At class level Dim declares a Private field. Calling a member through this reference before
    ''' it is assigned throws NullReferenceException.
    ''' </summary>
    Dim sentCompras As SentCompras.Compras
    ''' <summary>
    ''' In VB.NET a single As clause types every name in its list, so Color1 and Color2 are both
    ''' String. The same holds for each multi-name Dim and Private line below.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Nine DataTable references, all Nothing at start. A grid bound to one of them has no rows to
    ''' show until a table is created and assigned.
    ''' </summary>
    Dim detCompra, detPaganza, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detprecio, dtCodigo, dtDescripcion, dtDatos As DataTable
    ''' <summary>
    ''' Decimal keeps base-10 digits exactly, so a percentage stored here multiplies amounts without
    ''' binary rounding drift. For example, 100.10 * 0.10 gives exactly 10.010.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    ''' <summary>
    ''' Twelve Integer fields, each 0 at start. Integer tops out at 2,147,483,647; with integer
    ''' overflow checks on, as in a default project, going past it throws OverflowException instead
    ''' of wrapping.
    ''' </summary>
    Dim Linea, Linea_2, Linea_3, Linea_4, Linea_5, Linea_6, EstadoDetalle, EstadoDetalle2, EstadoDetalle3, EstadoDetalle4, EstadoDetalle5, EstadoDetalle6 As Integer
    Dim decimales, candecimales As Integer
    ''' <summary>
    ''' Decimal fields like this one start at 0, so before assignment a read sees a zero amount
    ''' rather than an error.
    ''' </summary>
    Dim ultimoC As Decimal
    ''' <summary>
    ''' Starts False, so any branch guarded by this flag is skipped until something sets it True.
    ''' </summary>
    Dim CargarDatos As Boolean
    Dim costoppUltimo As Decimal
    ''' <summary>
    ''' Private written out gives the same access that Dim gives above. These five DataTables are
    ''' also Nothing until assigned.
    ''' </summary>
    Private detFormaPago, dtCheque, dtTarjeta, dtNotaCredito, dtRetencion As DataTable
    ''' <summary>
    ''' Long is 64-bit, so a code stored here can exceed Integer's 2,147,483,647 limit without
    ''' overflow.
    ''' </summary>
    Private codmoneda As Long
    Private Moneda As String
    ''' <summary>
    ''' Two Decimal fields in one clause; both begin at 0.
    ''' </summary>
    Private aux, importeAuxiliar As Decimal
    Private canDecimalesFormaPago As Integer
    Private aceptar As Boolean
    Private codBanco As Long
    ''' <summary>
    ''' Ten String fields, all Nothing at start. Concatenation with &amp; treats Nothing as an empty
    ''' string, but calling a String method on one of them, such as Trim, throws
    ''' NullReferenceException until it is assigned.
    ''' </summary>
    Private Banco, Cheque, Cuenta, CodTipoDebito, NumTipoDebito, CodTipoCheque, NumTipoCheque, Beneficiario, Fecha, NumNotaCredito As String
    Private CodTarjeta As Long
    Private TipoTarjeta, Tarjeta As String
    Private CodTipoPago As Long
    Private TipoPago As String
    ''' <summary>
    ''' Declared Private and without WithEvents, so no Handles clause can name these three TxtMoneda
    ''' fields. Events from whatever they refer to would have to be wired with AddHandler.
    ''' </summary>
    Private cotizacion1, cotizacion2, importeFormaPago As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Three Decimal amounts, each 0 until set. Decimal arithmetic on them stays exact to 28
    ''' significant digits.
    ''' </summary>
    Private importeIngresado, importePago, importeTotal As Decimal
    ''' <summary>
    ''' Three Integer fields in one clause, all starting at 0.
    ''' </summary>
    Private canDecimalesRedondeo, canDecimalesRedondeoFormaPago, lineaPago As Integer
    Private diferencia, vuelto As Decimal
    ''' <summary>
    ''' A Long paired with the String field below. The two are separate fields, so updating one
    ''' leaves the other unchanged.
    ''' </summary>
    Private NumCaja As Long
    Private NumeroCaja As String
    Private CodConcepto As Long
    Private NumConcepto, DesConcepto, NumeroEgreso As String
    ''' <summary>
    ''' Four Boolean flags that all start False.
    ''' </summary>
    Private modificarFormaPago, modificarCheque, modificarTarjeta, modificarNotaCredito As Boolean
    Private actualizarStock As Integer
    ''' <summary>
    ''' Three Long fields declared in one As clause.
    ''' </summary>
    Private CodDebito, CodigoDebito, TipoComprobante As Long
    ''' <summary>
    ''' Byte holds only 0 to 255. Converting a value outside that range into this field throws
    ''' OverflowException, and tests on it compare numbers, not True/False.
    ''' </summary>
    Private GenerarRetencion As Byte
    Private nrotimbrado1 As String
    Private validez As String
    ''' <summary>
    ''' Like GenerarRetencion, a Byte rather than a Boolean, so it starts at 0 and accepts only 0 to
    ''' 255.
    ''' </summary>
    Private TieneCheque As Byte
    Private tipocomproset As Long

    ''' <summary>
    ''' Friend WithEvents lets methods of this class handle the control's events with a Handles
    ''' clause. Assigning a new control to the field moves those handlers to the new control. Friend
    ''' makes the control reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ToolTip component shows hint text for a control after SetToolTip has been called for that
    ''' control.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid. It displays whatever is set as its DataSource,
    ''' such as a DataTable.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Unlike the three TxtMoneda fields declared Private above, these are WithEvents, so their
    ''' events can be handled with Handles clauses.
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
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' NumericUpDown exposes a Decimal Value kept between Minimum and Maximum, which default to 0
    ''' and 100. Setting Value outside that range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Button fields raise Click, which a Handles clause on this WithEvents field can pick up.
    ''' </summary>
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A second DataGrid. Each grid binds independently, so it shows nothing until it has its own
    ''' DataSource.
    ''' </summary>
    Friend WithEvents dgOrdenCompra As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarOrden As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarOrden As System.Windows.Forms.Button
    Friend WithEvents cmdCancelarGasto As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarGasto As System.Windows.Forms.Button
    Friend WithEvents pbActualizarOrdenCompra As PictureBox
    Friend WithEvents pbEliminarOrdenCompra As PictureBox
    Friend WithEvents pbEliminarGasto As PictureBox
    Friend WithEvents pbActualizarGasto As PictureBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents dgGastoCompra As System.Windows.Forms.DataGrid
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents dgPorcentajePrecio As System.Windows.Forms.DataGrid
    Friend WithEvents pbEliminarPorcentaje As PictureBox
    Friend WithEvents pbActualizarPorcentaje As PictureBox
    Friend WithEvents cmdCancelarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cmdConsulta As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link text is clicked, separate from the ordinary
    ''' Click event.
    ''' </summary>
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents btAceptarFp As System.Windows.Forms.Button
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents btCancelarFp As System.Windows.Forms.Button
    ''' <summary>
    ''' A TabControl shows only the TabPage objects added to its TabPages collection. Declaring
    ''' TabPage fields alone does not place them in it.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its name, this is a TextBox field, distinct from the TabIndex property that every
    ''' control has. The same applies to tabIndex4, tabIndex5 and tabIndex6.
    ''' </summary>
    Friend WithEvents tabIndex3 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents dgCheque As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents tabIndex4 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents dgTarjeta As System.Windows.Forms.DataGrid
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents tabIndex5 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents dgNotaCredito As System.Windows.Forms.DataGrid
    Friend WithEvents tabIndex6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    ''' <summary>
    ''' Another DataGrid, with the same rule: it shows rows only after a DataSource is set.
    ''' </summary>
    Friend WithEvents dgFormaPago As System.Windows.Forms.DataGrid
    Friend WithEvents cmdAceptaFormaPago As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents cmdEliminaFormaPago As System.Windows.Forms.Button
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda37 As TxtMoneda.TxtMoneda
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    ''' <summary>
    ''' DataGrid1 and DataGrid2 are separate grid fields, and each needs its own DataSource.
    ''' </summary>
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents DataGrid2 As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda38 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda40 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda41 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Six Button fields declared WithEvents, so each one's Click can be handled through a Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    'El Diseñador de Windows Forms requiere la siguiente declaración.
    Private components As System.ComponentModel.IContainer
#End Region

End Class
End Namespace
