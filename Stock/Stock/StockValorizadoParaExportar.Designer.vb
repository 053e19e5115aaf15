Namespace Stock
Partial Class StockValorizadoParaExportar
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtConta1 As TxtConta.TxtConta
    Friend WithEvents TxtConta2 As TxtConta.TxtConta
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton1 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton2 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton3 As vbWindowsUI.FlatRadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton6 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton7 As vbWindowsUI.FlatRadioButton
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton4 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton5 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton8 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lbl_d_sucpertenece As System.Windows.Forms.Label
    Friend WithEvents lbl_h_sucpertenece As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents tb_h_sucpertenece As System.Windows.Forms.TextBox
    Friend WithEvents tb_d_sucpertenece As System.Windows.Forms.TextBox
    Friend WithEvents FlatCheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents FlatComboBox2 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdExportar As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.FlatCheckBox1 = New vbWindowsUI.FlatCheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtConta1 = New TxtConta.TxtConta()
        Me.TxtConta2 = New TxtConta.TxtConta()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlatRadioButton1 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton2 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton3 = New vbWindowsUI.FlatRadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FlatRadioButton6 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton7 = New vbWindowsUI.FlatRadioButton()
        Me.Fecha2 = New Fecha.Fecha()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlatRadioButton4 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton5 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton8 = New vbWindowsUI.FlatRadioButton()
        Me.FlatComboBox1 = New vbWindowsUI.FlatComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.lbl_d_sucpertenece = New System.Windows.Forms.Label()
        Me.lbl_h_sucpertenece = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.tb_h_sucpertenece = New System.Windows.Forms.TextBox()
        Me.tb_d_sucpertenece = New System.Windows.Forms.TextBox()
        Me.FlatCheckBox2 = New vbWindowsUI.FlatCheckBox()
        Me.FlatComboBox2 = New vbWindowsUI.FlatComboBox()
        Me.cmdExportar = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(12, 12)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(142, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Label3"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(272, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(402, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Label1"
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(532, 12)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(120, 22)
        Me.BottomRightColor.TabIndex = 4
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(662, 12)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(120, 22)
        Me.TopLeftColor.TabIndex = 5
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Location = New System.Drawing.Point(12, 40)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(120, 22)
        Me.cmdMostrar.TabIndex = 6
        Me.cmdMostrar.Text = "cmdMostrar"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Location = New System.Drawing.Point(142, 40)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(120, 22)
        Me.cmdLimpiar.TabIndex = 7
        Me.cmdLimpiar.Text = "cmdLimpiar"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(272, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Label4"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(402, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Label2"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(532, 40)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Label20"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(662, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 22)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "Label18"
        '
        'FlatCheckBox1
        '
        Me.FlatCheckBox1.Location = New System.Drawing.Point(12, 68)
        Me.FlatCheckBox1.Name = "FlatCheckBox1"
        Me.FlatCheckBox1.Size = New System.Drawing.Size(120, 22)
        Me.FlatCheckBox1.TabIndex = 12
        Me.FlatCheckBox1.Text = "FlatCheckBox1"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(142, 68)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 13
        Me.Label21.Text = "Label21"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(272, 68)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 22)
        Me.Label22.TabIndex = 14
        Me.Label22.Text = "Label22"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(402, 68)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Label23"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(532, 68)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 16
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
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(142, 96)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 19
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(272, 96)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 22)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "Label26"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(402, 96)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(120, 22)
        Me.Label27.TabIndex = 21
        Me.Label27.Text = "Label27"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(532, 96)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 22)
        Me.Label28.TabIndex = 22
        Me.Label28.Text = "Label28"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(662, 96)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 22)
        Me.Label29.TabIndex = 23
        Me.Label29.Text = "Label29"
        '
        'TxtConta1
        '
        Me.TxtConta1.Location = New System.Drawing.Point(12, 124)
        Me.TxtConta1.Name = "TxtConta1"
        Me.TxtConta1.Size = New System.Drawing.Size(120, 22)
        Me.TxtConta1.TabIndex = 24
        '
        'TxtConta2
        '
        Me.TxtConta2.Location = New System.Drawing.Point(142, 124)
        Me.TxtConta2.Name = "TxtConta2"
        Me.TxtConta2.Size = New System.Drawing.Size(120, 22)
        Me.TxtConta2.TabIndex = 25
        '
        'FlatRadioButton1
        '
        Me.FlatRadioButton1.Location = New System.Drawing.Point(272, 124)
        Me.FlatRadioButton1.Name = "FlatRadioButton1"
        Me.FlatRadioButton1.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton1.TabIndex = 26
        Me.FlatRadioButton1.Text = "FlatRadioButton1"
        '
        'FlatRadioButton2
        '
        Me.FlatRadioButton2.Location = New System.Drawing.Point(402, 124)
        Me.FlatRadioButton2.Name = "FlatRadioButton2"
        Me.FlatRadioButton2.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton2.TabIndex = 27
        Me.FlatRadioButton2.Text = "FlatRadioButton2"
        '
        'FlatRadioButton3
        '
        Me.FlatRadioButton3.Location = New System.Drawing.Point(532, 124)
        Me.FlatRadioButton3.Name = "FlatRadioButton3"
        Me.FlatRadioButton3.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton3.TabIndex = 28
        Me.FlatRadioButton3.Text = "FlatRadioButton3"
        '
        'FlatRadioButton6
        '
        Me.FlatRadioButton6.Location = New System.Drawing.Point(662, 124)
        Me.FlatRadioButton6.Name = "FlatRadioButton6"
        Me.FlatRadioButton6.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton6.TabIndex = 29
        Me.FlatRadioButton6.Text = "FlatRadioButton6"
        '
        'FlatRadioButton7
        '
        Me.FlatRadioButton7.Location = New System.Drawing.Point(12, 152)
        Me.FlatRadioButton7.Name = "FlatRadioButton7"
        Me.FlatRadioButton7.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton7.TabIndex = 30
        Me.FlatRadioButton7.Text = "FlatRadioButton7"
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(142, 152)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(120, 22)
        Me.Fecha2.TabIndex = 31
        '
        'FlatRadioButton4
        '
        Me.FlatRadioButton4.Location = New System.Drawing.Point(272, 152)
        Me.FlatRadioButton4.Name = "FlatRadioButton4"
        Me.FlatRadioButton4.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton4.TabIndex = 32
        Me.FlatRadioButton4.Text = "FlatRadioButton4"
        '
        'FlatRadioButton5
        '
        Me.FlatRadioButton5.Location = New System.Drawing.Point(402, 152)
        Me.FlatRadioButton5.Name = "FlatRadioButton5"
        Me.FlatRadioButton5.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton5.TabIndex = 33
        Me.FlatRadioButton5.Text = "FlatRadioButton5"
        '
        'FlatRadioButton8
        '
        Me.FlatRadioButton8.Location = New System.Drawing.Point(532, 152)
        Me.FlatRadioButton8.Name = "FlatRadioButton8"
        Me.FlatRadioButton8.Size = New System.Drawing.Size(120, 22)
        Me.FlatRadioButton8.TabIndex = 34
        Me.FlatRadioButton8.Text = "FlatRadioButton8"
        '
        'FlatComboBox1
        '
        Me.FlatComboBox1.Location = New System.Drawing.Point(662, 152)
        Me.FlatComboBox1.Name = "FlatComboBox1"
        Me.FlatComboBox1.Size = New System.Drawing.Size(120, 22)
        Me.FlatComboBox1.TabIndex = 35
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(12, 180)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 22)
        Me.Label30.TabIndex = 36
        Me.Label30.Text = "Label30"
        '
        'lbl_d_sucpertenece
        '
        Me.lbl_d_sucpertenece.Location = New System.Drawing.Point(142, 180)
        Me.lbl_d_sucpertenece.Name = "lbl_d_sucpertenece"
        Me.lbl_d_sucpertenece.Size = New System.Drawing.Size(120, 22)
        Me.lbl_d_sucpertenece.TabIndex = 37
        Me.lbl_d_sucpertenece.Text = "lbl_d_sucpertenece"
        '
        'lbl_h_sucpertenece
        '
        Me.lbl_h_sucpertenece.Location = New System.Drawing.Point(272, 180)
        Me.lbl_h_sucpertenece.Name = "lbl_h_sucpertenece"
        Me.lbl_h_sucpertenece.Size = New System.Drawing.Size(120, 22)
        Me.lbl_h_sucpertenece.TabIndex = 38
        Me.lbl_h_sucpertenece.Text = "lbl_h_sucpertenece"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(402, 180)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 22)
        Me.Label31.TabIndex = 39
        Me.Label31.Text = "Label31"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(532, 180)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 22)
        Me.Label32.TabIndex = 40
        Me.Label32.Text = "Label32"
        '
        'tb_h_sucpertenece
        '
        Me.tb_h_sucpertenece.Location = New System.Drawing.Point(662, 180)
        Me.tb_h_sucpertenece.Name = "tb_h_sucpertenece"
        Me.tb_h_sucpertenece.Size = New System.Drawing.Size(120, 22)
        Me.tb_h_sucpertenece.TabIndex = 41
        '
        'tb_d_sucpertenece
        '
        Me.tb_d_sucpertenece.Location = New System.Drawing.Point(12, 208)
        Me.tb_d_sucpertenece.Name = "tb_d_sucpertenece"
        Me.tb_d_sucpertenece.Size = New System.Drawing.Size(120, 22)
        Me.tb_d_sucpertenece.TabIndex = 42
        '
        'FlatCheckBox2
        '
        Me.FlatCheckBox2.Location = New System.Drawing.Point(142, 208)
        Me.FlatCheckBox2.Name = "FlatCheckBox2"
        Me.FlatCheckBox2.Size = New System.Drawing.Size(120, 22)
        Me.FlatCheckBox2.TabIndex = 43
        Me.FlatCheckBox2.Text = "FlatCheckBox2"
        '
        'FlatComboBox2
        '
        Me.FlatComboBox2.Location = New System.Drawing.Point(272, 208)
        Me.FlatComboBox2.Name = "FlatComboBox2"
        Me.FlatComboBox2.Size = New System.Drawing.Size(120, 22)
        Me.FlatComboBox2.TabIndex = 44
        '
        'cmdExportar
        '
        Me.cmdExportar.Location = New System.Drawing.Point(402, 208)
        Me.cmdExportar.Name = "cmdExportar"
        Me.cmdExportar.Size = New System.Drawing.Size(120, 22)
        Me.cmdExportar.TabIndex = 45
        Me.cmdExportar.Text = "cmdExportar"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(532, 208)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 46
        Me.Label33.Text = "Label33"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(662, 208)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(120, 22)
        Me.ProgressBar1.TabIndex = 47
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(12, 236)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 48
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(142, 236)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 49
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(272, 236)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(120, 22)
        Me.Label38.TabIndex = 50
        Me.Label38.Text = "Label38"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(402, 236)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 22)
        Me.Label39.TabIndex = 51
        Me.Label39.Text = "Label39"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(532, 236)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 22)
        Me.Label41.TabIndex = 52
        Me.Label41.Text = "Label41"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(662, 236)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 22)
        Me.Label19.TabIndex = 53
        Me.Label19.Text = "Label19"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(12, 264)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 22)
        Me.Label17.TabIndex = 54
        Me.Label17.Text = "Label17"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(142, 264)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 55
        Me.Label16.Text = "Label16"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(272, 264)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 56
        Me.Label15.Text = "Label15"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(402, 264)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 22)
        Me.Label14.TabIndex = 57
        Me.Label14.Text = "Label14"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(532, 264)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 22)
        Me.Label13.TabIndex = 58
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(662, 264)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 59
        Me.Label12.Text = "Label12"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 292)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(142, 292)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(272, 292)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 62
        Me.Label9.Text = "Label9"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(402, 292)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "Label8"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(532, 292)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 64
        Me.Label7.Text = "Label7"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(662, 292)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 22)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 320)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 66
        Me.Label5.Text = "Label5"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(142, 320)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 67
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(272, 320)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 68
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(402, 320)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 69
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(532, 320)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 70
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(662, 320)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 71
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 348)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 72
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(142, 348)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 73
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(272, 348)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 74
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 382)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox1.TabIndex = 75
        Me.GroupBox1.Text = "GroupBox1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 548)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox3.TabIndex = 76
        Me.GroupBox3.Text = "GroupBox3"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(12, 714)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox2.TabIndex = 77
        Me.GroupBox2.Text = "GroupBox2"
        '
        'stockvalorizadoparaexportar
        '
        Me.ClientSize = New System.Drawing.Size(792, 886)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.FlatCheckBox1)
        Me.Controls.Add(Me.Label21)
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
        Me.Controls.Add(Me.TxtConta2)
        Me.Controls.Add(Me.FlatRadioButton1)
        Me.Controls.Add(Me.FlatRadioButton2)
        Me.Controls.Add(Me.FlatRadioButton3)
        Me.Controls.Add(Me.FlatRadioButton6)
        Me.Controls.Add(Me.FlatRadioButton7)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.FlatRadioButton4)
        Me.Controls.Add(Me.FlatRadioButton5)
        Me.Controls.Add(Me.FlatRadioButton8)
        Me.Controls.Add(Me.FlatComboBox1)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.lbl_d_sucpertenece)
        Me.Controls.Add(Me.lbl_h_sucpertenece)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.tb_h_sucpertenece)
        Me.Controls.Add(Me.tb_d_sucpertenece)
        Me.Controls.Add(Me.FlatCheckBox2)
        Me.Controls.Add(Me.FlatComboBox2)
        Me.Controls.Add(Me.cmdExportar)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label39)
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
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "StockValorizadoParaExportar"
        Me.Text = "StockValorizadoParaExportar"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
