Namespace Stock
Partial Class Debitos2
    Inherits System.Windows.Forms.Form


    'NOTE: La siguiente rutina es requerida por el Diseñador de Windows Forms
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
		Me.TextBox47.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox47.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox47.Location = New System.Drawing.Point(1172, 566)
		Me.TextBox47.MaxLength = 5
		Me.TextBox47.Name = "TextBox47"
		Me.TextBox47.Size = New System.Drawing.Size(70, 20)
		Me.TextBox47.TabIndex = 625
		Me.TextBox47.Text = "TEXTBOX47"
		Me.TextBox47.Visible = False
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
		Me.Panel4.BackColor = System.Drawing.Color.Transparent
		Me.Panel4.Controls.Add(Me.Label171)
		Me.Panel4.Controls.Add(Me.txtbcocliente)
		Me.Panel4.Controls.Add(Me.txtNumSucursal)
		Me.Panel4.Controls.Add(Me.lblDescripSuc)
		Me.Panel4.Controls.Add(Me.Label164)
		Me.Panel4.Controls.Add(Me.Label163)
		Me.Panel4.Controls.Add(Me.Email)
		Me.Panel4.Controls.Add(Me.txtEmailSet)
		Me.Panel4.Controls.Add(Me.txtEmail2)
		Me.Panel4.Controls.Add(Me.txtEmail)
		Me.Panel4.Controls.Add(Me.txtRuc)
		Me.Panel4.Controls.Add(Me.Label31)
		Me.Panel4.Controls.Add(Me.TxtWhatsapp)
		Me.Panel4.Controls.Add(Me.Label162)
		Me.Panel4.Controls.Add(Me.TextBox49)
		Me.Panel4.Controls.Add(Me.TextBox48)
		Me.Panel4.Controls.Add(Me.TextBox47)
		Me.Panel4.Controls.Add(Me.GroupBox4)
		Me.Panel4.Controls.Add(Me.Fecha2)
		Me.Panel4.Controls.Add(Me.Fecha1)
		Me.Panel4.Controls.Add(Me.GroupBox10)
		Me.Panel4.Controls.Add(Me.TextBox45)
		Me.Panel4.Controls.Add(Me.Label149)
		Me.Panel4.Controls.Add(Me.TextBox1)
		Me.Panel4.Controls.Add(Me.TextBox44)
		Me.Panel4.Controls.Add(Me.Label140)
		Me.Panel4.Controls.Add(Me.TextBox36)
		Me.Panel4.Controls.Add(Me.Label116)
		Me.Panel4.Controls.Add(Me.GroupBox14)
		Me.Panel4.Controls.Add(Me.TextBox39)
		Me.Panel4.Controls.Add(Me.Label119)
		Me.Panel4.Controls.Add(Me.TextBox38)
		Me.Panel4.Controls.Add(Me.Label118)
		Me.Panel4.Controls.Add(Me.TextBox37)
		Me.Panel4.Controls.Add(Me.Label117)
		Me.Panel4.Controls.Add(Me.TextBox35)
		Me.Panel4.Controls.Add(Me.Label115)
		Me.Panel4.Controls.Add(Me.Label71)
		Me.Panel4.Controls.Add(Me.TxtMoneda52)
		Me.Panel4.Controls.Add(Me.Panel2)
		Me.Panel4.Controls.Add(Me.TextBox31)
		Me.Panel4.Controls.Add(Me.Label90)
		Me.Panel4.Controls.Add(Me.Label91)
		Me.Panel4.Controls.Add(Me.TextBox30)
		Me.Panel4.Controls.Add(Me.Label89)
		Me.Panel4.Controls.Add(Me.TextBox28)
		Me.Panel4.Controls.Add(Me.GroupBox11)
		Me.Panel4.Controls.Add(Me.Label58)
		Me.Panel4.Controls.Add(Me.Label57)
		Me.Panel4.Controls.Add(Me.Label56)
		Me.Panel4.Controls.Add(Me.Label53)
		Me.Panel4.Controls.Add(Me.TextBox17)
		Me.Panel4.Controls.Add(Me.BottomRightColor)
		Me.Panel4.Controls.Add(Me.TopLeftColor)
		Me.Panel4.Controls.Add(Me.Label1)
		Me.Panel4.Controls.Add(Me.TextBox2)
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
		Me.Panel4.Controls.Add(Me.Label88)
		Me.Panel4.Controls.Add(Me.TxtMoneda51)
		Me.Panel4.Controls.Add(Me.GroupBox13)
		Me.Panel4.Controls.Add(Me.TextBox46)
		Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel4.Location = New System.Drawing.Point(0, 0)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(1318, 698)
		Me.Panel4.TabIndex = 0
		Me.Label164.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label164.BackColor = System.Drawing.Color.Transparent
		Me.Label164.Location = New System.Drawing.Point(933, 9)
		Me.Label164.Name = "Label164"
		Me.Label164.Size = New System.Drawing.Size(193, 13)
		Me.Label164.TabIndex = 647
		Me.Label164.Text = "Email2"
		Me.Label164.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label163.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label163.BackColor = System.Drawing.Color.Transparent
		Me.Label163.Location = New System.Drawing.Point(737, 8)
		Me.Label163.Name = "Label163"
		Me.Label163.Size = New System.Drawing.Size(193, 13)
		Me.Label163.TabIndex = 646
		Me.Label163.Text = "Email"
		Me.Label163.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Email.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Email.BackColor = System.Drawing.Color.Transparent
		Me.Email.Location = New System.Drawing.Point(539, 9)
		Me.Email.Name = "Email"
		Me.Email.Size = New System.Drawing.Size(193, 13)
		Me.Email.TabIndex = 645
		Me.Email.Text = "EmailSET"
		Me.Email.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.txtEmailSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtEmailSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtEmailSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
		Me.txtEmailSet.Location = New System.Drawing.Point(542, 24)
		Me.txtEmailSet.Multiline = True
		Me.txtEmailSet.Name = "txtEmailSet"
		Me.txtEmailSet.Size = New System.Drawing.Size(193, 22)
		Me.txtEmailSet.TabIndex = 644
		Me.txtEmailSet.Text = "txtEmailSet"
		Me.txtEmail2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtEmail2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtEmail2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
		Me.txtEmail2.Location = New System.Drawing.Point(936, 25)
		Me.txtEmail2.Multiline = True
		Me.txtEmail2.Name = "txtEmail2"
		Me.txtEmail2.Size = New System.Drawing.Size(193, 22)
		Me.txtEmail2.TabIndex = 643
		Me.txtEmail2.Text = "txtEmail2"
		Me.txtEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
		Me.txtEmail.Location = New System.Drawing.Point(739, 24)
		Me.txtEmail.Multiline = True
		Me.txtEmail.Name = "txtEmail"
		Me.txtEmail.Size = New System.Drawing.Size(193, 22)
		Me.txtEmail.TabIndex = 642
		Me.txtEmail.Text = "txtEmail"
		Me.txtRuc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtRuc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtRuc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtRuc.Location = New System.Drawing.Point(351, 49)
		Me.txtRuc.Name = "txtRuc"
		Me.txtRuc.Size = New System.Drawing.Size(121, 20)
		Me.txtRuc.TabIndex = 640
		Me.txtRuc.Text = "TXTRUC"
		Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label31.BackColor = System.Drawing.Color.Transparent
		Me.Label31.Location = New System.Drawing.Point(316, 51)
		Me.Label31.Name = "Label31"
		Me.Label31.Size = New System.Drawing.Size(54, 23)
		Me.Label31.TabIndex = 639
		Me.Label31.Text = "Ruc:"
		Me.TxtWhatsapp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.TxtWhatsapp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtWhatsapp.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TxtWhatsapp.Location = New System.Drawing.Point(521, 629)
		Me.TxtWhatsapp.MaxLength = 5
		Me.TxtWhatsapp.Name = "TxtWhatsapp"
		Me.TxtWhatsapp.Size = New System.Drawing.Size(41, 20)
		Me.TxtWhatsapp.TabIndex = 632
		Me.TxtWhatsapp.Text = "TXTWHATSAPP"
		Me.Label162.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label162.BackColor = System.Drawing.Color.Transparent
		Me.Label162.Location = New System.Drawing.Point(430, 627)
		Me.Label162.Name = "Label162"
		Me.Label162.Size = New System.Drawing.Size(88, 20)
		Me.Label162.TabIndex = 633
		Me.Label162.Text = "P/Whatsapp"
		Me.Label162.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label171.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label171.BackColor = System.Drawing.Color.Transparent
		Me.Label171.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label171.Location = New System.Drawing.Point(1172, 70)
		Me.Label171.Name = "Label171"
		Me.Label171.Size = New System.Drawing.Size(71, 13)
		Me.Label171.TabIndex = 649
		Me.Label171.Text = "BCO"
		Me.Label171.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.txtbcocliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtbcocliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtbcocliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtbcocliente.Enabled = False
		Me.txtbcocliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtbcocliente.Location = New System.Drawing.Point(1181, 85)
		Me.txtbcocliente.Name = "txtbcocliente"
		Me.txtbcocliente.Size = New System.Drawing.Size(55, 18)
		Me.txtbcocliente.TabIndex = 648
		Me.txtbcocliente.Text = "TXTBCOCLIENTE"
		Me.txtbcocliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.DsBalance.DataSetName = "DsBalance"
		Me.DsBalance.Locale = New System.Globalization.CultureInfo("en-US")
		Me.CabeceraBindingSource.DataMember = "Cabecera"
		Me.CabeceraBindingSource.DataSource = Me.DsBalance
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(1318, 698)
		Me.Controls.Add(Me.Panel4)
		Me.Controls.Add(Me.Panel5)
		Me.Controls.Add(Me.Panel3)
		Me.Controls.Add(Me.Label51)
		Me.Controls.Add(Me.Label50)
		Me.Controls.Add(Me.GroupBox9)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.GroupBox8)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.TextBox13)
		Me.Controls.Add(Me.WinPopup1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "Debitos2"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Ventas"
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
