' A Windows Forms form that holds the state its screen works with: helper objects from the
' Funcion, SentVentas, SentOrdenPreparacion and SentDetallePc namespaces, several datasets and
' named tables, flags and counters, and the controls it hosts. Building the form creates the field
' objects first and then the controls through InitializeComponent. Dispose releases the components
' container before handing off to the base form. The fields are instance-level, so they live as
' long as the form does and any member of the class can use them.
Imports stock
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Runtime.CompilerServices

Namespace stock
Partial Public Class OrdenPreparacionJefe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Being WithEvents, any Handles clause on this grid stays bound when a different grid is
    ''' assigned to the field.
    ''' </summary>
    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid

    ''' <summary>
    ''' These helper objects are created once per form instance and reused for its whole lifetime.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas

    Dim sentVentas As New SentVentas.Ventas
    Dim sentOrdenPreparacion As New SentOrdenPreparacion.OrdenPreparacion
    Dim sentdetpc As New SentDetallePc.DetPc

    ''' <summary>
    ''' The names passed here become DataSetName and TableName, which can later be used to look a
    ''' table up in a Tables collection.
    ''' </summary>
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detPreparar As New DataTable("detPreparar")
    Dim detPrepararDetVentas As New DataTable("detPrepararDetVentas")
    Dim DetEntregaVentas As New DataTable("DetEntregaVentas")
    Dim detORPreparacion As New DataTable("detORPreparacion")

    ''' <summary>
    ''' These two TxtMoneda instances are separate from the designer-declared TxtMoneda3 and
    ''' TxtMoneda4 controls.
    ''' </summary>
    Dim aux3 As New TxtMoneda.TxtMoneda
    Dim aux4 As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Public, so it can be set from outside the form; it starts as True.
    ''' </summary>
    Public CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet

    Dim Nuevo As Boolean = False
    ''' <summary>
    ''' The integer literal is converted implicitly, so the field starts as the string "0".
    ''' </summary>
    Dim condiciones As String = 0
    Dim ds As New DataSet
    Dim DsMover As New DataSet

    Dim Reimpresion As Integer = 0

    Dim Preparado As Boolean = True
    Dim Preparado2 As Boolean = True

    ''' <summary>
    ''' Long counters that start at zero for each new form instance.
    ''' </summary>
    Dim conta As Long = 0
    Dim conta2 As Long = 0

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' In VB, field initializers run right after MyBase.New, so all the helpers and tables above
    ''' exist before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call; the Nothing check
        ' covers a form that has no components container.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own resources are released even when
        ' disposing is False.
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' Friend WithEvents makes each control reachable within the assembly and lets Handles clauses
    ''' attach to its events.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label

#End Region

End Class
End Namespace
