' Declares the fields and controls of the ExtraMuro Windows form and runs its setup. The
' constructor first lets the designer create the controls, then calls MakeTable, Limpiar,
' Principal.AsignarEventos and Configuraciones, in that order, on this instance. The fields hold
' one instance each of several data-access classes, a DataSet, a detPrecio table, and flags and
' counters that the form's methods share for the form's lifetime. Dispose releases the designer's
' component container before the base form disposes.
Imports MetroFramework
Imports Funcion.Funciones
Imports Funcion.Funcion

Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VB runs these initializers right after the base constructor call, so the objects already
    ''' exist when the setup calls in New run.
    ''' </summary>
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim SentExtrasMuros As New SentExtrasMuros.ExtrasMuros
    Dim sentVentas As New SentVentas.Ventas
    Dim sentAjustes As New SentAjustes.Ajustes
    Dim myDataSet As New DataSet("myDataSet")
    ''' <summary>
    ''' CargarDatos starts True, and encontrado starts False by default.
    ''' </summary>
    Dim CargarDatos As Boolean = True, encontrado As Boolean
    ''' <summary>
    ''' A Long that starts at zero.
    ''' </summary>
    Dim eliminarlinea As Long = 0
    Dim detPrecio As New DataTable
    Dim sentFuncion As New Funcion.Funcion
    Dim contador As Integer = 0

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el diseñador.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Call MakeTable()
        ' These calls follow InitializeComponent, so any control they touch already exists.
        Call Limpiar()
        ' Passes the form itself, so the shared routine works on this instance's controls.
        Call Principal.AsignarEventos(Me)
        Call Configuraciones()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the call comes from the finalizer, and then the managed
        ' components are left alone.
        If disposing Then
            ' components stays Nothing if the designer never created a container, so it is checked
            ' before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not disposing is True, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the form's methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Uses the older DataGrid control rather than DataGridView.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Textbox4 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNumSucursal As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripSucursal As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
End Class
End Namespace
