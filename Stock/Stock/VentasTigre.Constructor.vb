' Declares the per-instance state of a Windows Forms form: helper objects built with the form, an
' OLE DB connection, tables, data sets, hidden text boxes and numeric counters. The constructor
' then builds the designer controls, and Dispose releases the component container. Option Strict
' Off permits late binding and implicit narrowing conversions.
Option Strict Off
Option Explicit On 
Imports System.Data.OleDb
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlDbType

Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These helpers are created once per form, before InitializeComponent runs, because field
    ''' initializers execute right after MyBase.New.
    ''' </summary>
    Public sentFuncion As New Funcion.Funcion
    Public sentfuncion2 As New Funcion.Cadenas
    Public sentVentas As New SentVentas.Ventas
    Public sentIva As New SentIva.Iva
    Public SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Public sentautorizacion As New SentAutorizacion.Autorizacion
    Public sentdetpc As New SentDetallePc.DetPc
    Public SentCierreCaja As New SentCierreCaja.CierreCaja


    Dim IMPDESC As Single = 0
    Dim IMPDESC1 As Single = 0

    ''' <summary>
    ''' cn, dtlista1 and dblista2 have no initializer, so each stays Nothing until assigned.
    ''' </summary>
    Private cn As OleDbConnection
    Private dtlista1 As DataTable
    Private dblista2 As DataTable
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable
    Dim detRemision As New DataTable("detRemision")
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' WithEvents routes events of whichever grid is assigned here to Handles mydatagrid2 methods;
    ''' reassigning moves the subscription.
    ''' </summary>
    Dim WithEvents mydatagrid2 As DataGrid
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet
    Dim detVentas2 As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim autorizavenci As Int64 = 0
    Dim autorizalimi As Int64 = 0
    Dim autorizadescu As Int64 = 0
    Dim estadotxt As New TextBox
    Dim activotxt As New TextBox
    Dim TablaIva As New DataTable


    Dim dsIva2 As New DataSet
    Dim TablaDescuento As New DataTable


    Dim dsDescuento As New DataSet
    Dim tipoventaneta As Integer = 0
    Dim presuParaRemision As String = ""
    Dim dtRemision As New DataTable
    Dim actualizaStockTxt As New TextBox

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Components are released only when disposing is True; the base Form is always disposed last.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
