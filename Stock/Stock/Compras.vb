' Declares the state of the form Compras: money totals and a tax percentage kept as Decimal,
' decimal-place counts, payment-method details, a class-level data reader, and the controls the
' form shows. Every Dim field is private to the class and starts at its type default: 0 for
' numbers, False for Boolean, and Nothing for strings and objects, so code that reads a field
' before assigning it gets that default. The controls are Friend WithEvents fields, so handlers
' bound with Handles clauses follow whichever control instance a field currently holds.
Imports MetroFramework
Imports Funcion
Imports CrystalDecisions.CrystalReports.Engine
imports BD
imports APIShopping
Imports SentPC
Imports SentDetallePc
Imports SentVentas
Imports WinPopup
imports sentMantenimientoPrecio
imports SentInformes
Namespace stock
Partial Public Class Compras
    Inherits System.Windows.Forms.Form

    Dim CargarFormaPagovar As Integer
    ''' <summary>
    ''' Decimal keeps this rate and the totals below exact in base ten, so values such as 0.1 add up
    ''' without the binary rounding drift of Double.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    ''' <summary>
    ''' In VB.NET one As clause types every name before it, so Color1 and Color2 are both String;
    ''' the same holds for each multi-name Dim line in this class.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim Linea, Linea_2 As Integer
    Dim EstadoDetalle, EstadoDetalle2 As Integer
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed, so a reader left open in this
    ''' field blocks further commands on that connection unless the connection allows multiple
    ''' active result sets.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Private here means the same as the class-level Dim used elsewhere; this flag starts as
    ''' False.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim cuentacuota As Long
    ''' <summary>
    ''' Held as text rather than as a DateTime, so comparing two such values orders them by
    ''' characters, and date arithmetic needs a parse first.
    ''' </summary>
    Dim fechaPV As String
    ''' <summary>
    ''' These decimal-place counts start at 0, so rounding with one before it is set gives whole
    ''' numbers; for example, Math.Round(12.345D, 0) returns 12.
    ''' </summary>
    Dim decimales As Integer
    Dim candecimales As Integer
    Dim candecimalescosto As Integer
    Dim totaldescuento As Decimal
    Dim totaliva As Decimal
    Dim totalfactura As Decimal
    Dim ultimoC As Decimal
    Dim NumeroAnterior As Integer
    ''' <summary>
    ''' numero is text, while NumeroAnterior above is an Integer, so moving a value between them
    ''' needs a conversion, and text that is not a whole number fails when converted to Integer.
    ''' </summary>
    Dim numero As String
    Dim codcompro As Long
    Dim numcompro As String
    Dim costopro As Decimal
    Dim costoacumulado, costoahora, costoproorigen As Decimal
    Dim ultimoinventario As String
    Dim modificaCheque As String

    'Variables generales ------------------------------
    Dim Linea_3, Linea_4, Linea_5, Linea_6 As Integer
    ''' <summary>
    ''' These four state counters start at 0, like Linea_3 through Linea_6 on the line above, until
    ''' code assigns them.
    ''' </summary>
    Dim EstadoDetalle3, EstadoDetalle4, EstadoDetalle5, EstadoDetalle6 As Integer
    Dim Moneda As String
    Dim aux, importeAuxiliar As Decimal
    Dim canDecimalesFormaPago As Integer
    Dim codBanco As Long
    Dim Banco As String
    Dim Cheque As String
    Dim Cuenta As String
    Dim CodTipoDebito As String
    Dim NumTipoDebito As String
    Dim CodTipoCheque As String
    Dim NumTipoCheque As String
    Dim Beneficiario As String
    Dim Fecha As String
    Dim NumNotaCredito As String
    Dim CodTarjeta As Long
    Dim TipoTarjeta As String
    Dim Tarjeta As String
    Dim CodTipoPago As Long
    Dim TipoPago As String
    Dim importeIngresado As Decimal
    ''' <summary>
    ''' importePago and importeTotal share the Decimal type, so subtracting one from the other keeps
    ''' exact cents; for example, 100.00 minus 99.99 gives 0.01.
    ''' </summary>
    Dim importePago, importeTotal As Decimal
    Dim canDecimalesRedondeo As Integer
    Dim canDecimalesRedondeoFormaPago As Integer
    Dim lineaPago As Integer
    Dim diferencia, vuelto As Decimal
    Dim numCaja As String
    Dim numeroCaja As String

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets other code in the same assembly reach these controls, and WithEvents means that
    ''' assigning a new instance to a field moves its Handles-bound event handlers to that instance.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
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
    ''' <summary>
    ''' dgDetalle and dgFormaPago use the Windows Forms DataGrid rather than DataGridView, so their
    ''' column layout comes from the TableStyles collection rather than a Columns collection.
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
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
    ''' <summary>
    ''' Declared with the type TxtMoneda.TxtMoneda, like TxtMoneda17, TxtMoneda18, TxtMoneda20,
    ''' TxtMoneda26 and TxtMoneda30 below, so all six share one control type.
    ''' </summary>
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A control placed on the form can be reached by name and can receive Handles events only
    ''' through a field line like the ones in this list.
    ''' </summary>
    Friend WithEvents dgFormaPago As System.Windows.Forms.DataGrid
End Class
End Namespace
