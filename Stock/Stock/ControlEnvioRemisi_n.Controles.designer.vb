Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ControlEnvioRemisión
    Inherits MetroFramework.Forms.MetroForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlEnvioRemisión))
        Me.cmdLimpiar = New MetroFormCustomControls.CustomButton()
        Me.lblDescripSucursalHasta = New MetroFormCustomControls.CustomControl1()
        Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox()
        Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox()
        Me.lblDescripSucursalDesde = New MetroFormCustomControls.CustomControl1()
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Label1 = New MetroFormCustomControls.CustomControl1()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Label8 = New MetroFormCustomControls.CustomControl1()
        Me.cmdMostrar = New MetroFormCustomControls.CustomButton()
        Me.Fecha2 = New Fecha.Fecha()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Label6 = New MetroFormCustomControls.CustomControl1()
        Me.Label11 = New MetroFormCustomControls.CustomControl1()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.txtNumSucursalDesde9 = New System.Windows.Forms.TextBox()
        Me.Label38 = New MetroFormCustomControls.CustomControl1()
        Me.Label39 = New MetroFormCustomControls.CustomControl1()
        Me.Label12 = New MetroFormCustomControls.CustomControl1()
        Me.Label2 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label3 = New MetroFormCustomControls.CustomControl1()
        Me.Label5 = New MetroFormCustomControls.CustomControl1()
        Me.Label7 = New MetroFormCustomControls.CustomControl1()
        Me.Label9 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label13 = New MetroFormCustomControls.CustomControl1()
        Me.Label14 = New MetroFormCustomControls.CustomControl1()
        Me.Label15 = New MetroFormCustomControls.CustomControl1()
        Me.Label16 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label17 = New MetroFormCustomControls.CustomControl1()
        Me.Label19 = New MetroFormCustomControls.CustomControl1()
        Me.textbox10 = New System.Windows.Forms.TextBox()
        Me.Label20 = New MetroFormCustomControls.CustomControl1()
        Me.Label22 = New MetroFormCustomControls.CustomControl1()
        Me.textbox11 = New System.Windows.Forms.TextBox()
        Me.Label23 = New MetroFormCustomControls.CustomControl1()
        Me.Label24 = New MetroFormCustomControls.CustomControl1()
        Me.textbox12 = New System.Windows.Forms.TextBox()
        Me.Label25 = New MetroFormCustomControls.CustomControl1()
        Me.Label26 = New MetroFormCustomControls.CustomControl1()
        Me.textbox13 = New System.Windows.Forms.TextBox()
        Me.Label27 = New MetroFormCustomControls.CustomControl1()
        Me.Label28 = New MetroFormCustomControls.CustomControl1()
        Me.textbox14 = New System.Windows.Forms.TextBox()
        Me.Label29 = New MetroFormCustomControls.CustomControl1()
        Me.Label31 = New MetroFormCustomControls.CustomControl1()
        Me.textbox15 = New System.Windows.Forms.TextBox()
        Me.Label32 = New MetroFormCustomControls.CustomControl1()
        Me.Label34 = New MetroFormCustomControls.CustomControl1()
        Me.textbox16 = New System.Windows.Forms.TextBox()
        Me.Label35 = New MetroFormCustomControls.CustomControl1()
        Me.FlatCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.FlatRadioButton4 = New System.Windows.Forms.RadioButton()
        Me.FlatRadioButton5 = New System.Windows.Forms.RadioButton()
        Me.FlatRadioButton6 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlatRadioButton3 = New System.Windows.Forms.RadioButton()
        Me.FlatRadioButton2 = New System.Windows.Forms.RadioButton()
        Me.FlatRadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New MetroFormCustomControls.CustomControl1()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New MetroFormCustomControls.CustomControl1()
        Me.FlatCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(632, 61)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.OnHoverBackground = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.OnHoverFont = New System.Drawing.Font("Yu Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpiar.OnHoverForeColor = System.Drawing.Color.White
        Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
        Me.cmdLimpiar.TabIndex = 1
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'lblDescripSucursalHasta
        '
        Me.lblDescripSucursalHasta.BackColor = System.Drawing.Color.Transparent
        Me.lblDescripSucursalHasta.BorderColor = System.Drawing.Color.Empty
        Me.lblDescripSucursalHasta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDescripSucursalHasta.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripSucursalHasta.ForeColor = System.Drawing.Color.Black
        Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(244, 87)
        Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(504, 20)
        Me.lblDescripSucursalHasta.TabIndex = 22
        Me.lblDescripSucursalHasta.Text = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursalDesde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumSucursalDesde.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(164, 63)
        Me.txtNumSucursalDesde.MaxLength = 10
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(70, 20)
        Me.txtNumSucursalDesde.TabIndex = 7
        Me.txtNumSucursalDesde.Text = "TXTNUMSUCURSALDESDE"
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursalHasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumSucursalHasta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(164, 87)
        Me.txtNumSucursalHasta.MaxLength = 10
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(70, 20)
        Me.txtNumSucursalHasta.TabIndex = 8
        Me.txtNumSucursalHasta.Text = "TXTNUMSUCURSALHASTA"
        '
        'lblDescripSucursalDesde
        '
        Me.lblDescripSucursalDesde.BackColor = System.Drawing.Color.Transparent
        Me.lblDescripSucursalDesde.BorderColor = System.Drawing.Color.Empty
        Me.lblDescripSucursalDesde.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDescripSucursalDesde.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripSucursalDesde.ForeColor = System.Drawing.Color.Black
        Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(244, 63)
        Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(504, 20)
        Me.lblDescripSucursalDesde.TabIndex = 27
        Me.lblDescripSucursalDesde.Text = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 13)
        Me.TopLeftColor.TabIndex = 6
        Me.TopLeftColor.TextDisplayed = False
        Me.TopLeftColor.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderColor = System.Drawing.Color.Empty
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(-4, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(733, 557)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 2
        Me.BottomRightColor.TextDisplayed = False
        Me.BottomRightColor.Visible = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.BorderColor = System.Drawing.Color.Empty
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label8.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(-4, 399)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 20)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Label8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(632, 37)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.OnHoverBackground = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.OnHoverFont = New System.Drawing.Font("Yu Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMostrar.OnHoverForeColor = System.Drawing.Color.White
        Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
        Me.cmdMostrar.TabIndex = 0
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdMostrar.UseVisualStyleBackColor = False
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(164, 423)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(100, 20)
        Me.Fecha2.TabIndex = 22
        Me.Fecha2.Text = "Fecha2"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(164, 399)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(100, 20)
        Me.Fecha1.TabIndex = 21
        Me.Fecha1.Text = "Fecha1"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BorderColor = System.Drawing.Color.Empty
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(-4, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 20)
        Me.Label6.TabIndex = 270
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.BorderColor = System.Drawing.Color.Empty
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label11.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(-4, 423)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 20)
        Me.Label11.TabIndex = 273
        Me.Label11.Text = "Label11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(164, 523)
        Me.TxtMoneda1.MaxLength = 10
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda1.TabIndex = 24
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'txtNumSucursalDesde9
        '
        Me.txtNumSucursalDesde9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursalDesde9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumSucursalDesde9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumSucursalDesde9.Location = New System.Drawing.Point(164, 499)
        Me.txtNumSucursalDesde9.MaxLength = 5
        Me.txtNumSucursalDesde9.Name = "txtNumSucursalDesde9"
        Me.txtNumSucursalDesde9.Size = New System.Drawing.Size(70, 20)
        Me.txtNumSucursalDesde9.TabIndex = 23
        Me.txtNumSucursalDesde9.Text = "TXTNUMSUCURSALDESDE9"
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.BorderColor = System.Drawing.Color.Empty
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label38.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(-4, 499)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(160, 20)
        Me.Label38.TabIndex = 299
        Me.Label38.Text = "Label38"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.BorderColor = System.Drawing.Color.Empty
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label39.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(-4, 523)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(160, 20)
        Me.Label39.TabIndex = 300
        Me.Label39.Text = "Label39"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.BorderColor = System.Drawing.Color.Empty
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label12.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(252, 499)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(432, 20)
        Me.Label12.TabIndex = 301
        Me.Label12.Text = "Label12"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderColor = System.Drawing.Color.Empty
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(-4, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.TabIndex = 308
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox3.Location = New System.Drawing.Point(164, 111)
        Me.TextBox3.MaxLength = 10
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(168, 20)
        Me.TextBox3.TabIndex = 9
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox4.Location = New System.Drawing.Point(164, 135)
        Me.TextBox4.MaxLength = 10
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(168, 20)
        Me.TextBox4.TabIndex = 10
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.BorderColor = System.Drawing.Color.Empty
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(-4, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 20)
        Me.Label3.TabIndex = 305
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.BorderColor = System.Drawing.Color.Empty
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(348, 135)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(272, 20)
        Me.Label5.TabIndex = 306
        Me.Label5.Text = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.BorderColor = System.Drawing.Color.Empty
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label7.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(348, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(272, 20)
        Me.Label7.TabIndex = 307
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.BorderColor = System.Drawing.Color.Empty
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label9.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(-4, 183)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 20)
        Me.Label9.TabIndex = 314
        Me.Label9.Text = "Label9"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox5.Location = New System.Drawing.Point(164, 159)
        Me.TextBox5.MaxLength = 5
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(70, 20)
        Me.TextBox5.TabIndex = 11
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox6.Location = New System.Drawing.Point(164, 183)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(70, 20)
        Me.TextBox6.TabIndex = 12
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.BorderColor = System.Drawing.Color.Empty
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label13.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(-4, 159)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 20)
        Me.Label13.TabIndex = 311
        Me.Label13.Text = "Label13"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BorderColor = System.Drawing.Color.Empty
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label14.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(244, 183)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(488, 20)
        Me.Label14.TabIndex = 312
        Me.Label14.Text = "Label14"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.BorderColor = System.Drawing.Color.Empty
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label15.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(244, 159)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(488, 20)
        Me.Label15.TabIndex = 313
        Me.Label15.Text = "Label15"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.BorderColor = System.Drawing.Color.Empty
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label16.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(-4, 207)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 20)
        Me.Label16.TabIndex = 317
        Me.Label16.Text = "Label16"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox9.Location = New System.Drawing.Point(164, 207)
        Me.TextBox9.MaxLength = 5
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(70, 20)
        Me.TextBox9.TabIndex = 13
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.BorderColor = System.Drawing.Color.Empty
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label17.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(244, 207)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(488, 20)
        Me.Label17.TabIndex = 316
        Me.Label17.Text = "Label17"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.BorderColor = System.Drawing.Color.Empty
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label19.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(-4, 231)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(160, 20)
        Me.Label19.TabIndex = 320
        Me.Label19.Text = "Label19"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textbox10
        '
        Me.textbox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textbox10.Location = New System.Drawing.Point(164, 231)
        Me.textbox10.MaxLength = 5
        Me.textbox10.Name = "textbox10"
        Me.textbox10.Size = New System.Drawing.Size(70, 20)
        Me.textbox10.TabIndex = 14
        Me.textbox10.Text = "TEXTBOX10"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.BorderColor = System.Drawing.Color.Empty
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label20.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(244, 231)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(488, 20)
        Me.Label20.TabIndex = 319
        Me.Label20.Text = "Label20"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.BorderColor = System.Drawing.Color.Empty
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label22.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(-4, 255)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(160, 20)
        Me.Label22.TabIndex = 323
        Me.Label22.Text = "Label22"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textbox11
        '
        Me.textbox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textbox11.Location = New System.Drawing.Point(164, 255)
        Me.textbox11.MaxLength = 13
        Me.textbox11.Name = "textbox11"
        Me.textbox11.Size = New System.Drawing.Size(168, 20)
        Me.textbox11.TabIndex = 15
        Me.textbox11.Text = "TEXTBOX11"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.BorderColor = System.Drawing.Color.Empty
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label23.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(348, 255)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(384, 20)
        Me.Label23.TabIndex = 322
        Me.Label23.Text = "Label23"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.BorderColor = System.Drawing.Color.Empty
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label24.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(-4, 279)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(160, 20)
        Me.Label24.TabIndex = 326
        Me.Label24.Text = "Label24"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textbox12
        '
        Me.textbox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textbox12.Location = New System.Drawing.Point(164, 279)
        Me.textbox12.MaxLength = 13
        Me.textbox12.Name = "textbox12"
        Me.textbox12.Size = New System.Drawing.Size(168, 20)
        Me.textbox12.TabIndex = 16
        Me.textbox12.Text = "TEXTBOX12"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.BorderColor = System.Drawing.Color.Empty
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label25.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(348, 279)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(384, 20)
        Me.Label25.TabIndex = 325
        Me.Label25.Text = "Label25"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.BorderColor = System.Drawing.Color.Empty
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label26.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(-4, 303)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(160, 20)
        Me.Label26.TabIndex = 329
        Me.Label26.Text = "Label26"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textbox13
        '
        Me.textbox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textbox13.Location = New System.Drawing.Point(164, 303)
        Me.textbox13.MaxLength = 5
        Me.textbox13.Name = "textbox13"
        Me.textbox13.Size = New System.Drawing.Size(70, 20)
        Me.textbox13.TabIndex = 17
        Me.textbox13.Text = "TEXTBOX13"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.BorderColor = System.Drawing.Color.Empty
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label27.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(244, 303)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(488, 20)
        Me.Label27.TabIndex = 328
        Me.Label27.Text = "Label27"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.BorderColor = System.Drawing.Color.Empty
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label28.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(-4, 327)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(160, 20)
        Me.Label28.TabIndex = 332
        Me.Label28.Text = "Label28"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textbox14
        '
        Me.textbox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textbox14.Location = New System.Drawing.Point(164, 327)
        Me.textbox14.MaxLength = 5
        Me.textbox14.Name = "textbox14"
        Me.textbox14.Size = New System.Drawing.Size(70, 20)
        Me.textbox14.TabIndex = 18
        Me.textbox14.Text = "TEXTBOX14"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.BorderColor = System.Drawing.Color.Empty
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label29.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(244, 327)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(488, 20)
        Me.Label29.TabIndex = 331
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.BorderColor = System.Drawing.Color.Empty
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label31.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(-4, 351)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(160, 20)
        Me.Label31.TabIndex = 335
        Me.Label31.Text = "Label31"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textbox15
        '
        Me.textbox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textbox15.Location = New System.Drawing.Point(164, 351)
        Me.textbox15.MaxLength = 5
        Me.textbox15.Name = "textbox15"
        Me.textbox15.Size = New System.Drawing.Size(70, 20)
        Me.textbox15.TabIndex = 19
        Me.textbox15.Text = "TEXTBOX15"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.BorderColor = System.Drawing.Color.Empty
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label32.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(244, 351)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(488, 20)
        Me.Label32.TabIndex = 334
        Me.Label32.Text = "Label32"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.BorderColor = System.Drawing.Color.Empty
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label34.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(-4, 375)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(160, 20)
        Me.Label34.TabIndex = 338
        Me.Label34.Text = "Label34"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textbox16
        '
        Me.textbox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textbox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textbox16.Location = New System.Drawing.Point(164, 375)
        Me.textbox16.MaxLength = 5
        Me.textbox16.Name = "textbox16"
        Me.textbox16.Size = New System.Drawing.Size(70, 20)
        Me.textbox16.TabIndex = 20
        Me.textbox16.Text = "TEXTBOX16"
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.BorderColor = System.Drawing.Color.Empty
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label35.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(244, 375)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(488, 20)
        Me.Label35.TabIndex = 337
        Me.Label35.Text = "Label35"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlatCheckBox2
        '
        Me.FlatCheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlatCheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.FlatCheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FlatCheckBox2.Location = New System.Drawing.Point(576, 394)
        Me.FlatCheckBox2.Name = "FlatCheckBox2"
        Me.FlatCheckBox2.Size = New System.Drawing.Size(152, 20)
        Me.FlatCheckBox2.TabIndex = 4
        Me.FlatCheckBox2.Text = "FlatCheckBox2"
        Me.FlatCheckBox2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FlatCheckBox2.UseVisualStyleBackColor = False
        Me.FlatCheckBox2.Visible = False
        '
        'FlatRadioButton4
        '
        Me.FlatRadioButton4.BackColor = System.Drawing.Color.Transparent
        Me.FlatRadioButton4.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton4.Name = "FlatRadioButton4"
        Me.FlatRadioButton4.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton4.TabIndex = 0
        Me.FlatRadioButton4.Text = "Contado"
        Me.FlatRadioButton4.UseVisualStyleBackColor = False
        '
        'FlatRadioButton5
        '
        Me.FlatRadioButton5.BackColor = System.Drawing.Color.Transparent
        Me.FlatRadioButton5.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton5.Name = "FlatRadioButton5"
        Me.FlatRadioButton5.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton5.TabIndex = 1
        Me.FlatRadioButton5.Text = "Crédito"
        Me.FlatRadioButton5.UseVisualStyleBackColor = False
        '
        'FlatRadioButton6
        '
        Me.FlatRadioButton6.BackColor = System.Drawing.Color.Transparent
        Me.FlatRadioButton6.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton6.Name = "FlatRadioButton6"
        Me.FlatRadioButton6.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton6.TabIndex = 2
        Me.FlatRadioButton6.Text = "Todos"
        Me.FlatRadioButton6.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton4)
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton5)
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton6)
        Me.GroupBox2.Location = New System.Drawing.Point(640, 203)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(88, 96)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Modalidad"
        Me.GroupBox2.Visible = False
        '
        'FlatRadioButton3
        '
        Me.FlatRadioButton3.BackColor = System.Drawing.Color.Transparent
        Me.FlatRadioButton3.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton3.Name = "FlatRadioButton3"
        Me.FlatRadioButton3.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton3.TabIndex = 2
        Me.FlatRadioButton3.Text = "Todos"
        Me.FlatRadioButton3.UseVisualStyleBackColor = False
        '
        'FlatRadioButton2
        '
        Me.FlatRadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.FlatRadioButton2.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton2.Name = "FlatRadioButton2"
        Me.FlatRadioButton2.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton2.TabIndex = 1
        Me.FlatRadioButton2.Text = "Mayorista"
        Me.FlatRadioButton2.UseVisualStyleBackColor = False
        '
        'FlatRadioButton1
        '
        Me.FlatRadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.FlatRadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton1.Name = "FlatRadioButton1"
        Me.FlatRadioButton1.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton1.TabIndex = 0
        Me.FlatRadioButton1.Text = "Minorista"
        Me.FlatRadioButton1.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton3)
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton2)
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(640, 101)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(88, 96)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Venta"
        Me.GroupBox1.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Checked = False
        Me.DateTimePicker1.CustomFormat = ""
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker1.Location = New System.Drawing.Point(164, 447)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.ShowCheckBox = True
        Me.DateTimePicker1.ShowUpDown = True
        Me.DateTimePicker1.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker1.TabIndex = 339
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BorderColor = System.Drawing.Color.Empty
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(12, 447)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 20)
        Me.Label4.TabIndex = 340
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Checked = False
        Me.DateTimePicker2.CustomFormat = ""
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker2.Location = New System.Drawing.Point(164, 471)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.ShowCheckBox = True
        Me.DateTimePicker2.ShowUpDown = True
        Me.DateTimePicker2.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker2.TabIndex = 341
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.BorderColor = System.Drawing.Color.Empty
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label10.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(12, 471)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(144, 20)
        Me.Label10.TabIndex = 342
        Me.Label10.Text = "Label10"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlatCheckBox1
        '
        Me.FlatCheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlatCheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.FlatCheckBox1.Location = New System.Drawing.Point(276, 457)
        Me.FlatCheckBox1.Name = "FlatCheckBox1"
        Me.FlatCheckBox1.Size = New System.Drawing.Size(152, 20)
        Me.FlatCheckBox1.TabIndex = 343
        Me.FlatCheckBox1.Text = "Fecha Grabación"
        Me.FlatCheckBox1.UseVisualStyleBackColor = False
        Me.FlatCheckBox1.Visible = False
        '
        'ControlEnvioRemisión
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BorderStyle = MetroFramework.Forms.MetroFormBorderStyle.FixedSingle
        Me.ClientSize = New System.Drawing.Size(744, 568)
        Me.Controls.Add(Me.FlatCheckBox1)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.textbox16)
        Me.Controls.Add(Me.textbox15)
        Me.Controls.Add(Me.textbox14)
        Me.Controls.Add(Me.textbox13)
        Me.Controls.Add(Me.textbox12)
        Me.Controls.Add(Me.textbox11)
        Me.Controls.Add(Me.textbox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.txtNumSucursalDesde9)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.txtNumSucursalDesde)
        Me.Controls.Add(Me.txtNumSucursalHasta)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.FlatCheckBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblDescripSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalDesde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "ControlEnvioRemisión"
        Me.Text = "Control de Envio de Remisión"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
