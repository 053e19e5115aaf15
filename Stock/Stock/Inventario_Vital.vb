' Declares part of a Windows Forms form in the Stock namespace: its working fields, its
' constructor, its Dispose override and the control fields the designer fills. Construction runs
' in a fixed order. Field initializers create three helper objects right after MyBase.New,
' InitializeComponent then builds the controls, and only then do MakeTable, limpiar,
' Principal.AsignarEventos (given the form itself) and Configuraciones run. The DataTable fields
' start as Nothing and the numeric fields start at zero until other members of the class assign
' them.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Inventario_Vital
    Inherits System.Windows.Forms.Form
#Region "Definiciones Globales"
    ''' <summary>
    ''' These three objects are created per form instance as field initializers, after MyBase.New
    ''' and before the rest of the constructor body, so they already exist when any call in New
    ''' runs.
    ''' </summary>
    Dim sentInventario As New QuaneRio.Inventario
    Dim CierreInv As New CierreInventarioParcial_Ajuste
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle()
    Dim manejavenc As Long
    ''' <summary>
    ''' Starts as True for every new form, while the other flags and counters here start at zero or
    ''' Nothing.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim EstadoDetalle As Integer
    Dim Linea As Integer
    Dim Color1 As String
    Dim Color2 As String
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim detInventario As DataTable
    Dim dtDatos As DataTable
    Dim dtMoneda As DataTable
    ''' <summary>
    ''' All four start at zero, and Decimal keeps base-ten fractions exact, so 0.1 plus 0.2 gives
    ''' exactly 0.3.
    ''' </summary>
    Dim costo, cotiproducto, cotizacion, cantidad As Decimal
    Dim canDecimales As Integer
    Dim codSucursalPertenece As Long
    Dim _Cantidad As Decimal
    Dim _Apertura As String
    Dim dtInv As DataTable

    Dim _CodProducto As String
    ''' <summary>
    ''' The Integer 0 is converted implicitly to a String, so the field starts holding the text "0",
    ''' not Nothing.
    ''' </summary>
    Dim _Complementario As String = 0

#End Region

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

        MakeTable()
        ' These calls come after InitializeComponent, so every control field declared below
        ' already exists when they run, and Me passes the fully built form to
        ' Principal.AsignarEventos.
        limpiar()
        Principal.AsignarEventos(Me)
        Call Configuraciones()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call; on the finalizer path managed
        ' objects such as the container are left alone because they may already be finalized.
        If disposing Then
            ' components stays Nothing when the designer added nothing that needs the container,
            ' and the check avoids a NullReferenceException in that case.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base Form still releases its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared as a Label despite its name, so it shows text and takes no typed input.
    ''' </summary>
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As vbWindowsUI.FlatRadioButton
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents RadioButton2 As vbWindowsUI.FlatRadioButton
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
#End Region

End Class
End Namespace
