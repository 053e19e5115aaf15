' Holds the shared state of a sales form: helper objects, data-access objects and in-memory
' DataSets and DataTables for sale details, collection details, prices, VAT and discounts, all
' created with the form. Construction builds the controls, and disposal frees the designer's
' components before the base form.
Option Explicit On
Option Strict On

Imports SentVentas
Imports SentIva
Imports SentProducto
Imports Funcion
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports EsquemasFacturacionElectronica
Imports SentDevolucion
Imports SentSaldoCliente

Namespace stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form
#Region "Definición de Objetos y variables"
    'Declarar objetos de funciones
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    'Declarar objetos de datos
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.Iva
    ''' <summary>
    ''' Declared WithEvents so methods of this class can handle its events through Handles clauses.
    ''' </summary>
    Private WithEvents SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim myDataSet As New System.Data.DataSet("myDataSet")
    Dim myDataSet2 As New System.Data.DataSet("myDataSet2")
    Dim detVentas As New System.Data.DataTable("VentasDetalle")
    Dim detcobranza As New System.Data.DataTable("CobranzaDetalle")
    Dim detPrecio As New System.Data.DataTable
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet
    Dim detVentas2 As New System.Data.DataTable
    Dim TablaIva As New System.Data.DataTable
    Dim dsIva2 As New DataSet
    Dim TablaDescuento As New System.Data.DataTable
    Dim dsDescuento As New DataSet
#End Region

    ''' <summary>
    ''' InitializeComponent creates the controls, so it must run before anything touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Components are released only on explicit disposal; the base call runs either way.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
