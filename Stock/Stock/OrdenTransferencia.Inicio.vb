' Defines the Windows Forms window stock.OrdenTransferencia. The constructor builds its controls,
' Dispose releases them, and the fields hold the form's helper objects, datasets and tables as
' state.
Imports SentOrdenTransferencia.Orden
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports SentDetallePc.DetPc
Imports SentIva.Iva
Imports System.Data.SqlClient
Imports FacturacionElectronica.FE
Imports FacturacionElectronica
Imports System.Math
Imports BD.Seguridad

Namespace stock
Partial Public Class OrdenTransferencia
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The components container can be Nothing when no designer component needed one, so it
            ' is checked before disposing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs whether or not disposing is True, so the form's own resources are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

    Public sentFuncion As New Funcion.Funcion
    Public sentfuncion2 As New Funcion.Cadenas
    Dim ao As New SentOrdenTransferencia.Orden
    Dim sentdetpc As New SentDetallePc.DetPc
    Private sentIva As New SentIva.Iva

    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim dsDetalleVenta As DataTableReader
    Dim detOrdenCompra As New DataTable("detOrdenCompra")
    Dim detPrecio As New DataTable()

    Dim CargarDatos As Boolean = True

    Dim dsRecorrer As New DataSet()
    Dim dsMoverVentas As New DataSet()
    Dim detOrdenCompra2 As New DataTable()
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim Eliminado As Boolean = False

#End Region

End Class
End Namespace
