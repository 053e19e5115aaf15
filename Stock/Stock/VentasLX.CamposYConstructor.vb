' Holds the state shared by the VentasLX form: helper objects from the imported Funcion and Sent
' libraries, datasets and tables, and counters and flags that the class's other methods read and
' write. The constructor builds the designer controls first, and only then calls
' VerificarPedidosNoCubiertos. Dispose frees the designer component container before the base
' form's own cleanup.
Imports Funcion
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.BindingManagerBase
Imports System.Windows.Forms.PrintDialog
Imports System.Drawing.Printing
Imports SentVentas
Imports sentCliente
Imports SentIva
Imports SentDescuento
Imports SentAutorizacion
Imports SentProducto
Imports System.Security.Cryptography
Imports SentRangoComprobanteDetalle
Imports SentSaldoCliente
Imports SentTransferencias
Imports sentCierreCaja
Imports System.Data.OleDb
Imports System.Data.DataTable
Imports System.Math


Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each new form creates these helper instances once, and every method of the partial class
    ''' shares them.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion()
    Dim sentfuncion2 As Funcion.Cadenas = New Funcion.Cadenas()
    Dim sentVentas As SentVentas.Ventas = New SentVentas.Ventas()
    Dim sentIva As SentIva.IVA = New SentIva.IVA()
    Dim SentSaldoCliente As SentSaldoCliente.SaldoCliente = New SentSaldoCliente.SaldoCliente()
    Dim sentautorizacion As SentAutorizacion.Autorizacion = New SentAutorizacion.Autorizacion()
    Dim sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle()
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable()
    Dim detRemision As New DataTable("detRemision")
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet()
    Dim dsMoverVentas As New DataSet()
    Dim detVentas2 As New DataTable()
    Dim txtPrecio As New TxtMoneda.TxtMoneda()
    ''' <summary>
    ''' 0I is an Integer literal widened to Int64, so both fields start at zero for each new form.
    ''' </summary>
    Dim autorizavenci As Int64 = 0I
    Dim autorizalimi As Int64 = 0I
    Dim estadotxt As New TextBox
    Dim activotxt As New TextBox
    Dim TablaIva As New DataTable()
    Dim dsIva2 As New DataSet
    Dim TablaDescuento As New DataTable()
    Dim dsDescuento As New DataSet
    Dim AccesoVentas As AccesoVentas = New AccesoVentas()
    Dim total As Decimal = 0
    Dim promo As Integer = 0
    Dim dtDatos As New System.Data.DataTable()
    Dim SentTransferencias As SentTransferencias.Transferencias = New SentTransferencias.Transferencias()
    Dim detTransferencias As New DataTable()
    Dim cont As Integer = 0
    Dim importetran As Integer = 0
    Dim CODTRANS As Integer = 0
    Dim todoentregado As Boolean = True
    Dim codremision As Integer = 0
    Dim contadortransferencia As Integer = 0
    Dim sucorigen As Integer = 0
    Dim sucdestino As Integer = 0
    Dim SentCierreCaja As CierreCaja = New CierreCaja

    ''' <summary>
    ''' With WithEvents, methods can bind to these grids through Handles clauses. The fields stay
    ''' Nothing until they are assigned.
    ''' </summary>
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This runs after InitializeComponent, so any control it touches already exists. Moving it
        ' above that call would reach control fields that are still Nothing.
        VerificarPedidosNoCubiertos()
        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose (disposing True) releases managed components. Finalization
        ' skips this branch.
        If disposing Then
            ' components stays Nothing when the designer added no components, so this check avoids
            ' a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
End Namespace
