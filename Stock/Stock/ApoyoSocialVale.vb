' Declares the state of a partial Windows Forms form: data-access helper objects, working
' DataTables, numeric fields and designer controls. The constructor builds the designer controls
' first, then calls MakeTable, Limpiar, Principal.AsignarEventos and Configuraciones in that
' order, and Dispose releases the component container before the base form's cleanup.
Namespace Stock
Partial Public Class ApoyoSocialVale
    Inherits System.Windows.Forms.Form


#Region " Declaracion de Variables "
    Private sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private sentApoyoSocial As New SentApoyoSocial.ApoyoSocial
    Private sentVentas As New SentVentas.Ventas
    Private sentAjustes As New SentAjustes.Ajustes

    Private Color1 As String
    Private Color2 As String
    Private Linea As Integer
    Private CargarDatos As Boolean = True

    Private EstadoDetalle As Integer
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detAjustes As DataTable
    Private dtDetalle As DataTable
    Private dtDatos As DataTable
    Private dtMoneda As DataTable
    ''' <summary>
    ''' detPrecio is the only DataTable created at declaration; the other DataTables start as
    ''' Nothing.
    ''' </summary>
    Private detPrecio As New DataTable
    Private costo As Decimal
    Private cotiproducto As Decimal
    Private cotizacion As Decimal
    Private cantidad As Decimal
    Private Candecimales As Integer
    Private Decimales As Integer
    Private codSucursalPertenece As Int64

    Dim sentFuncion As New Funcion.Funcion
    Private AccesoVentas As New AccesoVentas

    Private accesoban As Int64
#End Region

    ''' <summary>
    ''' Stays Nothing unless designer code assigns it, which is why Dispose tests it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
        MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose call, not when the finalizer passes
        ' False.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whatever the value of disposing, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub
End Class

End Namespace
