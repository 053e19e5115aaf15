' Declares the state of a Windows form and builds it in its constructor, then releases its
' components on dispose. Fields hold DataTables, decimal values and counters shared by the class's
' other members. The constructor first creates the designer controls, then makes two tables, then
' calls Limpiar, Principal.AsignarEventos and Configuraciones in that fixed order.
Imports Funcion
Imports BD
Imports System.ComponentModel
Imports SentFormula
Imports TxtMoneda
Imports Fecha

Namespace Stock
Partial Public Class FormulaProduccionFabrica
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created once per form, so every member of the form uses this same FormulaFabrica object.
    ''' </summary>
    Private sentFormula As New SentFormula.FormulaFabrica
    Dim Color1 As String
    Dim Color2 As String
    Private Linea As Integer
    ''' <summary>
    ''' Starts as True on every new form.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private EstadoDetalle As Integer
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detMateriaPrima As DataTable
    Private dtDatos As DataTable
    Private dtMoneda As DataTable
    Private costo As Decimal
    Private costoPromedio As Decimal
    Private cotiproducto As Decimal
    Private cotizacion As Decimal
    Private cantidad As Decimal
    Private usuario As String
    Private Candecimales As Integer
    Private detProducto As DataTable
    Private EstadoDetalleProducto As Integer

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        MakeTable()
        ' Runs after InitializeComponent and MakeTable, so the designer controls already exist
        ' when it runs.
        MakeTableProducto()
        Limpiar()
        ' Passes the form itself, after all the earlier setup calls have run.
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit dispose, not when the form is
        ' finalized.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether disposing is True or False, so the base form always gets to clean up.
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Private LineaProducto As Integer
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
#End Region

End Class
End Namespace
