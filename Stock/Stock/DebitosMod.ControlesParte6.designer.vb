Namespace Stock
Partial Class DebitosMod
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        '
        'TxtMoneda123
        '
        Me.TxtMoneda123.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda123.Location = New System.Drawing.Point(651, 665)
        Me.TxtMoneda123.Name = "TxtMoneda123"
        Me.TxtMoneda123.ReadOnly = True
        Me.TxtMoneda123.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda123.TabIndex = 663
        Me.TxtMoneda123.Text = "TxtMoneda123"
        Me.TxtMoneda123.TxtMonedaBase = "0"
        Me.TxtMoneda123.TxtMonedaDecimales = ""
        '
        'TxtMoneda124
        '
        Me.TxtMoneda124.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda124.Location = New System.Drawing.Point(763, 665)
        Me.TxtMoneda124.Name = "TxtMoneda124"
        Me.TxtMoneda124.ReadOnly = True
        Me.TxtMoneda124.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda124.TabIndex = 662
        Me.TxtMoneda124.Text = "TxtMoneda124"
        Me.TxtMoneda124.TxtMonedaBase = "0"
        Me.TxtMoneda124.TxtMonedaDecimales = ""
        '
        'TxtMoneda125
        '
        Me.TxtMoneda125.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda125.Location = New System.Drawing.Point(875, 665)
        Me.TxtMoneda125.Name = "TxtMoneda125"
        Me.TxtMoneda125.ReadOnly = True
        Me.TxtMoneda125.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda125.TabIndex = 661
        Me.TxtMoneda125.Text = "TxtMoneda125"
        Me.TxtMoneda125.TxtMonedaBase = "0"
        Me.TxtMoneda125.TxtMonedaDecimales = ""
        '
        'TxtMoneda126
        '
        Me.TxtMoneda126.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda126.Location = New System.Drawing.Point(987, 665)
        Me.TxtMoneda126.Name = "TxtMoneda126"
        Me.TxtMoneda126.ReadOnly = True
        Me.TxtMoneda126.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda126.TabIndex = 660
        Me.TxtMoneda126.Text = "TxtMoneda126"
        Me.TxtMoneda126.TxtMonedaBase = "0"
        Me.TxtMoneda126.TxtMonedaDecimales = ""
        '
        'TxtMoneda127
        '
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
        '
        'Label94
        '
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Location = New System.Drawing.Point(91, 642)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(80, 20)
        Me.Label94.TabIndex = 658
        Me.Label94.Text = "Granos :"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda128
        '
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
        '
        'TxtMoneda93
        '
        Me.TxtMoneda93.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda93.Location = New System.Drawing.Point(203, 582)
        Me.TxtMoneda93.Name = "TxtMoneda93"
        Me.TxtMoneda93.ReadOnly = True
        Me.TxtMoneda93.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda93.TabIndex = 656
        Me.TxtMoneda93.Text = "TxtMoneda93"
        Me.TxtMoneda93.TxtMonedaBase = "0"
        Me.TxtMoneda93.TxtMonedaDecimales = ""
        '
        'TxtMoneda94
        '
        Me.TxtMoneda94.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda94.Location = New System.Drawing.Point(315, 582)
        Me.TxtMoneda94.Name = "TxtMoneda94"
        Me.TxtMoneda94.ReadOnly = True
        Me.TxtMoneda94.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda94.TabIndex = 655
        Me.TxtMoneda94.Text = "TxtMoneda94"
        Me.TxtMoneda94.TxtMonedaBase = "0"
        Me.TxtMoneda94.TxtMonedaDecimales = ""
        '
        'TxtMoneda95
        '
        Me.TxtMoneda95.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda95.Location = New System.Drawing.Point(427, 582)
        Me.TxtMoneda95.Name = "TxtMoneda95"
        Me.TxtMoneda95.ReadOnly = True
        Me.TxtMoneda95.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda95.TabIndex = 654
        Me.TxtMoneda95.Text = "TxtMoneda95"
        Me.TxtMoneda95.TxtMonedaBase = "0"
        Me.TxtMoneda95.TxtMonedaDecimales = ""
        '
        'TxtMoneda96
        '
        Me.TxtMoneda96.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda96.Location = New System.Drawing.Point(539, 582)
        Me.TxtMoneda96.Name = "TxtMoneda96"
        Me.TxtMoneda96.ReadOnly = True
        Me.TxtMoneda96.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda96.TabIndex = 653
        Me.TxtMoneda96.Text = "TxtMoneda96"
        Me.TxtMoneda96.TxtMonedaBase = "0"
        Me.TxtMoneda96.TxtMonedaDecimales = ""
        '
        'TxtMoneda97
        '
        Me.TxtMoneda97.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda97.Location = New System.Drawing.Point(651, 582)
        Me.TxtMoneda97.Name = "TxtMoneda97"
        Me.TxtMoneda97.ReadOnly = True
        Me.TxtMoneda97.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda97.TabIndex = 652
        Me.TxtMoneda97.Text = "TxtMoneda97"
        Me.TxtMoneda97.TxtMonedaBase = "0"
        Me.TxtMoneda97.TxtMonedaDecimales = ""
        '
        'TxtMoneda98
        '
        Me.TxtMoneda98.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda98.Location = New System.Drawing.Point(763, 582)
        Me.TxtMoneda98.Name = "TxtMoneda98"
        Me.TxtMoneda98.ReadOnly = True
        Me.TxtMoneda98.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda98.TabIndex = 651
        Me.TxtMoneda98.Text = "TxtMoneda98"
        Me.TxtMoneda98.TxtMonedaBase = "0"
        Me.TxtMoneda98.TxtMonedaDecimales = ""
        '
        'TxtMoneda99
        '
        Me.TxtMoneda99.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda99.Location = New System.Drawing.Point(875, 582)
        Me.TxtMoneda99.Name = "TxtMoneda99"
        Me.TxtMoneda99.ReadOnly = True
        Me.TxtMoneda99.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda99.TabIndex = 650
        Me.TxtMoneda99.Text = "TxtMoneda99"
        Me.TxtMoneda99.TxtMonedaBase = "0"
        Me.TxtMoneda99.TxtMonedaDecimales = ""
        '
        'TxtMoneda100
        '
        Me.TxtMoneda100.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda100.Location = New System.Drawing.Point(987, 582)
        Me.TxtMoneda100.Name = "TxtMoneda100"
        Me.TxtMoneda100.ReadOnly = True
        Me.TxtMoneda100.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda100.TabIndex = 649
        Me.TxtMoneda100.Text = "TxtMoneda100"
        Me.TxtMoneda100.TxtMonedaBase = "0"
        Me.TxtMoneda100.TxtMonedaDecimales = ""
        '
        'TxtMoneda101
        '
        Me.TxtMoneda101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda101.Location = New System.Drawing.Point(203, 606)
        Me.TxtMoneda101.Name = "TxtMoneda101"
        Me.TxtMoneda101.ReadOnly = True
        Me.TxtMoneda101.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda101.TabIndex = 648
        Me.TxtMoneda101.Text = "TxtMoneda101"
        Me.TxtMoneda101.TxtMonedaBase = "0"
        Me.TxtMoneda101.TxtMonedaDecimales = ""
        '
        'TxtMoneda102
        '
        Me.TxtMoneda102.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda102.Location = New System.Drawing.Point(315, 606)
        Me.TxtMoneda102.Name = "TxtMoneda102"
        Me.TxtMoneda102.ReadOnly = True
        Me.TxtMoneda102.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda102.TabIndex = 647
        Me.TxtMoneda102.Text = "TxtMoneda102"
        Me.TxtMoneda102.TxtMonedaBase = "0"
        Me.TxtMoneda102.TxtMonedaDecimales = ""
        '
        'TxtMoneda103
        '
        Me.TxtMoneda103.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda103.Location = New System.Drawing.Point(427, 606)
        Me.TxtMoneda103.Name = "TxtMoneda103"
        Me.TxtMoneda103.ReadOnly = True
        Me.TxtMoneda103.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda103.TabIndex = 0
        Me.TxtMoneda103.Text = "TxtMoneda103"
        Me.TxtMoneda103.TxtMonedaBase = "0"
        Me.TxtMoneda103.TxtMonedaDecimales = ""
        '
        'TxtMoneda104
        '
        Me.TxtMoneda104.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda104.Location = New System.Drawing.Point(539, 606)
        Me.TxtMoneda104.Name = "TxtMoneda104"
        Me.TxtMoneda104.ReadOnly = True
        Me.TxtMoneda104.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda104.TabIndex = 645
        Me.TxtMoneda104.Text = "TxtMoneda104"
        Me.TxtMoneda104.TxtMonedaBase = "0"
        Me.TxtMoneda104.TxtMonedaDecimales = ""
        '
        'TxtMoneda105
        '
        Me.TxtMoneda105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda105.Location = New System.Drawing.Point(651, 606)
        Me.TxtMoneda105.Name = "TxtMoneda105"
        Me.TxtMoneda105.ReadOnly = True
        Me.TxtMoneda105.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda105.TabIndex = 644
        Me.TxtMoneda105.Text = "TxtMoneda105"
        Me.TxtMoneda105.TxtMonedaBase = "0"
        Me.TxtMoneda105.TxtMonedaDecimales = ""
        '
        'TxtMoneda106
        '
        Me.TxtMoneda106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda106.Location = New System.Drawing.Point(763, 606)
        Me.TxtMoneda106.Name = "TxtMoneda106"
        Me.TxtMoneda106.ReadOnly = True
        Me.TxtMoneda106.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda106.TabIndex = 643
        Me.TxtMoneda106.Text = "TxtMoneda106"
        Me.TxtMoneda106.TxtMonedaBase = "0"
        Me.TxtMoneda106.TxtMonedaDecimales = ""
        '
        'TxtMoneda107
        '
        Me.TxtMoneda107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda107.Location = New System.Drawing.Point(875, 606)
        Me.TxtMoneda107.Name = "TxtMoneda107"
        Me.TxtMoneda107.ReadOnly = True
        Me.TxtMoneda107.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda107.TabIndex = 1
        Me.TxtMoneda107.Text = "TxtMoneda107"
        Me.TxtMoneda107.TxtMonedaBase = "0"
        Me.TxtMoneda107.TxtMonedaDecimales = ""
        '
        'TxtMoneda108
        '
        Me.TxtMoneda108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda108.Location = New System.Drawing.Point(987, 606)
        Me.TxtMoneda108.Name = "TxtMoneda108"
        Me.TxtMoneda108.ReadOnly = True
        Me.TxtMoneda108.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda108.TabIndex = 2
        Me.TxtMoneda108.Text = "TxtMoneda108"
        Me.TxtMoneda108.TxtMonedaBase = "0"
        Me.TxtMoneda108.TxtMonedaDecimales = ""
        '
        'TxtMoneda109
        '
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
        '
        'Label93
        '
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Location = New System.Drawing.Point(91, 582)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(80, 20)
        Me.Label93.TabIndex = 639
        Me.Label93.Text = "Belén :"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda110
        '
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
        '
        'TxtMoneda91
        '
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
        '
        'TxtMoneda92
        '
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
        '
        'TxtMoneda83
        '
        Me.TxtMoneda83.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda83.Location = New System.Drawing.Point(203, 551)
        Me.TxtMoneda83.Name = "TxtMoneda83"
        Me.TxtMoneda83.ReadOnly = True
        Me.TxtMoneda83.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda83.TabIndex = 635
        Me.TxtMoneda83.Text = "TxtMoneda83"
        Me.TxtMoneda83.TxtMonedaBase = "0"
        Me.TxtMoneda83.TxtMonedaDecimales = ""
        '
        'TxtMoneda84
        '
        Me.TxtMoneda84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda84.Location = New System.Drawing.Point(315, 551)
        Me.TxtMoneda84.Name = "TxtMoneda84"
        Me.TxtMoneda84.ReadOnly = True
        Me.TxtMoneda84.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda84.TabIndex = 634
        Me.TxtMoneda84.Text = "TxtMoneda84"
        Me.TxtMoneda84.TxtMonedaBase = "0"
        Me.TxtMoneda84.TxtMonedaDecimales = ""
        '
        'TxtMoneda85
        '
        Me.TxtMoneda85.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda85.Location = New System.Drawing.Point(427, 551)
        Me.TxtMoneda85.Name = "TxtMoneda85"
        Me.TxtMoneda85.ReadOnly = True
        Me.TxtMoneda85.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda85.TabIndex = 633
        Me.TxtMoneda85.Text = "TxtMoneda85"
        Me.TxtMoneda85.TxtMonedaBase = "0"
        Me.TxtMoneda85.TxtMonedaDecimales = ""
        '
        'TxtMoneda86
        '
        Me.TxtMoneda86.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda86.Location = New System.Drawing.Point(539, 551)
        Me.TxtMoneda86.Name = "TxtMoneda86"
        Me.TxtMoneda86.ReadOnly = True
        Me.TxtMoneda86.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda86.TabIndex = 632
        Me.TxtMoneda86.Text = "TxtMoneda86"
        Me.TxtMoneda86.TxtMonedaBase = "0"
        Me.TxtMoneda86.TxtMonedaDecimales = ""
        '
        'TxtMoneda87
        '
        Me.TxtMoneda87.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda87.Location = New System.Drawing.Point(651, 551)
        Me.TxtMoneda87.Name = "TxtMoneda87"
        Me.TxtMoneda87.ReadOnly = True
        Me.TxtMoneda87.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda87.TabIndex = 631
        Me.TxtMoneda87.Text = "TxtMoneda87"
        Me.TxtMoneda87.TxtMonedaBase = "0"
        Me.TxtMoneda87.TxtMonedaDecimales = ""
        '
        'TxtMoneda88
        '
        Me.TxtMoneda88.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda88.Location = New System.Drawing.Point(763, 551)
        Me.TxtMoneda88.Name = "TxtMoneda88"
        Me.TxtMoneda88.ReadOnly = True
        Me.TxtMoneda88.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda88.TabIndex = 630
        Me.TxtMoneda88.Text = "TxtMoneda88"
        Me.TxtMoneda88.TxtMonedaBase = "0"
        Me.TxtMoneda88.TxtMonedaDecimales = ""
        '
        'TxtMoneda89
        '
        Me.TxtMoneda89.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda89.Location = New System.Drawing.Point(875, 551)
        Me.TxtMoneda89.Name = "TxtMoneda89"
        Me.TxtMoneda89.ReadOnly = True
        Me.TxtMoneda89.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda89.TabIndex = 629
        Me.TxtMoneda89.Text = "TxtMoneda89"
        Me.TxtMoneda89.TxtMonedaBase = "0"
        Me.TxtMoneda89.TxtMonedaDecimales = ""
        '
        'TxtMoneda90
        '
        Me.TxtMoneda90.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda90.Location = New System.Drawing.Point(987, 551)
        Me.TxtMoneda90.Name = "TxtMoneda90"
        Me.TxtMoneda90.ReadOnly = True
        Me.TxtMoneda90.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda90.TabIndex = 627
        Me.TxtMoneda90.Text = "TxtMoneda90"
        Me.TxtMoneda90.TxtMonedaBase = "0"
        Me.TxtMoneda90.TxtMonedaDecimales = ""
        '
        'TxtMoneda82
        '
        Me.TxtMoneda82.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda82.Location = New System.Drawing.Point(987, 527)
        Me.TxtMoneda82.Name = "TxtMoneda82"
        Me.TxtMoneda82.ReadOnly = True
        Me.TxtMoneda82.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda82.TabIndex = 626
        Me.TxtMoneda82.Text = "TxtMoneda82"
        Me.TxtMoneda82.TxtMonedaBase = "0"
        Me.TxtMoneda82.TxtMonedaDecimales = ""
        '
        'TxtMoneda81
        '
        Me.TxtMoneda81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda81.Location = New System.Drawing.Point(875, 527)
        Me.TxtMoneda81.Name = "TxtMoneda81"
        Me.TxtMoneda81.ReadOnly = True
        Me.TxtMoneda81.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda81.TabIndex = 625
        Me.TxtMoneda81.Text = "TxtMoneda81"
        Me.TxtMoneda81.TxtMonedaBase = "0"
        Me.TxtMoneda81.TxtMonedaDecimales = ""
        '
        'TxtMoneda80
        '
        Me.TxtMoneda80.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda80.Location = New System.Drawing.Point(763, 527)
        Me.TxtMoneda80.Name = "TxtMoneda80"
        Me.TxtMoneda80.ReadOnly = True
        Me.TxtMoneda80.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda80.TabIndex = 624
        Me.TxtMoneda80.Text = "TxtMoneda80"
        Me.TxtMoneda80.TxtMonedaBase = "0"
        Me.TxtMoneda80.TxtMonedaDecimales = ""
        '
        'TxtMoneda79
        '
        Me.TxtMoneda79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda79.Location = New System.Drawing.Point(651, 527)
        Me.TxtMoneda79.Name = "TxtMoneda79"
        Me.TxtMoneda79.ReadOnly = True
        Me.TxtMoneda79.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda79.TabIndex = 623
        Me.TxtMoneda79.Text = "TxtMoneda79"
        Me.TxtMoneda79.TxtMonedaBase = "0"
        Me.TxtMoneda79.TxtMonedaDecimales = ""
        '
        'TxtMoneda78
        '
        Me.TxtMoneda78.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda78.Location = New System.Drawing.Point(539, 527)
        Me.TxtMoneda78.Name = "TxtMoneda78"
        Me.TxtMoneda78.ReadOnly = True
        Me.TxtMoneda78.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda78.TabIndex = 622
        Me.TxtMoneda78.Text = "TxtMoneda78"
        Me.TxtMoneda78.TxtMonedaBase = "0"
        Me.TxtMoneda78.TxtMonedaDecimales = ""
        '
        'TxtMoneda65
        '
        Me.TxtMoneda65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda65.Location = New System.Drawing.Point(427, 527)
        Me.TxtMoneda65.Name = "TxtMoneda65"
        Me.TxtMoneda65.ReadOnly = True
        Me.TxtMoneda65.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda65.TabIndex = 621
        Me.TxtMoneda65.Text = "TxtMoneda65"
        Me.TxtMoneda65.TxtMonedaBase = "0"
        Me.TxtMoneda65.TxtMonedaDecimales = ""
        '
        'TxtMoneda64
        '
        Me.TxtMoneda64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda64.Location = New System.Drawing.Point(315, 527)
        Me.TxtMoneda64.Name = "TxtMoneda64"
        Me.TxtMoneda64.ReadOnly = True
        Me.TxtMoneda64.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda64.TabIndex = 620
        Me.TxtMoneda64.Text = "TxtMoneda64"
        Me.TxtMoneda64.TxtMonedaBase = "0"
        Me.TxtMoneda64.TxtMonedaDecimales = ""
        '
        'Label92
        '
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Location = New System.Drawing.Point(91, 527)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(80, 20)
        Me.Label92.TabIndex = 619
        Me.Label92.Text = "Nescafe :"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(1182, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 617
        Me.Button3.Text = "Máquinas"
        '
        'TextBox34
        '
        Me.TextBox34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox34.Location = New System.Drawing.Point(1062, 8)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(88, 20)
        Me.TextBox34.TabIndex = 615
        '
        'Label78
        '
        Me.Label78.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Location = New System.Drawing.Point(958, 8)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(104, 20)
        Me.Label78.TabIndex = 616
        Me.Label78.Text = "Nro Boleta :"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox33
        '
        Me.TextBox33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox33.Location = New System.Drawing.Point(854, 8)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(88, 20)
        Me.TextBox33.TabIndex = 613
        Me.TextBox33.Text = "TextBox33"
        '
        'Label74
        '
        Me.Label74.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Location = New System.Drawing.Point(774, 8)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(80, 20)
        Me.Label74.TabIndex = 614
        Me.Label74.Text = "Estado :"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda63
        '
        Me.TxtMoneda63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda63.Location = New System.Drawing.Point(203, 527)
        Me.TxtMoneda63.Name = "TxtMoneda63"
        Me.TxtMoneda63.ReadOnly = True
        Me.TxtMoneda63.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda63.TabIndex = 612
        Me.TxtMoneda63.Text = "TxtMoneda63"
        Me.TxtMoneda63.TxtMonedaBase = "0"
        Me.TxtMoneda63.TxtMonedaDecimales = ""
        '
        'TextBox32
        '
        Me.TextBox32.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox32.Location = New System.Drawing.Point(168, 8)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(598, 20)
        Me.TextBox32.TabIndex = 4
        Me.TextBox32.Text = "TextBox32"
        '
        'Label73
        '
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
        Me.DsBalance.Locale = New System.Globalization.CultureInfo("en-US")
        Me.DsBalance.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'CabeceraBindingSource
        '
        Me.CabeceraBindingSource.DataMember = "Cabecera"
        Me.CabeceraBindingSource.DataSource = Me.DsBalance
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'DebitosMod
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1318, 569)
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
        Me.Name = "DebitosMod"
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
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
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
        CType(Me.DsBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CabeceraBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
