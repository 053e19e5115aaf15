' Holds the fields and controls of a Windows Forms window, declared as data members of a partial
' form class in the stock namespace. Plain Dim fields are private to the class and keep working
' state between events: helper objects, data sets and tables for detail rows, a SQL reader,
' counters, flags and running totals. The Friend WithEvents fields are the labels, text boxes,
' grids, picture boxes and buttons the window shows. Any method with a Handles clause on one of
' them is attached to whatever instance the field holds. The imports let types from data access,
' Crystal Reports and many project namespaces be named without qualification.
#Region "Importaciones"

Imports BD.Datos
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports System.Data.SqlClient
Imports MetroFramework
Imports System.Security.Permissions
Imports SentCompra.Compra
Imports SentDetallePc
Imports SentVentas
Imports WinPopup
Imports sentMantenimientoPrecio
Imports SentInformes
Imports TxtMoneda.TxtMoneda
Imports SentAjustes
Imports SentIva
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports SentDevolucion
Imports ZalroRex
Imports SentAuditoria
Imports EsquemasFacturacionElectronica
Imports BD
Imports SentBancos
Imports SentCargoContacto
Imports SentInventario
Imports SentCiudad
Imports SentClientes
Imports TextConta.TextConta
Imports FacturacionElectronica
Imports cmdCargar
Imports cmdNuevo
Imports cmdBorrar
Imports cmdGrabar
Imports sentColor
Imports Fecha
Imports SentCompra
Imports SentComprobante
Imports SentConcepto
Imports SentPagoTarjetas
Imports SentConfiguracion
Imports SentPlanesCuenta
Imports SentProducto
Imports SentPrecioVenta
Imports sentTalle
Imports sentEntregaMercaderia
Imports SentCuentaBancaria
Imports SentCuentasCaja
Imports SentCuentasSucursales
Imports SentDepartamento
Imports SentDescuentoProducto
Imports SentSaldoCliente
Imports SentDevolucionCompras
Imports SentPaganzas
Imports SentVentasPunto
Imports SentEmpresa

#End Region

Namespace stock
Partial Public Class IngresoPTerminado
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    Dim sentFuncion As Funcion.Funcion
    Dim sentfuncion2 As Funcion.Cadenas
    Dim sentCompras As SentCompra.Compra
    Dim sentdetpc As DetPc
    ''' <summary>
    ''' Typed As Object, so every member used on these two fields is late-bound and resolved at run
    ''' time. This compiles only with Option Strict Off, and a misspelled member fails as an
    ''' exception when it runs rather than at compile time.
    ''' </summary>
    Dim myDataSet As Object
    Dim myDataSet2 As Object
    ''' <summary>
    ''' Reference fields such as these tables and sets hold Nothing until assigned, so reading them
    ''' before that raises NullReferenceException.
    ''' </summary>
    Dim detCompra As DataTable
    Dim detPaganza As DataTable
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps percentages and money exact in base ten, so adding 0.1 ten times gives exactly
    ''' 1 with no binary rounding drift.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    ''' <summary>
    ''' Numeric fields start at zero and Boolean fields at False until code assigns them.
    ''' </summary>
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim CargarDatos As Boolean
    Dim dsRecorrer As DataSet
    Dim dsMoverCompras As DataSet
    ''' <summary>
    ''' While this reader is open it keeps its connection busy. Running another command on that
    ''' connection fails unless multiple active result sets are enabled, so the reader must be
    ''' closed first.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' These use the Windows Forms DataGrid control, not DataGridView. WithEvents lets Handles
    ''' clauses bind to their events.
    ''' </summary>
    Friend WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim candecimales As Integer
    ''' <summary>
    ''' Running totals use Decimal for the same exactness as porcentaje_Iva, so summing line amounts
    ''' does not drift.
    ''' </summary>
    Dim totaldescuento As Decimal
    Dim totaliva As Decimal
    Dim totalfactura As Decimal
    Dim ultimoC As Decimal
    Dim NumeroAnterior As Integer
    Dim numero As String
    Dim ultimafila As Integer
    Dim madre As String
    Dim madretabla As String

    Dim costopro As Decimal

    Dim detFormaPago As DataTable

    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable

    '' Declaracion de Componentes
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly. Assigning a new
    ''' instance to a WithEvents field moves its Handles-bound handlers to that instance.
    ''' </summary>
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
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
    ''' <summary>
    ''' A third DataGrid, separate from myDataGrid and mydatagrid2, each with its own handlers.
    ''' </summary>
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents Linea5 As Label
    Friend WithEvents Linea3 As Label
    Friend WithEvents Linea4 As Label
    Friend WithEvents Linea6 As Label
    Friend WithEvents Linea1 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal that must lie between Minimum and Maximum. Setting it
    ''' outside that range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As Panel
    ''' <summary>
    ''' Each button's Click handlers bind through WithEvents, so renaming a field breaks any Handles
    ''' clause that names it.
    ''' </summary>
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdModificar As Button
    Friend WithEvents cmdUltimo As Button
    Friend WithEvents cmdSiguiente As Button
    Friend WithEvents cmdAnterior As Button
    Friend WithEvents Label28 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents blanco As PictureBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda

End Class
End Namespace
