' Holds the purchase-order form's shared state: query helper objects, datasets and data tables for
' order details and prices, two flags and a currency text box. The constructor calls
' InitializeComponent, and Dispose releases the components container.
Imports BD.BD
Imports MetroFramework
Imports Funcion.Funcion
Imports SentOrdenCompra.OrdenCompra
Imports SentDetallePc.DetPc
Imports SentProducto.Producto
Imports SentComprobante.Comprobante
Imports WinPopup.WinPopup
Imports Funcion

Namespace stock
Partial Public Class OrdenCompra
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

    Public sentFuncion As New Funcion.Funcion
    Public sentfuncion2 As New Funcion.Cadenas
    Public sentOrdenCompra As New SentOrdenCompra.OrdenCompra
    Public sentdetpc As New SentDetallePc.DetPc

    Public myDataSet As New DataSet("myDataSet")
    Public myDataSet2 As New DataSet("myDataSet2")
    Public detOrdenCompra As New DataTable("detOrdenCompra")
    Public detPrecio As New DataTable
    Public required1 As Boolean
    Public required2 As Boolean

    Dim CargarDatos As Boolean = True

    Public dsRecorrer As New DataSet
    Public dsMoverVentas As New DataSet
    Public detOrdenCompra2 As New DataTable

    Public txtPrecio As New TxtMoneda.TxtMoneda

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The components container can be Nothing, so it is checked before it is disposed.
            If components IsNot Nothing Then components.Dispose()
        End If
        ' The base Form's Dispose runs whether disposing is True or False.
        MyBase.Dispose(disposing)
    End Sub

End Class

End Namespace
