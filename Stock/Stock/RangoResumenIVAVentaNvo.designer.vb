Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangoResumenIVAVentaNvo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents textbox15 As System.Windows.Forms.TextBox
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton10 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton8 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton9 As vbWindowsUI.FlatRadioButton
    Friend WithEvents textbox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtConta2 As TextConta.TxtConta
    Friend WithEvents TxtConta1 As TextConta.TxtConta
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents textbox10 As System.Windows.Forms.TextBox
    Friend WithEvents textbox11 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursalHasta As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursalDesde As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents textbox13 As System.Windows.Forms.TextBox
    Friend WithEvents textbox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton6 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton7 As vbWindowsUI.FlatRadioButton
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton3 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton2 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton1 As vbWindowsUI.FlatRadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton4 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton5 As vbWindowsUI.FlatRadioButton
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.textbox15 = New System.Windows.Forms.TextBox
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.FlatRadioButton10 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton8 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton9 = New vbWindowsUI.FlatRadioButton
        Me.textbox14 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TxtConta2 = New TextConta.TxtConta
        Me.TxtConta1 = New TextConta.TxtConta
        Me.Fecha2 = New Fecha.Fecha
        Me.Fecha1 = New Fecha.Fecha
        Me.textbox10 = New System.Windows.Forms.TextBox
        Me.textbox11 = New System.Windows.Forms.TextBox
        Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox
        Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.textbox13 = New System.Windows.Forms.TextBox
        Me.textbox12 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.FlatRadioButton6 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton7 = New vbWindowsUI.FlatRadioButton
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.FlatRadioButton3 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton2 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton1 = New vbWindowsUI.FlatRadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.FlatRadioButton4 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton5 = New vbWindowsUI.FlatRadioButton
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.cmdLimpiar = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmdMostrar = New System.Windows.Forms.Button
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.lblDescripSucursalHasta = New System.Windows.Forms.Label
        Me.lblDescripSucursalDesde = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'textbox15
        '
        Me.textbox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox15.Location = New System.Drawing.Point(152, 424)
        Me.textbox15.MaxLength = 5
        Me.textbox15.Name = "textbox15"
        Me.textbox15.Size = New System.Drawing.Size(88, 20)
        Me.textbox15.TabIndex = 462
        Me.textbox15.Text = "TEXTBOX15"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton10)
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton8)
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton9)
        Me.GroupBox4.Location = New System.Drawing.Point(601, 336)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(128, 96)
        Me.GroupBox4.TabIndex = 442
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Agrupar por"
        '
        'FlatRadioButton10
        '
        Me.FlatRadioButton10.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton10.Name = "FlatRadioButton10"
        Me.FlatRadioButton10.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton10.TabIndex = 2
        Me.FlatRadioButton10.Text = "FlatRadioButton10"
        '
        'FlatRadioButton8
        '
        Me.FlatRadioButton8.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton8.Name = "FlatRadioButton8"
        Me.FlatRadioButton8.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton8.TabIndex = 0
        Me.FlatRadioButton8.Text = "FlatRadioButton8"
        '
        'FlatRadioButton9
        '
        Me.FlatRadioButton9.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton9.Name = "FlatRadioButton9"
        Me.FlatRadioButton9.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton9.TabIndex = 1
        Me.FlatRadioButton9.Text = "FlatRadioButton9"
        '
        'textbox14
        '
        Me.textbox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox14.Location = New System.Drawing.Point(152, 400)
        Me.textbox14.MaxLength = 5
        Me.textbox14.Name = "textbox14"
        Me.textbox14.Size = New System.Drawing.Size(88, 20)
        Me.textbox14.TabIndex = 461
        Me.textbox14.Text = "TEXTBOX14"
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(152, 376)
        Me.TextBox9.MaxLength = 5
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(88, 20)
        Me.TextBox9.TabIndex = 460
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox8.Location = New System.Drawing.Point(152, 352)
        Me.TextBox8.MaxLength = 5
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(88, 20)
        Me.TextBox8.TabIndex = 459
        Me.TextBox8.Text = "TEXTBOX8"
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox6.Location = New System.Drawing.Point(152, 328)
        Me.TextBox6.MaxLength = 10
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(136, 20)
        Me.TextBox6.TabIndex = 458
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox5.Location = New System.Drawing.Point(152, 304)
        Me.TextBox5.MaxLength = 10
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(136, 20)
        Me.TextBox5.TabIndex = 457
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'TxtConta2
        '
        Me.TxtConta2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta2.Cuenta = "2"
        Me.TxtConta2.Location = New System.Drawing.Point(152, 280)
        Me.TxtConta2.Mask = "#&##&##&##&###"
        Me.TxtConta2.Name = "TxtConta2"
        Me.TxtConta2.NivelCuenta = CType(1, Long)
        Me.TxtConta2.Reset = False
        Me.TxtConta2.Size = New System.Drawing.Size(136, 20)
        Me.TxtConta2.TabIndex = 456
        Me.TxtConta2.Text = "txtconta2"
        '
        'TxtConta1
        '
        Me.TxtConta1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta1.Cuenta = "1"
        Me.TxtConta1.Location = New System.Drawing.Point(152, 256)
        Me.TxtConta1.Mask = "#&##&##&##&###"
        Me.TxtConta1.Name = "TxtConta1"
        Me.TxtConta1.NivelCuenta = CType(1, Long)
        Me.TxtConta1.Reset = False
        Me.TxtConta1.Size = New System.Drawing.Size(136, 20)
        Me.TxtConta1.TabIndex = 455
        Me.TxtConta1.Text = "txtconta1"
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Fecha2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(152, 88)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(88, 20)
        Me.Fecha2.TabIndex = 448
        Me.Fecha2.Text = "FECHA2"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Fecha1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(152, 64)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(88, 20)
        Me.Fecha1.TabIndex = 447
        Me.Fecha1.Text = "FECHA1"
        '
        'textbox10
        '
        Me.textbox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textbox10.Location = New System.Drawing.Point(152, 136)
        Me.textbox10.MaxLength = 5
        Me.textbox10.Name = "textbox10"
        Me.textbox10.Size = New System.Drawing.Size(88, 20)
        Me.textbox10.TabIndex = 450
        Me.textbox10.Text = "TEXTBOX10"
        '
        'textbox11
        '
        Me.textbox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textbox11.Location = New System.Drawing.Point(152, 112)
        Me.textbox11.MaxLength = 5
        Me.textbox11.Name = "textbox11"
        Me.textbox11.Size = New System.Drawing.Size(88, 20)
        Me.textbox11.TabIndex = 449
        Me.textbox11.Text = "TEXTBOX11"
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursalHasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumSucursalHasta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(152, 40)
        Me.txtNumSucursalHasta.MaxLength = 5
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(88, 20)
        Me.txtNumSucursalHasta.TabIndex = 446
        Me.txtNumSucursalHasta.Text = "TXTNUMSUCURSALHASTA"
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursalDesde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumSucursalDesde.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(152, 16)
        Me.txtNumSucursalDesde.MaxLength = 5
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(88, 20)
        Me.txtNumSucursalDesde.TabIndex = 445
        Me.txtNumSucursalDesde.Text = "TXTNUMSUCURSALDESDE"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda1.Location = New System.Drawing.Point(152, 472)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda1.TabIndex = 464
        Me.TxtMoneda1.Text = "TXTMONEDA1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'textbox13
        '
        Me.textbox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox13.Location = New System.Drawing.Point(152, 232)
        Me.textbox13.MaxLength = 5
        Me.textbox13.Name = "textbox13"
        Me.textbox13.Size = New System.Drawing.Size(88, 20)
        Me.textbox13.TabIndex = 454
        Me.textbox13.Text = "TEXTBOX13"
        '
        'textbox12
        '
        Me.textbox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox12.Location = New System.Drawing.Point(152, 208)
        Me.textbox12.MaxLength = 5
        Me.textbox12.Name = "textbox12"
        Me.textbox12.Size = New System.Drawing.Size(88, 20)
        Me.textbox12.TabIndex = 453
        Me.textbox12.Text = "TEXTBOX12"
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(152, 448)
        Me.TextBox7.MaxLength = 5
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(88, 20)
        Me.TextBox7.TabIndex = 463
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox4.Location = New System.Drawing.Point(152, 184)
        Me.TextBox4.MaxLength = 30
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(88, 20)
        Me.TextBox4.TabIndex = 452
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox3.Location = New System.Drawing.Point(152, 160)
        Me.TextBox3.MaxLength = 30
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(88, 20)
        Me.TextBox3.TabIndex = 451
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label36.Location = New System.Drawing.Point(-32, 424)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(176, 20)
        Me.Label36.TabIndex = 501
        Me.Label36.Text = "Label36"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label37.Location = New System.Drawing.Point(256, 424)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(448, 20)
        Me.Label37.TabIndex = 500
        Me.Label37.Text = "Label37"
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label34.Location = New System.Drawing.Point(-32, 400)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(176, 20)
        Me.Label34.TabIndex = 499
        Me.Label34.Text = "Label34"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label35.Location = New System.Drawing.Point(256, 400)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(448, 20)
        Me.Label35.TabIndex = 498
        Me.Label35.Text = "Label35"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label32.Location = New System.Drawing.Point(-32, 376)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(176, 20)
        Me.Label32.TabIndex = 497
        Me.Label32.Text = "Label32"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label33.Location = New System.Drawing.Point(256, 376)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(448, 20)
        Me.Label33.TabIndex = 496
        Me.Label33.Text = "Label33"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label30.Location = New System.Drawing.Point(-32, 352)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(176, 20)
        Me.Label30.TabIndex = 495
        Me.Label30.Text = "Label30"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label31.Location = New System.Drawing.Point(256, 352)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(448, 20)
        Me.Label31.TabIndex = 494
        Me.Label31.Text = "Label31"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.FlatRadioButton6)
        Me.GroupBox3.Controls.Add(Me.FlatRadioButton7)
        Me.GroupBox3.Location = New System.Drawing.Point(601, 256)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(128, 72)
        Me.GroupBox3.TabIndex = 441
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Formato"
        '
        'FlatRadioButton6
        '
        Me.FlatRadioButton6.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton6.Name = "FlatRadioButton6"
        Me.FlatRadioButton6.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton6.TabIndex = 0
        Me.FlatRadioButton6.Text = "FlatRadioButton6"
        '
        'FlatRadioButton7
        '
        Me.FlatRadioButton7.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton7.Name = "FlatRadioButton7"
        Me.FlatRadioButton7.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton7.TabIndex = 1
        Me.FlatRadioButton7.Text = "FlatRadioButton7"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(304, 328)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(464, 20)
        Me.Label18.TabIndex = 493
        Me.Label18.Text = "Label18"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label13.Location = New System.Drawing.Point(-16, 328)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 20)
        Me.Label13.TabIndex = 492
        Me.Label13.Text = "Label13"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(304, 304)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(464, 20)
        Me.Label10.TabIndex = 491
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label9.Location = New System.Drawing.Point(-16, 304)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 20)
        Me.Label9.TabIndex = 490
        Me.Label9.Text = "Label9"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(304, 280)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(464, 20)
        Me.Label28.TabIndex = 489
        Me.Label28.Text = "Label28"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label29.Location = New System.Drawing.Point(-16, 280)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(160, 20)
        Me.Label29.TabIndex = 488
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(304, 256)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(464, 20)
        Me.Label8.TabIndex = 487
        Me.Label8.Text = "Label8"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label27.Location = New System.Drawing.Point(-16, 256)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(160, 20)
        Me.Label27.TabIndex = 486
        Me.Label27.Text = "Label27"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton3)
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton2)
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(601, 72)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(128, 96)
        Me.GroupBox1.TabIndex = 439
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ventas"
        '
        'FlatRadioButton3
        '
        Me.FlatRadioButton3.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton3.Name = "FlatRadioButton3"
        Me.FlatRadioButton3.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton3.TabIndex = 2
        Me.FlatRadioButton3.Text = "FlatRadioButton3"
        '
        'FlatRadioButton2
        '
        Me.FlatRadioButton2.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton2.Name = "FlatRadioButton2"
        Me.FlatRadioButton2.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton2.TabIndex = 1
        Me.FlatRadioButton2.Text = "FlatRadioButton2"
        '
        'FlatRadioButton1
        '
        Me.FlatRadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton1.Name = "FlatRadioButton1"
        Me.FlatRadioButton1.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton1.TabIndex = 0
        Me.FlatRadioButton1.Text = "FlatRadioButton1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton4)
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton5)
        Me.GroupBox2.Location = New System.Drawing.Point(601, 176)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(128, 72)
        Me.GroupBox2.TabIndex = 440
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tipo"
        '
        'FlatRadioButton4
        '
        Me.FlatRadioButton4.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton4.Name = "FlatRadioButton4"
        Me.FlatRadioButton4.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton4.TabIndex = 0
        Me.FlatRadioButton4.Text = "FlatRadioButton4"
        '
        'FlatRadioButton5
        '
        Me.FlatRadioButton5.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton5.Name = "FlatRadioButton5"
        Me.FlatRadioButton5.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton5.TabIndex = 1
        Me.FlatRadioButton5.Text = "FlatRadioButton5"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label25.Location = New System.Drawing.Point(-32, 136)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(176, 20)
        Me.Label25.TabIndex = 483
        Me.Label25.Text = "Hasta Comprobante"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label26.Location = New System.Drawing.Point(-32, 112)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(176, 20)
        Me.Label26.TabIndex = 482
        Me.Label26.Text = "Desde Comprobante"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(-32, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 20)
        Me.Label1.TabIndex = 479
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Location = New System.Drawing.Point(-32, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 20)
        Me.Label2.TabIndex = 478
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(732, 508)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 443
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(639, 42)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(88, 24)
        Me.cmdLimpiar.TabIndex = 438
        Me.cmdLimpiar.Text = "&Limpiar"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label12.Location = New System.Drawing.Point(-32, 472)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(176, 20)
        Me.Label12.TabIndex = 477
        Me.Label12.Text = "Label12"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label22.Location = New System.Drawing.Point(-32, 232)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(176, 20)
        Me.Label22.TabIndex = 476
        Me.Label22.Text = "Label22"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label20.Location = New System.Drawing.Point(-32, 208)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(176, 20)
        Me.Label20.TabIndex = 474
        Me.Label20.Text = "Label20"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label11.Location = New System.Drawing.Point(-32, 448)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(176, 20)
        Me.Label11.TabIndex = 472
        Me.Label11.Text = "Label11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Location = New System.Drawing.Point(-32, 184)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 20)
        Me.Label4.TabIndex = 469
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(-32, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 20)
        Me.Label3.TabIndex = 468
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label14.Location = New System.Drawing.Point(-32, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(176, 20)
        Me.Label14.TabIndex = 466
        Me.Label14.Text = "Label14"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label16.Location = New System.Drawing.Point(-32, 64)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(176, 20)
        Me.Label16.TabIndex = 465
        Me.Label16.Text = "Label16"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(639, 16)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(88, 24)
        Me.cmdMostrar.TabIndex = 437
        Me.cmdMostrar.Text = "&Mostrar"
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 444
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'lblDescripSucursalHasta
        '
        Me.lblDescripSucursalHasta.BackColor = System.Drawing.Color.Transparent
        Me.lblDescripSucursalHasta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(256, 40)
        Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(448, 20)
        Me.lblDescripSucursalHasta.TabIndex = 481
        Me.lblDescripSucursalHasta.Text = "lblDescripSucursalHasta"
        '
        'lblDescripSucursalDesde
        '
        Me.lblDescripSucursalDesde.BackColor = System.Drawing.Color.Transparent
        Me.lblDescripSucursalDesde.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(256, 16)
        Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(448, 20)
        Me.lblDescripSucursalDesde.TabIndex = 480
        Me.lblDescripSucursalDesde.Text = "lblDescripSucursalDesde"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label23.Location = New System.Drawing.Point(256, 232)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(448, 20)
        Me.Label23.TabIndex = 475
        Me.Label23.Text = "Label23"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label21.Location = New System.Drawing.Point(256, 208)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(448, 20)
        Me.Label21.TabIndex = 473
        Me.Label21.Text = "Label21"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label15.Location = New System.Drawing.Point(256, 448)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(448, 20)
        Me.Label15.TabIndex = 471
        Me.Label15.Text = "Label15"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.Location = New System.Drawing.Point(256, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(448, 20)
        Me.Label7.TabIndex = 470
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.Location = New System.Drawing.Point(256, 184)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(448, 20)
        Me.Label17.TabIndex = 467
        Me.Label17.Text = "Label17"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label19.Location = New System.Drawing.Point(256, 136)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(448, 20)
        Me.Label19.TabIndex = 485
        Me.Label19.Text = "Label19"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label24.Location = New System.Drawing.Point(256, 112)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(448, 20)
        Me.Label24.TabIndex = 484
        Me.Label24.Text = "Label24"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RangoResumenIVAVentaNvo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 520)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.textbox14)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TxtConta2)
        Me.Controls.Add(Me.TxtConta1)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.textbox10)
        Me.Controls.Add(Me.textbox11)
        Me.Controls.Add(Me.txtNumSucursalHasta)
        Me.Controls.Add(Me.txtNumSucursalDesde)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.textbox13)
        Me.Controls.Add(Me.textbox12)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.lblDescripSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalDesde)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.textbox15)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "RangoResumenIVAVentaNvo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resumen de Ventas Nuevo"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
