' Holds the state and controls of a Windows Forms form. Its fields include helper objects, several
' in-memory DataSets and DataTables, formatting values and flags. Its controls are declared
' WithEvents so that Handles clauses can attach to their events. The constructor calls
' InitializeComponent first. Dispose releases the components container only when the form is
' disposed explicitly, and then always passes to the base form.
Namespace Stock
Partial Public Class EntregaMercaderia
    Inherits System.Windows.Forms.Form
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentEntregaMercaderia As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE
    Dim sentInformes As New SentInformes.Informes
    Dim sentdetpc As New SentRangoComprobanteDetalle2.SentRangoComprobanteDetalle
    ''' <summary>
    ''' The string given to each DataSet or DataTable constructor becomes its DataSetName or
    ''' TableName, which identifies that object by name, for example in XML output.
    ''' </summary>
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim Color1 As String
    Dim Color2 As String
    Dim decimales, canDecimales As Integer
    ''' <summary>
    ''' This WithEvents grid is declared but not created here. It stays Nothing, and none of its
    ''' events are raised, until a grid is assigned to it.
    ''' </summary>
    Dim WithEvents myDataGrid As DataGrid
    Dim detEntrega As New DataTable("detEntrega")
    Dim detEntregaCopy As New DataTable("detEntregaCopy")
    'nuevo
    Dim detEntregaDetVentas As New DataTable("detEntregaDetVentas")
    Dim DetEntregaVentas As New DataTable("DetEntregaVentas")
    Dim aux3 As New TxtMoneda.TxtMoneda
    Dim aux4 As New TxtMoneda.TxtMoneda
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet

    Dim Nuevo As Boolean = False
    ''' <summary>
    ''' CStr(0) makes the starting value the string "0", not an empty string.
    ''' </summary>
    Dim condiciones As String = CStr(0)
    Dim ds As New DataSet
    Dim DsMover As New DataSet

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, since every Friend WithEvents
    ''' control below is Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True when Dispose is called from code rather than by the finalizer, and
        ' only then are managed components released.
        If disposing Then
            ' The Nothing check covers a form whose components container was never created.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs in both cases so that the form's own window handle and resources
        ' are released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Friend makes these controls reachable from the whole assembly, and WithEvents moves their
    ''' event handlers whenever a new control is assigned.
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

End Class
End Namespace
