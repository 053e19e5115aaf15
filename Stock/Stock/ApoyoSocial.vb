' Declares the state and life cycle of a Windows Forms form. Helper objects and data tables are
' held in fields that the form's other members share, and the controls are declared WithEvents so
' handlers can bind to them. Construction builds the designer controls first and then runs the
' form's own setup calls in a fixed order. Disposal releases the designer component container
' before the base form cleans up.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class ApoyoSocial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each form instance creates its own helper objects when it is constructed, so they are not
    ''' shared between open forms.
    ''' </summary>
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim sentApoyoSocial As New SentApoyoSocial.ApoyoSocial
    Dim sentVentas As New SentVentas.Ventas
    Dim sentAjustes As New SentAjustes.Ajustes
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer


    ''' <summary>
    ''' Starts True for every new form instance.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' These tables start as Nothing and must be assigned before use. Only detPrecio is created
    ''' when it is declared.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim detAjustes As DataTable
    Dim dtDetalle As DataTable
    Dim dtDatos As DataTable
    Dim dtMoneda As DataTable
    Dim detPrecio As New DataTable
    ''' <summary>
    ''' Decimal working values start at zero until the form's other members assign them.
    ''' </summary>
    Dim costo As Decimal
    Dim cotiproducto As Decimal
    Dim cotizacion As Decimal
    Dim cantidad As Decimal

    ''' <summary>
    ''' Integer fields default to 0.
    ''' </summary>
    Dim Candecimales As Integer
    Dim Decimales As Integer
    Dim codSucursalPertenece As Long

    Dim sentFuncion As New Funcion.Funcion

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and reattach if a control is
    ''' replaced.
    ''' </summary>
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdModificar As Button
    Friend WithEvents cmdUltimo As Button
    Friend WithEvents cmdSiguiente As Button
    Friend WithEvents cmdAnterior As Button
    Friend WithEvents Label18 As Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label28 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents txtFocus As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Textbox4 As TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label12 As Label
    Friend WithEvents txtNumSucursal As TextBox
    Friend WithEvents lblDescripSucursal As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label15 As Label

    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        MakeTable()
        ' These setup calls run only after InitializeComponent has created the controls, so any of
        ' them can safely reach the fields declared above.
        Limpiar()
        ' Passes the form itself, so the shared routine works on this instance's controls.
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from the finalizer, where
        ' managed objects may already be collected.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is always disposed, whichever branch ran above.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
