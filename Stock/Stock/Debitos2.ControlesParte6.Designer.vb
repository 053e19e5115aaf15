Namespace Stock
Partial Class Debitos2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        '
        'TxtMoneda134
        '
        Me.TxtMoneda134.Text = "TxtMoneda134"
        Me.TxtMoneda134.TxtMonedaBase = "0"
        Me.TxtMoneda134.TxtMonedaDecimales = ""
        '
        'TxtMoneda135
        '
        Me.TxtMoneda135.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda135.Location = New System.Drawing.Point(676, 208)
        Me.TxtMoneda135.Name = "TxtMoneda135"
        Me.TxtMoneda135.Size = New System.Drawing.Size(58, 20)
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
        Me.TxtMoneda136.Size = New System.Drawing.Size(58, 20)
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
        Me.TxtMoneda70.Size = New System.Drawing.Size(58, 20)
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
        Me.TxtMoneda71.Size = New System.Drawing.Size(58, 20)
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
        Me.TxtMoneda72.Size = New System.Drawing.Size(58, 20)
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
        Me.TxtMoneda73.Size = New System.Drawing.Size(58, 20)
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
        Me.TxtMoneda74.Size = New System.Drawing.Size(58, 20)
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
        Me.TxtMoneda75.Size = New System.Drawing.Size(58, 20)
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
        Me.TxtMoneda76.Size = New System.Drawing.Size(58, 20)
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
        Me.TxtMoneda77.Size = New System.Drawing.Size(58, 20)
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
        'TextBox28
        '
        Me.TextBox28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.TextBox28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox28.Location = New System.Drawing.Point(604, 596)
        Me.TextBox28.MaxLength = 10
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(96, 20)
        Me.TextBox28.TabIndex = 19
        Me.TextBox28.Text = "TextBox28"
        Me.TextBox28.Visible = false
        '
        'Label89
        '
        Me.Label89.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Location = New System.Drawing.Point(453, 572)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(144, 23)
        Me.Label89.TabIndex = 603
        Me.Label89.Text = "Fecha Vencimiento"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox30
        '
        Me.TextBox30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox30.Location = New System.Drawing.Point(1061, 120)
        Me.TextBox30.MaxLength = 0
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(32, 20)
        Me.TextBox30.TabIndex = 8
        Me.TextBox30.Text = "TextBox30"
        '
        'Label91
        '
        Me.Label91.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Location = New System.Drawing.Point(836, 572)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(64, 20)
        Me.Label91.TabIndex = 606
        Me.Label91.Text = "Cobrador"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label90
        '
        Me.Label90.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Location = New System.Drawing.Point(1012, 572)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(271, 20)
        Me.Label90.TabIndex = 607
        Me.Label90.Text = "Label90"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox31
        '
        Me.TextBox31.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox31.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox31.Location = New System.Drawing.Point(908, 572)
        Me.TextBox31.MaxLength = 5
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(96, 20)
        Me.TextBox31.TabIndex = 13
        Me.TextBox31.Text = "TEXTBOX31"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdAnular)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(1246, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 203)
        Me.Panel2.TabIndex = 20
        '
        'TxtMoneda52
        '
        Me.TxtMoneda52.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda52.Location = New System.Drawing.Point(160, 596)
        Me.TxtMoneda52.Name = "TxtMoneda52"
        Me.TxtMoneda52.ReadOnly = true
        Me.TxtMoneda52.Size = New System.Drawing.Size(128, 20)
        Me.TxtMoneda52.TabIndex = 11
        Me.TxtMoneda52.Text = "TxtMoneda52"
        Me.TxtMoneda52.TxtMonedaBase = "0"
        Me.TxtMoneda52.TxtMonedaDecimales = ""
        '
        'Label71
        '
        Me.Label71.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Location = New System.Drawing.Point(64, 596)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(88, 20)
        Me.Label71.TabIndex = 610
        Me.Label71.Text = "Iva"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label115
        '
        Me.Label115.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Label115.BackColor = System.Drawing.Color.Transparent
        Me.Label115.Location = New System.Drawing.Point(276, 628)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(88, 20)
        Me.Label115.TabIndex = 613
        Me.Label115.Text = "Llamar Antes"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox35
        '
        Me.TextBox35.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.TextBox35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox35.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox35.Location = New System.Drawing.Point(367, 630)
        Me.TextBox35.MaxLength = 5
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(41, 20)
        Me.TextBox35.TabIndex = 15
        Me.TextBox35.Text = "TEXTBOX35"
        '
        'Label117
        '
        Me.Label117.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label117.BackColor = System.Drawing.Color.Transparent
        Me.Label117.Location = New System.Drawing.Point(625, 628)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(88, 20)
        Me.Label117.TabIndex = 617
        Me.Label117.Text = "Hasta"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox37
        '
        Me.TextBox37.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox37.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox37.Location = New System.Drawing.Point(718, 630)
        Me.TextBox37.MaxLength = 5
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(41, 20)
        Me.TextBox37.TabIndex = 17
        Me.TextBox37.Text = "TEXTBOX37"
        '
        'Label118
        '
        Me.Label118.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label118.BackColor = System.Drawing.Color.Transparent
        Me.Label118.Location = New System.Drawing.Point(917, 627)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(136, 20)
        Me.Label118.TabIndex = 619
        Me.Label118.Text = "Hora de Cobranza"
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox38
        '
        Me.TextBox38.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox38.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox38.Location = New System.Drawing.Point(1057, 629)
        Me.TextBox38.MaxLength = 5
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(41, 20)
        Me.TextBox38.TabIndex = 18
        Me.TextBox38.Text = "TEXTBOX38"
        '
        'Label119
        '
        Me.Label119.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label119.BackColor = System.Drawing.Color.Transparent
        Me.Label119.Location = New System.Drawing.Point(1104, 627)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(10, 20)
        Me.Label119.TabIndex = 621
        Me.Label119.Text = "a"
        Me.Label119.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox39
        '
        Me.TextBox39.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox39.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox39.Location = New System.Drawing.Point(1117, 629)
        Me.TextBox39.MaxLength = 5
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(41, 20)
        Me.TextBox39.TabIndex = 19
        Me.TextBox39.Text = "TEXTBOX39"
        '
        'GroupBox14
        '
        Me.GroupBox14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Controls.Add(Me.RadioButton9)
        Me.GroupBox14.Controls.Add(Me.RadioButton10)
        Me.GroupBox14.Location = New System.Drawing.Point(1137, 8)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(103, 40)
        Me.GroupBox14.TabIndex = 12
        Me.GroupBox14.TabStop = false
        Me.GroupBox14.Text = "Exento"
        '
        'RadioButton9
        '
        Me.RadioButton9.Location = New System.Drawing.Point(60, 17)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(61, 16)
        Me.RadioButton9.TabIndex = 1
        Me.RadioButton9.Text = "No"
        '
        'RadioButton10
        '
        Me.RadioButton10.Location = New System.Drawing.Point(16, 16)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(45, 16)
        Me.RadioButton10.TabIndex = 0
        Me.RadioButton10.Text = "Si"
        '
        'Label116
        '
        Me.Label116.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label116.BackColor = System.Drawing.Color.Transparent
        Me.Label116.Location = New System.Drawing.Point(531, 628)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(88, 20)
        Me.Label116.TabIndex = 615
        Me.Label116.Text = "Desde"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox36
        '
        Me.TextBox36.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox36.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox36.Location = New System.Drawing.Point(625, 630)
        Me.TextBox36.MaxLength = 5
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(41, 20)
        Me.TextBox36.TabIndex = 16
        Me.TextBox36.Text = "TEXTBOX36"
        '
        'Label140
        '
        Me.Label140.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label140.BackColor = System.Drawing.Color.Transparent
        Me.Label140.Location = New System.Drawing.Point(632, 72)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(323, 20)
        Me.Label140.TabIndex = 624
        Me.Label140.Text = "Label140"
        Me.Label140.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox44
        '
        Me.TextBox44.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox44.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox44.Location = New System.Drawing.Point(530, 72)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(96, 20)
        Me.TextBox44.TabIndex = 2
        Me.TextBox44.Text = "TEXTBOX44"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(52, 143)
        Me.TextBox1.Multiline = true
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "TextBox1"
        '
        'Label149
        '
        Me.Label149.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label149.BackColor = System.Drawing.Color.Transparent
        Me.Label149.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label149.Location = New System.Drawing.Point(333, 114)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(111, 26)
        Me.Label149.TabIndex = 15
        Me.Label149.Text = "Timbrado"
        Me.Label149.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox45
        '
        Me.TextBox45.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox45.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox45.Location = New System.Drawing.Point(450, 120)
        Me.TextBox45.MaxLength = 10
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(96, 20)
        Me.TextBox45.TabIndex = 5
        Me.TextBox45.Text = "TEXTBOX45"
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.rbDeposito)
        Me.GroupBox10.Controls.Add(Me.RadioButton5)
        Me.GroupBox10.Controls.Add(Me.RadioButton6)
        Me.GroupBox10.Location = New System.Drawing.Point(560, 103)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(287, 43)
        Me.GroupBox10.TabIndex = 6
        Me.GroupBox10.TabStop = false
        Me.GroupBox10.Text = "Forma de Pago"
        '
        'rbDeposito
        '
        Me.rbDeposito.Location = New System.Drawing.Point(163, 18)
        Me.rbDeposito.Name = "rbDeposito"
        Me.rbDeposito.Size = New System.Drawing.Size(75, 20)
        Me.rbDeposito.TabIndex = 3
        Me.rbDeposito.Text = "Deposito"
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(11, 19)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(76, 16)
        Me.RadioButton5.TabIndex = 0
        Me.RadioButton5.Text = "Efectivo"
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(92, 19)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(85, 16)
        Me.RadioButton6.TabIndex = 1
        Me.RadioButton6.Text = "Cheque"
        '
        'Fecha1
        '
        Me.Fecha1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(951, 121)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(104, 20)
        Me.Fecha1.TabIndex = 7
        Me.Fecha1.Text = "Fecha1"
        '
        'Fecha2
        '
        Me.Fecha2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(604, 572)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(104, 20)
        Me.Fecha2.TabIndex = 12
        Me.Fecha2.Text = "Fecha2"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.RadioButton2)
        Me.GroupBox4.Controls.Add(Me.RadioButton1)
        Me.GroupBox4.Controls.Add(Me.Label45)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(951, 56)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(216, 59)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = false
        Me.GroupBox4.Text = "Modalidad de Pago"
        '
        'RadioButton2
        '
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(119, 22)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(96, 24)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Crédito"
        '
        'RadioButton1
        '
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(17, 22)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(96, 24)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Contado"
        Me.RadioButton1.UseVisualStyleBackColor = true
        '
        'Label45
        '
        Me.Label45.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Location = New System.Drawing.Point(112, 35)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(24, 8)
        Me.Label45.TabIndex = 483
        Me.Label45.Text = "?"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
    End Sub

End Class
End Namespace
