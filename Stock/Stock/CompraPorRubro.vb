' Part of a Windows Forms form: its controls are held in Friend WithEvents fields, and a few
' private fields keep per-instance state. The constructor builds the controls through
' InitializeComponent, and Dispose releases the components container before handing off to the
' base form.
Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CompraPorRubro
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events with Handles clauses,
    ''' and Friend makes the controls reachable from the rest of the assembly.
    ''' </summary>
    Friend WithEvents lblCheIVA10 As System.Windows.Forms.Label
    Friend WithEvents lblCheGravada10 As System.Windows.Forms.Label
    Friend WithEvents lblCheIVA5 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblCheGravada5 As System.Windows.Forms.Label
    Friend WithEvents lblCheExenta As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtNumRubro As System.Windows.Forms.TextBox
    Friend WithEvents txtDescomprobante As System.Windows.Forms.TextBox
    Friend WithEvents txtDesproveedor As System.Windows.Forms.TextBox
    Friend WithEvents txtNumProveedor As System.Windows.Forms.TextBox
    Friend WithEvents txtNumComprobante As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    ''' <summary>
    ''' The toolbar and its buttons are WithEvents fields too, so each button's Click can be bound
    ''' through Handles.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents mPrimero As System.Windows.Forms.ToolStripButton
    Friend WithEvents mAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents mSiguiente As System.Windows.Forms.ToolStripButton
    Friend WithEvents mUltimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mNuevo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mBuscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents mGuardar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mBorrar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mSalir As System.Windows.Forms.ToolStripButton
    Friend WithEvents mModificar As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblDesBanco As System.Windows.Forms.Label
    Friend WithEvents txtNumBanco As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTimbradoProveedor As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents txtNroComprobante As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Fecha3 As Fecha.Fecha

    ''' <summary>
    ''' Until assigned, these fields hold their type defaults: Nothing for the strings, 0 for the
    ''' Integer and False for the Boolean.
    ''' </summary>
    Dim _RUC As String
    Dim _TIMBRADO As String
    Dim _VDESDE As String
    Dim _VHASTA As String
    Dim _codcompra As Integer
    Dim _swModificando As Boolean

    ''' <summary>
    ''' InitializeComponent has to run before any control field is used, because every WithEvents
    ''' field is Nothing until it is set there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components container
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), and
            ' only when the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the form's window handle and its child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
