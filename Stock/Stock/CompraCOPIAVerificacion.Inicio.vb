Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing


Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These public defaults are set when the form is created, so a caller can overwrite them
    ''' before showing the form.
    ''' </summary>
    Public CodLinea As Integer = Principal.TARJETAS
    Public CodLineaDsn As Integer = Principal.ESN
    Public CodLineaSimCard As Integer = Principal.SIMCARD
    Public TipoImpresion As String = "Ticket"
    Public sentCierreCaja As New SentCierreCaja.CierreCaja
    Public SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle()
    Public sentCompras As New SentCompras.Compras()

    'Definición de Datset para el manejo de los detalles
    Public myDataSet As New DataSet("myDataSet")
    ''' <summary>
    ''' This is a second DataSet, so its tables need names distinct only from each other; reusing a
    ''' name inside one DataSet throws.
    ''' </summary>
    Public myDataSet2 As New DataSet("myDataSet2")


    'Definición de Datatables para el mayuscualizado de los detalles
    Private detCompra As New DataTable("ComprasDetalle")
    ''' <summary>
    ''' Each DataTable can belong to only one DataSet at a time, so a table added to myDataSet has
    ''' to be removed before it can be added to myDataSet2.
    ''' </summary>
    Private detPaganza As New DataTable("PaganzaDetalle")
    Private detOrdenCompra As New DataTable("OrdenCompra")
    Private detGastoCompra As New DataTable("GastoCompra")
    Private detPorcentajePrecio As New DataTable("PorcentajePrecio")

    Private detTarjeta As New DataTable("Tarjeta")
    ''' <summary>
    ''' The table is named "detEsn", not "detDsn", so any lookup by name in a DataSet's Tables
    ''' collection must use "detEsn".
    ''' </summary>
    Private detDsn As New DataTable("detEsn")
    Private detSimcard As New DataTable("SimCard")
    Private detRango As New DataTable("Rangos")

    Private detprecio As New DataTable()
    Private activotxt As New TextBox()
    Public CargarDatos As Boolean = True
    Private dsprecio As New DataSet

#Region " Windows Form Designer generated code "
    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Every WithEvents control is Nothing until InitializeComponent returns, so no control may be
    ''' used before that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and the managed components
        ' must not be touched.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer

#End Region

    Public CodigoProducto As Long = 0
    Public modificaPagos As Integer = 0


End Class
End Namespace
