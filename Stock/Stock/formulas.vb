' Defines a Windows Forms window as a partial class, holding its data sets, a detail table, cost
' and decimal settings and several control references. The constructor builds the controls through
' InitializeComponent, and Dispose releases the components container before the base form cleans
' up.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Namespace stock
Partial Public Class formulas
    Inherits System.Windows.Forms.Form

    Private sentFuncion As New Funcion.Funcion
    Private sentfuncion2 As New Funcion.Cadenas
    Private sentFormula As New SentFormula.formula
    Private numero As String
    ''' <summary>
    ''' Declared As Object, so access to this DataSet is late-bound unless it is cast back to
    ''' DataSet.
    ''' </summary>
    Private myDataSet As Object = New DataSet("myDataSet")
    Private myDataSet2 As Object = New DataSet("myDataSet2")
    Dim detFormula As DataTable = New DataTable("FormulaDetalle")
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Starts as True when the form is created.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private dsRecorrer As New System.Data.DataSet
    Private dsMoverFormula As New DataSet
    Private dr As SqlDataReader
    Private codmoneda As Int64
    Private decimales As Integer
    Private candecimales As Integer
    Dim fec As Date
    Dim tipoinf As Byte
    Dim cantidadtotal As Decimal
    Private precio As Decimal
    Private CostoProd As Decimal
    Private CostoUnitario As Decimal
    Private CostoTotal As Decimal
    Dim fechaPV As String
    Dim GeneraCodGen As Integer
    Dim CodGen As String
    Private dtcodigo As DataTable
    Dim components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label9 As System.Windows.Forms.Label

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Components are disposed only when disposing is True, and a Nothing container is skipped; the
    ''' base Dispose runs in every case.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
