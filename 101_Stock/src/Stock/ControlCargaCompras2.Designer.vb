Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCargaCompras2

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Fecha2 = New Fecha.Fecha()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox()
        Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(12, 12)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox2.TabIndex = 0
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(142, 12)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(120, 22)
        Me.Fecha1.TabIndex = 1
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(272, 12)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(120, 22)
        Me.Fecha2.TabIndex = 2
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(402, 12)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 3
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(532, 12)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 4
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(662, 12)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 5
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(12, 40)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 6
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(142, 40)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 7
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(272, 40)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 8
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(402, 40)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 9
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(532, 40)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 10
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(662, 40)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 11
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(12, 68)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 12
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(142, 68)
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalDesde.TabIndex = 13
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(272, 68)
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalHasta.TabIndex = 14
        '
        'controlcargacompras2
        '
        Me.ClientSize = New System.Drawing.Size(792, 206)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.txtNumSucursalDesde)
        Me.Controls.Add(Me.txtNumSucursalHasta)
        Me.Name = "ControlCargaCompras2"
        Me.Text = "ControlCargaCompras2"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
