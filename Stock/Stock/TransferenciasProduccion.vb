' Declares the state of a Windows Forms form: service objects typed from SentTransferencias,
' SentRangoComprobanteDetalle, SentVentas and JalreNix, DataTable holders, Boolean flags, counters
' and the WithEvents controls of its layout. Every field here starts at its language default until
' some code assigns it: Nothing for object and String fields, False for Boolean, zero for numeric
' types. The Friend WithEvents controls are the members that Handles clauses can bind event
' handlers to, and the Public fields are the only ones reachable from outside the class besides
' those Friend controls.
Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Math
Imports BaseDeDatos.ConexionBD
Imports BDsistema.Funciones
Imports Funciones
Imports JalreNix

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' None of these service fields is created with New, so each holds Nothing until assigned, and
    ''' a member call through one before that raises a NullReferenceException.
    ''' </summary>
    Private SentTransferenciasProduccion As SentTransferencias.TransferenciasProduccion
    Private SentRangoComprobanteDetalle As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private SentVentas As SentVentas.Ventas
    Private SentTransferencias As SentTransferencias.Transferencias

    ''' <summary>
    ''' The three JalreNix fields follow the same rule: they stay Nothing until assigned.
    ''' </summary>
    Private FacturacionElectronicaServices As JalreNix.Ws
    Private ConsultaFactura As JalreNix.ReEnvio_ReConsulta
    Private RucConsulta As JalreNix.RucConsulta

    ''' <summary>
    ''' A class-level Dim gives Private access, so these fields are visible only inside this class;
    ''' the Integer fields start at 0 and CargarDatos at False.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_9 As Integer
    Dim EstadoDetalle As Integer
    Dim cant_impresion As String
    Dim EstadoDetalle9 As Integer
    Dim CargarDatos As Boolean
    '***** reenvio  del comprobante electrónico  *****
    Dim enviarComprobante As Task
    '***** reenvio  del comprobante electrónico  *****

    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Each DataTable field starts as Nothing, so code that reads Rows or Columns must run after a
    ''' table has been assigned.
    ''' </summary>
    Dim dtDescripcion As DataTable
    Dim detTransferencias As DataTable
    Dim dtDatos As DataTable
    Dim dtMoneda As DataTable
    Dim dtEnvase As DataTable
    ''' <summary>
    ''' Unlike most neighbouring fields this counter is Public, so code outside the form can read or
    ''' reset it; it starts at 0.
    ''' </summary>
    Public intentoReenvios As Integer

    Dim dt As DataTable

    ' Declaración del objeto Cadenas
    Public cadenas As Funcion.Cadenas
    Dim Estado As Integer

    ' Declaración de las variables que utilizaremos 
    ' El precio,
    ' Cantidad de enteros
    ' Cantidad de decimales
    Dim txtPrecio As TxtMoneda.TxtMoneda
    Dim Candecimales As Integer
    Dim decimales As Integer
    Dim usarDestino As Boolean
    Dim codSucursalPertenece As Long
    Dim codSucursalPerteneceDestino As Long

    ''' <summary>
    ''' All these Boolean flags start False, and none of the declarations shown sets them to True.
    ''' </summary>
    Dim actualizarProduccionBalanceado As Boolean
    Dim actualizarProduccionProducto As Boolean
    Dim iniciarProduccionPolloProductos As Boolean
    Dim ActualizarEntradaInicialPollito As Boolean
    Dim actualizarProduccionDevolucion As Boolean

    Dim iniciarProduccion As Boolean
    Dim actualizarProduccion As Boolean
    Dim codigobarraingresado As String

    Dim CodTicketBal As Integer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers to this control, and assigning a different
    ''' instance to the field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Dim fechaFin As String
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents WinPopup2 As WinPopup.WinPopup
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    ''' <summary>
    ''' Decimal stores base-10 values such as 0.1 exactly, so sums of transferred quantities avoid
    ''' the binary rounding drift of Double.
    ''' </summary>
    Dim cantPOLLOSaTransferir As Decimal
    Friend WithEvents FlatCheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents btn_ReenvioVenta As System.Windows.Forms.Button
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label

    Dim usuario As String

#Region "Código generado por el Diseñador de Windows Forms "

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' Same TxtMoneda type as the txtPrecio field, but declared Friend WithEvents, so its events
    ''' can be handled through Handles clauses.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
#End Region

End Class
End Namespace
