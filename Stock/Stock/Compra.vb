' Declares, in one part of the partial Windows Forms class Compra, the form's private working
' state and the controls placed by the designer. The state comes in groups: six DataTables
' declared in one list next to six Linea and six EstadoDetalle Integer fields, further tables,
' Decimal amounts, Integer digit counts, String and Long codes, Boolean flags, and three TxtMoneda
' references without WithEvents. The designer region then declares each control as a Friend
' WithEvents field, so Handles-clause wiring and access from the rest of the assembly both depend
' on those declarations. The SqlClient import lets code in this file name types such as
' SqlConnection and SqlCommand without their namespace.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Compra
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A class-level Dim is Private, so nothing outside Compra can read or set the state declared
    ''' from here down to the designer region.
    ''' </summary>
    Dim SentRangoComprobanteDetalle As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' VB names ignore case, so sentCompras and SentCompras are the same identifier. Inside an
    ''' expression in this class, that name binds to this field rather than to anything else called
    ''' SentCompras. Like the field above, it stays Nothing until it is assigned.
    ''' </summary>
    Dim sentCompras As SentCompras.Compras
    ''' <summary>
    ''' In VB.NET a single As clause types every name in the list, so Color1 and Color2 are both
    ''' String. The same holds for the six DataTables, the six Linea counters and the six
    ''' EstadoDetalle values below, so none of them is an untyped Object.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Every table here starts as Nothing. Any access before assignment throws a
    ''' NullReferenceException, so a table must be created before it is bound to a grid or has rows
    ''' added.
    ''' </summary>
    Dim detCompra, detPaganza, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detprecio As DataTable
    ''' <summary>
    ''' When a DataTable is bound to a grid, the grid follows the table's DefaultView. Rows added to
    ''' or removed from the table then appear in the grid without rebinding, while assigning a new
    ''' table to the field leaves the grid showing the old one until it is bound again.
    ''' </summary>
    Dim dtCodigo, dtDescripcion, dtDatos As DataTable
    ''' <summary>
    ''' Decimal stores base-ten fractions exactly, so rates, costs and amounts kept in these fields
    ''' avoid the binary rounding error Double would add. For example, 0.1 + 0.2 gives exactly 0.3.
    ''' Arithmetic past about 7.9E28 throws an OverflowException instead of wrapping.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    ''' <summary>
    ''' VB checks Integer overflow by default, so adding 1 to a counter that holds 2,147,483,647
    ''' throws an OverflowException instead of wrapping to a negative number. All six counters start
    ''' at 0.
    ''' </summary>
    Dim Linea, Linea_2, Linea_3, Linea_4, Linea_5, Linea_6 As Integer
    ''' <summary>
    ''' Each field is a plain Integer rather than an Enum, so any Integer value can be stored in it.
    ''' Before any assignment, each one reads as 0.
    ''' </summary>
    Dim EstadoDetalle, EstadoDetalle2, EstadoDetalle3, EstadoDetalle4, EstadoDetalle5, EstadoDetalle6 As Integer
    ''' <summary>
    ''' These hold counts of decimal places. If one is passed as the digit count to Math.Round on a
    ''' Decimal, it must lie between 0 and 28, or the call throws an ArgumentOutOfRangeException.
    ''' </summary>
    Dim decimales As Integer
    ''' <summary>
    ''' Math.Round on a Decimal rounds halves to the even digit by default, so with a digit count of
    ''' 0 the value 2.5D becomes 2 and 3.5D becomes 4. A different rule needs an explicit
    ''' MidpointRounding argument.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' A Decimal field starts at 0D, so a read before any assignment returns zero rather than
    ''' failing.
    ''' </summary>
    Dim ultimoC As Decimal
    ''' <summary>
    ''' A Boolean field starts False, so any test of it sees False until some code sets it.
    ''' </summary>
    Dim CargarDatos As Boolean
    ''' <summary>
    ''' A Decimal keeps its scale: 1.50D and 1.5D compare as equal, but ToString gives "1.50" for
    ''' the first and "1.5" for the second.
    ''' </summary>
    Dim costoppUltimo As Decimal
    ''' <summary>
    ''' These four tables are declared one per line, outside the earlier list of six, and like those
    ''' they start as Nothing.
    ''' </summary>
    Dim detFormaPago As DataTable
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    ''' <summary>
    ''' A Long is 64 bits wide, so an Integer widens into it implicitly. Converting a Decimal with
    ''' CLng rounds halves to even, so CLng(2.5D) gives 2 and CLng(3.5D) gives 4.
    ''' </summary>
    Dim codmoneda As Long
    ''' <summary>
    ''' A String compared with = in VB uses the Option Compare setting of the file, which is binary
    ''' unless it is set otherwise, so "ARS" and "ars" differ under the default.
    ''' </summary>
    Dim Moneda As String
    Dim aux As Decimal
    Dim importeAuxiliar As Decimal
    ''' <summary>
    ''' Starting at 0, this value, used as a digit count, rounds to whole units.
    ''' Decimal.Round(12.5D, 0, MidpointRounding.AwayFromZero) gives 13, while the default rule
    ''' gives 12.
    ''' </summary>
    Dim canDecimalesFormaPago As Integer
    Dim aceptar As Boolean
    ''' <summary>
    ''' Like codmoneda, this Long starts at 0, so a read before assignment yields 0 rather than
    ''' Nothing.
    ''' </summary>
    Dim codBanco As Long
    ''' <summary>
    ''' The string fields start as Nothing. VB's = operator treats Nothing as equal to an empty
    ''' string, but calling an instance method such as Trim or Length on one before it is assigned
    ''' throws a NullReferenceException.
    ''' </summary>
    Dim Banco As String
    Dim Cheque As String
    Dim Cuenta As String
    Dim CodTipoDebito As String
    Dim NumTipoDebito As String
    Dim CodTipoCheque As String
    Dim NumTipoCheque As String
    Dim Beneficiario As String
    ''' <summary>
    ''' This field holds a date as a String. Text comparison orders character by character, so "10"
    ''' sorts before "9". Date order needs a conversion such as CDate, whose result depends on the
    ''' current culture.
    ''' </summary>
    Dim Fecha As String
    Dim NumNotaCredito As String
    ''' <summary>
    ''' CodTarjeta and the other Long codes start at 0, so a stored 0 cannot be told apart from a
    ''' code never assigned.
    ''' </summary>
    Dim CodTarjeta As Long
    Dim TipoTarjeta As String
    Dim Tarjeta As String
    Dim CodTipoPago As Long
    Dim TipoPago As String
    ''' <summary>
    ''' These three fields lack WithEvents, so no Handles clause can target cotizacion1, cotizacion2
    ''' or importeFormaPago. Their events must be attached with AddHandler. They stay Nothing until
    ''' code assigns them, and reading a member before that throws a NullReferenceException.
    ''' </summary>
    Dim cotizacion1 As TxtMoneda.TxtMoneda
    Dim cotizacion2 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Because these fields are not WithEvents, reassigning one does not move handlers. Handlers
    ''' attached with AddHandler stay on the old control until RemoveHandler detaches them.
    ''' </summary>
    Dim importeFormaPago As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Decimal division keeps 28 significant digits, so 1D / 3D gives
    ''' 0.3333333333333333333333333333. Multiplying that by 3 gives 0.9999999999999999999999999999,
    ''' not 1, so such amounts may need rounding.
    ''' </summary>
    Dim importeIngresado As Decimal
    Dim importePago As Decimal
    Dim importeTotal As Decimal
    ''' <summary>
    ''' If used as digit counts for Math.Round, these two fields must stay between 0 and 28 as well.
    ''' </summary>
    Dim canDecimalesRedondeo As Integer
    Dim canDecimalesRedondeoFormaPago As Integer
    ''' <summary>
    ''' Starting at 0, this Integer is a valid DataTable row index only once the table holds at
    ''' least one row. Rows(0) on an empty table throws an IndexOutOfRangeException.
    ''' </summary>
    Dim lineaPago As Integer
    ''' <summary>
    ''' A Decimal carries its own sign, so a subtraction result may be negative. For example, 100D -
    ''' 120D gives -20D, and a test that expects a value of zero or more must check for that.
    ''' </summary>
    Dim diferencia As Decimal
    Dim vuelto As Decimal
    ''' <summary>
    ''' These four Boolean flags start False and change only when some code assigns them.
    ''' </summary>
    Dim modificarFormaPago As Boolean
    Dim modificarCheque As Boolean
    Dim modificarTarjeta As Boolean
    Dim modificarNotaCredito As Boolean
    ''' <summary>
    ''' This field is an Integer, not a Boolean. If it is set from a Boolean, VB turns True into -1
    ''' and False into 0, so a test for = 1 does not match a converted True.
    ''' </summary>
    Dim actualizarStock As Integer
    Dim CodDebito As Long
    ''' <summary>
    ''' CodDebito and CodigoDebito are separate fields, so a value stored in one is not seen through
    ''' the other.
    ''' </summary>
    Dim CodigoDebito As Long
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The Windows Forms Designer rewrites this region from the form layout, so hand edits made
    ''' here can be lost the next time the form is saved in the designer.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend exposes each control to all code in the same assembly. WithEvents turns each field
    ''' into a property that moves Handles-clause handlers to whatever control is assigned to it, so
    ''' replacing a control keeps its handlers attached. Renaming a control means renaming every
    ''' Handles clause that names it.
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
    ''' ToolTip is a component rather than a control. It sits in no Controls collection and shows
    ''' its text for other controls through SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DataGrid is the older grid control that DataGridView superseded. It shows a bound DataTable
    ''' through the table's DefaultView, and its CurrentRowIndex gives the selected row.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' ColorPicker comes from a separate library assembly, so the form builds only when that
    ''' assembly is referenced.
    ''' </summary>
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
    ''' TxtMoneda is a control type from another assembly, declared in this region like the standard
    ''' controls.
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
    ''' A NumericUpDown holds a Decimal Value clamped between Minimum and Maximum. Setting Value in
    ''' code outside that range throws an ArgumentOutOfRangeException instead of clamping.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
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
    Friend WithEvents dgOrdenCompra As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarOrden As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarOrden As System.Windows.Forms.Button
    Friend WithEvents cmdCancelarGasto As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarGasto As System.Windows.Forms.Button
    Friend WithEvents pbActualizarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarGasto As System.Windows.Forms.PictureBox
    Friend WithEvents pbActualizarGasto As System.Windows.Forms.PictureBox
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
    Friend WithEvents pbEliminarPorcentaje As System.Windows.Forms.PictureBox
    Friend WithEvents pbActualizarPorcentaje As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancelarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cmdConsulta As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' The type Fecha.Fecha shares its first name with the String field Fecha declared above, so
    ''' the qualified type name here depends on VB resolving As clauses to types and namespaces.
    ''' </summary>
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
    ''' A LinkLabel raises LinkClicked when its link area is clicked, and that event carries the
    ''' Link that was clicked, unlike a plain Click.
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
    ''' A TabControl shows one TabPage at a time. A control on a page that is not selected is not
    ''' visible, so Focus on it returns False until that page is selected.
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
    ''' The number in tabIndex3 keeps it apart from the TabIndex property every control has. A field
    ''' named exactly TabIndex would shadow that property, because VB ignores case.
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
    ''' Like dgDetalle, this grid shows whatever DataTable is bound to it, so a table stored in a
    ''' field appears here only after it is assigned to the grid's DataSource.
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
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A Friend WithEvents field can be read and replaced by any code in the assembly, so a control
    ''' assigned from outside this form still receives the form's Handles-clause handlers.
    ''' </summary>
    Friend WithEvents DataGrid2 As System.Windows.Forms.DataGrid
#End Region
End Class
End Namespace
