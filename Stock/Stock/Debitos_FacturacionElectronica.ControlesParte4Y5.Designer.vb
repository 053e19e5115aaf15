Namespace Stock
Partial Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.TxtMoneda101.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda101.TabIndex = 648
        Me.TxtMoneda101.Text = "TxtMoneda101"
        Me.TxtMoneda101.TxtMonedaBase = "0"
        Me.TxtMoneda101.TxtMonedaDecimales = ""
        Me.TxtMoneda102.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda102.Location = New System.Drawing.Point(315, 606)
        Me.TxtMoneda102.Name = "TxtMoneda102"
        Me.TxtMoneda102.ReadOnly = True
        Me.TxtMoneda102.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda102.TabIndex = 647
        Me.TxtMoneda102.Text = "TxtMoneda102"
        Me.TxtMoneda102.TxtMonedaBase = "0"
        Me.TxtMoneda102.TxtMonedaDecimales = ""
        Me.TxtMoneda103.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda103.Location = New System.Drawing.Point(427, 606)
        Me.TxtMoneda103.Name = "TxtMoneda103"
        Me.TxtMoneda103.ReadOnly = True
        Me.TxtMoneda103.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda103.TabIndex = 0
        Me.TxtMoneda103.Text = "TxtMoneda103"
        Me.TxtMoneda103.TxtMonedaBase = "0"
        Me.TxtMoneda103.TxtMonedaDecimales = ""
        Me.TxtMoneda104.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda104.Location = New System.Drawing.Point(539, 606)
        Me.TxtMoneda104.Name = "TxtMoneda104"
        Me.TxtMoneda104.ReadOnly = True
        Me.TxtMoneda104.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda104.TabIndex = 645
        Me.TxtMoneda104.Text = "TxtMoneda104"
        Me.TxtMoneda104.TxtMonedaBase = "0"
        Me.TxtMoneda104.TxtMonedaDecimales = ""
        Me.TxtMoneda105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda105.Location = New System.Drawing.Point(651, 606)
        Me.TxtMoneda105.Name = "TxtMoneda105"
        Me.TxtMoneda105.ReadOnly = True
        Me.TxtMoneda105.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda105.TabIndex = 644
        Me.TxtMoneda105.Text = "TxtMoneda105"
        Me.TxtMoneda105.TxtMonedaBase = "0"
        Me.TxtMoneda105.TxtMonedaDecimales = ""
        Me.TxtMoneda106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda106.Location = New System.Drawing.Point(763, 606)
        Me.TxtMoneda106.Name = "TxtMoneda106"
        Me.TxtMoneda106.ReadOnly = True
        Me.TxtMoneda106.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda106.TabIndex = 643
        Me.TxtMoneda106.Text = "TxtMoneda106"
        Me.TxtMoneda106.TxtMonedaBase = "0"
        Me.TxtMoneda106.TxtMonedaDecimales = ""
        Me.TxtMoneda107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda107.Location = New System.Drawing.Point(875, 606)
        Me.TxtMoneda107.Name = "TxtMoneda107"
        Me.TxtMoneda107.ReadOnly = True
        Me.TxtMoneda107.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda107.TabIndex = 1
        Me.TxtMoneda107.Text = "TxtMoneda107"
        Me.TxtMoneda107.TxtMonedaBase = "0"
        Me.TxtMoneda107.TxtMonedaDecimales = ""
        Me.TxtMoneda108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda108.Location = New System.Drawing.Point(987, 606)
        Me.TxtMoneda108.Name = "TxtMoneda108"
        Me.TxtMoneda108.ReadOnly = True
        Me.TxtMoneda108.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda108.TabIndex = 2
        Me.TxtMoneda108.Text = "TxtMoneda108"
        Me.TxtMoneda108.TxtMonedaBase = "0"
        Me.TxtMoneda108.TxtMonedaDecimales = ""
        Me.TxtMoneda109.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda109.Location = New System.Drawing.Point(1073, 583)
        Me.TxtMoneda109.Name = "TxtMoneda109"
        Me.TxtMoneda109.ReadOnly = True
        Me.TxtMoneda109.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda109.TabIndex = 640
        Me.TxtMoneda109.Text = "TxtMoneda109"
        Me.TxtMoneda109.TxtMonedaBase = "0"
        Me.TxtMoneda109.TxtMonedaDecimales = ""
        Me.TxtMoneda109.Visible = False
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Location = New System.Drawing.Point(91, 582)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(80, 20)
        Me.Label93.TabIndex = 639
        Me.Label93.Text = "Belén :"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda110.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda110.Location = New System.Drawing.Point(1073, 607)
        Me.TxtMoneda110.Name = "TxtMoneda110"
        Me.TxtMoneda110.ReadOnly = True
        Me.TxtMoneda110.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda110.TabIndex = 638
        Me.TxtMoneda110.Text = "TxtMoneda110"
        Me.TxtMoneda110.TxtMonedaBase = "0"
        Me.TxtMoneda110.TxtMonedaDecimales = ""
        Me.TxtMoneda110.Visible = False
        Me.TxtMoneda91.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda91.Location = New System.Drawing.Point(1073, 527)
        Me.TxtMoneda91.Name = "TxtMoneda91"
        Me.TxtMoneda91.ReadOnly = True
        Me.TxtMoneda91.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda91.TabIndex = 637
        Me.TxtMoneda91.Text = "TxtMoneda91"
        Me.TxtMoneda91.TxtMonedaBase = "0"
        Me.TxtMoneda91.TxtMonedaDecimales = ""
        Me.TxtMoneda91.Visible = False
        Me.TxtMoneda92.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda92.Location = New System.Drawing.Point(1073, 551)
        Me.TxtMoneda92.Name = "TxtMoneda92"
        Me.TxtMoneda92.ReadOnly = True
        Me.TxtMoneda92.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda92.TabIndex = 636
        Me.TxtMoneda92.Text = "TxtMoneda92"
        Me.TxtMoneda92.TxtMonedaBase = "0"
        Me.TxtMoneda92.TxtMonedaDecimales = ""
        Me.TxtMoneda92.Visible = False
        Me.TxtMoneda83.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda83.Location = New System.Drawing.Point(203, 551)
        Me.TxtMoneda83.Name = "TxtMoneda83"
        Me.TxtMoneda83.ReadOnly = True
        Me.TxtMoneda83.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda83.TabIndex = 635
        Me.TxtMoneda83.Text = "TxtMoneda83"
        Me.TxtMoneda83.TxtMonedaBase = "0"
        Me.TxtMoneda83.TxtMonedaDecimales = ""
        Me.TxtMoneda84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda84.Location = New System.Drawing.Point(315, 551)
        Me.TxtMoneda84.Name = "TxtMoneda84"
        Me.TxtMoneda84.ReadOnly = True
        Me.TxtMoneda84.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda84.TabIndex = 634
        Me.TxtMoneda84.Text = "TxtMoneda84"
        Me.TxtMoneda84.TxtMonedaBase = "0"
        Me.TxtMoneda84.TxtMonedaDecimales = ""
        Me.TxtMoneda85.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda85.Location = New System.Drawing.Point(427, 551)
        Me.TxtMoneda85.Name = "TxtMoneda85"
        Me.TxtMoneda85.ReadOnly = True
        Me.TxtMoneda85.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda85.TabIndex = 633
        Me.TxtMoneda85.Text = "TxtMoneda85"
        Me.TxtMoneda85.TxtMonedaBase = "0"
        Me.TxtMoneda85.TxtMonedaDecimales = ""
        Me.TxtMoneda86.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda86.Location = New System.Drawing.Point(539, 551)
        Me.TxtMoneda86.Name = "TxtMoneda86"
        Me.TxtMoneda86.ReadOnly = True
        Me.TxtMoneda86.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda86.TabIndex = 632
        Me.TxtMoneda86.Text = "TxtMoneda86"
        Me.TxtMoneda86.TxtMonedaBase = "0"
        Me.TxtMoneda86.TxtMonedaDecimales = ""
        Me.TxtMoneda87.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda87.Location = New System.Drawing.Point(651, 551)
        Me.TxtMoneda87.Name = "TxtMoneda87"
        Me.TxtMoneda87.ReadOnly = True
        Me.TxtMoneda87.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda87.TabIndex = 631
        Me.TxtMoneda87.Text = "TxtMoneda87"
        Me.TxtMoneda87.TxtMonedaBase = "0"
        Me.TxtMoneda87.TxtMonedaDecimales = ""
        Me.TxtMoneda88.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda88.Location = New System.Drawing.Point(763, 551)
        Me.TxtMoneda88.Name = "TxtMoneda88"
        Me.TxtMoneda88.ReadOnly = True
        Me.TxtMoneda88.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda88.TabIndex = 630
        Me.TxtMoneda88.Text = "TxtMoneda88"
        Me.TxtMoneda88.TxtMonedaBase = "0"
        Me.TxtMoneda88.TxtMonedaDecimales = ""
        Me.TxtMoneda89.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda89.Location = New System.Drawing.Point(875, 551)
        Me.TxtMoneda89.Name = "TxtMoneda89"
        Me.TxtMoneda89.ReadOnly = True
        Me.TxtMoneda89.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda89.TabIndex = 629
        Me.TxtMoneda89.Text = "TxtMoneda89"
        Me.TxtMoneda89.TxtMonedaBase = "0"
        Me.TxtMoneda89.TxtMonedaDecimales = ""
        Me.TxtMoneda90.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda90.Location = New System.Drawing.Point(987, 551)
        Me.TxtMoneda90.Name = "TxtMoneda90"
        Me.TxtMoneda90.ReadOnly = True
        Me.TxtMoneda90.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda90.TabIndex = 627
        Me.TxtMoneda90.Text = "TxtMoneda90"
        Me.TxtMoneda90.TxtMonedaBase = "0"
        Me.TxtMoneda90.TxtMonedaDecimales = ""
        Me.TxtMoneda82.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda82.Location = New System.Drawing.Point(987, 527)
        Me.TxtMoneda82.Name = "TxtMoneda82"
        Me.TxtMoneda82.ReadOnly = True
        Me.TxtMoneda82.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda82.TabIndex = 626
        Me.TxtMoneda82.Text = "TxtMoneda82"
        Me.TxtMoneda82.TxtMonedaBase = "0"
        Me.TxtMoneda82.TxtMonedaDecimales = ""
        Me.TxtMoneda81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda81.Location = New System.Drawing.Point(875, 527)
        Me.TxtMoneda81.Name = "TxtMoneda81"
        Me.TxtMoneda81.ReadOnly = True
        Me.TxtMoneda81.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda81.TabIndex = 625
        Me.TxtMoneda81.Text = "TxtMoneda81"
        Me.TxtMoneda81.TxtMonedaBase = "0"
        Me.TxtMoneda81.TxtMonedaDecimales = ""
        Me.TxtMoneda80.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda80.Location = New System.Drawing.Point(763, 527)
        Me.TxtMoneda80.Name = "TxtMoneda80"
        Me.TxtMoneda80.ReadOnly = True
        Me.TxtMoneda80.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda80.TabIndex = 624
        Me.TxtMoneda80.Text = "TxtMoneda80"
        Me.TxtMoneda80.TxtMonedaBase = "0"
        Me.TxtMoneda80.TxtMonedaDecimales = ""
        Me.TxtMoneda79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda79.Location = New System.Drawing.Point(651, 527)
        Me.TxtMoneda79.Name = "TxtMoneda79"
        Me.TxtMoneda79.ReadOnly = True
        Me.TxtMoneda79.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda79.TabIndex = 623
        Me.TxtMoneda79.Text = "TxtMoneda79"
        Me.TxtMoneda79.TxtMonedaBase = "0"
        Me.TxtMoneda79.TxtMonedaDecimales = ""
        Me.TxtMoneda78.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda78.Location = New System.Drawing.Point(539, 527)
        Me.TxtMoneda78.Name = "TxtMoneda78"
        Me.TxtMoneda78.ReadOnly = True
        Me.TxtMoneda78.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda78.TabIndex = 622
        Me.TxtMoneda78.Text = "TxtMoneda78"
        Me.TxtMoneda78.TxtMonedaBase = "0"
        Me.TxtMoneda78.TxtMonedaDecimales = ""
        Me.TxtMoneda65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda65.Location = New System.Drawing.Point(427, 527)
        Me.TxtMoneda65.Name = "TxtMoneda65"
        Me.TxtMoneda65.ReadOnly = True
        Me.TxtMoneda65.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda65.TabIndex = 621
        Me.TxtMoneda65.Text = "TxtMoneda65"
        Me.TxtMoneda65.TxtMonedaBase = "0"
        Me.TxtMoneda65.TxtMonedaDecimales = ""
        Me.TxtMoneda64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda64.Location = New System.Drawing.Point(315, 527)
        Me.TxtMoneda64.Name = "TxtMoneda64"
        Me.TxtMoneda64.ReadOnly = True
        Me.TxtMoneda64.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda64.TabIndex = 620
        Me.TxtMoneda64.Text = "TxtMoneda64"
        Me.TxtMoneda64.TxtMonedaBase = "0"
        Me.TxtMoneda64.TxtMonedaDecimales = ""
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Location = New System.Drawing.Point(91, 527)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(80, 20)
        Me.Label92.TabIndex = 619
        Me.Label92.Text = "Nescafe :"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(1182, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 617
        Me.Button3.Text = "Máquinas"
        Me.txtTipoComprobante4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTipoComprobante4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipoComprobante4.Location = New System.Drawing.Point(1062, 8)
        Me.txtTipoComprobante4.Name = "txtTipoComprobante4"
        Me.txtTipoComprobante4.Size = New System.Drawing.Size(88, 20)
        Me.txtTipoComprobante4.TabIndex = 615
        Me.Label78.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Location = New System.Drawing.Point(958, 8)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(104, 20)
        Me.Label78.TabIndex = 616
        Me.Label78.Text = "Nro Boleta :"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTipoComprobante3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTipoComprobante3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipoComprobante3.Location = New System.Drawing.Point(854, 8)
        Me.txtTipoComprobante3.Name = "txtTipoComprobante3"
        Me.txtTipoComprobante3.Size = New System.Drawing.Size(88, 20)
        Me.txtTipoComprobante3.TabIndex = 613
        Me.txtTipoComprobante3.Text = "txtTipoComprobante3"
        Me.Label74.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Location = New System.Drawing.Point(774, 8)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(80, 20)
        Me.Label74.TabIndex = 614
        Me.Label74.Text = "Estado :"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda63.Location = New System.Drawing.Point(203, 527)
        Me.TxtMoneda63.Name = "TxtMoneda63"
        Me.TxtMoneda63.ReadOnly = True
        Me.TxtMoneda63.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda63.TabIndex = 612
        Me.TxtMoneda63.Text = "TxtMoneda63"
        Me.TxtMoneda63.TxtMonedaBase = "0"
        Me.TxtMoneda63.TxtMonedaDecimales = ""
        Me.txtTipoComprobante2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTipoComprobante2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipoComprobante2.Location = New System.Drawing.Point(168, 8)
        Me.txtTipoComprobante2.Name = "txtTipoComprobante2"
        Me.txtTipoComprobante2.Size = New System.Drawing.Size(598, 20)
        Me.txtTipoComprobante2.TabIndex = 4
        Me.txtTipoComprobante2.Text = "txtTipoComprobante2"
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Location = New System.Drawing.Point(24, 8)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(144, 20)
        Me.Label73.TabIndex = 611
        Me.Label73.Text = "Observación :"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        Me.TextBox46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox46.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox46.Location = New System.Drawing.Point(333, 115)
        Me.TextBox46.MaxLength = 10
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(96, 20)
        Me.TextBox46.TabIndex = 5
        Me.TextBox46.Text = "TEXTBOX46"
        Me.GroupBox13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.RadioButton8)
        Me.GroupBox13.Controls.Add(Me.RadioButton7)
        Me.GroupBox13.Location = New System.Drawing.Point(32, 619)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(139, 41)
        Me.GroupBox13.TabIndex = 14
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Horario"
        Me.RadioButton8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton8.Location = New System.Drawing.Point(72, 13)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(60, 25)
        Me.RadioButton8.TabIndex = 1
        Me.RadioButton8.Text = "PM"
        Me.RadioButton7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton7.Location = New System.Drawing.Point(6, 13)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(60, 25)
        Me.RadioButton7.TabIndex = 0
        Me.RadioButton7.Text = "AM"
        Me.TxtMoneda51.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda51.Location = New System.Drawing.Point(160, 572)
        Me.TxtMoneda51.Name = "TxtMoneda51"
        Me.TxtMoneda51.Size = New System.Drawing.Size(128, 20)
        Me.TxtMoneda51.TabIndex = 10
        Me.TxtMoneda51.Text = "TxtMoneda51"
        Me.TxtMoneda51.TxtMonedaBase = "0"
        Me.TxtMoneda51.TxtMonedaDecimales = ""
        Me.Label88.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Location = New System.Drawing.Point(64, 572)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(88, 20)
        Me.Label88.TabIndex = 585
        Me.Label88.Text = "Importe"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDescripSuc.BackColor = System.Drawing.Color.Transparent
        Me.lblDescripSuc.Location = New System.Drawing.Point(671, 151)
        Me.lblDescripSuc.Name = "lblDescripSuc"
        Me.lblDescripSuc.Size = New System.Drawing.Size(176, 20)
        Me.lblDescripSuc.TabIndex = 483
        Me.lblDescripSuc.Text = "lblDescripSuc"
        Me.lblDescripSuc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescripSuc.Visible = False
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(208, 72)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(262, 20)
        Me.Label29.TabIndex = 459
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Location = New System.Drawing.Point(32, 27)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(64, 20)
        Me.Label55.TabIndex = 529
        Me.Label55.Text = "Zona"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(203, 27)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(161, 20)
        Me.Label54.TabIndex = 530
        Me.Label54.Text = "Label54"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox27.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox27.Location = New System.Drawing.Point(104, 27)
        Me.TextBox27.MaxLength = 5
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(96, 20)
        Me.TextBox27.TabIndex = 13
        Me.TextBox27.Text = "TEXTBOX27"
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Location = New System.Drawing.Point(933, 149)
        Me.TextBox5.MaxLength = 10
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(96, 20)
        Me.TextBox5.TabIndex = 8
        Me.TextBox5.Text = "TextBox5"
        Me.TextBox5.Visible = False
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(768, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 23)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "fecha"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.IndianRed
        Me.TextBox4.Location = New System.Drawing.Point(88, 114)
        Me.TextBox4.MaxLength = 20
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(216, 26)
        Me.TextBox4.TabIndex = 4
        Me.TextBox4.Text = "TextBox4"
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(1, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 26)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "numero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(452, 149)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(144, 20)
        Me.Label43.TabIndex = 513
        Me.Label43.Text = "Label43"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label43.Visible = False
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox24.Location = New System.Drawing.Point(388, 149)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(56, 20)
        Me.TextBox24.TabIndex = 4
        Me.TextBox24.Text = "TEXTBOX24"
        Me.TextBox24.Visible = False
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(252, 149)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(128, 20)
        Me.Label42.TabIndex = 512
        Me.Label42.Text = "Condición de pago"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label42.Visible = False
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(424, 71)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(100, 20)
        Me.Label32.TabIndex = 482
        Me.Label32.Text = "Sucursal Rendicion"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtNumSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursal.Location = New System.Drawing.Point(567, 151)
        Me.txtNumSucursal.Name = "txtNumSucursal"
        Me.txtNumSucursal.Size = New System.Drawing.Size(96, 20)
        Me.txtNumSucursal.TabIndex = 3
        Me.txtNumSucursal.Text = "txtNumSucursal"
        Me.txtNumSucursal.Visible = False
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(104, 72)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(96, 20)
        Me.TextBox7.TabIndex = 1
        Me.TextBox7.Text = "TEXTBOX7"
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(32, 72)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(64, 20)
        Me.Label28.TabIndex = 458
        Me.Label28.Text = "Rindio"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(208, 3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(368, 23)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "Label19"
        Me.txtCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCliente.Location = New System.Drawing.Point(104, 3)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(96, 20)
        Me.txtCliente.TabIndex = 0
        Me.txtCliente.Text = "TEXTBOX2"
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(32, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 23)
        Me.Label1.TabIndex = 460
        Me.Label1.Text = "cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 496
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(1306, 685)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 487
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(373, 49)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(54, 17)
        Me.Label31.TabIndex = 514
        Me.Label31.Text = "Ruc:"
        Me.TextBox17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox17.Location = New System.Drawing.Point(160, 664)
        Me.TextBox17.MaxLength = 80
        Me.TextBox17.Multiline = True
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.ReadOnly = True
        Me.TextBox17.Size = New System.Drawing.Size(1086, 30)
        Me.TextBox17.TabIndex = 515
        Me.TextBox17.Text = "TEXTBOX17"
        Me.Label53.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(48, 664)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(104, 20)
        Me.Label53.TabIndex = 516
        Me.Label53.Text = "Recordatorio"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(718, 48)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(211, 20)
        Me.Label56.TabIndex = 531
        Me.Label56.Text = "Label56"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Location = New System.Drawing.Point(524, 44)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(244, 20)
        Me.Label57.TabIndex = 532
        Me.Label57.Text = "Label57"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Location = New System.Drawing.Point(659, 48)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(74, 20)
        Me.Label58.TabIndex = 535
        Me.Label58.Text = "Minimio :"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GroupBox11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.btncargarmora)
        Me.GroupBox11.Controls.Add(Me.panelmora)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda197)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda198)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda199)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda200)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda201)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda202)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda203)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda204)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda189)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda190)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda191)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda192)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda193)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda194)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda195)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda196)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda153)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda183)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda184)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda185)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda186)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda187)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda188)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda145)
        Me.GroupBox11.Controls.Add(Me.Label161)
        Me.GroupBox11.Controls.Add(Me.Label155)
        Me.GroupBox11.Controls.Add(Me.Label160)
        Me.GroupBox11.Controls.Add(Me.Label159)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda61)
        Me.GroupBox11.Controls.Add(Me.Label158)
        Me.GroupBox11.Controls.Add(Me.Label157)
        Me.GroupBox11.Controls.Add(Me.Label156)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda181)
        Me.GroupBox11.Controls.Add(Me.Label154)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda182)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda179)
        Me.GroupBox11.Controls.Add(Me.Label153)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda180)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda156)
        Me.GroupBox11.Controls.Add(Me.Label152)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda157)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda154)
        Me.GroupBox11.Controls.Add(Me.Label151)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda155)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda172)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda173)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda174)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda175)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda176)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda177)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda178)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda165)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda166)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda167)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda168)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda169)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda170)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda171)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda158)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda159)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda160)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda161)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda162)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda163)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda164)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda151)
        Me.GroupBox11.Controls.Add(Me.Label134)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda152)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda149)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda150)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda147)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda148)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda146)
        Me.GroupBox11.Controls.Add(Me.Label130)
        Me.GroupBox11.Controls.Add(Me.Label129)
        Me.GroupBox11.Controls.Add(Me.Label128)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda137)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda138)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda139)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda140)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda141)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda142)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda143)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda144)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda129)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda130)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda131)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda132)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda133)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda134)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda135)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda136)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda70)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda71)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda72)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda73)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda74)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda75)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda76)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda77)
        Me.GroupBox11.Controls.Add(Me.Label120)
        Me.GroupBox11.Controls.Add(Me.Label121)
        Me.GroupBox11.Controls.Add(Me.Label122)
        Me.GroupBox11.Controls.Add(Me.Label123)
        Me.GroupBox11.Controls.Add(Me.Label124)
        Me.GroupBox11.Controls.Add(Me.Label125)
        Me.GroupBox11.Controls.Add(Me.Label126)
        Me.GroupBox11.Controls.Add(Me.Label127)
        Me.GroupBox11.Controls.Add(Me.Label80)
        Me.GroupBox11.Controls.Add(Me.Label81)
        Me.GroupBox11.Controls.Add(Me.Label82)
        Me.GroupBox11.Controls.Add(Me.Label83)
        Me.GroupBox11.Controls.Add(Me.Label84)
        Me.GroupBox11.Controls.Add(Me.Label85)
        Me.GroupBox11.Controls.Add(Me.Label86)
        Me.GroupBox11.Controls.Add(Me.Label87)
        Me.GroupBox11.Controls.Add(Me.Label72)
        Me.GroupBox11.Controls.Add(Me.Label60)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda50)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda48)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda49)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda46)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda47)
        Me.GroupBox11.Controls.Add(Me.Label79)
        Me.GroupBox11.Controls.Add(Me.Label77)
        Me.GroupBox11.Controls.Add(Me.Label76)
        Me.GroupBox11.Controls.Add(Me.Label75)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda62)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda39)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda40)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda41)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda42)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda43)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda44)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda45)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda38)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda37)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda36)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda34)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda33)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda32)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda17)
        Me.GroupBox11.Controls.Add(Me.Label70)
        Me.GroupBox11.Controls.Add(Me.Label68)
        Me.GroupBox11.Controls.Add(Me.Label67)
        Me.GroupBox11.Controls.Add(Me.Label66)
        Me.GroupBox11.Controls.Add(Me.Label65)
        Me.GroupBox11.Controls.Add(Me.Label64)
        Me.GroupBox11.Controls.Add(Me.Label63)
        Me.GroupBox11.Controls.Add(Me.Label62)
        Me.GroupBox11.Controls.Add(Me.Label59)
        Me.GroupBox11.Controls.Add(Me.Label61)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda54)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda55)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda56)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda57)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda58)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda59)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda60)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda53)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda66)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda67)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda68)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda69)
        Me.GroupBox11.Controls.Add(Me.Label131)
        Me.GroupBox11.Controls.Add(Me.Label132)
        Me.GroupBox11.Controls.Add(Me.Label133)
        Me.GroupBox11.Controls.Add(Me.lblCorreo)
        Me.GroupBox11.Location = New System.Drawing.Point(14, 170)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(1228, 396)
        Me.GroupBox11.TabIndex = 9
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Cantidades"
        Me.btncargarmora.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btncargarmora.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btncargarmora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncargarmora.Location = New System.Drawing.Point(7, 367)
        Me.btncargarmora.Name = "btncargarmora"
        Me.btncargarmora.Size = New System.Drawing.Size(99, 23)
        Me.btncargarmora.TabIndex = 703
        Me.btncargarmora.Text = "Cobrar Mora"
        Me.btncargarmora.UseVisualStyleBackColor = False
        Me.panelmora.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.panelmora.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelmora.Controls.Add(Me.TextBox52)
        Me.panelmora.Controls.Add(Me.TextBox51)
        Me.panelmora.Controls.Add(Me.TextBox50)
        Me.panelmora.Controls.Add(Me.TxtMoneda207)
        Me.panelmora.Controls.Add(Me.TxtMoneda206)
        Me.panelmora.Controls.Add(Me.TxtMoneda205)
        Me.panelmora.Controls.Add(Me.btncancelarmora)
        Me.panelmora.Controls.Add(Me.btnconfirmarmora)
        Me.panelmora.Controls.Add(Me.dgdetallemora)
        Me.panelmora.Controls.Add(Me.txtdescripcionmora)
        Me.panelmora.Controls.Add(Me.txtcodigomora)
        Me.panelmora.Controls.Add(Me.Label170)
        Me.panelmora.Controls.Add(Me.Label169)
        Me.panelmora.Controls.Add(Me.Label168)
        Me.panelmora.Controls.Add(Me.Label167)
        Me.panelmora.Controls.Add(Me.Label166)
        Me.panelmora.Controls.Add(Me.Label165)
        Me.panelmora.Location = New System.Drawing.Point(109, 149)
        Me.panelmora.Name = "panelmora"
        Me.panelmora.Size = New System.Drawing.Size(685, 241)
        Me.panelmora.TabIndex = 702
        Me.TextBox52.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox52.BackColor = System.Drawing.Color.White
        Me.TextBox52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox52.Location = New System.Drawing.Point(567, 174)
        Me.TextBox52.Multiline = True
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(76, 20)
        Me.TextBox52.TabIndex = 19
        Me.TextBox52.Text = "TextBox52"
        Me.TextBox52.Visible = False
        Me.TextBox51.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox51.BackColor = System.Drawing.Color.White
        Me.TextBox51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox51.Location = New System.Drawing.Point(487, 175)
        Me.TextBox51.Multiline = True
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(76, 20)
        Me.TextBox51.TabIndex = 18
        Me.TextBox51.Text = "TextBox51"
        Me.TextBox51.Visible = False
        Me.TextBox50.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox50.BackColor = System.Drawing.Color.White
        Me.TextBox50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox50.Location = New System.Drawing.Point(409, 175)
        Me.TextBox50.Multiline = True
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(76, 20)
        Me.TextBox50.TabIndex = 17
        Me.TextBox50.Text = "TextBox50"
        Me.TextBox50.Visible = False
        Me.TxtMoneda207.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda207.Location = New System.Drawing.Point(567, 63)
        Me.TxtMoneda207.Name = "TxtMoneda207"
        Me.TxtMoneda207.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda207.TabIndex = 16
        Me.TxtMoneda207.Text = "TxtMoneda207"
        Me.TxtMoneda207.TxtMonedaBase = "0"
        Me.TxtMoneda207.TxtMonedaDecimales = ""
        Me.TxtMoneda206.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda206.Location = New System.Drawing.Point(462, 63)
        Me.TxtMoneda206.Name = "TxtMoneda206"
        Me.TxtMoneda206.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda206.TabIndex = 15
        Me.TxtMoneda206.Text = "TxtMoneda206"
        Me.TxtMoneda206.TxtMonedaBase = "0"
        Me.TxtMoneda206.TxtMonedaDecimales = ""
        Me.TxtMoneda205.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda205.Location = New System.Drawing.Point(351, 63)
        Me.TxtMoneda205.Name = "TxtMoneda205"
        Me.TxtMoneda205.Size = New System.Drawing.Size(105, 20)
        Me.TxtMoneda205.TabIndex = 14
        Me.TxtMoneda205.Text = "TxtMoneda205"
        Me.TxtMoneda205.TxtMonedaBase = "0"
        Me.TxtMoneda205.TxtMonedaDecimales = ""
        Me.btncancelarmora.BackColor = System.Drawing.Color.White
        Me.btncancelarmora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancelarmora.Location = New System.Drawing.Point(363, 207)
        Me.btncancelarmora.Name = "btncancelarmora"
        Me.btncancelarmora.Size = New System.Drawing.Size(222, 26)
        Me.btncancelarmora.TabIndex = 13
        Me.btncancelarmora.Text = "Cancelar"
        Me.btncancelarmora.UseVisualStyleBackColor = False
        Me.btnconfirmarmora.BackColor = System.Drawing.Color.White
        Me.btnconfirmarmora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnconfirmarmora.Location = New System.Drawing.Point(109, 208)
        Me.btnconfirmarmora.Name = "btnconfirmarmora"
        Me.btnconfirmarmora.Size = New System.Drawing.Size(224, 26)
        Me.btnconfirmarmora.TabIndex = 12
        Me.btnconfirmarmora.Text = "Confirmar"
        Me.btnconfirmarmora.UseVisualStyleBackColor = False

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'dgdetallemora
        '
        Me.dgdetallemora.Location = New System.Drawing.Point(6, 16)
        Me.dgdetallemora.Name = "dgdetallemora"
        '
        'txtdescripcionmora
        '
        Me.txtdescripcionmora.Location = New System.Drawing.Point(76, 16)
        Me.txtdescripcionmora.Name = "txtdescripcionmora"
        '
        'txtcodigomora
        '
        Me.txtcodigomora.Location = New System.Drawing.Point(146, 16)
        Me.txtcodigomora.Name = "txtcodigomora"
        '
        'Label170
        '
        Me.Label170.Location = New System.Drawing.Point(216, 16)
        Me.Label170.Name = "Label170"
        '
        'Label169
        '
        Me.Label169.Location = New System.Drawing.Point(286, 16)
        Me.Label169.Name = "Label169"
        '
        'Label168
        '
        Me.Label168.Location = New System.Drawing.Point(356, 16)
        Me.Label168.Name = "Label168"
        '
        'Label167
        '
        Me.Label167.Location = New System.Drawing.Point(6, 40)
        Me.Label167.Name = "Label167"
        '
        'Label166
        '
        Me.Label166.Location = New System.Drawing.Point(76, 40)
        Me.Label166.Name = "Label166"
        '
        'Label165
        '
        Me.Label165.Location = New System.Drawing.Point(146, 40)
        Me.Label165.Name = "Label165"
        '
        'TxtMoneda197
        '
        Me.TxtMoneda197.Location = New System.Drawing.Point(6, 16)
        Me.TxtMoneda197.Name = "TxtMoneda197"
        '
        'TxtMoneda198
        '
        Me.TxtMoneda198.Location = New System.Drawing.Point(76, 16)
        Me.TxtMoneda198.Name = "TxtMoneda198"
        '
        'TxtMoneda199
        '
        Me.TxtMoneda199.Location = New System.Drawing.Point(146, 16)
        Me.TxtMoneda199.Name = "TxtMoneda199"
        '
        'TxtMoneda200
        '
        Me.TxtMoneda200.Location = New System.Drawing.Point(216, 16)
        Me.TxtMoneda200.Name = "TxtMoneda200"
        '
        'TxtMoneda201
        '
        Me.TxtMoneda201.Location = New System.Drawing.Point(286, 16)
        Me.TxtMoneda201.Name = "TxtMoneda201"
        '
        'TxtMoneda202
        '
        Me.TxtMoneda202.Location = New System.Drawing.Point(356, 16)
        Me.TxtMoneda202.Name = "TxtMoneda202"
        '
        'TxtMoneda203
        '
        Me.TxtMoneda203.Location = New System.Drawing.Point(6, 40)
        Me.TxtMoneda203.Name = "TxtMoneda203"
        '
        'TxtMoneda204
        '
        Me.TxtMoneda204.Location = New System.Drawing.Point(76, 40)
        Me.TxtMoneda204.Name = "TxtMoneda204"
        '
        'TxtMoneda189
        '
        Me.TxtMoneda189.Location = New System.Drawing.Point(146, 40)
        Me.TxtMoneda189.Name = "TxtMoneda189"
        '
        'TxtMoneda190
        '
        Me.TxtMoneda190.Location = New System.Drawing.Point(216, 40)
        Me.TxtMoneda190.Name = "TxtMoneda190"
        '
        'TxtMoneda191
        '
        Me.TxtMoneda191.Location = New System.Drawing.Point(286, 40)
        Me.TxtMoneda191.Name = "TxtMoneda191"
        '
        'TxtMoneda192
        '
        Me.TxtMoneda192.Location = New System.Drawing.Point(356, 40)
        Me.TxtMoneda192.Name = "TxtMoneda192"
        '
        'TxtMoneda193
        '
        Me.TxtMoneda193.Location = New System.Drawing.Point(6, 64)
        Me.TxtMoneda193.Name = "TxtMoneda193"
        '
        'TxtMoneda194
        '
        Me.TxtMoneda194.Location = New System.Drawing.Point(76, 64)
        Me.TxtMoneda194.Name = "TxtMoneda194"
        '
        'TxtMoneda195
        '
        Me.TxtMoneda195.Location = New System.Drawing.Point(146, 64)
        Me.TxtMoneda195.Name = "TxtMoneda195"
        '
        'TxtMoneda196
        '
        Me.TxtMoneda196.Location = New System.Drawing.Point(216, 64)
        Me.TxtMoneda196.Name = "TxtMoneda196"
        '
        'TxtMoneda153
        '
        Me.TxtMoneda153.Location = New System.Drawing.Point(286, 64)
        Me.TxtMoneda153.Name = "TxtMoneda153"
        '
        'TxtMoneda183
        '
        Me.TxtMoneda183.Location = New System.Drawing.Point(356, 64)
        Me.TxtMoneda183.Name = "TxtMoneda183"
        '
        'TxtMoneda184
        '
        Me.TxtMoneda184.Location = New System.Drawing.Point(6, 88)
        Me.TxtMoneda184.Name = "TxtMoneda184"
        '
        'TxtMoneda185
        '
        Me.TxtMoneda185.Location = New System.Drawing.Point(76, 88)
        Me.TxtMoneda185.Name = "TxtMoneda185"
        '
        'TxtMoneda186
        '
        Me.TxtMoneda186.Location = New System.Drawing.Point(146, 88)
        Me.TxtMoneda186.Name = "TxtMoneda186"
        '
        'TxtMoneda187
        '
        Me.TxtMoneda187.Location = New System.Drawing.Point(216, 88)
        Me.TxtMoneda187.Name = "TxtMoneda187"
        '
        'TxtMoneda188
        '
        Me.TxtMoneda188.Location = New System.Drawing.Point(286, 88)
        Me.TxtMoneda188.Name = "TxtMoneda188"
        '
        'TxtMoneda145
        '
        Me.TxtMoneda145.Location = New System.Drawing.Point(356, 88)
        Me.TxtMoneda145.Name = "TxtMoneda145"
        '
        'Label161
        '
        Me.Label161.Location = New System.Drawing.Point(6, 112)
        Me.Label161.Name = "Label161"
        '
        'Label155
        '
        Me.Label155.Location = New System.Drawing.Point(76, 112)
        Me.Label155.Name = "Label155"
        '
        'Label160
        '
        Me.Label160.Location = New System.Drawing.Point(146, 112)
        Me.Label160.Name = "Label160"
        '
        'Label159
        '
        Me.Label159.Location = New System.Drawing.Point(216, 112)
        Me.Label159.Name = "Label159"
        '
        'TxtMoneda61
        '
        Me.TxtMoneda61.Location = New System.Drawing.Point(286, 112)
        Me.TxtMoneda61.Name = "TxtMoneda61"
        '
        'Label158
        '
        Me.Label158.Location = New System.Drawing.Point(356, 112)
        Me.Label158.Name = "Label158"
        '
        'Label157
        '
        Me.Label157.Location = New System.Drawing.Point(6, 136)
        Me.Label157.Name = "Label157"
        '
        'Label156
        '
        Me.Label156.Location = New System.Drawing.Point(76, 136)
        Me.Label156.Name = "Label156"
        '
        'TxtMoneda181
        '
        Me.TxtMoneda181.Location = New System.Drawing.Point(146, 136)
        Me.TxtMoneda181.Name = "TxtMoneda181"
        '
        'Label154
        '
        Me.Label154.Location = New System.Drawing.Point(216, 136)
        Me.Label154.Name = "Label154"
        '
        'TxtMoneda182
        '
        Me.TxtMoneda182.Location = New System.Drawing.Point(286, 136)
        Me.TxtMoneda182.Name = "TxtMoneda182"
        '
        'TxtMoneda179
        '
        Me.TxtMoneda179.Location = New System.Drawing.Point(356, 136)
        Me.TxtMoneda179.Name = "TxtMoneda179"
        '
        'Label153
        '
        Me.Label153.Location = New System.Drawing.Point(6, 160)
        Me.Label153.Name = "Label153"
        '
        'TxtMoneda180
        '
        Me.TxtMoneda180.Location = New System.Drawing.Point(76, 160)
        Me.TxtMoneda180.Name = "TxtMoneda180"
        '
        'TxtMoneda156
        '
        Me.TxtMoneda156.Location = New System.Drawing.Point(146, 160)
        Me.TxtMoneda156.Name = "TxtMoneda156"
        '
        'Label152
        '
        Me.Label152.Location = New System.Drawing.Point(216, 160)
        Me.Label152.Name = "Label152"
        '
        'TxtMoneda157
        '
        Me.TxtMoneda157.Location = New System.Drawing.Point(286, 160)
        Me.TxtMoneda157.Name = "TxtMoneda157"
        '
        'TxtMoneda154
        '
        Me.TxtMoneda154.Location = New System.Drawing.Point(356, 160)
        Me.TxtMoneda154.Name = "TxtMoneda154"
        '
        'Label151
        '
        Me.Label151.Location = New System.Drawing.Point(6, 184)
        Me.Label151.Name = "Label151"
        '
        'TxtMoneda155
        '
        Me.TxtMoneda155.Location = New System.Drawing.Point(76, 184)
        Me.TxtMoneda155.Name = "TxtMoneda155"
        '
        'TxtMoneda172
        '
        Me.TxtMoneda172.Location = New System.Drawing.Point(146, 184)
        Me.TxtMoneda172.Name = "TxtMoneda172"
        '
        'TxtMoneda173
        '
        Me.TxtMoneda173.Location = New System.Drawing.Point(216, 184)
        Me.TxtMoneda173.Name = "TxtMoneda173"
        '
        'TxtMoneda174
        '
        Me.TxtMoneda174.Location = New System.Drawing.Point(286, 184)
        Me.TxtMoneda174.Name = "TxtMoneda174"
        '
        'TxtMoneda175
        '
        Me.TxtMoneda175.Location = New System.Drawing.Point(356, 184)
        Me.TxtMoneda175.Name = "TxtMoneda175"
        '
        'TxtMoneda176
        '
        Me.TxtMoneda176.Location = New System.Drawing.Point(6, 208)
        Me.TxtMoneda176.Name = "TxtMoneda176"
        '
        'TxtMoneda177
        '
        Me.TxtMoneda177.Location = New System.Drawing.Point(76, 208)
        Me.TxtMoneda177.Name = "TxtMoneda177"
        '
        'TxtMoneda178
        '
        Me.TxtMoneda178.Location = New System.Drawing.Point(146, 208)
        Me.TxtMoneda178.Name = "TxtMoneda178"
        '
        'TxtMoneda165
        '
        Me.TxtMoneda165.Location = New System.Drawing.Point(216, 208)
        Me.TxtMoneda165.Name = "TxtMoneda165"
        '
        'TxtMoneda166
        '
        Me.TxtMoneda166.Location = New System.Drawing.Point(286, 208)
        Me.TxtMoneda166.Name = "TxtMoneda166"
        '
        'TxtMoneda167
        '
        Me.TxtMoneda167.Location = New System.Drawing.Point(356, 208)
        Me.TxtMoneda167.Name = "TxtMoneda167"
        '
        'TxtMoneda168
        '
        Me.TxtMoneda168.Location = New System.Drawing.Point(6, 232)
        Me.TxtMoneda168.Name = "TxtMoneda168"
        '
        'TxtMoneda169
        '
        Me.TxtMoneda169.Location = New System.Drawing.Point(76, 232)
        Me.TxtMoneda169.Name = "TxtMoneda169"
        '
        'TxtMoneda170
        '
        Me.TxtMoneda170.Location = New System.Drawing.Point(146, 232)
        Me.TxtMoneda170.Name = "TxtMoneda170"
        '
        'TxtMoneda171
        '
        Me.TxtMoneda171.Location = New System.Drawing.Point(216, 232)
        Me.TxtMoneda171.Name = "TxtMoneda171"
        '
        'TxtMoneda158
        '
        Me.TxtMoneda158.Location = New System.Drawing.Point(286, 232)
        Me.TxtMoneda158.Name = "TxtMoneda158"
        '
        'TxtMoneda159
        '
        Me.TxtMoneda159.Location = New System.Drawing.Point(356, 232)
        Me.TxtMoneda159.Name = "TxtMoneda159"
        '
        'TxtMoneda160
        '
        Me.TxtMoneda160.Location = New System.Drawing.Point(6, 256)
        Me.TxtMoneda160.Name = "TxtMoneda160"
        '
        'TxtMoneda161
        '
        Me.TxtMoneda161.Location = New System.Drawing.Point(76, 256)
        Me.TxtMoneda161.Name = "TxtMoneda161"
        '
        'TxtMoneda162
        '
        Me.TxtMoneda162.Location = New System.Drawing.Point(146, 256)
        Me.TxtMoneda162.Name = "TxtMoneda162"
        '
        'TxtMoneda163
        '
        Me.TxtMoneda163.Location = New System.Drawing.Point(216, 256)
        Me.TxtMoneda163.Name = "TxtMoneda163"
        '
        'TxtMoneda164
        '
        Me.TxtMoneda164.Location = New System.Drawing.Point(286, 256)
        Me.TxtMoneda164.Name = "TxtMoneda164"
        '
        'TxtMoneda151
        '
        Me.TxtMoneda151.Location = New System.Drawing.Point(356, 256)
        Me.TxtMoneda151.Name = "TxtMoneda151"
        '
        'Label134
        '
        Me.Label134.Location = New System.Drawing.Point(6, 280)
        Me.Label134.Name = "Label134"
        '
        'TxtMoneda152
        '
        Me.TxtMoneda152.Location = New System.Drawing.Point(76, 280)
        Me.TxtMoneda152.Name = "TxtMoneda152"
        '
        'TxtMoneda149
        '
        Me.TxtMoneda149.Location = New System.Drawing.Point(146, 280)
        Me.TxtMoneda149.Name = "TxtMoneda149"
        '
        'TxtMoneda150
        '
        Me.TxtMoneda150.Location = New System.Drawing.Point(216, 280)
        Me.TxtMoneda150.Name = "TxtMoneda150"
        '
        'TxtMoneda147
        '
        Me.TxtMoneda147.Location = New System.Drawing.Point(286, 280)
        Me.TxtMoneda147.Name = "TxtMoneda147"
        '
        'TxtMoneda148
        '
        Me.TxtMoneda148.Location = New System.Drawing.Point(356, 280)
        Me.TxtMoneda148.Name = "TxtMoneda148"
        '
        'TxtMoneda146
        '
        Me.TxtMoneda146.Location = New System.Drawing.Point(6, 304)
        Me.TxtMoneda146.Name = "TxtMoneda146"
        '
        'Label130
        '
        Me.Label130.Location = New System.Drawing.Point(76, 304)
        Me.Label130.Name = "Label130"
        '
        'Label129
        '
        Me.Label129.Location = New System.Drawing.Point(146, 304)
        Me.Label129.Name = "Label129"
        '
        'Label128
        '
        Me.Label128.Location = New System.Drawing.Point(216, 304)
        Me.Label128.Name = "Label128"
        '
        'TxtMoneda137
        '
        Me.TxtMoneda137.Location = New System.Drawing.Point(286, 304)
        Me.TxtMoneda137.Name = "TxtMoneda137"
        '
        'TxtMoneda138
        '
        Me.TxtMoneda138.Location = New System.Drawing.Point(356, 304)
        Me.TxtMoneda138.Name = "TxtMoneda138"
        '
        'TxtMoneda139
        '
        Me.TxtMoneda139.Location = New System.Drawing.Point(6, 328)
        Me.TxtMoneda139.Name = "TxtMoneda139"
        '
        'TxtMoneda140
        '
        Me.TxtMoneda140.Location = New System.Drawing.Point(76, 328)
        Me.TxtMoneda140.Name = "TxtMoneda140"
        '
        'TxtMoneda141
        '
        Me.TxtMoneda141.Location = New System.Drawing.Point(146, 328)
        Me.TxtMoneda141.Name = "TxtMoneda141"
        '
        'TxtMoneda142
        '
        Me.TxtMoneda142.Location = New System.Drawing.Point(216, 328)
        Me.TxtMoneda142.Name = "TxtMoneda142"
        '
        'TxtMoneda143
        '
        Me.TxtMoneda143.Location = New System.Drawing.Point(286, 328)
        Me.TxtMoneda143.Name = "TxtMoneda143"
        '
        'TxtMoneda144
        '
        Me.TxtMoneda144.Location = New System.Drawing.Point(356, 328)
        Me.TxtMoneda144.Name = "TxtMoneda144"
        '
        'TxtMoneda129
        '
        Me.TxtMoneda129.Location = New System.Drawing.Point(6, 352)
        Me.TxtMoneda129.Name = "TxtMoneda129"
        '
        'TxtMoneda130
        '
        Me.TxtMoneda130.Location = New System.Drawing.Point(76, 352)
        Me.TxtMoneda130.Name = "TxtMoneda130"
        '
        'TxtMoneda131
        '
        Me.TxtMoneda131.Location = New System.Drawing.Point(146, 352)
        Me.TxtMoneda131.Name = "TxtMoneda131"
        '
        'TxtMoneda132
        '
        Me.TxtMoneda132.Location = New System.Drawing.Point(216, 352)
        Me.TxtMoneda132.Name = "TxtMoneda132"
        '
        'TxtMoneda133
        '
        Me.TxtMoneda133.Location = New System.Drawing.Point(286, 352)
        Me.TxtMoneda133.Name = "TxtMoneda133"
        '
        'TxtMoneda134
        '
        Me.TxtMoneda134.Location = New System.Drawing.Point(356, 352)
        Me.TxtMoneda134.Name = "TxtMoneda134"
        '
        'TxtMoneda135
        '
        Me.TxtMoneda135.Location = New System.Drawing.Point(6, 376)
        Me.TxtMoneda135.Name = "TxtMoneda135"
    End Sub

End Class
End Namespace
