' Declares the instance state of a Windows Forms form and no behaviour. The state covers helper
' objects, ADO.NET data holders (DataTables, DataSets and SqlDataReaders), decimal working values,
' counters, flags and WithEvents controls. Because the class is Partial, every member declared
' here is shared with any other declaration of the same class. None of the fields has an
' initializer, so each starts at its type's default value.
Imports Funcion
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Namespace stock
Partial Public Class Devolucion_Telveza
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Private sentFuncion As Funcion.Funcion
    Private sentfuncion2 As Funcion.Cadenas
    ''' <summary>
    ''' At class level Dim declares a Private field, so these helper objects can only be reached
    ''' from this class and start as Nothing until assigned.
    ''' </summary>
    Dim sentDevolucion As SentDevolucion.Devolucion
    Dim sentVentas As SentVentas.Ventas
    Dim sentIva As SentIva.Iva
    Dim sentdetpc As SentDetallePc.DetPc
    Dim SentSaldoCliente As SentSaldoCliente.SaldoCliente
    Dim ZalroRex As ZalroRex.Cobranzas
    ''' <summary>
    ''' The DataTable and DataSet fields are Nothing until some code fills them, so reading them
    ''' first throws a NullReferenceException.
    ''' </summary>
    Dim detPrecio As DataTable
    Dim numero As String
    ''' <summary>
    ''' Typed As Object, so member access on these two fields is late-bound and only checked at run
    ''' time.
    ''' </summary>
    Dim myDataSet As Object
    Dim myDataSet2 As Object
    Dim detDevolucion As DataTable
    Dim detVentas As DataTable
    Dim detPaganza As DataTable
    ''' <summary>
    ''' Long and Integer fields start at zero, so a zero value cannot be told apart from one that
    ''' was never set.
    ''' </summary>
    Dim tipocliente As Long
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps base-10 fractions exact, so a rate such as 0.1 suffers no binary rounding when
    ''' it is multiplied into amounts.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' Starts False until code sets it.
    ''' </summary>
    Dim CargarDatos As Boolean
    Dim dsRecorrer As DataSet
    Dim dsMoverDevolucion As DataSet
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy, so it must be closed before that connection
    ''' runs another command, unless multiple active result sets are enabled.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim dr2 As SqlDataReader
    Dim drVentas As DataSet
    Dim drVentas2 As SqlDataReader
    ''' <summary>
    ''' WithEvents lets methods attach through Handles clauses, and assigning a new grid to the
    ''' field moves those handlers to the new instance.
    ''' </summary>
    Dim WithEvents myDataGrid As DataGrid

    Dim WithEvents mydatagrid2 As DataGrid
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents cmdenviarmail As System.Windows.Forms.Button
    ''' <summary>
    ''' Starts False; a Boolean field with no initializer needs no explicit reset after
    ''' construction.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim cuentacuota As Long
    Dim fechaPV As String
    ''' <summary>
    ''' These sale amounts are Decimal, so sums and products of prices and quantities stay exact to
    ''' the stored scale.
    ''' </summary>
    Dim canventa As Decimal
    Dim prelisventa As Decimal
    Dim prenetventa As Decimal
    Dim prebruventa As Decimal
    Dim cosventa As Decimal
    Dim ivaventa As Decimal
    Dim descventa As Decimal
    Dim porcomiventa As Decimal
    Dim encontro As Integer
    Dim existeVenta As Long
    Dim decimales As Integer
    Dim candecimales As Integer
    Dim CodModulo As Long
    Dim CodSistemas As Long
    ''' <summary>
    ''' Both totals start at zero, so any code that accumulates into them must reset them itself
    ''' before it sums again.
    ''' </summary>
    Dim totalsaldo As Decimal
    Dim totalsaldofactura As Decimal
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, so string methods called on them
    ''' fail until a value is assigned.
    ''' </summary>
    Dim valideztimbrado As String
    Dim serie As String
    Dim nrotimbrado As String
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox


    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly, not only from this
    ''' form.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Private WithEvents keeps these controls hidden outside the class while still letting its
    ''' methods handle their events.
    ''' </summary>
    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Private WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Private WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Private WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Private WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Private WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Private WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Private WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Private WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label

#End Region
End Class
End Namespace
