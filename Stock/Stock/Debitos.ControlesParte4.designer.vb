Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda12.Location = New System.Drawing.Point(171, 80)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.ReadOnly = True
        Me.TxtMoneda12.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda12.TabIndex = 459
        Me.TxtMoneda12.Text = "TxtMoneda12"
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda11.Location = New System.Drawing.Point(171, 56)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.ReadOnly = True
        Me.TxtMoneda11.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda11.TabIndex = 458
        Me.TxtMoneda11.Text = "TxtMoneda11"
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = Nothing
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda10.Location = New System.Drawing.Point(171, 32)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.ReadOnly = True
        Me.TxtMoneda10.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda10.TabIndex = 457
        Me.TxtMoneda10.Text = "TxtMoneda10"
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = Nothing
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda9.Location = New System.Drawing.Point(171, 8)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.ReadOnly = True
        Me.TxtMoneda9.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda9.TabIndex = 456
        Me.TxtMoneda9.Text = "TxtMoneda9"
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(759, 596)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 406
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        Me.cmdImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimir.BackColor = System.Drawing.Color.White
        Me.cmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimir.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdImprimir.Location = New System.Drawing.Point(4, 8)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(72, 72)
        Me.cmdImprimir.TabIndex = 493
        Me.cmdImprimir.Text = "F2 Imprimir Factura"
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ToolTip1.SetToolTip(Me.cmdImprimir, "Imprimir Factura")
        Me.cmdImprimir.UseVisualStyleBackColor = False
        Me.cmdImprimir.Visible = False
        Me.ConsultaCli.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConsultaCli.BackColor = System.Drawing.Color.Transparent
        Me.ConsultaCli.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ConsultaCli.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConsultaCli.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ConsultaCli.Location = New System.Drawing.Point(4, 83)
        Me.ConsultaCli.Name = "ConsultaCli"
        Me.ConsultaCli.Size = New System.Drawing.Size(72, 72)
        Me.ConsultaCli.TabIndex = 494
        Me.ConsultaCli.Text = "F3 Consulta Clientes"
        Me.ConsultaCli.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ToolTip1.SetToolTip(Me.ConsultaCli, "Buscar Comprobante")
        Me.ConsultaCli.UseVisualStyleBackColor = False
        Me.ConsultaPro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConsultaPro.BackColor = System.Drawing.Color.White
        Me.ConsultaPro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ConsultaPro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConsultaPro.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ConsultaPro.Location = New System.Drawing.Point(4, 158)
        Me.ConsultaPro.Name = "ConsultaPro"
        Me.ConsultaPro.Size = New System.Drawing.Size(72, 72)
        Me.ConsultaPro.TabIndex = 495
        Me.ConsultaPro.Text = "F9 Consulta Productos"
        Me.ConsultaPro.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ToolTip1.SetToolTip(Me.ConsultaPro, "Buscar Comprobante")
        Me.ConsultaPro.UseVisualStyleBackColor = False
        Me.cmdPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPedido.BackColor = System.Drawing.Color.White
        Me.cmdPedido.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPedido.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdPedido.Location = New System.Drawing.Point(4, 232)
        Me.cmdPedido.Name = "cmdPedido"
        Me.cmdPedido.Size = New System.Drawing.Size(72, 72)
        Me.cmdPedido.TabIndex = 496
        Me.cmdPedido.Text = "F4 Imprimir Pedido"
        Me.cmdPedido.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ToolTip1.SetToolTip(Me.cmdPedido, "Imprimir Pedido")
        Me.cmdPedido.UseVisualStyleBackColor = False
        Me.cmdImpBorrador.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImpBorrador.BackColor = System.Drawing.Color.White
        Me.cmdImpBorrador.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdImpBorrador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImpBorrador.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdImpBorrador.Location = New System.Drawing.Point(4, 307)
        Me.cmdImpBorrador.Name = "cmdImpBorrador"
        Me.cmdImpBorrador.Size = New System.Drawing.Size(72, 72)
        Me.cmdImpBorrador.TabIndex = 497
        Me.cmdImpBorrador.Text = "F5 Imprimir Borrador"
        Me.cmdImpBorrador.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ToolTip1.SetToolTip(Me.cmdImpBorrador, "Imprimir Pedido")
        Me.cmdImpBorrador.UseVisualStyleBackColor = False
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
        Me.GroupBox9.Location = New System.Drawing.Point(58, 592)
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
        Me.Panel3.Location = New System.Drawing.Point(914, 216)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(80, 384)
        Me.Panel3.TabIndex = 490
        Me.Panel3.Visible = False
        Me.Label50.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label50.BackColor = System.Drawing.Color.White
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.IndianRed
        Me.Label50.Location = New System.Drawing.Point(138, 672)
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
        Me.Label51.Location = New System.Drawing.Point(914, 592)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(80, 72)
        Me.Label51.TabIndex = 500
        Me.Label51.Text = "<< F1 >> Grabar"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label51.Visible = False
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.dgMaquina)
        Me.Panel5.Controls.Add(Me.Label111)
        Me.Panel5.Controls.Add(Me.Label112)
        Me.Panel5.Controls.Add(Me.Label113)
        Me.Panel5.Controls.Add(Me.Label114)
        Me.Panel5.Controls.Add(Me.Label110)
        Me.Panel5.Controls.Add(Me.Label109)
        Me.Panel5.Controls.Add(Me.Label108)
        Me.Panel5.Controls.Add(Me.Label107)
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
        Me.Panel5.Controls.Add(Me.TextBox34)
        Me.Panel5.Controls.Add(Me.Label78)
        Me.Panel5.Controls.Add(Me.TextBox33)
        Me.Panel5.Controls.Add(Me.Label74)
        Me.Panel5.Controls.Add(Me.TxtMoneda63)
        Me.Panel5.Controls.Add(Me.TextBox32)
        Me.Panel5.Controls.Add(Me.Label73)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(994, 702)
        Me.Panel5.TabIndex = 529
        Me.dgMaquina.AllowUserToAddRows = False
        Me.dgMaquina.AllowUserToDeleteRows = False
        Me.dgMaquina.AllowUserToResizeColumns = False
        Me.dgMaquina.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMaquina.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!)
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMaquina.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgMaquina.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMaquina.Location = New System.Drawing.Point(27, 60)
        Me.dgMaquina.MultiSelect = False
        Me.dgMaquina.Name = "dgMaquina"
        Me.dgMaquina.RowHeadersWidth = 12
        Me.dgMaquina.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgMaquina.ShowEditingIcon = False
        Me.dgMaquina.Size = New System.Drawing.Size(952, 248)
        Me.dgMaquina.TabIndex = 689
        Me.Label111.BackColor = System.Drawing.Color.White
        Me.Label111.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label111.Location = New System.Drawing.Point(995, 40)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(4, 20)
        Me.Label111.TabIndex = 697
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label112.BackColor = System.Drawing.Color.White
        Me.Label112.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label112.Location = New System.Drawing.Point(877, 40)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(4, 20)
        Me.Label112.TabIndex = 696
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label113.BackColor = System.Drawing.Color.White
        Me.Label113.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label113.Location = New System.Drawing.Point(756, 40)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(4, 20)
        Me.Label113.TabIndex = 695
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label114.BackColor = System.Drawing.Color.White
        Me.Label114.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label114.Location = New System.Drawing.Point(636, 40)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(4, 20)
        Me.Label114.TabIndex = 694
        Me.Label114.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label110.BackColor = System.Drawing.Color.White
        Me.Label110.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label110.Location = New System.Drawing.Point(516, 40)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(4, 20)
        Me.Label110.TabIndex = 693
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label109.BackColor = System.Drawing.Color.White
        Me.Label109.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label109.Location = New System.Drawing.Point(396, 40)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(4, 20)
        Me.Label109.TabIndex = 692
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label108.BackColor = System.Drawing.Color.White
        Me.Label108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label108.Location = New System.Drawing.Point(276, 40)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(4, 20)
        Me.Label108.TabIndex = 691
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label107.BackColor = System.Drawing.Color.White
        Me.Label107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label107.Location = New System.Drawing.Point(117, 40)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(4, 20)
        Me.Label107.TabIndex = 690
        Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label106.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label106.Location = New System.Drawing.Point(29, 41)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(86, 16)
        Me.Label106.TabIndex = 688
        Me.Label106.Text = "Máquina"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label105.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label105.Location = New System.Drawing.Point(1000, 41)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(117, 16)
        Me.Label105.TabIndex = 687
        Me.Label105.Text = "Cocido"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label104.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label104.Location = New System.Drawing.Point(882, 41)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(112, 16)
        Me.Label104.TabIndex = 686
        Me.Label104.Text = "Leche"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label103.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label103.Location = New System.Drawing.Point(761, 41)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(115, 16)
        Me.Label103.TabIndex = 685
        Me.Label103.Text = "Chocolate"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label102.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label102.Location = New System.Drawing.Point(641, 41)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(114, 16)
        Me.Label102.TabIndex = 684
        Me.Label102.Text = "Capuchino"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label101.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label101.Location = New System.Drawing.Point(521, 41)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(114, 16)
        Me.Label101.TabIndex = 683
        Me.Label101.Text = "C/ Leche"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label100.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label100.Location = New System.Drawing.Point(401, 40)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(114, 16)
        Me.Label100.TabIndex = 682
        Me.Label100.Text = "Cortado"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label99.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label99.Location = New System.Drawing.Point(281, 41)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(114, 16)
        Me.Label99.TabIndex = 681
        Me.Label99.Text = "Largo"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label98.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label98.Location = New System.Drawing.Point(122, 41)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(153, 16)
        Me.Label98.TabIndex = 680
        Me.Label98.Text = "Corto"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.dgMaquinas.AllowSorting = False
        Me.dgMaquinas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMaquinas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgMaquinas.DataMember = ""
        Me.dgMaquinas.FlatMode = True
        Me.dgMaquinas.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgMaquinas.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgMaquinas.Location = New System.Drawing.Point(27, 40)
        Me.dgMaquinas.Name = "dgMaquinas"
        Me.dgMaquinas.PreferredColumnWidth = 35
        Me.dgMaquinas.Size = New System.Drawing.Size(952, 248)
        Me.dgMaquinas.TabIndex = 679
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.Location = New System.Drawing.Point(48, 592)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(80, 20)
        Me.Label97.TabIndex = 678
        Me.Label97.Text = "Grs :"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label96.BackColor = System.Drawing.Color.Transparent
        Me.Label96.Location = New System.Drawing.Point(48, 472)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(80, 20)
        Me.Label96.TabIndex = 677
        Me.Label96.Text = "Grs :"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label95.BackColor = System.Drawing.Color.Transparent
        Me.Label95.Location = New System.Drawing.Point(48, 352)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(80, 20)
        Me.Label95.TabIndex = 676
        Me.Label95.Text = "Grs :"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda111.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda111.Enabled = False
        Me.TxtMoneda111.Location = New System.Drawing.Point(160, 569)
        Me.TxtMoneda111.Name = "TxtMoneda111"
        Me.TxtMoneda111.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda111.TabIndex = 675
        Me.TxtMoneda111.Text = "TxtMoneda111"
        Me.TxtMoneda111.TxtMonedaBase = "0"
        Me.TxtMoneda111.TxtMonedaDecimales = ""
        Me.TxtMoneda112.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda112.Enabled = False
        Me.TxtMoneda112.Location = New System.Drawing.Point(272, 569)
        Me.TxtMoneda112.Name = "TxtMoneda112"
        Me.TxtMoneda112.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda112.TabIndex = 674
        Me.TxtMoneda112.Text = "TxtMoneda112"
        Me.TxtMoneda112.TxtMonedaBase = "0"
        Me.TxtMoneda112.TxtMonedaDecimales = ""
        Me.TxtMoneda113.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda113.Enabled = False
        Me.TxtMoneda113.Location = New System.Drawing.Point(384, 569)
        Me.TxtMoneda113.Name = "TxtMoneda113"
        Me.TxtMoneda113.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda113.TabIndex = 673
        Me.TxtMoneda113.Text = "TxtMoneda113"
        Me.TxtMoneda113.TxtMonedaBase = "0"
        Me.TxtMoneda113.TxtMonedaDecimales = ""
        Me.TxtMoneda114.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda114.Enabled = False
        Me.TxtMoneda114.Location = New System.Drawing.Point(496, 569)
        Me.TxtMoneda114.Name = "TxtMoneda114"
        Me.TxtMoneda114.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda114.TabIndex = 672
        Me.TxtMoneda114.Text = "TxtMoneda114"
        Me.TxtMoneda114.TxtMonedaBase = "0"
        Me.TxtMoneda114.TxtMonedaDecimales = ""
        Me.TxtMoneda115.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda115.Enabled = False
        Me.TxtMoneda115.Location = New System.Drawing.Point(608, 569)
        Me.TxtMoneda115.Name = "TxtMoneda115"
        Me.TxtMoneda115.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda115.TabIndex = 671
        Me.TxtMoneda115.Text = "TxtMoneda115"
        Me.TxtMoneda115.TxtMonedaBase = "0"
        Me.TxtMoneda115.TxtMonedaDecimales = ""
        Me.TxtMoneda116.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda116.Enabled = False
        Me.TxtMoneda116.Location = New System.Drawing.Point(720, 569)
        Me.TxtMoneda116.Name = "TxtMoneda116"
        Me.TxtMoneda116.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda116.TabIndex = 670
        Me.TxtMoneda116.Text = "TxtMoneda116"
        Me.TxtMoneda116.TxtMonedaBase = "0"
        Me.TxtMoneda116.TxtMonedaDecimales = ""
        Me.TxtMoneda117.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda117.Enabled = False
        Me.TxtMoneda117.Location = New System.Drawing.Point(832, 569)
        Me.TxtMoneda117.Name = "TxtMoneda117"
        Me.TxtMoneda117.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda117.TabIndex = 669
        Me.TxtMoneda117.Text = "TxtMoneda117"
        Me.TxtMoneda117.TxtMonedaBase = "0"
        Me.TxtMoneda117.TxtMonedaDecimales = ""
        Me.TxtMoneda118.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda118.Enabled = False
        Me.TxtMoneda118.Location = New System.Drawing.Point(944, 569)
        Me.TxtMoneda118.Name = "TxtMoneda118"
        Me.TxtMoneda118.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda118.TabIndex = 668
        Me.TxtMoneda118.Text = "TxtMoneda118"
        Me.TxtMoneda118.TxtMonedaBase = "0"
        Me.TxtMoneda118.TxtMonedaDecimales = ""
        Me.TxtMoneda119.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda119.Enabled = False
        Me.TxtMoneda119.Location = New System.Drawing.Point(160, 592)
        Me.TxtMoneda119.Name = "TxtMoneda119"
        Me.TxtMoneda119.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda119.TabIndex = 667
        Me.TxtMoneda119.Text = "TxtMoneda119"
        Me.TxtMoneda119.TxtMonedaBase = "0"
        Me.TxtMoneda119.TxtMonedaDecimales = ""
        Me.TxtMoneda120.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda120.Enabled = False
        Me.TxtMoneda120.Location = New System.Drawing.Point(272, 592)
        Me.TxtMoneda120.Name = "TxtMoneda120"
        Me.TxtMoneda120.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda120.TabIndex = 666
        Me.TxtMoneda120.Text = "TxtMoneda120"
        Me.TxtMoneda120.TxtMonedaBase = "0"
        Me.TxtMoneda120.TxtMonedaDecimales = ""
        Me.TxtMoneda121.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda121.Enabled = False
        Me.TxtMoneda121.Location = New System.Drawing.Point(384, 592)
        Me.TxtMoneda121.Name = "TxtMoneda121"
        Me.TxtMoneda121.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda121.TabIndex = 665
        Me.TxtMoneda121.Text = "TxtMoneda121"
        Me.TxtMoneda121.TxtMonedaBase = "0"
        Me.TxtMoneda121.TxtMonedaDecimales = ""
        Me.TxtMoneda122.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda122.Enabled = False
        Me.TxtMoneda122.Location = New System.Drawing.Point(496, 592)
        Me.TxtMoneda122.Name = "TxtMoneda122"
        Me.TxtMoneda122.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda122.TabIndex = 664
        Me.TxtMoneda122.Text = "TxtMoneda122"
        Me.TxtMoneda122.TxtMonedaBase = "0"
        Me.TxtMoneda122.TxtMonedaDecimales = ""
        Me.TxtMoneda123.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda123.Enabled = False
        Me.TxtMoneda123.Location = New System.Drawing.Point(608, 592)
        Me.TxtMoneda123.Name = "TxtMoneda123"
        Me.TxtMoneda123.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda123.TabIndex = 663
        Me.TxtMoneda123.Text = "TxtMoneda123"
        Me.TxtMoneda123.TxtMonedaBase = "0"
        Me.TxtMoneda123.TxtMonedaDecimales = ""
        Me.TxtMoneda124.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda124.Enabled = False
        Me.TxtMoneda124.Location = New System.Drawing.Point(720, 592)
        Me.TxtMoneda124.Name = "TxtMoneda124"
        Me.TxtMoneda124.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda124.TabIndex = 662
        Me.TxtMoneda124.Text = "TxtMoneda124"
        Me.TxtMoneda124.TxtMonedaBase = "0"
        Me.TxtMoneda124.TxtMonedaDecimales = ""
        Me.TxtMoneda125.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda125.Enabled = False
        Me.TxtMoneda125.Location = New System.Drawing.Point(832, 592)
        Me.TxtMoneda125.Name = "TxtMoneda125"
        Me.TxtMoneda125.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda125.TabIndex = 661
        Me.TxtMoneda125.Text = "TxtMoneda125"
        Me.TxtMoneda125.TxtMonedaBase = "0"
        Me.TxtMoneda125.TxtMonedaDecimales = ""
        Me.TxtMoneda126.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda126.Enabled = False
        Me.TxtMoneda126.Location = New System.Drawing.Point(944, 592)
        Me.TxtMoneda126.Name = "TxtMoneda126"
        Me.TxtMoneda126.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda126.TabIndex = 660
        Me.TxtMoneda126.Text = "TxtMoneda126"
        Me.TxtMoneda126.TxtMonedaBase = "0"
        Me.TxtMoneda126.TxtMonedaDecimales = ""
        Me.TxtMoneda127.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda127.Enabled = False
        Me.TxtMoneda127.Location = New System.Drawing.Point(608, 615)
        Me.TxtMoneda127.Name = "TxtMoneda127"
        Me.TxtMoneda127.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda127.TabIndex = 659
        Me.TxtMoneda127.Text = "TxtMoneda127"
        Me.TxtMoneda127.TxtMonedaBase = "0"
        Me.TxtMoneda127.TxtMonedaDecimales = ""
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Location = New System.Drawing.Point(48, 569)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(80, 20)
        Me.Label94.TabIndex = 658
        Me.Label94.Text = "Granos :"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda128.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda128.Enabled = False
        Me.TxtMoneda128.Location = New System.Drawing.Point(608, 638)
        Me.TxtMoneda128.Name = "TxtMoneda128"
        Me.TxtMoneda128.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda128.TabIndex = 657
        Me.TxtMoneda128.Text = "TxtMoneda128"
        Me.TxtMoneda128.TxtMonedaBase = "0"
        Me.TxtMoneda128.TxtMonedaDecimales = ""
        Me.TxtMoneda93.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda93.Enabled = False
        Me.TxtMoneda93.Location = New System.Drawing.Point(160, 448)
        Me.TxtMoneda93.Name = "TxtMoneda93"
        Me.TxtMoneda93.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda93.TabIndex = 656
        Me.TxtMoneda93.Text = "TxtMoneda93"
        Me.TxtMoneda93.TxtMonedaBase = "0"
        Me.TxtMoneda93.TxtMonedaDecimales = ""
        Me.TxtMoneda94.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda94.Enabled = False
        Me.TxtMoneda94.Location = New System.Drawing.Point(272, 448)
        Me.TxtMoneda94.Name = "TxtMoneda94"
        Me.TxtMoneda94.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda94.TabIndex = 655
        Me.TxtMoneda94.Text = "TxtMoneda94"
        Me.TxtMoneda94.TxtMonedaBase = "0"
        Me.TxtMoneda94.TxtMonedaDecimales = ""
        Me.TxtMoneda95.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda95.Enabled = False
        Me.TxtMoneda95.Location = New System.Drawing.Point(384, 448)
        Me.TxtMoneda95.Name = "TxtMoneda95"
        Me.TxtMoneda95.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda95.TabIndex = 654
        Me.TxtMoneda95.Text = "TxtMoneda95"
        Me.TxtMoneda95.TxtMonedaBase = "0"
        Me.TxtMoneda95.TxtMonedaDecimales = ""
        Me.TxtMoneda96.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda96.Enabled = False
        Me.TxtMoneda96.Location = New System.Drawing.Point(496, 448)
        Me.TxtMoneda96.Name = "TxtMoneda96"
        Me.TxtMoneda96.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda96.TabIndex = 653
        Me.TxtMoneda96.Text = "TxtMoneda96"
        Me.TxtMoneda96.TxtMonedaBase = "0"
        Me.TxtMoneda96.TxtMonedaDecimales = ""
        Me.TxtMoneda97.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda97.Enabled = False
        Me.TxtMoneda97.Location = New System.Drawing.Point(608, 448)
        Me.TxtMoneda97.Name = "TxtMoneda97"
        Me.TxtMoneda97.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda97.TabIndex = 652
        Me.TxtMoneda97.Text = "TxtMoneda97"
        Me.TxtMoneda97.TxtMonedaBase = "0"
        Me.TxtMoneda97.TxtMonedaDecimales = ""
        Me.TxtMoneda98.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda98.Enabled = False
        Me.TxtMoneda98.Location = New System.Drawing.Point(720, 448)
        Me.TxtMoneda98.Name = "TxtMoneda98"
        Me.TxtMoneda98.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda98.TabIndex = 651
        Me.TxtMoneda98.Text = "TxtMoneda98"
        Me.TxtMoneda98.TxtMonedaBase = "0"
        Me.TxtMoneda98.TxtMonedaDecimales = ""
        Me.TxtMoneda99.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda99.Enabled = False
        Me.TxtMoneda99.Location = New System.Drawing.Point(832, 448)
        Me.TxtMoneda99.Name = "TxtMoneda99"
        Me.TxtMoneda99.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda99.TabIndex = 650
        Me.TxtMoneda99.Text = "TxtMoneda99"
        Me.TxtMoneda99.TxtMonedaBase = "0"
        Me.TxtMoneda99.TxtMonedaDecimales = ""
        Me.TxtMoneda100.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda100.Enabled = False
        Me.TxtMoneda100.Location = New System.Drawing.Point(944, 448)
        Me.TxtMoneda100.Name = "TxtMoneda100"
        Me.TxtMoneda100.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda100.TabIndex = 649
        Me.TxtMoneda100.Text = "TxtMoneda100"
        Me.TxtMoneda100.TxtMonedaBase = "0"
        Me.TxtMoneda100.TxtMonedaDecimales = ""
        Me.TxtMoneda101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda101.Enabled = False
        Me.TxtMoneda101.Location = New System.Drawing.Point(160, 472)
        Me.TxtMoneda101.Name = "TxtMoneda101"
        Me.TxtMoneda101.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda101.TabIndex = 648
        Me.TxtMoneda101.Text = "TxtMoneda101"
        Me.TxtMoneda101.TxtMonedaBase = "0"
        Me.TxtMoneda101.TxtMonedaDecimales = ""
        Me.TxtMoneda102.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda102.Enabled = False
        Me.TxtMoneda102.Location = New System.Drawing.Point(272, 472)
        Me.TxtMoneda102.Name = "TxtMoneda102"
        Me.TxtMoneda102.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda102.TabIndex = 647
        Me.TxtMoneda102.Text = "TxtMoneda102"
        Me.TxtMoneda102.TxtMonedaBase = "0"
        Me.TxtMoneda102.TxtMonedaDecimales = ""
        Me.TxtMoneda103.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda103.Enabled = False
        Me.TxtMoneda103.Location = New System.Drawing.Point(384, 472)
        Me.TxtMoneda103.Name = "TxtMoneda103"
        Me.TxtMoneda103.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda103.TabIndex = 646
        Me.TxtMoneda103.Text = "TxtMoneda103"
        Me.TxtMoneda103.TxtMonedaBase = "0"
        Me.TxtMoneda103.TxtMonedaDecimales = ""
        Me.TxtMoneda104.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda104.Enabled = False
        Me.TxtMoneda104.Location = New System.Drawing.Point(496, 472)
        Me.TxtMoneda104.Name = "TxtMoneda104"
        Me.TxtMoneda104.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda104.TabIndex = 645
        Me.TxtMoneda104.Text = "TxtMoneda104"
        Me.TxtMoneda104.TxtMonedaBase = "0"
        Me.TxtMoneda104.TxtMonedaDecimales = ""
        Me.TxtMoneda105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda105.Enabled = False
        Me.TxtMoneda105.Location = New System.Drawing.Point(608, 472)
        Me.TxtMoneda105.Name = "TxtMoneda105"
        Me.TxtMoneda105.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda105.TabIndex = 644
        Me.TxtMoneda105.Text = "TxtMoneda105"
        Me.TxtMoneda105.TxtMonedaBase = "0"
        Me.TxtMoneda105.TxtMonedaDecimales = ""
        Me.TxtMoneda106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda106.Enabled = False
        Me.TxtMoneda106.Location = New System.Drawing.Point(720, 472)
        Me.TxtMoneda106.Name = "TxtMoneda106"
        Me.TxtMoneda106.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda106.TabIndex = 643
        Me.TxtMoneda106.Text = "TxtMoneda106"
        Me.TxtMoneda106.TxtMonedaBase = "0"
        Me.TxtMoneda106.TxtMonedaDecimales = ""
        Me.TxtMoneda107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda107.Enabled = False
        Me.TxtMoneda107.Location = New System.Drawing.Point(832, 472)
        Me.TxtMoneda107.Name = "TxtMoneda107"
        Me.TxtMoneda107.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda107.TabIndex = 642
        Me.TxtMoneda107.Text = "TxtMoneda107"
        Me.TxtMoneda107.TxtMonedaBase = "0"
        Me.TxtMoneda107.TxtMonedaDecimales = ""
        Me.TxtMoneda108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda108.Enabled = False
        Me.TxtMoneda108.Location = New System.Drawing.Point(944, 472)
        Me.TxtMoneda108.Name = "TxtMoneda108"
        Me.TxtMoneda108.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda108.TabIndex = 641
        Me.TxtMoneda108.Text = "TxtMoneda108"
        Me.TxtMoneda108.TxtMonedaBase = "0"
        Me.TxtMoneda108.TxtMonedaDecimales = ""
        Me.TxtMoneda109.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda109.Enabled = False
        Me.TxtMoneda109.Location = New System.Drawing.Point(608, 496)
        Me.TxtMoneda109.Name = "TxtMoneda109"
        Me.TxtMoneda109.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda109.TabIndex = 640
        Me.TxtMoneda109.Text = "TxtMoneda109"
        Me.TxtMoneda109.TxtMonedaBase = "0"
        Me.TxtMoneda109.TxtMonedaDecimales = ""
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Location = New System.Drawing.Point(48, 448)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(80, 20)
        Me.Label93.TabIndex = 639
        Me.Label93.Text = "Belén :"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda110.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda110.Enabled = False
        Me.TxtMoneda110.Location = New System.Drawing.Point(608, 520)
        Me.TxtMoneda110.Name = "TxtMoneda110"
        Me.TxtMoneda110.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda110.TabIndex = 638
        Me.TxtMoneda110.Text = "TxtMoneda110"
        Me.TxtMoneda110.TxtMonedaBase = "0"
        Me.TxtMoneda110.TxtMonedaDecimales = ""
        Me.TxtMoneda91.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda91.Enabled = False
        Me.TxtMoneda91.Location = New System.Drawing.Point(608, 375)
        Me.TxtMoneda91.Name = "TxtMoneda91"
        Me.TxtMoneda91.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda91.TabIndex = 637
        Me.TxtMoneda91.Text = "TxtMoneda91"
        Me.TxtMoneda91.TxtMonedaBase = "0"
        Me.TxtMoneda91.TxtMonedaDecimales = ""
        Me.TxtMoneda92.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda92.Enabled = False
        Me.TxtMoneda92.Location = New System.Drawing.Point(608, 399)
        Me.TxtMoneda92.Name = "TxtMoneda92"
        Me.TxtMoneda92.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda92.TabIndex = 636
        Me.TxtMoneda92.Text = "TxtMoneda92"
        Me.TxtMoneda92.TxtMonedaBase = "0"
        Me.TxtMoneda92.TxtMonedaDecimales = ""
        Me.TxtMoneda83.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda83.Enabled = False
        Me.TxtMoneda83.Location = New System.Drawing.Point(160, 352)
        Me.TxtMoneda83.Name = "TxtMoneda83"
        Me.TxtMoneda83.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda83.TabIndex = 635
    End Sub

End Class
End Namespace
