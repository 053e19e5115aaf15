' Declares the state and controls of a Windows Forms window built around two data grids, several
' currency text boxes, a date control and a row of record navigation and editing buttons. The
' constructor fixes the start-up order: designer controls are created first, then the grid tables
' are built, the form is cleared, events are wired through Principal, and Configuraciones runs
' last. The class-level fields hold values that stay alive for the whole lifetime of the form
' instance. Dispose releases the designer's component container before handing off to the base
' form.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Funcion.ManejoErrores
Imports VencimientoCheques
Imports SentOrdenProduccionDerivado
Imports SentRangoComprobanteDetalle
Imports Funcion

Namespace Stock
Partial Public Class OrdenProduccionPreMezclaDerivados
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
    ''' <summary>
    ''' Created by its field initializer, which VB runs before the body of New, so this object
    ''' already exists when InitializeComponent and the following set-up calls run.
    ''' </summary>
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Same rule as the field above: this instance is ready before any constructor step can use it.
    ''' </summary>
    Dim sentOrdenProduccion As New SentOrdenProduccionDerivado.OrdenProduccionPreMezclaDerivados

#End Region
#Region "Variables"
    Dim Color1, Color2 As String
    Dim linea As Integer
    ''' <summary>
    ''' Starts as True, so its enabled state is already in effect before any code in this class
    ''' changes it.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim estadoDetalle As Integer
    Dim dtCodigo, dtDescripcion, dtProductos, dtMateriaPrima As DataTable
    Dim dtMoneda As DataTable '2 Monedas 1 y 2
    Private canDecimalesRedondeo As Integer
    Private decimales As Integer
    Private usuario As String
    Dim i As Integer
    ''' <summary>
    ''' Declared at class level rather than locally, so these values keep whatever was last assigned
    ''' to them until they are set again.
    ''' </summary>
    Dim aux, cantidad, rendimiento, stock, diferencia As Decimal
    Dim cotizacionProducto, cotizacionMoneda As Decimal
    Dim costo As Decimal
    Dim codSucursalPertenece As Long

#End Region

    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label

    ''' <summary>
    ''' The order of these calls matters. The controls must exist before the tables are built or the
    ''' form is cleared, and events are wired only after that set-up, so the earlier steps run
    ''' before any handlers are attached.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MakeTableProductos()
        MakeTableMateriaPrima()
        Limpiar()
        Principal.AsignarEventos(Me)
        ' Runs last, so whatever it sets is applied on top of the state left by Limpiar and is not
        ' overwritten by it.
        Configuraciones()
    End Sub

    ''' <summary>
    ''' The components container is released only when disposing is True, that is, when Dispose is
    ''' called explicitly and not from a finalizer. MyBase.Dispose runs in both cases so that the
    ''' base form always cleans up.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared WithEvents, so any handler attached with a Handles clause stays connected even if a
    ''' new grid instance is assigned to this field.
    ''' </summary>
    Friend WithEvents dgProductos As System.Windows.Forms.DataGrid
    Friend WithEvents dgMateriaPrima As System.Windows.Forms.DataGrid
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These buttons are also WithEvents fields, so their Click handlers can be bound with Handles
    ''' clauses rather than by explicit AddHandler calls.
    ''' </summary>
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda

End Class
End Namespace
