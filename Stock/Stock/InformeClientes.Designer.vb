Namespace stock
Partial Class InformeClientes

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdLimpiar6 = New System.Windows.Forms.Button()
        Me.cmdLimpiar5 = New System.Windows.Forms.Button()
        Me.cmdLimpiar4 = New System.Windows.Forms.Button()
        Me.cmdLimpiar3 = New System.Windows.Forms.Button()
        Me.cmdLimpiar2 = New System.Windows.Forms.Button()
        Me.cmdLimpiar1 = New System.Windows.Forms.Button()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Location = New System.Drawing.Point(12, 12)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar.TabIndex = 0
        Me.cmdLimpiar.Text = "cmdLimpiar"
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Location = New System.Drawing.Point(142, 12)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(120, 22)
        Me.cmdMostrar.TabIndex = 1
        Me.cmdMostrar.Text = "cmdMostrar"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(272, 12)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox3.TabIndex = 2
        Me.CheckBox3.Text = "CheckBox3"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(402, 12)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 22)
        Me.Label30.TabIndex = 3
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(532, 12)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 22)
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "Label31"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(662, 12)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 22)
        Me.Label32.TabIndex = 5
        Me.Label32.Text = "Label32"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(12, 40)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 6
        Me.Label33.Text = "Label33"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(142, 40)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 22)
        Me.Label34.TabIndex = 7
        Me.Label34.Text = "Label34"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(272, 40)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 22)
        Me.Label35.TabIndex = 8
        Me.Label35.Text = "Label35"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(402, 40)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 9
        Me.Label36.Text = "Label36"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(532, 40)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 10
        Me.Label37.Text = "Label37"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(662, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 22)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "Label18"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(12, 68)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 22)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Label19"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(142, 68)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 13
        Me.Label20.Text = "Label20"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(272, 68)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 14
        Me.Label21.Text = "Label21"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(402, 68)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 22)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "Label22"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(532, 68)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "Label23"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(662, 68)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 22)
        Me.Label24.TabIndex = 17
        Me.Label24.Text = "Label24"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(12, 96)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 22)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = "Label25"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(142, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 22)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(272, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "Label12"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(402, 96)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 21
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(532, 96)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 22
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(662, 96)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 23
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(12, 124)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 24
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(142, 124)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 25
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(272, 124)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 26
        '
        'cmdLimpiar6
        '
        Me.cmdLimpiar6.Location = New System.Drawing.Point(402, 124)
        Me.cmdLimpiar6.Name = "cmdLimpiar6"
        Me.cmdLimpiar6.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar6.TabIndex = 27
        Me.cmdLimpiar6.Text = "cmdLimpiar6"
        '
        'cmdLimpiar5
        '
        Me.cmdLimpiar5.Location = New System.Drawing.Point(532, 124)
        Me.cmdLimpiar5.Name = "cmdLimpiar5"
        Me.cmdLimpiar5.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar5.TabIndex = 28
        Me.cmdLimpiar5.Text = "cmdLimpiar5"
        '
        'cmdLimpiar4
        '
        Me.cmdLimpiar4.Location = New System.Drawing.Point(662, 124)
        Me.cmdLimpiar4.Name = "cmdLimpiar4"
        Me.cmdLimpiar4.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar4.TabIndex = 29
        Me.cmdLimpiar4.Text = "cmdLimpiar4"
        '
        'cmdLimpiar3
        '
        Me.cmdLimpiar3.Location = New System.Drawing.Point(12, 152)
        Me.cmdLimpiar3.Name = "cmdLimpiar3"
        Me.cmdLimpiar3.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar3.TabIndex = 30
        Me.cmdLimpiar3.Text = "cmdLimpiar3"
        '
        'cmdLimpiar2
        '
        Me.cmdLimpiar2.Location = New System.Drawing.Point(142, 152)
        Me.cmdLimpiar2.Name = "cmdLimpiar2"
        Me.cmdLimpiar2.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar2.TabIndex = 31
        Me.cmdLimpiar2.Text = "cmdLimpiar2"
        '
        'cmdLimpiar1
        '
        Me.cmdLimpiar1.Location = New System.Drawing.Point(272, 152)
        Me.cmdLimpiar1.Name = "cmdLimpiar1"
        Me.cmdLimpiar1.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar1.TabIndex = 32
        Me.cmdLimpiar1.Text = "cmdLimpiar1"
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(402, 152)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(120, 22)
        Me.BottomRightColor.TabIndex = 33
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(532, 152)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(120, 22)
        Me.TopLeftColor.TabIndex = 34
        '
        'WinPopup1
        '
        Me.WinPopup1.Location = New System.Drawing.Point(662, 152)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(120, 22)
        Me.WinPopup1.TabIndex = 35
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(12, 180)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox4.TabIndex = 36
        Me.CheckBox4.Text = "CheckBox4"
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(142, 180)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox5.TabIndex = 37
        Me.CheckBox5.Text = "CheckBox5"
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(272, 180)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox6.TabIndex = 38
        Me.CheckBox6.Text = "CheckBox6"
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(402, 180)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox7.TabIndex = 39
        Me.CheckBox7.Text = "CheckBox7"
        '
        'CheckBox8
        '
        Me.CheckBox8.Location = New System.Drawing.Point(532, 180)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox8.TabIndex = 40
        Me.CheckBox8.Text = "CheckBox8"
        '
        'CheckBox9
        '
        Me.CheckBox9.Location = New System.Drawing.Point(662, 180)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox9.TabIndex = 41
        Me.CheckBox9.Text = "CheckBox9"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 208)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(142, 208)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Label2"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(272, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Label3"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(402, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Label4"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(532, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(662, 208)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 22)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 236)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "Label7"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(142, 236)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Label8"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(272, 236)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 22)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "Label14"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(402, 236)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "Label15"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(532, 236)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 52
        Me.Label16.Text = "Label16"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(662, 236)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(120, 22)
        Me.Label42.TabIndex = 53
        Me.Label42.Text = "Label42"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(12, 264)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 22)
        Me.Label43.TabIndex = 54
        Me.Label43.Text = "Label43"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(142, 264)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 55
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(272, 264)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 56
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(402, 264)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 57
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(532, 264)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 58
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(662, 264)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 59
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 292)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 60
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(142, 292)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 61
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(272, 292)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 62
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(402, 292)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 63
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(532, 292)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 64
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(662, 292)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox1.TabIndex = 65
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(12, 320)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox2.TabIndex = 66
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(142, 320)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox3.TabIndex = 67
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(272, 320)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox4.TabIndex = 68
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(402, 320)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox5.TabIndex = 69
        '
        'ComboBox6
        '
        Me.ComboBox6.Location = New System.Drawing.Point(532, 320)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox6.TabIndex = 70
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 354)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox1.TabIndex = 71
        Me.GroupBox1.Text = "GroupBox1"
        '
        'informeclientes
        '
        Me.ClientSize = New System.Drawing.Size(792, 526)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.cmdLimpiar6)
        Me.Controls.Add(Me.cmdLimpiar5)
        Me.Controls.Add(Me.cmdLimpiar4)
        Me.Controls.Add(Me.cmdLimpiar3)
        Me.Controls.Add(Me.cmdLimpiar2)
        Me.Controls.Add(Me.cmdLimpiar1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox5)
        Me.Controls.Add(Me.ComboBox6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "InformeClientes"
        Me.Text = "InformeClientes"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
