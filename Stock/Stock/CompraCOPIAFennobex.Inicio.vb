' Partial definition of a Windows Forms form that sets up per-instance state before the designer
' builds its controls. It holds line codes read from Principal, a print mode, event-bound service
' objects, and a set of named DataTables and DataSets for grid data. The constructor runs those
' field initializers and then InitializeComponent. Dispose releases the designer components
' container.
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlDataAdapter
Imports System.Data.SqlClient.SqlCommand
Imports Stock.Funciones
Imports System.Object
Imports Stock.Compras
Imports Stock.Proveedores


Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' These codes are copied once from Principal when the form is created, so later changes to
    ''' Principal do not reach an open form.
    ''' </summary>
    Private CodLinea As Long = Principal.TARJETAS
    Private CodLineaDsn As Long = Principal.ESN
    Private CodLineaSimCard As Long = Principal.SIMCARD
    Private TipoImpresion As String = "Ticket"
    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class receive events from these objects,
    ''' and each form gets its own new instances.
    ''' </summary>
    Dim WithEvents sentCierreCaja As New SentCierreCaja.CierreCaja
    Dim WithEvents SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim WithEvents SentComprasFennobex As New SentComprasFennobex.SentComprasFennobex
    Dim WithEvents sentCompras As New SentCompras.Compras

    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    ''' <summary>
    ''' Each table gets a name, and WithEvents allows handlers for its row and column events.
    ''' </summary>
    Private WithEvents detCompra As New DataTable("ComprasDetalle")
    Private WithEvents detPaganza As New DataTable("PaganzaDetalle")
    Private WithEvents detOrdenCompra As New DataTable("OrdenCompra")
    Private WithEvents detGastoCompra As New DataTable("GastoCompra")
    Private WithEvents detPorcentajePrecio As New DataTable("PorcentajePrecio")
    Private WithEvents detTarjeta As New DataTable("Tarjeta")
    Private WithEvents detDsn As New DataTable("detEsn")
    Private WithEvents detSimcard As New DataTable("SimCard")
    Private WithEvents detRango As New DataTable("Rangos")
    Private detprecio As New DataTable
    Friend WithEvents activotxt As New TextBox
    Dim WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Dim CargarDatos As Boolean = True
    Dim dsprecio As New DataSet
    Private CodigoProducto As Long = 0
    Private manejavenc As Long = 0
    Private modificaPagos As Integer = 0

    Public Sub New()
        ' In VB, the field initializers above run right after this base call, so they are ready
        ' before InitializeComponent.
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from finalization, and managed components are
        ' left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is always disposed, whether or not components existed.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
End Namespace
