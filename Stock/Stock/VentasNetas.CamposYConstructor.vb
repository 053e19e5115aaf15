' Holds the state shared by the other parts of the VentasNetas form: helper objects created once
' per form instance, in-memory DataSets and DataTables, flags, counters and two event-bound grids.
' The constructor builds the designer controls, and Dispose releases the designer's component
' container before the base form cleans up.
Imports System
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.Iva
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim IMPDESC As Integer = 10
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable
    Dim detRemision As New DataTable("detRemision")
    Dim CargarDatos As Boolean = True

    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet

    Dim detVentas2 As New DataTable()
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' These three Int64 values start at zero for every new form instance.
    ''' </summary>
    Dim autorizavenci As Int64 = 0
    Dim autorizalimi As Int64 = 0
    Dim autorizadescu As Int64 = 0
    Dim estadotxt As New TextBox()
    Dim activotxt As New TextBox()
    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet
    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet

    Dim tipoventaneta As Integer = 1
    Dim dtRemision As New DataTable
    Dim presuParaRemision As String = ""
    Dim actualizaStockTxt As New TextBox

    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The components container can be Nothing when the designer added no components, hence
            ' the check.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
