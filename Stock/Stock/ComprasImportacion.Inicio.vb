Option Strict Off
Option Explicit On


Imports System.Data.SqlClient

Namespace stock
Partial Public Class ComprasImportacion
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    ''' <summary>
    ''' WithEvents grids start as Nothing. Their Handles clauses only take effect once a grid is
    ''' assigned to the field, and they move to any grid assigned later.
    ''' </summary>
    Dim WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Dim WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim sentCompras As New SentComprasImportacion.ComprasImportacion
    Dim sentprecioventa As New SentPrecioVenta.PrecioVenta

    'estas variable se movieron de decalaciond de variables
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim myDataSet3 As New DataSet("myDataSet3")
    Dim myDataSet4 As New DataSet("myDataSet4")
    Dim myDataSet5 As New DataSet("myDataSet5")

    ''' <summary>
    ''' A DataTable can belong to only one DataSet at a time, so each of these tables can go into
    ''' just one of the datasets above. Table names must also be unique inside a DataSet, because
    ''' grids and relations look tables up by name.
    ''' </summary>
    Dim detCompra As New DataTable("ComprasDetalle")
    Dim detPaganza As New DataTable("PaganzaDetalle")
    Dim detOrdenCompra As New DataTable("OrdenCompra")
    Dim detGastoCompra As New DataTable("GastoCompra")
    Dim detPorcentajePrecio As New DataTable("PorcentajePrecio")

    ''' <summary>
    ''' This table has no name, unlike the ones above.
    ''' </summary>
    Dim detprecio As New DataTable

    Private CargarDatos As Boolean = True ' este es para controlar que al cargar  la forma o entrar al metodo load no llene automaticamente los datos 
    Dim dsRecorrer As New DataSet
    Dim dsMoverCompras As New DataSet
    Dim dsprecio As New DataSet
    ''' <summary>
    ''' This box is created with the form rather than by InitializeComponent, so designer layout
    ''' settings do not apply to it.
    ''' </summary>
    Friend WithEvents activotxt As New System.Windows.Forms.TextBox

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        ' MyBase.New must stay first. VB runs the field initializers right after it, so the
        ' datasets, tables and activotxt already exist when InitializeComponent runs.
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose, not when called from the
        ' finalizer.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call must run in both cases so the form's window handle is released.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.

#End Region

End Class
End Namespace
