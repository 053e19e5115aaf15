' Holds the fields and lifetime code of a Windows Forms screen for delivering goods against a
' remission. It declares event-bound controls, helper objects, DataSets and DataTables for
' delivery detail rows, and a few flags. The constructor builds the controls, and Dispose releases
' the component container before the base form cleans up.
Namespace stock
Partial Public Class EntregaMercaderiaRemision
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador deTabla y columna de tablas "

    ''' <summary>
    ''' WithEvents lets handlers attach to this grid's events with Handles clauses, but nothing here
    ''' assigns it, so it stays Nothing until other code sets it.
    ''' </summary>
    Dim WithEvents myDataGrid As System.Windows.Forms.DataGrid

#End Region

    ''' <summary>
    ''' The base Form constructor runs first, then InitializeComponent creates the controls, so code
    ''' that reads the control fields must run after this call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, where disposing is True. During
        ' finalization, managed objects may already be collected and are left alone, while the
        ' base call runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves its Handles-bound
    ''' handlers to that control.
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
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' These helper objects are created once for each form instance and shared by all of its
    ''' methods.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentEntregaMercaderia As New sentEntregaMercaderia.EntregaMercaderia
    Dim sentdetpc As New SentDetallePc.DetPc

    ''' <summary>
    ''' The string passed to each constructor becomes the DataSetName or TableName.
    ''' </summary>
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")

    Dim detEntrega As New DataTable("detEntrega")
    Dim detEntregaDetVentas As New DataTable("detEntregaDetVentas")
    Dim DetEntregaVentas As New DataTable("DetEntregaVentas")
    Dim aux3 As New TxtMoneda.TxtMoneda
    Dim aux4 As New TxtMoneda.TxtMoneda
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet
    ''' <summary>
    ''' These public fields start empty so a caller can set them before showing the form.
    ''' </summary>
    Public NroSerie As String = ""
    Public Iniciovigencia As String = ""
    Dim Nuevo As Boolean = False
    ''' <summary>
    ''' The integer literal 0 is converted implicitly, so condiciones starts as the string "0"
    ''' rather than empty.
    ''' </summary>
    Public condiciones As String = 0

    Dim DsMover As New DataSet
End Class
End Namespace
