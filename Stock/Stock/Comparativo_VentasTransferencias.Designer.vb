Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Comparativo_VentasTransferencias

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Fecha2 = New Fecha.Fecha()
        Me.lblDescripSucursalHasta = New System.Windows.Forms.Label()
        Me.lblDescripSucursalDesde = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.CheckBox7 = New vbWindowsUI.FlatCheckBox()
        Me.ComboBox4 = New vbWindowsUI.FlatComboBox()
        Me.CheckBox6 = New vbWindowsUI.FlatCheckBox()
        Me.CheckBox5 = New vbWindowsUI.FlatCheckBox()
        Me.CheckBox4 = New vbWindowsUI.FlatCheckBox()
        Me.ComboBox3 = New vbWindowsUI.FlatComboBox()
        Me.ComboBox2 = New vbWindowsUI.FlatComboBox()
        Me.ComboBox1 = New vbWindowsUI.FlatComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Textbox22 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(12, 12)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(120, 22)
        Me.Fecha1.TabIndex = 0
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(142, 12)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(120, 22)
        Me.Fecha2.TabIndex = 1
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
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(532, 12)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 4
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(662, 12)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 5
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(12, 40)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox7.TabIndex = 6
        Me.CheckBox7.Text = "CheckBox7"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(142, 40)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox4.TabIndex = 7
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(272, 40)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox6.TabIndex = 8
        Me.CheckBox6.Text = "CheckBox6"
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(402, 40)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox5.TabIndex = 9
        Me.CheckBox5.Text = "CheckBox5"
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(532, 40)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox4.TabIndex = 10
        Me.CheckBox4.Text = "CheckBox4"
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(662, 40)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox3.TabIndex = 11
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(12, 68)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox2.TabIndex = 12
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(142, 68)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox1.TabIndex = 13
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(272, 68)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 14
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(402, 68)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Label23"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(532, 68)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(120, 22)
        Me.TextBox21.TabIndex = 16
        '
        'Textbox22
        '
        Me.Textbox22.Location = New System.Drawing.Point(662, 68)
        Me.Textbox22.Name = "Textbox22"
        Me.Textbox22.Size = New System.Drawing.Size(120, 22)
        Me.Textbox22.TabIndex = 17
        '
        'comparativo_ventastransferencias
        '
        Me.ClientSize = New System.Drawing.Size(792, 206)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.lblDescripSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalDesde)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.Textbox22)
        Me.Name = "Comparativo_VentasTransferencias"
        Me.Text = "Comparativo_VentasTransferencias"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
