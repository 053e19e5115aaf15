' Declares the fields of the partial Windows Forms class Ventas: data tables, a SQL data reader,
' many numeric, text and flag values, and the designer-created controls. Because the class is
' partial, every part of Ventas shares these fields, so a value one method writes is what the next
' method reads. Nothing here runs any logic; each field keeps its language default (0, False or
' Nothing) until code assigns it. Controls declared WithEvents can have handlers bound through
' Handles clauses, while the plain Private controls can only get handlers through AddHandler.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form
#Region "Declaracion de Variables"
    ''' <summary>
    ''' VB ignores case, so this field's name equals the namespace of its own type. Inside Ventas,
    ''' an unqualified use of that name in an expression binds to the field first, so the namespace
    ''' can only be reached with a Global. prefix. The same applies to sentPromocion on the next
    ''' line.
    ''' </summary>
    Private sentautorizacion As SentAutorizacion.Autorizacion
    Private sentPromocion As SentPromocion.Sentpromocion
    ''' <summary>
    ''' These DataTable fields start as Nothing. Each must be assigned a table before columns or
    ''' rows are touched, or a NullReferenceException follows.
    ''' </summary>
    Private dtFormaCobro As DataTable
    Private dtCheque As DataTable
    Private dtTarjeta As DataTable
    Private dtNotaCredito As DataTable
    ''' <summary>
    ''' At class level Dim means Private, so these fields behave like the Private ones around them.
    ''' A String field starts as Nothing, not as text, until it is assigned.
    ''' </summary>
    Dim vuelto As String
    ''' <summary>
    ''' With no As clause this field is typed Object, so member calls on it bind late at run time. A
    ''' misspelled member only fails when that line executes.
    ''' </summary>
    Private myDataSet3
    Dim detRemision As DataTable
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim Timbrado As String
    ''' <summary>
    ''' Date-like values here and in fechaPV and minimafecha are held as String. Comparing two of
    ''' them orders by characters, not by calendar date, so they must be parsed before any date
    ''' arithmetic or range check.
    ''' </summary>
    Dim fechainciovalidez As String
    Dim serie As String

    ''' <summary>
    ''' Being WithEvents, assigning a different grid to either field detaches handlers bound with
    ''' Handles from the old grid and attaches them to the new one. The names myDataGrid and
    ''' mydatagrid2 stay distinct despite VB ignoring case.
    ''' </summary>
    Friend WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' As an instance field this flag starts False for every new Ventas form, not once per
    ''' application run.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Long holds 64-bit values. Copying one into an Integer needs a narrowing conversion, which
    ''' throws OverflowException when the value lies outside the Integer range, because VB checks
    ''' integer overflow unless that check is turned off in the project.
    ''' </summary>
    Private codmoneda As Long
    Private tipocliente As Long
    Private listaprecio As Long
    Private ClienteExento As Integer
    Private EstadoCliente As Integer
    Private NUMPRECIOLISTA As String
    ''' <summary>
    ''' Decimal keeps base-10 amounts exactly, so a price of 0.1 adds up without binary drift.
    ''' Math.Round on a Decimal uses banker's rounding by default: 2.5 rounds to 2 and 3.5 rounds to
    ''' 4. Any Decimal arithmetic past its range throws OverflowException rather than wrapping.
    ''' </summary>
    Private precioventalista As Decimal
    Private precioventalistaActual As Decimal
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
    ''' While a SqlDataReader is open it keeps its connection busy. No other command can run on that
    ''' connection unless multiple active result sets are enabled, so the reader must be closed
    ''' before the connection is reused.
    ''' </summary>
    Private dr As SqlDataReader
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
    ''' <summary>
    ''' Declared without WithEvents, this control cannot use Handles clauses; any event wiring for
    ''' it has to go through AddHandler. It also stays Nothing until code creates it.
    ''' </summary>
    Private txtPrecio As TxtMoneda.TxtMoneda
    Private tipoprecio As Integer
    Private codcompro As Long
    Private numcompro As String
    Private diasPendientes As Integer
    Private minimafecha As String
    Private autorizavenci As Long
    Private autorizalimi As Long
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    Private porcen As Decimal
    Private UsuarioVenta As Long
    ''' <summary>
    ''' Like txtPrecio, these TextBox fields are plain Private references, not WithEvents. Until
    ''' assigned they are Nothing, so reading their Text first throws.
    ''' </summary>
    Private estadotxt As TextBox
    Private nombrereport As String
    Private cotizacionMP As Decimal
    Private activotxt As TextBox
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
    Private totalcobrado As Decimal
    Private numlinea As String
    ''' <summary>
    ''' These Boolean fields start False for each new form instance.
    ''' </summary>
    Private estadoPrecio As Boolean
    Private estadoStock As Boolean
    Private propesable As Boolean
    ''' <summary>
    ''' The leading underscore makes this a distinct identifier from Timbrado declared above, even
    ''' though VB ignores case.
    ''' </summary>
    Private _NroTimbrado As String
    Private tipocomproset As Long
    Private cantidadMinima As Decimal
    Private porcencantidad As Decimal
    Private porcenPromo As Decimal
    Private codPromocion As Long
    Private descuentoPromocion As Decimal
    ''' <summary>
    ''' This button is declared WithEvents in the variables region rather than the designer region.
    ''' It is still a Friend field that Handles clauses can bind to, and it is Nothing until
    ''' created.
    ''' </summary>
    Friend WithEvents cmdenviarmail As Button
    ''' <summary>
    ''' This table starts as Nothing like the other DataTable fields and needs a table assigned
    ''' before use.
    ''' </summary>
    Private detPromo As DataTable
#End Region

    ''' <summary>
    ''' Components added to this container can be released together by disposing the container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Every control below is Friend, so any code in the same assembly can read or replace it, and
    ''' WithEvents, so a replacement moves Handles-bound event handlers with it. The #Region lines
    ''' only group code in the editor and have no effect when compiling.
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
    ''' dgDetalle, like the other DataGrid fields, uses the Windows Forms DataGrid control, whose
    ''' events and binding model differ from DataGridView.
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
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The numbered TxtMoneda fields share one control type from the TxtMoneda namespace. Their
    ''' numbers follow no order in the declarations, so each must be found by name, not by position.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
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
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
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
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    ''' <summary>
    ''' The three TxtMonedaTemp fields use the same control type as the numbered TxtMoneda fields
    ''' but are declared apart from them.
    ''' </summary>
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' CheckBox1 is a vbWindowsUI.FlatCheckBox, not the standard Windows Forms CheckBox, so its
    ''' members and events come from that library.
    ''' </summary>
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Both color pickers come from the LaMarvin.Windows.Forms library. They are separate controls
    ''' from the Color1 and Color2 String fields declared in the variables region.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents ConsultaPro As System.Windows.Forms.Button
    Friend WithEvents ConsultaCli As System.Windows.Forms.Button
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdPedido As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents cmdImpBorrador As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblPedido As System.Windows.Forms.Label
    Friend WithEvents lblDescripSuc As System.Windows.Forms.Label
    ''' <summary>
    ''' txtNumSucursal is a standard TextBox declared WithEvents, so any Handles clause on it keeps
    ''' working if another TextBox is assigned to this field.
    ''' </summary>
    Friend WithEvents txtNumSucursal As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda

#End Region

End Class
End Namespace
