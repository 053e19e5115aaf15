Namespace Stock
Partial Class Debitos2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.btnconfirmarmora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnconfirmarmora.Location = New System.Drawing.Point(109, 208)
        Me.btnconfirmarmora.Name = "btnconfirmarmora"
        Me.btnconfirmarmora.Size = New System.Drawing.Size(224, 26)
        Me.btnconfirmarmora.TabIndex = 12
        Me.btnconfirmarmora.Text = "Confirmar"
        Me.btnconfirmarmora.UseVisualStyleBackColor = False
        '
        'dgdetallemora
        '
        Me.dgdetallemora.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgdetallemora.Location = New System.Drawing.Point(12, 95)
        Me.dgdetallemora.Name = "dgdetallemora"
        Me.dgdetallemora.Size = New System.Drawing.Size(656, 107)
        Me.dgdetallemora.TabIndex = 11
        '
        'txtdescripcionmora
        '
        Me.txtdescripcionmora.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtdescripcionmora.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdescripcionmora.Location = New System.Drawing.Point(94, 63)
        Me.txtdescripcionmora.Multiline = True
        Me.txtdescripcionmora.Name = "txtdescripcionmora"
        Me.txtdescripcionmora.Size = New System.Drawing.Size(251, 20)
        Me.txtdescripcionmora.TabIndex = 7
        Me.txtdescripcionmora.Text = "txtdescripcionmora"
        '
        'txtcodigomora
        '
        Me.txtcodigomora.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtcodigomora.BackColor = System.Drawing.Color.White
        Me.txtcodigomora.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcodigomora.Location = New System.Drawing.Point(12, 63)
        Me.txtcodigomora.Multiline = True
        Me.txtcodigomora.Name = "txtcodigomora"
        Me.txtcodigomora.Size = New System.Drawing.Size(76, 20)
        Me.txtcodigomora.TabIndex = 6
        Me.txtcodigomora.Text = "txtcodigomora"
        '
        'Label170
        '
        Me.Label170.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label170.Location = New System.Drawing.Point(565, 38)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(88, 23)
        Me.Label170.TabIndex = 5
        Me.Label170.Text = "Gravada"
        Me.Label170.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label169
        '
        Me.Label169.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label169.Location = New System.Drawing.Point(462, 38)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(88, 23)
        Me.Label169.TabIndex = 4
        Me.Label169.Text = "Iva"
        Me.Label169.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label168
        '
        Me.Label168.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label168.Location = New System.Drawing.Point(351, 39)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(59, 23)
        Me.Label168.TabIndex = 3
        Me.Label168.Text = "Precio"
        Me.Label168.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label167
        '
        Me.Label167.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label167.Location = New System.Drawing.Point(91, 38)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(194, 23)
        Me.Label167.TabIndex = 2
        Me.Label167.Text = "Descripción"
        Me.Label167.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label166
        '
        Me.Label166.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.Location = New System.Drawing.Point(11, 38)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(88, 23)
        Me.Label166.TabIndex = 1
        Me.Label166.Text = "Código"
        Me.Label166.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label165
        '
        Me.Label165.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label165.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label165.Location = New System.Drawing.Point(14, 7)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(633, 28)
        Me.Label165.TabIndex = 0
        Me.Label165.Text = "Cobro de Interés por Mora"
        Me.Label165.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtMoneda197
        '
        Me.TxtMoneda197.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda197.Location = New System.Drawing.Point(740, 208)
        Me.TxtMoneda197.Name = "TxtMoneda197"
        Me.TxtMoneda197.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda197.TabIndex = 699
        Me.TxtMoneda197.Text = "TxtMoneda197"
        Me.TxtMoneda197.TxtMonedaBase = "0"
        Me.TxtMoneda197.TxtMonedaDecimales = ""
        '
        'TxtMoneda198
        '
        Me.TxtMoneda198.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda198.Location = New System.Drawing.Point(740, 234)
        Me.TxtMoneda198.Name = "TxtMoneda198"
        Me.TxtMoneda198.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda198.TabIndex = 700
        Me.TxtMoneda198.Text = "TxtMoneda198"
        Me.TxtMoneda198.TxtMonedaBase = "0"
        Me.TxtMoneda198.TxtMonedaDecimales = ""
        '
        'TxtMoneda199
        '
        Me.TxtMoneda199.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda199.Location = New System.Drawing.Point(740, 182)
        Me.TxtMoneda199.Name = "TxtMoneda199"
        Me.TxtMoneda199.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda199.TabIndex = 698
        Me.TxtMoneda199.Text = "TxtMoneda199"
        Me.TxtMoneda199.TxtMonedaBase = "0"
        Me.TxtMoneda199.TxtMonedaDecimales = ""
        '
        'TxtMoneda200
        '
        Me.TxtMoneda200.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda200.Location = New System.Drawing.Point(740, 156)
        Me.TxtMoneda200.Name = "TxtMoneda200"
        Me.TxtMoneda200.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda200.TabIndex = 697
        Me.TxtMoneda200.Text = "TxtMoneda200"
        Me.TxtMoneda200.TxtMonedaBase = "0"
        Me.TxtMoneda200.TxtMonedaDecimales = ""
        '
        'TxtMoneda201
        '
        Me.TxtMoneda201.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda201.Location = New System.Drawing.Point(740, 130)
        Me.TxtMoneda201.Name = "TxtMoneda201"
        Me.TxtMoneda201.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda201.TabIndex = 696
        Me.TxtMoneda201.Text = "TxtMoneda201"
        Me.TxtMoneda201.TxtMonedaBase = "0"
        Me.TxtMoneda201.TxtMonedaDecimales = ""
        '
        'TxtMoneda202
        '
        Me.TxtMoneda202.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda202.Location = New System.Drawing.Point(740, 104)
        Me.TxtMoneda202.Name = "TxtMoneda202"
        Me.TxtMoneda202.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda202.TabIndex = 695
        Me.TxtMoneda202.Text = "TxtMoneda202"
        Me.TxtMoneda202.TxtMonedaBase = "0"
        Me.TxtMoneda202.TxtMonedaDecimales = ""
        '
        'lblCorreo
        '
        Me.lblCorreo.AutoSize = True
        Me.lblCorreo.BackColor = System.Drawing.Color.Transparent
        Me.lblCorreo.Location = New System.Drawing.Point(-2, 254)
        Me.lblCorreo.Name = "lblCorreo"
        Me.lblCorreo.Size = New System.Drawing.Size(48, 13)
        Me.lblCorreo.TabIndex = 641
        Me.lblCorreo.Text = "lblCorreo"
        Me.lblCorreo.Visible = False
        '
        'TxtMoneda203
        '
        Me.TxtMoneda203.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda203.Location = New System.Drawing.Point(740, 80)
        Me.TxtMoneda203.Name = "TxtMoneda203"
        Me.TxtMoneda203.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda203.TabIndex = 694
        Me.TxtMoneda203.Text = "TxtMoneda203"
        Me.TxtMoneda203.TxtMonedaBase = "0"
        Me.TxtMoneda203.TxtMonedaDecimales = ""
        '
        'TxtMoneda204
        '
        Me.TxtMoneda204.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda204.Location = New System.Drawing.Point(740, 54)
        Me.TxtMoneda204.Name = "TxtMoneda204"
        Me.TxtMoneda204.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda204.TabIndex = 693
        Me.TxtMoneda204.Text = "TxtMoneda204"
        Me.TxtMoneda204.TxtMonedaBase = "0"
        Me.TxtMoneda204.TxtMonedaDecimales = ""
        '
        'TxtMoneda189
        '
        Me.TxtMoneda189.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda189.Location = New System.Drawing.Point(1137, 207)
        Me.TxtMoneda189.Name = "TxtMoneda189"
        Me.TxtMoneda189.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda189.TabIndex = 691
        Me.TxtMoneda189.Text = "TxtMoneda189"
        Me.TxtMoneda189.TxtMonedaBase = "0"
        Me.TxtMoneda189.TxtMonedaDecimales = ""
        '
        'TxtMoneda190
        '
        Me.TxtMoneda190.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda190.Location = New System.Drawing.Point(1137, 233)
        Me.TxtMoneda190.Name = "TxtMoneda190"
        Me.TxtMoneda190.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda190.TabIndex = 692
        Me.TxtMoneda190.Text = "TxtMoneda190"
        Me.TxtMoneda190.TxtMonedaBase = "0"
        Me.TxtMoneda190.TxtMonedaDecimales = ""
        '
        'TxtMoneda191
        '
        Me.TxtMoneda191.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda191.Location = New System.Drawing.Point(1137, 181)
        Me.TxtMoneda191.Name = "TxtMoneda191"
        Me.TxtMoneda191.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda191.TabIndex = 690
        Me.TxtMoneda191.Text = "TxtMoneda191"
        Me.TxtMoneda191.TxtMonedaBase = "0"
        Me.TxtMoneda191.TxtMonedaDecimales = ""
        '
        'TxtMoneda192
        '
        Me.TxtMoneda192.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda192.Location = New System.Drawing.Point(1137, 155)
        Me.TxtMoneda192.Name = "TxtMoneda192"
        Me.TxtMoneda192.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda192.TabIndex = 689
        Me.TxtMoneda192.Text = "TxtMoneda192"
        Me.TxtMoneda192.TxtMonedaBase = "0"
        Me.TxtMoneda192.TxtMonedaDecimales = ""
        '
        'TxtMoneda193
        '
        Me.TxtMoneda193.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda193.Location = New System.Drawing.Point(1137, 129)
        Me.TxtMoneda193.Name = "TxtMoneda193"
        Me.TxtMoneda193.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda193.TabIndex = 688
        Me.TxtMoneda193.Text = "TxtMoneda193"
        Me.TxtMoneda193.TxtMonedaBase = "0"
        Me.TxtMoneda193.TxtMonedaDecimales = ""
        '
        'TxtMoneda194
        '
        Me.TxtMoneda194.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda194.Location = New System.Drawing.Point(1137, 103)
        Me.TxtMoneda194.Name = "TxtMoneda194"
        Me.TxtMoneda194.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda194.TabIndex = 687
        Me.TxtMoneda194.Text = "TxtMoneda194"
        Me.TxtMoneda194.TxtMonedaBase = "0"
        Me.TxtMoneda194.TxtMonedaDecimales = ""
        '
        'TxtMoneda195
        '
        Me.TxtMoneda195.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda195.Location = New System.Drawing.Point(1137, 79)
        Me.TxtMoneda195.Name = "TxtMoneda195"
        Me.TxtMoneda195.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda195.TabIndex = 686
        Me.TxtMoneda195.Text = "TxtMoneda195"
        Me.TxtMoneda195.TxtMonedaBase = "0"
        Me.TxtMoneda195.TxtMonedaDecimales = ""
        '
        'TxtMoneda196
        '
        Me.TxtMoneda196.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda196.Location = New System.Drawing.Point(1137, 53)
        Me.TxtMoneda196.Name = "TxtMoneda196"
        Me.TxtMoneda196.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda196.TabIndex = 685
        Me.TxtMoneda196.Text = "TxtMoneda196"
        Me.TxtMoneda196.TxtMonedaBase = "0"
        Me.TxtMoneda196.TxtMonedaDecimales = ""
        '
        'TxtMoneda153
        '
        Me.TxtMoneda153.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda153.Location = New System.Drawing.Point(329, 208)
        Me.TxtMoneda153.Name = "TxtMoneda153"
        Me.TxtMoneda153.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda153.TabIndex = 683
        Me.TxtMoneda153.Text = "TxtMoneda153"
        Me.TxtMoneda153.TxtMonedaBase = "0"
        Me.TxtMoneda153.TxtMonedaDecimales = ""
        '
        'TxtMoneda183
        '
        Me.TxtMoneda183.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda183.Location = New System.Drawing.Point(329, 234)
        Me.TxtMoneda183.Name = "TxtMoneda183"
        Me.TxtMoneda183.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda183.TabIndex = 684
        Me.TxtMoneda183.Text = "TxtMoneda183"
        Me.TxtMoneda183.TxtMonedaBase = "0"
        Me.TxtMoneda183.TxtMonedaDecimales = ""
        '
        'TxtMoneda184
        '
        Me.TxtMoneda184.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda184.Location = New System.Drawing.Point(329, 182)
        Me.TxtMoneda184.Name = "TxtMoneda184"
        Me.TxtMoneda184.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda184.TabIndex = 682
        Me.TxtMoneda184.Text = "TxtMoneda184"
        Me.TxtMoneda184.TxtMonedaBase = "0"
        Me.TxtMoneda184.TxtMonedaDecimales = ""
        '
        'TxtMoneda185
        '
        Me.TxtMoneda185.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda185.Location = New System.Drawing.Point(329, 156)
        Me.TxtMoneda185.Name = "TxtMoneda185"
        Me.TxtMoneda185.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda185.TabIndex = 681
        Me.TxtMoneda185.Text = "TxtMoneda185"
        Me.TxtMoneda185.TxtMonedaBase = "0"
        Me.TxtMoneda185.TxtMonedaDecimales = ""
        '
        'TxtMoneda186
        '
        Me.TxtMoneda186.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda186.Location = New System.Drawing.Point(329, 130)
        Me.TxtMoneda186.Name = "TxtMoneda186"
        Me.TxtMoneda186.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda186.TabIndex = 680
        Me.TxtMoneda186.Text = "TxtMoneda186"
        Me.TxtMoneda186.TxtMonedaBase = "0"
        Me.TxtMoneda186.TxtMonedaDecimales = ""
        '
        'TxtMoneda187
        '
        Me.TxtMoneda187.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda187.Location = New System.Drawing.Point(329, 104)
        Me.TxtMoneda187.Name = "TxtMoneda187"
        Me.TxtMoneda187.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda187.TabIndex = 679
        Me.TxtMoneda187.Text = "TxtMoneda187"
        Me.TxtMoneda187.TxtMonedaBase = "0"
        Me.TxtMoneda187.TxtMonedaDecimales = ""
        '
        'TxtMoneda188
        '
        Me.TxtMoneda188.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda188.Location = New System.Drawing.Point(329, 80)
        Me.TxtMoneda188.Name = "TxtMoneda188"
        Me.TxtMoneda188.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda188.TabIndex = 678
        Me.TxtMoneda188.Text = "TxtMoneda188"
        Me.TxtMoneda188.TxtMonedaBase = "0"
        Me.TxtMoneda188.TxtMonedaDecimales = ""
        '
        'TxtMoneda145
        '
        Me.TxtMoneda145.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda145.Location = New System.Drawing.Point(329, 54)
        Me.TxtMoneda145.Name = "TxtMoneda145"
        Me.TxtMoneda145.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda145.TabIndex = 677
        Me.TxtMoneda145.Text = "TxtMoneda145"
        Me.TxtMoneda145.TxtMonedaBase = "0"
        Me.TxtMoneda145.TxtMonedaDecimales = ""
        '
        'Label161
        '
        Me.Label161.BackColor = System.Drawing.Color.Transparent
        Me.Label161.Location = New System.Drawing.Point(5, 269)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(85, 20)
        Me.Label161.TabIndex = 676
        Me.Label161.Text = "Agregados"
        Me.Label161.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label155
        '
        Me.Label155.BackColor = System.Drawing.Color.Transparent
        Me.Label155.Location = New System.Drawing.Point(262, 268)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(146, 23)
        Me.Label155.TabIndex = 669
        Me.Label155.Text = "Precio Unitario"
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label160
        '
        Me.Label160.BackColor = System.Drawing.Color.Transparent
        Me.Label160.Location = New System.Drawing.Point(176, 269)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(83, 20)
        Me.Label160.TabIndex = 675
        Me.Label160.Text = "Grano"
        Me.Label160.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label159
        '
        Me.Label159.BackColor = System.Drawing.Color.Transparent
        Me.Label159.Location = New System.Drawing.Point(90, 268)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(83, 23)
        Me.Label159.TabIndex = 674
        Me.Label159.Text = "Nescafe"
        Me.Label159.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtMoneda61
        '
        Me.TxtMoneda61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda61.Location = New System.Drawing.Point(179, 294)
        Me.TxtMoneda61.Name = "TxtMoneda61"
        Me.TxtMoneda61.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda61.TabIndex = 673
        Me.TxtMoneda61.Text = "TxtMoneda61"
        Me.TxtMoneda61.TxtMonedaBase = "0"
        Me.TxtMoneda61.TxtMonedaDecimales = ""
        '
        'Label158
        '
        Me.Label158.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label158.BackColor = System.Drawing.Color.Transparent
        Me.Label158.Location = New System.Drawing.Point(800, 268)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(146, 23)
        Me.Label158.TabIndex = 672
        Me.Label158.Text = "Precio Unitario"
        Me.Label158.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label157
        '
        Me.Label157.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label157.BackColor = System.Drawing.Color.Transparent
        Me.Label157.Location = New System.Drawing.Point(1044, 268)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(146, 23)
        Me.Label157.TabIndex = 671
        Me.Label157.Text = "Precio Unitario"
        Me.Label157.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label156
        '
        Me.Label156.BackColor = System.Drawing.Color.Transparent
        Me.Label156.Location = New System.Drawing.Point(531, 268)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(146, 23)
        Me.Label156.TabIndex = 670
        Me.Label156.Text = "Precio Unitario"
        Me.Label156.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda181
        '
        Me.TxtMoneda181.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda181.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda181.Location = New System.Drawing.Point(959, 294)
        Me.TxtMoneda181.Name = "TxtMoneda181"
        Me.TxtMoneda181.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda181.TabIndex = 667
        Me.TxtMoneda181.Text = "TxtMoneda181"
        Me.TxtMoneda181.TxtMonedaBase = "0"
        Me.TxtMoneda181.TxtMonedaDecimales = ""
        '
        'Label154
        '
        Me.Label154.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label154.BackColor = System.Drawing.Color.Transparent
        Me.Label154.Location = New System.Drawing.Point(889, 294)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(64, 20)
        Me.Label154.TabIndex = 668
        Me.Label154.Text = "Cocido"
        Me.Label154.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda182
        '
        Me.TxtMoneda182.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda182.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda182.Location = New System.Drawing.Point(1045, 294)
        Me.TxtMoneda182.Name = "TxtMoneda182"
        Me.TxtMoneda182.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda182.TabIndex = 666
        Me.TxtMoneda182.Text = "TxtMoneda182"
        Me.TxtMoneda182.TxtMonedaBase = "0"
        Me.TxtMoneda182.TxtMonedaDecimales = ""
        '
        'TxtMoneda179
        '
        Me.TxtMoneda179.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda179.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda179.Location = New System.Drawing.Point(715, 294)
        Me.TxtMoneda179.Name = "TxtMoneda179"
        Me.TxtMoneda179.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda179.TabIndex = 664
        Me.TxtMoneda179.Text = "TxtMoneda179"
        Me.TxtMoneda179.TxtMonedaBase = "0"
        Me.TxtMoneda179.TxtMonedaDecimales = ""
        '
        'Label153
        '
        Me.Label153.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label153.BackColor = System.Drawing.Color.Transparent
        Me.Label153.Location = New System.Drawing.Point(624, 294)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(86, 20)
        Me.Label153.TabIndex = 665
        Me.Label153.Text = "Chocolate"
        Me.Label153.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda180
        '
        Me.TxtMoneda180.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda180.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda180.Location = New System.Drawing.Point(801, 294)
        Me.TxtMoneda180.Name = "TxtMoneda180"
        Me.TxtMoneda180.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda180.TabIndex = 663
        Me.TxtMoneda180.Text = "TxtMoneda180"
        Me.TxtMoneda180.TxtMonedaBase = "0"
        Me.TxtMoneda180.TxtMonedaDecimales = ""
        '
        'TxtMoneda156
        '
        Me.TxtMoneda156.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda156.Location = New System.Drawing.Point(446, 294)
        Me.TxtMoneda156.Name = "TxtMoneda156"
        Me.TxtMoneda156.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda156.TabIndex = 661
        Me.TxtMoneda156.Text = "TxtMoneda156"
        Me.TxtMoneda156.TxtMonedaBase = "0"
        Me.TxtMoneda156.TxtMonedaDecimales = ""
        '
        'Label152
        '
        Me.Label152.BackColor = System.Drawing.Color.Transparent
        Me.Label152.Location = New System.Drawing.Point(376, 294)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(64, 20)
        Me.Label152.TabIndex = 662
        Me.Label152.Text = "Leche"
        Me.Label152.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda157
        '
        Me.TxtMoneda157.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda157.Location = New System.Drawing.Point(532, 294)
        Me.TxtMoneda157.Name = "TxtMoneda157"
        Me.TxtMoneda157.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda157.TabIndex = 660
        Me.TxtMoneda157.Text = "TxtMoneda157"
        Me.TxtMoneda157.TxtMonedaBase = "0"
        Me.TxtMoneda157.TxtMonedaDecimales = ""
        '
        'TxtMoneda154
        '
        Me.TxtMoneda154.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda154.Location = New System.Drawing.Point(93, 294)
        Me.TxtMoneda154.Name = "TxtMoneda154"
        Me.TxtMoneda154.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda154.TabIndex = 658
        Me.TxtMoneda154.Text = "TxtMoneda154"
        Me.TxtMoneda154.TxtMonedaBase = "0"
        Me.TxtMoneda154.TxtMonedaDecimales = ""
        '
        'Label151
        '
        Me.Label151.BackColor = System.Drawing.Color.Transparent
        Me.Label151.Location = New System.Drawing.Point(21, 294)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(64, 20)
        Me.Label151.TabIndex = 659
        Me.Label151.Text = "Café"
        Me.Label151.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda155
        '
        Me.TxtMoneda155.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda155.Location = New System.Drawing.Point(265, 294)
        Me.TxtMoneda155.Name = "TxtMoneda155"
        Me.TxtMoneda155.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda155.TabIndex = 657
        Me.TxtMoneda155.Text = "TxtMoneda155"
        Me.TxtMoneda155.TxtMonedaBase = "0"
        Me.TxtMoneda155.TxtMonedaDecimales = ""
        '
        'TxtMoneda172
        '
        Me.TxtMoneda172.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda172.Location = New System.Drawing.Point(93, 208)
        Me.TxtMoneda172.Name = "TxtMoneda172"
        Me.TxtMoneda172.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda172.TabIndex = 18
        Me.TxtMoneda172.Text = "TxtMoneda172"
        Me.TxtMoneda172.TxtMonedaBase = "0"
        Me.TxtMoneda172.TxtMonedaDecimales = ""
        '
        'TxtMoneda173
        '
        Me.TxtMoneda173.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda173.Location = New System.Drawing.Point(93, 234)
        Me.TxtMoneda173.Name = "TxtMoneda173"
        Me.TxtMoneda173.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda173.TabIndex = 21
        Me.TxtMoneda173.Text = "TxtMoneda173"
        Me.TxtMoneda173.TxtMonedaBase = "0"
        Me.TxtMoneda173.TxtMonedaDecimales = ""
        '
        'TxtMoneda174
        '
        Me.TxtMoneda174.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda174.Location = New System.Drawing.Point(93, 182)
        Me.TxtMoneda174.Name = "TxtMoneda174"
        Me.TxtMoneda174.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda174.TabIndex = 15
        Me.TxtMoneda174.Text = "TxtMoneda174"
        Me.TxtMoneda174.TxtMonedaBase = "0"
        Me.TxtMoneda174.TxtMonedaDecimales = ""
        '
        'TxtMoneda175
        '
        Me.TxtMoneda175.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda175.Location = New System.Drawing.Point(93, 156)
        Me.TxtMoneda175.Name = "TxtMoneda175"
        Me.TxtMoneda175.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda175.TabIndex = 12
        Me.TxtMoneda175.Text = "TxtMoneda175"
        Me.TxtMoneda175.TxtMonedaBase = "0"
        Me.TxtMoneda175.TxtMonedaDecimales = ""
        '
        'TxtMoneda176
        '
        Me.TxtMoneda176.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda176.Location = New System.Drawing.Point(93, 130)
        Me.TxtMoneda176.Name = "TxtMoneda176"
        Me.TxtMoneda176.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda176.TabIndex = 9
        Me.TxtMoneda176.Text = "TxtMoneda176"
        Me.TxtMoneda176.TxtMonedaBase = "0"
        Me.TxtMoneda176.TxtMonedaDecimales = ""
        '
        'TxtMoneda177
        '
        Me.TxtMoneda177.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda177.Location = New System.Drawing.Point(93, 104)
        Me.TxtMoneda177.Name = "TxtMoneda177"
        Me.TxtMoneda177.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda177.TabIndex = 6
        Me.TxtMoneda177.Text = "TxtMoneda177"
        Me.TxtMoneda177.TxtMonedaBase = "0"
        Me.TxtMoneda177.TxtMonedaDecimales = ""
        '
        'TxtMoneda178
        '
        Me.TxtMoneda178.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda178.Location = New System.Drawing.Point(93, 80)
        Me.TxtMoneda178.Name = "TxtMoneda178"
        Me.TxtMoneda178.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda178.TabIndex = 3
        Me.TxtMoneda178.Text = "TxtMoneda178"
        Me.TxtMoneda178.TxtMonedaBase = "0"
        Me.TxtMoneda178.TxtMonedaDecimales = ""
        '
        'TxtMoneda165
        '
        Me.TxtMoneda165.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda165.Location = New System.Drawing.Point(899, 208)
        Me.TxtMoneda165.Name = "TxtMoneda165"
        Me.TxtMoneda165.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda165.TabIndex = 66
        Me.TxtMoneda165.Text = "TxtMoneda165"
        Me.TxtMoneda165.TxtMonedaBase = "0"
        Me.TxtMoneda165.TxtMonedaDecimales = ""
        '
        'TxtMoneda166
        '
        Me.TxtMoneda166.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda166.Location = New System.Drawing.Point(899, 234)
        Me.TxtMoneda166.Name = "TxtMoneda166"
        Me.TxtMoneda166.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda166.TabIndex = 69
        Me.TxtMoneda166.Text = "TxtMoneda166"
        Me.TxtMoneda166.TxtMonedaBase = "0"
        Me.TxtMoneda166.TxtMonedaDecimales = ""
        '
        'TxtMoneda167
        '
        Me.TxtMoneda167.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda167.Location = New System.Drawing.Point(899, 182)
        Me.TxtMoneda167.Name = "TxtMoneda167"
        Me.TxtMoneda167.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda167.TabIndex = 63
        Me.TxtMoneda167.Text = "TxtMoneda167"
        Me.TxtMoneda167.TxtMonedaBase = "0"
        Me.TxtMoneda167.TxtMonedaDecimales = ""
        '
        'TxtMoneda168
        '
        Me.TxtMoneda168.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda168.Location = New System.Drawing.Point(899, 156)
        Me.TxtMoneda168.Name = "TxtMoneda168"
        Me.TxtMoneda168.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda168.TabIndex = 60
        Me.TxtMoneda168.Text = "TxtMoneda168"
        Me.TxtMoneda168.TxtMonedaBase = "0"
        Me.TxtMoneda168.TxtMonedaDecimales = ""
        '
        'TxtMoneda169
        '
        Me.TxtMoneda169.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda169.Location = New System.Drawing.Point(899, 130)
        Me.TxtMoneda169.Name = "TxtMoneda169"
        Me.TxtMoneda169.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda169.TabIndex = 57
        Me.TxtMoneda169.Text = "TxtMoneda169"
        Me.TxtMoneda169.TxtMonedaBase = "0"
        Me.TxtMoneda169.TxtMonedaDecimales = ""
        '
        'TxtMoneda170
        '
        Me.TxtMoneda170.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda170.Location = New System.Drawing.Point(899, 104)
        Me.TxtMoneda170.Name = "TxtMoneda170"
        Me.TxtMoneda170.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda170.TabIndex = 54
        Me.TxtMoneda170.Text = "TxtMoneda170"
        Me.TxtMoneda170.TxtMonedaBase = "0"
        Me.TxtMoneda170.TxtMonedaDecimales = ""
        '
        'TxtMoneda171
        '
        Me.TxtMoneda171.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda171.Location = New System.Drawing.Point(899, 80)
        Me.TxtMoneda171.Name = "TxtMoneda171"
        Me.TxtMoneda171.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda171.TabIndex = 51
        Me.TxtMoneda171.Text = "TxtMoneda171"
        Me.TxtMoneda171.TxtMonedaBase = "0"
        Me.TxtMoneda171.TxtMonedaDecimales = ""
        '
        'TxtMoneda158
        '
        Me.TxtMoneda158.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda158.Location = New System.Drawing.Point(502, 208)
        Me.TxtMoneda158.Name = "TxtMoneda158"
        Me.TxtMoneda158.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda158.TabIndex = 42
        Me.TxtMoneda158.Text = "TxtMoneda158"
        Me.TxtMoneda158.TxtMonedaBase = "0"
        Me.TxtMoneda158.TxtMonedaDecimales = ""
        '
        'TxtMoneda159
        '
        Me.TxtMoneda159.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda159.Location = New System.Drawing.Point(502, 234)
        Me.TxtMoneda159.Name = "TxtMoneda159"
        Me.TxtMoneda159.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda159.TabIndex = 45
        Me.TxtMoneda159.Text = "TxtMoneda159"
        Me.TxtMoneda159.TxtMonedaBase = "0"
        Me.TxtMoneda159.TxtMonedaDecimales = ""
        '
        'TxtMoneda160
        '
        Me.TxtMoneda160.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda160.Location = New System.Drawing.Point(502, 182)
        Me.TxtMoneda160.Name = "TxtMoneda160"
        Me.TxtMoneda160.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda160.TabIndex = 39
        Me.TxtMoneda160.Text = "TxtMoneda160"
        Me.TxtMoneda160.TxtMonedaBase = "0"
        Me.TxtMoneda160.TxtMonedaDecimales = ""
        '
        'TxtMoneda161
        '
        Me.TxtMoneda161.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda161.Location = New System.Drawing.Point(502, 156)
        Me.TxtMoneda161.Name = "TxtMoneda161"
        Me.TxtMoneda161.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda161.TabIndex = 36
        Me.TxtMoneda161.Text = "TxtMoneda161"
        Me.TxtMoneda161.TxtMonedaBase = "0"
        Me.TxtMoneda161.TxtMonedaDecimales = ""
        '
        'TxtMoneda162
        '
        Me.TxtMoneda162.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda162.Location = New System.Drawing.Point(502, 130)
        Me.TxtMoneda162.Name = "TxtMoneda162"
        Me.TxtMoneda162.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda162.TabIndex = 33
        Me.TxtMoneda162.Text = "TxtMoneda162"
        Me.TxtMoneda162.TxtMonedaBase = "0"
        Me.TxtMoneda162.TxtMonedaDecimales = ""
        '
        'TxtMoneda163
        '
        Me.TxtMoneda163.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda163.Location = New System.Drawing.Point(502, 104)
        Me.TxtMoneda163.Name = "TxtMoneda163"
        Me.TxtMoneda163.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda163.TabIndex = 30
        Me.TxtMoneda163.Text = "TxtMoneda163"
        Me.TxtMoneda163.TxtMonedaBase = "0"
        Me.TxtMoneda163.TxtMonedaDecimales = ""
        '
        'TxtMoneda164
        '
        Me.TxtMoneda164.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda164.Location = New System.Drawing.Point(502, 80)
        Me.TxtMoneda164.Name = "TxtMoneda164"
        Me.TxtMoneda164.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda164.TabIndex = 27
        Me.TxtMoneda164.Text = "TxtMoneda164"
        Me.TxtMoneda164.TxtMonedaBase = "0"
        Me.TxtMoneda164.TxtMonedaDecimales = ""
        '
        'TxtMoneda151
        '
        Me.TxtMoneda151.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda151.Location = New System.Drawing.Point(536, 340)
        Me.TxtMoneda151.Name = "TxtMoneda151"
        Me.TxtMoneda151.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda151.TabIndex = 74
        Me.TxtMoneda151.Text = "TxtMoneda151"
        Me.TxtMoneda151.TxtMonedaBase = "0"
        Me.TxtMoneda151.TxtMonedaDecimales = ""
        '
        'Label134
        '
        Me.Label134.BackColor = System.Drawing.Color.Transparent
        Me.Label134.Location = New System.Drawing.Point(446, 338)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(82, 20)
        Me.Label134.TabIndex = 656
        Me.Label134.Text = "Vaso Largo"
        Me.Label134.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda152
        '
        Me.TxtMoneda152.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda152.Location = New System.Drawing.Point(622, 340)
        Me.TxtMoneda152.Name = "TxtMoneda152"
        Me.TxtMoneda152.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda152.TabIndex = 75
        Me.TxtMoneda152.Text = "TxtMoneda152"
        Me.TxtMoneda152.TxtMonedaBase = "0"
        Me.TxtMoneda152.TxtMonedaDecimales = ""
        '
        'TxtMoneda149
        '
        Me.TxtMoneda149.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda149.Location = New System.Drawing.Point(944, 340)
        Me.TxtMoneda149.Name = "TxtMoneda149"
        Me.TxtMoneda149.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda149.TabIndex = 77
        Me.TxtMoneda149.Text = "TxtMoneda149"
        Me.TxtMoneda149.TxtMonedaBase = "0"
        Me.TxtMoneda149.TxtMonedaDecimales = ""
        '
        'TxtMoneda150
        '
        Me.TxtMoneda150.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda150.Location = New System.Drawing.Point(944, 370)
        Me.TxtMoneda150.Name = "TxtMoneda150"
        Me.TxtMoneda150.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda150.TabIndex = 83
        Me.TxtMoneda150.Text = "TxtMoneda150"
        Me.TxtMoneda150.TxtMonedaBase = "0"
        Me.TxtMoneda150.TxtMonedaDecimales = ""
        '
        'TxtMoneda147
        '
        Me.TxtMoneda147.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda147.Location = New System.Drawing.Point(289, 340)
        Me.TxtMoneda147.Name = "TxtMoneda147"
        Me.TxtMoneda147.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda147.TabIndex = 73
        Me.TxtMoneda147.Text = "TxtMoneda147"
        Me.TxtMoneda147.TxtMonedaBase = "0"
        Me.TxtMoneda147.TxtMonedaDecimales = ""
        '
        'TxtMoneda148
        '
        Me.TxtMoneda148.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda148.Location = New System.Drawing.Point(622, 370)
        Me.TxtMoneda148.Name = "TxtMoneda148"
        Me.TxtMoneda148.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda148.TabIndex = 81
        Me.TxtMoneda148.Text = "TxtMoneda148"
        Me.TxtMoneda148.TxtMonedaBase = "0"
        Me.TxtMoneda148.TxtMonedaDecimales = ""
        '
        'TxtMoneda146
        '
        Me.TxtMoneda146.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda146.Location = New System.Drawing.Point(289, 370)
        Me.TxtMoneda146.Name = "TxtMoneda146"
        Me.TxtMoneda146.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda146.TabIndex = 79
        Me.TxtMoneda146.Text = "TxtMoneda146"
        Me.TxtMoneda146.TxtMonedaBase = "0"
        Me.TxtMoneda146.TxtMonedaDecimales = ""
        '
        'Label130
        '
        Me.Label130.BackColor = System.Drawing.Color.Transparent
        Me.Label130.Location = New System.Drawing.Point(1070, 22)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(146, 23)
        Me.Label130.TabIndex = 645
        Me.Label130.Text = "Precio Unitario"
        Me.Label130.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label129
        '
        Me.Label129.BackColor = System.Drawing.Color.Transparent
        Me.Label129.Location = New System.Drawing.Point(673, 22)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(146, 23)
        Me.Label129.TabIndex = 644
        Me.Label129.Text = "Precio Unitario"
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label128
        '
        Me.Label128.BackColor = System.Drawing.Color.Transparent
        Me.Label128.Location = New System.Drawing.Point(265, 22)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(133, 23)
        Me.Label128.TabIndex = 643
        Me.Label128.Text = "Precio Unitario"
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda137
        '
        Me.TxtMoneda137.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda137.Location = New System.Drawing.Point(1073, 54)
        Me.TxtMoneda137.Name = "TxtMoneda137"
        Me.TxtMoneda137.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda137.TabIndex = 50
        Me.TxtMoneda137.Text = "TxtMoneda137"
        Me.TxtMoneda137.TxtMonedaBase = "0"
        Me.TxtMoneda137.TxtMonedaDecimales = ""
        '
        'TxtMoneda138
        '
        Me.TxtMoneda138.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda138.Location = New System.Drawing.Point(1073, 80)
        Me.TxtMoneda138.Name = "TxtMoneda138"
        Me.TxtMoneda138.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda138.TabIndex = 53
        Me.TxtMoneda138.Text = "TxtMoneda138"
        Me.TxtMoneda138.TxtMonedaBase = "0"
        Me.TxtMoneda138.TxtMonedaDecimales = ""
        '
        'TxtMoneda139
        '
        Me.TxtMoneda139.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda139.Location = New System.Drawing.Point(1073, 104)
        Me.TxtMoneda139.Name = "TxtMoneda139"
        Me.TxtMoneda139.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda139.TabIndex = 56
        Me.TxtMoneda139.Text = "TxtMoneda139"
        Me.TxtMoneda139.TxtMonedaBase = "0"
        Me.TxtMoneda139.TxtMonedaDecimales = ""
        '
        'TxtMoneda140
        '
        Me.TxtMoneda140.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda140.Location = New System.Drawing.Point(1073, 130)
        Me.TxtMoneda140.Name = "TxtMoneda140"
        Me.TxtMoneda140.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda140.TabIndex = 59
        Me.TxtMoneda140.Text = "TxtMoneda140"
        Me.TxtMoneda140.TxtMonedaBase = "0"
        Me.TxtMoneda140.TxtMonedaDecimales = ""
        '
        'TxtMoneda141
        '
        Me.TxtMoneda141.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda141.Location = New System.Drawing.Point(1073, 156)
        Me.TxtMoneda141.Name = "TxtMoneda141"
        Me.TxtMoneda141.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda141.TabIndex = 62
        Me.TxtMoneda141.Text = "TxtMoneda141"
        Me.TxtMoneda141.TxtMonedaBase = "0"
        Me.TxtMoneda141.TxtMonedaDecimales = ""
        '
        'TxtMoneda142
        '
        Me.TxtMoneda142.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda142.Location = New System.Drawing.Point(1073, 182)
        Me.TxtMoneda142.Name = "TxtMoneda142"
        Me.TxtMoneda142.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda142.TabIndex = 65
        Me.TxtMoneda142.Text = "TxtMoneda142"
        Me.TxtMoneda142.TxtMonedaBase = "0"
        Me.TxtMoneda142.TxtMonedaDecimales = ""
        '
        'TxtMoneda143
        '
        Me.TxtMoneda143.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda143.Location = New System.Drawing.Point(1073, 208)
        Me.TxtMoneda143.Name = "TxtMoneda143"
        Me.TxtMoneda143.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda143.TabIndex = 68
        Me.TxtMoneda143.Text = "TxtMoneda143"
        Me.TxtMoneda143.TxtMonedaBase = "0"
        Me.TxtMoneda143.TxtMonedaDecimales = ""
        '
        'TxtMoneda144
        '
        Me.TxtMoneda144.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda144.Location = New System.Drawing.Point(1073, 234)
        Me.TxtMoneda144.Name = "TxtMoneda144"
        Me.TxtMoneda144.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda144.TabIndex = 71
        Me.TxtMoneda144.Text = "TxtMoneda144"
        Me.TxtMoneda144.TxtMonedaBase = "0"
        Me.TxtMoneda144.TxtMonedaDecimales = ""
        '
        'TxtMoneda129
        '
        Me.TxtMoneda129.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda129.Location = New System.Drawing.Point(676, 54)
        Me.TxtMoneda129.Name = "TxtMoneda129"
        Me.TxtMoneda129.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda129.TabIndex = 26
        Me.TxtMoneda129.Text = "TxtMoneda129"
        Me.TxtMoneda129.TxtMonedaBase = "0"
        Me.TxtMoneda129.TxtMonedaDecimales = ""
        '
        'TxtMoneda130
        '
        Me.TxtMoneda130.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda130.Location = New System.Drawing.Point(676, 80)
        Me.TxtMoneda130.Name = "TxtMoneda130"
        Me.TxtMoneda130.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda130.TabIndex = 29
        Me.TxtMoneda130.Text = "TxtMoneda130"
        Me.TxtMoneda130.TxtMonedaBase = "0"
        Me.TxtMoneda130.TxtMonedaDecimales = ""
        '
        'TxtMoneda131
        '
        Me.TxtMoneda131.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda131.Location = New System.Drawing.Point(676, 104)
        Me.TxtMoneda131.Name = "TxtMoneda131"
        Me.TxtMoneda131.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda131.TabIndex = 32
        Me.TxtMoneda131.Text = "TxtMoneda131"
        Me.TxtMoneda131.TxtMonedaBase = "0"
        Me.TxtMoneda131.TxtMonedaDecimales = ""
        '
        'TxtMoneda132
        '
        Me.TxtMoneda132.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda132.Location = New System.Drawing.Point(676, 130)
        Me.TxtMoneda132.Name = "TxtMoneda132"
        Me.TxtMoneda132.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda132.TabIndex = 35
        Me.TxtMoneda132.Text = "TxtMoneda132"
        Me.TxtMoneda132.TxtMonedaBase = "0"
        Me.TxtMoneda132.TxtMonedaDecimales = ""
        '
        'TxtMoneda133
        '
        Me.TxtMoneda133.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda133.Location = New System.Drawing.Point(676, 156)
        Me.TxtMoneda133.Name = "TxtMoneda133"
        Me.TxtMoneda133.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda133.TabIndex = 38
        Me.TxtMoneda133.Text = "TxtMoneda133"
        Me.TxtMoneda133.TxtMonedaBase = "0"
        Me.TxtMoneda133.TxtMonedaDecimales = ""
        '
        'TxtMoneda134
        '
        Me.TxtMoneda134.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda134.Location = New System.Drawing.Point(676, 182)
        Me.TxtMoneda134.Name = "TxtMoneda134"
        Me.TxtMoneda134.Size = New System.Drawing.Size(58, 20)
        Me.TxtMoneda134.TabIndex = 41
    End Sub

End Class
End Namespace
