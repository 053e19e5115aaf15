' Holds the state of a Windows Forms adjustment form: helper objects created with the form,
' datasets and data tables, counters and settings, and a few text boxes and labels. The
' constructor builds the controls, and Dispose releases the components container before the base
' form cleans up.
Imports System.Data.SqlClient

Namespace stock
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    Private sentFuncion As New Funcion.Funcion
    Private sentfuncion2 As New Funcion.Cadenas
    Private sentAjustes As New SentAjustes.Ajustes
    Private sentIva As New SentIva.Iva
    Private sentdetpc As New SentDetallePc.DetPc

    Private sentVentas As New SentVentas.Ventas

    Private numero As String
    ''' <summary>
    ''' Typed as Object, so members of these datasets are resolved by late binding at run time
    ''' rather than checked when compiling.
    ''' </summary>
    Private myDataSet As Object = New DataSet("myDataSet")
    Private myDataSet2 As Object = New DataSet("myDataSet2")

    ''' <summary>
    ''' Both tables start empty with no columns; only their names are set here.
    ''' </summary>
    Private detAjustes As New DataTable("AjustesDetalle")
    Private detcobranza As New DataTable("CobranzaDetalle")

    Private COMPRA As Long
    Private CargarFormaPago As Integer

    Private porcentaje_Iva As Decimal

    Private Color1 As String
    Private Color2 As String

    Private Linea As Integer
    Private Linea_2 As Integer

    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer

    ''' <summary>
    ''' Starts True, while the numeric fields below default to zero and the strings to Nothing.
    ''' </summary>
    Private CargarDatos As Boolean = True

    Private dsRecorrer As New DataSet

    Private dsMoverAjustes As New DataSet

    Private dr As SqlDataReader

    Private codmoneda As Long
    Private tipocliente As Long

    Private precioAjusteLista As Decimal


    Private VencimientoFactura As Integer
    Private PorcientoDescuento As String


    Private ControlLimite As Integer


    Private cuentacuota As Long
    Private fechaPV As String
    Private decimales As Integer
    Private canDecimales As Integer
    Private StockNegativo As Integer
    Private men As String

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist before any other code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True; the base call runs in every
        ' case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
