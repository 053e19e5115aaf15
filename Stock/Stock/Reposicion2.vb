' Declares the fields and designer controls of a Windows Forms window, plus its constructor and
' disposal. The constructor builds the designer controls first, then calls MakeTable, Limpiar,
' Principal.AsignarEventos and Configuraciones, in that fixed order. Every method of this partial
' class shares the private fields below, which carry the working state across events. Dispose
' releases the designer component container before handing off to the base form.
Namespace Stock
Partial Public Class Reposicion2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One instance is created per form when the form is constructed, so each open window works
    ''' with its own object rather than a shared one.
    ''' </summary>
    Private JalvoTec As New JalvoTec.Reposicion
    Private SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private Color1 As String
    Private Color2 As String
    Private manejavenc As Long
    ''' <summary>
    ''' These four integers start at 0 until code assigns them, so 0 is the value seen before any
    ''' line or state is set.
    ''' </summary>
    Private Linea As Integer
    Private EstadoDetalle As Integer
    Private LineaModificada As Integer
    Private EstadoDetalleModificado As Integer
    ''' <summary>
    ''' This is the only Boolean here that starts True; _Elim starts False by default.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' These DataTable fields start as Nothing and must be assigned before use; only dtDatos is
    ''' created with the form, so reading any other one early raises a NullReferenceException.
    ''' </summary>
    Private dtCodigo As System.Data.DataTable
    Private dtDescripcion As System.Data.DataTable
    Private detReposicion As System.Data.DataTable
    Private dtDatos As New System.Data.DataTable
    Private dtMoneda As System.Data.DataTable
    Private dtVentas As System.Data.DataTable
    Private dtTransferencias As System.Data.DataTable
    Private Estado As Integer
    ''' <summary>
    ''' txtPrecio is created in code and is not declared WithEvents, so Handles clauses cannot bind
    ''' its events; it does not appear among the designer controls below.
    ''' </summary>
    Private txtPrecio As New TxtMoneda.TxtMoneda
    Private Candecimales As Integer
    Private decimales As Integer
    Private Existencia As String
    Private _Elim As Boolean
    ''' <summary>
    ''' These Decimal and Integer values start at zero, so any arithmetic done before assignment
    ''' works on 0.
    ''' </summary>
    Private CantidadPedido As Decimal
    Private stockDias As Integer
    Private cantidadVenta1 As Decimal

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' InitializeComponent runs before the other setup calls, so the designer controls already
    ''' exist when MakeTable, Limpiar, AsignarEventos and Configuraciones run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

        MakeTable()

        Limpiar()
        ' The whole form is passed in after its controls are built and after Limpiar has run, so
        ' the callee receives a fully constructed control tree.
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization; managed
        ' components are released only in that case.
        If disposing Then
            ' components stays Nothing if the designer created no components, and this check
            ' avoids calling Dispose on Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These buttons are declared WithEvents, so handler methods can attach to their Click events
    ''' with Handles clauses; assigning a new instance moves those handlers to the new control.
    ''' </summary>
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
    ''' <summary>
    ''' Fecha.Fecha, TxtMoneda.TxtMoneda and WinPopup.WinPopup come from outside this class; their
    ''' behaviour is defined by those types, not here.
    ''' </summary>
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha4 As Fecha.Fecha
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' dgDetalle is a WinForms DataGrid, which displays whatever DataTable or view is bound to its
    ''' DataSource.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
#End Region

	End Class
End Namespace
