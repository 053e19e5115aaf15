' Declares the state and controls of a Windows Forms form whose constructor and disposal are shown
' here. Construction builds the controls before anything else can touch them. Disposal frees the
' component container and then the base form. The fields hold helper objects, data tables, data
' readers and plain values that the form's other code shares between event handlers, so they live
' as long as the form.
Imports System.Data.SqlClient
Imports Funcion
Imports System.Math
Imports vb = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms
Imports SentRangoComprobanteDetalle

Namespace Stock
Partial Public Class Tintometrico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These helper instances are created once with the form and shared by every method of the
    ''' class, so no handler needs to build its own.
    ''' </summary>
    Dim SentTintometrico As New SentTintometrico.SentTintometrico
    ''' <summary>
    ''' Both tables start as Nothing and stay so until some code assigns them, so a reader must
    ''' check for Nothing first.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Starts True at construction; any code that reads it sees True until something sets it False.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim direccionTemporal As String = ""
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' The table gets its name at creation, so it can later be found by that name inside a DataSet.
    ''' </summary>
    Dim detVentas As New DataTable("detVentas")
    Private myDataSet = New DataSet("myDataSet")
    ''' <summary>
    ''' All three counters start at zero, as Integer fields do in Visual Basic.
    ''' </summary>
    Dim EstadoDetalle, Linea, ultimaLinea As Integer
    Dim detallePedido As DataTable
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private dr, dr2 As SqlDataReader
    Dim codcompro As Long
    Dim numero As String
    Dim numcompro As String
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet
    Dim dt As DataTable

    Dim puerto As String
    Dim c As Integer


    Dim Color1, Color2 As String
    ''' <summary>
    ''' These start at zero, so zero means no choice has been stored yet.
    ''' </summary>
    Dim base, marca, medida As Integer

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdReporte As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Two separate color pickers, each raising its own events because they are declared
    ''' WithEvents.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    ''' <summary>
    ''' The radio buttons carry numbers 1 to 15 that run on across the Base, Marca and Medida names
    ''' instead of restarting for each group.
    ''' </summary>
    Friend WithEvents rbBase1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase7 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMarca8 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMarca9 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMarca10 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMarca11 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMarca12 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMedida13 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMedida14 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMedida15 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox100 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label

    ''' <summary>
    ''' InitializeComponent must run first; until it returns the WithEvents control fields are
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not when the finalizer
        ' calls with disposing False.
        If disposing Then
            ' The container stays Nothing when no designer component needs one, so it is checked
            ' before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call always runs, so the form's own window resources are freed in every case.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
