' Holds the state of a Windows Forms form: two DataGrid controls, helper objects, two named
' DataSets, detail tables for transferencia and cobranza, and a load flag. The constructor builds
' the controls, and Dispose frees the component container before the base form cleans up.
Imports MetroFramework
Imports BD 'este .net agrego xq no actualizaba los cambios

Namespace stock
Partial Public Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form

    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid

    Public sentFuncion As New Funcion.Funcion
    Public sentfuncion2 As New Funcion.Cadenas
    Dim senttransferencia As New SentTransferencia.transferencia
    Public sentIva As New SentIva.Iva
    Public sentdetpc As New SentDetallePc.DetPc
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    ''' <summary>
    ''' Named tables are created empty here; their columns must be defined before rows are added.
    ''' </summary>
    Dim dettransferencia As New DataTable("transferenciaDetalle")
    Dim detcobranza As New DataTable("CobranzaDetalle")
    Dim CargarDatos As Boolean = True


    Public dsRecorrer As New DataSet
    Public dsMovertransferencia As New DataSet

    Private WithEvents activotxt As New TextBox

    ''' <summary>
    ''' InitializeComponent must run first so controls exist before use.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is freed only when disposing is True, and MyBase.Dispose runs
        ' in every case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
