' Declares the fields of a partial Windows Forms form class in the stock namespace. These include
' read-only helper objects from the Funcion and Sent* libraries, DataTable and DataSet holders, a
' SqlDataReader, numeric and string working values, and the form's WithEvents controls. Because
' the class is partial, each field here is state shared by every part of PresupuestoVentaDolar, so
' renaming or retyping one affects all of them.
Imports System.Data.SqlClient
Imports Funcion

Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form

#Region "DECLARACION"
    ''' <summary>
    ''' ReadOnly means these references can be assigned only where declared or in a constructor. The
    ''' objects they point to can still change their own state.
    ''' </summary>
    Private ReadOnly sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' Unlike its neighbours, sentfuncion2 is not ReadOnly, so any part of the class may replace it
    ''' at any time.
    ''' </summary>
    Private sentfuncion2 As Funcion.Cadenas
    Private ReadOnly sentPresupuestoVenta As SentPresupuestoVenta.PresupuestoVenta
    Private ReadOnly sentIva As SentIva.Iva
    Private ReadOnly SentSaldoCliente As SentSaldoCliente.SaldoCliente
    Private ReadOnly sentdetpc As SentDetallePc.DetPc
    Private ReadOnly SentVentas As SentVentas.Ventas

    ''' <summary>
    ''' Both names are typed Object, so member access on them is late bound and a wrong member or
    ''' type shows up only at run time.
    ''' </summary>
    Private myDataSet, myDataSet2 As Object
    Private detPresupuestoVentas As DataTable
    Private detCobranza As DataTable
    Private detPrecio As DataTable
    Private CargarFormaPago As Integer
    Private porcentaje_Iva As Decimal
    ''' <summary>
    ''' Color1 and Color2 both take String from the single As clause.
    ''' </summary>
    Private Color1, Color2 As String
    Private Linea As Integer
    Private Linea_2 As Integer
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer
    Private CargarDatos As Boolean
    Private dsRecorrer As DataSet
    Private dsMoverPresupuestoVentas As DataSet
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed. Unless the connection allows
    ''' multiple active result sets, a reader kept in this shared field must be closed before
    ''' another command runs on that connection.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' WithEvents lets methods bind to these grids' events through Handles clauses. Assigning a new
    ''' grid to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Private TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' codmoneda, tipocliente and cuentacuota are Long, while most counters here are Integer.
    ''' Storing a Long above 2,147,483,647 into one of the Integer fields throws an overflow.
    ''' </summary>
    Private codmoneda As Long
    Private tipocliente As Long
    Private tipoPrecio As Integer
    ''' <summary>
    ''' Money values are Decimal, which avoids the binary rounding of Double. For example, 0.1 + 0.2
    ''' is exactly 0.3 in Decimal.
    ''' </summary>
    Private precioventalista As Decimal
    Private ultimocostociva As Decimal
    Private preciofinal As Decimal
    Private VencimientoFactura As Integer
    Private PorcientoDescuento As Decimal
    Private LimiteCredito As Decimal
    Private totalsaldo As Decimal
    Private ControlLimite As Integer
    Private ModificaPrecio As Integer
    Private StockNegativo As Integer
    Private cuentacuota As Long
    ''' <summary>
    ''' fechaPV and numero hold text, so comparing them is a string comparison: "10" sorts before
    ''' "9".
    ''' </summary>
    Private fechaPV As String
    Private decimales As Integer
    Private canDecimales As Integer
    Private numero As String
    Private NumeroAnterior As Integer
    Private diasVencimiento As Integer
    Private Estado As Integer
    Private existePXsucursal As Boolean
    Private cantidadcuotas As Decimal
    Private frecuencia As Decimal
    ''' <summary>
    ''' madre and madretabla are both String from the shared As clause.
    ''' </summary>
    Private madre, madretabla As String
    Private detPresupuestoVentas2 As DataTable
    Private ultimafila As Integer

    Private ivaprueba As Decimal
    Private m As Integer
    Private con As Integer
    Private ban As Integer

    '**************************************************************
    Private ReadOnly txtPrecio As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' estadotxt is not WithEvents, so it cannot appear in a Handles clause. Any event on it needs
    ''' AddHandler, and being ReadOnly it can only be created in a constructor.
    ''' </summary>
    Private ReadOnly estadotxt As TextBox

    Private porcen As Decimal
    Private cotizacionMP As Decimal
    Private TablaIva As DataTable
    Private dsIva2 As DataSet

    Private TablaDescuento As DataTable
    Private dsDescuento As DataSet
    Private sino As String
    Private ultimocosto As Decimal
    Private sinodesc As String
    Private ruc As String
    Private cedula As String
    Private direccion1 As String
    Private chequerechazado As String
    Private chequenodepositado As String
    Private implx As String
    ''' <summary>
    ''' These two check boxes sit among the working fields but are WithEvents, so they behave like
    ''' the controls declared below.
    ''' </summary>
    Friend WithEvents cb_remision As CheckBox
    Friend WithEvents ChkAnticipo As CheckBox
    ''' <summary>
    ''' A ReadOnly Integer keeps its default of 0 unless a constructor assigns it.
    ''' </summary>
    Private ReadOnly tipoventaneta As Integer

#End Region

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents txtFocus As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Nuevo2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents Copiar2 As PictureBox
    Friend WithEvents Zoom2 As PictureBox
    Friend WithEvents Copiar1 As PictureBox
    Friend WithEvents Zoom1 As PictureBox
    Friend WithEvents Nuevo1 As PictureBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents rbCotizacion1Venta As RadioButton
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents rbCotizacion2Venta As RadioButton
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
    Friend WithEvents Panel2 As Panel
    ''' <summary>
    ''' Each navigation and edit button is WithEvents, so its Click can be bound with a Handles
    ''' clause anywhere in the partial class.
    ''' </summary>
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdUltimo As Button
    Friend WithEvents cmdSiguiente As Button
    Friend WithEvents cmdAnterior As Button
    Friend WithEvents Label28 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents rbCotizacion1Compra As RadioButton
    Friend WithEvents rbCotizacion2Compra As RadioButton
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TextBox16 As TextBox
    ''' <summary>
    ''' TxtMonedaTemp shares the TxtMoneda.TxtMoneda type with the numbered TxtMoneda fields, but it
    ''' is a separate control instance.
    ''' </summary>
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda

End Class
End Namespace
