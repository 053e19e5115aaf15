' Holds the state and control declarations of a Windows Forms form in the Stock namespace; the
' class is Partial, so its other parts supply the rest of its members. The constructor runs a
' fixed setup sequence: it builds the designer controls, then calls MakeTable, Limpiar,
' Principal.AsignarEventos and Configuraciones in that order. The DataTables and counters declared
' here are form-level state, shared by every method of the class for as long as the form exists.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Reposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created when the form is constructed, so each form instance gets its own object for its
    ''' whole lifetime.
    ''' </summary>
    Private JalvoTec As New JalvoTec.Reposicion
    Private SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim Color1 As String
    Dim Color2 As String
    Dim manejavenc As Long
    Dim Linea As Integer
    Dim EstadoDetalle As Integer
    Dim LineaModificada As Integer
    Dim EstadoDetalleModificado As Integer
    ''' <summary>
    ''' Starts as True for every new form; no code here changes it.
    ''' </summary>
    Dim CargarDatos As Boolean = True

    ''' <summary>
    ''' These tables have no New, so they are Nothing until some method assigns them; using one
    ''' before that throws a NullReferenceException.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detReposicion As DataTable
    ''' <summary>
    ''' Unlike the tables around it, this one is created with the form, so it is never Nothing.
    ''' </summary>
    Private dtDatos As New DataTable
    Private dtMoneda As DataTable
    Private dtVentas As DataTable
    Private dtTransferencias As DataTable

    Dim Estado As Integer

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to it, and it is not among the
    ''' designer controls listed below.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda

    Private Candecimales As Integer

    Dim decimales As Integer
    Dim Existencia As String
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run first so that the controls declared below exist before the
    ''' later setup calls run. Moving any of those calls above it would have them run while the
    ''' controls are still Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        MakeTable()
        Limpiar()
        ' Receives the form itself; it runs after Limpiar and before Configuraciones, and the
        ' constructor keeps that order.
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Releases the designer container only when disposing is True, meaning an explicit Dispose
    ''' call rather than finalization. The base Dispose is called in both cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Stays Nothing unless InitializeComponent creates it, which is why Dispose checks it before
    ''' use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Starts as False, the default for a Boolean.
    ''' </summary>
    Private _Elim As Boolean
    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses.
    ''' Friend lets code elsewhere in the same assembly reach them.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
#End Region

End Class
End Namespace
