' Holds the shared state of the VentasFarmacia form: one helper object from each imported Sent*
' library, empty DataTables and DataSets, and counters and flags with their starting values. The
' constructor builds the designer controls first and then calls VerificarPedidosNoCubiertos.
' Dispose releases the designer components.
Imports Funcion
Imports MetroFramework
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms
Imports SentVentas
Imports WinPopup
Imports TxtMoneda
Imports SentIva
Imports SentDescuento
Imports SentSaldoCliente
Imports SentAutorizacion
Imports SentRangoComprobanteDetalle
Imports Reportes
Imports Fecha

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid

#Region "Clases"
    ''' <summary>
    ''' Each helper object is created once per form instance as fields initialise, before the
    ''' constructor body runs, and every method of the partial class shares it.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas  ' muestra cadenas
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.IVA
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle


#End Region

#Region "Declaracion de Variables"
    ''' <summary>
    ''' These tables start with a name but no columns or rows.
    ''' </summary>
    Dim dtFormaCobro As System.Data.DataTable = New System.Data.DataTable("dtFormaCobro")
    Dim dtCheque As System.Data.DataTable = New System.Data.DataTable("dtCheque")
    Dim dtTarjeta As System.Data.DataTable = New System.Data.DataTable("dtTarjeta")
    Dim dtNotaCredito As System.Data.DataTable = New System.Data.DataTable("dtNotaCredito")
    Dim dtDeposito As System.Data.DataTable = New System.Data.DataTable("dtDeposito")

    ''' <summary>
    ''' Every new form starts with banimpreso at 0, CargarDatos True and both autoriza counters at
    ''' 0.
    ''' </summary>
    Dim banimpreso As Integer = 0
    Dim myDataSet As New DataSet("myDataSet") ' En ese dataset se colocan los elementos 
    Dim myDataSet2 As New DataSet("myDataSet2") ' En ese dataset se colocan los elementos 
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As System.Data.DataTable = New System.Data.DataTable("detCobranza")
    Dim detAjustes As System.Data.DataTable = New System.Data.DataTable("detAjustes")
    Dim detPrecio As New DataTable 'utilizado para guardar el precio de un producto
    Dim detRemision As New DataTable("detRemision")
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As DataSet = New DataSet
    Dim dsMoverVentas As DataSet = New DataSet
    Dim detVentas2 As New DataTable
    Dim txtPrecio As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0

    Dim estadotxt As New System.Windows.Forms.TextBox
    Dim activotxt As New System.Windows.Forms.TextBox

    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet

    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet
#End Region

    Public Sub New()
        InitializeComponent()
        ' It runs only after InitializeComponent, so any controls it touches already exist;
        ' swapping the two calls would run it before the controls are created.
        VerificarPedidosNoCubiertos()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose; from the finalizer, disposing is
        ' False and managed objects are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form is disposed in every case, so this call stays outside both checks.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
