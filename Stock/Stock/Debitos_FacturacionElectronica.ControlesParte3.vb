Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Debitos_FacturacionElectronica))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.cmdAnular.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnular.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.cmdAnular, "Anular un Comprobante")
        Me.cmdAnular.UseVisualStyleBackColor = False
        Me.cmdAnular.Visible = False
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
        Me.cmdCancelar.Location = New System.Drawing.Point(3, 100)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(35, 35)
        Me.cmdCancelar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmdCancelar, "Cancelar la acción actual")
        Me.cmdCancelar.UseVisualStyleBackColor = False
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.Enabled = False
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.Image = CType(resources.GetObject("cmdBuscar.Image"), System.Drawing.Image)
        Me.cmdBuscar.Location = New System.Drawing.Point(35, 132)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(35, 35)
        Me.cmdBuscar.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cmdBuscar, "Buscar Comprobante")
        Me.cmdBuscar.UseVisualStyleBackColor = False
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.Enabled = False
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.Location = New System.Drawing.Point(35, 4)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(35, 35)
        Me.cmdPrimero.TabIndex = 1
        Me.cmdPrimero.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdPrimero, "Ir al primer registro")
        Me.cmdPrimero.UseVisualStyleBackColor = False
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
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.Enabled = False
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
        Me.cmdEliminar.Location = New System.Drawing.Point(3, 132)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(35, 35)
        Me.cmdEliminar.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.cmdEliminar, "Eliminar un Comprobante")
        Me.cmdEliminar.UseVisualStyleBackColor = False
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
        Me.cmdModificar.Location = New System.Drawing.Point(3, 38)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
        Me.cmdModificar.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
        Me.cmdModificar.UseVisualStyleBackColor = False
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
        Me.cmdGrabar.Location = New System.Drawing.Point(3, 68)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(35, 35)
        Me.cmdGrabar.TabIndex = 4
        Me.cmdGrabar.Tag = ""
        Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Grabar el Comprobante")
        Me.cmdGrabar.UseVisualStyleBackColor = False
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(38, 166)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(32, 34)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "C"
        Me.ToolTip1.SetToolTip(Me.Button2, "Buscar Comprobante")
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.BackColor = System.Drawing.Color.Transparent
        Me.btnImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImprimir.Location = New System.Drawing.Point(3, 200)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(35, 34)
        Me.btnImprimir.TabIndex = 12
        Me.btnImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.btnImprimir, "Imprimir Comprobante")
        Me.btnImprimir.UseVisualStyleBackColor = False
        Me.btnEnviar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnviar.BackColor = System.Drawing.Color.Transparent
        Me.btnEnviar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEnviar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnviar.Image = My.Resources.Resources.correo_electronico
        Me.btnEnviar.Location = New System.Drawing.Point(37, 199)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(34, 35)
        Me.btnEnviar.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.btnEnviar, "Enviar Correo Electronico")
        Me.btnEnviar.UseVisualStyleBackColor = False
        Me.TxtMoneda27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda27.Location = New System.Drawing.Point(80, 16)
        Me.TxtMoneda27.Name = "TxtMoneda27"
        Me.TxtMoneda27.Size = New System.Drawing.Size(72, 20)
        Me.TxtMoneda27.TabIndex = 482
        Me.TxtMoneda27.Text = "TxtMoneda27"
        Me.TxtMoneda27.TxtMonedaBase = "0"
        Me.TxtMoneda27.TxtMonedaDecimales = Nothing
        Me.Label46.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Location = New System.Drawing.Point(8, 40)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(64, 23)
        Me.Label46.TabIndex = 486
        Me.Label46.Text = "Profesional"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox29.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox29.Location = New System.Drawing.Point(80, 40)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(72, 20)
        Me.TextBox29.TabIndex = 484
        Me.TextBox29.Text = "TEXTBOX29"
        Me.Label47.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Location = New System.Drawing.Point(152, 40)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(192, 21)
        Me.Label47.TabIndex = 485
        Me.Label47.Text = "Label47"
        Me.GroupBox9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox9.Controls.Add(Me.Label46)
        Me.GroupBox9.Controls.Add(Me.TextBox29)
        Me.GroupBox9.Controls.Add(Me.Label47)
        Me.GroupBox9.Controls.Add(Me.TxtMoneda27)
        Me.GroupBox9.Location = New System.Drawing.Point(382, 588)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(232, 64)
        Me.GroupBox9.TabIndex = 489
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Visible = False
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.cmdImpBorrador)
        Me.Panel3.Controls.Add(Me.cmdPedido)
        Me.Panel3.Controls.Add(Me.ConsultaPro)
        Me.Panel3.Controls.Add(Me.ConsultaCli)
        Me.Panel3.Controls.Add(Me.cmdImprimir)
        Me.Panel3.Location = New System.Drawing.Point(1238, 216)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(80, 384)
        Me.Panel3.TabIndex = 490
        Me.Panel3.Visible = False
        Me.Label50.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label50.BackColor = System.Drawing.Color.White
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.IndianRed
        Me.Label50.Location = New System.Drawing.Point(462, 668)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(192, 24)
        Me.Label50.TabIndex = 499
        Me.Label50.Text = "USUARIO"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label50.Visible = False
        Me.Label51.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(1238, 592)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(80, 72)
        Me.Label51.TabIndex = 500
        Me.Label51.Text = "<< F1 >> Grabar"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label51.Visible = False
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.CheckBox1)
        Me.Panel5.Controls.Add(Me.Label150)
        Me.Panel5.Controls.Add(Me.Label141)
        Me.Panel5.Controls.Add(Me.Label142)
        Me.Panel5.Controls.Add(Me.Label143)
        Me.Panel5.Controls.Add(Me.Label144)
        Me.Panel5.Controls.Add(Me.Label145)
        Me.Panel5.Controls.Add(Me.Label146)
        Me.Panel5.Controls.Add(Me.Label147)
        Me.Panel5.Controls.Add(Me.Label148)
        Me.Panel5.Controls.Add(Me.GroupBox12)
        Me.Panel5.Controls.Add(Me.Label111)
        Me.Panel5.Controls.Add(Me.Label112)
        Me.Panel5.Controls.Add(Me.Label113)
        Me.Panel5.Controls.Add(Me.Label114)
        Me.Panel5.Controls.Add(Me.Label110)
        Me.Panel5.Controls.Add(Me.Label109)
        Me.Panel5.Controls.Add(Me.Label108)
        Me.Panel5.Controls.Add(Me.Label107)
        Me.Panel5.Controls.Add(Me.dgMaquina)
        Me.Panel5.Controls.Add(Me.Label106)
        Me.Panel5.Controls.Add(Me.Label105)
        Me.Panel5.Controls.Add(Me.Label104)
        Me.Panel5.Controls.Add(Me.Label103)
        Me.Panel5.Controls.Add(Me.Label102)
        Me.Panel5.Controls.Add(Me.Label101)
        Me.Panel5.Controls.Add(Me.Label100)
        Me.Panel5.Controls.Add(Me.Label99)
        Me.Panel5.Controls.Add(Me.Label98)
        Me.Panel5.Controls.Add(Me.dgMaquinas)
        Me.Panel5.Controls.Add(Me.Label97)
        Me.Panel5.Controls.Add(Me.Label96)
        Me.Panel5.Controls.Add(Me.Label95)
        Me.Panel5.Controls.Add(Me.TxtMoneda111)
        Me.Panel5.Controls.Add(Me.TxtMoneda112)
        Me.Panel5.Controls.Add(Me.TxtMoneda113)
        Me.Panel5.Controls.Add(Me.TxtMoneda114)
        Me.Panel5.Controls.Add(Me.TxtMoneda115)
        Me.Panel5.Controls.Add(Me.TxtMoneda116)
        Me.Panel5.Controls.Add(Me.TxtMoneda117)
        Me.Panel5.Controls.Add(Me.TxtMoneda118)
        Me.Panel5.Controls.Add(Me.TxtMoneda119)
        Me.Panel5.Controls.Add(Me.TxtMoneda120)
        Me.Panel5.Controls.Add(Me.TxtMoneda121)
        Me.Panel5.Controls.Add(Me.TxtMoneda122)
        Me.Panel5.Controls.Add(Me.TxtMoneda123)
        Me.Panel5.Controls.Add(Me.TxtMoneda124)
        Me.Panel5.Controls.Add(Me.TxtMoneda125)
        Me.Panel5.Controls.Add(Me.TxtMoneda126)
        Me.Panel5.Controls.Add(Me.TxtMoneda127)
        Me.Panel5.Controls.Add(Me.Label94)
        Me.Panel5.Controls.Add(Me.TxtMoneda128)
        Me.Panel5.Controls.Add(Me.TxtMoneda93)
        Me.Panel5.Controls.Add(Me.TxtMoneda94)
        Me.Panel5.Controls.Add(Me.TxtMoneda95)
        Me.Panel5.Controls.Add(Me.TxtMoneda96)
        Me.Panel5.Controls.Add(Me.TxtMoneda97)
        Me.Panel5.Controls.Add(Me.TxtMoneda98)
        Me.Panel5.Controls.Add(Me.TxtMoneda99)
        Me.Panel5.Controls.Add(Me.TxtMoneda100)
        Me.Panel5.Controls.Add(Me.TxtMoneda101)
        Me.Panel5.Controls.Add(Me.TxtMoneda102)
        Me.Panel5.Controls.Add(Me.TxtMoneda103)
        Me.Panel5.Controls.Add(Me.TxtMoneda104)
        Me.Panel5.Controls.Add(Me.TxtMoneda105)
        Me.Panel5.Controls.Add(Me.TxtMoneda106)
        Me.Panel5.Controls.Add(Me.TxtMoneda107)
        Me.Panel5.Controls.Add(Me.TxtMoneda108)
        Me.Panel5.Controls.Add(Me.TxtMoneda109)
        Me.Panel5.Controls.Add(Me.Label93)
        Me.Panel5.Controls.Add(Me.TxtMoneda110)
        Me.Panel5.Controls.Add(Me.TxtMoneda91)
        Me.Panel5.Controls.Add(Me.TxtMoneda92)
        Me.Panel5.Controls.Add(Me.TxtMoneda83)
        Me.Panel5.Controls.Add(Me.TxtMoneda84)
        Me.Panel5.Controls.Add(Me.TxtMoneda85)
        Me.Panel5.Controls.Add(Me.TxtMoneda86)
        Me.Panel5.Controls.Add(Me.TxtMoneda87)
        Me.Panel5.Controls.Add(Me.TxtMoneda88)
        Me.Panel5.Controls.Add(Me.TxtMoneda89)
        Me.Panel5.Controls.Add(Me.TxtMoneda90)
        Me.Panel5.Controls.Add(Me.TxtMoneda82)
        Me.Panel5.Controls.Add(Me.TxtMoneda81)
        Me.Panel5.Controls.Add(Me.TxtMoneda80)
        Me.Panel5.Controls.Add(Me.TxtMoneda79)
        Me.Panel5.Controls.Add(Me.TxtMoneda78)
        Me.Panel5.Controls.Add(Me.TxtMoneda65)
        Me.Panel5.Controls.Add(Me.TxtMoneda64)
        Me.Panel5.Controls.Add(Me.Label92)
        Me.Panel5.Controls.Add(Me.Button3)
        Me.Panel5.Controls.Add(Me.txtTipoComprobante4)
        Me.Panel5.Controls.Add(Me.Label78)
        Me.Panel5.Controls.Add(Me.txtTipoComprobante3)
        Me.Panel5.Controls.Add(Me.Label74)
        Me.Panel5.Controls.Add(Me.TxtMoneda63)
        Me.Panel5.Controls.Add(Me.txtTipoComprobante2)
        Me.Panel5.Controls.Add(Me.Label73)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1318, 698)
        Me.Panel5.TabIndex = 529
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(217, 439)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(26, 17)
        Me.CheckBox1.TabIndex = 706
        Me.CheckBox1.Text = vbCrLf
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.Label150.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label150.BackColor = System.Drawing.Color.Transparent
        Me.Label150.Location = New System.Drawing.Point(29, 436)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(182, 20)
        Me.Label150.TabIndex = 707
        Me.Label150.Text = "HABILITAR ANT. ( * )"
        Me.Label150.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label141.BackColor = System.Drawing.Color.Transparent
        Me.Label141.Location = New System.Drawing.Point(987, 509)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(80, 16)
        Me.Label141.TabIndex = 706
        Me.Label141.Text = "Cocido"
        Me.Label141.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label142.BackColor = System.Drawing.Color.Transparent
        Me.Label142.Location = New System.Drawing.Point(875, 509)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(80, 16)
        Me.Label142.TabIndex = 705
        Me.Label142.Text = "Leche"
        Me.Label142.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label143.BackColor = System.Drawing.Color.Transparent
        Me.Label143.Location = New System.Drawing.Point(763, 509)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(80, 16)
        Me.Label143.TabIndex = 704
        Me.Label143.Text = "Chocolate"
        Me.Label143.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label144.BackColor = System.Drawing.Color.Transparent
        Me.Label144.Location = New System.Drawing.Point(651, 509)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(80, 16)
        Me.Label144.TabIndex = 703
        Me.Label144.Text = "Capuchino"
        Me.Label144.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label145.BackColor = System.Drawing.Color.Transparent
        Me.Label145.Location = New System.Drawing.Point(539, 509)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(80, 16)
        Me.Label145.TabIndex = 702
        Me.Label145.Text = "C/ Leche"
        Me.Label145.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label146.BackColor = System.Drawing.Color.Transparent
        Me.Label146.Location = New System.Drawing.Point(427, 508)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(80, 16)
        Me.Label146.TabIndex = 701
        Me.Label146.Text = "Cortado"
        Me.Label146.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label147.BackColor = System.Drawing.Color.Transparent
        Me.Label147.Location = New System.Drawing.Point(315, 509)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(80, 16)
        Me.Label147.TabIndex = 700
        Me.Label147.Text = "Largo"
        Me.Label147.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label148.BackColor = System.Drawing.Color.Transparent
        Me.Label148.Location = New System.Drawing.Point(203, 509)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(80, 16)
        Me.Label148.TabIndex = 699
        Me.Label148.Text = "Corto"
        Me.Label148.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.GroupBox12.Controls.Add(Me.Label139)
        Me.GroupBox12.Controls.Add(Me.Label137)
        Me.GroupBox12.Controls.Add(Me.Label138)
        Me.GroupBox12.Controls.Add(Me.Label136)
        Me.GroupBox12.Controls.Add(Me.Label135)
        Me.GroupBox12.Controls.Add(Me.Label69)
        Me.GroupBox12.Controls.Add(Me.TextBox43)
        Me.GroupBox12.Controls.Add(Me.TextBox42)
        Me.GroupBox12.Controls.Add(Me.TextBox41)
        Me.GroupBox12.Controls.Add(Me.TextBox40)
        Me.GroupBox12.Location = New System.Drawing.Point(27, 430)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(1202, 91)
        Me.GroupBox12.TabIndex = 698
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Nueva Máquina"
        Me.GroupBox12.Visible = False
        Me.Label139.BackColor = System.Drawing.Color.Transparent
        Me.Label139.Location = New System.Drawing.Point(130, 47)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(146, 20)
        Me.Label139.TabIndex = 705
        Me.Label139.Text = "Label139"
        Me.Label139.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label137.BackColor = System.Drawing.Color.Transparent
        Me.Label137.Location = New System.Drawing.Point(680, 47)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(80, 20)
        Me.Label137.TabIndex = 704
        Me.Label137.Text = "Label137"
        Me.Label137.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label138.BackColor = System.Drawing.Color.Transparent
        Me.Label138.Location = New System.Drawing.Point(568, 18)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(80, 20)
        Me.Label138.TabIndex = 703
        Me.Label138.Text = "Estado* :"
        Me.Label138.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label136.BackColor = System.Drawing.Color.Transparent
        Me.Label136.Location = New System.Drawing.Point(854, 18)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(116, 20)
        Me.Label136.TabIndex = 701
        Me.Label136.Text = "Observación :"
        Me.Label136.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label135.BackColor = System.Drawing.Color.Transparent
        Me.Label135.Location = New System.Drawing.Point(330, 18)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(109, 20)
        Me.Label135.TabIndex = 700
        Me.Label135.Text = "Número Máquina :"
        Me.Label135.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Location = New System.Drawing.Point(18, 18)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(120, 20)
        Me.Label69.TabIndex = 699
        Me.Label69.Text = "Codigo Máquina:"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TextBox43.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox43.Location = New System.Drawing.Point(857, 47)
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(324, 20)
        Me.TextBox43.TabIndex = 617
        Me.TextBox43.Text = "TextBox43"
        Me.TextBox42.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox42.Location = New System.Drawing.Point(571, 47)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(104, 20)
        Me.TextBox42.TabIndex = 616
        Me.TextBox42.Text = "TextBox42"
        Me.TextBox41.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox41.Location = New System.Drawing.Point(333, 47)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(104, 20)
        Me.TextBox41.TabIndex = 615
        Me.TextBox41.Text = "TextBox41"
        Me.TextBox40.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox40.Location = New System.Drawing.Point(21, 47)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(104, 20)
        Me.TextBox40.TabIndex = 614
        Me.TextBox40.Text = "TextBox40"
        Me.Label111.BackColor = System.Drawing.Color.White
        Me.Label111.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label111.Location = New System.Drawing.Point(1151, 40)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(3, 381)
        Me.Label111.TabIndex = 697
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label112.BackColor = System.Drawing.Color.White
        Me.Label112.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label112.Location = New System.Drawing.Point(1001, 40)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(3, 381)
        Me.Label112.TabIndex = 696
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label113.BackColor = System.Drawing.Color.White
        Me.Label113.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label113.Location = New System.Drawing.Point(850, 40)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(3, 381)
        Me.Label113.TabIndex = 695
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label114.BackColor = System.Drawing.Color.White
        Me.Label114.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label114.Location = New System.Drawing.Point(701, 40)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(3, 381)
        Me.Label114.TabIndex = 694
        Me.Label114.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label110.BackColor = System.Drawing.Color.White
        Me.Label110.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label110.Location = New System.Drawing.Point(551, 40)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(3, 381)
        Me.Label110.TabIndex = 693
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label109.BackColor = System.Drawing.Color.White
        Me.Label109.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label109.Location = New System.Drawing.Point(402, 40)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(3, 381)
        Me.Label109.TabIndex = 692
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label108.BackColor = System.Drawing.Color.White
        Me.Label108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label108.Location = New System.Drawing.Point(250, 40)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(3, 381)
        Me.Label108.TabIndex = 691
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label107.BackColor = System.Drawing.Color.White
        Me.Label107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label107.Location = New System.Drawing.Point(101, 41)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(3, 380)
        Me.Label107.TabIndex = 690
        Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.dgMaquina.AllowUserToAddRows = False
        Me.dgMaquina.AllowUserToDeleteRows = False
        Me.dgMaquina.AllowUserToResizeColumns = False
        Me.dgMaquina.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMaquina.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.Format = "N0"
        DataGridViewCellStyle1.NullValue = "0"
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMaquina.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMaquina.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMaquina.Location = New System.Drawing.Point(27, 60)
        Me.dgMaquina.MultiSelect = False
        Me.dgMaquina.Name = "dgMaquina"
        Me.dgMaquina.RowHeadersWidth = 12
        Me.dgMaquina.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgMaquina.ShowEditingIcon = False
        Me.dgMaquina.Size = New System.Drawing.Size(1276, 361)
        Me.dgMaquina.TabIndex = 689
        Me.Label106.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label106.Location = New System.Drawing.Point(29, 41)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(71, 16)
        Me.Label106.TabIndex = 688
        Me.Label106.Text = "Máquina"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label105.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label105.Location = New System.Drawing.Point(1155, 41)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(146, 16)
        Me.Label105.TabIndex = 687
        Me.Label105.Text = "Cocido"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label104.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label104.Location = New System.Drawing.Point(1005, 41)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(145, 16)
        Me.Label104.TabIndex = 686
        Me.Label104.Text = "Leche"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label103.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label103.Location = New System.Drawing.Point(854, 41)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(146, 16)
        Me.Label103.TabIndex = 685
        Me.Label103.Text = "Chocolate"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label102.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label102.Location = New System.Drawing.Point(705, 41)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(144, 16)
        Me.Label102.TabIndex = 684
        Me.Label102.Text = "Capuchino"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label101.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label101.Location = New System.Drawing.Point(555, 41)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(145, 16)
        Me.Label101.TabIndex = 683
        Me.Label101.Text = "C/ Leche"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label100.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label100.Location = New System.Drawing.Point(406, 41)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(144, 16)
        Me.Label100.TabIndex = 682
        Me.Label100.Text = "Cortado"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label99.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label99.Location = New System.Drawing.Point(254, 41)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(147, 16)
        Me.Label99.TabIndex = 681
        Me.Label99.Text = "Largo"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label98.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label98.Location = New System.Drawing.Point(105, 41)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(144, 16)
        Me.Label98.TabIndex = 680
        Me.Label98.Text = "Corto"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.dgMaquinas.AllowSorting = False
        Me.dgMaquinas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMaquinas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgMaquinas.DataMember = ""
        Me.dgMaquinas.FlatMode = True
        Me.dgMaquinas.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgMaquinas.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgMaquinas.Location = New System.Drawing.Point(27, 40)
        Me.dgMaquinas.Name = "dgMaquinas"
        Me.dgMaquinas.PreferredColumnWidth = 35
        Me.dgMaquinas.Size = New System.Drawing.Size(1276, 244)
        Me.dgMaquinas.TabIndex = 679
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.Location = New System.Drawing.Point(91, 665)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(80, 20)
        Me.Label97.TabIndex = 678
        Me.Label97.Text = "Grs :"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label96.BackColor = System.Drawing.Color.Transparent
        Me.Label96.Location = New System.Drawing.Point(91, 606)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(80, 20)
        Me.Label96.TabIndex = 677
        Me.Label96.Text = "Grs :"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label95.BackColor = System.Drawing.Color.Transparent
        Me.Label95.Location = New System.Drawing.Point(91, 551)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(80, 20)
        Me.Label95.TabIndex = 676
        Me.Label95.Text = "Grs :"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda111.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda111.Location = New System.Drawing.Point(203, 642)
        Me.TxtMoneda111.Name = "TxtMoneda111"
        Me.TxtMoneda111.ReadOnly = True
        Me.TxtMoneda111.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda111.TabIndex = 675
        Me.TxtMoneda111.Text = "TxtMoneda111"
        Me.TxtMoneda111.TxtMonedaBase = "0"
        Me.TxtMoneda111.TxtMonedaDecimales = ""
        Me.TxtMoneda112.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda112.Location = New System.Drawing.Point(315, 642)
        Me.TxtMoneda112.Name = "TxtMoneda112"
        Me.TxtMoneda112.ReadOnly = True
        Me.TxtMoneda112.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda112.TabIndex = 674
        Me.TxtMoneda112.Text = "TxtMoneda112"
        Me.TxtMoneda112.TxtMonedaBase = "0"
        Me.TxtMoneda112.TxtMonedaDecimales = ""
        Me.TxtMoneda113.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda113.Location = New System.Drawing.Point(427, 642)
        Me.TxtMoneda113.Name = "TxtMoneda113"
        Me.TxtMoneda113.ReadOnly = True
        Me.TxtMoneda113.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda113.TabIndex = 673
        Me.TxtMoneda113.Text = "TxtMoneda113"
        Me.TxtMoneda113.TxtMonedaBase = "0"
        Me.TxtMoneda113.TxtMonedaDecimales = ""
        Me.TxtMoneda114.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda114.Location = New System.Drawing.Point(539, 642)
        Me.TxtMoneda114.Name = "TxtMoneda114"
        Me.TxtMoneda114.ReadOnly = True
        Me.TxtMoneda114.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda114.TabIndex = 672
        Me.TxtMoneda114.Text = "TxtMoneda114"
        Me.TxtMoneda114.TxtMonedaBase = "0"
        Me.TxtMoneda114.TxtMonedaDecimales = ""
        Me.TxtMoneda115.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda115.Location = New System.Drawing.Point(651, 642)
        Me.TxtMoneda115.Name = "TxtMoneda115"
        Me.TxtMoneda115.ReadOnly = True
        Me.TxtMoneda115.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda115.TabIndex = 671
        Me.TxtMoneda115.Text = "TxtMoneda115"
        Me.TxtMoneda115.TxtMonedaBase = "0"
        Me.TxtMoneda115.TxtMonedaDecimales = ""
        Me.TxtMoneda116.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda116.Location = New System.Drawing.Point(763, 642)
        Me.TxtMoneda116.Name = "TxtMoneda116"
        Me.TxtMoneda116.ReadOnly = True
        Me.TxtMoneda116.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda116.TabIndex = 670
        Me.TxtMoneda116.Text = "TxtMoneda116"
        Me.TxtMoneda116.TxtMonedaBase = "0"
        Me.TxtMoneda116.TxtMonedaDecimales = ""
        Me.TxtMoneda117.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda117.Location = New System.Drawing.Point(875, 642)
        Me.TxtMoneda117.Name = "TxtMoneda117"
        Me.TxtMoneda117.ReadOnly = True
        Me.TxtMoneda117.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda117.TabIndex = 669
        Me.TxtMoneda117.Text = "TxtMoneda117"
        Me.TxtMoneda117.TxtMonedaBase = "0"
        Me.TxtMoneda117.TxtMonedaDecimales = ""
        Me.TxtMoneda118.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda118.Location = New System.Drawing.Point(987, 642)
        Me.TxtMoneda118.Name = "TxtMoneda118"
        Me.TxtMoneda118.ReadOnly = True
        Me.TxtMoneda118.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda118.TabIndex = 668
        Me.TxtMoneda118.Text = "TxtMoneda118"
        Me.TxtMoneda118.TxtMonedaBase = "0"
        Me.TxtMoneda118.TxtMonedaDecimales = ""
        Me.TxtMoneda119.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda119.Location = New System.Drawing.Point(203, 665)
        Me.TxtMoneda119.Name = "TxtMoneda119"
        Me.TxtMoneda119.ReadOnly = True
        Me.TxtMoneda119.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda119.TabIndex = 667
        Me.TxtMoneda119.Text = "TxtMoneda119"
        Me.TxtMoneda119.TxtMonedaBase = "0"
        Me.TxtMoneda119.TxtMonedaDecimales = ""
        Me.TxtMoneda120.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda120.Location = New System.Drawing.Point(315, 665)
        Me.TxtMoneda120.Name = "TxtMoneda120"
        Me.TxtMoneda120.ReadOnly = True
        Me.TxtMoneda120.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda120.TabIndex = 666
        Me.TxtMoneda120.Text = "TxtMoneda120"
        Me.TxtMoneda120.TxtMonedaBase = "0"
        Me.TxtMoneda120.TxtMonedaDecimales = ""
        Me.TxtMoneda121.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda121.Location = New System.Drawing.Point(427, 665)
        Me.TxtMoneda121.Name = "TxtMoneda121"
        Me.TxtMoneda121.ReadOnly = True
        Me.TxtMoneda121.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda121.TabIndex = 665
        Me.TxtMoneda121.Text = "TxtMoneda121"
        Me.TxtMoneda121.TxtMonedaBase = "0"
        Me.TxtMoneda121.TxtMonedaDecimales = ""
        Me.TxtMoneda122.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda122.Location = New System.Drawing.Point(539, 665)
        Me.TxtMoneda122.Name = "TxtMoneda122"
        Me.TxtMoneda122.ReadOnly = True
        Me.TxtMoneda122.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda122.TabIndex = 664
        Me.TxtMoneda122.Text = "TxtMoneda122"
        Me.TxtMoneda122.TxtMonedaBase = "0"
        Me.TxtMoneda122.TxtMonedaDecimales = ""
        Me.TxtMoneda123.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda123.Location = New System.Drawing.Point(651, 665)
        Me.TxtMoneda123.Name = "TxtMoneda123"
        Me.TxtMoneda123.ReadOnly = True
        Me.TxtMoneda123.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda123.TabIndex = 663
        Me.TxtMoneda123.Text = "TxtMoneda123"
        Me.TxtMoneda123.TxtMonedaBase = "0"
        Me.TxtMoneda123.TxtMonedaDecimales = ""
        Me.TxtMoneda124.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda124.Location = New System.Drawing.Point(763, 665)
        Me.TxtMoneda124.Name = "TxtMoneda124"
        Me.TxtMoneda124.ReadOnly = True
        Me.TxtMoneda124.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda124.TabIndex = 662
        Me.TxtMoneda124.Text = "TxtMoneda124"
        Me.TxtMoneda124.TxtMonedaBase = "0"
        Me.TxtMoneda124.TxtMonedaDecimales = ""
        Me.TxtMoneda125.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda125.Location = New System.Drawing.Point(875, 665)
        Me.TxtMoneda125.Name = "TxtMoneda125"
        Me.TxtMoneda125.ReadOnly = True
        Me.TxtMoneda125.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda125.TabIndex = 661
        Me.TxtMoneda125.Text = "TxtMoneda125"
        Me.TxtMoneda125.TxtMonedaBase = "0"
        Me.TxtMoneda125.TxtMonedaDecimales = ""
        Me.TxtMoneda126.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda126.Location = New System.Drawing.Point(987, 665)
        Me.TxtMoneda126.Name = "TxtMoneda126"
        Me.TxtMoneda126.ReadOnly = True
        Me.TxtMoneda126.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda126.TabIndex = 660
        Me.TxtMoneda126.Text = "TxtMoneda126"
        Me.TxtMoneda126.TxtMonedaBase = "0"
        Me.TxtMoneda126.TxtMonedaDecimales = ""
        Me.TxtMoneda127.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda127.Location = New System.Drawing.Point(1073, 641)
        Me.TxtMoneda127.Name = "TxtMoneda127"
        Me.TxtMoneda127.ReadOnly = True
        Me.TxtMoneda127.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda127.TabIndex = 659
        Me.TxtMoneda127.Text = "TxtMoneda127"
        Me.TxtMoneda127.TxtMonedaBase = "0"
        Me.TxtMoneda127.TxtMonedaDecimales = ""
        Me.TxtMoneda127.Visible = False
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Location = New System.Drawing.Point(91, 642)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(80, 20)
        Me.Label94.TabIndex = 658
        Me.Label94.Text = "Granos :"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda128.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda128.Location = New System.Drawing.Point(1073, 664)
        Me.TxtMoneda128.Name = "TxtMoneda128"
        Me.TxtMoneda128.ReadOnly = True
        Me.TxtMoneda128.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda128.TabIndex = 657
        Me.TxtMoneda128.Text = "TxtMoneda128"
        Me.TxtMoneda128.TxtMonedaBase = "0"
        Me.TxtMoneda128.TxtMonedaDecimales = ""
        Me.TxtMoneda128.Visible = False
        Me.TxtMoneda93.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda93.Location = New System.Drawing.Point(203, 582)
        Me.TxtMoneda93.Name = "TxtMoneda93"
        Me.TxtMoneda93.ReadOnly = True
        Me.TxtMoneda93.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda93.TabIndex = 656
        Me.TxtMoneda93.Text = "TxtMoneda93"
        Me.TxtMoneda93.TxtMonedaBase = "0"
        Me.TxtMoneda93.TxtMonedaDecimales = ""
        Me.TxtMoneda94.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda94.Location = New System.Drawing.Point(315, 582)
        Me.TxtMoneda94.Name = "TxtMoneda94"
        Me.TxtMoneda94.ReadOnly = True
        Me.TxtMoneda94.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda94.TabIndex = 655
        Me.TxtMoneda94.Text = "TxtMoneda94"
        Me.TxtMoneda94.TxtMonedaBase = "0"
        Me.TxtMoneda94.TxtMonedaDecimales = ""
        Me.TxtMoneda95.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda95.Location = New System.Drawing.Point(427, 582)
        Me.TxtMoneda95.Name = "TxtMoneda95"
        Me.TxtMoneda95.ReadOnly = True
        Me.TxtMoneda95.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda95.TabIndex = 654
        Me.TxtMoneda95.Text = "TxtMoneda95"
        Me.TxtMoneda95.TxtMonedaBase = "0"
        Me.TxtMoneda95.TxtMonedaDecimales = ""
        Me.TxtMoneda96.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda96.Location = New System.Drawing.Point(539, 582)
        Me.TxtMoneda96.Name = "TxtMoneda96"
        Me.TxtMoneda96.ReadOnly = True
        Me.TxtMoneda96.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda96.TabIndex = 653
        Me.TxtMoneda96.Text = "TxtMoneda96"
        Me.TxtMoneda96.TxtMonedaBase = "0"
        Me.TxtMoneda96.TxtMonedaDecimales = ""
        Me.TxtMoneda97.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda97.Location = New System.Drawing.Point(651, 582)
        Me.TxtMoneda97.Name = "TxtMoneda97"
        Me.TxtMoneda97.ReadOnly = True
        Me.TxtMoneda97.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda97.TabIndex = 652
        Me.TxtMoneda97.Text = "TxtMoneda97"
        Me.TxtMoneda97.TxtMonedaBase = "0"
        Me.TxtMoneda97.TxtMonedaDecimales = ""
        Me.TxtMoneda98.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda98.Location = New System.Drawing.Point(763, 582)
        Me.TxtMoneda98.Name = "TxtMoneda98"
        Me.TxtMoneda98.ReadOnly = True
        Me.TxtMoneda98.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda98.TabIndex = 651
        Me.TxtMoneda98.Text = "TxtMoneda98"
        Me.TxtMoneda98.TxtMonedaBase = "0"
        Me.TxtMoneda98.TxtMonedaDecimales = ""
        Me.TxtMoneda99.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda99.Location = New System.Drawing.Point(875, 582)
        Me.TxtMoneda99.Name = "TxtMoneda99"
        Me.TxtMoneda99.ReadOnly = True
        Me.TxtMoneda99.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda99.TabIndex = 650
        Me.TxtMoneda99.Text = "TxtMoneda99"
        Me.TxtMoneda99.TxtMonedaBase = "0"
        Me.TxtMoneda99.TxtMonedaDecimales = ""
        Me.TxtMoneda100.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda100.Location = New System.Drawing.Point(987, 582)
        Me.TxtMoneda100.Name = "TxtMoneda100"
        Me.TxtMoneda100.ReadOnly = True
        Me.TxtMoneda100.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda100.TabIndex = 649
        Me.TxtMoneda100.Text = "TxtMoneda100"
        Me.TxtMoneda100.TxtMonedaBase = "0"
        Me.TxtMoneda100.TxtMonedaDecimales = ""
        Me.TxtMoneda101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda101.Location = New System.Drawing.Point(203, 606)
        Me.TxtMoneda101.Name = "TxtMoneda101"
        Me.TxtMoneda101.ReadOnly = True
    End Sub

End Class
End Namespace
