Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        '
        'TxtMoneda143
        '
        Me.TxtMoneda143.Text = "TxtMoneda143"
        Me.TxtMoneda143.TxtMonedaBase = "0"
        Me.TxtMoneda143.TxtMonedaDecimales = ""
        '
        'TxtMoneda144
        '
        Me.TxtMoneda144.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda144.Location = New System.Drawing.Point(1073, 234)
        Me.TxtMoneda144.Name = "TxtMoneda144"
        Me.TxtMoneda144.Size = New System.Drawing.Size(80, 20)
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
        Me.TxtMoneda129.Size = New System.Drawing.Size(80, 20)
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
        Me.TxtMoneda130.Size = New System.Drawing.Size(80, 20)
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
        Me.TxtMoneda131.Size = New System.Drawing.Size(80, 20)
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
        Me.TxtMoneda132.Size = New System.Drawing.Size(80, 20)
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
        Me.TxtMoneda133.Size = New System.Drawing.Size(80, 20)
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
        Me.TxtMoneda134.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda134.TabIndex = 41
        Me.TxtMoneda134.Text = "TxtMoneda134"
        Me.TxtMoneda134.TxtMonedaBase = "0"
        Me.TxtMoneda134.TxtMonedaDecimales = ""
        '
        'TxtMoneda135
        '
        Me.TxtMoneda135.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda135.Location = New System.Drawing.Point(676, 208)
        Me.TxtMoneda135.Name = "TxtMoneda135"
        Me.TxtMoneda135.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda135.TabIndex = 44
        Me.TxtMoneda135.Text = "TxtMoneda135"
        Me.TxtMoneda135.TxtMonedaBase = "0"
        Me.TxtMoneda135.TxtMonedaDecimales = ""
        '
        'TxtMoneda136
        '
        Me.TxtMoneda136.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda136.Location = New System.Drawing.Point(676, 234)
        Me.TxtMoneda136.Name = "TxtMoneda136"
        Me.TxtMoneda136.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda136.TabIndex = 47
        Me.TxtMoneda136.Text = "TxtMoneda136"
        Me.TxtMoneda136.TxtMonedaBase = "0"
        Me.TxtMoneda136.TxtMonedaDecimales = ""
        '
        'TxtMoneda70
        '
        Me.TxtMoneda70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda70.Location = New System.Drawing.Point(265, 54)
        Me.TxtMoneda70.Name = "TxtMoneda70"
        Me.TxtMoneda70.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda70.TabIndex = 2
        Me.TxtMoneda70.Text = "TxtMoneda70"
        Me.TxtMoneda70.TxtMonedaBase = "0"
        Me.TxtMoneda70.TxtMonedaDecimales = ""
        '
        'TxtMoneda71
        '
        Me.TxtMoneda71.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda71.Location = New System.Drawing.Point(265, 80)
        Me.TxtMoneda71.Name = "TxtMoneda71"
        Me.TxtMoneda71.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda71.TabIndex = 5
        Me.TxtMoneda71.Text = "TxtMoneda71"
        Me.TxtMoneda71.TxtMonedaBase = "0"
        Me.TxtMoneda71.TxtMonedaDecimales = ""
        '
        'TxtMoneda72
        '
        Me.TxtMoneda72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda72.Location = New System.Drawing.Point(265, 104)
        Me.TxtMoneda72.Name = "TxtMoneda72"
        Me.TxtMoneda72.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda72.TabIndex = 8
        Me.TxtMoneda72.Text = "TxtMoneda72"
        Me.TxtMoneda72.TxtMonedaBase = "0"
        Me.TxtMoneda72.TxtMonedaDecimales = ""
        '
        'TxtMoneda73
        '
        Me.TxtMoneda73.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda73.Location = New System.Drawing.Point(265, 130)
        Me.TxtMoneda73.Name = "TxtMoneda73"
        Me.TxtMoneda73.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda73.TabIndex = 11
        Me.TxtMoneda73.Text = "TxtMoneda73"
        Me.TxtMoneda73.TxtMonedaBase = "0"
        Me.TxtMoneda73.TxtMonedaDecimales = ""
        '
        'TxtMoneda74
        '
        Me.TxtMoneda74.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda74.Location = New System.Drawing.Point(265, 156)
        Me.TxtMoneda74.Name = "TxtMoneda74"
        Me.TxtMoneda74.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda74.TabIndex = 14
        Me.TxtMoneda74.Text = "TxtMoneda74"
        Me.TxtMoneda74.TxtMonedaBase = "0"
        Me.TxtMoneda74.TxtMonedaDecimales = ""
        '
        'TxtMoneda75
        '
        Me.TxtMoneda75.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda75.Location = New System.Drawing.Point(265, 182)
        Me.TxtMoneda75.Name = "TxtMoneda75"
        Me.TxtMoneda75.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda75.TabIndex = 17
        Me.TxtMoneda75.Text = "TxtMoneda75"
        Me.TxtMoneda75.TxtMonedaBase = "0"
        Me.TxtMoneda75.TxtMonedaDecimales = ""
        '
        'TxtMoneda76
        '
        Me.TxtMoneda76.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda76.Location = New System.Drawing.Point(265, 208)
        Me.TxtMoneda76.Name = "TxtMoneda76"
        Me.TxtMoneda76.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda76.TabIndex = 20
        Me.TxtMoneda76.Text = "TxtMoneda76"
        Me.TxtMoneda76.TxtMonedaBase = "0"
        Me.TxtMoneda76.TxtMonedaDecimales = ""
        '
        'TxtMoneda77
        '
        Me.TxtMoneda77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda77.Location = New System.Drawing.Point(265, 234)
        Me.TxtMoneda77.Name = "TxtMoneda77"
        Me.TxtMoneda77.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda77.TabIndex = 23
        Me.TxtMoneda77.Text = "TxtMoneda77"
        Me.TxtMoneda77.TxtMonedaBase = "0"
        Me.TxtMoneda77.TxtMonedaDecimales = ""
        '
        'Label120
        '
        Me.Label120.BackColor = System.Drawing.Color.Transparent
        Me.Label120.Location = New System.Drawing.Point(813, 232)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(80, 23)
        Me.Label120.TabIndex = 618
        Me.Label120.Text = "Cocido"
        Me.Label120.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label121
        '
        Me.Label121.BackColor = System.Drawing.Color.Transparent
        Me.Label121.Location = New System.Drawing.Point(813, 180)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(80, 23)
        Me.Label121.TabIndex = 617
        Me.Label121.Text = "Leche"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label122
        '
        Me.Label122.BackColor = System.Drawing.Color.Transparent
        Me.Label122.Location = New System.Drawing.Point(813, 206)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(80, 23)
        Me.Label122.TabIndex = 616
        Me.Label122.Text = "Chocolate"
        Me.Label122.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label123
        '
        Me.Label123.BackColor = System.Drawing.Color.Transparent
        Me.Label123.Location = New System.Drawing.Point(813, 155)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(80, 23)
        Me.Label123.TabIndex = 615
        Me.Label123.Text = "Capuchino"
        Me.Label123.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label124
        '
        Me.Label124.BackColor = System.Drawing.Color.Transparent
        Me.Label124.Location = New System.Drawing.Point(813, 128)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(80, 23)
        Me.Label124.TabIndex = 614
        Me.Label124.Text = "Cafe C/L"
        Me.Label124.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label125
        '
        Me.Label125.BackColor = System.Drawing.Color.Transparent
        Me.Label125.Location = New System.Drawing.Point(813, 102)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(80, 23)
        Me.Label125.TabIndex = 613
        Me.Label125.Text = "Cortado"
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label126
        '
        Me.Label126.BackColor = System.Drawing.Color.Transparent
        Me.Label126.Location = New System.Drawing.Point(813, 78)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(80, 23)
        Me.Label126.TabIndex = 612
        Me.Label126.Text = "Largo"
        Me.Label126.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label127
        '
        Me.Label127.BackColor = System.Drawing.Color.Transparent
        Me.Label127.Location = New System.Drawing.Point(813, 52)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(80, 23)
        Me.Label127.TabIndex = 611
        Me.Label127.Text = "Cafe Corto"
        Me.Label127.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Location = New System.Drawing.Point(416, 232)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(80, 23)
        Me.Label80.TabIndex = 610
        Me.Label80.Text = "Cocido"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Location = New System.Drawing.Point(416, 180)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(80, 23)
        Me.Label81.TabIndex = 609
        Me.Label81.Text = "Leche"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Location = New System.Drawing.Point(416, 206)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(80, 23)
        Me.Label82.TabIndex = 608
        Me.Label82.Text = "Chocolate"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Location = New System.Drawing.Point(416, 155)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(80, 23)
        Me.Label83.TabIndex = 607
        Me.Label83.Text = "Capuchino"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Location = New System.Drawing.Point(416, 128)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(80, 23)
        Me.Label84.TabIndex = 606
        Me.Label84.Text = "Cafe C/L"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Location = New System.Drawing.Point(416, 102)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(80, 23)
        Me.Label85.TabIndex = 605
        Me.Label85.Text = "Cortado"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Location = New System.Drawing.Point(416, 78)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(80, 23)
        Me.Label86.TabIndex = 604
        Me.Label86.Text = "Largo"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label87
        '
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Location = New System.Drawing.Point(416, 51)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(80, 23)
        Me.Label87.TabIndex = 603
        Me.Label87.Text = "Cafe Corto"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Location = New System.Drawing.Point(738, 370)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(104, 20)
        Me.Label72.TabIndex = 602
        Me.Label72.Text = "Edulcorante"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Location = New System.Drawing.Point(424, 370)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(104, 20)
        Me.Label60.TabIndex = 590
        Me.Label60.Text = "Vaso Térmico"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda50
        '
        Me.TxtMoneda50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda50.Location = New System.Drawing.Point(899, 54)
        Me.TxtMoneda50.Name = "TxtMoneda50"
        Me.TxtMoneda50.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda50.TabIndex = 48
        Me.TxtMoneda50.Text = "TxtMoneda50"
        Me.TxtMoneda50.TxtMonedaBase = "0"
        Me.TxtMoneda50.TxtMonedaDecimales = ""
        '
        'TxtMoneda48
        '
        Me.TxtMoneda48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda48.Location = New System.Drawing.Point(590, 208)
        Me.TxtMoneda48.Name = "TxtMoneda48"
        Me.TxtMoneda48.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda48.TabIndex = 43
        Me.TxtMoneda48.Text = "TxtMoneda48"
        Me.TxtMoneda48.TxtMonedaBase = "0"
        Me.TxtMoneda48.TxtMonedaDecimales = ""
        '
        'TxtMoneda49
        '
        Me.TxtMoneda49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda49.Location = New System.Drawing.Point(590, 234)
        Me.TxtMoneda49.Name = "TxtMoneda49"
        Me.TxtMoneda49.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda49.TabIndex = 46
        Me.TxtMoneda49.Text = "TxtMoneda49"
        Me.TxtMoneda49.TxtMonedaBase = "0"
        Me.TxtMoneda49.TxtMonedaDecimales = ""
        '
        'TxtMoneda46
        '
        Me.TxtMoneda46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda46.Location = New System.Drawing.Point(590, 156)
        Me.TxtMoneda46.Name = "TxtMoneda46"
        Me.TxtMoneda46.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda46.TabIndex = 37
        Me.TxtMoneda46.Text = "TxtMoneda46"
        Me.TxtMoneda46.TxtMonedaBase = "0"
        Me.TxtMoneda46.TxtMonedaDecimales = ""
        '
        'TxtMoneda47
        '
        Me.TxtMoneda47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda47.Location = New System.Drawing.Point(590, 182)
        Me.TxtMoneda47.Name = "TxtMoneda47"
        Me.TxtMoneda47.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda47.TabIndex = 40
        Me.TxtMoneda47.Text = "TxtMoneda47"
        Me.TxtMoneda47.TxtMonedaBase = "0"
        Me.TxtMoneda47.TxtMonedaDecimales = ""
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Location = New System.Drawing.Point(5, 231)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(80, 23)
        Me.Label79.TabIndex = 584
        Me.Label79.Text = "Cocido"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Location = New System.Drawing.Point(113, 369)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(82, 20)
        Me.Label77.TabIndex = 582
        Me.Label77.Text = "Vaso Corto"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Location = New System.Drawing.Point(786, 340)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(64, 20)
        Me.Label76.TabIndex = 581
        Me.Label76.Text = "Palitos"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Location = New System.Drawing.Point(131, 340)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(64, 20)
        Me.Label75.TabIndex = 580
        Me.Label75.Text = "Azucar"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda62
        '
        Me.TxtMoneda62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda62.Location = New System.Drawing.Point(203, 370)
        Me.TxtMoneda62.Name = "TxtMoneda62"
        Me.TxtMoneda62.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda62.TabIndex = 78
        Me.TxtMoneda62.Text = "TxtMoneda62"
        Me.TxtMoneda62.TxtMonedaBase = "0"
        Me.TxtMoneda62.TxtMonedaDecimales = ""
        '
        'TxtMoneda39
        '
        Me.TxtMoneda39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda39.Location = New System.Drawing.Point(179, 208)
        Me.TxtMoneda39.Name = "TxtMoneda39"
        Me.TxtMoneda39.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda39.TabIndex = 19
        Me.TxtMoneda39.Text = "TxtMoneda39"
        Me.TxtMoneda39.TxtMonedaBase = "0"
        Me.TxtMoneda39.TxtMonedaDecimales = ""
        '
        'TxtMoneda40
        '
        Me.TxtMoneda40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda40.Location = New System.Drawing.Point(179, 234)
        Me.TxtMoneda40.Name = "TxtMoneda40"
        Me.TxtMoneda40.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda40.TabIndex = 22
        Me.TxtMoneda40.Text = "TxtMoneda40"
        Me.TxtMoneda40.TxtMonedaBase = "0"
        Me.TxtMoneda40.TxtMonedaDecimales = ""
        '
        'TxtMoneda41
        '
        Me.TxtMoneda41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda41.Location = New System.Drawing.Point(502, 54)
        Me.TxtMoneda41.Name = "TxtMoneda41"
        Me.TxtMoneda41.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda41.TabIndex = 24
        Me.TxtMoneda41.Text = "TxtMoneda41"
        Me.TxtMoneda41.TxtMonedaBase = "0"
        Me.TxtMoneda41.TxtMonedaDecimales = ""
        '
        'TxtMoneda42
        '
        Me.TxtMoneda42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda42.Location = New System.Drawing.Point(590, 54)
        Me.TxtMoneda42.Name = "TxtMoneda42"
        Me.TxtMoneda42.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda42.TabIndex = 25
        Me.TxtMoneda42.Text = "TxtMoneda42"
        Me.TxtMoneda42.TxtMonedaBase = "0"
        Me.TxtMoneda42.TxtMonedaDecimales = ""
        '
        'TxtMoneda43
        '
        Me.TxtMoneda43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda43.Location = New System.Drawing.Point(590, 80)
        Me.TxtMoneda43.Name = "TxtMoneda43"
        Me.TxtMoneda43.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda43.TabIndex = 28
        Me.TxtMoneda43.Text = "TxtMoneda43"
        Me.TxtMoneda43.TxtMonedaBase = "0"
        Me.TxtMoneda43.TxtMonedaDecimales = ""
        '
        'TxtMoneda44
        '
        Me.TxtMoneda44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda44.Location = New System.Drawing.Point(590, 104)
        Me.TxtMoneda44.Name = "TxtMoneda44"
        Me.TxtMoneda44.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda44.TabIndex = 31
        Me.TxtMoneda44.Text = "TxtMoneda44"
        Me.TxtMoneda44.TxtMonedaBase = "0"
        Me.TxtMoneda44.TxtMonedaDecimales = ""
        '
        'TxtMoneda45
        '
        Me.TxtMoneda45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda45.Location = New System.Drawing.Point(590, 130)
        Me.TxtMoneda45.Name = "TxtMoneda45"
        Me.TxtMoneda45.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda45.TabIndex = 34
        Me.TxtMoneda45.Text = "TxtMoneda45"
        Me.TxtMoneda45.TxtMonedaBase = "0"
        Me.TxtMoneda45.TxtMonedaDecimales = ""
        '
        'TxtMoneda38
        '
        Me.TxtMoneda38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda38.Location = New System.Drawing.Point(179, 182)
        Me.TxtMoneda38.Name = "TxtMoneda38"
        Me.TxtMoneda38.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda38.TabIndex = 16
        Me.TxtMoneda38.Text = "TxtMoneda38"
        Me.TxtMoneda38.TxtMonedaBase = "0"
        Me.TxtMoneda38.TxtMonedaDecimales = ""
        '
        'TxtMoneda37
        '
        Me.TxtMoneda37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda37.Location = New System.Drawing.Point(179, 156)
        Me.TxtMoneda37.Name = "TxtMoneda37"
        Me.TxtMoneda37.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda37.TabIndex = 13
        Me.TxtMoneda37.Text = "TxtMoneda37"
        Me.TxtMoneda37.TxtMonedaBase = "0"
        Me.TxtMoneda37.TxtMonedaDecimales = ""
        '
        'TxtMoneda36
        '
        Me.TxtMoneda36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda36.Location = New System.Drawing.Point(179, 130)
        Me.TxtMoneda36.Name = "TxtMoneda36"
        Me.TxtMoneda36.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda36.TabIndex = 10
        Me.TxtMoneda36.Text = "TxtMoneda36"
        Me.TxtMoneda36.TxtMonedaBase = "0"
        Me.TxtMoneda36.TxtMonedaDecimales = ""
        '
        'TxtMoneda34
        '
        Me.TxtMoneda34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda34.Location = New System.Drawing.Point(179, 104)
        Me.TxtMoneda34.Name = "TxtMoneda34"
        Me.TxtMoneda34.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda34.TabIndex = 7
        Me.TxtMoneda34.Text = "TxtMoneda34"
        Me.TxtMoneda34.TxtMonedaBase = "0"
        Me.TxtMoneda34.TxtMonedaDecimales = ""
        '
        'TxtMoneda33
        '
        Me.TxtMoneda33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda33.Location = New System.Drawing.Point(179, 80)
        Me.TxtMoneda33.Name = "TxtMoneda33"
        Me.TxtMoneda33.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda33.TabIndex = 4
        Me.TxtMoneda33.Text = "TxtMoneda33"
        Me.TxtMoneda33.TxtMonedaBase = "0"
        Me.TxtMoneda33.TxtMonedaDecimales = ""
        '
        'TxtMoneda32
        '
        Me.TxtMoneda32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda32.Location = New System.Drawing.Point(179, 54)
        Me.TxtMoneda32.Name = "TxtMoneda32"
        Me.TxtMoneda32.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda32.TabIndex = 1
        Me.TxtMoneda32.Text = "TxtMoneda32"
        Me.TxtMoneda32.TxtMonedaBase = "0"
        Me.TxtMoneda32.TxtMonedaDecimales = ""
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda17.Location = New System.Drawing.Point(93, 54)
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda17.TabIndex = 0
        Me.TxtMoneda17.Text = "TxtMoneda17"
        Me.TxtMoneda17.TxtMonedaBase = "0"
        Me.TxtMoneda17.TxtMonedaDecimales = ""
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Location = New System.Drawing.Point(5, 179)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(80, 23)
        Me.Label70.TabIndex = 545
        Me.Label70.Text = "Leche"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Location = New System.Drawing.Point(5, 205)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(80, 23)
        Me.Label68.TabIndex = 539
        Me.Label68.Text = "Chocolate"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Location = New System.Drawing.Point(5, 154)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(80, 23)
        Me.Label67.TabIndex = 538
        Me.Label67.Text = "Capuchino"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Location = New System.Drawing.Point(5, 127)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(80, 23)
        Me.Label66.TabIndex = 537
        Me.Label66.Text = "Cafe C/L"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Location = New System.Drawing.Point(5, 101)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(80, 23)
        Me.Label65.TabIndex = 536
        Me.Label65.Text = "Cortado"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Location = New System.Drawing.Point(5, 77)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(80, 23)
        Me.Label64.TabIndex = 535
        Me.Label64.Text = "Largo"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(5, 51)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(80, 23)
        Me.Label63.TabIndex = 534
        Me.Label63.Text = "Cafe Corto"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Location = New System.Drawing.Point(899, 23)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(168, 20)
        Me.Label62.TabIndex = 533
        Me.Label62.Text = "Grano"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Location = New System.Drawing.Point(93, 22)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(166, 23)
        Me.Label59.TabIndex = 531
        Me.Label59.Text = "Nescafe"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Location = New System.Drawing.Point(502, 23)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(168, 20)
        Me.Label61.TabIndex = 532
        Me.Label61.Text = "Belen"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtMoneda54
        '
        Me.TxtMoneda54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda54.Location = New System.Drawing.Point(987, 80)
        Me.TxtMoneda54.Name = "TxtMoneda54"
        Me.TxtMoneda54.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda54.TabIndex = 52
        Me.TxtMoneda54.Text = "TxtMoneda54"
        Me.TxtMoneda54.TxtMonedaBase = "0"
        Me.TxtMoneda54.TxtMonedaDecimales = ""
        '
        'TxtMoneda55
        '
        Me.TxtMoneda55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda55.Location = New System.Drawing.Point(987, 104)
        Me.TxtMoneda55.Name = "TxtMoneda55"
        Me.TxtMoneda55.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda55.TabIndex = 55
        Me.TxtMoneda55.Text = "TxtMoneda55"
        Me.TxtMoneda55.TxtMonedaBase = "0"
        Me.TxtMoneda55.TxtMonedaDecimales = ""
        '
        'TxtMoneda56
        '
        Me.TxtMoneda56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda56.Location = New System.Drawing.Point(987, 130)
        Me.TxtMoneda56.Name = "TxtMoneda56"
        Me.TxtMoneda56.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda56.TabIndex = 58
        Me.TxtMoneda56.Text = "TxtMoneda56"
        Me.TxtMoneda56.TxtMonedaBase = "0"
        Me.TxtMoneda56.TxtMonedaDecimales = ""
        '
        'TxtMoneda57
        '
        Me.TxtMoneda57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda57.Location = New System.Drawing.Point(987, 156)
        Me.TxtMoneda57.Name = "TxtMoneda57"
        Me.TxtMoneda57.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda57.TabIndex = 61
        Me.TxtMoneda57.Text = "TxtMoneda57"
        Me.TxtMoneda57.TxtMonedaBase = "0"
        Me.TxtMoneda57.TxtMonedaDecimales = ""
        '
        'TxtMoneda58
        '
        Me.TxtMoneda58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda58.Location = New System.Drawing.Point(987, 182)
        Me.TxtMoneda58.Name = "TxtMoneda58"
        Me.TxtMoneda58.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda58.TabIndex = 64
        Me.TxtMoneda58.Text = "TxtMoneda58"
        Me.TxtMoneda58.TxtMonedaBase = "0"
        Me.TxtMoneda58.TxtMonedaDecimales = ""
        '
        'TxtMoneda59
        '
        Me.TxtMoneda59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda59.Location = New System.Drawing.Point(987, 208)
        Me.TxtMoneda59.Name = "TxtMoneda59"
        Me.TxtMoneda59.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda59.TabIndex = 67
        Me.TxtMoneda59.Text = "TxtMoneda59"
        Me.TxtMoneda59.TxtMonedaBase = "0"
        Me.TxtMoneda59.TxtMonedaDecimales = ""
        '
        'TxtMoneda60
        '
        Me.TxtMoneda60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda60.Location = New System.Drawing.Point(987, 234)
        Me.TxtMoneda60.Name = "TxtMoneda60"
        Me.TxtMoneda60.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda60.TabIndex = 70
        Me.TxtMoneda60.Text = "TxtMoneda60"
        Me.TxtMoneda60.TxtMonedaBase = "0"
        Me.TxtMoneda60.TxtMonedaDecimales = ""
        '
        'TxtMoneda53
        '
        Me.TxtMoneda53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda53.Location = New System.Drawing.Point(987, 54)
        Me.TxtMoneda53.Name = "TxtMoneda53"
        Me.TxtMoneda53.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda53.TabIndex = 49
        Me.TxtMoneda53.Text = "TxtMoneda53"
        Me.TxtMoneda53.TxtMonedaBase = "0"
        Me.TxtMoneda53.TxtMonedaDecimales = ""
        '
        'TxtMoneda66
        '
        Me.TxtMoneda66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda66.Location = New System.Drawing.Point(203, 340)
        Me.TxtMoneda66.Name = "TxtMoneda66"
        Me.TxtMoneda66.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda66.TabIndex = 72
        Me.TxtMoneda66.Text = "TxtMoneda66"
        Me.TxtMoneda66.TxtMonedaBase = "0"
        Me.TxtMoneda66.TxtMonedaDecimales = ""
        '
        'TxtMoneda67
        '
        Me.TxtMoneda67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda67.Location = New System.Drawing.Point(536, 370)
        Me.TxtMoneda67.Name = "TxtMoneda67"
        Me.TxtMoneda67.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda67.TabIndex = 80
        Me.TxtMoneda67.Text = "TxtMoneda67"
        Me.TxtMoneda67.TxtMonedaBase = "0"
        Me.TxtMoneda67.TxtMonedaDecimales = ""
        '
        'TxtMoneda68
        '
        Me.TxtMoneda68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda68.Location = New System.Drawing.Point(858, 340)
        Me.TxtMoneda68.Name = "TxtMoneda68"
        Me.TxtMoneda68.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda68.TabIndex = 76
        Me.TxtMoneda68.Text = "TxtMoneda68"
        Me.TxtMoneda68.TxtMonedaBase = "0"
        Me.TxtMoneda68.TxtMonedaDecimales = ""
        '
        'TxtMoneda69
        '
        Me.TxtMoneda69.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda69.Location = New System.Drawing.Point(858, 370)
        Me.TxtMoneda69.Name = "TxtMoneda69"
        Me.TxtMoneda69.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda69.TabIndex = 82
        Me.TxtMoneda69.Text = "TxtMoneda69"
        Me.TxtMoneda69.TxtMonedaBase = "0"
        Me.TxtMoneda69.TxtMonedaDecimales = ""
        '
        'Label131
        '
        Me.Label131.BackColor = System.Drawing.Color.Transparent
        Me.Label131.Location = New System.Drawing.Point(286, 315)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(146, 23)
        Me.Label131.TabIndex = 652
        Me.Label131.Text = "Precio Unitario"
        Me.Label131.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label132
        '
        Me.Label132.BackColor = System.Drawing.Color.Transparent
        Me.Label132.Location = New System.Drawing.Point(619, 315)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(146, 23)
        Me.Label132.TabIndex = 653
        Me.Label132.Text = "Precio Unitario"
        Me.Label132.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label133
        '
        Me.Label133.BackColor = System.Drawing.Color.Transparent
        Me.Label133.Location = New System.Drawing.Point(941, 315)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(146, 23)
        Me.Label133.TabIndex = 654
        Me.Label133.Text = "Precio Unitario"
        Me.Label133.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Location = New System.Drawing.Point(664, 48)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(72, 20)
        Me.Label58.TabIndex = 535
        Me.Label58.Text = "Minimio :"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Location = New System.Drawing.Point(414, 48)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(244, 20)
        Me.Label57.TabIndex = 532
        Me.Label57.Text = "Label57"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(744, 48)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(211, 20)
        Me.Label56.TabIndex = 531
        Me.Label56.Text = "Label56"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(48, 535)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(104, 20)
        Me.Label53.TabIndex = 516
        Me.Label53.Text = "Recordatorio"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(560, 24)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(397, 23)
        Me.Label31.TabIndex = 514
        Me.Label31.Text = "Label31"
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(1306, 556)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 487
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 496
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(452, 74)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 20)
        Me.Label32.TabIndex = 482
        Me.Label32.Text = "Sucursal"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox27
        '
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox27.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox27.Location = New System.Drawing.Point(88, 48)
        Me.TextBox27.MaxLength = 5
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(96, 20)
        Me.TextBox27.TabIndex = 13
        Me.TextBox27.Text = "TEXTBOX27"
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(192, 48)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(216, 20)
        Me.Label54.TabIndex = 530
        Me.Label54.Text = "Label54"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Location = New System.Drawing.Point(16, 48)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(64, 20)
        Me.Label55.TabIndex = 529
        Me.Label55.Text = "Zona"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label88
        '
        Me.Label88.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Location = New System.Drawing.Point(64, 443)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(88, 20)
        Me.Label88.TabIndex = 585
        Me.Label88.Text = "Importe"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda51
        '
        Me.TxtMoneda51.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.TxtMoneda51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda51.Location = New System.Drawing.Point(160, 443)
        Me.TxtMoneda51.Name = "TxtMoneda51"
        Me.TxtMoneda51.Size = New System.Drawing.Size(128, 20)
        Me.TxtMoneda51.TabIndex = 10
        Me.TxtMoneda51.Text = "TxtMoneda51"
        Me.TxtMoneda51.TxtMonedaBase = "0"
        Me.TxtMoneda51.TxtMonedaDecimales = ""
        '
        'GroupBox13
        '
        Me.GroupBox13.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.GroupBox13.Controls.Add(Me.RadioButton8)
        Me.GroupBox13.Controls.Add(Me.RadioButton7)
        Me.GroupBox13.Location = New System.Drawing.Point(32, 490)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(139, 41)
        Me.GroupBox13.TabIndex = 14
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Horario"
        '
        'RadioButton8
        '
        Me.RadioButton8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton8.Location = New System.Drawing.Point(72, 13)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(60, 25)
        Me.RadioButton8.TabIndex = 1
        Me.RadioButton8.Text = "PM"
        '
        'RadioButton7
        '
        Me.RadioButton7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton7.Location = New System.Drawing.Point(6, 13)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(60, 25)
        Me.RadioButton7.TabIndex = 0
        Me.RadioButton7.Text = "AM"
        '
        'TextBox46
        '
        Me.TextBox46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox46.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox46.Location = New System.Drawing.Point(333, 115)
        Me.TextBox46.MaxLength = 10
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(96, 20)
        Me.TextBox46.TabIndex = 5
        Me.TextBox46.Text = "TEXTBOX46"
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda24.Location = New System.Drawing.Point(0, 0)
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda24.TabIndex = 0
        Me.TxtMoneda24.TxtMonedaBase = "0"
        Me.TxtMoneda24.TxtMonedaDecimales = Nothing
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label48)
        Me.Panel1.Controls.Add(Me.TextBox26)
        Me.Panel1.Controls.Add(Me.TxtMoneda16)
        Me.Panel1.Controls.Add(Me.NumericUpDown1)
        Me.Panel1.Controls.Add(Me.TxtMoneda14)
        Me.Panel1.Controls.Add(Me.TxtMoneda13)
        Me.Panel1.Controls.Add(Me.btCancelar)
        Me.Panel1.Controls.Add(Me.btAceptar)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.TextBox25)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.TextBox22)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.textfocus2)
        Me.Panel1.Controls.Add(Me.DgCuotas)
        Me.Panel1.Location = New System.Drawing.Point(312, 208)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(328, 256)
        Me.Panel1.TabIndex = 446
        Me.Panel1.Visible = False
        '
        'Label48
        '
        Me.Label48.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label48.Location = New System.Drawing.Point(168, 8)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(80, 23)
        Me.Label48.TabIndex = 466
        Me.Label48.Text = "Vence cada"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox26
        '
        Me.TextBox26.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox26.Location = New System.Drawing.Point(256, 8)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(56, 20)
        Me.TextBox26.TabIndex = 465
        Me.TextBox26.Text = "TextBox26"
        '
        'TxtMoneda16
        '
        Me.TxtMoneda16.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda16.Location = New System.Drawing.Point(11, 88)
        Me.TxtMoneda16.Name = "TxtMoneda16"
        Me.TxtMoneda16.ReadOnly = True
        Me.TxtMoneda16.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda16.TabIndex = 464
        Me.TxtMoneda16.Text = "TxtMoneda16"
        Me.TxtMoneda16.TxtMonedaBase = "0"
        Me.TxtMoneda16.TxtMonedaDecimales = Nothing
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NumericUpDown1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumericUpDown1.Location = New System.Drawing.Point(120, 8)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown1.TabIndex = 463
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.Location = New System.Drawing.Point(98, 192)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.ReadOnly = True
        Me.TxtMoneda14.Size = New System.Drawing.Size(120, 20)
        Me.TxtMoneda14.TabIndex = 461
        Me.TxtMoneda14.Text = "TxtMoneda14"
        Me.TxtMoneda14.TxtMonedaBase = "0"
        Me.TxtMoneda14.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda13.Location = New System.Drawing.Point(98, 88)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(120, 20)
        Me.TxtMoneda13.TabIndex = 460
        Me.TxtMoneda13.Text = "TxtMoneda13"
        Me.TxtMoneda13.TxtMonedaBase = "0"
        Me.TxtMoneda13.TxtMonedaDecimales = Nothing
        '
        'btCancelar
        '
        Me.btCancelar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btCancelar.Location = New System.Drawing.Point(162, 224)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btCancelar.TabIndex = 15
        Me.btCancelar.Text = "Cancelar"
        '
        'btAceptar
        '
        Me.btAceptar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btAceptar.Location = New System.Drawing.Point(90, 224)
        Me.btAceptar.Name = "btAceptar"
        Me.btAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btAceptar.TabIndex = 14
        Me.btAceptar.Text = "Aceptar"
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label27.Location = New System.Drawing.Point(16, 192)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(72, 23)
        Me.Label27.TabIndex = 12
        Me.Label27.Text = "total"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label26.Location = New System.Drawing.Point(217, 64)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(87, 23)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "vencimiento"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    End Sub


#End Region

End Class
End Namespace
