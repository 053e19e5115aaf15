Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MantenimientoStockMinGeneral

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TextBox7 = New TextBox()
        Me.TextBox19 = New TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(12, 12)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 0
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(142, 12)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 1
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(272, 12)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(120, 22)
        Me.TextBox20.TabIndex = 2
        '
        'mantenimientostockmingeneral
        '
        Me.ClientSize = New System.Drawing.Size(792, 206)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TextBox20)
        Me.Name = "MantenimientoStockMinGeneral"
        Me.Text = "MantenimientoStockMinGeneral"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
