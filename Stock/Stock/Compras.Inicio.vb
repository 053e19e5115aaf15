' Holds the per-instance state of the Compras form, a Windows Forms form declared as a partial
' class: helper objects, two event-bound grids, datasets and named tables, currency text boxes and
' Boolean flags, together with the constructor and the disposal override.
Imports MetroFramework.Forms
Imports SentCompra

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports EsquemasFacturacionElectronica
Imports FacturacionElectronica


Namespace stock
Partial Public Class Compras
    Inherits System.Windows.Forms.Form

#Region " Declaraciones "


    Dim IdReporte As String
    Dim sentFuncion As New Funcion.Funcion()
    Dim sentfuncion2 As New Funcion.Cadenas()
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim sentCompras As New SentCompra.Compra
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid

    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detCompra As New DataTable("ComprasDetalle")
    Dim detPaganza As New DataTable("PaganzaDetalle")
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverCompras As New DataSet


    Dim detFormaPago As New DataTable
    Dim dtCheque As New DataTable
    Dim dtTarjeta As New DataTable
    Dim dtNotaCredito As New DataTable
#End Region

#Region " Variables "

    Dim aceptar As Boolean = True
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    Dim importeFormaPago As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' The four modification flags start False, while aceptar and CargarDatos start True.
    ''' </summary>
    Dim modificarFormaPago As Boolean = False
    Dim modificarCheque As Boolean = False
    Dim modificarTarjeta As Boolean = False
    Dim modificarNotaCredito As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not during
        ' finalization.
        If disposing Then
            ' components stays Nothing when the form owns no container components, so this check
            ' avoids a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base disposal runs whether disposing is True or False.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
