' Builds the purchase form's starting state. The constructor reads the product line codes from
' Principal, sets ticket printing, creates the data-access objects, an empty DataSet pair and a
' group of named DataTables, and only then runs the designer setup. Dispose releases the
' designer's component container before the base form cleans up.
Imports System.Data.SqlClient
Imports Stock.CapaNegocios
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to these grids' events.
    ''' </summary>
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid

#Region " Inicio "

    Sub New()
        MyBase.New()

        ' The line codes are read from Principal once, when the form is built.
        CodLinea = Principal.TARJETAS
        CodLineaDsn = Principal.ESN
        CodLineaSimCard = Principal.SIMCARD
        TipoImpresion = "Ticket"
        sentCierreCaja = New SentCierreCaja.CierreCaja()
        Me.SentRangoComprobanteDetalle = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle()
        sentCompras = New SentCompras.Compras()
        ' Created before InitializeComponent, so none of these is Nothing when designer code runs.
        myDataSet = New DataSet("myDataSet")
        myDataSet2 = New DataSet("myDataSet2")
        detCompra = New DataTable("ComprasDetalle")
        detPaganza = New DataTable("PaganzaDetalle")
        detOrdenCompra = New DataTable("OrdenCompra")
        detGastoCompra = New DataTable("GastoCompra")
        detPorcentajePrecio = New DataTable("PorcentajePrecio")
        detTarjeta = New DataTable("Tarjeta")
        detDsn = New DataTable("detEsn")
        detSimcard = New DataTable("SimCard")
        detRango = New DataTable("Rangos")
        detprecio = New DataTable()
        activotxt = New System.Windows.Forms.TextBox()
        CargarDatos = True
        dsprecio = New DataSet()
        CodigoProducto = 0L
        modificaPagos = 0

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on explicit disposal, not during finalization, while the
        ' base call runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer


#End Region


End Class
End Namespace
