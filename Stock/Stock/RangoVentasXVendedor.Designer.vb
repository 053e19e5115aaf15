Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangoVentasXVendedor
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

    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents txtNumSucursalHasta As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursalDesde As System.Windows.Forms.TextBox
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents FlatRadioButton10 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton8 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton9 As vbWindowsUI.FlatRadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RangoVentasXVendedor))
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Fecha1 = New Fecha.Fecha
        Me.Fecha2 = New Fecha.Fecha
        Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox
        Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.cmdMostrar = New System.Windows.Forms.Button
        Me.cmdLimpiar = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDescripSucursalHasta = New System.Windows.Forms.Label
        Me.lblDescripSucursalDesde = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.FlatRadioButton10 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton8 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton9 = New vbWindowsUI.FlatRadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox21
        '
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox21.Location = New System.Drawing.Point(168, 304)
        Me.TextBox21.MaxLength = 5
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(70, 20)
        Me.TextBox21.TabIndex = 396
        Me.TextBox21.Text = "TEXTBOX21"
        '
        'TextBox22
        '
        Me.TextBox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox22.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox22.Location = New System.Drawing.Point(168, 328)
        Me.TextBox22.MaxLength = 5
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(70, 20)
        Me.TextBox22.TabIndex = 397
        Me.TextBox22.Text = "TEXTBOX22"
        '
        'TextBox13
        '
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox13.Location = New System.Drawing.Point(168, 112)
        Me.TextBox13.MaxLength = 5
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(70, 20)
        Me.TextBox13.TabIndex = 329
        Me.TextBox13.Text = "TEXTBOX13"
        '
        'TextBox14
        '
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox14.Location = New System.Drawing.Point(168, 136)
        Me.TextBox14.MaxLength = 5
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(70, 20)
        Me.TextBox14.TabIndex = 330
        Me.TextBox14.Text = "TEXTBOX14"
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox12.Location = New System.Drawing.Point(168, 88)
        Me.TextBox12.MaxLength = 5
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(70, 20)
        Me.TextBox12.TabIndex = 328
        Me.TextBox12.Text = "TEXTBOX12"
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox11.Location = New System.Drawing.Point(168, 64)
        Me.TextBox11.MaxLength = 5
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(70, 20)
        Me.TextBox11.TabIndex = 327
        Me.TextBox11.Text = "TEXTBOX11"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(168, 256)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.TabIndex = 345
        Me.Fecha1.Text = "Fecha1"
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(168, 280)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.TabIndex = 346
        Me.Fecha2.Text = "Fecha2"
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursalHasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumSucursalHasta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(168, 40)
        Me.txtNumSucursalHasta.MaxLength = 10
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(70, 20)
        Me.txtNumSucursalHasta.TabIndex = 326
        Me.txtNumSucursalHasta.Text = "TXTNUMSUCURSALHASTA"
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursalDesde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumSucursalDesde.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(168, 16)
        Me.txtNumSucursalDesde.MaxLength = 10
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(70, 20)
        Me.txtNumSucursalDesde.TabIndex = 325
        Me.txtNumSucursalDesde.Text = "TXTNUMSUCURSALDESDE"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox3.Location = New System.Drawing.Point(168, 208)
        Me.TextBox3.MaxLength = 5
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(70, 20)
        Me.TextBox3.TabIndex = 332
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox4.Location = New System.Drawing.Point(168, 232)
        Me.TextBox4.MaxLength = 5
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(70, 20)
        Me.TextBox4.TabIndex = 334
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox2.Location = New System.Drawing.Point(168, 184)
        Me.TextBox2.MaxLength = 10
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(136, 20)
        Me.TextBox2.TabIndex = 331
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Location = New System.Drawing.Point(168, 160)
        Me.TextBox1.MaxLength = 10
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(136, 20)
        Me.TextBox1.TabIndex = 333
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label46.Location = New System.Drawing.Point(0, 328)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(160, 20)
        Me.Label46.TabIndex = 401
        Me.Label46.Text = "46 - Moneda"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Location = New System.Drawing.Point(248, 304)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(464, 20)
        Me.Label47.TabIndex = 400
        Me.Label47.Text = "Label47"
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label48.Location = New System.Drawing.Point(0, 304)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(160, 20)
        Me.Label48.TabIndex = 399
        Me.Label48.Text = "48 - Moneda"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Location = New System.Drawing.Point(248, 304)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(464, 20)
        Me.Label49.TabIndex = 398
        Me.Label49.Text = "Label4"
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Location = New System.Drawing.Point(248, 328)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(464, 20)
        Me.Label50.TabIndex = 402
        Me.Label50.Text = "Label50"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Location = New System.Drawing.Point(0, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 20)
        Me.Label6.TabIndex = 380
        Me.Label6.Text = "6 - Cliente"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label8.Location = New System.Drawing.Point(0, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 20)
        Me.Label8.TabIndex = 378
        Me.Label8.Text = "8 - Cliente"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(248, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(464, 20)
        Me.Label10.TabIndex = 381
        Me.Label10.Text = "Label10"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(248, 112)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(464, 20)
        Me.Label16.TabIndex = 379
        Me.Label16.Text = "Label16"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label23.Location = New System.Drawing.Point(0, 88)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(160, 20)
        Me.Label23.TabIndex = 376
        Me.Label23.Text = "23 - Vendedor"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label21.Location = New System.Drawing.Point(0, 64)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(160, 20)
        Me.Label21.TabIndex = 374
        Me.Label21.Text = "21 - Vendedor"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label43.Location = New System.Drawing.Point(16, 280)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(144, 20)
        Me.Label43.TabIndex = 373
        Me.Label43.Text = "43 - Fecha"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label41.Location = New System.Drawing.Point(16, 256)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(144, 20)
        Me.Label41.TabIndex = 372
        Me.Label41.Text = "41 - fecha"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label19.Location = New System.Drawing.Point(0, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(160, 20)
        Me.Label19.TabIndex = 370
        Me.Label19.Text = "19 - Sucursal"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.Location = New System.Drawing.Point(0, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(160, 20)
        Me.Label17.TabIndex = 368
        Me.Label17.Text = "17 - Sucursal"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.Location = New System.Drawing.Point(0, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 20)
        Me.Label7.TabIndex = 358
        Me.Label7.Text = "7 - Ruta"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.Location = New System.Drawing.Point(0, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 20)
        Me.Label5.TabIndex = 356
        Me.Label5.Text = "5 - Ruta"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(0, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 20)
        Me.Label3.TabIndex = 353
        Me.Label3.Text = "3 - Producto"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(0, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 351
        Me.Label1.Text = "1 - Producto"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 324
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(733, 362)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 323
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(632, 16)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
        Me.cmdMostrar.TabIndex = 347
        Me.cmdMostrar.Text = "&Mostrar"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(632, 40)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
        Me.cmdLimpiar.TabIndex = 348
        Me.cmdLimpiar.Text = "&Limpiar"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(312, 184)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(408, 20)
        Me.Label4.TabIndex = 355
        Me.Label4.Text = "Label4"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(312, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(408, 20)
        Me.Label2.TabIndex = 352
        Me.Label2.Text = "Label2"
        '
        'lblDescripSucursalHasta
        '
        Me.lblDescripSucursalHasta.BackColor = System.Drawing.Color.Transparent
        Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(248, 40)
        Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(464, 20)
        Me.lblDescripSucursalHasta.TabIndex = 371
        Me.lblDescripSucursalHasta.Text = "lblDescripSucursalHasta"
        '
        'lblDescripSucursalDesde
        '
        Me.lblDescripSucursalDesde.BackColor = System.Drawing.Color.Transparent
        Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(248, 16)
        Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(464, 20)
        Me.lblDescripSucursalDesde.TabIndex = 369
        Me.lblDescripSucursalDesde.Text = "lblDescripSucursalDesde"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(248, 88)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(464, 20)
        Me.Label24.TabIndex = 377
        Me.Label24.Text = "Label24"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(248, 64)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(464, 20)
        Me.Label22.TabIndex = 375
        Me.Label22.Text = "Label22"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(248, 232)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(464, 20)
        Me.Label28.TabIndex = 359
        Me.Label28.Text = "Label28"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(248, 208)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(464, 20)
        Me.Label31.TabIndex = 357
        Me.Label31.Text = "Label31"
        '
        'FlatRadioButton10
        '
        Me.FlatRadioButton10.BackColor = System.Drawing.Color.Transparent
        Me.FlatRadioButton10.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton10.Name = "FlatRadioButton10"
        Me.FlatRadioButton10.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton10.TabIndex = 2
        Me.FlatRadioButton10.Text = "FlatRadioButton10"
        '
        'FlatRadioButton8
        '
        Me.FlatRadioButton8.BackColor = System.Drawing.Color.Transparent
        Me.FlatRadioButton8.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton8.Name = "FlatRadioButton8"
        Me.FlatRadioButton8.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton8.TabIndex = 0
        Me.FlatRadioButton8.Text = "FlatRadioButton8"
        '
        'FlatRadioButton9
        '
        Me.FlatRadioButton9.BackColor = System.Drawing.Color.Transparent
        Me.FlatRadioButton9.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton9.Name = "FlatRadioButton9"
        Me.FlatRadioButton9.Size = New System.Drawing.Size(144, 24)
        Me.FlatRadioButton9.TabIndex = 1
        Me.FlatRadioButton9.Text = "FlatRadioButton9"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton10)
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton8)
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton9)
        Me.GroupBox4.Location = New System.Drawing.Point(608, 128)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(128, 96)
        Me.GroupBox4.TabIndex = 403
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Agrupar por"
        '
        'RangoVentasXVendedor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 373)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.txtNumSucursalHasta)
        Me.Controls.Add(Me.txtNumSucursalDesde)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblDescripSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalDesde)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label31)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "RangoVentasXVendedor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resumen Ventas por Vendedor"
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
