' Replenishment purchase-order form: a Windows Forms dialog whose fields here hold its controls,
' one instance each of several service objects, and the working tables and values its other
' methods share. The constructor builds the designer controls, then runs the table setup, the
' reset, event wiring and configuration in a fixed order. The service objects and the New tables
' are created once per form instance, so every method of the class works against the same objects
' for the form's lifetime. Disposal releases designer components before handing off to the base
' form.
Imports System.Data.OleDb
Imports Reportes
Imports SentOrdenCompra.OrdenCompra
Imports JalvoTec.Reposicion
Imports ReposicionOrden
Imports SentRangoComprobanteDetalle
Imports SentTransferencias.Transferencias
Imports SentEstadistico.SentEstadistico

Namespace Stock
Partial Public Class OrdenCompraReposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to these controls, and Friend
    ''' lets other code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents dgVencimientos As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PnOrden As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents PnVcto As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Textbox4 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label5 As System.Windows.Forms.Label

    ''' <summary>
    ''' Field initializers run after MyBase.New and before the rest of the constructor body, so
    ''' these service objects already exist when MakeTable, limpiar and Configuraciones run.
    ''' </summary>
    Dim sentOrdenCompra As New SentOrdenCompra.OrdenCompra
    Dim JalvoTec As New JalvoTec.Reposicion
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim SentTransferencias As New SentTransferencias.Transferencias
    Dim SentEstadistico As New SentEstadistico.SentEstadistico

    ''' <summary>
    ''' In VB each As clause covers every name before it, so Color1 and Color2 are String while
    ''' Linea and EstadoDetalle are Integer.
    ''' </summary>
    Private Color1, Color2 As String, Linea, EstadoDetalle As Integer
    ''' <summary>
    ''' Starts True for every new form instance.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private Candecimales, decimales As Integer
    ''' <summary>
    ''' Decimal keeps money and quantity arithmetic in base ten, so values such as 0.1 add without
    ''' binary rounding drift.
    ''' </summary>
    Private costo, cotiproducto, cotizacion, cantidad As Decimal
    ''' <summary>
    ''' These three tables have no New, so they stay Nothing until some method assigns them; reading
    ''' their rows before that throws NullReferenceException.
    ''' </summary>
    Private detOrdenCompra As DataTable
    Private dtCodigo, dtDescripcion As DataTable
    Private dtDatos As New DataTable
    ''' <summary>
    ''' As New applied to a list of names creates a separate empty DataTable for each name, so these
    ''' two never share rows.
    ''' </summary>
    Private dtReposicionSuc, dtReposicionSucDet As New DataTable
    Private detVencimiento As New DataTable
    Private dtVencimiento As New DataTable
    Private codproductoVEN, sucursalVEN, cantidadVEN, vencimientoVEN As String
    ''' <summary>
    ''' Nothing until assigned; holds a single row reference, so a later assignment replaces the
    ''' earlier one.
    ''' </summary>
    Private newRow1 As DataRow
    Private codSucursalPertenece As Long
    Private tipoproveedor As String
    Private condicionCCR As String
    Private codtransferenciaOrden As Integer

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Order matters: MyBase.New must come first, InitializeComponent must create the controls
    ''' before any step touches them, and Principal.AsignarEventos receives the fully built form.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MakeTable()
        MakeTableVencimiento()
        limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    'Descartar invalidaciones de métodos de la clase base
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        ' disposing is True only on an explicit Dispose call; on the finalizer path managed
        ' objects such as components are left alone.
        If disposing Then
            ' components is Nothing when the designer added no non-control components, so the
            ' check avoids a null call.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        ' Always called, whatever the value of disposing, so the base form still releases its
        ' controls and window handle.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
