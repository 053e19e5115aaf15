Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangoResumenVentasGeneral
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents tb_d_sucursal As System.Windows.Forms.TextBox
    Friend WithEvents tb_h_sucursal As System.Windows.Forms.TextBox
    Friend WithEvents tb_d_cliente As System.Windows.Forms.TextBox
    Friend WithEvents tb_h_cliente As System.Windows.Forms.TextBox
    Friend WithEvents tb_d_vendedor As System.Windows.Forms.TextBox
    Friend WithEvents tb_h_vendedor As System.Windows.Forms.TextBox
    Friend WithEvents tb_d_marca As System.Windows.Forms.TextBox
    Friend WithEvents tb_h_marca As System.Windows.Forms.TextBox
    Friend WithEvents tb_d_proveedor As System.Windows.Forms.TextBox
    Friend WithEvents tb_h_proveedor As System.Windows.Forms.TextBox
    Friend WithEvents lbl_h_sucursal As System.Windows.Forms.Label
    Friend WithEvents lbl_d_sucursal As System.Windows.Forms.Label
    Friend WithEvents lbl_h_cliente As System.Windows.Forms.Label
    Friend WithEvents lbl_d_cliente As System.Windows.Forms.Label
    Friend WithEvents lbl_h_vendedor As System.Windows.Forms.Label
    Friend WithEvents lbl_d_vendedor As System.Windows.Forms.Label
    Friend WithEvents lbl_d_proveedor As System.Windows.Forms.Label
    Friend WithEvents lbl_h_proveedor As System.Windows.Forms.Label
    Friend WithEvents lbl_d_marca As System.Windows.Forms.Label
    Friend WithEvents lbl_h_marca As System.Windows.Forms.Label
    Friend WithEvents panelProgreso As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents labelProgreso As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cb_vendedor As System.Windows.Forms.CheckBox
    Friend WithEvents cb_zona As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cliente As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.lbl_h_sucursal = New System.Windows.Forms.Label()
        Me.tb_d_sucursal = New System.Windows.Forms.TextBox()
        Me.tb_h_sucursal = New System.Windows.Forms.TextBox()
        Me.lbl_d_sucursal = New System.Windows.Forms.Label()
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.Fecha2 = New Fecha.Fecha()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tb_d_cliente = New System.Windows.Forms.TextBox()
        Me.tb_h_cliente = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_h_cliente = New System.Windows.Forms.Label()
        Me.lbl_d_cliente = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tb_d_vendedor = New System.Windows.Forms.TextBox()
        Me.tb_h_vendedor = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbl_h_vendedor = New System.Windows.Forms.Label()
        Me.lbl_d_vendedor = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.tb_d_marca = New System.Windows.Forms.TextBox()
        Me.tb_h_marca = New System.Windows.Forms.TextBox()
        Me.tb_d_proveedor = New System.Windows.Forms.TextBox()
        Me.tb_h_proveedor = New System.Windows.Forms.TextBox()
        Me.lbl_d_proveedor = New System.Windows.Forms.Label()
        Me.lbl_h_proveedor = New System.Windows.Forms.Label()
        Me.lbl_d_marca = New System.Windows.Forms.Label()
        Me.lbl_h_marca = New System.Windows.Forms.Label()
        Me.panelProgreso = New System.Windows.Forms.Panel()
        Me.labelProgreso = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cb_cliente = New System.Windows.Forms.CheckBox()
        Me.cb_zona = New System.Windows.Forms.CheckBox()
        Me.cb_vendedor = New System.Windows.Forms.CheckBox()
        Me.panelProgreso.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(641, 48)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
        Me.cmdLimpiar.TabIndex = 1
        Me.cmdLimpiar.Text = "&Limpiar"
        '
        'lbl_h_sucursal
        '
        Me.lbl_h_sucursal.BackColor = System.Drawing.Color.Transparent
        Me.lbl_h_sucursal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_h_sucursal.Location = New System.Drawing.Point(256, 48)
        Me.lbl_h_sucursal.Name = "lbl_h_sucursal"
        Me.lbl_h_sucursal.Size = New System.Drawing.Size(496, 20)
        Me.lbl_h_sucursal.TabIndex = 22
        Me.lbl_h_sucursal.Text = "Label30"
        Me.lbl_h_sucursal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tb_d_sucursal
        '
        Me.tb_d_sucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_d_sucursal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_d_sucursal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_d_sucursal.Location = New System.Drawing.Point(168, 24)
        Me.tb_d_sucursal.MaxLength = 10
        Me.tb_d_sucursal.Name = "tb_d_sucursal"
        Me.tb_d_sucursal.Size = New System.Drawing.Size(70, 20)
        Me.tb_d_sucursal.TabIndex = 7
        Me.tb_d_sucursal.Text = "TEXTBOX1"
        '
        'tb_h_sucursal
        '
        Me.tb_h_sucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_h_sucursal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_h_sucursal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_h_sucursal.Location = New System.Drawing.Point(168, 48)
        Me.tb_h_sucursal.MaxLength = 10
        Me.tb_h_sucursal.Name = "tb_h_sucursal"
        Me.tb_h_sucursal.Size = New System.Drawing.Size(70, 20)
        Me.tb_h_sucursal.TabIndex = 8
        Me.tb_h_sucursal.Text = "TEXTBOX2"
        '
        'lbl_d_sucursal
        '
        Me.lbl_d_sucursal.BackColor = System.Drawing.Color.Transparent
        Me.lbl_d_sucursal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_d_sucursal.Location = New System.Drawing.Point(256, 24)
        Me.lbl_d_sucursal.Name = "lbl_d_sucursal"
        Me.lbl_d_sucursal.Size = New System.Drawing.Size(496, 20)
        Me.lbl_d_sucursal.TabIndex = 27
        Me.lbl_d_sucursal.Text = "Label18"
        Me.lbl_d_sucursal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(0, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Desde Sucursal"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(741, 342)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 5
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label8.Location = New System.Drawing.Point(0, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 20)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Desde Fecha"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(641, 24)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
        Me.cmdMostrar.TabIndex = 0
        Me.cmdMostrar.Text = "&Mostrar"
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(168, 192)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.TabIndex = 16
        Me.Fecha2.Text = "Fecha2"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(168, 168)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.TabIndex = 15
        Me.Fecha1.Text = "Fecha1"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Location = New System.Drawing.Point(0, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 20)
        Me.Label6.TabIndex = 270
        Me.Label6.Text = "Hasta Sucursal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label11.Location = New System.Drawing.Point(0, 192)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 20)
        Me.Label11.TabIndex = 273
        Me.Label11.Text = "Hasta Fecha"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Location = New System.Drawing.Point(0, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.TabIndex = 308
        Me.Label2.Text = "Hasta Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_d_cliente
        '
        Me.tb_d_cliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_d_cliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_d_cliente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_d_cliente.Location = New System.Drawing.Point(168, 72)
        Me.tb_d_cliente.MaxLength = 10
        Me.tb_d_cliente.Name = "tb_d_cliente"
        Me.tb_d_cliente.Size = New System.Drawing.Size(104, 20)
        Me.tb_d_cliente.TabIndex = 11
        Me.tb_d_cliente.Text = "TEXTBOX3"
        '
        'tb_h_cliente
        '
        Me.tb_h_cliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_h_cliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_h_cliente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_h_cliente.Location = New System.Drawing.Point(168, 96)
        Me.tb_h_cliente.MaxLength = 10
        Me.tb_h_cliente.Name = "tb_h_cliente"
        Me.tb_h_cliente.Size = New System.Drawing.Size(104, 20)
        Me.tb_h_cliente.TabIndex = 12
        Me.tb_h_cliente.Text = "TEXTBOX4"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(0, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 20)
        Me.Label3.TabIndex = 305
        Me.Label3.Text = "Desde Cliente"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_h_cliente
        '
        Me.lbl_h_cliente.BackColor = System.Drawing.Color.Transparent
        Me.lbl_h_cliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_h_cliente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_h_cliente.Location = New System.Drawing.Point(280, 96)
        Me.lbl_h_cliente.Name = "lbl_h_cliente"
        Me.lbl_h_cliente.Size = New System.Drawing.Size(496, 20)
        Me.lbl_h_cliente.TabIndex = 306
        Me.lbl_h_cliente.Text = "Label5"
        Me.lbl_h_cliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_d_cliente
        '
        Me.lbl_d_cliente.BackColor = System.Drawing.Color.Transparent
        Me.lbl_d_cliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_d_cliente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_d_cliente.Location = New System.Drawing.Point(280, 72)
        Me.lbl_d_cliente.Name = "lbl_d_cliente"
        Me.lbl_d_cliente.Size = New System.Drawing.Size(496, 20)
        Me.lbl_d_cliente.TabIndex = 307
        Me.lbl_d_cliente.Text = "Label7"
        Me.lbl_d_cliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label9.Location = New System.Drawing.Point(0, 144)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 20)
        Me.Label9.TabIndex = 314
        Me.Label9.Text = "Hasta Vendedor"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_d_vendedor
        '
        Me.tb_d_vendedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_d_vendedor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_d_vendedor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_d_vendedor.Location = New System.Drawing.Point(168, 120)
        Me.tb_d_vendedor.MaxLength = 5
        Me.tb_d_vendedor.Name = "tb_d_vendedor"
        Me.tb_d_vendedor.Size = New System.Drawing.Size(72, 20)
        Me.tb_d_vendedor.TabIndex = 13
        Me.tb_d_vendedor.Text = "TEXTBOX5"
        '
        'tb_h_vendedor
        '
        Me.tb_h_vendedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_h_vendedor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_h_vendedor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_h_vendedor.Location = New System.Drawing.Point(168, 144)
        Me.tb_h_vendedor.MaxLength = 5
        Me.tb_h_vendedor.Name = "tb_h_vendedor"
        Me.tb_h_vendedor.Size = New System.Drawing.Size(72, 20)
        Me.tb_h_vendedor.TabIndex = 14
        Me.tb_h_vendedor.Text = "TEXTBOX6"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label13.Location = New System.Drawing.Point(0, 120)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 20)
        Me.Label13.TabIndex = 311
        Me.Label13.Text = "Desde Vendedor"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_h_vendedor
        '
        Me.lbl_h_vendedor.BackColor = System.Drawing.Color.Transparent
        Me.lbl_h_vendedor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_h_vendedor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_h_vendedor.Location = New System.Drawing.Point(256, 144)
        Me.lbl_h_vendedor.Name = "lbl_h_vendedor"
        Me.lbl_h_vendedor.Size = New System.Drawing.Size(496, 20)
        Me.lbl_h_vendedor.TabIndex = 312
        Me.lbl_h_vendedor.Text = "Label14"
        Me.lbl_h_vendedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_d_vendedor
        '
        Me.lbl_d_vendedor.BackColor = System.Drawing.Color.Transparent
        Me.lbl_d_vendedor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_d_vendedor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_d_vendedor.Location = New System.Drawing.Point(256, 120)
        Me.lbl_d_vendedor.Name = "lbl_d_vendedor"
        Me.lbl_d_vendedor.Size = New System.Drawing.Size(496, 20)
        Me.lbl_d_vendedor.TabIndex = 313
        Me.lbl_d_vendedor.Text = "Label15"
        Me.lbl_d_vendedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label16.Location = New System.Drawing.Point(0, 216)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 20)
        Me.Label16.TabIndex = 315
        Me.Label16.Text = "Desde Marca"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.Location = New System.Drawing.Point(0, 240)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(160, 20)
        Me.Label17.TabIndex = 316
        Me.Label17.Text = "Hasta Marca"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label19.Location = New System.Drawing.Point(0, 264)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(160, 20)
        Me.Label19.TabIndex = 317
        Me.Label19.Text = "Desde Proveedor"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label20.Location = New System.Drawing.Point(0, 288)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(160, 20)
        Me.Label20.TabIndex = 318
        Me.Label20.Text = "Hasta Proveedor"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tb_d_marca
        '
        Me.tb_d_marca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_d_marca.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_d_marca.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_d_marca.Location = New System.Drawing.Point(168, 216)
        Me.tb_d_marca.MaxLength = 5
        Me.tb_d_marca.Name = "tb_d_marca"
        Me.tb_d_marca.Size = New System.Drawing.Size(72, 20)
        Me.tb_d_marca.TabIndex = 319
        Me.tb_d_marca.Text = "TEXTBOX9"
        '
        'tb_h_marca
        '
        Me.tb_h_marca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_h_marca.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_h_marca.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_h_marca.Location = New System.Drawing.Point(168, 240)
        Me.tb_h_marca.MaxLength = 5
        Me.tb_h_marca.Name = "tb_h_marca"
        Me.tb_h_marca.Size = New System.Drawing.Size(72, 20)
        Me.tb_h_marca.TabIndex = 320
        Me.tb_h_marca.Text = "TEXTBOX10"
        '
        'tb_d_proveedor
        '
        Me.tb_d_proveedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_d_proveedor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_d_proveedor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_d_proveedor.Location = New System.Drawing.Point(168, 264)
        Me.tb_d_proveedor.MaxLength = 5
        Me.tb_d_proveedor.Name = "tb_d_proveedor"
        Me.tb_d_proveedor.Size = New System.Drawing.Size(72, 20)
        Me.tb_d_proveedor.TabIndex = 321
        Me.tb_d_proveedor.Text = "TEXTBOX11"
        '
        'tb_h_proveedor
        '
        Me.tb_h_proveedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_h_proveedor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tb_h_proveedor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_h_proveedor.Location = New System.Drawing.Point(168, 288)
        Me.tb_h_proveedor.MaxLength = 5
        Me.tb_h_proveedor.Name = "tb_h_proveedor"
        Me.tb_h_proveedor.Size = New System.Drawing.Size(72, 20)
        Me.tb_h_proveedor.TabIndex = 322
        Me.tb_h_proveedor.Text = "TEXTBOX12"
        '
        'lbl_d_proveedor
        '
        Me.lbl_d_proveedor.BackColor = System.Drawing.Color.Transparent
        Me.lbl_d_proveedor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_d_proveedor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_d_proveedor.Location = New System.Drawing.Point(256, 264)
        Me.lbl_d_proveedor.Name = "lbl_d_proveedor"
        Me.lbl_d_proveedor.Size = New System.Drawing.Size(384, 20)
        Me.lbl_d_proveedor.TabIndex = 323
        Me.lbl_d_proveedor.Text = "Label22"
        Me.lbl_d_proveedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_h_proveedor
        '
        Me.lbl_h_proveedor.BackColor = System.Drawing.Color.Transparent
        Me.lbl_h_proveedor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_h_proveedor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_h_proveedor.Location = New System.Drawing.Point(256, 288)
        Me.lbl_h_proveedor.Name = "lbl_h_proveedor"
        Me.lbl_h_proveedor.Size = New System.Drawing.Size(384, 20)
        Me.lbl_h_proveedor.TabIndex = 324
        Me.lbl_h_proveedor.Text = "Label23"
        Me.lbl_h_proveedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_d_marca
        '
        Me.lbl_d_marca.BackColor = System.Drawing.Color.Transparent
        Me.lbl_d_marca.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_d_marca.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_d_marca.Location = New System.Drawing.Point(256, 216)
        Me.lbl_d_marca.Name = "lbl_d_marca"
        Me.lbl_d_marca.Size = New System.Drawing.Size(384, 20)
        Me.lbl_d_marca.TabIndex = 325
        Me.lbl_d_marca.Text = "Label24"
        Me.lbl_d_marca.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_h_marca
        '
        Me.lbl_h_marca.BackColor = System.Drawing.Color.Transparent
        Me.lbl_h_marca.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_h_marca.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_h_marca.Location = New System.Drawing.Point(256, 240)
        Me.lbl_h_marca.Name = "lbl_h_marca"
        Me.lbl_h_marca.Size = New System.Drawing.Size(384, 20)
        Me.lbl_h_marca.TabIndex = 326
        Me.lbl_h_marca.Text = "Label25"
        Me.lbl_h_marca.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelProgreso
        '
        Me.panelProgreso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelProgreso.Controls.Add(Me.labelProgreso)
        Me.panelProgreso.Controls.Add(Me.ProgressBar1)
        Me.panelProgreso.Controls.Add(Me.Label4)
        Me.panelProgreso.Cursor = System.Windows.Forms.Cursors.No
        Me.panelProgreso.Location = New System.Drawing.Point(184, 96)
        Me.panelProgreso.Name = "panelProgreso"
        Me.panelProgreso.Size = New System.Drawing.Size(376, 128)
        Me.panelProgreso.TabIndex = 327
        Me.panelProgreso.Visible = False
        '
        'labelProgreso
        '
        Me.labelProgreso.Location = New System.Drawing.Point(32, 48)
        Me.labelProgreso.Name = "labelProgreso"
        Me.labelProgreso.Size = New System.Drawing.Size(304, 23)
        Me.labelProgreso.TabIndex = 2
        Me.labelProgreso.Text = "labelProgreso"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(24, 80)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(320, 23)
        Me.ProgressBar1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(32, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(256, 24)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Generando planilla, por favor espere..."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cb_cliente)
        Me.GroupBox1.Controls.Add(Me.cb_zona)
        Me.GroupBox1.Controls.Add(Me.cb_vendedor)
        Me.GroupBox1.Location = New System.Drawing.Point(616, 96)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(120, 104)
        Me.GroupBox1.TabIndex = 328
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Agrupar por"
        '
        'cb_cliente
        '
        Me.cb_cliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cb_cliente.Location = New System.Drawing.Point(8, 72)
        Me.cb_cliente.Name = "cb_cliente"
        Me.cb_cliente.TabIndex = 2
        Me.cb_cliente.Text = "Cliente"
        '
        'cb_zona
        '
        Me.cb_zona.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cb_zona.Location = New System.Drawing.Point(8, 48)
        Me.cb_zona.Name = "cb_zona"
        Me.cb_zona.TabIndex = 1
        Me.cb_zona.Text = "Zona"
        '
        'cb_vendedor
        '
        Me.cb_vendedor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cb_vendedor.Location = New System.Drawing.Point(8, 24)
        Me.cb_vendedor.Name = "cb_vendedor"
        Me.cb_vendedor.TabIndex = 0
        Me.cb_vendedor.Text = "Vendedor"
        '
        'RangoResumenVentasGeneral
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 353)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.panelProgreso)
        Me.Controls.Add(Me.lbl_h_marca)
        Me.Controls.Add(Me.lbl_d_marca)
        Me.Controls.Add(Me.lbl_h_proveedor)
        Me.Controls.Add(Me.lbl_d_proveedor)
        Me.Controls.Add(Me.tb_h_proveedor)
        Me.Controls.Add(Me.tb_d_proveedor)
        Me.Controls.Add(Me.tb_h_marca)
        Me.Controls.Add(Me.tb_d_marca)
        Me.Controls.Add(Me.tb_d_vendedor)
        Me.Controls.Add(Me.tb_h_vendedor)
        Me.Controls.Add(Me.tb_d_cliente)
        Me.Controls.Add(Me.tb_h_cliente)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.tb_d_sucursal)
        Me.Controls.Add(Me.tb_h_sucursal)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lbl_h_vendedor)
        Me.Controls.Add(Me.lbl_d_vendedor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbl_h_cliente)
        Me.Controls.Add(Me.lbl_d_cliente)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lbl_h_sucursal)
        Me.Controls.Add(Me.lbl_d_sucursal)
        Me.KeyPreview = True
        Me.Name = "RangoResumenVentasGeneral"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resumen de Ventas General"
        Me.panelProgreso.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
