' Holds the Devolucion form's shared state: helper objects from the imported libraries, one named
' DataSet, three named detail DataTables, a loading flag and two numeric codes, all kept in fields
' for the rest of the class. The constructor builds the designer controls, and Dispose frees the
' component container before the base form cleans up.
Imports SentDevolucion
Imports SentVentas
Imports SentPaganzas
Imports SentIva
Imports SentDetallePc
Imports ZalroRex
Imports Funcion
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports BD
Namespace stock
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "


    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid


#End Region
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentDevolucion As New SentDevolucion.Devolucion
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.Iva
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim ZalroRex As New ZalroRex.Cobranzas
    Dim myDataSet As New DataSet("myDataSet")
    Dim detDevolucion As DataTable = New DataTable("DevolucionDetalle")
    Dim detVentas As DataTable = New DataTable("VentasDetalle")
    Dim detPaganza As DataTable = New DataTable("PaganzaDetalle")
    Dim detPrecio As New DataTable
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverDevolucion As New DataSet
    Dim CodModulo As Long = 104
    Dim CodSistemas As Long = 2
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim detVentas2 As New DataTable

    Public Sub New()
        ' The base Form is built first so that InitializeComponent can add controls to it.
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' This check avoids a NullReferenceException when no component container was created.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs whether disposing is True or False, so the base form always gets its own
        ' cleanup.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
