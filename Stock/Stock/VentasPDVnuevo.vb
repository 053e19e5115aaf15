Imports Funcion
Imports SentVentas
Imports BD
Imports SentIva
Imports System.Data.SqlClient
Imports Reportes
Imports Funcion.Cadenas
Imports System.ComponentModel
Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form


    ''--------------------------------------------------------
    ''Objetos habilitados y deshabilitados    

#Region "Declaraciones"

    ''Porcentaje para saber a partir de cuando disminuye la ganancia
    Dim PorcentajeUtilidadMinima As Decimal

    ''Variables para contado o crédito
    Dim contado, credito, puerto As String
    ''' <summary>
    ''' Public, so code outside this form can read or set it. Until assigned it is Nothing, not an
    ''' empty string.
    ''' </summary>
    Public puertoTicket As String


    ''Para controlar la fecha de validez del timbrado.
    Public FechaValidez As String
    ''' <summary>
    ''' Holds the stamp number as text, so leading zeros are kept as entered.
    ''' </summary>
    Dim _NroTimbrado As String


    Dim timbradopc As String
    Dim Desdevalidez As String


    ''' <summary>
    ''' Both names are Decimal and start at 0.
    ''' </summary>
    Dim CostoPPPaquete, UltimoCostoPaquete As Decimal
    Private sentFuncion As Funcion.Funcion
    Private sentfuncion2 As Funcion.Cadenas
    Private sentVentas As SentVentas.VentasPDV
    Private sentIva As SentIva.Iva
    Private SentSaldoCliente As SentSaldoCliente.SaldoCliente
    Private sentautorizacion As SentAutorizacion.Autorizacion
    Private sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

    ''' <summary>
    ''' All four tables start as Nothing. Adding rows or columns before a table is created throws
    ''' NullReferenceException.
    ''' </summary>
    Private dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito As DataTable
    Dim vuelto As String
    ''' <summary>
    ''' Also an untyped Object, late-bound like myDataSet.
    ''' </summary>
    Dim myDataSet2
    ''' <summary>
    ''' All four start as Nothing, like the tables above.
    ''' </summary>
    Dim detVentas, detCobranza, detPrecio, detRemision As DataTable

    ''-----------------------------------------------------------------------------------
    'CONTROLAR COMBO PLAZA
    Dim CargarFormaPago As Integer

    ''' <summary>
    ''' Starts at 0. Any amount multiplied by it yields 0 until a rate is assigned.
    ''' </summary>
    Dim porcentaje_Iva As Decimal

    ''variable para colorear las filas de los grid
    Dim Color1, Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    ''para el control de grid 
    Dim EstadoDetalle, EstadoDetalle2 As Integer

    ''PARA CONTROLAR QUE SE CARGUEN LOS DATOS SOLAMENTE UNA VEZ
    Dim CargarDatos As Boolean


    ''PARA RECORRER LOS DATOS Y AGREGAR EN LA GRILLA
    Dim dsRecorrer, dsMoverVentas As DataSet

    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy. A second reader on the same connection
    ''' fails until this one is closed, unless multiple active result sets are enabled.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader


    ''para las provisiones a clientes

    ''' <summary>
    ''' Starts False when the form is created.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean

    ''' <summary>
    ''' A Long that starts at 0, so a code of 0 is indistinguishable from one never loaded.
    ''' </summary>
    Dim codmoneda As Long
    ''variable para saber que tipo de precio tiene habilitada el crédito

    Dim tipocliente As Long
    ''' <summary>
    ''' Starts at 0 like codmoneda, so 0 also means no list has been assigned.
    ''' </summary>
    Dim listaprecio As Long
    ''para saber si el cliente en exento o no 
    Dim ClienteExento As Integer

    Dim NUMPRECIOLISTA As String
    Dim precioventalista As Decimal
    Dim precioventalistaActual As Decimal
    'control del vencimiento del cliente 
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    ''' <summary>
    ''' Starts at 0. Any check against it treats an unloaded limit as zero.
    ''' </summary>
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    ''' <summary>
    ''' Integer flag that starts at 0.
    ''' </summary>
    Dim ControlLimite As Integer

    ''PARA CONTROLAR SI LE PERMITO CAMBIAR EL PRECIO O NO AL CLIENTE
    Dim ModificaPrecio As Integer

    Dim StockNegativo As Integer

    Dim cuentacuota As Long

    Dim fechaPV As String
    '' descimales 
    Dim decimales, canDecimales As Integer

    Dim numero As String
    ''VARIABLE PARA GUARDAR EL  NUMERO DE LA FACTURA ANULADA A COGER PARA LA DEVOLUCION
    Dim NumeroAnterior As Integer

    ''PARA EL PARCIAL
    Dim Estado As Integer

    Dim diasVencimiento As Integer

    ''PARA GUARDAR LA FECHA TEMPORAL PARA SER COMPARADA 
    Dim cantidadcuotas, frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim detVentas2 As DataTable
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    ''PARA CONTROLAR QUE NO SE HAGA LOOP CON LA VENTANA DE PRECIOS 
    Dim txtPrecio As TxtMoneda.TxtMoneda
    Dim tipoprecio As Integer
    Dim codcompro As Long

    Dim numcompro As String
    Dim diasPendientes As Integer
    Dim minimafecha As String
    ''PARA GUARDAR EL VALOR DE CODIGO Y DESCRIPCION DEL USUARIO AL HACER EFECTIVO LA AUTORIZACION 
    Dim autorizavenci As Long
    Dim autorizalimi As Long

    ''' <summary>
    ''' All three are Decimal and start at 0.
    ''' </summary>
    Dim descuentogra, descuentoexe, porcen As Decimal


    ''' <summary>
    ''' Starts at 0 until a user code is assigned.
    ''' </summary>
    Dim UsuarioVenta As Long

    ''PARA CARGAR EL ÚLTIMO COSTO DEL PRODUCTO 
    Dim estadotxt As TextBox


    ''VARIABLE PARA GUARDAR EL NOMBRE DEL REPORTE IMPORTADO 
    Dim nombrereport As String

    ''' <summary>
    ''' Starts at 0 until a rate is assigned.
    ''' </summary>
    Dim cotizacionMP As Decimal


    Dim activotxt As TextBox
    Dim porcenComision As Decimal

#End Region

    Dim TablaIva As DataTable
    Dim dsIva2 As DataSet

    Dim TablaDescuento As DataTable
    Dim dsDescuento As DataSet
    Dim ultimaLinea As Integer

    ''' <summary>
    ''' Each name takes the type written after it in this line, so ultimocosto is Decimal while sino
    ''' is String.
    ''' </summary>
    Dim ultimocosto As Decimal, sino As String
    Dim candisponible As Decimal

    ''' <summary>
    ''' All four names share the trailing As Decimal and start at 0 until assigned.
    ''' </summary>
    Dim costopro, costoacumulado, costoahora, costoproorigen As Decimal

    Dim comision As Decimal
    Dim cantidadLineas As Integer
    Dim promediocomision As Decimal
    Dim men As String

    ''' <summary>
    ''' Long code starting at 0; numSucursalPertenece below starts as Nothing.
    ''' </summary>
    Dim codSucursalPertenece As Long
    Dim numSucursalPertenece As String

    ''PARA CONTROLAR EL IMPORTE DE LOS CHEQUES


    Dim totalcheques As Decimal

    Dim codestado As Long

    ''PARA CONTROLAR EL TOTAL COBRADO 

    Dim totalcobrado As Decimal

    ''CONTROL DE NUMERO DE LINEA 
    Dim numlinea As String

    Dim espedido As Boolean

    ''variable para el control del crédito
    Dim totalLineaCredito As Decimal

    Dim ImporteDiferido As Decimal

    ''NUEVO LECTOR DE ETIQUETAS PESABLES EN KILO

    Dim activarLector As String
    Dim etiquetaPesable As String
    Dim CantidadPaquete As Decimal
    ''' <summary>
    ''' The designer pattern uses this container to hold components it creates, so that disposing
    ''' the container disposes them with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Private WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents TextBox25 As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents textfocus2 As TextBox
    Private WithEvents DgCuotas As DataGrid
    Friend WithEvents Linea2 As Label
    Friend WithEvents btCancelar As Button
    Friend WithEvents btAceptar As Button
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
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdGrabar As Button
End Class
End Namespace
