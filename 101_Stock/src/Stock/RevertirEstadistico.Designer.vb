Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RevertirEstadistico

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox()
        Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox()
        Me.lblDescripSucursalHasta = New System.Windows.Forms.Label()
        Me.lblDescripSucursalDesde = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(12, 12)
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalDesde.TabIndex = 0
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(142, 12)
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalHasta.TabIndex = 1
        '
        'lblDescripSucursalHasta
        '
        Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(272, 12)
        Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalHasta.TabIndex = 2
        Me.lblDescripSucursalHasta.Text = "lblDescripSucursalHasta"
        '
        'lblDescripSucursalDesde
        '
        Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(402, 12)
        Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalDesde.TabIndex = 3
        Me.lblDescripSucursalDesde.Text = "lblDescripSucursalDesde"
        '
        'revertirestadistico
        '
        Me.ClientSize = New System.Drawing.Size(792, 206)
        Me.Controls.Add(Me.txtNumSucursalDesde)
        Me.Controls.Add(Me.txtNumSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalDesde)
        Me.Name = "RevertirEstadistico"
        Me.Text = "RevertirEstadistico"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
