' Declares the state and the controls of a Windows Forms form in the Stock namespace. Private
' fields hold dates, Decimal totals, Int32 counters, Byte and Long values, several DataTables and
' one SqlDataReader. None of them has an initializer, so each starts at its type default: Nothing,
' 0, False, or the minimum Date. The controls are Friend WithEvents fields, so any method in the
' class whose Handles clause names one of them is attached to that control's events.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports System.io
Imports clReportes
Imports System.Data.SqlServerCe
Imports Microsoft.Office.Interop

Imports System.Drawing.BitmapData
Imports System.Math
Imports System

Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form
    Private ExtracionCash As String
    ''' <summary>
    ''' Date is a value type, so this field holds the minimum Date (January 1 of year 1) rather than
    ''' Nothing until it is assigned; a check for an unset date has to compare against that value.
    ''' </summary>
    Private FECHAVAL As Date
    ''' <summary>
    ''' In Visual Basic, one As clause covers every name before it, so both FechaPeriodo1 and
    ''' FechaPeriodo2 are Date and both start at the minimum Date.
    ''' </summary>
    Private FechaPeriodo1, FechaPeriodo2 As Date
    Private HOY As Date
    Private FecValidez As Date
    Private validez As String
    ''' <summary>
    ''' Long fields such as this one start at 0, so reading one before it is assigned yields 0, not
    ''' an error.
    ''' </summary>
    Private ACTIVO As Long
    Private tim As String
    Private manejavenc As Long
    ''' <summary>
    ''' Reference-typed fields such as this DataTable are Nothing until assigned; reading Rows or
    ''' Columns before then throws a NullReferenceException.
    ''' </summary>
    Private dtTipoGasto As System.Data.DataTable
    Private CargarFormaPago As Int32
    ''' <summary>
    ''' Decimal keeps base-10 digits exactly, so a rate such as 0.1 multiplied by 100 gives exactly
    ''' 10, where Double arithmetic can leave a tiny binary remainder.
    ''' </summary>
    Private porcentaje_Iva As Decimal
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Linea through Linea_8 are eight separate Int32 fields that all start at 0; each must be set
    ''' on its own, because nothing here groups them into an array.
    ''' </summary>
    Private Linea As Int32
    Private Linea_2 As Int32
    Private Linea_3 As Int32
    Private Linea_4 As Int32
    Private Linea_5 As Int32
    Private Linea_6 As Int32
    Private Linea_7 As Int32
    Private Linea_8 As Int32
    ''' <summary>
    ''' EstadoDetalle through EstadoDetalle8 follow the same eight-field pattern as the Linea fields
    ''' and also start at 0.
    ''' </summary>
    Private EstadoDetalle As Int32
    Private EstadoDetalle2 As Int32
    Private EstadoDetalle3 As Int32
    Private EstadoDetalle4 As Int32
    Private EstadoDetalle5 As Int32
    Private EstadoDetalle6 As Int32
    Private EstadoDetalle7 As Int32
    Private EstadoDetalle8 As Int32
    ''' <summary>
    ''' This flag starts False and stays False until code sets it.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    Private codmoneda As Long
    Private cuentacuota As Long
    Private fechaPV As String
    ''' <summary>
    ''' decimales and candecimales are Integer, so a digit count stored in them has no fractional
    ''' part.
    ''' </summary>
    Private decimales As Integer
    Private candecimales As Integer
    ''' <summary>
    ''' These Decimal totals start at 0 and keep that value until assigned, so a sum built on them
    ''' starts from zero.
    ''' </summary>
    Private totaldescuento As Decimal
    Private totaliva As Decimal
    Private totalfactura As Decimal
    Private ultimoC As Decimal
    Private NumeroAnterior As Integer
    Private numero As String
    Private prod As Long
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until Close is called, so while this field holds
    ''' an open reader the same connection cannot run another command unless multiple active result
    ''' sets are enabled; close the current reader before assigning a new one here.
    ''' </summary>
    Private dr As SqlDataReader
    Private CuatroPrimero As String
    Private CuatroUltimo As String
    Private CantidadAux As Decimal
    Private costoppUltimo As Decimal
    Private actualizaDetalle As Boolean
    Private detFormaPago As DataTable
    Private dtCheque As DataTable
    Private dtTarjeta As DataTable
    Private dtNotaCredito As DataTable
    Private dtRetencion As DataTable
    Private timbradoRetencion As String
    ''' <summary>
    ''' Byte holds only 0 through 255; assigning a value outside that range raises an
    ''' OverflowException in checked Visual Basic arithmetic.
    ''' </summary>
    Private TipoUsuario As Byte
    Private TieneCheque As Byte
    Private GeneradoEnCaja As Byte
    ''' <summary>
    ''' A Long field, like codmoneda and cuentacuota above, so a large key value fits without
    ''' overflow.
    ''' </summary>
    Private TipoComprobante As Long
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' WithEvents means that assigning a new instance to this field moves any Handles-based event
    ''' handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents cmdconfirmar As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Label68 As System.Windows.Forms.Label
    ''' <summary>
    ''' This Byte field, like the fields above, starts at 0; unlike the fields around it, it has no
    ''' WithEvents, so no Handles clause can bind to it.
    ''' </summary>
    Private GenerarRetencion As Byte
    ''' <summary>
    ''' Holds the form's component container and is Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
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
    ''' This is the DataGrid control, not DataGridView; it shows data through its DataSource and
    ''' DataMember properties.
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
    ''' <summary>
    ''' The TxtMoneda fields all share one control type, so they expose the same members and events.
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
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A second DataGrid, separate from dgDetalle, so each of the two can be bound to its own data
    ''' source.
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
    ''' <summary>
    ''' These PictureBox fields are WithEvents, so a Click handler that names one in a Handles
    ''' clause is attached automatically.
    ''' </summary>
    Friend WithEvents pbActualizarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarGasto As System.Windows.Forms.PictureBox
    Friend WithEvents pbActualizarGasto As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label

#End Region

End Class
End Namespace
