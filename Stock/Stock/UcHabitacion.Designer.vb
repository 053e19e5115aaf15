Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcHabitacion
    Inherits System.Windows.Forms.UserControl

    'UserControl1 reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlBarraSuperior = New System.Windows.Forms.Panel()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.lblEstado = New System.Windows.Forms.Label()
        Me.lblInformacion = New System.Windows.Forms.Label()
        Me.lblTiempoAdicional = New System.Windows.Forms.Label()
        Me.lblIndicador = New System.Windows.Forms.Label()
        Me.pnlSeparador = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnlBarraSuperior
        '
        Me.pnlBarraSuperior.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(59, Byte), Integer))
        Me.pnlBarraSuperior.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarraSuperior.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarraSuperior.Name = "pnlBarraSuperior"
        Me.pnlBarraSuperior.Size = New System.Drawing.Size(230, 5)
        Me.pnlBarraSuperior.TabIndex = 0
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblNumero.ForeColor = System.Drawing.Color.FromArgb(CType(CType(25, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.lblNumero.Location = New System.Drawing.Point(18, 16)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(42, 32)
        Me.lblNumero.TabIndex = 1
        Me.lblNumero.Text = "01"
        '
        'lblEstado
        '
        Me.lblEstado.AutoEllipsis = True
        Me.lblEstado.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblEstado.ForeColor = System.Drawing.Color.FromArgb(CType(CType(25, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.lblEstado.Location = New System.Drawing.Point(19, 52)
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.Size = New System.Drawing.Size(193, 22)
        Me.lblEstado.TabIndex = 3
        Me.lblEstado.Text = "Libre Estándar"
        Me.lblEstado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInformacion
        '
        Me.lblInformacion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInformacion.AutoEllipsis = True
        Me.lblInformacion.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.lblInformacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblInformacion.Location = New System.Drawing.Point(19, 86)
        Me.lblInformacion.Name = "lblInformacion"
        Me.lblInformacion.Size = New System.Drawing.Size(193, 20)
        Me.lblInformacion.TabIndex = 5
        Me.lblInformacion.Text = "Estándar"
        Me.lblInformacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTiempoAdicional
        '
        Me.lblTiempoAdicional.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTiempoAdicional.AutoEllipsis = True
        Me.lblTiempoAdicional.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Bold)
        Me.lblTiempoAdicional.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblTiempoAdicional.Location = New System.Drawing.Point(19, 108)
        Me.lblTiempoAdicional.Name = "lblTiempoAdicional"
        Me.lblTiempoAdicional.Size = New System.Drawing.Size(193, 20)
        Me.lblTiempoAdicional.TabIndex = 6
        Me.lblTiempoAdicional.Text = "Adicional: 00:00:00"
        Me.lblTiempoAdicional.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTiempoAdicional.Visible = False
        '
        'lblIndicador
        '
        Me.lblIndicador.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIndicador.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblIndicador.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Bold)
        Me.lblIndicador.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(46, Byte), Integer))
        Me.lblIndicador.Location = New System.Drawing.Point(139, 17)
        Me.lblIndicador.Name = "lblIndicador"
        Me.lblIndicador.Size = New System.Drawing.Size(73, 24)
        Me.lblIndicador.TabIndex = 2
        Me.lblIndicador.Text = "LIBRE"
        Me.lblIndicador.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSeparador
        '
        Me.pnlSeparador.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSeparador.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.pnlSeparador.Location = New System.Drawing.Point(19, 80)
        Me.pnlSeparador.Name = "pnlSeparador"
        Me.pnlSeparador.Size = New System.Drawing.Size(193, 1)
        Me.pnlSeparador.TabIndex = 4
        '
        'UcHabitacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblTiempoAdicional)
        Me.Controls.Add(Me.lblInformacion)
        Me.Controls.Add(Me.pnlSeparador)
        Me.Controls.Add(Me.lblEstado)
        Me.Controls.Add(Me.lblIndicador)
        Me.Controls.Add(Me.lblNumero)
        Me.Controls.Add(Me.pnlBarraSuperior)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.Margin = New System.Windows.Forms.Padding(8)
        Me.MinimumSize = New System.Drawing.Size(210, 132)
        Me.Name = "UcHabitacion"
        Me.Size = New System.Drawing.Size(230, 136)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlBarraSuperior As Panel
    Friend WithEvents lblNumero As Label
    Friend WithEvents lblIndicador As Label
    Friend WithEvents lblEstado As Label
    Friend WithEvents pnlSeparador As Panel
    Friend WithEvents lblInformacion As Label
    Friend WithEvents lblTiempoAdicional As Label
End Class
End Namespace
