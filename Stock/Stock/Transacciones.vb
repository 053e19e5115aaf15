' Defines the stock Transacciones window as a Windows form. Its constructor builds the designer
' controls, then runs MakeTable, Limpiar, Principal.AsignarEventos and Configuraciones in that
' fixed order. Helper objects and data tables are created with the form and shared by its methods.
Imports Funcion.Funcion
Imports Funcion.sqlStriner
Namespace Stock
Partial Public Class Transacciones
    Inherits System.Windows.Forms.Form
    Dim sentFuncion As New Funcion.Funcion
    Dim SentTransferencias As New SentTransferencias.Transferencias
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim EstadoDetalle As Integer
    Dim CargarDatos As Boolean = True
    Dim dtCodigo As DataTable 'para el codigo del pxoducto
    Dim dtDescripcion As DataTable 'para la descripcion del producto
    Dim detTransferencias As DataTable
    ''' <summary>
    ''' Only dtDatos is created up front; dtCodigo, dtDescripcion, detTransferencias and dtMoneda
    ''' stay Nothing until assigned, so using them earlier throws a NullReferenceException.
    ''' </summary>
    Dim dtDatos As New DataTable
    Dim dtMoneda As DataTable
    Dim Estado As Integer
    ''' <summary>
    ''' Created in code rather than declared WithEvents, so no Handles clause can bind to its
    ''' events.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim Candecimales As Integer
    Dim decimales As Integer

    Private components As System.ComponentModel.IContainer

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

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components may be Nothing, so it is checked before disposal, and it is released only
            ' when disposing is True.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases so the base form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
