' Holds the constructor, disposal and field declarations of a Windows form whose other members
' live in further partial files of the same class. The constructor runs the designer setup first,
' then the table-building routines, then limpiar, then passes the form and each of its containers
' to AsignarEventos, and finally calls Configuraciones. The fields declared here are the state the
' rest of the class shares: helper objects, datasets and tables, approval counters, currency boxes
' and edit flags.
Imports System.Windows.Forms.Control
Imports Funcion.Funcion
Imports SentVentasCaja
Imports SentPresupuestoVenta
Imports SentClientes
Imports SentIva
Imports SentDetallePc
Imports SentCompras
Imports System.Data.SqlClient

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses elsewhere in the class can subscribe to the
    ''' events of these two grids.
    ''' </summary>
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid

    Private sentFuncion As New Funcion.Funcion
    Private sentfuncion2 As New Funcion.Cadenas
    Private sentVentas As New SentVentasCaja.VentasCaja
    Private nroserie As String = ""
    Private sentPresupuesto As New SentPresupuestoVenta.PresupuestoVenta
    Private sentIva As New SentIva.Iva
    Private SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Private sentautorizacion As New SentAutorizacion.Autorizacion
    Private sentdetpc As New DetPc
    Private SentCierreCaja As New SentCierreCaja.CierreCaja


    Private myDataSet As New DataSet("myDataSet")
    Private myDataSet2 As New DataSet("myDataSet2") 'tabla para guardar los resultados de la tabla detalle tabla del dataset

    Dim detVentas As New Data.DataTable("detVentas")
    Dim detCobranza As New Data.DataTable("detCobranza")
    Dim detPrecio As New Data.DataTable
    Dim detRemision As New Data.DataTable("detRemision")
    Dim PCElectronico As Boolean = False
    Dim CargarDatos As Boolean = True

    Dim dsRecorrer As New Data.DataSet
    Dim dsMoverVentas As New Data.DataSet
    Dim detVentas2 As New Data.DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda

    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0
    Dim estadotxt As New TextBox
    Dim activotxt As New TextBox

    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet
    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet

    ''' <summary>
    ''' Each new form instance starts with the four modificar flags False and aceptar True.
    ''' </summary>
    Dim modificarFormaCobro As Boolean = False
    Dim modificarCheque As Boolean = False
    Dim modificarTarjeta As Boolean = False
    Dim modificarNotaCredito As Boolean = False
    Dim aceptar As Boolean = True

    Dim cotizacion As New TxtMoneda.TxtMoneda()
    Dim importeFactura As New TxtMoneda.TxtMoneda
    Dim importeFormaCobro As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda


#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        ' These calls follow InitializeComponent, so the designer-created controls such as Panel1
        ' and TabControl1 already exist when they and AsignarEventos use them.
        MakeTableFpago()
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        limpiar()
        ' AsignarEventos takes one container per call, here the form, three panels, the tab
        ' control and four tab pages.
        AsignarEventos(Me)
        AsignarEventos(Panel1)
        AsignarEventos(Panel2)
        AsignarEventos(Panel3)
        AsignarEventos(TabControl1)
        AsignarEventos(TabPage2)
        AsignarEventos(TabPage3)
        AsignarEventos(TabPage4)
        AsignarEventos(TabPage5)

        'ajuste 
        Configuraciones()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, while the base Dispose runs in both
        ' cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
End Namespace
