' Constructs and disposes the sale form and declares the per-instance state that its other members
' share. That state includes helper objects from the Funcion, SentVentas, SentIva and related
' libraries, empty DataTables and DataSets, two DataGrids, and a few flags and counters.
#Region "Imports"
#Region "Imports del Sistema"
Imports System.Data.SqlClient
#End Region
#Region "Imports de Infraestructura Stock"
Imports Funcion
Imports BD
Imports Reportes
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
#End Region
#Region "Imports de Componentes Stock"
Imports SentVentas
Imports SentCotizaciones
Imports ZalroRex
Imports SentIva
Imports SentSaldoCliente
Imports SentAutorizacion
Imports SentRangoComprobanteDetalle
Imports SentBancos
#End Region
#Region "Imports de Terceros"
Imports TxtConta
Imports Emailer
#End Region
#End Region

Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

#Region "Codigo generado por el Diseñador de Windows Forms"

    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Public Sub New()
        ' InitializeComponent runs right after the base constructor, so the designer's controls
        ' exist before any later setup touches them.
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call (disposing True), not
        ' during finalization; the Nothing check avoids an exception when components was never
        ' assigned.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs in both cases, so the base Form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Declaraciones"

    '*** Declaraciones ***
    '*** Objetos Funcion ***
    Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentVentas As SentVentas.Ventas = New SentVentas.Ventas
    Dim sentIva As SentIva.IVA = New SentIva.IVA
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As SentAutorizacion.Autorizacion = New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Each form instance gets its own copies of these tables and datasets, so open forms do not
    ''' share rows or state.
    ''' </summary>
    Dim dtFormaCobro As New DataTable("dtFormaCobro")
    Dim dtCheque As New DataTable("dtCheque")
    Dim dtTarjeta As New DataTable("dtTarjeta")
    Dim dtNotaCredito As New DataTable("dtNotaCredito")
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Private detVentas As New DataTable("detVentas")
    Private detCobranza As New DataTable("detCobranza")
    Private detPrecio As New DataTable
    Dim detRemision As New DataTable("detRemision")
    ''' <summary>
    ''' CargarDatos starts as True, whereas detCambio below takes the Boolean default of False.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet
    Dim detVentas2 As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Both counters start at zero for every new form.
    ''' </summary>
    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0
    Dim estadotxt As New TextBox
    Dim activotxt As New TextBox
    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet
    'Detectar Cambio fecha
    Dim detCambio As Boolean
    'tabla descuento
    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet

#End Region

End Class
End Namespace
