Namespace Stock
Partial Class Debitos
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.TxtMoneda83.Text = "TxtMoneda83"
        Me.TxtMoneda83.TxtMonedaBase = "0"
        Me.TxtMoneda83.TxtMonedaDecimales = ""
        Me.TxtMoneda84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda84.Enabled = False
        Me.TxtMoneda84.Location = New System.Drawing.Point(272, 352)
        Me.TxtMoneda84.Name = "TxtMoneda84"
        Me.TxtMoneda84.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda84.TabIndex = 634
        Me.TxtMoneda84.Text = "TxtMoneda84"
        Me.TxtMoneda84.TxtMonedaBase = "0"
        Me.TxtMoneda84.TxtMonedaDecimales = ""
        Me.TxtMoneda85.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda85.Enabled = False
        Me.TxtMoneda85.Location = New System.Drawing.Point(384, 352)
        Me.TxtMoneda85.Name = "TxtMoneda85"
        Me.TxtMoneda85.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda85.TabIndex = 633
        Me.TxtMoneda85.Text = "TxtMoneda85"
        Me.TxtMoneda85.TxtMonedaBase = "0"
        Me.TxtMoneda85.TxtMonedaDecimales = ""
        Me.TxtMoneda86.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda86.Enabled = False
        Me.TxtMoneda86.Location = New System.Drawing.Point(496, 352)
        Me.TxtMoneda86.Name = "TxtMoneda86"
        Me.TxtMoneda86.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda86.TabIndex = 632
        Me.TxtMoneda86.Text = "TxtMoneda86"
        Me.TxtMoneda86.TxtMonedaBase = "0"
        Me.TxtMoneda86.TxtMonedaDecimales = ""
        Me.TxtMoneda87.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda87.Enabled = False
        Me.TxtMoneda87.Location = New System.Drawing.Point(608, 352)
        Me.TxtMoneda87.Name = "TxtMoneda87"
        Me.TxtMoneda87.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda87.TabIndex = 631
        Me.TxtMoneda87.Text = "TxtMoneda87"
        Me.TxtMoneda87.TxtMonedaBase = "0"
        Me.TxtMoneda87.TxtMonedaDecimales = ""
        Me.TxtMoneda88.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda88.Enabled = False
        Me.TxtMoneda88.Location = New System.Drawing.Point(720, 352)
        Me.TxtMoneda88.Name = "TxtMoneda88"
        Me.TxtMoneda88.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda88.TabIndex = 630
        Me.TxtMoneda88.Text = "TxtMoneda88"
        Me.TxtMoneda88.TxtMonedaBase = "0"
        Me.TxtMoneda88.TxtMonedaDecimales = ""
        Me.TxtMoneda89.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda89.Enabled = False
        Me.TxtMoneda89.Location = New System.Drawing.Point(832, 352)
        Me.TxtMoneda89.Name = "TxtMoneda89"
        Me.TxtMoneda89.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda89.TabIndex = 629
        Me.TxtMoneda89.Text = "TxtMoneda89"
        Me.TxtMoneda89.TxtMonedaBase = "0"
        Me.TxtMoneda89.TxtMonedaDecimales = ""
        Me.TxtMoneda90.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda90.Enabled = False
        Me.TxtMoneda90.Location = New System.Drawing.Point(944, 352)
        Me.TxtMoneda90.Name = "TxtMoneda90"
        Me.TxtMoneda90.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda90.TabIndex = 627
        Me.TxtMoneda90.Text = "TxtMoneda90"
        Me.TxtMoneda90.TxtMonedaBase = "0"
        Me.TxtMoneda90.TxtMonedaDecimales = ""
        Me.TxtMoneda82.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda82.Enabled = False
        Me.TxtMoneda82.Location = New System.Drawing.Point(944, 328)
        Me.TxtMoneda82.Name = "TxtMoneda82"
        Me.TxtMoneda82.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda82.TabIndex = 626
        Me.TxtMoneda82.Text = "TxtMoneda82"
        Me.TxtMoneda82.TxtMonedaBase = "0"
        Me.TxtMoneda82.TxtMonedaDecimales = ""
        Me.TxtMoneda81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda81.Enabled = False
        Me.TxtMoneda81.Location = New System.Drawing.Point(832, 328)
        Me.TxtMoneda81.Name = "TxtMoneda81"
        Me.TxtMoneda81.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda81.TabIndex = 625
        Me.TxtMoneda81.Text = "TxtMoneda81"
        Me.TxtMoneda81.TxtMonedaBase = "0"
        Me.TxtMoneda81.TxtMonedaDecimales = ""
        Me.TxtMoneda80.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda80.Enabled = False
        Me.TxtMoneda80.Location = New System.Drawing.Point(720, 328)
        Me.TxtMoneda80.Name = "TxtMoneda80"
        Me.TxtMoneda80.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda80.TabIndex = 624
        Me.TxtMoneda80.Text = "TxtMoneda80"
        Me.TxtMoneda80.TxtMonedaBase = "0"
        Me.TxtMoneda80.TxtMonedaDecimales = ""
        Me.TxtMoneda79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda79.Enabled = False
        Me.TxtMoneda79.Location = New System.Drawing.Point(608, 328)
        Me.TxtMoneda79.Name = "TxtMoneda79"
        Me.TxtMoneda79.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda79.TabIndex = 623
        Me.TxtMoneda79.Text = "TxtMoneda79"
        Me.TxtMoneda79.TxtMonedaBase = "0"
        Me.TxtMoneda79.TxtMonedaDecimales = ""
        Me.TxtMoneda78.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda78.Enabled = False
        Me.TxtMoneda78.Location = New System.Drawing.Point(496, 328)
        Me.TxtMoneda78.Name = "TxtMoneda78"
        Me.TxtMoneda78.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda78.TabIndex = 622
        Me.TxtMoneda78.Text = "TxtMoneda78"
        Me.TxtMoneda78.TxtMonedaBase = "0"
        Me.TxtMoneda78.TxtMonedaDecimales = ""
        Me.TxtMoneda65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda65.Enabled = False
        Me.TxtMoneda65.Location = New System.Drawing.Point(384, 328)
        Me.TxtMoneda65.Name = "TxtMoneda65"
        Me.TxtMoneda65.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda65.TabIndex = 621
        Me.TxtMoneda65.Text = "TxtMoneda65"
        Me.TxtMoneda65.TxtMonedaBase = "0"
        Me.TxtMoneda65.TxtMonedaDecimales = ""
        Me.TxtMoneda64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda64.Enabled = False
        Me.TxtMoneda64.Location = New System.Drawing.Point(272, 328)
        Me.TxtMoneda64.Name = "TxtMoneda64"
        Me.TxtMoneda64.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda64.TabIndex = 620
        Me.TxtMoneda64.Text = "TxtMoneda64"
        Me.TxtMoneda64.TxtMonedaBase = "0"
        Me.TxtMoneda64.TxtMonedaDecimales = ""
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Location = New System.Drawing.Point(48, 328)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(80, 20)
        Me.Label92.TabIndex = 619
        Me.Label92.Text = "Nescafe :"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(858, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 617
        Me.Button3.Text = "Máquinas"
        Me.TextBox34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox34.Location = New System.Drawing.Point(738, 8)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(88, 20)
        Me.TextBox34.TabIndex = 615
        Me.TextBox34.Text = "TextBox34"
        Me.Label78.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Location = New System.Drawing.Point(634, 8)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(104, 20)
        Me.Label78.TabIndex = 616
        Me.Label78.Text = "Nro Boleta :"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox33.Location = New System.Drawing.Point(530, 8)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(88, 20)
        Me.TextBox33.TabIndex = 613
        Me.TextBox33.Text = "TextBox33"
        Me.Label74.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Location = New System.Drawing.Point(450, 8)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(80, 20)
        Me.Label74.TabIndex = 614
        Me.Label74.Text = "Estado :"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda63.Enabled = False
        Me.TxtMoneda63.Location = New System.Drawing.Point(160, 328)
        Me.TxtMoneda63.Name = "TxtMoneda63"
        Me.TxtMoneda63.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda63.TabIndex = 612
        Me.TxtMoneda63.Text = "TxtMoneda63"
        Me.TxtMoneda63.TxtMonedaBase = "0"
        Me.TxtMoneda63.TxtMonedaDecimales = ""
        Me.TextBox32.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox32.Location = New System.Drawing.Point(168, 8)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(274, 20)
        Me.TextBox32.TabIndex = 4
        Me.TextBox32.Text = "TextBox32"
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Location = New System.Drawing.Point(24, 8)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(144, 20)
        Me.Label73.TabIndex = 611
        Me.Label73.Text = "Observación :"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DsBalance
        '
        Me.DsBalance.DataSetName = "DsBalance"
        Me.DsBalance.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'CabeceraBindingSource
        '
        Me.CabeceraBindingSource.DataMember = "Cabecera"
        Me.CabeceraBindingSource.DataSource = Me.DsBalance
        '
        'Debitos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(994, 702)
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
        Me.Controls.Add(Me.WinPopup1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1150, 726)
        Me.MinimumSize = New System.Drawing.Size(1000, 726)
        Me.Name = "Debitos"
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
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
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
        CType(Me.dgMaquina, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMaquinas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CabeceraBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
