Namespace Stock
Partial Class StockValorizadoCopia
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        TextBox19 = New System.Windows.Forms.TextBox
        Label38 = New System.Windows.Forms.Label
        Label39 = New System.Windows.Forms.Label
        Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Label41 = New System.Windows.Forms.Label
        Label19 = New System.Windows.Forms.Label
        Label17 = New System.Windows.Forms.Label
        Label16 = New System.Windows.Forms.Label
        Label15 = New System.Windows.Forms.Label
        Label14 = New System.Windows.Forms.Label
        Label13 = New System.Windows.Forms.Label
        Label12 = New System.Windows.Forms.Label
        Label11 = New System.Windows.Forms.Label
        Label10 = New System.Windows.Forms.Label
        Label9 = New System.Windows.Forms.Label
        Label8 = New System.Windows.Forms.Label
        Label7 = New System.Windows.Forms.Label
        Label6 = New System.Windows.Forms.Label
        Label5 = New System.Windows.Forms.Label
        TextBox10 = New System.Windows.Forms.TextBox
        TextBox9 = New System.Windows.Forms.TextBox
        TextBox7 = New System.Windows.Forms.TextBox
        TextBox8 = New System.Windows.Forms.TextBox
        TextBox5 = New System.Windows.Forms.TextBox
        TextBox6 = New System.Windows.Forms.TextBox
        TextBox3 = New System.Windows.Forms.TextBox
        TextBox4 = New System.Windows.Forms.TextBox
        TextBox2 = New System.Windows.Forms.TextBox
        Label3 = New System.Windows.Forms.Label
        TextBox1 = New System.Windows.Forms.TextBox
        Label1 = New System.Windows.Forms.Label
        BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        cmdMostrar = New System.Windows.Forms.Button
        cmdLimpiar = New System.Windows.Forms.Button
        Label4 = New System.Windows.Forms.Label
        Label2 = New System.Windows.Forms.Label
        Label20 = New System.Windows.Forms.Label
        Label18 = New System.Windows.Forms.Label
        FlatCheckBox1 = New vbWindowsUI.FlatCheckBox
        Label21 = New System.Windows.Forms.Label
        Label22 = New System.Windows.Forms.Label
        Label23 = New System.Windows.Forms.Label
        TextBox11 = New System.Windows.Forms.TextBox
        Label24 = New System.Windows.Forms.Label
        Label25 = New System.Windows.Forms.Label
        TextBox12 = New System.Windows.Forms.TextBox
        Label26 = New System.Windows.Forms.Label
        Label27 = New System.Windows.Forms.Label
        Label28 = New System.Windows.Forms.Label
        Label29 = New System.Windows.Forms.Label
        TxtConta1 = New TxtConta.TxtConta
        TxtConta2 = New TxtConta.TxtConta
        GroupBox1 = New System.Windows.Forms.GroupBox
        FlatRadioButton8 = New vbWindowsUI.FlatRadioButton
        FlatRadioButton3 = New vbWindowsUI.FlatRadioButton
        FlatRadioButton1 = New vbWindowsUI.FlatRadioButton
        FlatRadioButton2 = New vbWindowsUI.FlatRadioButton
        GroupBox3 = New System.Windows.Forms.GroupBox
        FlatRadioButton6 = New vbWindowsUI.FlatRadioButton
        FlatRadioButton7 = New vbWindowsUI.FlatRadioButton
        Fecha2 = New Fecha.Fecha
        GroupBox2 = New System.Windows.Forms.GroupBox
        FlatRadioButton4 = New vbWindowsUI.FlatRadioButton
        FlatRadioButton5 = New vbWindowsUI.FlatRadioButton
        FlatComboBox1 = New vbWindowsUI.FlatComboBox
        Label30 = New System.Windows.Forms.Label
        lbl_d_sucpertenece = New System.Windows.Forms.Label
        lbl_h_sucpertenece = New System.Windows.Forms.Label
        Label31 = New System.Windows.Forms.Label
        Label32 = New System.Windows.Forms.Label
        tb_h_sucpertenece = New System.Windows.Forms.TextBox
        tb_d_sucpertenece = New System.Windows.Forms.TextBox
        FlatCheckBox2 = New vbWindowsUI.FlatCheckBox
        FlatComboBox2 = New vbWindowsUI.FlatComboBox
        GroupBox1.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(168, 448)
        Me.TxtMoneda1.MaxLength = 10
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.TabIndex = 25
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'TextBox19
        '
        TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox19.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox19.Location = New System.Drawing.Point(168, 424)
        TextBox19.MaxLength = 5
        TextBox19.Name = "TextBox19"
        TextBox19.Size = New System.Drawing.Size(72, 20)
        TextBox19.TabIndex = 24
        TextBox19.Text = "TEXTBOX19"
        '
        'Label38
        '
        Label38.BackColor = System.Drawing.Color.Transparent
        Label38.Cursor = System.Windows.Forms.Cursors.Default
        Label38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label38.Location = New System.Drawing.Point(0, 424)
        Label38.Name = "Label38"
        Label38.Size = New System.Drawing.Size(160, 20)
        Label38.TabIndex = 296
        Label38.Text = "Label38"
        Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label39
        '
        Label39.BackColor = System.Drawing.Color.Transparent
        Label39.Cursor = System.Windows.Forms.Cursors.Default
        Label39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label39.Location = New System.Drawing.Point(0, 448)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(160, 20)
        Label39.TabIndex = 297
        Label39.Text = "Label39"
        Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Label41.BackColor = System.Drawing.Color.Transparent
        Label41.Cursor = System.Windows.Forms.Cursors.Default
        Label41.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label41.Location = New System.Drawing.Point(16, 400)
        Label41.Name = "Label41"
        Label41.Size = New System.Drawing.Size(144, 20)
        Label41.TabIndex = 293
        Label41.Text = "Label41"
        Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Label19.BackColor = System.Drawing.Color.Transparent
        Label19.Cursor = System.Windows.Forms.Cursors.Default
        Label19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label19.Location = New System.Drawing.Point(0, 40)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(160, 20)
        Label19.TabIndex = 291
        Label19.Text = "Label19"
        Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Label17.BackColor = System.Drawing.Color.Transparent
        Label17.Cursor = System.Windows.Forms.Cursors.Default
        Label17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label17.Location = New System.Drawing.Point(0, 16)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(160, 20)
        Label17.TabIndex = 289
        Label17.Text = "Label17"
        Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Label16.BackColor = System.Drawing.Color.Transparent
        Label16.Location = New System.Drawing.Point(256, 184)
        Label16.Name = "Label16"
        Label16.Size = New System.Drawing.Size(464, 20)
        Label16.TabIndex = 288
        Label16.Text = "Label16"
        '
        'Label15
        '
        Label15.BackColor = System.Drawing.Color.Transparent
        Label15.Cursor = System.Windows.Forms.Cursors.Default
        Label15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label15.Location = New System.Drawing.Point(0, 184)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(160, 20)
        Label15.TabIndex = 287
        Label15.Text = "Label15"
        Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Label14.BackColor = System.Drawing.Color.Transparent
        Label14.Location = New System.Drawing.Point(256, 160)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(464, 20)
        Label14.TabIndex = 286
        Label14.Text = "Label14"
        '
        'Label13
        '
        Label13.BackColor = System.Drawing.Color.Transparent
        Label13.Cursor = System.Windows.Forms.Cursors.Default
        Label13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label13.Location = New System.Drawing.Point(0, 160)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(160, 20)
        Label13.TabIndex = 285
        Label13.Text = "Label13"
        Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Label12.BackColor = System.Drawing.Color.Transparent
        Label12.Location = New System.Drawing.Point(256, 136)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(464, 20)
        Label12.TabIndex = 284
        Label12.Text = "Label12"
        '
        'Label11
        '
        Label11.BackColor = System.Drawing.Color.Transparent
        Label11.Cursor = System.Windows.Forms.Cursors.Default
        Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label11.Location = New System.Drawing.Point(0, 136)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(160, 20)
        Label11.TabIndex = 283
        Label11.Text = "Label11"
        Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Label10.BackColor = System.Drawing.Color.Transparent
        Label10.Location = New System.Drawing.Point(256, 112)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(464, 20)
        Label10.TabIndex = 282
        Label10.Text = "Label10"
        '
        'Label9
        '
        Label9.BackColor = System.Drawing.Color.Transparent
        Label9.Cursor = System.Windows.Forms.Cursors.Default
        Label9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label9.Location = New System.Drawing.Point(0, 112)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(160, 20)
        Label9.TabIndex = 281
        Label9.Text = "Label9"
        Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Label8.BackColor = System.Drawing.Color.Transparent
        Label8.Location = New System.Drawing.Point(256, 88)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(464, 20)
        Label8.TabIndex = 280
        Label8.Text = "Label8"
        '
        'Label7
        '
        Label7.BackColor = System.Drawing.Color.Transparent
        Label7.Cursor = System.Windows.Forms.Cursors.Default
        Label7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label7.Location = New System.Drawing.Point(0, 88)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(160, 20)
        Label7.TabIndex = 279
        Label7.Text = "Label7"
        Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Label6.BackColor = System.Drawing.Color.Transparent
        Label6.Location = New System.Drawing.Point(256, 64)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(464, 20)
        Label6.TabIndex = 278
        Label6.Text = "Label6"
        '
        'Label5
        '
        Label5.BackColor = System.Drawing.Color.Transparent
        Label5.Cursor = System.Windows.Forms.Cursors.Default
        Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label5.Location = New System.Drawing.Point(0, 64)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(160, 20)
        Label5.TabIndex = 277
        Label5.Text = "Label5"
        Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox10
        '
        TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox10.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox10.Location = New System.Drawing.Point(168, 40)
        TextBox10.MaxLength = 10
        TextBox10.Name = "TextBox10"
        TextBox10.Size = New System.Drawing.Size(72, 20)
        TextBox10.TabIndex = 10
        TextBox10.Text = "TEXTBOX10"
        '
        'TextBox9
        '
        TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox9.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox9.Location = New System.Drawing.Point(168, 16)
        TextBox9.MaxLength = 10
        TextBox9.Name = "TextBox9"
        TextBox9.Size = New System.Drawing.Size(72, 20)
        TextBox9.TabIndex = 9
        TextBox9.Text = "TEXTBOX9"
        '
        'TextBox7
        '
        TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox7.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox7.Location = New System.Drawing.Point(168, 160)
        TextBox7.MaxLength = 5
        TextBox7.Name = "TextBox7"
        TextBox7.Size = New System.Drawing.Size(72, 20)
        TextBox7.TabIndex = 15
        TextBox7.Text = "TEXTBOX7"
        '
        'TextBox8
        '
        TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox8.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox8.Location = New System.Drawing.Point(168, 184)
        TextBox8.MaxLength = 5
        TextBox8.Name = "TextBox8"
        TextBox8.Size = New System.Drawing.Size(72, 20)
        TextBox8.TabIndex = 16
        TextBox8.Text = "TEXTBOX8"
        '
        'TextBox5
        '
        TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox5.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox5.Location = New System.Drawing.Point(168, 112)
        TextBox5.MaxLength = 5
        TextBox5.Name = "TextBox5"
        TextBox5.Size = New System.Drawing.Size(72, 20)
        TextBox5.TabIndex = 13
        TextBox5.Text = "TEXTBOX5"
        '
        'TextBox6
        '
        TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox6.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox6.Location = New System.Drawing.Point(168, 136)
        TextBox6.MaxLength = 5
        TextBox6.Name = "TextBox6"
        TextBox6.Size = New System.Drawing.Size(72, 20)
        TextBox6.TabIndex = 14
        TextBox6.Text = "TEXTBOX6"
        '
        'TextBox3
        '
        TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox3.Location = New System.Drawing.Point(168, 64)
        TextBox3.MaxLength = 5
        TextBox3.Name = "TextBox3"
        TextBox3.Size = New System.Drawing.Size(72, 20)
        TextBox3.TabIndex = 11
        TextBox3.Text = "TEXTBOX3"
        '
        'TextBox4
        '
        TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox4.Location = New System.Drawing.Point(168, 88)
        TextBox4.MaxLength = 5
        TextBox4.Name = "TextBox4"
        TextBox4.Size = New System.Drawing.Size(72, 20)
        TextBox4.TabIndex = 12
        TextBox4.Text = "TEXTBOX4"
        '
        'TextBox2
        '
        TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox2.Location = New System.Drawing.Point(168, 328)
        TextBox2.MaxLength = 30
        TextBox2.Name = "TextBox2"
        TextBox2.Size = New System.Drawing.Size(136, 20)
        TextBox2.TabIndex = 22
        TextBox2.Text = "TEXTBOX2"
        '
        'Label3
        '
        Label3.BackColor = System.Drawing.Color.Transparent
        Label3.Cursor = System.Windows.Forms.Cursors.Default
        Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label3.Location = New System.Drawing.Point(0, 328)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(160, 20)
        Label3.TabIndex = 275
        Label3.Text = "Label3"
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox1.Location = New System.Drawing.Point(168, 304)
        TextBox1.MaxLength = 30
        TextBox1.Name = "TextBox1"
        TextBox1.Size = New System.Drawing.Size(136, 20)
        TextBox1.TabIndex = 21
        TextBox1.Text = "TEXTBOX1"
        '
        'Label1
        '
        Label1.BackColor = System.Drawing.Color.Transparent
        Label1.Cursor = System.Windows.Forms.Cursors.Default
        Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label1.Location = New System.Drawing.Point(0, 304)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(160, 20)
        Label1.TabIndex = 273
        Label1.Text = "Label1"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
        Me.BottomRightColor.Location = New System.Drawing.Point(740, 477)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 7
        Me.BottomRightColor.Text = "ColorPicker2"
        Me.BottomRightColor.TextDisplayed = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 8
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(640, 16)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
        Me.cmdMostrar.TabIndex = 0
        Me.cmdMostrar.Text = "&Mostrar"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(640, 40)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
        Me.cmdLimpiar.TabIndex = 1
        Me.cmdLimpiar.Text = "&Limpiar"
        '
        'Label4
        '
        Label4.BackColor = System.Drawing.Color.Transparent
        Label4.Location = New System.Drawing.Point(320, 328)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(488, 20)
        Label4.TabIndex = 276
        Label4.Text = "Label4"
        '
        'Label2
        '
        Label2.BackColor = System.Drawing.Color.Transparent
        Label2.Location = New System.Drawing.Point(320, 304)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(488, 20)
        Label2.TabIndex = 274
        Label2.Text = "Label2"
        '
        'Label20
        '
        Label20.BackColor = System.Drawing.Color.Transparent
        Label20.Location = New System.Drawing.Point(256, 40)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(464, 20)
        Label20.TabIndex = 292
        Label20.Text = "Label20"
        '
        'Label18
        '
        Label18.BackColor = System.Drawing.Color.Transparent
        Label18.Location = New System.Drawing.Point(256, 16)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(464, 20)
        Label18.TabIndex = 290
        Label18.Text = "Label18"
        '
        'FlatCheckBox1
        '
        FlatCheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        FlatCheckBox1.BackColor = System.Drawing.Color.Transparent
        FlatCheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        FlatCheckBox1.Location = New System.Drawing.Point(568, 459)
        FlatCheckBox1.Name = "FlatCheckBox1"
        FlatCheckBox1.Size = New System.Drawing.Size(176, 16)
        FlatCheckBox1.TabIndex = 6
        FlatCheckBox1.Text = "FlatCheckBox1"
        FlatCheckBox1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Label21.BackColor = System.Drawing.Color.Transparent
        Label21.Cursor = System.Windows.Forms.Cursors.Default
        Label21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label21.Location = New System.Drawing.Point(256, 424)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(160, 20)
        Label21.TabIndex = 298
        Label21.Text = "Label21"
        Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Label22.BackColor = System.Drawing.Color.Transparent
        Label22.Location = New System.Drawing.Point(256, 208)
        Label22.Name = "Label22"
        Label22.Size = New System.Drawing.Size(464, 20)
        Label22.TabIndex = 306
        Label22.Text = "Label22"
        '
        'Label23
        '
        Label23.BackColor = System.Drawing.Color.Transparent
        Label23.Cursor = System.Windows.Forms.Cursors.Default
        Label23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label23.Location = New System.Drawing.Point(0, 208)
        Label23.Name = "Label23"
        Label23.Size = New System.Drawing.Size(160, 20)
        Label23.TabIndex = 305
        Label23.Text = "Label23"
        Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox11
        '
        TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox11.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox11.Location = New System.Drawing.Point(168, 208)
        TextBox11.MaxLength = 5
        TextBox11.Name = "TextBox11"
        TextBox11.Size = New System.Drawing.Size(72, 20)
        TextBox11.TabIndex = 17
        TextBox11.Text = "TEXTBOX11"
        '
        'Label24
        '
        Label24.BackColor = System.Drawing.Color.Transparent
        Label24.Location = New System.Drawing.Point(256, 232)
        Label24.Name = "Label24"
        Label24.Size = New System.Drawing.Size(464, 20)
        Label24.TabIndex = 309
        Label24.Text = "Label24"
        '
        'Label25
        '
        Label25.BackColor = System.Drawing.Color.Transparent
        Label25.Cursor = System.Windows.Forms.Cursors.Default
        Label25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label25.Location = New System.Drawing.Point(0, 232)
        Label25.Name = "Label25"
        Label25.Size = New System.Drawing.Size(160, 20)
        Label25.TabIndex = 308
        Label25.Text = "Label25"
        Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox12
        '
        TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TextBox12.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox12.Location = New System.Drawing.Point(168, 232)
        TextBox12.MaxLength = 5
        TextBox12.Name = "TextBox12"
        TextBox12.Size = New System.Drawing.Size(72, 20)
        TextBox12.TabIndex = 18
        TextBox12.Text = "TEXTBOX12"
        '
        'Label26
        '
        Label26.BackColor = System.Drawing.Color.Transparent
        Label26.Location = New System.Drawing.Point(320, 256)
        Label26.Name = "Label26"
        Label26.Size = New System.Drawing.Size(464, 20)
        Label26.TabIndex = 312
        Label26.Text = "Label26"
        '
        'Label27
        '
        Label27.BackColor = System.Drawing.Color.Transparent
        Label27.Cursor = System.Windows.Forms.Cursors.Default
        Label27.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label27.Location = New System.Drawing.Point(0, 256)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(160, 20)
        Label27.TabIndex = 311
        Label27.Text = "Label27"
        Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Label28.BackColor = System.Drawing.Color.Transparent
        Label28.Location = New System.Drawing.Point(320, 280)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(464, 20)
        Label28.TabIndex = 315
        Label28.Text = "Label28"
        '
        'Label29
        '
        Label29.BackColor = System.Drawing.Color.Transparent
        Label29.Cursor = System.Windows.Forms.Cursors.Default
        Label29.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label29.Location = New System.Drawing.Point(0, 280)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(160, 20)
        Label29.TabIndex = 314
        Label29.Text = "Label29"
        Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtConta1
        '
        TxtConta1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtConta1.Cuenta = "000000001"
        TxtConta1.Location = New System.Drawing.Point(168, 256)
        TxtConta1.Mask = "##&##&##&##&###"
        TxtConta1.Name = "TxtConta1"
        TxtConta1.NivelCuenta = 1L
        TxtConta1.Reset = False
        TxtConta1.Size = New System.Drawing.Size(136, 20)
        TxtConta1.TabIndex = 19
        TxtConta1.Text = "txtconta1"
        '
        'TxtConta2
        '
        TxtConta2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtConta2.Cuenta = "000000002"
        TxtConta2.Location = New System.Drawing.Point(168, 280)
        TxtConta2.Mask = "##&##&##&##&###"
        TxtConta2.Name = "TxtConta2"
        TxtConta2.NivelCuenta = 1L
        TxtConta2.Reset = False
        TxtConta2.Size = New System.Drawing.Size(136, 20)
        TxtConta2.TabIndex = 20
        TxtConta2.Text = "txtconta2"
        '
        'GroupBox1
        '
        GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GroupBox1.BackColor = System.Drawing.Color.Transparent
        GroupBox1.Controls.Add(FlatRadioButton8)
        GroupBox1.Controls.Add(FlatRadioButton3)
        GroupBox1.Controls.Add(FlatRadioButton1)
        GroupBox1.Controls.Add(FlatRadioButton2)
        GroupBox1.Location = New System.Drawing.Point(640, 72)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(96, 120)
        GroupBox1.TabIndex = 2
        GroupBox1.TabStop = False
        GroupBox1.Text = "Agrupar por..."
        '
        'FlatRadioButton8
        '
        FlatRadioButton8.Location = New System.Drawing.Point(8, 88)
        FlatRadioButton8.Name = "FlatRadioButton8"
        FlatRadioButton8.Size = New System.Drawing.Size(112, 24)
        FlatRadioButton8.TabIndex = 3
        FlatRadioButton8.Text = "Proveedor"
        '
        'FlatRadioButton3
        '
        FlatRadioButton3.Location = New System.Drawing.Point(8, 64)
        FlatRadioButton3.Name = "FlatRadioButton3"
        FlatRadioButton3.Size = New System.Drawing.Size(112, 24)
        FlatRadioButton3.TabIndex = 2
        FlatRadioButton3.Text = "Grupo"
        '
        'FlatRadioButton1
        '
        FlatRadioButton1.Location = New System.Drawing.Point(8, 16)
        FlatRadioButton1.Name = "FlatRadioButton1"
        FlatRadioButton1.Size = New System.Drawing.Size(112, 16)
        FlatRadioButton1.TabIndex = 0
        FlatRadioButton1.Text = "Cuenta"
        '
        'FlatRadioButton2
        '
        FlatRadioButton2.Location = New System.Drawing.Point(8, 40)
        FlatRadioButton2.Name = "FlatRadioButton2"
        FlatRadioButton2.Size = New System.Drawing.Size(112, 24)
        FlatRadioButton2.TabIndex = 1
        FlatRadioButton2.Text = "Sucursal"
        '
        'GroupBox3
        '
        GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GroupBox3.BackColor = System.Drawing.Color.Transparent
        GroupBox3.Controls.Add(FlatRadioButton6)
        GroupBox3.Controls.Add(FlatRadioButton7)
        GroupBox3.Location = New System.Drawing.Point(640, 200)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New System.Drawing.Size(96, 72)
        GroupBox3.TabIndex = 3
        GroupBox3.TabStop = False
        GroupBox3.Text = "Ordenar por..."
        '
        'FlatRadioButton6
        '
        FlatRadioButton6.Location = New System.Drawing.Point(8, 40)
        FlatRadioButton6.Name = "FlatRadioButton6"
        FlatRadioButton6.Size = New System.Drawing.Size(112, 24)
        FlatRadioButton6.TabIndex = 1
        FlatRadioButton6.Text = "Descripción"
        '
        'FlatRadioButton7
        '
        FlatRadioButton7.Location = New System.Drawing.Point(8, 16)
        FlatRadioButton7.Name = "FlatRadioButton7"
        FlatRadioButton7.Size = New System.Drawing.Size(112, 24)
        FlatRadioButton7.TabIndex = 0
        FlatRadioButton7.Text = "Código"
        '
        'Fecha2
        '
        Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Fecha2.Location = New System.Drawing.Point(168, 400)
        Fecha2.MaxLength = 10
        Fecha2.Name = "Fecha2"
        Fecha2.TabIndex = 23
        Fecha2.Text = "Fecha2"
        '
        'GroupBox2
        '
        GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GroupBox2.BackColor = System.Drawing.Color.Transparent
        GroupBox2.Controls.Add(FlatRadioButton4)
        GroupBox2.Controls.Add(FlatRadioButton5)
        GroupBox2.Location = New System.Drawing.Point(640, 280)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(96, 72)
        GroupBox2.TabIndex = 4
        GroupBox2.TabStop = False
        GroupBox2.Text = "Formato"
        '
        'FlatRadioButton4
        '
        FlatRadioButton4.Location = New System.Drawing.Point(8, 16)
        FlatRadioButton4.Name = "FlatRadioButton4"
        FlatRadioButton4.Size = New System.Drawing.Size(112, 24)
        FlatRadioButton4.TabIndex = 0
        FlatRadioButton4.Text = "Detalle"
        '
        'FlatRadioButton5
        '
        FlatRadioButton5.Location = New System.Drawing.Point(8, 40)
        FlatRadioButton5.Name = "FlatRadioButton5"
        FlatRadioButton5.Size = New System.Drawing.Size(112, 24)
        FlatRadioButton5.TabIndex = 1
        FlatRadioButton5.Text = "Resumen"
        '
        'FlatComboBox1
        '
        FlatComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        FlatComboBox1.Location = New System.Drawing.Point(440, 424)
        FlatComboBox1.Name = "FlatComboBox1"
        FlatComboBox1.Size = New System.Drawing.Size(104, 21)
        FlatComboBox1.Sorted = True
        FlatComboBox1.TabIndex = 316
        '
        'Label30
        '
        Label30.BackColor = System.Drawing.Color.Transparent
        Label30.Cursor = System.Windows.Forms.Cursors.Default
        Label30.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Label30.Location = New System.Drawing.Point(440, 376)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(104, 24)
        Label30.TabIndex = 317
        Label30.Text = "Label30"
        Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_d_sucpertenece
        '
        lbl_d_sucpertenece.BackColor = System.Drawing.Color.Transparent
        lbl_d_sucpertenece.Location = New System.Drawing.Point(256, 352)
        lbl_d_sucpertenece.Name = "lbl_d_sucpertenece"
        lbl_d_sucpertenece.Size = New System.Drawing.Size(368, 20)
        lbl_d_sucpertenece.TabIndex = 323
        lbl_d_sucpertenece.Text = "lbl_d_sucpertenece"
        '
        'lbl_h_sucpertenece
        '
        lbl_h_sucpertenece.BackColor = System.Drawing.Color.Transparent
        lbl_h_sucpertenece.Location = New System.Drawing.Point(256, 376)
        lbl_h_sucpertenece.Name = "lbl_h_sucpertenece"
        lbl_h_sucpertenece.Size = New System.Drawing.Size(376, 20)
        lbl_h_sucpertenece.TabIndex = 322
        lbl_h_sucpertenece.Text = "lbl_h_sucpertenece"
        '
        'Label31
        '
        Label31.BackColor = System.Drawing.Color.Transparent
        Label31.Location = New System.Drawing.Point(0, 376)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(160, 20)
        Label31.TabIndex = 321
        Label31.Text = "Hasta Sucursal Pertenece"
        Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label32
        '
        Label32.BackColor = System.Drawing.Color.Transparent
        Label32.Location = New System.Drawing.Point(0, 352)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(160, 20)
        Label32.TabIndex = 320
        Label32.Text = "Desde Sucursal Pertenece"
        Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_h_sucpertenece
        '
        tb_h_sucpertenece.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        tb_h_sucpertenece.Location = New System.Drawing.Point(168, 376)
        tb_h_sucpertenece.Name = "tb_h_sucpertenece"
        tb_h_sucpertenece.Size = New System.Drawing.Size(70, 20)
        tb_h_sucpertenece.TabIndex = 319
        tb_h_sucpertenece.Text = "TextBox12"
        '
        'tb_d_sucpertenece
        '
        tb_d_sucpertenece.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        tb_d_sucpertenece.Location = New System.Drawing.Point(168, 352)
        tb_d_sucpertenece.Name = "tb_d_sucpertenece"
        tb_d_sucpertenece.Size = New System.Drawing.Size(70, 20)
        tb_d_sucpertenece.TabIndex = 318
        tb_d_sucpertenece.Text = "TextBox11"
        '
        'FlatCheckBox2
        '
        FlatCheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        FlatCheckBox2.BackColor = System.Drawing.Color.Transparent
        FlatCheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        FlatCheckBox2.Location = New System.Drawing.Point(560, 360)
        FlatCheckBox2.Name = "FlatCheckBox2"
        FlatCheckBox2.Size = New System.Drawing.Size(176, 16)
        FlatCheckBox2.TabIndex = 324
        FlatCheckBox2.Text = "FlatCheckBox2"
        FlatCheckBox2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlatComboBox2
        '
        FlatComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        FlatComboBox2.Location = New System.Drawing.Point(632, 384)
        FlatComboBox2.Name = "FlatComboBox2"
        FlatComboBox2.Size = New System.Drawing.Size(104, 21)
        FlatComboBox2.Sorted = True
        FlatComboBox2.TabIndex = 325
        '
        'StockValorizado
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 489)
        Me.Controls.Add(FlatComboBox2)
        Me.Controls.Add(FlatCheckBox2)
        Me.Controls.Add(lbl_d_sucpertenece)
        Me.Controls.Add(lbl_h_sucpertenece)
        Me.Controls.Add(Label31)
        Me.Controls.Add(Label32)
        Me.Controls.Add(tb_h_sucpertenece)
        Me.Controls.Add(tb_d_sucpertenece)
        Me.Controls.Add(Fecha2)
        Me.Controls.Add(TxtConta2)
        Me.Controls.Add(TxtConta1)
        Me.Controls.Add(TextBox12)
        Me.Controls.Add(TextBox11)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(TextBox19)
        Me.Controls.Add(TextBox10)
        Me.Controls.Add(TextBox9)
        Me.Controls.Add(TextBox7)
        Me.Controls.Add(TextBox8)
        Me.Controls.Add(TextBox5)
        Me.Controls.Add(TextBox6)
        Me.Controls.Add(TextBox3)
        Me.Controls.Add(TextBox4)
        Me.Controls.Add(TextBox2)
        Me.Controls.Add(TextBox1)
        Me.Controls.Add(FlatComboBox1)
        Me.Controls.Add(Label30)
        Me.Controls.Add(GroupBox2)
        Me.Controls.Add(GroupBox3)
        Me.Controls.Add(GroupBox1)
        Me.Controls.Add(FlatCheckBox1)
        Me.Controls.Add(Label28)
        Me.Controls.Add(Label29)
        Me.Controls.Add(Label26)
        Me.Controls.Add(Label27)
        Me.Controls.Add(Label24)
        Me.Controls.Add(Label25)
        Me.Controls.Add(Label22)
        Me.Controls.Add(Label23)
        Me.Controls.Add(Label38)
        Me.Controls.Add(Label39)
        Me.Controls.Add(Label41)
        Me.Controls.Add(Label19)
        Me.Controls.Add(Label17)
        Me.Controls.Add(Label16)
        Me.Controls.Add(Label15)
        Me.Controls.Add(Label14)
        Me.Controls.Add(Label13)
        Me.Controls.Add(Label12)
        Me.Controls.Add(Label11)
        Me.Controls.Add(Label10)
        Me.Controls.Add(Label9)
        Me.Controls.Add(Label8)
        Me.Controls.Add(Label7)
        Me.Controls.Add(Label6)
        Me.Controls.Add(Label5)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Label4)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label20)
        Me.Controls.Add(Label18)
        Me.Controls.Add(Label21)
        Me.KeyPreview = True
        Me.Name = "StockValorizado"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stock Valorizado"
        GroupBox1.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
