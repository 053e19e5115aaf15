Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCreditosClientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents FlatRadioButton3 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton2 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton1 As vbWindowsUI.FlatRadioButton
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents CheckBox7 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox4 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar4 As Button
    Friend WithEvents Label37 As Label
    Friend WithEvents CheckBox6 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox5 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox4 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox3 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox2 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar3 As Button
    Friend WithEvents cmdLimpiar2 As Button
    Friend WithEvents cmdLimpiar1 As Button
    Friend WithEvents Label21 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents txtNumSucursalDesde As TextBox
    Friend WithEvents txtNumSucursalHasta As TextBox
    Friend WithEvents lblDescripSucursalHasta As Label
    Friend WithEvents lblDescripSucursalDesde As Label
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents txtSucursalDesde As System.Windows.Forms.TextBox

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtClienteDesde = New System.Windows.Forms.TextBox()
        Me.txtClienteHasta = New System.Windows.Forms.TextBox()
        Me.lblSucursalHasta = New System.Windows.Forms.Label()
        Me.lblSucursalDesde = New System.Windows.Forms.Label()
        Me.Fecha1 = New Fecha.Fecha()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.Fecha2 = New Fecha.Fecha()
        Me.RadioButton4 = New RadioButton()
        Me.GroupBox3 = New GroupBox()
        Me.FlatRadioButton3 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton2 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton1 = New vbWindowsUI.FlatRadioButton()
        Me.GroupBox4 = New GroupBox()
        Me.RadioButton5 = New RadioButton()
        Me.RadioButton6 = New RadioButton()
        Me.GroupBox5 = New GroupBox()
        Me.CheckBox7 = New vbWindowsUI.FlatCheckBox()
        Me.ComboBox4 = New vbWindowsUI.FlatComboBox()
        Me.cmdLimpiar4 = New Button()
        Me.Label37 = New Label()
        Me.CheckBox6 = New vbWindowsUI.FlatCheckBox()
        Me.CheckBox5 = New vbWindowsUI.FlatCheckBox()
        Me.CheckBox4 = New vbWindowsUI.FlatCheckBox()
        Me.ComboBox3 = New vbWindowsUI.FlatComboBox()
        Me.ComboBox2 = New vbWindowsUI.FlatComboBox()
        Me.ComboBox1 = New vbWindowsUI.FlatComboBox()
        Me.cmdLimpiar3 = New Button()
        Me.cmdLimpiar2 = New Button()
        Me.cmdLimpiar1 = New Button()
        Me.Label21 = New Label()
        Me.Label33 = New Label()
        Me.Label36 = New Label()
        Me.txtNumSucursalDesde = New TextBox()
        Me.txtNumSucursalHasta = New TextBox()
        Me.lblDescripSucursalHasta = New Label()
        Me.lblDescripSucursalDesde = New Label()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.txtSucursalDesde = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtClienteDesde
        '
        Me.txtClienteDesde.Location = New System.Drawing.Point(12, 12)
        Me.txtClienteDesde.Name = "txtClienteDesde"
        Me.txtClienteDesde.Size = New System.Drawing.Size(120, 22)
        Me.txtClienteDesde.TabIndex = 0
        '
        'txtClienteHasta
        '
        Me.txtClienteHasta.Location = New System.Drawing.Point(142, 12)
        Me.txtClienteHasta.Name = "txtClienteHasta"
        Me.txtClienteHasta.Size = New System.Drawing.Size(120, 22)
        Me.txtClienteHasta.TabIndex = 1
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
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(142, 40)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton4.TabIndex = 7
        Me.RadioButton4.Text = "RadioButton4"
        '
        'FlatRadioButton3
        '
        Me.FlatRadioButton3.Location = New System.Drawing.Point(272, 40)
        Me.FlatRadioButton3.Name = "FlatRadioButton3"
        Me.FlatRadioButton3.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton3.TabIndex = 8
        Me.FlatRadioButton3.Text = "FlatRadioButton3"
        '
        'FlatRadioButton2
        '
        Me.FlatRadioButton2.Location = New System.Drawing.Point(402, 40)
        Me.FlatRadioButton2.Name = "FlatRadioButton2"
        Me.FlatRadioButton2.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton2.TabIndex = 9
        Me.FlatRadioButton2.Text = "FlatRadioButton2"
        '
        'FlatRadioButton1
        '
        Me.FlatRadioButton1.Location = New System.Drawing.Point(532, 40)
        Me.FlatRadioButton1.Name = "FlatRadioButton1"
        Me.FlatRadioButton1.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton1.TabIndex = 10
        Me.FlatRadioButton1.Text = "FlatRadioButton1"
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(662, 40)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton5.TabIndex = 11
        Me.RadioButton5.Text = "RadioButton5"
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(12, 68)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton6.TabIndex = 12
        Me.RadioButton6.Text = "RadioButton6"
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(142, 68)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox7.TabIndex = 13
        Me.CheckBox7.Text = "CheckBox7"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(272, 68)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox4.TabIndex = 14
        '
        'cmdLimpiar4
        '
        Me.cmdLimpiar4.Location = New System.Drawing.Point(402, 68)
        Me.cmdLimpiar4.Name = "cmdLimpiar4"
        Me.cmdLimpiar4.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar4.TabIndex = 15
        Me.cmdLimpiar4.Text = "cmdLimpiar4"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(532, 68)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 16
        Me.Label37.Text = "Label37"
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(662, 68)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox6.TabIndex = 17
        Me.CheckBox6.Text = "CheckBox6"
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(12, 96)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox5.TabIndex = 18
        Me.CheckBox5.Text = "CheckBox5"
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(142, 96)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox4.TabIndex = 19
        Me.CheckBox4.Text = "CheckBox4"
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(272, 96)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox3.TabIndex = 20
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(402, 96)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox2.TabIndex = 21
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(532, 96)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox1.TabIndex = 22
        '
        'cmdLimpiar3
        '
        Me.cmdLimpiar3.Location = New System.Drawing.Point(662, 96)
        Me.cmdLimpiar3.Name = "cmdLimpiar3"
        Me.cmdLimpiar3.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar3.TabIndex = 23
        Me.cmdLimpiar3.Text = "cmdLimpiar3"
        '
        'cmdLimpiar2
        '
        Me.cmdLimpiar2.Location = New System.Drawing.Point(12, 124)
        Me.cmdLimpiar2.Name = "cmdLimpiar2"
        Me.cmdLimpiar2.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar2.TabIndex = 24
        Me.cmdLimpiar2.Text = "cmdLimpiar2"
        '
        'cmdLimpiar1
        '
        Me.cmdLimpiar1.Location = New System.Drawing.Point(142, 124)
        Me.cmdLimpiar1.Name = "cmdLimpiar1"
        Me.cmdLimpiar1.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar1.TabIndex = 25
        Me.cmdLimpiar1.Text = "cmdLimpiar1"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(272, 124)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 26
        Me.Label21.Text = "Label21"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(402, 124)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 27
        Me.Label33.Text = "Label33"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(532, 124)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 28
        Me.Label36.Text = "Label36"
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(662, 124)
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalDesde.TabIndex = 29
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(12, 152)
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalHasta.TabIndex = 30
        '
        'lblDescripSucursalHasta
        '
        Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(142, 152)
        Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalHasta.TabIndex = 31
        Me.lblDescripSucursalHasta.Text = "lblDescripSucursalHasta"
        '
        'lblDescripSucursalDesde
        '
        Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(272, 152)
        Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalDesde.TabIndex = 32
        Me.lblDescripSucursalDesde.Text = "lblDescripSucursalDesde"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Location = New System.Drawing.Point(402, 152)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar.TabIndex = 33
        Me.cmdLimpiar.Text = "cmdLimpiar"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(532, 152)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 34
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(662, 152)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 35
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(12, 180)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 36
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(142, 180)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 37
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(272, 180)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 38
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(402, 180)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 39
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(532, 180)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 40
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(662, 180)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 41
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(12, 208)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 42
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(142, 208)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 43
        '
        'txtSucursalDesde
        '
        Me.txtSucursalDesde.Location = New System.Drawing.Point(272, 208)
        Me.txtSucursalDesde.Name = "txtSucursalDesde"
        Me.txtSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.txtSucursalDesde.TabIndex = 44
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 242)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox3.TabIndex = 45
        Me.GroupBox3.Text = "GroupBox3"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(12, 408)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox4.TabIndex = 46
        Me.GroupBox4.Text = "GroupBox4"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(12, 574)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox5.TabIndex = 47
        Me.GroupBox5.Text = "GroupBox5"
        '
        'controlcreditosclientes
        '
        Me.ClientSize = New System.Drawing.Size(792, 746)
        Me.Controls.Add(Me.txtClienteDesde)
        Me.Controls.Add(Me.txtClienteHasta)
        Me.Controls.Add(Me.lblSucursalHasta)
        Me.Controls.Add(Me.lblSucursalDesde)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.FlatRadioButton3)
        Me.Controls.Add(Me.FlatRadioButton2)
        Me.Controls.Add(Me.FlatRadioButton1)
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
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.txtSucursalDesde)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Name = "ControlCreditosClientes"
        Me.Text = "ControlCreditosClientes"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
