' Declares a form's shared state (helper objects, two grids whose events are handled, datasets
' with named tables, and flags), a constructor that calls MakeTableEntrega before
' InitializeComponent, and a Dispose that frees designer components.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Funcion.Funcion
Imports funcion.Cadenas

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentDevolucion As New SentDevolucion.Devolucion
    Private sentEntregaMercaderia As New sentEntregaMercaderia.EntregaMercaderia
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these grids, and handlers rebind whenever a new
    ''' grid instance is assigned.
    ''' </summary>
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Dim descuentoConcedido As Integer = 0
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.Iva
    Dim sentdetpc As New SentDetallePc.DetPc
    Private ZalroRex As New ZalroRex.Cobranzas
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detDevolucion As New DataTable("DevolucionDetalle")
    Dim detVentas As New DataTable("VentasDetalle")
    Dim detPaganza As New DataTable("PaganzaDetalle")
    Dim detPrecio As New DataTable
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverDevolucion As New DataSet
    Dim NroSerie As String = ""

    Dim CodModulo As Long = 104
    Dim CodSistemas As Long = 2

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        ' This runs before InitializeComponent, so designer controls are still Nothing here and
        ' only the fields initialized above exist.
        MakeTableEntrega()
        ' Se requiere esta llamada para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization, and the
        ' base call runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms

#End Region

End Class
End Namespace
