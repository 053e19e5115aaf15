' Defines a Windows Forms form by declaring the fields it keeps for its whole life, its designer
' controls and a constructor that sets the form up in a fixed order. The field initializers run
' right after MyBase.New, so the two Sent service objects, dtDatos and txtPrecio exist before any
' control is built. InitializeComponent then creates the controls, and only after that do
' MakeTable, Limpiar, Principal.AsignarEventos and Configuraciones run, in that order.
#Region "Imports"

Imports System.Drawing.Printing
Imports WinPopup.WinPopup
Imports Stock.Reportes
Imports SentTransferencias
Imports SentRangoComprobanteDetalle

#End Region

Namespace Stock
Partial Public Class ConfirmaTransferencias
    Inherits System.Windows.Forms.Form
    Dim SentTransferencias As New SentTransferencias.Transferencias
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim Color1, Color2 As String
    Dim CargarDatos As Boolean = True
    Dim manejavenc As Long
    Dim dtCodigo, dtDescripcion As DataTable
    Dim detTransferencias As DataTable
    ''' <summary>
    ''' dtDatos starts as an empty DataTable, while dtCodigo, dtDescripcion, detTransferencias and
    ''' dtMoneda stay Nothing until something assigns them, so code that reads those four must run
    ''' after they are filled.
    ''' </summary>
    Dim dtDatos As New DataTable
    Dim Linea, EstadoDetalle As Integer
    Dim dtMoneda As DataTable
    Dim Estado As Integer
    ''' <summary>
    ''' txtPrecio is a TxtMoneda built in code and is not declared with WithEvents among the
    ''' designer controls, so it raises no handled events through this declaration.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim Candecimales As Integer
    Dim decimales As Integer

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' These four calls come after InitializeComponent, so the controls already exist when they
        ' run.
        MakeTable()
        Limpiar()

        ' Receives the whole form once all the designer controls exist.
        Call Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose, with disposing True, releases the designer components; a
        ' finalizer call leaves those managed objects alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base Form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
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
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
#End Region


End Class
End Namespace
