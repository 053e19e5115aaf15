' Part of the PresupuestoVenta2 form: it holds the form-level grids, datasets, tables and helper
' objects that the class's other methods share, plus its constructor and Dispose.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Windows.Forms
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm

#Region "DEFINICION DE VARIABLES"
    'REGISTRO DE VENTA
    Dim WithEvents myDataGrid As DataGrid
    ''' <summary>
    ''' WithEvents lets methods elsewhere in the class bind to this grid's events with Handles
    ''' clauses.
    ''' </summary>
    Dim WithEvents mydatagrid2 As DataGrid

    ''' <summary>
    ''' Field initializers run once per form instance, before the constructor body, so these helpers
    ''' exist before InitializeComponent runs.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentIva As New SentIva.Iva
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim SentVentas As New SentVentas.Ventas()

    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detPresupuestoVentas As New DataTable("detPresupuestoVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverPresupuestoVentas As New DataSet
    Dim Estado As Integer = 1
    Dim detPresupuestoVentas2 As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim estadotxt As New TextBox
    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet
    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet
    Dim dtCodigo As New DataTable

    Dim sentPresupuestoVenta As New SentPresupuestoVenta.PresupuestoVenta

    Dim sentAutorizacionPresupuesto As New sentAutorizacionPresupuesto.AutorizacionPresupuesto

#End Region

    ''' <summary>
    ''' InitializeComponent builds the designer controls after all the field initializers above have
    ''' run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Designer components are released only when disposing is True, while the base Dispose runs in
    ''' every case.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
