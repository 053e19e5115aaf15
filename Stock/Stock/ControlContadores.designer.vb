Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlContadores
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox7 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox4 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar4 As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents CheckBox6 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox5 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox4 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox3 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox2 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar3 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar2 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar1 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtNumSucursalDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursalHasta As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtSucursalDesde = New System.Windows.Forms.TextBox()
        Me.txtSucursalHasta = New System.Windows.Forms.TextBox()
        Me.lblSucursalHasta = New System.Windows.Forms.Label()
        Me.lblSucursalDesde = New System.Windows.Forms.Label()
        Me.Fecha1 = New Fecha.Fecha()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.Fecha2 = New Fecha.Fecha()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckBox7 = New vbWindowsUI.FlatCheckBox()
        Me.ComboBox4 = New vbWindowsUI.FlatComboBox()
        Me.cmdLimpiar4 = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.CheckBox6 = New vbWindowsUI.FlatCheckBox()
        Me.CheckBox5 = New vbWindowsUI.FlatCheckBox()
        Me.CheckBox4 = New vbWindowsUI.FlatCheckBox()
        Me.ComboBox3 = New vbWindowsUI.FlatComboBox()
        Me.ComboBox2 = New vbWindowsUI.FlatComboBox()
        Me.ComboBox1 = New vbWindowsUI.FlatComboBox()
        Me.cmdLimpiar3 = New System.Windows.Forms.Button()
        Me.cmdLimpiar2 = New System.Windows.Forms.Button()
        Me.cmdLimpiar1 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox()
        Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox()
        Me.lblDescripSucursalHasta = New System.Windows.Forms.Label()
        Me.lblDescripSucursalDesde = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtSucursalDesde
        '
        Me.txtSucursalDesde.Location = New System.Drawing.Point(12, 12)
        Me.txtSucursalDesde.Name = "txtSucursalDesde"
        Me.txtSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.txtSucursalDesde.TabIndex = 0
        '
        'txtSucursalHasta
        '
        Me.txtSucursalHasta.Location = New System.Drawing.Point(142, 12)
        Me.txtSucursalHasta.Name = "txtSucursalHasta"
        Me.txtSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.txtSucursalHasta.TabIndex = 1
        '
        'lblSucursalHasta
        '
        Me.lblSucursalHasta.Location = New System.Drawing.Point(272, 12)
        Me.lblSucursalHasta.Name = "lblSucursalHasta"
        Me.lblSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.lblSucursalHasta.TabIndex = 2
        Me.lblSucursalHasta.Text = "lblSucursalHasta"
        '
        'lblSucursalDesde
        '
        Me.lblSucursalDesde.Location = New System.Drawing.Point(402, 12)
        Me.lblSucursalDesde.Name = "lblSucursalDesde"
        Me.lblSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.lblSucursalDesde.TabIndex = 3
        Me.lblSucursalDesde.Text = "lblSucursalDesde"
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(532, 12)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(120, 22)
        Me.Fecha1.TabIndex = 4
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Location = New System.Drawing.Point(662, 12)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(120, 22)
        Me.cmdMostrar.TabIndex = 5
        Me.cmdMostrar.Text = "cmdMostrar"
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(12, 40)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(120, 22)
        Me.Fecha2.TabIndex = 6
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(142, 40)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton5.TabIndex = 7
        Me.RadioButton5.Text = "RadioButton5"
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(272, 40)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton6.TabIndex = 8
        Me.RadioButton6.Text = "RadioButton6"
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(402, 40)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox7.TabIndex = 9
        Me.CheckBox7.Text = "CheckBox7"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(532, 40)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox4.TabIndex = 10
        '
        'cmdLimpiar4
        '
        Me.cmdLimpiar4.Location = New System.Drawing.Point(662, 40)
        Me.cmdLimpiar4.Name = "cmdLimpiar4"
        Me.cmdLimpiar4.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar4.TabIndex = 11
        Me.cmdLimpiar4.Text = "cmdLimpiar4"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(12, 68)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 12
        Me.Label37.Text = "Label37"
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(142, 68)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox6.TabIndex = 13
        Me.CheckBox6.Text = "CheckBox6"
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(272, 68)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox5.TabIndex = 14
        Me.CheckBox5.Text = "CheckBox5"
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(402, 68)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox4.TabIndex = 15
        Me.CheckBox4.Text = "CheckBox4"
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(532, 68)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox3.TabIndex = 16
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(662, 68)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox2.TabIndex = 17
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(12, 96)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox1.TabIndex = 18
        '
        'cmdLimpiar3
        '
        Me.cmdLimpiar3.Location = New System.Drawing.Point(142, 96)
        Me.cmdLimpiar3.Name = "cmdLimpiar3"
        Me.cmdLimpiar3.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar3.TabIndex = 19
        Me.cmdLimpiar3.Text = "cmdLimpiar3"
        '
        'cmdLimpiar2
        '
        Me.cmdLimpiar2.Location = New System.Drawing.Point(272, 96)
        Me.cmdLimpiar2.Name = "cmdLimpiar2"
        Me.cmdLimpiar2.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar2.TabIndex = 20
        Me.cmdLimpiar2.Text = "cmdLimpiar2"
        '
        'cmdLimpiar1
        '
        Me.cmdLimpiar1.Location = New System.Drawing.Point(402, 96)
        Me.cmdLimpiar1.Name = "cmdLimpiar1"
        Me.cmdLimpiar1.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar1.TabIndex = 21
        Me.cmdLimpiar1.Text = "cmdLimpiar1"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(532, 96)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 22
        Me.Label21.Text = "Label21"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(662, 96)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 23
        Me.Label33.Text = "Label33"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(12, 124)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 24
        Me.Label36.Text = "Label36"
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(142, 124)
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalDesde.TabIndex = 25
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(272, 124)
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalHasta.TabIndex = 26
        '
        'lblDescripSucursalHasta
        '
        Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(402, 124)
        Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalHasta.TabIndex = 27
        Me.lblDescripSucursalHasta.Text = "lblDescripSucursalHasta"
        '
        'lblDescripSucursalDesde
        '
        Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(532, 124)
        Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalDesde.TabIndex = 28
        Me.lblDescripSucursalDesde.Text = "lblDescripSucursalDesde"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(12, 158)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.Text = "GroupBox4"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(12, 324)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox5.TabIndex = 30
        Me.GroupBox5.Text = "GroupBox5"
        '
        'controlcontadores
        '
        Me.ClientSize = New System.Drawing.Size(792, 496)
        Me.Controls.Add(Me.txtSucursalDesde)
        Me.Controls.Add(Me.txtSucursalHasta)
        Me.Controls.Add(Me.lblSucursalHasta)
        Me.Controls.Add(Me.lblSucursalDesde)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.RadioButton5)
        Me.Controls.Add(Me.RadioButton6)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.cmdLimpiar4)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.cmdLimpiar3)
        Me.Controls.Add(Me.cmdLimpiar2)
        Me.Controls.Add(Me.cmdLimpiar1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.txtNumSucursalDesde)
        Me.Controls.Add(Me.txtNumSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalDesde)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Name = "ControlContadores"
        Me.Text = "ControlContadores"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
