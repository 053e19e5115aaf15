Namespace Stock
Partial Class RangoControlFacturas
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton1 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton2 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton3 As vbWindowsUI.FlatRadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents FlatCheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton4 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton5 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton6 As vbWindowsUI.FlatRadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton9 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton7 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton8 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton10 As vbWindowsUI.FlatRadioButton
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton11 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton12 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton13 As vbWindowsUI.FlatRadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton14 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton15 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton16 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton17 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton18 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton19 As vbWindowsUI.FlatRadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RangoControlFacturas))
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.label5 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdLimpiar = New System.Windows.Forms.Button
        Me.cmdMostrar = New System.Windows.Forms.Button
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Fecha2 = New Fecha.Fecha
        Me.Fecha1 = New Fecha.Fecha
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.FlatRadioButton3 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton1 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton2 = New vbWindowsUI.FlatRadioButton
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.FlatCheckBox2 = New vbWindowsUI.FlatCheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.FlatRadioButton4 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton5 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton6 = New vbWindowsUI.FlatRadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.FlatRadioButton10 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton9 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton7 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton8 = New vbWindowsUI.FlatRadioButton
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.FlatRadioButton17 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton11 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton12 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton13 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton18 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton19 = New vbWindowsUI.FlatRadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.FlatRadioButton14 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton15 = New vbWindowsUI.FlatRadioButton
        Me.FlatRadioButton16 = New vbWindowsUI.FlatRadioButton
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda1.Location = New System.Drawing.Point(136, 192)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.TabIndex = 247
        Me.TxtMoneda1.Text = "TXTMONEDA1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Location = New System.Drawing.Point(-8, 192)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 20)
        Me.Label6.TabIndex = 255
        Me.Label6.Text = "Cotizacion"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label5
        '
        Me.label5.BackColor = System.Drawing.Color.Transparent
        Me.label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label5.Location = New System.Drawing.Point(-8, 168)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(136, 20)
        Me.label5.TabIndex = 254
        Me.label5.Text = "Moneda"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(136, 168)
        Me.TextBox5.MaxLength = 5
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 246
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label7.Location = New System.Drawing.Point(248, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(296, 20)
        Me.Label7.TabIndex = 253
        Me.Label7.Text = "Label7"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Location = New System.Drawing.Point(-8, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 20)
        Me.Label4.TabIndex = 252
        Me.Label4.Text = "Hasta Sucursal"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(-8, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 20)
        Me.Label3.TabIndex = 251
        Me.Label3.Text = "Desde Sucursal"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox4.Location = New System.Drawing.Point(136, 96)
        Me.TextBox4.MaxLength = 5
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 245
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox3.Location = New System.Drawing.Point(136, 72)
        Me.TextBox3.MaxLength = 5
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 244
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Location = New System.Drawing.Point(-8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 20)
        Me.Label2.TabIndex = 250
        Me.Label2.Text = "Hasta Fecha"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(-8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 20)
        Me.Label1.TabIndex = 249
        Me.Label1.Text = "Desde Fecha"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(640, 49)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(88, 24)
        Me.cmdLimpiar.TabIndex = 257
        Me.cmdLimpiar.Text = "&Limpiar"
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(640, 24)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(88, 24)
        Me.cmdMostrar.TabIndex = 256
        Me.cmdMostrar.Text = "&Mostrar"
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(733, 427)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 258
        Me.BottomRightColor.Text = "ColorPicker1"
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
        Me.TopLeftColor.TabIndex = 259
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label8.Location = New System.Drawing.Point(248, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(296, 20)
        Me.Label8.TabIndex = 260
        Me.Label8.Text = "Label8"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label9.Location = New System.Drawing.Point(248, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(296, 20)
        Me.Label9.TabIndex = 261
        Me.Label9.Text = "Label9"
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(136, 48)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.TabIndex = 263
        Me.Fecha2.Text = "Fecha2"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(136, 24)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.TabIndex = 262
        Me.Fecha1.Text = "Fecha1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton3)
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton1)
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton2)
        Me.GroupBox1.Location = New System.Drawing.Point(224, 328)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 96)
        Me.GroupBox1.TabIndex = 264
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Modalidad"
        '
        'FlatRadioButton3
        '
        Me.FlatRadioButton3.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton3.Name = "FlatRadioButton3"
        Me.FlatRadioButton3.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton3.TabIndex = 2
        Me.FlatRadioButton3.Text = "Todos"
        '
        'FlatRadioButton1
        '
        Me.FlatRadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton1.Name = "FlatRadioButton1"
        Me.FlatRadioButton1.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton1.TabIndex = 0
        Me.FlatRadioButton1.Text = "Contado"
        '
        'FlatRadioButton2
        '
        Me.FlatRadioButton2.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton2.Name = "FlatRadioButton2"
        Me.FlatRadioButton2.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton2.TabIndex = 1
        Me.FlatRadioButton2.Text = "Credito"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Location = New System.Drawing.Point(136, 216)
        Me.TextBox1.MaxLength = 60
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(224, 20)
        Me.TextBox1.TabIndex = 266
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label10.Location = New System.Drawing.Point(-8, 216)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(136, 20)
        Me.Label10.TabIndex = 267
        Me.Label10.Text = "Usuario"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlatCheckBox2
        '
        Me.FlatCheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.FlatCheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FlatCheckBox2.Location = New System.Drawing.Point(560, 264)
        Me.FlatCheckBox2.Name = "FlatCheckBox2"
        Me.FlatCheckBox2.Size = New System.Drawing.Size(160, 24)
        Me.FlatCheckBox2.TabIndex = 268
        Me.FlatCheckBox2.Text = "Resumen"
        Me.FlatCheckBox2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label11.Location = New System.Drawing.Point(232, 264)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(240, 20)
        Me.Label11.TabIndex = 292
        Me.Label11.Text = "Label11"
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox8.Location = New System.Drawing.Point(136, 288)
        Me.TextBox8.MaxLength = 5
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(88, 20)
        Me.TextBox8.TabIndex = 287
        Me.TextBox8.Text = "TEXTBOX8"
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(136, 264)
        Me.TextBox7.MaxLength = 5
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(88, 20)
        Me.TextBox7.TabIndex = 286
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox6.Location = New System.Drawing.Point(136, 240)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(88, 20)
        Me.TextBox6.TabIndex = 285
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label12.Location = New System.Drawing.Point(232, 288)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(240, 20)
        Me.Label12.TabIndex = 291
        Me.Label12.Text = "Label12"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label13.Location = New System.Drawing.Point(8, 288)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 20)
        Me.Label13.TabIndex = 290
        Me.Label13.Text = "Hasta Turno"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label14.Location = New System.Drawing.Point(8, 264)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 20)
        Me.Label14.TabIndex = 289
        Me.Label14.Text = "Desde Turno"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label15.Location = New System.Drawing.Point(8, 240)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 20)
        Me.Label15.TabIndex = 288
        Me.Label15.Text = "Desde Caja"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton4)
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton5)
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton6)
        Me.GroupBox2.Location = New System.Drawing.Point(56, 328)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 96)
        Me.GroupBox2.TabIndex = 293
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tipo de Producto"
        '
        'FlatRadioButton4
        '
        Me.FlatRadioButton4.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton4.Name = "FlatRadioButton4"
        Me.FlatRadioButton4.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton4.TabIndex = 2
        Me.FlatRadioButton4.Text = "Todos"
        '
        'FlatRadioButton5
        '
        Me.FlatRadioButton5.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton5.Name = "FlatRadioButton5"
        Me.FlatRadioButton5.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton5.TabIndex = 0
        Me.FlatRadioButton5.Text = "Sólo Combustibles"
        '
        'FlatRadioButton6
        '
        Me.FlatRadioButton6.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton6.Name = "FlatRadioButton6"
        Me.FlatRadioButton6.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton6.TabIndex = 1
        Me.FlatRadioButton6.Text = "Otros Productos"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.FlatRadioButton10)
        Me.GroupBox3.Controls.Add(Me.FlatRadioButton9)
        Me.GroupBox3.Controls.Add(Me.FlatRadioButton7)
        Me.GroupBox3.Controls.Add(Me.FlatRadioButton8)
        Me.GroupBox3.Location = New System.Drawing.Point(560, 304)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(160, 120)
        Me.GroupBox3.TabIndex = 294
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ordenar"
        '
        'FlatRadioButton10
        '
        Me.FlatRadioButton10.Location = New System.Drawing.Point(8, 88)
        Me.FlatRadioButton10.Name = "FlatRadioButton10"
        Me.FlatRadioButton10.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton10.TabIndex = 3
        Me.FlatRadioButton10.Text = "Por Num. Factura"
        '
        'FlatRadioButton9
        '
        Me.FlatRadioButton9.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton9.Name = "FlatRadioButton9"
        Me.FlatRadioButton9.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton9.TabIndex = 2
        Me.FlatRadioButton9.Text = "Por Num. Orden"
        '
        'FlatRadioButton7
        '
        Me.FlatRadioButton7.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton7.Name = "FlatRadioButton7"
        Me.FlatRadioButton7.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton7.TabIndex = 0
        Me.FlatRadioButton7.Text = "Por Fecha"
        '
        'FlatRadioButton8
        '
        Me.FlatRadioButton8.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton8.Name = "FlatRadioButton8"
        Me.FlatRadioButton8.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton8.TabIndex = 1
        Me.FlatRadioButton8.Text = "Por Cliente"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox2.Location = New System.Drawing.Point(136, 144)
        Me.TextBox2.MaxLength = 5
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 296
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox9.Location = New System.Drawing.Point(136, 120)
        Me.TextBox9.MaxLength = 5
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.TabIndex = 295
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label16.Location = New System.Drawing.Point(-8, 144)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(136, 20)
        Me.Label16.TabIndex = 298
        Me.Label16.Text = "Hasta Cliente"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.Location = New System.Drawing.Point(-8, 120)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(136, 20)
        Me.Label17.TabIndex = 297
        Me.Label17.Text = "Desde Cliente"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label18.Location = New System.Drawing.Point(248, 144)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(296, 20)
        Me.Label18.TabIndex = 300
        Me.Label18.Text = "Label18"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label19.Location = New System.Drawing.Point(248, 120)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(296, 20)
        Me.Label19.TabIndex = 299
        Me.Label19.Text = "Label19"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton17)
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton11)
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton12)
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton13)
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton18)
        Me.GroupBox4.Controls.Add(Me.FlatRadioButton19)
        Me.GroupBox4.Location = New System.Drawing.Point(568, 88)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(160, 160)
        Me.GroupBox4.TabIndex = 301
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Opciones"
        '
        'FlatRadioButton17
        '
        Me.FlatRadioButton17.Location = New System.Drawing.Point(8, 136)
        Me.FlatRadioButton17.Name = "FlatRadioButton17"
        Me.FlatRadioButton17.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton17.TabIndex = 3
        Me.FlatRadioButton17.Text = "Todos"
        '
        'FlatRadioButton11
        '
        Me.FlatRadioButton11.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton11.Name = "FlatRadioButton11"
        Me.FlatRadioButton11.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton11.TabIndex = 2
        Me.FlatRadioButton11.Text = "Factura"
        '
        'FlatRadioButton12
        '
        Me.FlatRadioButton12.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton12.Name = "FlatRadioButton12"
        Me.FlatRadioButton12.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton12.TabIndex = 0
        Me.FlatRadioButton12.Text = "Contado Manual"
        '
        'FlatRadioButton13
        '
        Me.FlatRadioButton13.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton13.Name = "FlatRadioButton13"
        Me.FlatRadioButton13.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton13.TabIndex = 1
        Me.FlatRadioButton13.Text = "Tarjeta"
        '
        'FlatRadioButton18
        '
        Me.FlatRadioButton18.Location = New System.Drawing.Point(8, 88)
        Me.FlatRadioButton18.Name = "FlatRadioButton18"
        Me.FlatRadioButton18.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton18.TabIndex = 303
        Me.FlatRadioButton18.Text = "Expedicion"
        '
        'FlatRadioButton19
        '
        Me.FlatRadioButton19.Location = New System.Drawing.Point(8, 112)
        Me.FlatRadioButton19.Name = "FlatRadioButton19"
        Me.FlatRadioButton19.Size = New System.Drawing.Size(152, 24)
        Me.FlatRadioButton19.TabIndex = 303
        Me.FlatRadioButton19.Text = "Devolución"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.FlatRadioButton14)
        Me.GroupBox5.Controls.Add(Me.FlatRadioButton15)
        Me.GroupBox5.Controls.Add(Me.FlatRadioButton16)
        Me.GroupBox5.Location = New System.Drawing.Point(392, 328)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(160, 96)
        Me.GroupBox5.TabIndex = 302
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Estado Expedición"
        '
        'FlatRadioButton14
        '
        Me.FlatRadioButton14.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton14.Name = "FlatRadioButton14"
        Me.FlatRadioButton14.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton14.TabIndex = 2
        Me.FlatRadioButton14.Text = "Todos"
        '
        'FlatRadioButton15
        '
        Me.FlatRadioButton15.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton15.Name = "FlatRadioButton15"
        Me.FlatRadioButton15.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton15.TabIndex = 0
        Me.FlatRadioButton15.Text = "Pendientes"
        '
        'FlatRadioButton16
        '
        Me.FlatRadioButton16.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton16.Name = "FlatRadioButton16"
        Me.FlatRadioButton16.Size = New System.Drawing.Size(192, 24)
        Me.FlatRadioButton16.TabIndex = 1
        Me.FlatRadioButton16.Text = "Facturados"
        '
        'RangoControlFacturas
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 438)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.FlatCheckBox2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "RangoControlFacturas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Control de Facturas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
