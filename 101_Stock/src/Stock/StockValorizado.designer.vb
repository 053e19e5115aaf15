Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StockValorizado
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ColorPicker3 As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents ColorPicker1 As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdMostrar As Button
    Friend WithEvents cmdLimpiar As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label21 As Label
    Friend WithEvents FlatCheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents FlatCheckBox3 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents TxtConta1 As TxtConta.TxtConta
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox

    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtConta2 As TxtConta.TxtConta
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents FlatComboBox3 As vbWindowsUI.FlatComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label15 = New Label()
        Me.Label14 = New Label()
        Me.Label13 = New Label()
        Me.Label12 = New Label()
        Me.Label11 = New Label()
        Me.Label10 = New Label()
        Me.Label9 = New Label()
        Me.Label8 = New Label()
        Me.Label7 = New Label()
        Me.Label6 = New Label()
        Me.Label5 = New Label()
        Me.TextBox10 = New TextBox()
        Me.TextBox9 = New TextBox()
        Me.TextBox7 = New TextBox()
        Me.TextBox8 = New TextBox()
        Me.TextBox5 = New TextBox()
        Me.TextBox6 = New TextBox()
        Me.TextBox3 = New TextBox()
        Me.TextBox4 = New TextBox()
        Me.TextBox2 = New TextBox()
        Me.Label3 = New Label()
        Me.TextBox1 = New TextBox()
        Me.Label1 = New Label()
        Me.ColorPicker3 = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.ColorPicker1 = New LaMarvin.Windows.Forms.ColorPicker()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.cmdMostrar = New Button()
        Me.cmdLimpiar = New Button()
        Me.Label4 = New Label()
        Me.Label2 = New Label()
        Me.Label20 = New Label()
        Me.Label18 = New Label()
        Me.FlatCheckBox1 = New vbWindowsUI.FlatCheckBox()
        Me.RadioButton2 = New RadioButton()
        Me.RadioButton1 = New RadioButton()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Label21 = New Label()
        Me.FlatCheckBox2 = New vbWindowsUI.FlatCheckBox()
        Me.FlatCheckBox3 = New vbWindowsUI.FlatCheckBox()
        Me.Label22 = New Label()
        Me.Label23 = New Label()
        Me.TextBox11 = New TextBox()
        Me.Label24 = New Label()
        Me.Label25 = New Label()
        Me.TextBox12 = New TextBox()
        Me.Label26 = New Label()
        Me.Label27 = New Label()
        Me.Label28 = New Label()
        Me.Label29 = New Label()
        Me.TxtConta1 = New TxtConta.TxtConta()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.components = New System.ComponentModel.Container()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda()
        Me.TxtConta2 = New TxtConta.TxtConta()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.FlatComboBox3 = New vbWindowsUI.FlatComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Label15"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(142, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 22)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Label14"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(272, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 22)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(402, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Label12"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(532, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(662, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Label9"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(142, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Label8"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(272, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Label7"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(402, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 22)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(532, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Label5"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(662, 40)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 11
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(12, 68)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 12
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(142, 68)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 13
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(272, 68)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 14
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(402, 68)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 15
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(532, 68)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 16
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(662, 68)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 17
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(12, 96)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 18
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(142, 96)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(272, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Label3"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(402, 96)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(532, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Label1"
        '
        'ColorPicker3
        '
        Me.ColorPicker3.Location = New System.Drawing.Point(662, 96)
        Me.ColorPicker3.Name = "ColorPicker3"
        Me.ColorPicker3.Size = New System.Drawing.Size(120, 22)
        Me.ColorPicker3.TabIndex = 23
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(12, 124)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(120, 22)
        Me.BottomRightColor.TabIndex = 24
        '
        'ColorPicker1
        '
        Me.ColorPicker1.Location = New System.Drawing.Point(142, 124)
        Me.ColorPicker1.Name = "ColorPicker1"
        Me.ColorPicker1.Size = New System.Drawing.Size(120, 22)
        Me.ColorPicker1.TabIndex = 25
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(272, 124)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(120, 22)
        Me.TopLeftColor.TabIndex = 26
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Location = New System.Drawing.Point(402, 124)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(120, 22)
        Me.cmdMostrar.TabIndex = 27
        Me.cmdMostrar.Text = "cmdMostrar"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Location = New System.Drawing.Point(532, 124)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar.TabIndex = 28
        Me.cmdLimpiar.Text = "cmdLimpiar"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(662, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Label4"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Label2"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(142, 152)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "Label20"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(272, 152)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 22)
        Me.Label18.TabIndex = 32
        Me.Label18.Text = "Label18"
        '
        'FlatCheckBox1
        '
        Me.FlatCheckBox1.Location = New System.Drawing.Point(402, 152)
        Me.FlatCheckBox1.Name = "FlatCheckBox1"
        Me.FlatCheckBox1.Size = New System.Drawing.Size(120, 22)
        Me.FlatCheckBox1.TabIndex = 33
        Me.FlatCheckBox1.Text = "FlatCheckBox1"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(532, 152)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton2.TabIndex = 34
        Me.RadioButton2.Text = "RadioButton2"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(662, 152)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton1.TabIndex = 35
        Me.RadioButton1.Text = "RadioButton1"
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(12, 180)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(120, 22)
        Me.Fecha1.TabIndex = 36
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(142, 180)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 37
        Me.Label21.Text = "Label21"
        '
        'FlatCheckBox2
        '
        Me.FlatCheckBox2.Location = New System.Drawing.Point(272, 180)
        Me.FlatCheckBox2.Name = "FlatCheckBox2"
        Me.FlatCheckBox2.Size = New System.Drawing.Size(120, 22)
        Me.FlatCheckBox2.TabIndex = 38
        Me.FlatCheckBox2.Text = "FlatCheckBox2"
        '
        'FlatCheckBox3
        '
        Me.FlatCheckBox3.Location = New System.Drawing.Point(402, 180)
        Me.FlatCheckBox3.Name = "FlatCheckBox3"
        Me.FlatCheckBox3.Size = New System.Drawing.Size(120, 22)
        Me.FlatCheckBox3.TabIndex = 39
        Me.FlatCheckBox3.Text = "FlatCheckBox3"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(532, 180)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 22)
        Me.Label22.TabIndex = 40
        Me.Label22.Text = "Label22"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(662, 180)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 41
        Me.Label23.Text = "Label23"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(12, 208)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 42
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(142, 208)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 22)
        Me.Label24.TabIndex = 43
        Me.Label24.Text = "Label24"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(272, 208)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 22)
        Me.Label25.TabIndex = 44
        Me.Label25.Text = "Label25"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(402, 208)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 45
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(532, 208)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 22)
        Me.Label26.TabIndex = 46
        Me.Label26.Text = "Label26"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(662, 208)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(120, 22)
        Me.Label27.TabIndex = 47
        Me.Label27.Text = "Label27"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(12, 236)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 22)
        Me.Label28.TabIndex = 48
        Me.Label28.Text = "Label28"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(142, 236)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 22)
        Me.Label29.TabIndex = 49
        Me.Label29.Text = "Label29"
        '
        'TxtConta1
        '
        Me.TxtConta1.Location = New System.Drawing.Point(272, 236)
        Me.TxtConta1.Name = "TxtConta1"
        Me.TxtConta1.Size = New System.Drawing.Size(120, 22)
        Me.TxtConta1.TabIndex = 50
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(402, 236)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 51
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(532, 236)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 52
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(662, 236)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 53
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(12, 264)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 54
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(142, 264)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(120, 22)
        Me.TextBox17.TabIndex = 55
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(272, 264)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(120, 22)
        Me.TextBox18.TabIndex = 56
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(12, 292)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 22)
        Me.Label17.TabIndex = 57
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(142, 292)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 22)
        Me.Label19.TabIndex = 58
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(272, 292)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 59
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(402, 292)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 22)
        Me.Label30.TabIndex = 60
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(532, 292)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 22)
        Me.Label31.TabIndex = 61
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(662, 292)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 22)
        Me.Label32.TabIndex = 62
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(12, 320)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 63
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(142, 320)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 22)
        Me.Label34.TabIndex = 64
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(272, 320)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 22)
        Me.Label35.TabIndex = 65
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(402, 320)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 66
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(532, 320)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 67
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(662, 320)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(120, 22)
        Me.Label40.TabIndex = 68
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(12, 348)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(120, 22)
        Me.Label42.TabIndex = 69
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(142, 348)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 22)
        Me.Label43.TabIndex = 70
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(272, 348)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(120, 22)
        Me.Label44.TabIndex = 71
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(402, 348)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 22)
        Me.Label41.TabIndex = 72
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(532, 348)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(120, 22)
        Me.Label38.TabIndex = 73
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(662, 348)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 74
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(12, 376)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 22)
        Me.Label39.TabIndex = 75
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(142, 376)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 76
        '
        'TxtConta2
        '
        Me.TxtConta2.Location = New System.Drawing.Point(272, 376)
        Me.TxtConta2.Name = "TxtConta2"
        Me.TxtConta2.Size = New System.Drawing.Size(120, 22)
        Me.TxtConta2.TabIndex = 77
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(402, 376)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(120, 22)
        Me.Label45.TabIndex = 78
        '
        'FlatComboBox3
        '
        Me.FlatComboBox3.Location = New System.Drawing.Point(532, 376)
        Me.FlatComboBox3.Name = "FlatComboBox3"
        Me.FlatComboBox3.Size = New System.Drawing.Size(120, 22)
        Me.FlatComboBox3.TabIndex = 79
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(662, 376)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(120, 44)
        Me.GroupBox1.TabIndex = 80
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(4, 2)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(112, 20)
        Me.RadioButton3.TabIndex = 0
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(4, 22)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(112, 20)
        Me.RadioButton4.TabIndex = 1
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        '
        'stockvalorizado
        '
        Me.ClientSize = New System.Drawing.Size(792, 420)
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
        Me.Controls.Add(Me.FlatCheckBox1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.FlatCheckBox2)
        Me.Controls.Add(Me.FlatCheckBox3)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.TxtConta1)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TxtConta2)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.FlatComboBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "StockValorizado"
        Me.Text = "StockValorizado"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
