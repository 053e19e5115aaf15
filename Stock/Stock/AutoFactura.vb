' Declares the state of a Windows Forms screen and builds nothing else. The helper objects are
' created with the form. Data sets, tables, a SQL reader, counters, totals and text values are
' left at their type defaults until code sets them. The WithEvents fields let handlers declared
' with Handles attach to the grids and controls, and fields declared without a modifier stay
' private to the class.
Imports Funcion
Imports SentCompras
Imports System.Data.SqlClient
Imports FacturacionElectronica

Namespace Stock
Partial Public Class AutoFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Class-level Dim is Private. The helpers are made with the form (the screen has no Load that
    ''' would make them).
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentCompras As New SentCompras.Compra
    ''' <summary>
    ''' Because these are typed As Object, any member used on them is resolved at run time rather
    ''' than checked when compiling.
    ''' </summary>
    Private myDataSet, myDataSet2 As Object
    Dim detCompra As DataTable
    Dim detPaganza As DataTable
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps base-10 fractions exact, so percentage and total arithmetic here avoids the
    ''' rounding drift of Double.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' One As clause after a list of names gives every name that type, so Linea and Linea_2 are
    ''' both Integer and both start at 0.
    ''' </summary>
    Dim Linea, Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' Starts False until set, as does TablesAlreadyAdded below.
    ''' </summary>
    Dim CargarDatos As Boolean
    Dim dsRecorrer As DataSet
    Dim dsMoverCompras As DataSet
    ''' <summary>
    ''' A reader kept as a field stays open across calls until closed, and while open it holds its
    ''' connection busy.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' With WithEvents, reassigning this field moves any Handles-bound handlers to the new grid
    ''' object.
    ''' </summary>
    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Private WithEvents mydatagrid2 As DataGrid
    Dim TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Both names are Long because they share one As clause.
    ''' </summary>
    Dim codmoneda, cuentacuota As Long
    Dim fechaPV As String
    Dim decimales, candecimales As Integer
    ''' <summary>
    ''' These totals begin at 0 with each new form instance.
    ''' </summary>
    Dim totaldescuento As Decimal
    Dim totaliva As Decimal
    Dim totalfactura As Decimal
    Dim ultimoC As Decimal
    Dim NumeroAnterior As Integer
    ''' <summary>
    ''' Created at construction like the other New fields, so each form instance gets its own
    ''' instance.
    ''' </summary>
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' These String fields start as Nothing until assigned.
    ''' </summary>
    Dim numero As String
    Dim nrotimbrado As String
    Dim serie As String
    Dim fechavalidez As String
    Dim nro_concepto As String
    Dim fecha_conceto As String
    Dim des_constancia As String
    Dim nro_control As String

    ''' <summary>
    ''' Friend makes the controls reachable from other code in the same assembly, not only from this
    ''' form.
    ''' </summary>
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtSucursalCob As System.Windows.Forms.TextBox
    Friend WithEvents lblSucursalCob As System.Windows.Forms.Label
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend and Boolean, so other code in the assembly can read or set it, and it starts False.
    ''' </summary>
    Friend ao As Boolean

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
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Both names are private Strings that start as Nothing.
    ''' </summary>
    Private SucursalCobSucursal, SucursalCobIP As String
End Class
End Namespace
