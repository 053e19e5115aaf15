Namespace Stock
Partial Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        '
        'TextBox47
        '
        Me.TextBox47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox47.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox47.Location = New System.Drawing.Point(1172, 566)
        Me.TextBox47.MaxLength = 5
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(70, 20)
        Me.TextBox47.TabIndex = 625
        Me.TextBox47.Text = "TEXTBOX47"
        Me.TextBox47.Visible = False
        '
        'TextBox48
        '
        Me.TextBox48.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox48.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox48.Location = New System.Drawing.Point(1172, 584)
        Me.TextBox48.MaxLength = 5
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(70, 20)
        Me.TextBox48.TabIndex = 626
        Me.TextBox48.Text = "TEXTBOX48"
        Me.TextBox48.Visible = False
        '
        'TextBox49
        '
        Me.TextBox49.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox49.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox49.Location = New System.Drawing.Point(1172, 603)
        Me.TextBox49.MaxLength = 5
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(70, 20)
        Me.TextBox49.TabIndex = 627
        Me.TextBox49.Text = "TEXTBOX49"
        Me.TextBox49.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Controls.Add(Me.Label172)
        Me.Panel4.Controls.Add(Me.Label171)
        Me.Panel4.Controls.Add(Me.txtbcocliente)
        Me.Panel4.Controls.Add(Me.GroupBox14)
        Me.Panel4.Controls.Add(Me.correoCliente)
        Me.Panel4.Controls.Add(Me.GroupBox4)
        Me.Panel4.Controls.Add(Me.Label56)
        Me.Panel4.Controls.Add(Me.Label58)
        Me.Panel4.Controls.Add(Me.Label140)
        Me.Panel4.Controls.Add(Me.Label163)
        Me.Panel4.Controls.Add(Me.Email)
        Me.Panel4.Controls.Add(Me.txtEmailSet)
        Me.Panel4.Controls.Add(Me.txtEmail2)
        Me.Panel4.Controls.Add(Me.txtEmail)
        Me.Panel4.Controls.Add(Me.txtRuc)
        Me.Panel4.Controls.Add(Me.txtNumSucursal)
        Me.Panel4.Controls.Add(Me.txtTipoComprobante)
        Me.Panel4.Controls.Add(Me.Label164)
        Me.Panel4.Controls.Add(Me.TxtWhatsapp)
        Me.Panel4.Controls.Add(Me.Label162)
        Me.Panel4.Controls.Add(Me.TextBox49)
        Me.Panel4.Controls.Add(Me.TextBox48)
        Me.Panel4.Controls.Add(Me.TextBox47)
        Me.Panel4.Controls.Add(Me.Fecha2)
        Me.Panel4.Controls.Add(Me.Fecha1)
        Me.Panel4.Controls.Add(Me.GroupBox10)
        Me.Panel4.Controls.Add(Me.txtTimbrado)
        Me.Panel4.Controls.Add(Me.Label149)
        Me.Panel4.Controls.Add(Me.TextBox1)
        Me.Panel4.Controls.Add(Me.txtSucursalCob)
        Me.Panel4.Controls.Add(Me.lblSucursalCob)
        Me.Panel4.Controls.Add(Me.txtTipoComprobante6)
        Me.Panel4.Controls.Add(Me.Label116)
        Me.Panel4.Controls.Add(Me.txtTipoComprobante9)
        Me.Panel4.Controls.Add(Me.Label119)
        Me.Panel4.Controls.Add(Me.txtTipoComprobante8)
        Me.Panel4.Controls.Add(Me.Label118)
        Me.Panel4.Controls.Add(Me.txtTipoComprobante7)
        Me.Panel4.Controls.Add(Me.Label117)
        Me.Panel4.Controls.Add(Me.txtTipoComprobante5)
        Me.Panel4.Controls.Add(Me.Label115)
        Me.Panel4.Controls.Add(Me.Label71)
        Me.Panel4.Controls.Add(Me.TxtMoneda52)
        Me.Panel4.Controls.Add(Me.Panel2)
        Me.Panel4.Controls.Add(Me.txtTipoComprobante1)
        Me.Panel4.Controls.Add(Me.Label90)
        Me.Panel4.Controls.Add(Me.Label91)
        Me.Panel4.Controls.Add(Me.txtTipoComprobante0)
        Me.Panel4.Controls.Add(Me.Label89)
        Me.Panel4.Controls.Add(Me.TextBox28)
        Me.Panel4.Controls.Add(Me.GroupBox11)
        Me.Panel4.Controls.Add(Me.Label57)
        Me.Panel4.Controls.Add(Me.Label53)
        Me.Panel4.Controls.Add(Me.TextBox17)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.BottomRightColor)
        Me.Panel4.Controls.Add(Me.TopLeftColor)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.txtCliente)
        Me.Panel4.Controls.Add(Me.Label19)
        Me.Panel4.Controls.Add(Me.Label28)
        Me.Panel4.Controls.Add(Me.TextBox7)
        Me.Panel4.Controls.Add(Me.Label32)
        Me.Panel4.Controls.Add(Me.Label42)
        Me.Panel4.Controls.Add(Me.TextBox24)
        Me.Panel4.Controls.Add(Me.Label43)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.TextBox4)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.TextBox5)
        Me.Panel4.Controls.Add(Me.TextBox27)
        Me.Panel4.Controls.Add(Me.Label54)
        Me.Panel4.Controls.Add(Me.Label55)
        Me.Panel4.Controls.Add(Me.Label29)
        Me.Panel4.Controls.Add(Me.lblDescripSuc)
        Me.Panel4.Controls.Add(Me.Label88)
        Me.Panel4.Controls.Add(Me.TxtMoneda51)
        Me.Panel4.Controls.Add(Me.GroupBox13)
        Me.Panel4.Controls.Add(Me.TextBox46)
        Me.Panel4.Controls.Add(Me.lblTipoComprobante)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1318, 698)
        Me.Panel4.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(402, 21)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(121, 20)
        Me.TextBox2.TabIndex = 695
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'Label172
        '
        Me.Label172.BackColor = System.Drawing.Color.Transparent
        Me.Label172.Location = New System.Drawing.Point(370, 23)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(54, 17)
        Me.Label172.TabIndex = 694
        Me.Label172.Text = "O.C:"
        '
        'Label171
        '
        Me.Label171.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label171.BackColor = System.Drawing.Color.Transparent
        Me.Label171.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label171.Location = New System.Drawing.Point(1162, 79)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(71, 13)
        Me.Label171.TabIndex = 693
        Me.Label171.Text = "BCO"
        Me.Label171.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtbcocliente
        '
        Me.txtbcocliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbcocliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbcocliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtbcocliente.Enabled = False
        Me.txtbcocliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcocliente.Location = New System.Drawing.Point(1171, 94)
        Me.txtbcocliente.Name = "txtbcocliente"
        Me.txtbcocliente.Size = New System.Drawing.Size(55, 18)
        Me.txtbcocliente.TabIndex = 692
        Me.txtbcocliente.Text = "TXTBCOCLIENTE"
        Me.txtbcocliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'correoCliente
        '
        Me.correoCliente.BackColor = System.Drawing.Color.Transparent
        Me.correoCliente.Location = New System.Drawing.Point(428, 6)
        Me.correoCliente.Name = "correoCliente"
        Me.correoCliente.Size = New System.Drawing.Size(488, 33)
        Me.correoCliente.TabIndex = 691
        Me.correoCliente.WinPopUp1 = Me.WinPopup1
        '
        'Label140
        '
        Me.Label140.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label140.BackColor = System.Drawing.Color.Transparent
        Me.Label140.Location = New System.Drawing.Point(935, -44)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(193, 13)
        Me.Label140.TabIndex = 653
        Me.Label140.Text = "Email2"
        Me.Label140.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label163
        '
        Me.Label163.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label163.BackColor = System.Drawing.Color.Transparent
        Me.Label163.Location = New System.Drawing.Point(739, -45)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(193, 13)
        Me.Label163.TabIndex = 652
        Me.Label163.Text = "Email"
        Me.Label163.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Email
        '
        Me.Email.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Email.BackColor = System.Drawing.Color.Transparent
        Me.Email.Location = New System.Drawing.Point(541, -44)
        Me.Email.Name = "Email"
        Me.Email.Size = New System.Drawing.Size(193, 13)
        Me.Email.TabIndex = 651
        Me.Email.Text = "EmailSET"
        Me.Email.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEmailSet
        '
        Me.txtEmailSet.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtEmailSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.txtEmailSet.Location = New System.Drawing.Point(544, -29)
        Me.txtEmailSet.Multiline = True
        Me.txtEmailSet.Name = "txtEmailSet"
        Me.txtEmailSet.Size = New System.Drawing.Size(193, 22)
        Me.txtEmailSet.TabIndex = 650
        Me.txtEmailSet.Text = "txtEmailSet"
        '
        'txtEmail2
        '
        Me.txtEmail2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtEmail2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.txtEmail2.Location = New System.Drawing.Point(938, -28)
        Me.txtEmail2.Multiline = True
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.Size = New System.Drawing.Size(193, 22)
        Me.txtEmail2.TabIndex = 649
        Me.txtEmail2.Text = "txtEmail2"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.txtEmail.Location = New System.Drawing.Point(741, -29)
        Me.txtEmail.Multiline = True
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(193, 22)
        Me.txtEmail.TabIndex = 648
        Me.txtEmail.Text = "txtEmail"
        '
        'txtRuc
        '
        Me.txtRuc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRuc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRuc.Location = New System.Drawing.Point(403, 47)
        Me.txtRuc.Name = "txtRuc"
        Me.txtRuc.Size = New System.Drawing.Size(121, 20)
        Me.txtRuc.TabIndex = 637
        Me.txtRuc.Text = "TXTRUC"
        '
        'txtTipoComprobante
        '
        Me.txtTipoComprobante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipoComprobante.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTipoComprobante.Location = New System.Drawing.Point(104, 50)
        Me.txtTipoComprobante.MaxLength = 5
        Me.txtTipoComprobante.Name = "txtTipoComprobante"
        Me.txtTipoComprobante.Size = New System.Drawing.Size(96, 20)
        Me.txtTipoComprobante.TabIndex = 634
        Me.txtTipoComprobante.Text = "TXTTIPOCOMPROBANTE"
        '
        'Label164
        '
        Me.Label164.BackColor = System.Drawing.Color.Transparent
        Me.Label164.Location = New System.Drawing.Point(0, 50)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(96, 20)
        Me.Label164.TabIndex = 635
        Me.Label164.Text = "T. Comp."
        Me.Label164.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtWhatsapp
        '
        Me.TxtWhatsapp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtWhatsapp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWhatsapp.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtWhatsapp.Location = New System.Drawing.Point(521, 629)
        Me.TxtWhatsapp.MaxLength = 5
        Me.TxtWhatsapp.Name = "TxtWhatsapp"
        Me.TxtWhatsapp.Size = New System.Drawing.Size(41, 20)
        Me.TxtWhatsapp.TabIndex = 632
        Me.TxtWhatsapp.Text = "TXTWHATSAPP"
        '
        'Label162
        '
        Me.Label162.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label162.BackColor = System.Drawing.Color.Transparent
        Me.Label162.Location = New System.Drawing.Point(430, 627)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(88, 20)
        Me.Label162.TabIndex = 633
        Me.Label162.Text = "P/Whatsapp"
        Me.Label162.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTipoComprobante
        '
        Me.lblTipoComprobante.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoComprobante.Location = New System.Drawing.Point(208, 50)
        Me.lblTipoComprobante.Name = "lblTipoComprobante"
        Me.lblTipoComprobante.Size = New System.Drawing.Size(216, 20)
        Me.lblTipoComprobante.TabIndex = 636
        Me.lblTipoComprobante.Text = "lblTipoComprobante"
        Me.lblTipoComprobante.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsBalance
        '
        Me.DsBalance.DataSetName = "DsBalance"
        Me.DsBalance.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'CabeceraBindingSource
        '
        Me.CabeceraBindingSource.DataMember = "Cabecera"
        Me.CabeceraBindingSource.DataSource = Me.DsBalance
        '
        'Debitos_FacturacionElectronica
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1318, 698)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.Panel5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Debitos_FacturacionElectronica"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Debitos Electrónicos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Copiar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Copiar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Zoom2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nuevo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nuevo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgCuotas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.dgMaquina, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMaquinas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.panelmora.ResumeLayout(False)
        Me.panelmora.PerformLayout()
        CType(Me.dgdetallemora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.DsBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CabeceraBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
