' Declares, inside the Stock namespace, the Windows Forms window CompraPorRubro2 with its toolbar
' buttons, text boxes, labels, Fecha.Fecha date controls and two radio buttons, plus private state
' fields. The constructor builds the controls through InitializeComponent, and Dispose releases
' the form's component container before the base form cleans up. Event handlers can attach to the
' controls because they are declared WithEvents.
Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CompraPorRubro2
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this class handle these controls' events with Handles clauses,
    ''' which are wired whenever the field is assigned.
    ''' </summary>
    Friend WithEvents txtCheExenta As System.Windows.Forms.TextBox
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
    ''' The toolbar buttons act as the form's commands: moving through records, new, search, save,
    ''' delete, modify and exit, each separated into groups by the separators.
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
    Friend WithEvents rdbTransf As System.Windows.Forms.RadioButton
    Friend WithEvents rbDebitado As System.Windows.Forms.RadioButton

#Region " Variables "
    Dim _RUC As String
    Dim _TIMBRADO As String
    Dim _VDESDE As String
    Dim _VHASTA As String
    Dim _codcompra As Integer
    Dim _swModificando As Boolean
#End Region

    ''' <summary>
    ''' InitializeComponent must run first so every WithEvents field holds a control before any
    ''' other code in the class touches it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The debugger steps over this method instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit Dispose call, and components may
            ' be Nothing when no component needed the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
