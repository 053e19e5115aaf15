Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfirmaIntegracion
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblAtencion = New System.Windows.Forms.Label()
        Me.dgSaldo = New System.Windows.Forms.DataGrid()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblAtencion
        '
        Me.lblAtencion.Location = New System.Drawing.Point(12, 12)
        Me.lblAtencion.Name = "lblAtencion"
        Me.lblAtencion.Size = New System.Drawing.Size(560, 20)
        Me.lblAtencion.TabIndex = 0
        Me.lblAtencion.Text = ""
        Me.lblAtencion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        '
        'dgSaldo
        '
        Me.dgSaldo.Location = New System.Drawing.Point(12, 38)
        Me.dgSaldo.Name = "dgSaldo"
        Me.dgSaldo.Size = New System.Drawing.Size(560, 260)
        Me.dgSaldo.TabIndex = 1
        Me.dgSaldo.ReadOnly = True
        Me.dgSaldo.DataMember = ""
        Me.dgSaldo.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        'lblMensaje
        '
        Me.lblMensaje.Location = New System.Drawing.Point(12, 308)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(300, 20)
        Me.lblMensaje.TabIndex = 2
        Me.lblMensaje.Text = ""
        Me.lblMensaje.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        '
        'cmdAceptar
        '
        Me.cmdAceptar.Location = New System.Drawing.Point(392, 304)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(85, 26)
        Me.cmdAceptar.TabIndex = 3
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdAceptar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(487, 304)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(85, 26)
        Me.cmdCancelar.TabIndex = 4
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        'frmConfirmaIntegracion
        '
        Me.AcceptButton = Me.cmdAceptar
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(584, 342)
        Me.Controls.Add(Me.lblAtencion)
        Me.Controls.Add(Me.dgSaldo)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.cmdAceptar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmConfirmaIntegracion"
        Me.Text = "Confirmación"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblAtencion As System.Windows.Forms.Label
    Friend WithEvents dgSaldo As System.Windows.Forms.DataGrid
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
End Class
End Namespace
