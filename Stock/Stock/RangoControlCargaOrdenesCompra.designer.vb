Namespace stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangoControlCargaOrdenesCompra
#Region "Código generado por el Diseñador de Windows Forms "
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.TextBox1 = New System.Windows.Forms.TextBox
    Me.CheckBox3 = New vbWindowsUI.FlatCheckBox
    Me.TextBox15 = New System.Windows.Forms.TextBox
    Me.WinPopup1 = New WinPopup.WinPopup
    Me.Label5 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.TextBox10 = New System.Windows.Forms.TextBox
    Me.TextBox9 = New System.Windows.Forms.TextBox
    Me.TextBox8 = New System.Windows.Forms.TextBox
    Me.TextBox7 = New System.Windows.Forms.TextBox
    Me.TextBox4 = New System.Windows.Forms.TextBox
    Me.TextBox2 = New System.Windows.Forms.TextBox
    Me.TextBox16 = New System.Windows.Forms.TextBox
    Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
    Me.cmdMostrar = New System.Windows.Forms.Button
    Me.cmdLimpiar = New System.Windows.Forms.Button
    Me.Label30 = New System.Windows.Forms.Label
    Me.Label31 = New System.Windows.Forms.Label
    Me.Label33 = New System.Windows.Forms.Label
    Me.Label34 = New System.Windows.Forms.Label
    Me.Label18 = New System.Windows.Forms.Label
    Me.Label19 = New System.Windows.Forms.Label
    Me.Label21 = New System.Windows.Forms.Label
    Me.Label22 = New System.Windows.Forms.Label
    Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
    Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
    Me.TextBox3 = New System.Windows.Forms.TextBox
    Me.Label8 = New System.Windows.Forms.Label
    Me.Label6 = New System.Windows.Forms.Label
    Me.TextBox11 = New System.Windows.Forms.TextBox
    Me.TextBox12 = New System.Windows.Forms.TextBox
    Me.Label7 = New System.Windows.Forms.Label
    Me.Label10 = New System.Windows.Forms.Label
    Me.Label9 = New System.Windows.Forms.Label
    Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
    Me.Label11 = New System.Windows.Forms.Label
    Me.TextBox13 = New System.Windows.Forms.TextBox
    Me.Label14 = New System.Windows.Forms.Label
    Me.Label12 = New System.Windows.Forms.Label
    Me.Label13 = New System.Windows.Forms.Label
    Me.Label16 = New System.Windows.Forms.Label
    Me.Label17 = New System.Windows.Forms.Label
    Me.Label23 = New System.Windows.Forms.Label
    Me.Label24 = New System.Windows.Forms.Label
    Me.GroupBox5 = New System.Windows.Forms.GroupBox
    Me.ComboBox3 = New vbWindowsUI.FlatComboBox
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.ComboBox1 = New vbWindowsUI.FlatComboBox
    Me.CheckBox1 = New vbWindowsUI.FlatCheckBox
    Me.GroupBox5.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'TextBox1
    '
    Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox1.Location = New System.Drawing.Point(206, 16)
    Me.TextBox1.MaxLength = 5
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.Size = New System.Drawing.Size(104, 20)
    Me.TextBox1.TabIndex = 0
    Me.TextBox1.Text = "TEXTBOX1"
    '
    'CheckBox3
    '
    Me.CheckBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CheckBox3.BackColor = System.Drawing.Color.Transparent
    Me.CheckBox3.Location = New System.Drawing.Point(696, 96)
    Me.CheckBox3.Name = "CheckBox3"
    Me.CheckBox3.Size = New System.Drawing.Size(96, 24)
    Me.CheckBox3.TabIndex = 17
    Me.CheckBox3.Text = "CheckBox3"
    '
    'TextBox15
    '
    Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox15.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox15.Location = New System.Drawing.Point(206, 256)
    Me.TextBox15.MaxLength = 10
    Me.TextBox15.Name = "TextBox15"
    Me.TextBox15.Size = New System.Drawing.Size(104, 20)
    Me.TextBox15.TabIndex = 10
    Me.TextBox15.Text = "TEXTBOX15"
    '
    'WinPopup1
    '
    Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
    Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.WinPopup1.Location = New System.Drawing.Point(568, 256)
    Me.WinPopup1.Name = "WinPopup1"
    Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
    Me.WinPopup1.TabIndex = 22
    Me.WinPopup1.Visible = False
    Me.WinPopup1.WinPopupAutoHide = False
    Me.WinPopup1.WinPopupAutoShow = False
    Me.WinPopup1.WinPopupGosth = False
    Me.WinPopup1.WinPopupGosthSpeed = 25
    '
    'Label5
    '
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label5.Location = New System.Drawing.Point(8, 208)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(192, 20)
    Me.Label5.TabIndex = 36
    Me.Label5.Text = "Label5"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label4
    '
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label4.Location = New System.Drawing.Point(8, 112)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(192, 20)
    Me.Label4.TabIndex = 32
    Me.Label4.Text = "Label4"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label2.Location = New System.Drawing.Point(8, 64)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(192, 20)
    Me.Label2.TabIndex = 28
    Me.Label2.Text = "Label2"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label1.Location = New System.Drawing.Point(8, 16)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(192, 20)
    Me.Label1.TabIndex = 26
    Me.Label1.Text = "Label1"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TextBox10
    '
    Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox10.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox10.Location = New System.Drawing.Point(206, 232)
    Me.TextBox10.MaxLength = 5
    Me.TextBox10.Name = "TextBox10"
    Me.TextBox10.Size = New System.Drawing.Size(104, 20)
    Me.TextBox10.TabIndex = 9
    Me.TextBox10.Text = "TEXTBOX10"
    '
    'TextBox9
    '
    Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox9.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox9.Location = New System.Drawing.Point(206, 208)
    Me.TextBox9.MaxLength = 5
    Me.TextBox9.Name = "TextBox9"
    Me.TextBox9.Size = New System.Drawing.Size(104, 20)
    Me.TextBox9.TabIndex = 8
    Me.TextBox9.Text = "TEXTBOX9"
    '
    'TextBox8
    '
    Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox8.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox8.Location = New System.Drawing.Point(206, 136)
    Me.TextBox8.MaxLength = 5
    Me.TextBox8.Name = "TextBox8"
    Me.TextBox8.Size = New System.Drawing.Size(104, 20)
    Me.TextBox8.TabIndex = 5
    Me.TextBox8.Text = "TEXTBOX8"
    '
    'TextBox7
    '
    Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox7.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox7.Location = New System.Drawing.Point(206, 112)
    Me.TextBox7.MaxLength = 5
    Me.TextBox7.Name = "TextBox7"
    Me.TextBox7.Size = New System.Drawing.Size(104, 20)
    Me.TextBox7.TabIndex = 4
    Me.TextBox7.Text = "TEXTBOX7"
    '
    'TextBox4
    '
    Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox4.Location = New System.Drawing.Point(206, 88)
    Me.TextBox4.MaxLength = 10
    Me.TextBox4.Name = "TextBox4"
    Me.TextBox4.Size = New System.Drawing.Size(104, 20)
    Me.TextBox4.TabIndex = 3
    Me.TextBox4.Text = "TEXTBOX4"
    '
    'TextBox2
    '
    Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox2.Location = New System.Drawing.Point(206, 40)
    Me.TextBox2.MaxLength = 5
    Me.TextBox2.Name = "TextBox2"
    Me.TextBox2.Size = New System.Drawing.Size(104, 20)
    Me.TextBox2.TabIndex = 1
    Me.TextBox2.Text = "TEXTBOX2"
    '
    'TextBox16
    '
    Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox16.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox16.Location = New System.Drawing.Point(206, 280)
    Me.TextBox16.MaxLength = 10
    Me.TextBox16.Name = "TextBox16"
    Me.TextBox16.Size = New System.Drawing.Size(104, 20)
    Me.TextBox16.TabIndex = 11
    Me.TextBox16.Text = "TEXTBOX16"
    '
    'cmdMostrar
    '
    Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
    Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
    Me.cmdMostrar.Location = New System.Drawing.Point(696, 32)
    Me.cmdMostrar.Name = "cmdMostrar"
    Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
    Me.cmdMostrar.TabIndex = 14
    Me.cmdMostrar.Text = "&Mostrar"
    '
    'cmdLimpiar
    '
    Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
    Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
    Me.cmdLimpiar.Location = New System.Drawing.Point(696, 56)
    Me.cmdLimpiar.Name = "cmdLimpiar"
    Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
    Me.cmdLimpiar.TabIndex = 16
    Me.cmdLimpiar.Text = "&Limpiar"
    '
    'Label30
    '
    Me.Label30.BackColor = System.Drawing.Color.Transparent
    Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label30.Location = New System.Drawing.Point(312, 40)
    Me.Label30.Name = "Label30"
    Me.Label30.Size = New System.Drawing.Size(336, 20)
    Me.Label30.TabIndex = 45
    Me.Label30.Text = "Label30"
    Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label31
    '
    Me.Label31.BackColor = System.Drawing.Color.Transparent
    Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label31.Location = New System.Drawing.Point(312, 88)
    Me.Label31.Name = "Label31"
    Me.Label31.Size = New System.Drawing.Size(336, 20)
    Me.Label31.TabIndex = 47
    Me.Label31.Text = "Label31"
    Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label33
    '
    Me.Label33.BackColor = System.Drawing.Color.Transparent
    Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label33.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label33.Location = New System.Drawing.Point(312, 136)
    Me.Label33.Name = "Label33"
    Me.Label33.Size = New System.Drawing.Size(336, 20)
    Me.Label33.TabIndex = 51
    Me.Label33.Text = "Label33"
    Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label34
    '
    Me.Label34.BackColor = System.Drawing.Color.Transparent
    Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label34.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label34.Location = New System.Drawing.Point(312, 232)
    Me.Label34.Name = "Label34"
    Me.Label34.Size = New System.Drawing.Size(336, 20)
    Me.Label34.TabIndex = 55
    Me.Label34.Text = "Label34"
    Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label18
    '
    Me.Label18.BackColor = System.Drawing.Color.Transparent
    Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label18.Location = New System.Drawing.Point(312, 16)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(336, 20)
    Me.Label18.TabIndex = 44
    Me.Label18.Text = "Label18"
    Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label19
    '
    Me.Label19.BackColor = System.Drawing.Color.Transparent
    Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label19.Location = New System.Drawing.Point(312, 64)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(336, 20)
    Me.Label19.TabIndex = 46
    Me.Label19.Text = "Label19"
    Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label21
    '
    Me.Label21.BackColor = System.Drawing.Color.Transparent
    Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label21.Location = New System.Drawing.Point(312, 112)
    Me.Label21.Name = "Label21"
    Me.Label21.Size = New System.Drawing.Size(336, 20)
    Me.Label21.TabIndex = 50
    Me.Label21.Text = "Label21"
    Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label22
    '
    Me.Label22.BackColor = System.Drawing.Color.Transparent
    Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label22.Location = New System.Drawing.Point(312, 208)
    Me.Label22.Name = "Label22"
    Me.Label22.Size = New System.Drawing.Size(336, 20)
    Me.Label22.TabIndex = 54
    Me.Label22.Text = "Label22"
    Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TopLeftColor
    '
    Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
    Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
    Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
    Me.TopLeftColor.Name = "TopLeftColor"
    Me.TopLeftColor.Size = New System.Drawing.Size(12, 13)
    Me.TopLeftColor.TabIndex = 21
    Me.TopLeftColor.Text = "ColorPicker1"
    Me.TopLeftColor.TextDisplayed = False
    '
    'BottomRightColor
    '
    Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
    Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.BottomRightColor.Location = New System.Drawing.Point(796, 354)
    Me.BottomRightColor.Name = "BottomRightColor"
    Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
    Me.BottomRightColor.TabIndex = 20
    Me.BottomRightColor.Text = "ColorPicker1"
    Me.BottomRightColor.TextDisplayed = False
    '
    'TextBox3
    '
    Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox3.Location = New System.Drawing.Point(206, 64)
    Me.TextBox3.MaxLength = 10
    Me.TextBox3.Name = "TextBox3"
    Me.TextBox3.Size = New System.Drawing.Size(104, 20)
    Me.TextBox3.TabIndex = 2
    Me.TextBox3.Text = "TEXTBOX3"
    '
    'Label8
    '
    Me.Label8.BackColor = System.Drawing.Color.Transparent
    Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label8.Location = New System.Drawing.Point(8, 256)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(192, 20)
    Me.Label8.TabIndex = 38
    Me.Label8.Text = "Label8"
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label6
    '
    Me.Label6.BackColor = System.Drawing.Color.Transparent
    Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label6.Location = New System.Drawing.Point(8, 160)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(192, 20)
    Me.Label6.TabIndex = 34
    Me.Label6.Text = "Label6"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TextBox11
    '
    Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox11.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox11.Location = New System.Drawing.Point(206, 160)
    Me.TextBox11.MaxLength = 5
    Me.TextBox11.Name = "TextBox11"
    Me.TextBox11.Size = New System.Drawing.Size(104, 20)
    Me.TextBox11.TabIndex = 6
    Me.TextBox11.Text = "TEXTBOX11"
    '
    'TextBox12
    '
    Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox12.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox12.Location = New System.Drawing.Point(206, 184)
    Me.TextBox12.MaxLength = 5
    Me.TextBox12.Name = "TextBox12"
    Me.TextBox12.Size = New System.Drawing.Size(104, 20)
    Me.TextBox12.TabIndex = 7
    Me.TextBox12.Text = "TEXTBOX12"
    '
    'Label7
    '
    Me.Label7.BackColor = System.Drawing.Color.Transparent
    Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label7.Location = New System.Drawing.Point(312, 184)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(336, 20)
    Me.Label7.TabIndex = 53
    Me.Label7.Text = "Label7"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label10
    '
    Me.Label10.BackColor = System.Drawing.Color.Transparent
    Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label10.Location = New System.Drawing.Point(312, 160)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(336, 20)
    Me.Label10.TabIndex = 52
    Me.Label10.Text = "Label10"
    Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label9
    '
    Me.Label9.BackColor = System.Drawing.Color.Transparent
    Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label9.Location = New System.Drawing.Point(312, 304)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(248, 20)
    Me.Label9.TabIndex = 56
    Me.Label9.Text = "Label9"
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxtMoneda1
    '
    Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TxtMoneda1.Location = New System.Drawing.Point(206, 328)
    Me.TxtMoneda1.MaxLength = 10
    Me.TxtMoneda1.Name = "TxtMoneda1"
    Me.TxtMoneda1.Size = New System.Drawing.Size(104, 20)
    Me.TxtMoneda1.TabIndex = 13
    Me.TxtMoneda1.Text = "TxtMoneda1"
    Me.TxtMoneda1.TxtMonedaBase = "0"
    Me.TxtMoneda1.TxtMonedaDecimales = Nothing
    '
    'Label11
    '
    Me.Label11.BackColor = System.Drawing.Color.Transparent
    Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label11.Location = New System.Drawing.Point(8, 304)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(192, 20)
    Me.Label11.TabIndex = 40
    Me.Label11.Text = "Label11"
    Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TextBox13
    '
    Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox13.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox13.Location = New System.Drawing.Point(206, 304)
    Me.TextBox13.MaxLength = 5
    Me.TextBox13.Name = "TextBox13"
    Me.TextBox13.Size = New System.Drawing.Size(104, 20)
    Me.TextBox13.TabIndex = 12
    Me.TextBox13.Text = "TEXTBOX13"
    '
    'Label14
    '
    Me.Label14.BackColor = System.Drawing.Color.Transparent
    Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label14.Location = New System.Drawing.Point(8, 328)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(192, 20)
    Me.Label14.TabIndex = 41
    Me.Label14.Text = "Label14"
    Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label12
    '
    Me.Label12.BackColor = System.Drawing.Color.Transparent
    Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label12.Location = New System.Drawing.Point(8, 40)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(192, 20)
    Me.Label12.TabIndex = 27
    Me.Label12.Text = "Label12"
    Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label13
    '
    Me.Label13.BackColor = System.Drawing.Color.Transparent
    Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label13.Location = New System.Drawing.Point(8, 88)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(192, 20)
    Me.Label13.TabIndex = 29
    Me.Label13.Text = "Label13"
    Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label16
    '
    Me.Label16.BackColor = System.Drawing.Color.Transparent
    Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label16.Location = New System.Drawing.Point(8, 136)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(192, 20)
    Me.Label16.TabIndex = 33
    Me.Label16.Text = "Label16"
    Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label17
    '
    Me.Label17.BackColor = System.Drawing.Color.Transparent
    Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label17.Location = New System.Drawing.Point(8, 184)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(192, 20)
    Me.Label17.TabIndex = 35
    Me.Label17.Text = "Label17"
    Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label23
    '
    Me.Label23.BackColor = System.Drawing.Color.Transparent
    Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label23.Location = New System.Drawing.Point(8, 232)
    Me.Label23.Name = "Label23"
    Me.Label23.Size = New System.Drawing.Size(192, 20)
    Me.Label23.TabIndex = 37
    Me.Label23.Text = "Label23"
    Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label24
    '
    Me.Label24.BackColor = System.Drawing.Color.Transparent
    Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Label24.Location = New System.Drawing.Point(8, 280)
    Me.Label24.Name = "Label24"
    Me.Label24.Size = New System.Drawing.Size(192, 20)
    Me.Label24.TabIndex = 39
    Me.Label24.Text = "Label24"
    Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'GroupBox5
    '
    Me.GroupBox5.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
    Me.GroupBox5.Controls.Add(Me.ComboBox3)
    Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.GroupBox5.Location = New System.Drawing.Point(608, 144)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(192, 48)
    Me.GroupBox5.TabIndex = 18
    Me.GroupBox5.TabStop = False
    Me.GroupBox5.Text = "Estado"
    '
    'ComboBox3
    '
    Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox3.Location = New System.Drawing.Point(8, 16)
    Me.ComboBox3.Name = "ComboBox3"
    Me.ComboBox3.Size = New System.Drawing.Size(176, 21)
    Me.ComboBox3.TabIndex = 0
    '
    'GroupBox1
    '
    Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
    Me.GroupBox1.Controls.Add(Me.ComboBox1)
    Me.GroupBox1.Controls.Add(Me.CheckBox1)
    Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.GroupBox1.Location = New System.Drawing.Point(608, 200)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(192, 64)
    Me.GroupBox1.TabIndex = 19
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Ordenar Producto  por:"
    '
    'ComboBox1
    '
    Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox1.Location = New System.Drawing.Point(8, 16)
    Me.ComboBox1.Name = "ComboBox1"
    Me.ComboBox1.Size = New System.Drawing.Size(176, 21)
    Me.ComboBox1.TabIndex = 0
    '
    'CheckBox1
    '
    Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
    Me.CheckBox1.Location = New System.Drawing.Point(8, 40)
    Me.CheckBox1.Name = "CheckBox1"
    Me.CheckBox1.Size = New System.Drawing.Size(168, 16)
    Me.CheckBox1.TabIndex = 1
    Me.CheckBox1.Text = "Descendente"
    '
    'RangoControlCargaOrdenesCompra
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(808, 366)
    Me.Controls.Add(Me.WinPopup1)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.CheckBox3)
    Me.Controls.Add(Me.GroupBox5)
    Me.Controls.Add(Me.TxtMoneda1)
    Me.Controls.Add(Me.TextBox13)
    Me.Controls.Add(Me.TextBox11)
    Me.Controls.Add(Me.TextBox12)
    Me.Controls.Add(Me.TextBox15)
    Me.Controls.Add(Me.TextBox10)
    Me.Controls.Add(Me.TextBox9)
    Me.Controls.Add(Me.TextBox8)
    Me.Controls.Add(Me.TextBox7)
    Me.Controls.Add(Me.TextBox4)
    Me.Controls.Add(Me.TextBox2)
    Me.Controls.Add(Me.TextBox16)
    Me.Controls.Add(Me.TextBox3)
    Me.Controls.Add(Me.TextBox1)
    Me.Controls.Add(Me.Label24)
    Me.Controls.Add(Me.Label23)
    Me.Controls.Add(Me.Label17)
    Me.Controls.Add(Me.Label16)
    Me.Controls.Add(Me.Label13)
    Me.Controls.Add(Me.Label12)
    Me.Controls.Add(Me.Label9)
    Me.Controls.Add(Me.Label11)
    Me.Controls.Add(Me.Label14)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.cmdMostrar)
    Me.Controls.Add(Me.cmdLimpiar)
    Me.Controls.Add(Me.Label30)
    Me.Controls.Add(Me.Label31)
    Me.Controls.Add(Me.Label34)
    Me.Controls.Add(Me.Label18)
    Me.Controls.Add(Me.Label19)
    Me.Controls.Add(Me.Label22)
    Me.Controls.Add(Me.TopLeftColor)
    Me.Controls.Add(Me.BottomRightColor)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.Label10)
    Me.Controls.Add(Me.Label33)
    Me.Controls.Add(Me.Label21)
    Me.Name = "RangoControlCargaOrdenesCompra"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Control de Ordenes de Compra"
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox3 As vbWindowsUI.FlatCheckBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox3 As vbWindowsUI.FlatComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
#End Region

End Class
End Namespace
