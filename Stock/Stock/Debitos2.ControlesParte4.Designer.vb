Namespace Stock
Partial Class Debitos2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        'TxtMoneda103
        Me.TxtMoneda103.TxtMonedaBase = "0"
        Me.TxtMoneda103.TxtMonedaDecimales = ""
        'TxtMoneda104
        Me.TxtMoneda104.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda104.Location = New System.Drawing.Point(539, 606)
        Me.TxtMoneda104.Name = "TxtMoneda104"
        Me.TxtMoneda104.ReadOnly = True
        Me.TxtMoneda104.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda104.TabIndex = 645
        Me.TxtMoneda104.Text = "TxtMoneda104"
        Me.TxtMoneda104.TxtMonedaBase = "0"
        Me.TxtMoneda104.TxtMonedaDecimales = ""
        'TxtMoneda105
        Me.TxtMoneda105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda105.Location = New System.Drawing.Point(651, 606)
        Me.TxtMoneda105.Name = "TxtMoneda105"
        Me.TxtMoneda105.ReadOnly = True
        Me.TxtMoneda105.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda105.TabIndex = 644
        Me.TxtMoneda105.Text = "TxtMoneda105"
        Me.TxtMoneda105.TxtMonedaBase = "0"
        Me.TxtMoneda105.TxtMonedaDecimales = ""
        'TxtMoneda106
        Me.TxtMoneda106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda106.Location = New System.Drawing.Point(763, 606)
        Me.TxtMoneda106.Name = "TxtMoneda106"
        Me.TxtMoneda106.ReadOnly = True
        Me.TxtMoneda106.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda106.TabIndex = 643
        Me.TxtMoneda106.Text = "TxtMoneda106"
        Me.TxtMoneda106.TxtMonedaBase = "0"
        Me.TxtMoneda106.TxtMonedaDecimales = ""
        'TxtMoneda107
        Me.TxtMoneda107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda107.Location = New System.Drawing.Point(875, 606)
        Me.TxtMoneda107.Name = "TxtMoneda107"
        Me.TxtMoneda107.ReadOnly = True
        Me.TxtMoneda107.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda107.TabIndex = 1
        Me.TxtMoneda107.Text = "TxtMoneda107"
        Me.TxtMoneda107.TxtMonedaBase = "0"
        Me.TxtMoneda107.TxtMonedaDecimales = ""
        'TxtMoneda108
        Me.TxtMoneda108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda108.Location = New System.Drawing.Point(987, 606)
        Me.TxtMoneda108.Name = "TxtMoneda108"
        Me.TxtMoneda108.ReadOnly = True
        Me.TxtMoneda108.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda108.TabIndex = 2
        Me.TxtMoneda108.Text = "TxtMoneda108"
        Me.TxtMoneda108.TxtMonedaBase = "0"
        Me.TxtMoneda108.TxtMonedaDecimales = ""
        'TxtMoneda109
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
        'Label93
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Location = New System.Drawing.Point(91, 582)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(80, 20)
        Me.Label93.TabIndex = 639
        Me.Label93.Text = "Belén :"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TxtMoneda110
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
        'TxtMoneda91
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
        'TxtMoneda92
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
        'TxtMoneda83
        Me.TxtMoneda83.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda83.Location = New System.Drawing.Point(203, 551)
        Me.TxtMoneda83.Name = "TxtMoneda83"
        Me.TxtMoneda83.ReadOnly = True
        Me.TxtMoneda83.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda83.TabIndex = 635
        Me.TxtMoneda83.Text = "TxtMoneda83"
        Me.TxtMoneda83.TxtMonedaBase = "0"
        Me.TxtMoneda83.TxtMonedaDecimales = ""
        'TxtMoneda84
        Me.TxtMoneda84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda84.Location = New System.Drawing.Point(315, 551)
        Me.TxtMoneda84.Name = "TxtMoneda84"
        Me.TxtMoneda84.ReadOnly = True
        Me.TxtMoneda84.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda84.TabIndex = 634
        Me.TxtMoneda84.Text = "TxtMoneda84"
        Me.TxtMoneda84.TxtMonedaBase = "0"
        Me.TxtMoneda84.TxtMonedaDecimales = ""
        'TxtMoneda85
        Me.TxtMoneda85.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda85.Location = New System.Drawing.Point(427, 551)
        Me.TxtMoneda85.Name = "TxtMoneda85"
        Me.TxtMoneda85.ReadOnly = True
        Me.TxtMoneda85.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda85.TabIndex = 633
        Me.TxtMoneda85.Text = "TxtMoneda85"
        Me.TxtMoneda85.TxtMonedaBase = "0"
        Me.TxtMoneda85.TxtMonedaDecimales = ""
        'TxtMoneda86
        Me.TxtMoneda86.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda86.Location = New System.Drawing.Point(539, 551)
        Me.TxtMoneda86.Name = "TxtMoneda86"
        Me.TxtMoneda86.ReadOnly = True
        Me.TxtMoneda86.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda86.TabIndex = 632
        Me.TxtMoneda86.Text = "TxtMoneda86"
        Me.TxtMoneda86.TxtMonedaBase = "0"
        Me.TxtMoneda86.TxtMonedaDecimales = ""
        'TxtMoneda87
        Me.TxtMoneda87.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda87.Location = New System.Drawing.Point(651, 551)
        Me.TxtMoneda87.Name = "TxtMoneda87"
        Me.TxtMoneda87.ReadOnly = True
        Me.TxtMoneda87.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda87.TabIndex = 631
        Me.TxtMoneda87.Text = "TxtMoneda87"
        Me.TxtMoneda87.TxtMonedaBase = "0"
        Me.TxtMoneda87.TxtMonedaDecimales = ""
        'TxtMoneda88
        Me.TxtMoneda88.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda88.Location = New System.Drawing.Point(763, 551)
        Me.TxtMoneda88.Name = "TxtMoneda88"
        Me.TxtMoneda88.ReadOnly = True
        Me.TxtMoneda88.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda88.TabIndex = 630
        Me.TxtMoneda88.Text = "TxtMoneda88"
        Me.TxtMoneda88.TxtMonedaBase = "0"
        Me.TxtMoneda88.TxtMonedaDecimales = ""
        'TxtMoneda89
        Me.TxtMoneda89.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda89.Location = New System.Drawing.Point(875, 551)
        Me.TxtMoneda89.Name = "TxtMoneda89"
        Me.TxtMoneda89.ReadOnly = True
        Me.TxtMoneda89.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda89.TabIndex = 629
        Me.TxtMoneda89.Text = "TxtMoneda89"
        Me.TxtMoneda89.TxtMonedaBase = "0"
        Me.TxtMoneda89.TxtMonedaDecimales = ""
        'TxtMoneda90
        Me.TxtMoneda90.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda90.Location = New System.Drawing.Point(987, 551)
        Me.TxtMoneda90.Name = "TxtMoneda90"
        Me.TxtMoneda90.ReadOnly = True
        Me.TxtMoneda90.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda90.TabIndex = 627
        Me.TxtMoneda90.Text = "TxtMoneda90"
        Me.TxtMoneda90.TxtMonedaBase = "0"
        Me.TxtMoneda90.TxtMonedaDecimales = ""
        'TxtMoneda82
        Me.TxtMoneda82.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda82.Location = New System.Drawing.Point(987, 527)
        Me.TxtMoneda82.Name = "TxtMoneda82"
        Me.TxtMoneda82.ReadOnly = True
        Me.TxtMoneda82.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda82.TabIndex = 626
        Me.TxtMoneda82.Text = "TxtMoneda82"
        Me.TxtMoneda82.TxtMonedaBase = "0"
        Me.TxtMoneda82.TxtMonedaDecimales = ""
        'TxtMoneda81
        Me.TxtMoneda81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda81.Location = New System.Drawing.Point(875, 527)
        Me.TxtMoneda81.Name = "TxtMoneda81"
        Me.TxtMoneda81.ReadOnly = True
        Me.TxtMoneda81.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda81.TabIndex = 625
        Me.TxtMoneda81.Text = "TxtMoneda81"
        Me.TxtMoneda81.TxtMonedaBase = "0"
        Me.TxtMoneda81.TxtMonedaDecimales = ""
        'TxtMoneda80
        Me.TxtMoneda80.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda80.Location = New System.Drawing.Point(763, 527)
        Me.TxtMoneda80.Name = "TxtMoneda80"
        Me.TxtMoneda80.ReadOnly = True
        Me.TxtMoneda80.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda80.TabIndex = 624
        Me.TxtMoneda80.Text = "TxtMoneda80"
        Me.TxtMoneda80.TxtMonedaBase = "0"
        Me.TxtMoneda80.TxtMonedaDecimales = ""
        'TxtMoneda79
        Me.TxtMoneda79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda79.Location = New System.Drawing.Point(651, 527)
        Me.TxtMoneda79.Name = "TxtMoneda79"
        Me.TxtMoneda79.ReadOnly = True
        Me.TxtMoneda79.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda79.TabIndex = 623
        Me.TxtMoneda79.Text = "TxtMoneda79"
        Me.TxtMoneda79.TxtMonedaBase = "0"
        Me.TxtMoneda79.TxtMonedaDecimales = ""
        'TxtMoneda78
        Me.TxtMoneda78.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda78.Location = New System.Drawing.Point(539, 527)
        Me.TxtMoneda78.Name = "TxtMoneda78"
        Me.TxtMoneda78.ReadOnly = True
        Me.TxtMoneda78.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda78.TabIndex = 622
        Me.TxtMoneda78.Text = "TxtMoneda78"
        Me.TxtMoneda78.TxtMonedaBase = "0"
        Me.TxtMoneda78.TxtMonedaDecimales = ""
        'TxtMoneda65
        Me.TxtMoneda65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda65.Location = New System.Drawing.Point(427, 527)
        Me.TxtMoneda65.Name = "TxtMoneda65"
        Me.TxtMoneda65.ReadOnly = True
        Me.TxtMoneda65.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda65.TabIndex = 621
        Me.TxtMoneda65.Text = "TxtMoneda65"
        Me.TxtMoneda65.TxtMonedaBase = "0"
        Me.TxtMoneda65.TxtMonedaDecimales = ""
        'TxtMoneda64
        Me.TxtMoneda64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda64.Location = New System.Drawing.Point(315, 527)
        Me.TxtMoneda64.Name = "TxtMoneda64"
        Me.TxtMoneda64.ReadOnly = True
        Me.TxtMoneda64.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda64.TabIndex = 620
        Me.TxtMoneda64.Text = "TxtMoneda64"
        Me.TxtMoneda64.TxtMonedaBase = "0"
        Me.TxtMoneda64.TxtMonedaDecimales = ""
        'Label92
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Location = New System.Drawing.Point(91, 527)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(80, 20)
        Me.Label92.TabIndex = 619
        Me.Label92.Text = "Nescafe :"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Button3
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(1182, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 617
        Me.Button3.Text = "Máquinas"
        'TextBox34
        Me.TextBox34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox34.Location = New System.Drawing.Point(1062, 8)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(88, 20)
        Me.TextBox34.TabIndex = 615
        'Label78
        Me.Label78.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Location = New System.Drawing.Point(958, 8)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(104, 20)
        Me.Label78.TabIndex = 616
        Me.Label78.Text = "Nro Boleta :"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TextBox33
        Me.TextBox33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox33.Location = New System.Drawing.Point(854, 8)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(88, 20)
        Me.TextBox33.TabIndex = 613
        Me.TextBox33.Text = "TextBox33"
        'Label74
        Me.Label74.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Location = New System.Drawing.Point(774, 8)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(80, 20)
        Me.Label74.TabIndex = 614
        Me.Label74.Text = "Estado :"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TxtMoneda63
        Me.TxtMoneda63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda63.Location = New System.Drawing.Point(203, 527)
        Me.TxtMoneda63.Name = "TxtMoneda63"
        Me.TxtMoneda63.ReadOnly = True
        Me.TxtMoneda63.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda63.TabIndex = 612
        Me.TxtMoneda63.Text = "TxtMoneda63"
        Me.TxtMoneda63.TxtMonedaBase = "0"
        Me.TxtMoneda63.TxtMonedaDecimales = ""
        'TextBox32
        Me.TextBox32.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox32.Location = New System.Drawing.Point(168, 8)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(598, 20)
        Me.TextBox32.TabIndex = 4
        Me.TextBox32.Text = "TextBox32"
        'Label73
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Location = New System.Drawing.Point(24, 8)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(144, 20)
        Me.Label73.TabIndex = 611
        Me.Label73.Text = "Observación :"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Timer1
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        'TextBox46
        Me.TextBox46.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox46.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox46.Location = New System.Drawing.Point(333, 115)
        Me.TextBox46.MaxLength = 10
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(96, 20)
        Me.TextBox46.TabIndex = 5
        Me.TextBox46.Text = "TEXTBOX46"
        'GroupBox13
        Me.GroupBox13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.RadioButton8)
        Me.GroupBox13.Controls.Add(Me.RadioButton7)
        Me.GroupBox13.Location = New System.Drawing.Point(32, 619)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(139, 41)
        Me.GroupBox13.TabIndex = 14
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Horario"
        'RadioButton8
        Me.RadioButton8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton8.Location = New System.Drawing.Point(72, 13)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(60, 25)
        Me.RadioButton8.TabIndex = 1
        Me.RadioButton8.Text = "PM"
        'RadioButton7
        Me.RadioButton7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton7.Location = New System.Drawing.Point(6, 13)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(60, 25)
        Me.RadioButton7.TabIndex = 0
        Me.RadioButton7.Text = "AM"
        'TxtMoneda51
        Me.TxtMoneda51.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda51.Location = New System.Drawing.Point(160, 572)
        Me.TxtMoneda51.Name = "TxtMoneda51"
        Me.TxtMoneda51.Size = New System.Drawing.Size(128, 20)
        Me.TxtMoneda51.TabIndex = 10
        Me.TxtMoneda51.Text = "TxtMoneda51"
        Me.TxtMoneda51.TxtMonedaBase = "0"
        Me.TxtMoneda51.TxtMonedaDecimales = ""
        'Label88
        Me.Label88.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Location = New System.Drawing.Point(64, 572)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(88, 20)
        Me.Label88.TabIndex = 585
        Me.Label88.Text = "Importe"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'lblDescripSuc
        Me.lblDescripSuc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescripSuc.BackColor = System.Drawing.Color.Transparent
        Me.lblDescripSuc.Location = New System.Drawing.Point(671, 155)
        Me.lblDescripSuc.Name = "lblDescripSuc"
        Me.lblDescripSuc.Size = New System.Drawing.Size(176, 20)
        Me.lblDescripSuc.TabIndex = 483
        Me.lblDescripSuc.Text = "lblDescripSuc"
        Me.lblDescripSuc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescripSuc.Visible = False
        'Label29
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(192, 72)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(262, 20)
        Me.Label29.TabIndex = 459
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label55
        Me.Label55.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Location = New System.Drawing.Point(16, 48)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(64, 20)
        Me.Label55.TabIndex = 529
        Me.Label55.Text = "Zona"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label54
        Me.Label54.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(192, 48)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(216, 20)
        Me.Label54.TabIndex = 530
        Me.Label54.Text = "Label54"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TextBox27
        Me.TextBox27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox27.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox27.Location = New System.Drawing.Point(88, 48)
        Me.TextBox27.MaxLength = 5
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(96, 20)
        Me.TextBox27.TabIndex = 13
        Me.TextBox27.Text = "TEXTBOX27"
        'TextBox5
        Me.TextBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Location = New System.Drawing.Point(951, 144)
        Me.TextBox5.MaxLength = 10
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(96, 20)
        Me.TextBox5.TabIndex = 8
        Me.TextBox5.Text = "TextBox5"
        Me.TextBox5.Visible = False
        'Label4
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(768, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 23)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "fecha"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TextBox4
        Me.TextBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.IndianRed
        Me.TextBox4.Location = New System.Drawing.Point(88, 114)
        Me.TextBox4.MaxLength = 20
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(216, 26)
        Me.TextBox4.TabIndex = 4
        Me.TextBox4.Text = "TextBox4"
        'Label3
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(1, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 26)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "numero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label43
        Me.Label43.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(452, 149)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(144, 20)
        Me.Label43.TabIndex = 513
        Me.Label43.Text = "Label43"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label43.Visible = False
        'TextBox24
        Me.TextBox24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox24.Location = New System.Drawing.Point(388, 149)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(56, 20)
        Me.TextBox24.TabIndex = 4
        Me.TextBox24.Text = "TEXTBOX24"
        Me.TextBox24.Visible = False
        'Label42
        Me.Label42.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(252, 149)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(128, 20)
        Me.Label42.TabIndex = 512
        Me.Label42.Text = "Condición de pago"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label42.Visible = False
        'Label32
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(452, 74)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 20)
        Me.Label32.TabIndex = 482
        Me.Label32.Text = "Sucursal"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'txtNumSucursal
        Me.txtNumSucursal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursal.Location = New System.Drawing.Point(567, 155)
        Me.txtNumSucursal.Name = "txtNumSucursal"
        Me.txtNumSucursal.Size = New System.Drawing.Size(96, 20)
        Me.txtNumSucursal.TabIndex = 3
        Me.txtNumSucursal.Text = "txtNumSucursal"
        Me.txtNumSucursal.Visible = False
        'TextBox7
        Me.TextBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(88, 72)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(96, 20)
        Me.TextBox7.TabIndex = 1
        Me.TextBox7.Text = "TEXTBOX7"
        'Label28
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(16, 72)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(64, 20)
        Me.Label28.TabIndex = 458
        Me.Label28.Text = "Rindio"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label19
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(192, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(368, 23)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "Label19"
        'TextBox2
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(88, 24)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(96, 20)
        Me.TextBox2.TabIndex = 0
        Me.TextBox2.Text = "TEXTBOX2"
        'Label1
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 23)
        Me.Label1.TabIndex = 460
        Me.Label1.Text = "cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TopLeftColor
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 496
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        'BottomRightColor
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(1306, 685)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 487
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        'TextBox17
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
        'Label53
        Me.Label53.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(48, 664)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(104, 20)
        Me.Label53.TabIndex = 516
        Me.Label53.Text = "Recordatorio"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label56
        Me.Label56.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(744, 48)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(211, 20)
        Me.Label56.TabIndex = 531
        Me.Label56.Text = "Label56"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label57
        Me.Label57.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Location = New System.Drawing.Point(481, 49)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(177, 20)
        Me.Label57.TabIndex = 532
        Me.Label57.Text = "Label57"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label58
        Me.Label58.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Location = New System.Drawing.Point(664, 48)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(72, 20)
        Me.Label58.TabIndex = 535
        Me.Label58.Text = "Minimio :"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GroupBox11
        Me.GroupBox11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.btncargarmora)
        Me.GroupBox11.Controls.Add(Me.panelmora)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda197)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda198)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda199)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda200)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda201)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda202)
        Me.GroupBox11.Controls.Add(Me.lblCorreo)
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
        Me.GroupBox11.Location = New System.Drawing.Point(14, 170)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(1228, 396)
        Me.GroupBox11.TabIndex = 9
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Cantidades"
        'btncargarmora
        Me.btncargarmora.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btncargarmora.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btncargarmora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncargarmora.Location = New System.Drawing.Point(4, 373)
        Me.btncargarmora.Name = "btncargarmora"
        Me.btncargarmora.Size = New System.Drawing.Size(99, 23)
        Me.btncargarmora.TabIndex = 701
        Me.btncargarmora.Text = "Cobrar Mora"
        Me.btncargarmora.UseVisualStyleBackColor = False
        'panelmora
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
        Me.panelmora.Location = New System.Drawing.Point(106, 155)
        Me.panelmora.Name = "panelmora"
        Me.panelmora.Size = New System.Drawing.Size(685, 241)
        Me.panelmora.TabIndex = 648
        'TextBox52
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
        'TextBox51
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
        'TextBox50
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
        'TxtMoneda207
        Me.TxtMoneda207.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda207.Location = New System.Drawing.Point(567, 63)
        Me.TxtMoneda207.Name = "TxtMoneda207"
        Me.TxtMoneda207.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda207.TabIndex = 16
        Me.TxtMoneda207.Text = "TxtMoneda207"
        Me.TxtMoneda207.TxtMonedaBase = "0"
        Me.TxtMoneda207.TxtMonedaDecimales = ""
        'TxtMoneda206
        Me.TxtMoneda206.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda206.Location = New System.Drawing.Point(462, 63)
        Me.TxtMoneda206.Name = "TxtMoneda206"
        Me.TxtMoneda206.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda206.TabIndex = 15
        Me.TxtMoneda206.Text = "TxtMoneda206"
        Me.TxtMoneda206.TxtMonedaBase = "0"
        Me.TxtMoneda206.TxtMonedaDecimales = ""
        'TxtMoneda205
        Me.TxtMoneda205.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda205.Location = New System.Drawing.Point(351, 63)
        Me.TxtMoneda205.Name = "TxtMoneda205"
        Me.TxtMoneda205.Size = New System.Drawing.Size(105, 20)
        Me.TxtMoneda205.TabIndex = 14
        Me.TxtMoneda205.Text = "TxtMoneda205"
        Me.TxtMoneda205.TxtMonedaBase = "0"
        Me.TxtMoneda205.TxtMonedaDecimales = ""
        'btncancelarmora
        Me.btncancelarmora.BackColor = System.Drawing.Color.White
        Me.btncancelarmora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancelarmora.Location = New System.Drawing.Point(363, 207)
        Me.btncancelarmora.Name = "btncancelarmora"
        Me.btncancelarmora.Size = New System.Drawing.Size(222, 26)
        Me.btncancelarmora.TabIndex = 13
        Me.btncancelarmora.Text = "Cancelar"
        Me.btncancelarmora.UseVisualStyleBackColor = False
        'btnconfirmarmora
        Me.btnconfirmarmora.BackColor = System.Drawing.Color.White
    End Sub
End Class
End Namespace
