' Partial form class holding the helper objects and data tables its other parts share, with a
' constructor that builds the designer controls and a disposal override.
Namespace stock
Partial Public Class VentasConsignacion
    Inherits System.Windows.Forms.Form

    Public sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.Iva
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentdetpc As New SentDetallePc.DetPc

    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
    Private myDataSet As New DataSet("myDataSet")
    Private myDataSet2 As New DataSet("myDataSet2")
    Dim detVentas = New DataTable("VentasDetalle")
    Dim detcobranza = New DataTable("CobranzaDetalle")
    Dim detPrecio As New DataTable
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet
    Dim detVentas2 As New DataTable

    ''' <summary>
    ''' InitializeComponent must run first, so the designer's controls exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call; from the finalizer
        ' path only the base class cleans up.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
