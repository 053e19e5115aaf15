' Holds the construction, disposal and field declarations of a Windows form. The constructor calls
' InitializeComponent once the base form exists, and by then the initializers below have already
' created the helper objects, data sets, data tables and text box. Dispose frees the designer
' component container only on an explicit dispose, then always hands cleanup to the base form.
Option Strict Off
Option Explicit On
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports System.Data.SqlClient
Imports SentTransferencia.transferencia
Imports SentIva.Iva
Imports SentDetallePc.DetPc
Imports System.Convert
Imports Emailer.EmailerClass
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Namespace stock
Partial Public Class TransferenciaCheck
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' VB runs the field initializers right after this base call, so the helper objects and
        ' empty data containers already exist when InitializeComponent runs.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Each form instance creates its own set of these library objects.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion
    Dim sentfuncion2 As Funcion.Cadenas = New Funcion.Cadenas
    Dim senttransferencia As Global.SentTransferencia.transferencia = New Global.SentTransferencia.transferencia
    Dim sentIva As Global.SentIva.Iva = New Global.SentIva.Iva
    Dim sentdetpc As SentDetallePc.DetPc = New SentDetallePc.DetPc

    Private myDataSet As DataSet = New DataSet("myDataSet")
    Private myDataSet2 As DataSet = New DataSet("myDataSet2")
    ''' <summary>
    ''' These table names become each table's TableName, the key for looking a table up once it is
    ''' added to a data set's Tables collection; both start with no columns or rows.
    ''' </summary>
    Private dettransferencia As DataTable = New DataTable("transferenciaDetalle")
    Private detcobranza As DataTable = New DataTable("CobranzaDetalle")
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As DataSet = New DataSet
    Dim dsMovertransferencia As DataSet = New DataSet
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these grids; they start as Nothing, and assigning
    ''' a grid later moves the attached handlers to it.
    ''' </summary>
    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Dim activotxt As TextBox = New TextBox

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call; from the finalizer, managed objects
        ' such as the component container must not be touched.
        If disposing Then
            ' components stays Nothing when the form holds no designer components, so this check
            ' avoids a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in every case so the base form releases its own window handle and controls.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Friend exposes these controls to the rest of the assembly, and WithEvents lets handlers bind
    ''' to them through Handles clauses.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents VsNetMenuProvider1 As vbWindowsUI.VSNetMenuProvider
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda

End Class
End Namespace
