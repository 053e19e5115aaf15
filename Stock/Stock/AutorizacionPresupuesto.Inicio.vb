' Declares the state of a partial Windows Forms class: helper objects, two named DataSets, several
' DataTables, a Boolean flag, an Integer starting at 1 and a TxtMoneda control, all created with
' each form instance before InitializeComponent runs. Dispose frees the designer components only
' when disposing is True.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports MetroFramework
Imports System.Data.DataSet
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Namespace stock
Partial Public Class AutorizacionPresupuesto
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentAutorizacionPresupuesto As New sentAutorizacionPresupuesto.AutorizacionPresupuesto
    Dim sentIva As New SentIva.Iva
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detAutorizacion As New DataTable("detAutorizacion")
    Dim detPrecio As New DataTable
    Dim CargarDatos As Boolean = True

    Dim dsRecorrer As New DataSet
    Dim dsMoverAutorizacion As New DataSet
    Dim tipoPrecio As Integer = 1
    Dim detAutorizacion2 As New DataTable

    Dim txtPrecio As New TxtMoneda.TxtMoneda

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' On the finalizer path disposing is False, so managed components are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Being WithEvents, Handles clauses follow whatever PictureBox is assigned here; it starts as
    ''' Nothing.
    ''' </summary>
    Private WithEvents cmdBuscaCod As PictureBox
End Class
End Namespace
