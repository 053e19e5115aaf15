' Holds the per-instance state of a Windows Forms dialog: helper objects, in-memory DataSets and
' DataTables, two grid references and scalar settings that the form's other members read and
' update. The constructor builds the controls through InitializeComponent, which must run before
' any control field is used. Dispose frees the component container before handing off to the base
' form.
Imports System.Drawing.Printing
Imports MetroFramework
Imports System.Data.SqlClient

Namespace stock
Partial Public Class AnalisisPresupuesto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each form instance creates its own helper objects when it is constructed, so separate open
    ''' forms share none of them.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentAnalisisPresupuesto As New sentAutorizacionPresupuesto.AutorizacionPresupuesto
    Dim sentIva As New SentIva.Iva
    Dim sentdetpc As New SentDetallePc.DetPc

    ''' <summary>
    ''' Typed as Object, so members used on these DataSets are bound late, at run time.
    ''' </summary>
    Dim myDataSet As Object = New DataSet("myDataSet")
    Dim myDataSet2 As Object = New DataSet("myDataSet2")
    Dim detAutorizacion As New DataTable("detAutorizacion")
    Dim detPrecio As New DataTable
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal

    Dim Color1, Color2 As String
    Dim Linea, Linea_2 As Integer
    Dim EstadoDetalle, EstadoDetalle2 As Integer
    ''' <summary>
    ''' Starts True, so the flag reads as set until some member clears it.
    ''' </summary>
    Dim CargarDatos As Boolean = True

    Dim dsRecorrer As New DataSet
    Dim dsMoverAutorizacion As New DataSet
    Dim dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' WithEvents lets handler methods attach to these grids' events through Handles clauses.
    ''' </summary>
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid

    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim tipocliente As Long
    ''' <summary>
    ''' Starts at 1 rather than the Integer default of 0.
    ''' </summary>
    Dim tipoPrecio As Integer = 1
    Dim precioventalista As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String
    Dim Estado As Integer
    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim detAutorizacion2 As New DataTable
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim contadorCosto As Integer
    Dim banVar As String
    Dim CONSULTADESC As Decimal

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar reemplazos de formulario para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so the components container is
        ' released only then and not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so handlers can bind to these controls with Handles clauses.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button

End Class
End Namespace
