' Holds the form's constructor, its disposal and the form-level state shared by the other parts of
' this partial class. The constructor builds the designer controls through InitializeComponent.
' Dispose frees the designer's component container and then the base form. The fields below hold
' helper objects, two event-wired grids, data sets and tables, edit flags and currency text boxes.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        ' Field initializers run right after this base call, so every helper object and table
        ' below exists before InitializeComponent runs.
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose; during finalization only
        ' the base class cleans up.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms

#End Region

    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentVentasPunto As New SentVentasPunto.VentasPunto
    Dim sentIva As New SentIva.Iva
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim sentinformes As New SentInformes.Informes
    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach to whichever grid is assigned to these
    ''' fields.
    ''' </summary>
    Dim WithEvents myDataGrid As DataGrid
    Dim WithEvents mydatagrid2 As DataGrid
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detVentasPunto As New DataTable("detVentasPunto")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable
    Dim detRemision As New DataTable("detRemision")
    Public CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentasPunto As New DataSet
    Dim detVentasPunto2 As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0
    Dim estadotxt As New TextBox
    Dim modificarFormaCobro As Boolean = False
    Dim modificarCheque As Boolean = False
    Dim modificarTarjeta As Boolean = False
    Dim modificarNotaCredito As Boolean = False
    Dim aceptar As Boolean = True
    Dim cotizacion As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    Dim importeFactura As New TxtMoneda.TxtMoneda
    Dim importeFormaCobro As New TxtMoneda.TxtMoneda
    Dim opcion As Integer = 0
    Dim impresion As Integer = 0
    Dim PorVendedor As Decimal = 0
    ''' <summary>
    ''' This is read once when the form is constructed, so later changes to Principal.PorcenEnc are
    ''' not seen unless the field is reassigned.
    ''' </summary>
    Dim PorEncargado As Decimal = Principal.PorcenEnc
    Dim NumeroCaja1 As Int64 = 0
End Class
End Namespace
