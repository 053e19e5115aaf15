Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCargaVentaOrdenada
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox3 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox2 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar3 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar2 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar1 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox5 As vbWindowsUI.FlatComboBox
    Friend WithEvents CheckBox7 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox8 As vbWindowsUI.FlatCheckBox
    Friend WithEvents cmdLimpiar4 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar5 As System.Windows.Forms.Button
    Friend WithEvents txtNumSucursalDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursalHasta As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents textbox11 As System.Windows.Forms.TextBox
    Friend WithEvents textbox12 As System.Windows.Forms.TextBox
    Friend WithEvents textbox13 As System.Windows.Forms.TextBox
    Friend WithEvents textbox14 As System.Windows.Forms.TextBox
    Friend WithEvents textbox15 As System.Windows.Forms.TextBox
    Friend WithEvents textbox16 As System.Windows.Forms.TextBox
    Friend WithEvents textbox10 As System.Windows.Forms.TextBox
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents lblSucursal As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ComboBox3 = New vbWindowsUI.FlatComboBox()
        Me.ComboBox2 = New vbWindowsUI.FlatComboBox()
        Me.ComboBox1 = New vbWindowsUI.FlatComboBox()
        Me.cmdLimpiar3 = New System.Windows.Forms.Button()
        Me.cmdLimpiar2 = New System.Windows.Forms.Button()
        Me.cmdLimpiar1 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New vbWindowsUI.FlatComboBox()
        Me.ComboBox5 = New vbWindowsUI.FlatComboBox()
        Me.CheckBox7 = New vbWindowsUI.FlatCheckBox()
        Me.CheckBox8 = New vbWindowsUI.FlatCheckBox()
        Me.cmdLimpiar4 = New System.Windows.Forms.Button()
        Me.cmdLimpiar5 = New System.Windows.Forms.Button()
        Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox()
        Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox()
        Me.lblDescripSucursalDesde = New System.Windows.Forms.Label()
        Me.lblDescripSucursalHasta = New System.Windows.Forms.Label()
        Me.textbox11 = New System.Windows.Forms.TextBox()
        Me.textbox12 = New System.Windows.Forms.TextBox()
        Me.textbox13 = New System.Windows.Forms.TextBox()
        Me.textbox14 = New System.Windows.Forms.TextBox()
        Me.textbox15 = New System.Windows.Forms.TextBox()
        Me.textbox16 = New System.Windows.Forms.TextBox()
        Me.textbox10 = New System.Windows.Forms.TextBox()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.lblSucursal = New System.Windows.Forms.Label()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(142, 68)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox3.TabIndex = 0
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(142, 40)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox2.TabIndex = 1
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(142, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox1.TabIndex = 2
        '
        'cmdLimpiar3
        '
        Me.cmdLimpiar3.Location = New System.Drawing.Point(272, 68)
        Me.cmdLimpiar3.Name = "cmdLimpiar3"
        Me.cmdLimpiar3.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar3.TabIndex = 3
        Me.cmdLimpiar3.Text = "Limpiar"
        '
        'cmdLimpiar2
        '
        Me.cmdLimpiar2.Location = New System.Drawing.Point(272, 40)
        Me.cmdLimpiar2.Name = "cmdLimpiar2"
        Me.cmdLimpiar2.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar2.TabIndex = 4
        Me.cmdLimpiar2.Text = "Limpiar"
        '
        'cmdLimpiar1
        '
        Me.cmdLimpiar1.Location = New System.Drawing.Point(272, 12)
        Me.cmdLimpiar1.Name = "cmdLimpiar1"
        Me.cmdLimpiar1.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar1.TabIndex = 5
        Me.cmdLimpiar1.Text = "Limpiar"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(12, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Primer orden"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(12, 40)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 7
        Me.Label33.Text = "Segundo orden"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(12, 68)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 8
        Me.Label36.Text = "Tercer orden"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(12, 96)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 9
        Me.Label37.Text = "Cuarto orden"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(12, 124)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(120, 22)
        Me.Label40.TabIndex = 10
        Me.Label40.Text = "Quinto orden"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(142, 96)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox4.TabIndex = 11
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(142, 124)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox5.TabIndex = 12
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(142, 68)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox7.TabIndex = 13
        Me.CheckBox7.Visible = False
        Me.CheckBox7.Text = "CheckBox7"
        '
        'CheckBox8
        '
        Me.CheckBox8.Location = New System.Drawing.Point(272, 68)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox8.TabIndex = 14
        Me.CheckBox8.Visible = False
        Me.CheckBox8.Text = "CheckBox8"
        '
        'cmdLimpiar4
        '
        Me.cmdLimpiar4.Location = New System.Drawing.Point(272, 96)
        Me.cmdLimpiar4.Name = "cmdLimpiar4"
        Me.cmdLimpiar4.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar4.TabIndex = 15
        Me.cmdLimpiar4.Text = "Limpiar"
        '
        'cmdLimpiar5
        '
        Me.cmdLimpiar5.Location = New System.Drawing.Point(272, 124)
        Me.cmdLimpiar5.Name = "cmdLimpiar5"
        Me.cmdLimpiar5.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar5.TabIndex = 16
        Me.cmdLimpiar5.Text = "Limpiar"
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(142, 160)
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalDesde.TabIndex = 17
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(142, 188)
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalHasta.TabIndex = 18
        '
        'lblDescripSucursalDesde
        '
        Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(272, 160)
        Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalDesde.TabIndex = 19
        Me.lblDescripSucursalDesde.Text = ""
        '
        'lblDescripSucursalHasta
        '
        Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(272, 188)
        Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalHasta.TabIndex = 20
        Me.lblDescripSucursalHasta.Text = ""
        '
        'textbox11
        '
        Me.textbox11.Location = New System.Drawing.Point(142, 216)
        Me.textbox11.Name = "textbox11"
        Me.textbox11.Size = New System.Drawing.Size(120, 22)
        Me.textbox11.TabIndex = 21
        '
        'textbox12
        '
        Me.textbox12.Location = New System.Drawing.Point(272, 216)
        Me.textbox12.Name = "textbox12"
        Me.textbox12.Size = New System.Drawing.Size(120, 22)
        Me.textbox12.TabIndex = 22
        '
        'textbox13
        '
        Me.textbox13.Location = New System.Drawing.Point(662, 96)
        Me.textbox13.Name = "textbox13"
        Me.textbox13.Size = New System.Drawing.Size(120, 22)
        Me.textbox13.TabIndex = 23
        Me.textbox13.Visible = False
        '
        'textbox14
        '
        Me.textbox14.Location = New System.Drawing.Point(12, 124)
        Me.textbox14.Name = "textbox14"
        Me.textbox14.Size = New System.Drawing.Size(120, 22)
        Me.textbox14.TabIndex = 24
        Me.textbox14.Visible = False
        '
        'textbox15
        '
        Me.textbox15.Location = New System.Drawing.Point(142, 124)
        Me.textbox15.Name = "textbox15"
        Me.textbox15.Size = New System.Drawing.Size(120, 22)
        Me.textbox15.TabIndex = 25
        Me.textbox15.Visible = False
        '
        'textbox16
        '
        Me.textbox16.Location = New System.Drawing.Point(272, 124)
        Me.textbox16.Name = "textbox16"
        Me.textbox16.Size = New System.Drawing.Size(120, 22)
        Me.textbox16.TabIndex = 26
        Me.textbox16.Visible = False
        '
        'textbox10
        '
        Me.textbox10.Location = New System.Drawing.Point(402, 124)
        Me.textbox10.Name = "textbox10"
        Me.textbox10.Size = New System.Drawing.Size(120, 22)
        Me.textbox10.TabIndex = 27
        Me.textbox10.Visible = False
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Location = New System.Drawing.Point(142, 252)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(120, 22)
        Me.cmdMostrar.TabIndex = 28
        Me.cmdMostrar.Text = "&Mostrar"
        '
        'lblSucursal
        '
        Me.lblSucursal.Location = New System.Drawing.Point(12, 160)
        Me.lblSucursal.Name = "lblSucursal"
        Me.lblSucursal.Size = New System.Drawing.Size(128, 22)
        Me.lblSucursal.TabIndex = 29
        Me.lblSucursal.Text = "Sucursal"
        '
        'lblFecha
        '
        Me.lblFecha.Location = New System.Drawing.Point(12, 216)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(128, 22)
        Me.lblFecha.TabIndex = 30
        Me.lblFecha.Text = "Desde / Hasta Fecha"
        '
        'controlcargaventaordenada
        '
        Me.ClientSize = New System.Drawing.Size(540, 290)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.cmdLimpiar3)
        Me.Controls.Add(Me.cmdLimpiar2)
        Me.Controls.Add(Me.cmdLimpiar1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox5)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.cmdLimpiar4)
        Me.Controls.Add(Me.cmdLimpiar5)
        Me.Controls.Add(Me.txtNumSucursalDesde)
        Me.Controls.Add(Me.txtNumSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalDesde)
        Me.Controls.Add(Me.lblDescripSucursalHasta)
        Me.Controls.Add(Me.textbox11)
        Me.Controls.Add(Me.textbox12)
        Me.Controls.Add(Me.textbox13)
        Me.Controls.Add(Me.textbox14)
        Me.Controls.Add(Me.textbox15)
        Me.Controls.Add(Me.textbox16)
        Me.Controls.Add(Me.textbox10)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.lblSucursal)
        Me.Controls.Add(Me.lblFecha)
        Me.Name = "ControlCargaVentaOrdenada"
        Me.Text = "Control de Carga de Ventas"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
