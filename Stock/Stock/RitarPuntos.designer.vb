Imports System.Data.sqlclient
Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RitarPuntos
	Inherits System.Windows.Forms.Form
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RitarPuntos))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdEliminar = New System.Windows.Forms.Button
		Me.cmdNuevo = New System.Windows.Forms.Button
		Me.cmdPrimero = New System.Windows.Forms.Button
		Me.cmdBuscar = New System.Windows.Forms.Button
		Me.cmdCancelar = New System.Windows.Forms.Button
		Me.cmdGrabar = New System.Windows.Forms.Button
		Me.cmdModificar = New System.Windows.Forms.Button
		Me.cmdUltimo = New System.Windows.Forms.Button
		Me.cmdSiguiente = New System.Windows.Forms.Button
		Me.cmdAnterior = New System.Windows.Forms.Button
		Me.Volcar2 = New System.Windows.Forms.PictureBox
		Me.Borrar2 = New System.Windows.Forms.PictureBox
		Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.Label18 = New System.Windows.Forms.Label
		Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TextBox2 = New System.Windows.Forms.TextBox
		Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
		Me.Label4 = New System.Windows.Forms.Label
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.Label28 = New System.Windows.Forms.Label
		Me.TextBox7 = New System.Windows.Forms.TextBox
		Me.Label29 = New System.Windows.Forms.Label
		Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.TextBox9 = New System.Windows.Forms.TextBox
		Me.Volcar1 = New System.Windows.Forms.PictureBox
		Me.TextBox3 = New System.Windows.Forms.TextBox
		Me.Borrar1 = New System.Windows.Forms.PictureBox
		Me.dgDetalle = New System.Windows.Forms.DataGrid
		Me.txtFocus = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Textbox4 = New System.Windows.Forms.TextBox
		Me.Fecha1 = New Fecha.Fecha
		Me.TextBox10 = New System.Windows.Forms.TextBox
		Me.WinPopup1 = New WinPopup.WinPopup
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.TextBox5 = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
		Me.Label9 = New System.Windows.Forms.Label
		Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
		Me.Panel2.SuspendLayout()
		CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdEliminar
		'
		Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
		Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
		Me.cmdEliminar.Location = New System.Drawing.Point(3, 136)
		Me.cmdEliminar.Name = "cmdEliminar"
		Me.cmdEliminar.Size = New System.Drawing.Size(35, 35)
		Me.cmdEliminar.TabIndex = 4
		Me.ToolTip1.SetToolTip(Me.cmdEliminar, "Eliminar un Comprobante")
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
		'
		'cmdBuscar
		'
		Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
		Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdBuscar.Image = CType(resources.GetObject("cmdBuscar.Image"), System.Drawing.Image)
		Me.cmdBuscar.Location = New System.Drawing.Point(35, 136)
		Me.cmdBuscar.Name = "cmdBuscar"
		Me.cmdBuscar.Size = New System.Drawing.Size(35, 35)
		Me.cmdBuscar.TabIndex = 9
		Me.ToolTip1.SetToolTip(Me.cmdBuscar, "Buscar Comprobante")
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
		'
		'cmdGrabar
		'
		Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
		Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
		Me.cmdGrabar.Location = New System.Drawing.Point(3, 68)
		Me.cmdGrabar.Name = "cmdGrabar"
		Me.cmdGrabar.Size = New System.Drawing.Size(35, 36)
		Me.cmdGrabar.TabIndex = 2
		Me.cmdGrabar.Tag = ""
		Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Grabar el Comprobante")
		'
		'cmdModificar
		'
		Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
		Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
		Me.cmdModificar.Location = New System.Drawing.Point(3, 36)
		Me.cmdModificar.Name = "cmdModificar"
		Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
		Me.cmdModificar.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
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
		'
		'Volcar2
		'
		Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
		Me.Volcar2.Location = New System.Drawing.Point(762, 256)
		Me.Volcar2.Name = "Volcar2"
		Me.Volcar2.Size = New System.Drawing.Size(25, 25)
		Me.Volcar2.TabIndex = 415
		Me.Volcar2.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Volcar2, "Agregar detalle")
		'
		'Borrar2
		'
		Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
		Me.Borrar2.Location = New System.Drawing.Point(762, 280)
		Me.Borrar2.Name = "Borrar2"
		Me.Borrar2.Size = New System.Drawing.Size(25, 25)
		Me.Borrar2.TabIndex = 417
		Me.Borrar2.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Borrar2, "Eliminar Detalle")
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
		'BottomRightColor
		'
		Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
		Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.BottomRightColor.Location = New System.Drawing.Point(783, 613)
		Me.BottomRightColor.Name = "BottomRightColor"
		Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
		Me.BottomRightColor.TabIndex = 1
		Me.BottomRightColor.Text = "ColorPicker1"
		Me.BottomRightColor.TextDisplayed = False
		'
		'Panel2
		'
		Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel2.BackColor = System.Drawing.Color.Transparent
		Me.Panel2.Controls.Add(Me.cmdEliminar)
		Me.Panel2.Controls.Add(Me.cmdCancelar)
		Me.Panel2.Controls.Add(Me.cmdGrabar)
		Me.Panel2.Controls.Add(Me.cmdNuevo)
		Me.Panel2.Controls.Add(Me.cmdPrimero)
		Me.Panel2.Controls.Add(Me.cmdBuscar)
		Me.Panel2.Controls.Add(Me.cmdModificar)
		Me.Panel2.Controls.Add(Me.cmdUltimo)
		Me.Panel2.Controls.Add(Me.cmdSiguiente)
		Me.Panel2.Controls.Add(Me.cmdAnterior)
		Me.Panel2.Location = New System.Drawing.Point(714, 5)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(72, 179)
		Me.Panel2.TabIndex = 0
		'
		'Label18
		'
		Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label18.BackColor = System.Drawing.Color.Transparent
		Me.Label18.Location = New System.Drawing.Point(434, 586)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(168, 23)
		Me.Label18.TabIndex = 463
		Me.Label18.Text = "Total"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TxtMoneda12
		'
		Me.TxtMoneda12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMoneda12.Location = New System.Drawing.Point(615, 586)
		Me.TxtMoneda12.Name = "TxtMoneda12"
		Me.TxtMoneda12.ReadOnly = True
		Me.TxtMoneda12.Size = New System.Drawing.Size(147, 20)
		Me.TxtMoneda12.TabIndex = 459
		Me.TxtMoneda12.Text = ""
		Me.TxtMoneda12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TxtMoneda12.TxtMonedaBase = "0"
		Me.TxtMoneda12.TxtMonedaDecimales = Nothing
		'
		'TextBox2
		'
		Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox2.Location = New System.Drawing.Point(160, 16)
		Me.TextBox2.MaxLength = 10
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(104, 20)
		Me.TextBox2.TabIndex = 3
		Me.TextBox2.Text = "TEXTBOX2"
		'
		'TxtMoneda19
		'
		Me.TxtMoneda19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda19.Location = New System.Drawing.Point(280, 224)
		Me.TxtMoneda19.Name = "TxtMoneda19"
		Me.TxtMoneda19.ReadOnly = True
		Me.TxtMoneda19.Size = New System.Drawing.Size(136, 20)
		Me.TxtMoneda19.TabIndex = 12
		Me.TxtMoneda19.Text = "TxtMoneda19"
		Me.TxtMoneda19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TxtMoneda19.TxtMonedaBase = "0"
		Me.TxtMoneda19.TxtMonedaDecimales = Nothing
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Location = New System.Drawing.Point(-24, 91)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(176, 23)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "fecha"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox1
		'
		Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox1.Location = New System.Drawing.Point(608, 80)
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.TabIndex = 0
		Me.TextBox1.Text = "TEXTBOX1"
		'
		'Label28
		'
		Me.Label28.BackColor = System.Drawing.Color.Transparent
		Me.Label28.Location = New System.Drawing.Point(-24, 120)
		Me.Label28.Name = "Label28"
		Me.Label28.Size = New System.Drawing.Size(176, 23)
		Me.Label28.TabIndex = 458
		Me.Label28.Text = "Cliente"
		Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox7
		'
		Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox7.Location = New System.Drawing.Point(160, 120)
		Me.TextBox7.MaxLength = 5
		Me.TextBox7.Name = "TextBox7"
		Me.TextBox7.Size = New System.Drawing.Size(104, 20)
		Me.TextBox7.TabIndex = 7
		Me.TextBox7.Text = "TEXTBOX7"
		'
		'Label29
		'
		Me.Label29.BackColor = System.Drawing.Color.Transparent
		Me.Label29.Location = New System.Drawing.Point(280, 120)
		Me.Label29.Name = "Label29"
		Me.Label29.Size = New System.Drawing.Size(328, 23)
		Me.Label29.TabIndex = 459
		Me.Label29.Text = "Label29"
		Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtMoneda6
		'
		Me.TxtMoneda6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda6.Location = New System.Drawing.Point(416, 224)
		Me.TxtMoneda6.Name = "TxtMoneda6"
		Me.TxtMoneda6.ReadOnly = True
		Me.TxtMoneda6.Size = New System.Drawing.Size(147, 20)
		Me.TxtMoneda6.TabIndex = 13
		Me.TxtMoneda6.Text = "TxtMoneda6"
		Me.TxtMoneda6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TxtMoneda6.TxtMonedaBase = "0"
		Me.TxtMoneda6.TxtMonedaDecimales = Nothing
		'
		'TxtMoneda3
		'
		Me.TxtMoneda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda3.Location = New System.Drawing.Point(144, 224)
		Me.TxtMoneda3.Name = "TxtMoneda3"
		Me.TxtMoneda3.Size = New System.Drawing.Size(136, 20)
		Me.TxtMoneda3.TabIndex = 11
		Me.TxtMoneda3.Text = "TxtMoneda3"
		Me.TxtMoneda3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TxtMoneda3.TxtMonedaBase = "0"
		Me.TxtMoneda3.TxtMonedaDecimales = Nothing
		'
		'Label13
		'
		Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Location = New System.Drawing.Point(424, 200)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(136, 23)
		Me.Label13.TabIndex = 443
		Me.Label13.Text = "total"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label11
		'
		Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Location = New System.Drawing.Point(296, 200)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(120, 23)
		Me.Label11.TabIndex = 441
		Me.Label11.Text = "puntounitario"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label10
		'
		Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Location = New System.Drawing.Point(160, 200)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(120, 23)
		Me.Label10.TabIndex = 440
		Me.Label10.Text = "cantidad"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Location = New System.Drawing.Point(16, 200)
		Me.Label8.Name = "Label8"
		Me.Label8.TabIndex = 438
		Me.Label8.Text = "codigo"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TextBox9
		'
		Me.TextBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox9.Location = New System.Drawing.Point(16, 224)
		Me.TextBox9.MaxLength = 25
		Me.TextBox9.Name = "TextBox9"
		Me.TextBox9.Size = New System.Drawing.Size(124, 20)
		Me.TextBox9.TabIndex = 10
		Me.TextBox9.Text = "TEXTBOX9"
		'
		'Volcar1
		'
		Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
		Me.Volcar1.Location = New System.Drawing.Point(762, 256)
		Me.Volcar1.Name = "Volcar1"
		Me.Volcar1.Size = New System.Drawing.Size(25, 25)
		Me.Volcar1.TabIndex = 414
		Me.Volcar1.TabStop = False
		'
		'TextBox3
		'
		Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox3.Location = New System.Drawing.Point(160, 40)
		Me.TextBox3.MaxLength = 5
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.Size = New System.Drawing.Size(104, 20)
		Me.TextBox3.TabIndex = 4
		Me.TextBox3.Text = "TEXTBOX3"
		'
		'Borrar1
		'
		Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
		Me.Borrar1.Location = New System.Drawing.Point(762, 280)
		Me.Borrar1.Name = "Borrar1"
		Me.Borrar1.Size = New System.Drawing.Size(25, 25)
		Me.Borrar1.TabIndex = 416
		Me.Borrar1.TabStop = False
		'
		'dgDetalle
		'
		Me.dgDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
		   Or System.Windows.Forms.AnchorStyles.Left) _
		   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.dgDetalle.CaptionText = "Detalle"
		Me.dgDetalle.DataMember = ""
		Me.dgDetalle.FlatMode = True
		Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.dgDetalle.Location = New System.Drawing.Point(16, 272)
		Me.dgDetalle.Name = "dgDetalle"
		Me.dgDetalle.Size = New System.Drawing.Size(746, 304)
		Me.dgDetalle.TabIndex = 15
		'
		'txtFocus
		'
		Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtFocus.Location = New System.Drawing.Point(16, 272)
		Me.txtFocus.Name = "txtFocus"
		Me.txtFocus.Size = New System.Drawing.Size(192, 20)
		Me.txtFocus.TabIndex = 407
		Me.txtFocus.Text = "txtFocus"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Location = New System.Drawing.Point(-24, 15)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(176, 23)
		Me.Label5.TabIndex = 480
		Me.Label5.Text = "sucursal"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(-24, 39)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(176, 23)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "tipo comprobante"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(280, 15)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(448, 23)
		Me.Label1.TabIndex = 481
		Me.Label1.Text = "Label1"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.Color.Transparent
		Me.Label20.Location = New System.Drawing.Point(280, 39)
		Me.Label20.Name = "Label20"
		Me.Label20.Size = New System.Drawing.Size(152, 23)
		Me.Label20.TabIndex = 36
		Me.Label20.Text = "Label20"
		Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(-24, 65)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(176, 23)
		Me.Label3.TabIndex = 494
		Me.Label3.Text = "numero"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Textbox4
		'
		Me.Textbox4.BackColor = System.Drawing.Color.White
		Me.Textbox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Textbox4.ForeColor = System.Drawing.Color.IndianRed
		Me.Textbox4.Location = New System.Drawing.Point(160, 64)
		Me.Textbox4.Name = "Textbox4"
		Me.Textbox4.Size = New System.Drawing.Size(104, 26)
		Me.Textbox4.TabIndex = 5
		Me.Textbox4.Text = "textbox4"
		'
		'Fecha1
		'
		Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.Fecha1.Location = New System.Drawing.Point(160, 96)
		Me.Fecha1.MaxLength = 10
		Me.Fecha1.Name = "Fecha1"
		Me.Fecha1.Size = New System.Drawing.Size(104, 20)
		Me.Fecha1.TabIndex = 6
		Me.Fecha1.Text = "Fecha1"
		'
		'TextBox10
		'
		Me.TextBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox10.Location = New System.Drawing.Point(16, 248)
		Me.TextBox10.Name = "TextBox10"
		Me.TextBox10.ReadOnly = True
		Me.TextBox10.Size = New System.Drawing.Size(746, 20)
		Me.TextBox10.TabIndex = 14
		Me.TextBox10.Text = "TEXTBOX10"
		'
		'WinPopup1
		'
		Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.WinPopup1.Location = New System.Drawing.Point(554, 514)
		Me.WinPopup1.Name = "WinPopup1"
		Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
		Me.WinPopup1.TabIndex = 499
		Me.WinPopup1.Visible = False
		Me.WinPopup1.WinPopupAutoHide = False
		Me.WinPopup1.WinPopupAutoShow = False
		Me.WinPopup1.WinPopupGosth = False
		Me.WinPopup1.WinPopupGosthSpeed = 25
		'
		'Label12
		'
		Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label12.BackColor = System.Drawing.Color.White
		Me.Label12.Location = New System.Drawing.Point(376, 8)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(328, 23)
		Me.Label12.TabIndex = 594
		Me.Label12.Text = "Usuario"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Location = New System.Drawing.Point(336, 72)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(232, 32)
		Me.Label6.TabIndex = 595
		Me.Label6.Text = "Label6"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TextBox5
		'
		Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox5.Location = New System.Drawing.Point(160, 144)
		Me.TextBox5.MaxLength = 50
		Me.TextBox5.Name = "TextBox5"
		Me.TextBox5.Size = New System.Drawing.Size(536, 20)
		Me.TextBox5.TabIndex = 596
		Me.TextBox5.Text = "TEXTBOX5"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Location = New System.Drawing.Point(-24, 144)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(176, 23)
		Me.Label7.TabIndex = 597
		Me.Label7.Text = "Observacion"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TxtMoneda1
		'
		Me.TxtMoneda1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMoneda1.Location = New System.Drawing.Point(280, 592)
		Me.TxtMoneda1.Name = "TxtMoneda1"
		Me.TxtMoneda1.ReadOnly = True
		Me.TxtMoneda1.Size = New System.Drawing.Size(147, 20)
		Me.TxtMoneda1.TabIndex = 598
		Me.TxtMoneda1.Text = ""
		Me.TxtMoneda1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TxtMoneda1.TxtMonedaBase = "0"
		Me.TxtMoneda1.TxtMonedaDecimales = Nothing
		'
		'Label9
		'
		Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Location = New System.Drawing.Point(104, 592)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(168, 23)
		Me.Label9.TabIndex = 599
		Me.Label9.Text = "Saldo de Puntos"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'LinkLabel1
		'
		Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.LinkLabel1.BackColor = System.Drawing.Color.White
		Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LinkLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.LinkLabel1.Location = New System.Drawing.Point(520, 40)
		Me.LinkLabel1.Name = "LinkLabel1"
		Me.LinkLabel1.Size = New System.Drawing.Size(176, 23)
		Me.LinkLabel1.TabIndex = 605
		Me.LinkLabel1.TabStop = True
		Me.LinkLabel1.Text = " Impresión"
		Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'RitarPuntos
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(794, 624)
		Me.Controls.Add(Me.LinkLabel1)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.TxtMoneda1)
		Me.Controls.Add(Me.WinPopup1)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.TextBox5)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.TextBox9)
		Me.Controls.Add(Me.Fecha1)
		Me.Controls.Add(Me.TextBox10)
		Me.Controls.Add(Me.TextBox3)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.TextBox7)
		Me.Controls.Add(Me.TxtMoneda6)
		Me.Controls.Add(Me.TxtMoneda3)
		Me.Controls.Add(Me.TxtMoneda12)
		Me.Controls.Add(Me.TxtMoneda19)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.Textbox4)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.dgDetalle)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.TopLeftColor)
		Me.Controls.Add(Me.BottomRightColor)
		Me.Controls.Add(Me.Borrar1)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.Label20)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label29)
		Me.Controls.Add(Me.Label28)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label13)
		Me.Controls.Add(Me.Volcar1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Volcar2)
		Me.Controls.Add(Me.Borrar2)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label18)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtFocus)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.KeyPreview = True
		Me.Name = "RitarPuntos"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Retirar Puntos"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.Panel2.ResumeLayout(False)
		CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents cmdAnterior As System.Windows.Forms.Button
	Friend WithEvents cmdBuscar As System.Windows.Forms.Button
	Friend WithEvents cmdCancelar As System.Windows.Forms.Button
	Friend WithEvents cmdEliminar As System.Windows.Forms.Button
	Friend WithEvents cmdModificar As System.Windows.Forms.Button
	Friend WithEvents cmdPrimero As System.Windows.Forms.Button
	Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
	Friend WithEvents cmdUltimo As System.Windows.Forms.Button
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Label28 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
End Class
End Namespace
