Namespace Stock
Partial Class EstadisticoVentasProveedor
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label43 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label41 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label19 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label17 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label16 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label15 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label14 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label13 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label12 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label11 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label10 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label9 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label8 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label7 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label6 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label5 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As MetroFormCustomControls.CustomControl1
    Friend WithEvents ColorPicker3 As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents ColorPicker1 As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdMostrar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdLimpiar As MetroFormCustomControls.CustomButton
    Friend WithEvents Label4 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label2 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label20 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label18 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label39 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label21 As MetroFormCustomControls.CustomControl1
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label23 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox11 = New TextBox()
        Me.Label22 = New MetroFormCustomControls.CustomControl1()
        Me.Label24 = New MetroFormCustomControls.CustomControl1()
        Me.Label25 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox17 = New TextBox()
        Me.TextBox18 = New TextBox()
        Me.Label33 = New MetroFormCustomControls.CustomControl1()
        Me.Label34 = New MetroFormCustomControls.CustomControl1()
        Me.Label35 = New MetroFormCustomControls.CustomControl1()
        Me.Label36 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox15 = New TextBox()
        Me.TextBox16 = New TextBox()
        Me.Label29 = New MetroFormCustomControls.CustomControl1()
        Me.Label30 = New MetroFormCustomControls.CustomControl1()
        Me.Label31 = New MetroFormCustomControls.CustomControl1()
        Me.Label32 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox13 = New TextBox()
        Me.TextBox14 = New TextBox()
        Me.Label26 = New MetroFormCustomControls.CustomControl1()
        Me.Label27 = New MetroFormCustomControls.CustomControl1()
        Me.Label28 = New MetroFormCustomControls.CustomControl1()
        Me.Label37 = New MetroFormCustomControls.CustomControl1()
        Me.Label45 = New MetroFormCustomControls.CustomControl1()
        Me.FlatComboBox1 = New vbWindowsUI.FlatComboBox()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Label43 = New MetroFormCustomControls.CustomControl1()
        Me.Fecha2 = New Fecha.Fecha()
        Me.Label41 = New MetroFormCustomControls.CustomControl1()
        Me.Label19 = New MetroFormCustomControls.CustomControl1()
        Me.Label17 = New MetroFormCustomControls.CustomControl1()
        Me.Label16 = New MetroFormCustomControls.CustomControl1()
        Me.Label15 = New MetroFormCustomControls.CustomControl1()
        Me.Label14 = New MetroFormCustomControls.CustomControl1()
        Me.Label13 = New MetroFormCustomControls.CustomControl1()
        Me.Label12 = New MetroFormCustomControls.CustomControl1()
        Me.Label11 = New MetroFormCustomControls.CustomControl1()
        Me.Label10 = New MetroFormCustomControls.CustomControl1()
        Me.Label9 = New MetroFormCustomControls.CustomControl1()
        Me.Label8 = New MetroFormCustomControls.CustomControl1()
        Me.Label7 = New MetroFormCustomControls.CustomControl1()
        Me.Label6 = New MetroFormCustomControls.CustomControl1()
        Me.Label5 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New MetroFormCustomControls.CustomControl1()
        Me.ColorPicker3 = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.ColorPicker1 = New LaMarvin.Windows.Forms.ColorPicker()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.cmdMostrar = New MetroFormCustomControls.CustomButton()
        Me.cmdLimpiar = New MetroFormCustomControls.CustomButton()
        Me.Label4 = New MetroFormCustomControls.CustomControl1()
        Me.Label2 = New MetroFormCustomControls.CustomControl1()
        Me.Label20 = New MetroFormCustomControls.CustomControl1()
        Me.Label18 = New MetroFormCustomControls.CustomControl1()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label38 = New MetroFormCustomControls.CustomControl1()
        Me.Label39 = New MetroFormCustomControls.CustomControl1()
        Me.Label21 = New MetroFormCustomControls.CustomControl1()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Label98 = New MetroFormCustomControls.CustomControl1()
        Me.Label99 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label100 = New MetroFormCustomControls.CustomControl1()
        Me.Label101 = New MetroFormCustomControls.CustomControl1()
        Me.chkNumerico = New System.Windows.Forms.CheckBox()
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(12, 12)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Label23"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(142, 12)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(272, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 22)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Label22"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(402, 12)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 22)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "Label24"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(532, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 22)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Label25"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(662, 12)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(120, 22)
        Me.TextBox17.TabIndex = 5
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(12, 40)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(120, 22)
        Me.TextBox18.TabIndex = 6
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(142, 40)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 7
        Me.Label33.Text = "Label33"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(272, 40)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 22)
        Me.Label34.TabIndex = 8
        Me.Label34.Text = "Label34"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(402, 40)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 22)
        Me.Label35.TabIndex = 9
        Me.Label35.Text = "Label35"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(532, 40)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 10
        Me.Label36.Text = "Label36"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(662, 40)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 11
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(12, 68)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 12
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(142, 68)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 22)
        Me.Label29.TabIndex = 13
        Me.Label29.Text = "Label29"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(272, 68)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 22)
        Me.Label30.TabIndex = 14
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(402, 68)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 22)
        Me.Label31.TabIndex = 15
        Me.Label31.Text = "Label31"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(532, 68)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 22)
        Me.Label32.TabIndex = 16
        Me.Label32.Text = "Label32"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(662, 68)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 17
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(12, 96)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 18
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(142, 96)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 22)
        Me.Label26.TabIndex = 19
        Me.Label26.Text = "Label26"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(272, 96)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(120, 22)
        Me.Label27.TabIndex = 20
        Me.Label27.Text = "Label27"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(402, 96)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 22)
        Me.Label28.TabIndex = 21
        Me.Label28.Text = "Label28"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(532, 96)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 22
        Me.Label37.Text = "Label37"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(662, 96)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(120, 22)
        Me.Label45.TabIndex = 23
        Me.Label45.Text = "Label45"
        '
        'FlatComboBox1
        '
        Me.FlatComboBox1.Location = New System.Drawing.Point(12, 124)
        Me.FlatComboBox1.Name = "FlatComboBox1"
        Me.FlatComboBox1.Size = New System.Drawing.Size(120, 22)
        Me.FlatComboBox1.TabIndex = 24
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(142, 124)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(120, 22)
        Me.Fecha1.TabIndex = 25
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(272, 124)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 22)
        Me.Label43.TabIndex = 26
        Me.Label43.Text = "Label43"
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(402, 124)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(120, 22)
        Me.Fecha2.TabIndex = 27
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(532, 124)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 22)
        Me.Label41.TabIndex = 28
        Me.Label41.Text = "Label41"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(662, 124)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 22)
        Me.Label19.TabIndex = 29
        Me.Label19.Text = "Label19"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(12, 152)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 22)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "Label17"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(142, 152)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Label16"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(272, 152)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "Label15"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(402, 152)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 22)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Label14"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(532, 152)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 22)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(662, 152)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "Label12"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 180)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(142, 180)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(272, 180)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "Label9"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(402, 180)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Label8"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(532, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Label7"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(662, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 22)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Label5"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(142, 208)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 43
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(272, 208)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 44
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(402, 208)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 45
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(532, 208)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 46
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(662, 208)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 47
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 236)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 48
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(142, 236)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 49
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(272, 236)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 50
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(402, 236)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 51
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(532, 236)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Label3"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(662, 236)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 53
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 264)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Label1"
        '
        'ColorPicker3
        '
        Me.ColorPicker3.Location = New System.Drawing.Point(142, 264)
        Me.ColorPicker3.Name = "ColorPicker3"
        Me.ColorPicker3.Size = New System.Drawing.Size(120, 22)
        Me.ColorPicker3.TabIndex = 55
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(272, 264)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(120, 22)
        Me.BottomRightColor.TabIndex = 56
        '
        'ColorPicker1
        '
        Me.ColorPicker1.Location = New System.Drawing.Point(402, 264)
        Me.ColorPicker1.Name = "ColorPicker1"
        Me.ColorPicker1.Size = New System.Drawing.Size(120, 22)
        Me.ColorPicker1.TabIndex = 57
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(532, 264)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(120, 22)
        Me.TopLeftColor.TabIndex = 58
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Location = New System.Drawing.Point(662, 264)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(120, 22)
        Me.cmdMostrar.TabIndex = 59
        Me.cmdMostrar.Text = "cmdMostrar"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Location = New System.Drawing.Point(12, 292)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar.TabIndex = 60
        Me.cmdLimpiar.Text = "cmdLimpiar"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(142, 292)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "Label4"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(272, 292)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Label2"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(402, 292)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 63
        Me.Label20.Text = "Label20"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(532, 292)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 22)
        Me.Label18.TabIndex = 64
        Me.Label18.Text = "Label18"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(662, 292)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 65
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(12, 320)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 66
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(142, 320)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(120, 22)
        Me.Label38.TabIndex = 67
        Me.Label38.Text = "Label38"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(272, 320)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 22)
        Me.Label39.TabIndex = 68
        Me.Label39.Text = "Label39"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(402, 320)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 69
        Me.Label21.Text = "Label21"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(532, 320)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton3.TabIndex = 70
        Me.RadioButton3.Text = "RadioButton3"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(662, 320)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton4.TabIndex = 71
        Me.RadioButton4.Text = "RadioButton4"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(12, 348)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 72
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(142, 348)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(120, 22)
        Me.TextBox20.TabIndex = 73
        '
        'Label98
        '
        Me.Label98.Location = New System.Drawing.Point(272, 348)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(120, 22)
        Me.Label98.TabIndex = 74
        Me.Label98.Text = "Label98"
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(402, 348)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(120, 22)
        Me.Label99.TabIndex = 75
        Me.Label99.Text = "Label99"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(532, 348)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(120, 22)
        Me.TextBox21.TabIndex = 76
        '
        'Label100
        '
        Me.Label100.Location = New System.Drawing.Point(662, 348)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(120, 22)
        Me.Label100.TabIndex = 77
        Me.Label100.Text = "Label100"
        '
        'Label101
        '
        Me.Label101.Location = New System.Drawing.Point(12, 376)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(120, 22)
        Me.Label101.TabIndex = 78
        Me.Label101.Text = "Label101"
        '
        'chkNumerico
        '
        Me.chkNumerico.Location = New System.Drawing.Point(142, 376)
        Me.chkNumerico.Name = "chkNumerico"
        Me.chkNumerico.Size = New System.Drawing.Size(120, 22)
        Me.chkNumerico.TabIndex = 79
        Me.chkNumerico.Text = "chkNumerico"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 410)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox1.TabIndex = 80
        Me.GroupBox1.Text = "GroupBox1"
        '
        'estadisticoventasproveedor
        '
        Me.ClientSize = New System.Drawing.Size(792, 582)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.FlatComboBox1)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ColorPicker3)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.ColorPicker1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.Label98)
        Me.Controls.Add(Me.Label99)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.Label100)
        Me.Controls.Add(Me.Label101)
        Me.Controls.Add(Me.chkNumerico)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "EstadisticoVentasProveedor"
        Me.Text = "EstadisticoVentasProveedor"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
