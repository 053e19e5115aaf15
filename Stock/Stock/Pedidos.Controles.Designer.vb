Option Strict Off
Option Explicit On
Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Pedidos
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Pedidos))
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.TextBox3 = New System.Windows.Forms.TextBox
		Me.TextBox4 = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label38 = New System.Windows.Forms.Label
		Me.Label42 = New System.Windows.Forms.Label
		Me.TextBox24 = New System.Windows.Forms.TextBox
		Me.Label43 = New System.Windows.Forms.Label
		Me.Label39 = New System.Windows.Forms.Label
		Me.TxtMoneda30 = New TxtMoneda.TxtMoneda(Me.components)
		Me.Label30 = New System.Windows.Forms.Label
		Me.TxtMoneda29 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda28 = New TxtMoneda.TxtMoneda(Me.components)
		Me.Label37 = New System.Windows.Forms.Label
		Me.TextBox21 = New System.Windows.Forms.TextBox
		Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.TextBox19 = New System.Windows.Forms.TextBox
		Me.TextBox6 = New System.Windows.Forms.TextBox
		Me.Label21 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.TextBox2 = New System.Windows.Forms.TextBox
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.TextBox18 = New System.Windows.Forms.TextBox
		Me.Label33 = New System.Windows.Forms.Label
		Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TextBox17 = New System.Windows.Forms.TextBox
		Me.Label32 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
		Me.Label28 = New System.Windows.Forms.Label
		Me.TextBox7 = New System.Windows.Forms.TextBox
		Me.Label29 = New System.Windows.Forms.Label
		Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.TextBox10 = New System.Windows.Forms.TextBox
		Me.TextBox9 = New System.Windows.Forms.TextBox
		Me.Volcar2 = New System.Windows.Forms.PictureBox
		Me.Volcar1 = New System.Windows.Forms.PictureBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.Borrar2 = New System.Windows.Forms.PictureBox
		Me.Borrar1 = New System.Windows.Forms.PictureBox
		Me.dgDetalle = New System.Windows.Forms.DataGrid
		Me.TxtMonedaTemp3 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMonedaTemp2 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMonedaTemp = New TxtMoneda.TxtMoneda(Me.components)
		Me.TextBox11 = New System.Windows.Forms.TextBox
		Me.TextBox12 = New System.Windows.Forms.TextBox
		Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TextBox16 = New System.Windows.Forms.TextBox
		Me.TextBox15 = New System.Windows.Forms.TextBox
		Me.Label31 = New System.Windows.Forms.Label
		Me.txtFocus = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.TextBox14 = New System.Windows.Forms.TextBox
		Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
		Me.GroupBox4 = New System.Windows.Forms.GroupBox
		Me.RadioButton2 = New System.Windows.Forms.RadioButton
		Me.RadioButton1 = New System.Windows.Forms.RadioButton
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
		Me.WinPopup1 = New WinPopup.WinPopup
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdEliminar = New System.Windows.Forms.Button
		Me.cmdNuevo = New System.Windows.Forms.Button
		Me.cmdPrimero = New System.Windows.Forms.Button
		Me.cmdBuscar = New System.Windows.Forms.Button
		Me.cmdCancelar = New System.Windows.Forms.Button
		Me.cmdGrabar = New System.Windows.Forms.Button
		Me.cmdUltimo = New System.Windows.Forms.Button
		Me.cmdSiguiente = New System.Windows.Forms.Button
		Me.cmdAnterior = New System.Windows.Forms.Button
		Me.cmdModificar = New System.Windows.Forms.Button
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.Label50 = New System.Windows.Forms.Label
		Me.Fecha1 = New Fecha.Fecha
		Me.Label7 = New System.Windows.Forms.Label
		Me.TxtMoneda31 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda35 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TextBox35 = New System.Windows.Forms.TextBox
		Me.TextBox36 = New System.Windows.Forms.TextBox
		Me.TextBox5 = New System.Windows.Forms.TextBox
		Me.Label72 = New System.Windows.Forms.Label
		CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox4.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'TextBox1
		'
		Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox1.Location = New System.Drawing.Point(16, 368)
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(104, 20)
		Me.TextBox1.TabIndex = 0
		Me.TextBox1.Text = "TextBox1"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(0, 56)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(128, 20)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "tipo comprobante"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(0, 80)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(128, 20)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "numero"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox3
		'
		Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox3.Location = New System.Drawing.Point(136, 56)
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.Size = New System.Drawing.Size(64, 20)
		Me.TextBox3.TabIndex = 4
		Me.TextBox3.Text = "TEXTBOX3"
		'
		'TextBox4
		'
		Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBox4.ForeColor = System.Drawing.Color.IndianRed
		Me.TextBox4.Location = New System.Drawing.Point(136, 80)
		Me.TextBox4.MaxLength = 20
		Me.TextBox4.Name = "TextBox4"
		Me.TextBox4.ReadOnly = True
		Me.TextBox4.Size = New System.Drawing.Size(96, 26)
		Me.TextBox4.TabIndex = 5
		Me.TextBox4.Text = "TEXTBOX4"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Location = New System.Drawing.Point(0, 112)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(128, 23)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "fecha"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Location = New System.Drawing.Point(0, 232)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(128, 23)
		Me.Label6.TabIndex = 11
		Me.Label6.Text = "Label6"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label12
		'
		Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Location = New System.Drawing.Point(725, 264)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(99, 23)
		Me.Label12.TabIndex = 442
		Me.Label12.Text = "Exenta"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label11
		'
		Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Location = New System.Drawing.Point(620, 264)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(99, 23)
		Me.Label11.TabIndex = 441
		Me.Label11.Text = "Precio"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label38
		'
		Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label38.BackColor = System.Drawing.Color.Transparent
		Me.Label38.Location = New System.Drawing.Point(524, 264)
		Me.Label38.Name = "Label38"
		Me.Label38.Size = New System.Drawing.Size(91, 23)
		Me.Label38.TabIndex = 504
		Me.Label38.Text = "%Com."
		Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label42
		'
		Me.Label42.BackColor = System.Drawing.Color.Transparent
		Me.Label42.Location = New System.Drawing.Point(14, 405)
		Me.Label42.Name = "Label42"
		Me.Label42.Size = New System.Drawing.Size(128, 20)
		Me.Label42.TabIndex = 512
		Me.Label42.Text = "Condición de pago"
		Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox24
		'
		Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox24.Location = New System.Drawing.Point(150, 405)
		Me.TextBox24.Name = "TextBox24"
		Me.TextBox24.Size = New System.Drawing.Size(64, 20)
		Me.TextBox24.TabIndex = 9
		Me.TextBox24.Text = "TEXTBOX24"
		'
		'Label43
		'
		Me.Label43.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label43.BackColor = System.Drawing.Color.Transparent
		Me.Label43.Location = New System.Drawing.Point(194, 414)
		Me.Label43.Name = "Label43"
		Me.Label43.Size = New System.Drawing.Size(657, 20)
		Me.Label43.TabIndex = 513
		Me.Label43.Text = "Label43"
		Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label39
		'
		Me.Label39.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label39.BackColor = System.Drawing.Color.Transparent
		Me.Label39.Location = New System.Drawing.Point(392, 232)
		Me.Label39.Name = "Label39"
		Me.Label39.Size = New System.Drawing.Size(481, 23)
		Me.Label39.TabIndex = 507
		Me.Label39.Text = "Label39"
		Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtMoneda30
		'
		Me.TxtMoneda30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda30.Location = New System.Drawing.Point(518, 288)
		Me.TxtMoneda30.MaxLength = 3
		Me.TxtMoneda30.Name = "TxtMoneda30"
		Me.TxtMoneda30.Size = New System.Drawing.Size(97, 20)
		Me.TxtMoneda30.TabIndex = 17
		Me.TxtMoneda30.Text = "TxtMoneda30"
		Me.TxtMoneda30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda30.TxtMonedaBase = "0"
		Me.TxtMoneda30.TxtMonedaDecimales = Nothing
		'
		'Label30
		'
		Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label30.BackColor = System.Drawing.Color.Transparent
		Me.Label30.Location = New System.Drawing.Point(428, 264)
		Me.Label30.Name = "Label30"
		Me.Label30.Size = New System.Drawing.Size(91, 23)
		Me.Label30.TabIndex = 505
		Me.Label30.Text = "%Desc."
		Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TxtMoneda29
		'
		Me.TxtMoneda29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda29.Location = New System.Drawing.Point(445, 288)
		Me.TxtMoneda29.MaxLength = 3
		Me.TxtMoneda29.Name = "TxtMoneda29"
		Me.TxtMoneda29.Size = New System.Drawing.Size(74, 20)
		Me.TxtMoneda29.TabIndex = 16
		Me.TxtMoneda29.Text = "TxtMoneda29"
		Me.TxtMoneda29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda29.TxtMonedaBase = "0"
		Me.TxtMoneda29.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda28
		'
		Me.TxtMoneda28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda28.Location = New System.Drawing.Point(128, 464)
		Me.TxtMoneda28.Name = "TxtMoneda28"
		Me.TxtMoneda28.Size = New System.Drawing.Size(88, 20)
		Me.TxtMoneda28.TabIndex = 502
		Me.TxtMoneda28.Text = "TxtMoneda28"
		Me.TxtMoneda28.TxtMonedaBase = "0"
		Me.TxtMoneda28.TxtMonedaDecimales = Nothing
		'
		'Label37
		'
		Me.Label37.BackColor = System.Drawing.Color.Transparent
		Me.Label37.Location = New System.Drawing.Point(216, 232)
		Me.Label37.Name = "Label37"
		Me.Label37.Size = New System.Drawing.Size(80, 23)
		Me.Label37.TabIndex = 501
		Me.Label37.Text = "Lista de Precio"
		Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox21
		'
		Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox21.Location = New System.Drawing.Point(304, 232)
		Me.TextBox21.Name = "TextBox21"
		Me.TextBox21.ReadOnly = True
		Me.TextBox21.Size = New System.Drawing.Size(80, 20)
		Me.TextBox21.TabIndex = 13
		Me.TextBox21.Text = "TEXTBOX21"
		'
		'TopLeftColor
		'
		Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
		Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
		Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
		Me.TopLeftColor.Name = "TopLeftColor"
		Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
		Me.TopLeftColor.TabIndex = 2
		Me.TopLeftColor.Text = "ColorPicker1"
		Me.TopLeftColor.TextDisplayed = False
		'
		'TextBox19
		'
		Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox19.Location = New System.Drawing.Point(224, 344)
		Me.TextBox19.Name = "TextBox19"
		Me.TextBox19.Size = New System.Drawing.Size(88, 20)
		Me.TextBox19.TabIndex = 495
		Me.TextBox19.Text = "TEXTBOX19"
		'
		'TextBox6
		'
		Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox6.Location = New System.Drawing.Point(136, 208)
		Me.TextBox6.Name = "TextBox6"
		Me.TextBox6.Size = New System.Drawing.Size(64, 20)
		Me.TextBox6.TabIndex = 11
		Me.TextBox6.Text = "TEXTBOX6"
		'
		'Label21
		'
		Me.Label21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label21.BackColor = System.Drawing.Color.Transparent
		Me.Label21.Location = New System.Drawing.Point(216, 208)
		Me.Label21.Name = "Label21"
		Me.Label21.Size = New System.Drawing.Size(657, 20)
		Me.Label21.TabIndex = 494
		Me.Label21.Text = "Label21"
		Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(0, 160)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(128, 23)
		Me.Label1.TabIndex = 460
		Me.Label1.Text = "cliente"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox2
		'
		Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox2.Location = New System.Drawing.Point(136, 160)
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(96, 20)
		Me.TextBox2.TabIndex = 8
		Me.TextBox2.Text = "TEXTBOX2"
		'
		'Label19
		'
		Me.Label19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label19.BackColor = System.Drawing.Color.Transparent
		Me.Label19.Location = New System.Drawing.Point(248, 160)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(413, 23)
		Me.Label19.TabIndex = 35
		Me.Label19.Text = "Label19"
		'
		'Label34
		'
		Me.Label34.BackColor = System.Drawing.Color.Transparent
		Me.Label34.Location = New System.Drawing.Point(0, 184)
		Me.Label34.Name = "Label34"
		Me.Label34.Size = New System.Drawing.Size(128, 23)
		Me.Label34.TabIndex = 491
		Me.Label34.Text = "direccion de envio"
		Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox18
		'
		Me.TextBox18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox18.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox18.Location = New System.Drawing.Point(136, 184)
		Me.TextBox18.Name = "TextBox18"
		Me.TextBox18.Size = New System.Drawing.Size(737, 20)
		Me.TextBox18.TabIndex = 10
		Me.TextBox18.Text = "TEXTBOX18"
		'
		'Label33
		'
		Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label33.BackColor = System.Drawing.Color.Transparent
		Me.Label33.Location = New System.Drawing.Point(185, 520)
		Me.Label33.Name = "Label33"
		Me.Label33.Size = New System.Drawing.Size(136, 23)
		Me.Label33.TabIndex = 487
		Me.Label33.Text = "Cantidad Total"
		Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TxtMoneda26
		'
		Me.TxtMoneda26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMoneda26.Location = New System.Drawing.Point(326, 520)
		Me.TxtMoneda26.Name = "TxtMoneda26"
		Me.TxtMoneda26.ReadOnly = True
		Me.TxtMoneda26.Size = New System.Drawing.Size(97, 20)
		Me.TxtMoneda26.TabIndex = 486
		Me.TxtMoneda26.Text = "TxtMoneda26"
		Me.TxtMoneda26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda26.TxtMonedaBase = "0"
		Me.TxtMoneda26.TxtMonedaDecimales = Nothing
		'
		'TextBox17
		'
		Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox17.Location = New System.Drawing.Point(136, 32)
		Me.TextBox17.Name = "TextBox17"
		Me.TextBox17.Size = New System.Drawing.Size(64, 20)
		Me.TextBox17.TabIndex = 3
		Me.TextBox17.Text = "TEXTBOX17"
		'
		'Label32
		'
		Me.Label32.BackColor = System.Drawing.Color.Transparent
		Me.Label32.Location = New System.Drawing.Point(0, 32)
		Me.Label32.Name = "Label32"
		Me.Label32.Size = New System.Drawing.Size(128, 23)
		Me.Label32.TabIndex = 482
		Me.Label32.Text = "Sucursal"
		Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label13
		'
		Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Location = New System.Drawing.Point(831, 264)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(98, 23)
		Me.Label13.TabIndex = 443
		Me.Label13.Text = "Gravada"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TxtMoneda21
		'
		Me.TxtMoneda21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda21.Location = New System.Drawing.Point(128, 440)
		Me.TxtMoneda21.Name = "TxtMoneda21"
		Me.TxtMoneda21.Size = New System.Drawing.Size(88, 20)
		Me.TxtMoneda21.TabIndex = 472
		Me.TxtMoneda21.Text = "TxtMoneda21"
		Me.TxtMoneda21.TxtMonedaBase = "0"
		Me.TxtMoneda21.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda20
		'
		Me.TxtMoneda20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda20.Location = New System.Drawing.Point(128, 416)
		Me.TxtMoneda20.Name = "TxtMoneda20"
		Me.TxtMoneda20.Size = New System.Drawing.Size(88, 20)
		Me.TxtMoneda20.TabIndex = 471
		Me.TxtMoneda20.Text = "TxtMoneda20"
		Me.TxtMoneda20.TxtMonedaBase = "0"
		Me.TxtMoneda20.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda19
		'
		Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda19.Location = New System.Drawing.Point(128, 392)
		Me.TxtMoneda19.Name = "TxtMoneda19"
		Me.TxtMoneda19.Size = New System.Drawing.Size(88, 20)
		Me.TxtMoneda19.TabIndex = 470
		Me.TxtMoneda19.Text = "TxtMoneda19"
		Me.TxtMoneda19.TxtMonedaBase = "0"
		Me.TxtMoneda19.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda18
		'
		Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda18.Location = New System.Drawing.Point(128, 368)
		Me.TxtMoneda18.Name = "TxtMoneda18"
		Me.TxtMoneda18.Size = New System.Drawing.Size(88, 20)
		Me.TxtMoneda18.TabIndex = 466
		Me.TxtMoneda18.Text = "TxtMoneda18"
		Me.TxtMoneda18.TxtMonedaBase = "0"
		Me.TxtMoneda18.TxtMonedaDecimales = Nothing
		'
		'Label28
		'
		Me.Label28.BackColor = System.Drawing.Color.Transparent
		Me.Label28.Location = New System.Drawing.Point(0, 136)
		Me.Label28.Name = "Label28"
		Me.Label28.Size = New System.Drawing.Size(128, 20)
		Me.Label28.TabIndex = 458
		Me.Label28.Text = "vendedor"
		Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox7
		'
		Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox7.Location = New System.Drawing.Point(136, 136)
		Me.TextBox7.Name = "TextBox7"
		Me.TextBox7.Size = New System.Drawing.Size(64, 20)
		Me.TextBox7.TabIndex = 7
		Me.TextBox7.Text = "TEXTBOX7"
		'
		'Label29
		'
		Me.Label29.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label29.BackColor = System.Drawing.Color.Transparent
		Me.Label29.Location = New System.Drawing.Point(216, 136)
		Me.Label29.Name = "Label29"
		Me.Label29.Size = New System.Drawing.Size(657, 20)
		Me.Label29.TabIndex = 459
		Me.Label29.Text = "Label29"
		Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtMoneda15
		'
		Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda15.Location = New System.Drawing.Point(16, 344)
		Me.TxtMoneda15.Name = "TxtMoneda15"
		Me.TxtMoneda15.Size = New System.Drawing.Size(104, 20)
		Me.TxtMoneda15.TabIndex = 456
		Me.TxtMoneda15.Text = "TxtMoneda15"
		Me.TxtMoneda15.TxtMonedaBase = "0"
		Me.TxtMoneda15.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda8
		'
		Me.TxtMoneda8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMoneda8.Location = New System.Drawing.Point(823, 520)
		Me.TxtMoneda8.Name = "TxtMoneda8"
		Me.TxtMoneda8.ReadOnly = True
		Me.TxtMoneda8.Size = New System.Drawing.Size(106, 20)
		Me.TxtMoneda8.TabIndex = 455
		Me.TxtMoneda8.Text = "TxtMoneda8"
		Me.TxtMoneda8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda8.TxtMonedaBase = "0"
		Me.TxtMoneda8.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda7
		'
		Me.TxtMoneda7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMoneda7.Location = New System.Drawing.Point(718, 520)
		Me.TxtMoneda7.Name = "TxtMoneda7"
		Me.TxtMoneda7.ReadOnly = True
		Me.TxtMoneda7.Size = New System.Drawing.Size(106, 20)
		Me.TxtMoneda7.TabIndex = 454
		Me.TxtMoneda7.Text = "TxtMoneda7"
		Me.TxtMoneda7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda7.TxtMonedaBase = "0"
		Me.TxtMoneda7.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda6
		'
		Me.TxtMoneda6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda6.Location = New System.Drawing.Point(823, 288)
		Me.TxtMoneda6.Name = "TxtMoneda6"
		Me.TxtMoneda6.ReadOnly = True
		Me.TxtMoneda6.Size = New System.Drawing.Size(106, 20)
		Me.TxtMoneda6.TabIndex = 20
		Me.TxtMoneda6.Text = "TxtMoneda6"
		Me.TxtMoneda6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda6.TxtMonedaBase = "0"
		Me.TxtMoneda6.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda5
		'
		Me.TxtMoneda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda5.Location = New System.Drawing.Point(718, 288)
		Me.TxtMoneda5.Name = "TxtMoneda5"
		Me.TxtMoneda5.ReadOnly = True
		Me.TxtMoneda5.Size = New System.Drawing.Size(106, 20)
		Me.TxtMoneda5.TabIndex = 19
		Me.TxtMoneda5.Text = "TxtMoneda5"
		Me.TxtMoneda5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda5.TxtMonedaBase = "0"
		Me.TxtMoneda5.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda4
		'
		Me.TxtMoneda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda4.Location = New System.Drawing.Point(614, 288)
		Me.TxtMoneda4.Name = "TxtMoneda4"
		Me.TxtMoneda4.ReadOnly = True
		Me.TxtMoneda4.Size = New System.Drawing.Size(105, 20)
		Me.TxtMoneda4.TabIndex = 18
		Me.TxtMoneda4.Text = "TxtMoneda4"
		Me.TxtMoneda4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda4.TxtMonedaBase = "0"
		Me.TxtMoneda4.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda3
		'
		Me.TxtMoneda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda3.Location = New System.Drawing.Point(382, 288)
		Me.TxtMoneda3.Name = "TxtMoneda3"
		Me.TxtMoneda3.Size = New System.Drawing.Size(67, 20)
		Me.TxtMoneda3.TabIndex = 15
		Me.TxtMoneda3.Text = "TxtMoneda3"
		Me.TxtMoneda3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda3.TxtMonedaBase = "0"
		Me.TxtMoneda3.TxtMonedaDecimales = Nothing
		'
		'Label10
		'
		Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Location = New System.Drawing.Point(388, 264)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(61, 23)
		Me.Label10.TabIndex = 440
		Me.Label10.Text = "Cantidad"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Location = New System.Drawing.Point(8, 264)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(152, 23)
		Me.Label8.TabIndex = 438
		Me.Label8.Text = "Codigo"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TextBox10
		'
		Me.TextBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox10.Location = New System.Drawing.Point(9, 312)
		Me.TextBox10.Name = "TextBox10"
		Me.TextBox10.ReadOnly = True
		Me.TextBox10.Size = New System.Drawing.Size(921, 20)
		Me.TextBox10.TabIndex = 8
		Me.TextBox10.Text = "TEXTBOX10"
		'
		'TextBox9
		'
		Me.TextBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox9.Location = New System.Drawing.Point(8, 288)
		Me.TextBox9.Name = "TextBox9"
		Me.TextBox9.Size = New System.Drawing.Size(323, 20)
		Me.TextBox9.TabIndex = 14
		Me.TextBox9.Text = "TEXTBOX9"
		'
		'Volcar2
		'
		Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
		Me.Volcar2.Location = New System.Drawing.Point(929, 336)
		Me.Volcar2.Name = "Volcar2"
		Me.Volcar2.Size = New System.Drawing.Size(25, 24)
		Me.Volcar2.TabIndex = 415
		Me.Volcar2.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Volcar2, "Agregar detalle")
		'
		'Volcar1
		'
		Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
		Me.Volcar1.Location = New System.Drawing.Point(929, 336)
		Me.Volcar1.Name = "Volcar1"
		Me.Volcar1.Size = New System.Drawing.Size(25, 24)
		Me.Volcar1.TabIndex = 414
		Me.Volcar1.TabStop = False
		'
		'Label14
		'
		Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Location = New System.Drawing.Point(609, 520)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(96, 23)
		Me.Label14.TabIndex = 17
		Me.Label14.Text = "subtotal"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Borrar2
		'
		Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
		Me.Borrar2.Location = New System.Drawing.Point(929, 360)
		Me.Borrar2.Name = "Borrar2"
		Me.Borrar2.Size = New System.Drawing.Size(25, 24)
		Me.Borrar2.TabIndex = 417
		Me.Borrar2.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Borrar2, "Eliminar Detalle")
		'
		'Borrar1
		'
		Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
		Me.Borrar1.Location = New System.Drawing.Point(929, 360)
		Me.Borrar1.Name = "Borrar1"
		Me.Borrar1.Size = New System.Drawing.Size(25, 24)
		Me.Borrar1.TabIndex = 416
		Me.Borrar1.TabStop = False
		'
		'dgDetalle
		'
		Me.dgDetalle.AccessibleName = "DataGrid"
		Me.dgDetalle.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
		Me.dgDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.dgDetalle.DataMember = ""
		Me.dgDetalle.FlatMode = True
		Me.dgDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.dgDetalle.Location = New System.Drawing.Point(8, 336)
		Me.dgDetalle.Name = "dgDetalle"
		Me.dgDetalle.Size = New System.Drawing.Size(921, 176)
		Me.dgDetalle.TabIndex = 425
		'
		'TxtMonedaTemp3
		'
		Me.TxtMonedaTemp3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMonedaTemp3.Location = New System.Drawing.Point(224, 392)
		Me.TxtMonedaTemp3.Name = "TxtMonedaTemp3"
		Me.TxtMonedaTemp3.Size = New System.Drawing.Size(88, 20)
		Me.TxtMonedaTemp3.TabIndex = 485
		Me.TxtMonedaTemp3.Text = "TxtMonedaTemp3"
		Me.TxtMonedaTemp3.TxtMonedaBase = "0"
		Me.TxtMonedaTemp3.TxtMonedaDecimales = Nothing
		'
		'TxtMonedaTemp2
		'
		Me.TxtMonedaTemp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMonedaTemp2.Location = New System.Drawing.Point(128, 344)
		Me.TxtMonedaTemp2.Name = "TxtMonedaTemp2"
		Me.TxtMonedaTemp2.Size = New System.Drawing.Size(88, 20)
		Me.TxtMonedaTemp2.TabIndex = 484
		Me.TxtMonedaTemp2.Text = "TxtMonedaTemp2"
		Me.TxtMonedaTemp2.TxtMonedaBase = "0"
		Me.TxtMonedaTemp2.TxtMonedaDecimales = Nothing
		'
		'TxtMonedaTemp
		'
		Me.TxtMonedaTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMonedaTemp.Location = New System.Drawing.Point(128, 488)
		Me.TxtMonedaTemp.Name = "TxtMonedaTemp"
		Me.TxtMonedaTemp.Size = New System.Drawing.Size(88, 20)
		Me.TxtMonedaTemp.TabIndex = 479
		Me.TxtMonedaTemp.Text = "TxtMonedaTemp"
		Me.TxtMonedaTemp.TxtMonedaBase = "0"
		Me.TxtMonedaTemp.TxtMonedaDecimales = Nothing
		'
		'TextBox11
		'
		Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox11.Location = New System.Drawing.Point(224, 416)
		Me.TextBox11.Name = "TextBox11"
		Me.TextBox11.Size = New System.Drawing.Size(88, 20)
		Me.TextBox11.TabIndex = 468
		Me.TextBox11.Text = "TEXTBOX11"
		'
		'TextBox12
		'
		Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox12.Location = New System.Drawing.Point(320, 464)
		Me.TextBox12.Name = "TextBox12"
		Me.TextBox12.Size = New System.Drawing.Size(88, 20)
		Me.TextBox12.TabIndex = 450
		Me.TextBox12.Text = "TEXTBOX12"
		'
		'TxtMoneda24
		'
		Me.TxtMoneda24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda24.Location = New System.Drawing.Point(320, 488)
		Me.TxtMoneda24.Name = "TxtMoneda24"
		Me.TxtMoneda24.Size = New System.Drawing.Size(88, 20)
		Me.TxtMoneda24.TabIndex = 477
		Me.TxtMoneda24.Text = "TxtMoneda24"
		Me.TxtMoneda24.TxtMonedaBase = "0"
		Me.TxtMoneda24.TxtMonedaDecimales = Nothing
		'
		'TextBox16
		'
		Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox16.Location = New System.Drawing.Point(320, 368)
		Me.TextBox16.Name = "TextBox16"
		Me.TextBox16.Size = New System.Drawing.Size(88, 20)
		Me.TextBox16.TabIndex = 478
		Me.TextBox16.Text = "TEXTBOX16"
		'
		'TextBox15
		'
		Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox15.Location = New System.Drawing.Point(320, 392)
		Me.TextBox15.Name = "TextBox15"
		Me.TextBox15.Size = New System.Drawing.Size(88, 20)
		Me.TextBox15.TabIndex = 450
		Me.TextBox15.Text = "TEXTBOX15"
		'
		'Label31
		'
		Me.Label31.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label31.BackColor = System.Drawing.Color.Transparent
		Me.Label31.Location = New System.Drawing.Point(216, 32)
		Me.Label31.Name = "Label31"
		Me.Label31.Size = New System.Drawing.Size(657, 23)
		Me.Label31.TabIndex = 483
		Me.Label31.Text = "Label31"
		Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtFocus
		'
		Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtFocus.Location = New System.Drawing.Point(224, 368)
		Me.txtFocus.Name = "txtFocus"
		Me.txtFocus.Size = New System.Drawing.Size(88, 20)
		Me.txtFocus.TabIndex = 407
		Me.txtFocus.Text = "txtFocus"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Location = New System.Drawing.Point(0, 208)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(128, 20)
		Me.Label5.TabIndex = 493
		Me.Label5.Text = "Moneda"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label20
		'
		Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label20.BackColor = System.Drawing.Color.Transparent
		Me.Label20.Location = New System.Drawing.Point(216, 56)
		Me.Label20.Name = "Label20"
		Me.Label20.Size = New System.Drawing.Size(657, 20)
		Me.Label20.TabIndex = 36
		Me.Label20.Text = "Label20"
		'
		'TextBox14
		'
		Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox14.Location = New System.Drawing.Point(320, 416)
		Me.TextBox14.Name = "TextBox14"
		Me.TextBox14.Size = New System.Drawing.Size(88, 20)
		Me.TextBox14.TabIndex = 476
		Me.TextBox14.Text = "TEXTBOX14"
		'
		'TxtMoneda2
		'
		Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda2.Location = New System.Drawing.Point(320, 344)
		Me.TxtMoneda2.Name = "TxtMoneda2"
		Me.TxtMoneda2.ReadOnly = True
		Me.TxtMoneda2.Size = New System.Drawing.Size(88, 20)
		Me.TxtMoneda2.TabIndex = 2
		Me.TxtMoneda2.Text = "TxtMoneda2"
		Me.TxtMoneda2.TxtMonedaBase = "0"
		Me.TxtMoneda2.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda1
		'
		Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda1.Location = New System.Drawing.Point(136, 232)
		Me.TxtMoneda1.Name = "TxtMoneda1"
		Me.TxtMoneda1.ReadOnly = True
		Me.TxtMoneda1.Size = New System.Drawing.Size(64, 20)
		Me.TxtMoneda1.TabIndex = 12
		Me.TxtMoneda1.Text = "TxtMoneda1"
		Me.TxtMoneda1.TxtMonedaBase = "0"
		Me.TxtMoneda1.TxtMonedaDecimales = Nothing
		'
		'GroupBox4
		'
		Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox4.Controls.Add(Me.RadioButton2)
		Me.GroupBox4.Controls.Add(Me.RadioButton1)
		Me.GroupBox4.Location = New System.Drawing.Point(8, 592)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(216, 48)
		Me.GroupBox4.TabIndex = 445
		Me.GroupBox4.TabStop = False
		Me.GroupBox4.Text = "Modalidad de Pago"
		'
		'RadioButton2
		'
		Me.RadioButton2.Enabled = False
		Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.RadioButton2.Location = New System.Drawing.Point(112, 16)
		Me.RadioButton2.Name = "RadioButton2"
		Me.RadioButton2.Size = New System.Drawing.Size(96, 23)
		Me.RadioButton2.TabIndex = 449
		Me.RadioButton2.Text = "Crédito"
		'
		'RadioButton1
		'
		Me.RadioButton1.Enabled = False
		Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.RadioButton1.Location = New System.Drawing.Point(8, 16)
		Me.RadioButton1.Name = "RadioButton1"
		Me.RadioButton1.Size = New System.Drawing.Size(96, 23)
		Me.RadioButton1.TabIndex = 448
		Me.RadioButton1.Text = "Contado"
		'
		'Label18
		'
		Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label18.BackColor = System.Drawing.Color.Transparent
		Me.Label18.Location = New System.Drawing.Point(609, 616)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(96, 23)
		Me.Label18.TabIndex = 463
		Me.Label18.Text = "total factura"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label17
		'
		Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label17.BackColor = System.Drawing.Color.Transparent
		Me.Label17.Location = New System.Drawing.Point(609, 592)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(96, 23)
		Me.Label17.TabIndex = 462
		Me.Label17.Text = "iva"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label16
		'
		Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Location = New System.Drawing.Point(609, 568)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(96, 23)
		Me.Label16.TabIndex = 461
		Me.Label16.Text = "descuento"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label15
		'
		Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Location = New System.Drawing.Point(609, 544)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(96, 23)
		Me.Label15.TabIndex = 460
		Me.Label15.Text = "total"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TxtMoneda12
		'
		Me.TxtMoneda12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMoneda12.Location = New System.Drawing.Point(718, 616)
		Me.TxtMoneda12.Name = "TxtMoneda12"
		Me.TxtMoneda12.ReadOnly = True
		Me.TxtMoneda12.Size = New System.Drawing.Size(210, 20)
		Me.TxtMoneda12.TabIndex = 459
		Me.TxtMoneda12.Text = "TxtMoneda12"
		Me.TxtMoneda12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda12.TxtMonedaBase = "0"
		Me.TxtMoneda12.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda11
		'
		Me.TxtMoneda11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMoneda11.Location = New System.Drawing.Point(718, 592)
		Me.TxtMoneda11.Name = "TxtMoneda11"
		Me.TxtMoneda11.ReadOnly = True
		Me.TxtMoneda11.Size = New System.Drawing.Size(210, 20)
		Me.TxtMoneda11.TabIndex = 458
		Me.TxtMoneda11.Text = "TxtMoneda11"
		Me.TxtMoneda11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda11.TxtMonedaBase = "0"
		Me.TxtMoneda11.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda10
		'
		Me.TxtMoneda10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMoneda10.Location = New System.Drawing.Point(718, 568)
		Me.TxtMoneda10.Name = "TxtMoneda10"
		Me.TxtMoneda10.ReadOnly = True
		Me.TxtMoneda10.Size = New System.Drawing.Size(210, 20)
		Me.TxtMoneda10.TabIndex = 457
		Me.TxtMoneda10.Text = "TxtMoneda10"
		Me.TxtMoneda10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda10.TxtMonedaBase = "0"
		Me.TxtMoneda10.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda9
		'
		Me.TxtMoneda9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMoneda9.Location = New System.Drawing.Point(718, 544)
		Me.TxtMoneda9.Name = "TxtMoneda9"
		Me.TxtMoneda9.ReadOnly = True
		Me.TxtMoneda9.Size = New System.Drawing.Size(210, 20)
		Me.TxtMoneda9.TabIndex = 456
		Me.TxtMoneda9.Text = "TxtMoneda9"
		Me.TxtMoneda9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda9.TxtMonedaBase = "0"
		Me.TxtMoneda9.TxtMonedaDecimales = Nothing
		'
		'WinPopup1
		'
		Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.WinPopup1.Location = New System.Drawing.Point(718, 544)
		Me.WinPopup1.Name = "WinPopup1"
		Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
		Me.WinPopup1.TabIndex = 406
		Me.WinPopup1.WinPopupAutoHide = False
		Me.WinPopup1.WinPopupAutoShow = False
		Me.WinPopup1.WinPopupGosth = False
		Me.WinPopup1.WinPopupGosthSpeed = 25
		Me.WinPopup1.WinPopupMensaje = "Fuck You - Deja de Truchar"
		Me.WinPopup1.WinPopupTitulo = "by autor@correo.example"
		'
		'cmdEliminar
		'
		Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
		Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
		Me.cmdEliminar.Location = New System.Drawing.Point(3, 132)
		Me.cmdEliminar.Name = "cmdEliminar"
		Me.cmdEliminar.Size = New System.Drawing.Size(35, 35)
		Me.cmdEliminar.TabIndex = 4
		Me.ToolTip1.SetToolTip(Me.cmdEliminar, "Eliminar un Comprobante")
		Me.cmdEliminar.UseVisualStyleBackColor = False
		'
		'cmdNuevo
		'
		Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
		Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
		Me.cmdNuevo.Location = New System.Drawing.Point(3, 4)
		Me.cmdNuevo.Name = "cmdNuevo"
		Me.cmdNuevo.Size = New System.Drawing.Size(35, 35)
		Me.cmdNuevo.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.cmdNuevo, "Crear un nuevo Comprobante")
		Me.cmdNuevo.UseVisualStyleBackColor = False
		'
		'cmdPrimero
		'
		Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
		Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdPrimero.Location = New System.Drawing.Point(35, 4)
		Me.cmdPrimero.Name = "cmdPrimero"
		Me.cmdPrimero.Size = New System.Drawing.Size(35, 35)
		Me.cmdPrimero.TabIndex = 5
		Me.cmdPrimero.Text = "<<"
		Me.ToolTip1.SetToolTip(Me.cmdPrimero, "Ir al primer registro")
		Me.cmdPrimero.UseVisualStyleBackColor = False
		'
		'cmdBuscar
		'
		Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
		Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdBuscar.Image = CType(resources.GetObject("cmdBuscar.Image"), System.Drawing.Image)
		Me.cmdBuscar.Location = New System.Drawing.Point(35, 132)
		Me.cmdBuscar.Name = "cmdBuscar"
		Me.cmdBuscar.Size = New System.Drawing.Size(35, 35)
		Me.cmdBuscar.TabIndex = 9
		Me.ToolTip1.SetToolTip(Me.cmdBuscar, "Buscar Comprobante")
		Me.cmdBuscar.UseVisualStyleBackColor = False
		'
		'cmdCancelar
		'
		Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
		Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
		Me.cmdCancelar.Location = New System.Drawing.Point(3, 100)
		Me.cmdCancelar.Name = "cmdCancelar"
		Me.cmdCancelar.Size = New System.Drawing.Size(35, 35)
		Me.cmdCancelar.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.cmdCancelar, "Cancelar la acción actual")
		Me.cmdCancelar.UseVisualStyleBackColor = False
		'
		'cmdGrabar
		'
		Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
		Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
		Me.cmdGrabar.Location = New System.Drawing.Point(3, 68)
		Me.cmdGrabar.Name = "cmdGrabar"
		Me.cmdGrabar.Size = New System.Drawing.Size(35, 35)
		Me.cmdGrabar.TabIndex = 2
		Me.cmdGrabar.Tag = ""
		Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Grabar el Comprobante")
		Me.cmdGrabar.UseVisualStyleBackColor = False
		'
		'cmdUltimo
		'
		Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
		Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdUltimo.Location = New System.Drawing.Point(35, 100)
		Me.cmdUltimo.Name = "cmdUltimo"
		Me.cmdUltimo.Size = New System.Drawing.Size(35, 35)
		Me.cmdUltimo.TabIndex = 8
		Me.cmdUltimo.Text = ">>"
		Me.ToolTip1.SetToolTip(Me.cmdUltimo, "Ir al últmo registro")
		Me.cmdUltimo.UseVisualStyleBackColor = False
		'
		'cmdSiguiente
		'
		Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
		Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdSiguiente.Location = New System.Drawing.Point(35, 68)
		Me.cmdSiguiente.Name = "cmdSiguiente"
		Me.cmdSiguiente.Size = New System.Drawing.Size(35, 35)
		Me.cmdSiguiente.TabIndex = 7
		Me.cmdSiguiente.Text = ">"
		Me.ToolTip1.SetToolTip(Me.cmdSiguiente, "Ir al registro siguiente")
		Me.cmdSiguiente.UseVisualStyleBackColor = False
		'
		'cmdAnterior
		'
		Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
		Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdAnterior.Location = New System.Drawing.Point(35, 36)
		Me.cmdAnterior.Name = "cmdAnterior"
		Me.cmdAnterior.Size = New System.Drawing.Size(35, 35)
		Me.cmdAnterior.TabIndex = 6
		Me.cmdAnterior.Text = "<"
		Me.ToolTip1.SetToolTip(Me.cmdAnterior, "Ir al registro anterior")
		Me.cmdAnterior.UseVisualStyleBackColor = False
		'
		'cmdModificar
		'
		Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
		Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
		Me.cmdModificar.Location = New System.Drawing.Point(3, 38)
		Me.cmdModificar.Name = "cmdModificar"
		Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
		Me.cmdModificar.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
		Me.cmdModificar.UseVisualStyleBackColor = False
		'
		'Panel2
		'
		Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel2.BackColor = System.Drawing.Color.Transparent
		Me.Panel2.Controls.Add(Me.cmdGrabar)
		Me.Panel2.Controls.Add(Me.cmdModificar)
		Me.Panel2.Controls.Add(Me.cmdEliminar)
		Me.Panel2.Controls.Add(Me.cmdNuevo)
		Me.Panel2.Controls.Add(Me.cmdPrimero)
		Me.Panel2.Controls.Add(Me.cmdBuscar)
		Me.Panel2.Controls.Add(Me.cmdCancelar)
		Me.Panel2.Controls.Add(Me.cmdUltimo)
		Me.Panel2.Controls.Add(Me.cmdSiguiente)
		Me.Panel2.Controls.Add(Me.cmdAnterior)
		Me.Panel2.Location = New System.Drawing.Point(886, 5)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(72, 171)
		Me.Panel2.TabIndex = 0
		'
		'BottomRightColor
		'
		Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
		Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.BottomRightColor.Location = New System.Drawing.Point(950, 639)
		Me.BottomRightColor.Name = "BottomRightColor"
		Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
		Me.BottomRightColor.TabIndex = 1
		Me.BottomRightColor.Text = "ColorPicker1"
		Me.BottomRightColor.TextDisplayed = False
		'
		'Label50
		'
		Me.Label50.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label50.BackColor = System.Drawing.Color.White
		Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label50.ForeColor = System.Drawing.Color.IndianRed
		Me.Label50.Location = New System.Drawing.Point(552, 8)
		Me.Label50.Name = "Label50"
		Me.Label50.Size = New System.Drawing.Size(321, 24)
		Me.Label50.TabIndex = 499
		Me.Label50.Text = "USUARIO"
		Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Fecha1
		'
		Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.Fecha1.Location = New System.Drawing.Point(136, 112)
		Me.Fecha1.MaxLength = 10
		Me.Fecha1.Name = "Fecha1"
		Me.Fecha1.Size = New System.Drawing.Size(96, 20)
		Me.Fecha1.TabIndex = 6
		Me.Fecha1.Text = "Fecha1"
		'
		'Label7
		'
		Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label7.BackColor = System.Drawing.Color.White
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.IndianRed
		Me.Label7.Location = New System.Drawing.Point(8, 560)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(216, 24)
		Me.Label7.TabIndex = 514
		Me.Label7.Text = "ESTADO"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtMoneda31
		'
		Me.TxtMoneda31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda31.Location = New System.Drawing.Point(224, 390)
		Me.TxtMoneda31.Name = "TxtMoneda31"
		Me.TxtMoneda31.Size = New System.Drawing.Size(97, 20)
		Me.TxtMoneda31.TabIndex = 515
		Me.TxtMoneda31.Text = "TxtMoneda31"
		Me.TxtMoneda31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda31.TxtMonedaBase = "0"
		Me.TxtMoneda31.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda35
		'
		Me.TxtMoneda35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda35.Location = New System.Drawing.Point(466, 390)
		Me.TxtMoneda35.Name = "TxtMoneda35"
		Me.TxtMoneda35.Size = New System.Drawing.Size(97, 20)
		Me.TxtMoneda35.TabIndex = 516
		Me.TxtMoneda35.Text = "TxtMoneda35"
		Me.TxtMoneda35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxtMoneda35.TxtMonedaBase = "0"
		Me.TxtMoneda35.TxtMonedaDecimales = Nothing
		'
		'TextBox35
		'
		Me.TextBox35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox35.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox35.Location = New System.Drawing.Point(326, 390)
		Me.TextBox35.Name = "TextBox35"
		Me.TextBox35.Size = New System.Drawing.Size(64, 20)
		Me.TextBox35.TabIndex = 517
		Me.TextBox35.Text = "TEXTBOX35"
		'
		'TextBox36
		'
		Me.TextBox36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox36.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox36.Location = New System.Drawing.Point(396, 390)
		Me.TextBox36.Name = "TextBox36"
		Me.TextBox36.Size = New System.Drawing.Size(64, 20)
		Me.TextBox36.TabIndex = 518
		Me.TextBox36.Text = "TEXTBOX36"
		'
		'TextBox5
		'
		Me.TextBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox5.Location = New System.Drawing.Point(327, 288)
		Me.TextBox5.MaxLength = 5
		Me.TextBox5.Name = "TextBox5"
		Me.TextBox5.Size = New System.Drawing.Size(57, 20)
		Me.TextBox5.TabIndex = 559
		Me.TextBox5.TabStop = False
		Me.TextBox5.Text = "TEXTBOX5"
		'
		'Label72
		'
		Me.Label72.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label72.BackColor = System.Drawing.Color.Transparent
		Me.Label72.Location = New System.Drawing.Point(326, 264)
		Me.Label72.Name = "Label72"
		Me.Label72.Size = New System.Drawing.Size(56, 23)
		Me.Label72.TabIndex = 560
		Me.Label72.Text = "Lista Pr."
		Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Pedidos
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(961, 650)
		Me.Controls.Add(Me.WinPopup1)
		Me.Controls.Add(Me.TextBox5)
		Me.Controls.Add(Me.Label72)
		Me.Controls.Add(Me.TextBox36)
		Me.Controls.Add(Me.TextBox35)
		Me.Controls.Add(Me.TxtMoneda35)
		Me.Controls.Add(Me.TxtMoneda31)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.dgDetalle)
		Me.Controls.Add(Me.Fecha1)
		Me.Controls.Add(Me.TxtMoneda12)
		Me.Controls.Add(Me.TxtMoneda11)
		Me.Controls.Add(Me.TxtMoneda10)
		Me.Controls.Add(Me.TxtMoneda9)
		Me.Controls.Add(Me.TxtMonedaTemp3)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.TextBox14)
		Me.Controls.Add(Me.TxtMonedaTemp2)
		Me.Controls.Add(Me.TextBox18)
		Me.Controls.Add(Me.TxtMoneda26)
		Me.Controls.Add(Me.TextBox11)
		Me.Controls.Add(Me.TextBox12)
		Me.Controls.Add(Me.TxtMoneda24)
		Me.Controls.Add(Me.TxtMoneda21)
		Me.Controls.Add(Me.TextBox16)
		Me.Controls.Add(Me.TxtMoneda20)
		Me.Controls.Add(Me.TextBox15)
		Me.Controls.Add(Me.TxtMoneda19)
		Me.Controls.Add(Me.TxtMoneda18)
		Me.Controls.Add(Me.TextBox3)
		Me.Controls.Add(Me.txtFocus)
		Me.Controls.Add(Me.TextBox7)
		Me.Controls.Add(Me.TxtMoneda15)
		Me.Controls.Add(Me.TextBox4)
		Me.Controls.Add(Me.TxtMoneda8)
		Me.Controls.Add(Me.TxtMoneda7)
		Me.Controls.Add(Me.TxtMoneda6)
		Me.Controls.Add(Me.TxtMoneda5)
		Me.Controls.Add(Me.TxtMoneda4)
		Me.Controls.Add(Me.TxtMoneda3)
		Me.Controls.Add(Me.TextBox24)
		Me.Controls.Add(Me.TextBox10)
		Me.Controls.Add(Me.TxtMoneda30)
		Me.Controls.Add(Me.TextBox19)
		Me.Controls.Add(Me.TxtMoneda29)
		Me.Controls.Add(Me.TextBox21)
		Me.Controls.Add(Me.TextBox6)
		Me.Controls.Add(Me.TxtMonedaTemp)
		Me.Controls.Add(Me.TextBox17)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.TxtMoneda28)
		Me.Controls.Add(Me.TxtMoneda2)
		Me.Controls.Add(Me.TxtMoneda1)
		Me.Controls.Add(Me.TextBox9)
		Me.Controls.Add(Me.Label50)
		Me.Controls.Add(Me.GroupBox4)
		Me.Controls.Add(Me.BottomRightColor)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Label17)
		Me.Controls.Add(Me.Label16)
		Me.Controls.Add(Me.Label15)
		Me.Controls.Add(Me.Label18)
		Me.Controls.Add(Me.Volcar1)
		Me.Controls.Add(Me.Borrar1)
		Me.Controls.Add(Me.Volcar2)
		Me.Controls.Add(Me.Label33)
		Me.Controls.Add(Me.Label13)
		Me.Controls.Add(Me.Label14)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.Label38)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label39)
		Me.Controls.Add(Me.Label30)
		Me.Controls.Add(Me.Label37)
		Me.Controls.Add(Me.Label20)
		Me.Controls.Add(Me.Label21)
		Me.Controls.Add(Me.Label31)
		Me.Controls.Add(Me.TopLeftColor)
		Me.Controls.Add(Me.Label19)
		Me.Controls.Add(Me.Label29)
		Me.Controls.Add(Me.Label43)
		Me.Controls.Add(Me.Borrar2)
		Me.Controls.Add(Me.Label34)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label28)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label42)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label32)
		Me.Controls.Add(Me.Label6)
		Me.KeyPreview = True
		Me.MinimumSize = New System.Drawing.Size(800, 680)
		Me.Name = "Pedidos"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Cargar Pedido"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox4.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
