Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form
#Region " Codigo generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PedidoResposicion))
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.dgDetalle = New System.Windows.Forms.DataGrid
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.cmdBuscarCodigo = New System.Windows.Forms.Button
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.FlatCheckBox2 = New vbWindowsUI.FlatCheckBox
        Me.FlatCheckBox1 = New vbWindowsUI.FlatCheckBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtFocus = New System.Windows.Forms.TextBox
        Me.Borrar1 = New System.Windows.Forms.PictureBox
        Me.Borrar2 = New System.Windows.Forms.PictureBox
        Me.Volcar1 = New System.Windows.Forms.PictureBox
        Me.Volcar2 = New System.Windows.Forms.PictureBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda16 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label23 = New System.Windows.Forms.Label
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda23 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda25 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda27 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda28 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda29 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda30 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda31 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda32 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda33 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda34 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda35 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda36 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda37 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda38 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda39 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda40 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda41 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda42 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TxtMoneda43 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda44 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.dgVencimientos = New System.Windows.Forms.DataGrid
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.Label31 = New System.Windows.Forms.Label
        Me.TxtMoneda45 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda46 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda47 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda48 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda49 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda50 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda51 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda52 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda53 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda54 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda55 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda56 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda57 = New TxtMoneda.TxtMoneda(Me.components)
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.TxtMoneda58 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda59 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda60 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda61 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label32 = New System.Windows.Forms.Label
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgVencimientos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(104, 32)
        Me.TextBox1.MaxLength = 5
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 536
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(216, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 23)
        Me.Label2.TabIndex = 538
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(216, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 23)
        Me.Label4.TabIndex = 541
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdGrabar.Location = New System.Drawing.Point(1000, 64)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(96, 23)
        Me.cmdGrabar.TabIndex = 544
        Me.cmdGrabar.Text = " Grabar"
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(856, 416)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 549
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancelar.Location = New System.Drawing.Point(1000, 88)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(96, 23)
        Me.cmdCancelar.TabIndex = 550
        Me.cmdCancelar.Text = "Cancelar"
        '
        'dgDetalle
        '
        Me.dgDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.BackgroundColor = System.Drawing.Color.Silver
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgDetalle.CaptionBackColor = System.Drawing.Color.LightGray
        Me.dgDetalle.CaptionForeColor = System.Drawing.Color.Black
        Me.dgDetalle.CaptionText = "Detalle"
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(16, 264)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(952, 240)
        Me.dgDetalle.TabIndex = 551
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.PaleTurquoise
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 13)
        Me.TopLeftColor.TabIndex = 552
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(1085, 502)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 13)
        Me.BottomRightColor.TabIndex = 553
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(976, 480)
        Me.TxtMoneda2.MaxLength = 19
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda2.TabIndex = 554
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'CheckBox5
        '
        Me.CheckBox5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox5.Location = New System.Drawing.Point(976, 400)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(112, 24)
        Me.CheckBox5.TabIndex = 555
        Me.CheckBox5.Text = "CheckBox5"
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(1032, 464)
        Me.TextBox5.MaxLength = 10
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(56, 20)
        Me.TextBox5.TabIndex = 558
        Me.TextBox5.Text = "TEXTBOX5"
        Me.TextBox5.Visible = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNuevo.Location = New System.Drawing.Point(1000, 16)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(96, 23)
        Me.cmdNuevo.TabIndex = 568
        Me.cmdNuevo.Text = "&Nuevo"
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdModificar.Location = New System.Drawing.Point(1000, 40)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(96, 23)
        Me.cmdModificar.TabIndex = 570
        Me.cmdModificar.Text = "Modificar"
        '
        'cmdBuscarCodigo
        '
        Me.cmdBuscarCodigo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscarCodigo.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarCodigo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscarCodigo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBuscarCodigo.Location = New System.Drawing.Point(1000, 136)
        Me.cmdBuscarCodigo.Name = "cmdBuscarCodigo"
        Me.cmdBuscarCodigo.Size = New System.Drawing.Size(96, 23)
        Me.cmdBuscarCodigo.TabIndex = 575
        Me.cmdBuscarCodigo.Text = "Buscar"
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminar.Location = New System.Drawing.Point(1000, 112)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(96, 23)
        Me.cmdEliminar.TabIndex = 573
        Me.cmdEliminar.Text = "Eliminar"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Button1.Location = New System.Drawing.Point(1000, 160)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 23)
        Me.Button1.TabIndex = 576
        Me.Button1.Text = "Imprimir"
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(104, 56)
        Me.TextBox7.MaxLength = 10
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.TabIndex = 578
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(-32, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(128, 23)
        Me.Label14.TabIndex = 577
        Me.Label14.Text = "Label14"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.FlatCheckBox2)
        Me.Panel3.Controls.Add(Me.FlatCheckBox1)
        Me.Panel3.Location = New System.Drawing.Point(976, 336)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(112, 48)
        Me.Panel3.TabIndex = 586
        '
        'FlatCheckBox2
        '
        Me.FlatCheckBox2.Location = New System.Drawing.Point(8, 28)
        Me.FlatCheckBox2.Name = "FlatCheckBox2"
        Me.FlatCheckBox2.Size = New System.Drawing.Size(120, 16)
        Me.FlatCheckBox2.TabIndex = 418
        Me.FlatCheckBox2.Text = "Desmarcar todos"
        '
        'FlatCheckBox1
        '
        Me.FlatCheckBox1.Location = New System.Drawing.Point(8, 4)
        Me.FlatCheckBox1.Name = "FlatCheckBox1"
        Me.FlatCheckBox1.Size = New System.Drawing.Size(120, 16)
        Me.FlatCheckBox1.TabIndex = 417
        Me.FlatCheckBox1.Text = "Marcar todos"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(16, 96)
        Me.TextBox3.MaxLength = 25
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 587
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(984, 456)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 23)
        Me.Label7.TabIndex = 559
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Location = New System.Drawing.Point(120, 96)
        Me.TextBox4.MaxLength = 10
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(304, 20)
        Me.TextBox4.TabIndex = 588
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(176, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 24)
        Me.Label5.TabIndex = 603
        Me.Label5.Text = "San Gerardo"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(232, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 24)
        Me.Label6.TabIndex = 604
        Me.Label6.Text = "Toledo"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(288, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 24)
        Me.Label8.TabIndex = 605
        Me.Label8.Text = "Matriz"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(352, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 24)
        Me.Label9.TabIndex = 606
        Me.Label9.Text = "Mcal L"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(400, 120)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 24)
        Me.Label10.TabIndex = 607
        Me.Label10.Text = "Perpetuo"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(456, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 24)
        Me.Label11.TabIndex = 608
        Me.Label11.Text = "Centro"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(504, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 24)
        Me.Label12.TabIndex = 609
        Me.Label12.Text = "Fdo d M"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(560, 120)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 24)
        Me.Label13.TabIndex = 610
        Me.Label13.Text = "Aquidaban"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(624, 120)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 24)
        Me.Label15.TabIndex = 611
        Me.Label15.Text = "Maxi II"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(680, 120)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 24)
        Me.Label16.TabIndex = 612
        Me.Label16.Text = "Hospital"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(736, 120)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 24)
        Me.Label17.TabIndex = 613
        Me.Label17.Text = "Viva Vida"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(792, 112)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 32)
        Me.Label18.TabIndex = 614
        Me.Label18.Text = "Diaz de Vivar"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(16, 80)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 16)
        Me.Label19.TabIndex = 615
        Me.Label19.Text = "Codigo"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(120, 80)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 16)
        Me.Label20.TabIndex = 616
        Me.Label20.Text = "Descripcion"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(8, 264)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(160, 20)
        Me.txtFocus.TabIndex = 617
        Me.txtFocus.Text = "txtFocus"
        '
        'Borrar1
        '
        Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
        Me.Borrar1.Location = New System.Drawing.Point(976, 304)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 25)
        Me.Borrar1.TabIndex = 620
        Me.Borrar1.TabStop = False
        '
        'Borrar2
        '
        Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(976, 304)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 25)
        Me.Borrar2.TabIndex = 621
        Me.Borrar2.TabStop = False
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(976, 280)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 618
        Me.Volcar1.TabStop = False
        '
        'Volcar2
        '
        Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(976, 280)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 25)
        Me.Volcar2.TabIndex = 619
        Me.Volcar2.TabStop = False
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(104, 8)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.TabIndex = 622
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(24, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 23)
        Me.Label21.TabIndex = 623
        Me.Label21.Text = "Proveedor*"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(-16, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 23)
        Me.Label1.TabIndex = 537
        Me.Label1.Text = "TipoComprobante*"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(208, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(240, 23)
        Me.Label22.TabIndex = 624
        Me.Label22.Text = "Label22"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox1
        '
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Location = New System.Drawing.Point(448, 0)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(80, 24)
        Me.CheckBox1.TabIndex = 625
        Me.CheckBox1.Text = "CheckBox1"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(1032, 432)
        Me.TextBox2.MaxLength = 10
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(40, 20)
        Me.TextBox2.TabIndex = 626
        Me.TextBox2.Text = "TEXTBOX2"
        Me.TextBox2.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(984, 432)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 23)
        Me.Label3.TabIndex = 627
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Visible = False
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(176, 240)
        Me.TxtMoneda4.MaxLength = 19
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda4.TabIndex = 630
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(232, 240)
        Me.TxtMoneda5.MaxLength = 19
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda5.TabIndex = 631
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(288, 240)
        Me.TxtMoneda6.MaxLength = 19
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda6.TabIndex = 632
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Location = New System.Drawing.Point(344, 240)
        Me.TxtMoneda7.MaxLength = 19
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda7.TabIndex = 633
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Location = New System.Drawing.Point(400, 240)
        Me.TxtMoneda8.MaxLength = 19
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda8.TabIndex = 634
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Location = New System.Drawing.Point(456, 240)
        Me.TxtMoneda9.MaxLength = 19
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda9.TabIndex = 635
        Me.TxtMoneda9.Text = "TxtMoneda9"
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.Location = New System.Drawing.Point(512, 240)
        Me.TxtMoneda10.MaxLength = 19
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda10.TabIndex = 636
        Me.TxtMoneda10.Text = "TxtMoneda10"
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Location = New System.Drawing.Point(568, 240)
        Me.TxtMoneda11.MaxLength = 19
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda11.TabIndex = 637
        Me.TxtMoneda11.Text = "TxtMoneda11"
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Location = New System.Drawing.Point(624, 240)
        Me.TxtMoneda12.MaxLength = 19
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda12.TabIndex = 638
        Me.TxtMoneda12.Text = "TxtMoneda12"
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda13.Location = New System.Drawing.Point(680, 240)
        Me.TxtMoneda13.MaxLength = 19
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda13.TabIndex = 639
        Me.TxtMoneda13.Text = "TxtMoneda13"
        Me.TxtMoneda13.TxtMonedaBase = "0"
        Me.TxtMoneda13.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.Location = New System.Drawing.Point(736, 240)
        Me.TxtMoneda14.MaxLength = 19
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda14.TabIndex = 640
        Me.TxtMoneda14.Text = "TxtMoneda14"
        Me.TxtMoneda14.TxtMonedaBase = "0"
        Me.TxtMoneda14.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(792, 240)
        Me.TxtMoneda15.MaxLength = 19
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda15.TabIndex = 641
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda16
        '
        Me.TxtMoneda16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda16.Location = New System.Drawing.Point(904, 240)
        Me.TxtMoneda16.MaxLength = 19
        Me.TxtMoneda16.Name = "TxtMoneda16"
        Me.TxtMoneda16.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda16.TabIndex = 644
        Me.TxtMoneda16.Text = "TxtMoneda16"
        Me.TxtMoneda16.TxtMonedaBase = "0"
        Me.TxtMoneda16.TxtMonedaDecimales = Nothing
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(904, 120)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(56, 24)
        Me.Label23.TabIndex = 645
        Me.Label23.Text = "Total "
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda17.Location = New System.Drawing.Point(904, 144)
        Me.TxtMoneda17.MaxLength = 19
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda17.TabIndex = 656
        Me.TxtMoneda17.Text = "TxtMoneda17"
        Me.TxtMoneda17.TxtMonedaBase = "0"
        Me.TxtMoneda17.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(792, 144)
        Me.TxtMoneda18.MaxLength = 19
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda18.TabIndex = 655
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda19.Location = New System.Drawing.Point(736, 144)
        Me.TxtMoneda19.MaxLength = 19
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda19.TabIndex = 654
        Me.TxtMoneda19.Text = "TxtMoneda19"
        Me.TxtMoneda19.TxtMonedaBase = "0"
        Me.TxtMoneda19.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda20
        '
        Me.TxtMoneda20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda20.Location = New System.Drawing.Point(680, 144)
        Me.TxtMoneda20.MaxLength = 19
        Me.TxtMoneda20.Name = "TxtMoneda20"
        Me.TxtMoneda20.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda20.TabIndex = 653
        Me.TxtMoneda20.Text = "TxtMoneda20"
        Me.TxtMoneda20.TxtMonedaBase = "0"
        Me.TxtMoneda20.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda21
        '
        Me.TxtMoneda21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda21.Location = New System.Drawing.Point(624, 144)
        Me.TxtMoneda21.MaxLength = 19
        Me.TxtMoneda21.Name = "TxtMoneda21"
        Me.TxtMoneda21.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda21.TabIndex = 652
        Me.TxtMoneda21.Text = "TxtMoneda21"
        Me.TxtMoneda21.TxtMonedaBase = "0"
        Me.TxtMoneda21.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda22
        '
        Me.TxtMoneda22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda22.Location = New System.Drawing.Point(568, 144)
        Me.TxtMoneda22.MaxLength = 19
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda22.TabIndex = 651
        Me.TxtMoneda22.Text = "TxtMoneda22"
        Me.TxtMoneda22.TxtMonedaBase = "0"
        Me.TxtMoneda22.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda23
        '
        Me.TxtMoneda23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda23.Location = New System.Drawing.Point(512, 144)
        Me.TxtMoneda23.MaxLength = 19
        Me.TxtMoneda23.Name = "TxtMoneda23"
        Me.TxtMoneda23.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda23.TabIndex = 650
        Me.TxtMoneda23.Text = "TxtMoneda23"
        Me.TxtMoneda23.TxtMonedaBase = "0"
        Me.TxtMoneda23.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda24.Location = New System.Drawing.Point(456, 144)
        Me.TxtMoneda24.MaxLength = 19
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda24.TabIndex = 649
        Me.TxtMoneda24.Text = "TxtMoneda24"
        Me.TxtMoneda24.TxtMonedaBase = "0"
        Me.TxtMoneda24.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda25
        '
        Me.TxtMoneda25.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda25.Location = New System.Drawing.Point(400, 144)
        Me.TxtMoneda25.MaxLength = 19
        Me.TxtMoneda25.Name = "TxtMoneda25"
        Me.TxtMoneda25.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda25.TabIndex = 648
        Me.TxtMoneda25.Text = "TxtMoneda25"
        Me.TxtMoneda25.TxtMonedaBase = "0"
        Me.TxtMoneda25.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda26
        '
        Me.TxtMoneda26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda26.Location = New System.Drawing.Point(344, 144)
        Me.TxtMoneda26.MaxLength = 19
        Me.TxtMoneda26.Name = "TxtMoneda26"
        Me.TxtMoneda26.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda26.TabIndex = 647
        Me.TxtMoneda26.Text = "TxtMoneda26"
        Me.TxtMoneda26.TxtMonedaBase = "0"
        Me.TxtMoneda26.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda27
        '
        Me.TxtMoneda27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda27.Location = New System.Drawing.Point(288, 144)
        Me.TxtMoneda27.MaxLength = 19
        Me.TxtMoneda27.Name = "TxtMoneda27"
        Me.TxtMoneda27.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda27.TabIndex = 646
        Me.TxtMoneda27.Text = "TxtMoneda27"
        Me.TxtMoneda27.TxtMonedaBase = "0"
        Me.TxtMoneda27.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda28
        '
        Me.TxtMoneda28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda28.Location = New System.Drawing.Point(232, 144)
        Me.TxtMoneda28.MaxLength = 19
        Me.TxtMoneda28.Name = "TxtMoneda28"
        Me.TxtMoneda28.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda28.TabIndex = 671
        Me.TxtMoneda28.Text = "TxtMoneda28"
        Me.TxtMoneda28.TxtMonedaBase = "0"
        Me.TxtMoneda28.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda29
        '
        Me.TxtMoneda29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda29.Location = New System.Drawing.Point(176, 144)
        Me.TxtMoneda29.MaxLength = 19
        Me.TxtMoneda29.Name = "TxtMoneda29"
        Me.TxtMoneda29.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda29.TabIndex = 670
        Me.TxtMoneda29.Text = "TxtMoneda29"
        Me.TxtMoneda29.TxtMonedaBase = "0"
        Me.TxtMoneda29.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda30
        '
        Me.TxtMoneda30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda30.Location = New System.Drawing.Point(904, 176)
        Me.TxtMoneda30.MaxLength = 19
        Me.TxtMoneda30.Name = "TxtMoneda30"
        Me.TxtMoneda30.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda30.TabIndex = 669
        Me.TxtMoneda30.Text = "TxtMoneda30"
        Me.TxtMoneda30.TxtMonedaBase = "0"
        Me.TxtMoneda30.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda31
        '
        Me.TxtMoneda31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda31.Location = New System.Drawing.Point(792, 176)
        Me.TxtMoneda31.MaxLength = 19
        Me.TxtMoneda31.Name = "TxtMoneda31"
        Me.TxtMoneda31.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda31.TabIndex = 668
        Me.TxtMoneda31.Text = "TxtMoneda31"
        Me.TxtMoneda31.TxtMonedaBase = "0"
        Me.TxtMoneda31.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda32
        '
        Me.TxtMoneda32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda32.Location = New System.Drawing.Point(736, 176)
        Me.TxtMoneda32.MaxLength = 19
        Me.TxtMoneda32.Name = "TxtMoneda32"
        Me.TxtMoneda32.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda32.TabIndex = 667
        Me.TxtMoneda32.Text = "TxtMoneda32"
        Me.TxtMoneda32.TxtMonedaBase = "0"
        Me.TxtMoneda32.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda33
        '
        Me.TxtMoneda33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda33.Location = New System.Drawing.Point(680, 176)
        Me.TxtMoneda33.MaxLength = 19
        Me.TxtMoneda33.Name = "TxtMoneda33"
        Me.TxtMoneda33.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda33.TabIndex = 666
        Me.TxtMoneda33.Text = "TxtMoneda33"
        Me.TxtMoneda33.TxtMonedaBase = "0"
        Me.TxtMoneda33.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda34
        '
        Me.TxtMoneda34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda34.Location = New System.Drawing.Point(624, 176)
        Me.TxtMoneda34.MaxLength = 19
        Me.TxtMoneda34.Name = "TxtMoneda34"
        Me.TxtMoneda34.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda34.TabIndex = 665
        Me.TxtMoneda34.Text = "TxtMoneda34"
        Me.TxtMoneda34.TxtMonedaBase = "0"
        Me.TxtMoneda34.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda35
        '
        Me.TxtMoneda35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda35.Location = New System.Drawing.Point(568, 176)
        Me.TxtMoneda35.MaxLength = 19
        Me.TxtMoneda35.Name = "TxtMoneda35"
        Me.TxtMoneda35.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda35.TabIndex = 664
        Me.TxtMoneda35.Text = "TxtMoneda35"
        Me.TxtMoneda35.TxtMonedaBase = "0"
        Me.TxtMoneda35.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda36
        '
        Me.TxtMoneda36.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda36.Location = New System.Drawing.Point(512, 176)
        Me.TxtMoneda36.MaxLength = 19
        Me.TxtMoneda36.Name = "TxtMoneda36"
        Me.TxtMoneda36.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda36.TabIndex = 663
        Me.TxtMoneda36.Text = "TxtMoneda36"
        Me.TxtMoneda36.TxtMonedaBase = "0"
        Me.TxtMoneda36.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda37
        '
        Me.TxtMoneda37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda37.Location = New System.Drawing.Point(456, 176)
        Me.TxtMoneda37.MaxLength = 19
        Me.TxtMoneda37.Name = "TxtMoneda37"
        Me.TxtMoneda37.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda37.TabIndex = 662
        Me.TxtMoneda37.Text = "TxtMoneda37"
        Me.TxtMoneda37.TxtMonedaBase = "0"
        Me.TxtMoneda37.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda38
        '
        Me.TxtMoneda38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda38.Location = New System.Drawing.Point(400, 176)
        Me.TxtMoneda38.MaxLength = 19
        Me.TxtMoneda38.Name = "TxtMoneda38"
        Me.TxtMoneda38.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda38.TabIndex = 661
        Me.TxtMoneda38.Text = "TxtMoneda38"
        Me.TxtMoneda38.TxtMonedaBase = "0"
        Me.TxtMoneda38.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda39
        '
        Me.TxtMoneda39.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda39.Location = New System.Drawing.Point(344, 176)
        Me.TxtMoneda39.MaxLength = 19
        Me.TxtMoneda39.Name = "TxtMoneda39"
        Me.TxtMoneda39.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda39.TabIndex = 660
        Me.TxtMoneda39.Text = "TxtMoneda39"
        Me.TxtMoneda39.TxtMonedaBase = "0"
        Me.TxtMoneda39.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda40
        '
        Me.TxtMoneda40.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda40.Location = New System.Drawing.Point(288, 176)
        Me.TxtMoneda40.MaxLength = 19
        Me.TxtMoneda40.Name = "TxtMoneda40"
        Me.TxtMoneda40.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda40.TabIndex = 659
        Me.TxtMoneda40.Text = "TxtMoneda40"
        Me.TxtMoneda40.TxtMonedaBase = "0"
        Me.TxtMoneda40.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda41
        '
        Me.TxtMoneda41.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda41.Location = New System.Drawing.Point(232, 176)
        Me.TxtMoneda41.MaxLength = 19
        Me.TxtMoneda41.Name = "TxtMoneda41"
        Me.TxtMoneda41.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda41.TabIndex = 674
        Me.TxtMoneda41.Text = "TxtMoneda41"
        Me.TxtMoneda41.TxtMonedaBase = "0"
        Me.TxtMoneda41.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda42
        '
        Me.TxtMoneda42.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda42.Location = New System.Drawing.Point(176, 176)
        Me.TxtMoneda42.MaxLength = 19
        Me.TxtMoneda42.Name = "TxtMoneda42"
        Me.TxtMoneda42.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda42.TabIndex = 675
        Me.TxtMoneda42.Text = "TxtMoneda42"
        Me.TxtMoneda42.TxtMonedaBase = "0"
        Me.TxtMoneda42.TxtMonedaDecimales = Nothing
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(128, 144)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(48, 16)
        Me.Label24.TabIndex = 676
        Me.Label24.Text = "Venta"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label25
        '
        Me.Label25.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(128, 176)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 16)
        Me.Label25.TabIndex = 677
        Me.Label25.Text = "Stock"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(128, 240)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(48, 16)
        Me.Label26.TabIndex = 678
        Me.Label26.Text = "Pedido"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtMoneda1)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda3)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Location = New System.Drawing.Point(440, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(136, 80)
        Me.GroupBox1.TabIndex = 679
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Deposito"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(64, 16)
        Me.TxtMoneda1.MaxLength = 19
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(64, 20)
        Me.TxtMoneda1.TabIndex = 680
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(64, 48)
        Me.TxtMoneda3.MaxLength = 19
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(64, 20)
        Me.TxtMoneda3.TabIndex = 681
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(16, 48)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(48, 16)
        Me.Label27.TabIndex = 679
        Me.Label27.Text = "Stock"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(16, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(48, 16)
        Me.Label28.TabIndex = 678
        Me.Label28.Text = "Compra"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtMoneda43)
        Me.GroupBox2.Controls.Add(Me.TxtMoneda44)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Location = New System.Drawing.Point(584, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(136, 80)
        Me.GroupBox2.TabIndex = 682
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Canje"
        '
        'TxtMoneda43
        '
        Me.TxtMoneda43.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda43.Location = New System.Drawing.Point(64, 16)
        Me.TxtMoneda43.MaxLength = 19
        Me.TxtMoneda43.Name = "TxtMoneda43"
        Me.TxtMoneda43.Size = New System.Drawing.Size(64, 20)
        Me.TxtMoneda43.TabIndex = 680
        Me.TxtMoneda43.Text = "TxtMoneda43"
        Me.TxtMoneda43.TxtMonedaBase = "0"
        Me.TxtMoneda43.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda44
        '
        Me.TxtMoneda44.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda44.Location = New System.Drawing.Point(64, 48)
        Me.TxtMoneda44.MaxLength = 19
        Me.TxtMoneda44.Name = "TxtMoneda44"
        Me.TxtMoneda44.Size = New System.Drawing.Size(64, 20)
        Me.TxtMoneda44.TabIndex = 681
        Me.TxtMoneda44.Text = "TxtMoneda44"
        Me.TxtMoneda44.TxtMonedaBase = "0"
        Me.TxtMoneda44.TxtMonedaDecimales = Nothing
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(16, 48)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(48, 16)
        Me.Label29.TabIndex = 679
        Me.Label29.Text = "Canje"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label30
        '
        Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(8, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(56, 16)
        Me.Label30.TabIndex = 678
        Me.Label30.Text = "Enviados"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'dgVencimientos
        '
        Me.dgVencimientos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgVencimientos.BackgroundColor = System.Drawing.Color.Silver
        Me.dgVencimientos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgVencimientos.CaptionBackColor = System.Drawing.Color.LightGray
        Me.dgVencimientos.CaptionForeColor = System.Drawing.Color.Black
        Me.dgVencimientos.CaptionText = "Vencimientos"
        Me.dgVencimientos.DataMember = ""
        Me.dgVencimientos.FlatMode = True
        Me.dgVencimientos.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgVencimientos.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgVencimientos.Location = New System.Drawing.Point(648, 0)
        Me.dgVencimientos.Name = "dgVencimientos"
        Me.dgVencimientos.PreferredColumnWidth = 9
        Me.dgVencimientos.Size = New System.Drawing.Size(336, 112)
        Me.dgVencimientos.TabIndex = 683
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.Location = New System.Drawing.Point(976, 224)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(100, 16)
        Me.LinkLabel1.TabIndex = 684
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Agregar Dif"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel2.Location = New System.Drawing.Point(976, 240)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(100, 16)
        Me.LinkLabel2.TabIndex = 685
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Limpiar linea"
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(128, 208)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 16)
        Me.Label31.TabIndex = 699
        Me.Label31.Text = "Saldo"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TxtMoneda45
        '
        Me.TxtMoneda45.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda45.Location = New System.Drawing.Point(904, 208)
        Me.TxtMoneda45.MaxLength = 19
        Me.TxtMoneda45.Name = "TxtMoneda45"
        Me.TxtMoneda45.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda45.TabIndex = 698
        Me.TxtMoneda45.Text = "TxtMoneda45"
        Me.TxtMoneda45.TxtMonedaBase = "0"
        Me.TxtMoneda45.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda46
        '
        Me.TxtMoneda46.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda46.Location = New System.Drawing.Point(792, 208)
        Me.TxtMoneda46.MaxLength = 19
        Me.TxtMoneda46.Name = "TxtMoneda46"
        Me.TxtMoneda46.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda46.TabIndex = 697
        Me.TxtMoneda46.Text = "TxtMoneda46"
        Me.TxtMoneda46.TxtMonedaBase = "0"
        Me.TxtMoneda46.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda47
        '
        Me.TxtMoneda47.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda47.Location = New System.Drawing.Point(736, 208)
        Me.TxtMoneda47.MaxLength = 19
        Me.TxtMoneda47.Name = "TxtMoneda47"
        Me.TxtMoneda47.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda47.TabIndex = 696
        Me.TxtMoneda47.Text = "TxtMoneda47"
        Me.TxtMoneda47.TxtMonedaBase = "0"
        Me.TxtMoneda47.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda48
        '
        Me.TxtMoneda48.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda48.Location = New System.Drawing.Point(680, 208)
        Me.TxtMoneda48.MaxLength = 19
        Me.TxtMoneda48.Name = "TxtMoneda48"
        Me.TxtMoneda48.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda48.TabIndex = 695
        Me.TxtMoneda48.Text = "TxtMoneda48"
        Me.TxtMoneda48.TxtMonedaBase = "0"
        Me.TxtMoneda48.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda49
        '
        Me.TxtMoneda49.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda49.Location = New System.Drawing.Point(624, 208)
        Me.TxtMoneda49.MaxLength = 19
        Me.TxtMoneda49.Name = "TxtMoneda49"
        Me.TxtMoneda49.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda49.TabIndex = 694
        Me.TxtMoneda49.Text = "TxtMoneda49"
        Me.TxtMoneda49.TxtMonedaBase = "0"
        Me.TxtMoneda49.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda50
        '
        Me.TxtMoneda50.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda50.Location = New System.Drawing.Point(568, 208)
        Me.TxtMoneda50.MaxLength = 19
        Me.TxtMoneda50.Name = "TxtMoneda50"
        Me.TxtMoneda50.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda50.TabIndex = 693
        Me.TxtMoneda50.Text = "TxtMoneda50"
        Me.TxtMoneda50.TxtMonedaBase = "0"
        Me.TxtMoneda50.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda51
        '
        Me.TxtMoneda51.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda51.Location = New System.Drawing.Point(512, 208)
        Me.TxtMoneda51.MaxLength = 19
        Me.TxtMoneda51.Name = "TxtMoneda51"
        Me.TxtMoneda51.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda51.TabIndex = 692
        Me.TxtMoneda51.Text = "TxtMoneda51"
        Me.TxtMoneda51.TxtMonedaBase = "0"
        Me.TxtMoneda51.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda52
        '
        Me.TxtMoneda52.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda52.Location = New System.Drawing.Point(456, 208)
        Me.TxtMoneda52.MaxLength = 19
        Me.TxtMoneda52.Name = "TxtMoneda52"
        Me.TxtMoneda52.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda52.TabIndex = 691
        Me.TxtMoneda52.Text = "TxtMoneda52"
        Me.TxtMoneda52.TxtMonedaBase = "0"
        Me.TxtMoneda52.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda53
        '
        Me.TxtMoneda53.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda53.Location = New System.Drawing.Point(400, 208)
        Me.TxtMoneda53.MaxLength = 19
        Me.TxtMoneda53.Name = "TxtMoneda53"
        Me.TxtMoneda53.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda53.TabIndex = 690
        Me.TxtMoneda53.Text = "TxtMoneda53"
        Me.TxtMoneda53.TxtMonedaBase = "0"
        Me.TxtMoneda53.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda54
        '
        Me.TxtMoneda54.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda54.Location = New System.Drawing.Point(344, 208)
        Me.TxtMoneda54.MaxLength = 19
        Me.TxtMoneda54.Name = "TxtMoneda54"
        Me.TxtMoneda54.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda54.TabIndex = 689
        Me.TxtMoneda54.Text = "TxtMoneda54"
        Me.TxtMoneda54.TxtMonedaBase = "0"
        Me.TxtMoneda54.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda55
        '
        Me.TxtMoneda55.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda55.Location = New System.Drawing.Point(288, 208)
        Me.TxtMoneda55.MaxLength = 19
        Me.TxtMoneda55.Name = "TxtMoneda55"
        Me.TxtMoneda55.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda55.TabIndex = 688
        Me.TxtMoneda55.Text = "TxtMoneda55"
        Me.TxtMoneda55.TxtMonedaBase = "0"
        Me.TxtMoneda55.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda56
        '
        Me.TxtMoneda56.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda56.Location = New System.Drawing.Point(232, 208)
        Me.TxtMoneda56.MaxLength = 19
        Me.TxtMoneda56.Name = "TxtMoneda56"
        Me.TxtMoneda56.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda56.TabIndex = 687
        Me.TxtMoneda56.Text = "TxtMoneda56"
        Me.TxtMoneda56.TxtMonedaBase = "0"
        Me.TxtMoneda56.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda57
        '
        Me.TxtMoneda57.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda57.Location = New System.Drawing.Point(176, 208)
        Me.TxtMoneda57.MaxLength = 19
        Me.TxtMoneda57.Name = "TxtMoneda57"
        Me.TxtMoneda57.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda57.TabIndex = 686
        Me.TxtMoneda57.Text = "TxtMoneda57"
        Me.TxtMoneda57.TxtMonedaBase = "0"
        Me.TxtMoneda57.TxtMonedaDecimales = Nothing
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel3.Location = New System.Drawing.Point(976, 256)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(100, 16)
        Me.LinkLabel3.TabIndex = 700
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Agregar Saldo"
        '
        'TxtMoneda58
        '
        Me.TxtMoneda58.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda58.Location = New System.Drawing.Point(848, 208)
        Me.TxtMoneda58.MaxLength = 19
        Me.TxtMoneda58.Name = "TxtMoneda58"
        Me.TxtMoneda58.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda58.TabIndex = 705
        Me.TxtMoneda58.Text = "TxtMoneda58"
        Me.TxtMoneda58.TxtMonedaBase = "0"
        Me.TxtMoneda58.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda59
        '
        Me.TxtMoneda59.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda59.Location = New System.Drawing.Point(848, 176)
        Me.TxtMoneda59.MaxLength = 19
        Me.TxtMoneda59.Name = "TxtMoneda59"
        Me.TxtMoneda59.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda59.TabIndex = 704
        Me.TxtMoneda59.Text = "TxtMoneda59"
        Me.TxtMoneda59.TxtMonedaBase = "0"
        Me.TxtMoneda59.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda60
        '
        Me.TxtMoneda60.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda60.Location = New System.Drawing.Point(848, 144)
        Me.TxtMoneda60.MaxLength = 19
        Me.TxtMoneda60.Name = "TxtMoneda60"
        Me.TxtMoneda60.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda60.TabIndex = 703
        Me.TxtMoneda60.Text = "TxtMoneda60"
        Me.TxtMoneda60.TxtMonedaBase = "0"
        Me.TxtMoneda60.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda61
        '
        Me.TxtMoneda61.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda61.Location = New System.Drawing.Point(848, 240)
        Me.TxtMoneda61.MaxLength = 19
        Me.TxtMoneda61.Name = "TxtMoneda61"
        Me.TxtMoneda61.Size = New System.Drawing.Size(56, 20)
        Me.TxtMoneda61.TabIndex = 701
        Me.TxtMoneda61.Text = "TxtMoneda61"
        Me.TxtMoneda61.TxtMonedaBase = "0"
        Me.TxtMoneda61.TxtMonedaDecimales = Nothing
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(848, 112)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(48, 32)
        Me.Label32.TabIndex = 702
        Me.Label32.Text = "IPS"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'PedidoResposicion
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1096, 513)
        Me.Controls.Add(Me.TxtMoneda59)
        Me.Controls.Add(Me.TxtMoneda58)
        Me.Controls.Add(Me.TxtMoneda60)
        Me.Controls.Add(Me.TxtMoneda61)
        Me.Controls.Add(Me.TxtMoneda45)
        Me.Controls.Add(Me.TxtMoneda46)
        Me.Controls.Add(Me.TxtMoneda47)
        Me.Controls.Add(Me.TxtMoneda48)
        Me.Controls.Add(Me.TxtMoneda49)
        Me.Controls.Add(Me.TxtMoneda50)
        Me.Controls.Add(Me.TxtMoneda51)
        Me.Controls.Add(Me.TxtMoneda52)
        Me.Controls.Add(Me.TxtMoneda53)
        Me.Controls.Add(Me.TxtMoneda54)
        Me.Controls.Add(Me.TxtMoneda55)
        Me.Controls.Add(Me.TxtMoneda56)
        Me.Controls.Add(Me.TxtMoneda57)
        Me.Controls.Add(Me.TxtMoneda42)
        Me.Controls.Add(Me.TxtMoneda41)
        Me.Controls.Add(Me.TxtMoneda28)
        Me.Controls.Add(Me.TxtMoneda29)
        Me.Controls.Add(Me.TxtMoneda30)
        Me.Controls.Add(Me.TxtMoneda31)
        Me.Controls.Add(Me.TxtMoneda32)
        Me.Controls.Add(Me.TxtMoneda33)
        Me.Controls.Add(Me.TxtMoneda34)
        Me.Controls.Add(Me.TxtMoneda35)
        Me.Controls.Add(Me.TxtMoneda36)
        Me.Controls.Add(Me.TxtMoneda37)
        Me.Controls.Add(Me.TxtMoneda38)
        Me.Controls.Add(Me.TxtMoneda39)
        Me.Controls.Add(Me.TxtMoneda40)
        Me.Controls.Add(Me.TxtMoneda17)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.TxtMoneda20)
        Me.Controls.Add(Me.TxtMoneda21)
        Me.Controls.Add(Me.TxtMoneda22)
        Me.Controls.Add(Me.TxtMoneda23)
        Me.Controls.Add(Me.TxtMoneda24)
        Me.Controls.Add(Me.TxtMoneda25)
        Me.Controls.Add(Me.TxtMoneda26)
        Me.Controls.Add(Me.TxtMoneda27)
        Me.Controls.Add(Me.TxtMoneda16)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TxtMoneda14)
        Me.Controls.Add(Me.TxtMoneda13)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.TxtMoneda11)
        Me.Controls.Add(Me.TxtMoneda10)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.dgVencimientos)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdBuscarCodigo)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "PedidoResposicion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modificar Pedido Reposicion"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgVencimientos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
