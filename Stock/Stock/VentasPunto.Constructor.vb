' Holds the state of a point-of-sale form: two event-bound grids, helper objects from the
' referenced libraries, datasets and tables, edit flags and currency input boxes. Field
' initializers run when the form is constructed, before the constructor calls InitializeComponent.
' Dispose then releases the designer's component container before handing off to the base form.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports APIShopping.APIShopping
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports FacturacionElectronica
Imports Funcion.Cadenas
Imports Funcion.Funcion
Imports LaMarvin.Windows.Forms.ColorPicker
Imports SentAuditoria.Auditoria
Imports SentAutorizacion.Autorizacion
Imports SentCierreCaja.CierreCaja
Imports SentColor.Color
Imports SentComprobante.Comprobante
Imports SentConfiguracion.Configuracion
Imports SentDetallePc.DetPc
Imports SentEmpresa.Empresa
Imports SentIva.Iva
Imports SentProducto.Producto
Imports SentSaldoCliente.SaldoCliente
Imports SentVentas.Ventas
Imports SentVentasPunto.VentasPunto

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so methods with Handles clauses can bind to these grids; they stay
    ''' Nothing until assigned, and no events arrive before that.
    ''' </summary>
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid

    Public sentFuncion As New Funcion.Funcion
    Public sentfuncion2 As New Funcion.Cadenas
    Public sentVentasPunto As New SentVentasPunto.VentasPunto
    Public sentIva As New SentIva.Iva
    Public SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Public sentautorizacion As New SentAutorizacion.Autorizacion
    Public sentdetpc As New SentDetallePc.DetPc
    Public SentCierreCaja As New SentCierreCaja.CierreCaja
    Public sentinformes As New SentInformes.Informes
    Public sentAPIShopping As New APIShopping.APIShopping
    Public sentAuditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Every form instance gets its own fresh datasets and tables, so nothing here is shared
    ''' between open copies of the form.
    ''' </summary>
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detVentasPunto As New DataTable("detVentasPunto")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable
    Dim detRemision As New DataTable("detRemision")
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentasPunto As New DataSet
    Dim detVentasPunto2 As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Both counters start at zero on each new form.
    ''' </summary>
    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0
    Private estadotxt As TextBox = New TextBox
    Dim modificarFormaCobro As Boolean = False
    Dim modificarCheque As Boolean = False
    Dim modificarTarjeta As Boolean = False
    Dim modificarNotaCredito As Boolean = False
    Public aceptar As Boolean = True
    Dim cotizacion As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    Dim importeFactura As New TxtMoneda.TxtMoneda
    Dim importeFormaCobro As New TxtMoneda.TxtMoneda
    Dim opcion As Integer = 0
    Dim impresion As Integer = 0
    Dim PorVendedor As Decimal = 0.0
    ''' <summary>
    ''' Principal.PorcenEnc is read once at construction, so a later change to it is not seen by a
    ''' form that is already open.
    ''' </summary>
    Dim PorEncargado As Decimal = Principal.PorcenEnc
    Dim NumeroCaja1 As Long = 0

    ''' <summary>
    ''' Field initializers have already run here, so the helper objects and tables above exist
    ''' before designer code runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit Dispose, not during
        ' finalization, while the base Dispose always runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses on this popup and text box attach automatically when they
    ''' are assigned.
    ''' </summary>
    Public WithEvents WinPopup1 As WinPopup.WinPopup
    Public WithEvents txtCliente As TextBox
End Class
End Namespace
