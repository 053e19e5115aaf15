' Partial Windows Forms class that declares a form's working state and its designer control
' fields, with the constructor and Dispose override. The constructor only runs
' InitializeComponent, which is expected to create and lay out the Friend WithEvents controls. The
' private fields hold helper objects, DataSets, DataTables and flags that other members of the
' class can share across the form's lifetime.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.DataSet
Imports System.String
Imports Funcion
Imports Funcion.Cadenas
Imports SentRecepcionMercaderias
Imports SentRangoComprobanteDetalle

Namespace Stock
Partial Public Class ReciboMercaderiaRemisionCompras


    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses attach to this grid's events, but nothing here
    ''' creates it, so it stays Nothing until assigned.
    ''' </summary>
    Private WithEvents myDataGrid As DataGrid

    ''' <summary>
    ''' These field initializers run when the form is constructed, before InitializeComponent, so
    ''' the helpers exist once any control event fires.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentRecepcionMercaderia As New RecepcionMercaderia
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' The string passed in becomes each DataSet's DataSetName; the DataTables below get their
    ''' TableName the same way and are not yet added to any DataSet.
    ''' </summary>
    Dim myDataSet As DataSet = New DataSet("myDataSet")
    Dim myDataSet2 As DataSet = New DataSet("myDataSet2")
    Dim detRecepcion As DataTable = New DataTable("detRecepcion")
    Dim detRecepcionDetCompras As DataTable = New DataTable("detRecepcionDetCompras")
    Dim DetRecepcionCompras As DataTable = New DataTable("DetRecepcionCompras")
    Dim aux3 As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
    Dim aux4 As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Initial flag values: CargarDatos starts True, Nuevo starts False, and condiciones holds the
    ''' string "0" rather than a number.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As DataSet = New DataSet
    Dim dsMoverCompras As DataSet = New DataSet
    Dim Nuevo As Boolean = False
    Dim condiciones As String = "0"
    Dim ds As DataSet = New DataSet
    Dim DsMover As DataSet = New DataSet

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on an explicit Dispose call (disposing True),
        ' not during finalization; the base Dispose runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declaring the controls WithEvents means assigning a new instance to a field moves any
    ''' Handles-bound handlers to that instance.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdUltimo As Button
    Friend WithEvents cmdSiguiente As Button
    Friend WithEvents cmdAnterior As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Linea5 As Label
    Friend WithEvents Linea3 As Label
    Friend WithEvents Linea4 As Label
    Friend WithEvents Linea6 As Label
    Friend WithEvents Linea1 As Label
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Linea2 As Label
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents Label31 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFocus As TextBox
    Friend WithEvents TextBox13 As TextBox
End Class
End Namespace
