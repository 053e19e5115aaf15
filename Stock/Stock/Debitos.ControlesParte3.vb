Imports LaMarvin.Windows.Forms
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'TxtMoneda50
        '
        Me.TxtMoneda50.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda50.TabIndex = 4
        Me.TxtMoneda50.Text = "TxtMoneda50"
        Me.TxtMoneda50.TxtMonedaBase = "0"
        Me.TxtMoneda50.TxtMonedaDecimales = ""
        '
        'TxtMoneda48
        '
        Me.TxtMoneda48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda48.Location = New System.Drawing.Point(692, 96)
        Me.TxtMoneda48.Name = "TxtMoneda48"
        Me.TxtMoneda48.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda48.TabIndex = 20
        Me.TxtMoneda48.Text = "TxtMoneda48"
        Me.TxtMoneda48.TxtMonedaBase = "0"
        Me.TxtMoneda48.TxtMonedaDecimales = ""
        '
        'TxtMoneda49
        '
        Me.TxtMoneda49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda49.Location = New System.Drawing.Point(774, 96)
        Me.TxtMoneda49.Name = "TxtMoneda49"
        Me.TxtMoneda49.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda49.TabIndex = 21
        Me.TxtMoneda49.Text = "TxtMoneda49"
        Me.TxtMoneda49.TxtMonedaBase = "0"
        Me.TxtMoneda49.TxtMonedaDecimales = ""
        '
        'TxtMoneda46
        '
        Me.TxtMoneda46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda46.Location = New System.Drawing.Point(534, 96)
        Me.TxtMoneda46.Name = "TxtMoneda46"
        Me.TxtMoneda46.Size = New System.Drawing.Size(74, 20)
        Me.TxtMoneda46.TabIndex = 17
        Me.TxtMoneda46.Text = "TxtMoneda46"
        Me.TxtMoneda46.TxtMonedaBase = "0"
        Me.TxtMoneda46.TxtMonedaDecimales = ""
        '
        'TxtMoneda47
        '
        Me.TxtMoneda47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda47.Location = New System.Drawing.Point(610, 96)
        Me.TxtMoneda47.Name = "TxtMoneda47"
        Me.TxtMoneda47.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda47.TabIndex = 19
        Me.TxtMoneda47.Text = "TxtMoneda47"
        Me.TxtMoneda47.TxtMonedaBase = "0"
        Me.TxtMoneda47.TxtMonedaDecimales = ""
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Location = New System.Drawing.Point(768, 24)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(64, 23)
        Me.Label79.TabIndex = 584
        Me.Label79.Text = "Cocido"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Location = New System.Drawing.Point(176, 232)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(72, 20)
        Me.Label77.TabIndex = 582
        Me.Label77.Text = "Vasos"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Location = New System.Drawing.Point(616, 200)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(64, 20)
        Me.Label76.TabIndex = 581
        Me.Label76.Text = "Palitos"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Location = New System.Drawing.Point(384, 200)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(64, 20)
        Me.Label75.TabIndex = 580
        Me.Label75.Text = "Azucar"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda62
        '
        Me.TxtMoneda62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda62.Location = New System.Drawing.Point(456, 200)
        Me.TxtMoneda62.Name = "TxtMoneda62"
        Me.TxtMoneda62.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda62.TabIndex = 30
        Me.TxtMoneda62.Text = "TxtMoneda62"
        Me.TxtMoneda62.TxtMonedaBase = "0"
        Me.TxtMoneda62.TxtMonedaDecimales = ""
        '
        'TxtMoneda39
        '
        Me.TxtMoneda39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda39.Location = New System.Drawing.Point(690, 48)
        Me.TxtMoneda39.Name = "TxtMoneda39"
        Me.TxtMoneda39.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda39.TabIndex = 12
        Me.TxtMoneda39.Text = "TxtMoneda39"
        Me.TxtMoneda39.TxtMonedaBase = "0"
        Me.TxtMoneda39.TxtMonedaDecimales = ""
        '
        'TxtMoneda40
        '
        Me.TxtMoneda40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda40.Location = New System.Drawing.Point(772, 48)
        Me.TxtMoneda40.Name = "TxtMoneda40"
        Me.TxtMoneda40.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda40.TabIndex = 13
        Me.TxtMoneda40.Text = "TxtMoneda40"
        Me.TxtMoneda40.TxtMonedaBase = "0"
        Me.TxtMoneda40.TxtMonedaDecimales = ""
        '
        'TxtMoneda41
        '
        Me.TxtMoneda41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda41.Location = New System.Drawing.Point(104, 96)
        Me.TxtMoneda41.Name = "TxtMoneda41"
        Me.TxtMoneda41.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda41.TabIndex = 2
        Me.TxtMoneda41.Text = "TxtMoneda41"
        Me.TxtMoneda41.TxtMonedaBase = "0"
        Me.TxtMoneda41.TxtMonedaDecimales = ""
        '
        'TxtMoneda42
        '
        Me.TxtMoneda42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda42.Location = New System.Drawing.Point(192, 96)
        Me.TxtMoneda42.Name = "TxtMoneda42"
        Me.TxtMoneda42.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda42.TabIndex = 3
        Me.TxtMoneda42.Text = "TxtMoneda42"
        Me.TxtMoneda42.TxtMonedaBase = "0"
        Me.TxtMoneda42.TxtMonedaDecimales = ""
        '
        'TxtMoneda43
        '
        Me.TxtMoneda43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda43.Location = New System.Drawing.Point(292, 96)
        Me.TxtMoneda43.Name = "TxtMoneda43"
        Me.TxtMoneda43.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda43.TabIndex = 14
        Me.TxtMoneda43.Text = "TxtMoneda43"
        Me.TxtMoneda43.TxtMonedaBase = "0"
        Me.TxtMoneda43.TxtMonedaDecimales = ""
        '
        'TxtMoneda44
        '
        Me.TxtMoneda44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda44.Location = New System.Drawing.Point(374, 96)
        Me.TxtMoneda44.Name = "TxtMoneda44"
        Me.TxtMoneda44.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda44.TabIndex = 15
        Me.TxtMoneda44.Text = "TxtMoneda44"
        Me.TxtMoneda44.TxtMonedaBase = "0"
        Me.TxtMoneda44.TxtMonedaDecimales = ""
        '
        'TxtMoneda45
        '
        Me.TxtMoneda45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda45.Location = New System.Drawing.Point(456, 96)
        Me.TxtMoneda45.Name = "TxtMoneda45"
        Me.TxtMoneda45.Size = New System.Drawing.Size(76, 20)
        Me.TxtMoneda45.TabIndex = 16
        Me.TxtMoneda45.Text = "TxtMoneda45"
        Me.TxtMoneda45.TxtMonedaBase = "0"
        Me.TxtMoneda45.TxtMonedaDecimales = ""
        '
        'TxtMoneda38
        '
        Me.TxtMoneda38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda38.Location = New System.Drawing.Point(608, 48)
        Me.TxtMoneda38.Name = "TxtMoneda38"
        Me.TxtMoneda38.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda38.TabIndex = 11
        Me.TxtMoneda38.Text = "TxtMoneda38"
        Me.TxtMoneda38.TxtMonedaBase = "0"
        Me.TxtMoneda38.TxtMonedaDecimales = ""
        '
        'TxtMoneda37
        '
        Me.TxtMoneda37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda37.Location = New System.Drawing.Point(532, 48)
        Me.TxtMoneda37.Name = "TxtMoneda37"
        Me.TxtMoneda37.Size = New System.Drawing.Size(74, 20)
        Me.TxtMoneda37.TabIndex = 10
        Me.TxtMoneda37.Text = "TxtMoneda37"
        Me.TxtMoneda37.TxtMonedaBase = "0"
        Me.TxtMoneda37.TxtMonedaDecimales = ""
        '
        'TxtMoneda36
        '
        Me.TxtMoneda36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda36.Location = New System.Drawing.Point(454, 48)
        Me.TxtMoneda36.Name = "TxtMoneda36"
        Me.TxtMoneda36.Size = New System.Drawing.Size(76, 20)
        Me.TxtMoneda36.TabIndex = 9
        Me.TxtMoneda36.Text = "TxtMoneda36"
        Me.TxtMoneda36.TxtMonedaBase = "0"
        Me.TxtMoneda36.TxtMonedaDecimales = ""
        '
        'TxtMoneda34
        '
        Me.TxtMoneda34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda34.Location = New System.Drawing.Point(374, 48)
        Me.TxtMoneda34.Name = "TxtMoneda34"
        Me.TxtMoneda34.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda34.TabIndex = 8
        Me.TxtMoneda34.Text = "TxtMoneda34"
        Me.TxtMoneda34.TxtMonedaBase = "0"
        Me.TxtMoneda34.TxtMonedaDecimales = ""
        '
        'TxtMoneda33
        '
        Me.TxtMoneda33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda33.Location = New System.Drawing.Point(292, 48)
        Me.TxtMoneda33.Name = "TxtMoneda33"
        Me.TxtMoneda33.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda33.TabIndex = 6
        Me.TxtMoneda33.Text = "TxtMoneda33"
        Me.TxtMoneda33.TxtMonedaBase = "0"
        Me.TxtMoneda33.TxtMonedaDecimales = ""
        '
        'TxtMoneda32
        '
        Me.TxtMoneda32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda32.Location = New System.Drawing.Point(192, 48)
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
        Me.TxtMoneda17.Location = New System.Drawing.Point(104, 48)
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
        Me.Label70.Location = New System.Drawing.Point(600, 24)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(64, 23)
        Me.Label70.TabIndex = 545
        Me.Label70.Text = "Leche"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Location = New System.Drawing.Point(120, 200)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(112, 20)
        Me.Label69.TabIndex = 540
        Me.Label69.Text = "Grano Completo"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Location = New System.Drawing.Point(680, 24)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(80, 23)
        Me.Label68.TabIndex = 539
        Me.Label68.Text = "Chocolate"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Location = New System.Drawing.Point(504, 24)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(88, 23)
        Me.Label67.TabIndex = 538
        Me.Label67.Text = "Capuchino"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Location = New System.Drawing.Point(432, 24)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(64, 23)
        Me.Label66.TabIndex = 537
        Me.Label66.Text = "Cafe C/L"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Location = New System.Drawing.Point(352, 24)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(64, 23)
        Me.Label65.TabIndex = 536
        Me.Label65.Text = "Cortado"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Location = New System.Drawing.Point(264, 24)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(64, 23)
        Me.Label64.TabIndex = 535
        Me.Label64.Text = "Largo"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(136, 24)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(104, 23)
        Me.Label63.TabIndex = 534
        Me.Label63.Text = "Cafe Corto"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Location = New System.Drawing.Point(32, 144)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(64, 20)
        Me.Label62.TabIndex = 533
        Me.Label62.Text = "Grano"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Location = New System.Drawing.Point(32, 48)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(64, 23)
        Me.Label59.TabIndex = 531
        Me.Label59.Text = "Nescafe"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Location = New System.Drawing.Point(32, 96)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(64, 20)
        Me.Label61.TabIndex = 532
        Me.Label61.Text = "Belen"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda54
        '
        Me.TxtMoneda54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda54.Location = New System.Drawing.Point(292, 144)
        Me.TxtMoneda54.Name = "TxtMoneda54"
        Me.TxtMoneda54.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda54.TabIndex = 22
        Me.TxtMoneda54.Text = "TxtMoneda54"
        Me.TxtMoneda54.TxtMonedaBase = "0"
        Me.TxtMoneda54.TxtMonedaDecimales = ""
        '
        'TxtMoneda55
        '
        Me.TxtMoneda55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda55.Location = New System.Drawing.Point(374, 144)
        Me.TxtMoneda55.Name = "TxtMoneda55"
        Me.TxtMoneda55.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda55.TabIndex = 23
        Me.TxtMoneda55.Text = "TxtMoneda55"
        Me.TxtMoneda55.TxtMonedaBase = "0"
        Me.TxtMoneda55.TxtMonedaDecimales = ""
        '
        'TxtMoneda56
        '
        Me.TxtMoneda56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda56.Location = New System.Drawing.Point(456, 144)
        Me.TxtMoneda56.Name = "TxtMoneda56"
        Me.TxtMoneda56.Size = New System.Drawing.Size(76, 20)
        Me.TxtMoneda56.TabIndex = 24
        Me.TxtMoneda56.Text = "TxtMoneda56"
        Me.TxtMoneda56.TxtMonedaBase = "0"
        Me.TxtMoneda56.TxtMonedaDecimales = ""
        '
        'TxtMoneda57
        '
        Me.TxtMoneda57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda57.Location = New System.Drawing.Point(534, 144)
        Me.TxtMoneda57.Name = "TxtMoneda57"
        Me.TxtMoneda57.Size = New System.Drawing.Size(74, 20)
        Me.TxtMoneda57.TabIndex = 25
        Me.TxtMoneda57.Text = "TxtMoneda57"
        Me.TxtMoneda57.TxtMonedaBase = "0"
        Me.TxtMoneda57.TxtMonedaDecimales = ""
        '
        'TxtMoneda58
        '
        Me.TxtMoneda58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda58.Location = New System.Drawing.Point(610, 144)
        Me.TxtMoneda58.Name = "TxtMoneda58"
        Me.TxtMoneda58.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda58.TabIndex = 26
        Me.TxtMoneda58.Text = "TxtMoneda58"
        Me.TxtMoneda58.TxtMonedaBase = "0"
        Me.TxtMoneda58.TxtMonedaDecimales = ""
        '
        'TxtMoneda59
        '
        Me.TxtMoneda59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda59.Location = New System.Drawing.Point(692, 144)
        Me.TxtMoneda59.Name = "TxtMoneda59"
        Me.TxtMoneda59.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda59.TabIndex = 27
        Me.TxtMoneda59.Text = "TxtMoneda59"
        Me.TxtMoneda59.TxtMonedaBase = "0"
        Me.TxtMoneda59.TxtMonedaDecimales = ""
        '
        'TxtMoneda60
        '
        Me.TxtMoneda60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda60.Location = New System.Drawing.Point(774, 144)
        Me.TxtMoneda60.Name = "TxtMoneda60"
        Me.TxtMoneda60.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda60.TabIndex = 28
        Me.TxtMoneda60.Text = "TxtMoneda60"
        Me.TxtMoneda60.TxtMonedaBase = "0"
        Me.TxtMoneda60.TxtMonedaDecimales = ""
        '
        'TxtMoneda61
        '
        Me.TxtMoneda61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda61.Location = New System.Drawing.Point(240, 200)
        Me.TxtMoneda61.Name = "TxtMoneda61"
        Me.TxtMoneda61.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda61.TabIndex = 29
        Me.TxtMoneda61.Text = "TxtMoneda61"
        Me.TxtMoneda61.TxtMonedaBase = "0"
        Me.TxtMoneda61.TxtMonedaDecimales = ""
        '
        'TxtMoneda53
        '
        Me.TxtMoneda53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda53.Location = New System.Drawing.Point(192, 144)
        Me.TxtMoneda53.Name = "TxtMoneda53"
        Me.TxtMoneda53.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda53.TabIndex = 5
        Me.TxtMoneda53.Text = "TxtMoneda53"
        Me.TxtMoneda53.TxtMonedaBase = "0"
        Me.TxtMoneda53.TxtMonedaDecimales = ""
        '
        'TxtMoneda66
        '
        Me.TxtMoneda66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda66.Location = New System.Drawing.Point(688, 200)
        Me.TxtMoneda66.Name = "TxtMoneda66"
        Me.TxtMoneda66.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda66.TabIndex = 31
        Me.TxtMoneda66.Text = "TxtMoneda66"
        Me.TxtMoneda66.TxtMonedaBase = "0"
        Me.TxtMoneda66.TxtMonedaDecimales = ""
        '
        'TxtMoneda67
        '
        Me.TxtMoneda67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda67.Location = New System.Drawing.Point(256, 232)
        Me.TxtMoneda67.Name = "TxtMoneda67"
        Me.TxtMoneda67.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda67.TabIndex = 32
        Me.TxtMoneda67.Text = "TxtMoneda67"
        Me.TxtMoneda67.TxtMonedaBase = "0"
        Me.TxtMoneda67.TxtMonedaDecimales = ""
        '
        'TxtMoneda68
        '
        Me.TxtMoneda68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda68.Location = New System.Drawing.Point(456, 232)
        Me.TxtMoneda68.Name = "TxtMoneda68"
        Me.TxtMoneda68.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda68.TabIndex = 33
        Me.TxtMoneda68.Text = "TxtMoneda68"
        Me.TxtMoneda68.TxtMonedaBase = "0"
        Me.TxtMoneda68.TxtMonedaDecimales = ""
        '
        'TxtMoneda69
        '
        Me.TxtMoneda69.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda69.Location = New System.Drawing.Point(672, 232)
        Me.TxtMoneda69.Name = "TxtMoneda69"
        Me.TxtMoneda69.Size = New System.Drawing.Size(74, 20)
        Me.TxtMoneda69.TabIndex = 34
        Me.TxtMoneda69.Text = "TxtMoneda69"
        Me.TxtMoneda69.TxtMonedaBase = "0"
        Me.TxtMoneda69.TxtMonedaDecimales = ""
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Location = New System.Drawing.Point(648, 48)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(72, 20)
        Me.Label58.TabIndex = 535
        Me.Label58.Text = "Minimio :"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(520, 125)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(104, 16)
        Me.CheckBox2.TabIndex = 7
        Me.CheckBox2.Text = "Depositado"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.RadioButton6)
        Me.GroupBox10.Controls.Add(Me.RadioButton5)
        Me.GroupBox10.Location = New System.Drawing.Point(312, 109)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(200, 40)
        Me.GroupBox10.TabIndex = 6
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Forma de Pago"
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(104, 16)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton6.TabIndex = 1
        Me.RadioButton6.Text = "Cheque"
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(16, 16)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton5.TabIndex = 0
        Me.RadioButton5.Text = "Efectivo"
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Location = New System.Drawing.Point(400, 48)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(248, 20)
        Me.Label57.TabIndex = 532
        Me.Label57.Text = "Label57"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(720, 48)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(192, 20)
        Me.Label56.TabIndex = 531
        Me.Label56.Text = "Label56"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(30, 562)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(104, 20)
        Me.Label53.TabIndex = 516
        Me.Label53.Text = "Recordatorio"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox17
        '
        Me.TextBox17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox17.Location = New System.Drawing.Point(142, 562)
        Me.TextBox17.MaxLength = 80
        Me.TextBox17.Multiline = True
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.ReadOnly = True
        Me.TextBox17.Size = New System.Drawing.Size(762, 40)
        Me.TextBox17.TabIndex = 515
        Me.TextBox17.Text = "TEXTBOX17"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(560, 24)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(352, 23)
        Me.Label31.TabIndex = 514
        Me.Label31.Text = "Label31"
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(982, 689)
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
        'TextBox27
        '
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox27.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox27.Location = New System.Drawing.Point(88, 48)
        Me.TextBox27.MaxLength = 5
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(96, 20)
        Me.TextBox27.TabIndex = 1
        Me.TextBox27.Text = "TEXTBOX27"
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(192, 48)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(208, 20)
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
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Location = New System.Drawing.Point(70, 450)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(88, 20)
        Me.Label88.TabIndex = 585
        Me.Label88.Text = "Importe"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda51
        '
        Me.TxtMoneda51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda51.Location = New System.Drawing.Point(166, 450)
        Me.TxtMoneda51.Name = "TxtMoneda51"
        Me.TxtMoneda51.Size = New System.Drawing.Size(128, 20)
        Me.TxtMoneda51.TabIndex = 11
        Me.TxtMoneda51.Text = "TxtMoneda51"
        Me.TxtMoneda51.TxtMonedaBase = "0"
        Me.TxtMoneda51.TxtMonedaDecimales = ""
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.Label87)
        Me.GroupBox12.Controls.Add(Me.Label86)
        Me.GroupBox12.Controls.Add(Me.Label85)
        Me.GroupBox12.Controls.Add(Me.Label84)
        Me.GroupBox12.Controls.Add(Me.Label83)
        Me.GroupBox12.Controls.Add(Me.Label82)
        Me.GroupBox12.Controls.Add(Me.Label81)
        Me.GroupBox12.Controls.Add(Me.Label80)
        Me.GroupBox12.Controls.Add(Me.TxtMoneda70)
        Me.GroupBox12.Controls.Add(Me.TxtMoneda71)
        Me.GroupBox12.Controls.Add(Me.TxtMoneda73)
        Me.GroupBox12.Controls.Add(Me.TxtMoneda74)
        Me.GroupBox12.Controls.Add(Me.TxtMoneda75)
        Me.GroupBox12.Controls.Add(Me.TxtMoneda77)
        Me.GroupBox12.Controls.Add(Me.TxtMoneda72)
        Me.GroupBox12.Controls.Add(Me.TxtMoneda76)
        Me.GroupBox12.Location = New System.Drawing.Point(32, 600)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(898, 88)
        Me.GroupBox12.TabIndex = 537
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Gramos"
        Me.GroupBox12.Visible = False
        '
        'Label87
        '
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Location = New System.Drawing.Point(648, 16)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(88, 20)
        Me.Label87.TabIndex = 592
        Me.Label87.Text = "6) Azucar"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Location = New System.Drawing.Point(552, 16)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(88, 20)
        Me.Label86.TabIndex = 591
        Me.Label86.Text = "5) Cocido"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Location = New System.Drawing.Point(456, 16)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(88, 20)
        Me.Label85.TabIndex = 590
        Me.Label85.Text = "4) Leche"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Location = New System.Drawing.Point(360, 16)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(88, 20)
        Me.Label84.TabIndex = 589
        Me.Label84.Text = "3) Chocolate"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Location = New System.Drawing.Point(744, 16)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(88, 20)
        Me.Label83.TabIndex = 588
        Me.Label83.Text = "8) Edulcorante"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Location = New System.Drawing.Point(264, 16)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(88, 20)
        Me.Label82.TabIndex = 587
        Me.Label82.Text = "7) Belen"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Location = New System.Drawing.Point(168, 16)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(88, 20)
        Me.Label81.TabIndex = 586
        Me.Label81.Text = "2) Nescafe"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Location = New System.Drawing.Point(72, 16)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(88, 20)
        Me.Label80.TabIndex = 585
        Me.Label80.Text = "1) Cafe Grano"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda70
        '
        Me.TxtMoneda70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda70.Location = New System.Drawing.Point(112, 48)
        Me.TxtMoneda70.Name = "TxtMoneda70"
        Me.TxtMoneda70.Size = New System.Drawing.Size(76, 20)
        Me.TxtMoneda70.TabIndex = 571
        Me.TxtMoneda70.Text = "TxtMoneda70"
        Me.TxtMoneda70.TxtMonedaBase = "0"
        Me.TxtMoneda70.TxtMonedaDecimales = ""
        '
        'TxtMoneda71
        '
        Me.TxtMoneda71.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda71.Location = New System.Drawing.Point(200, 48)
        Me.TxtMoneda71.Name = "TxtMoneda71"
        Me.TxtMoneda71.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda71.TabIndex = 570
        Me.TxtMoneda71.Text = "TxtMoneda71"
        Me.TxtMoneda71.TxtMonedaBase = "0"
        Me.TxtMoneda71.TxtMonedaDecimales = ""
        '
        'TxtMoneda73
        '
        Me.TxtMoneda73.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda73.Location = New System.Drawing.Point(376, 48)
        Me.TxtMoneda73.Name = "TxtMoneda73"
        Me.TxtMoneda73.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda73.TabIndex = 569
        Me.TxtMoneda73.Text = "TxtMoneda73"
        Me.TxtMoneda73.TxtMonedaBase = "0"
        Me.TxtMoneda73.TxtMonedaDecimales = ""
        '
        'TxtMoneda74
        '
        Me.TxtMoneda74.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda74.Location = New System.Drawing.Point(464, 48)
        Me.TxtMoneda74.Name = "TxtMoneda74"
        Me.TxtMoneda74.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda74.TabIndex = 568
        Me.TxtMoneda74.Text = "TxtMoneda74"
        Me.TxtMoneda74.TxtMonedaBase = "0"
        Me.TxtMoneda74.TxtMonedaDecimales = ""
        '
        'TxtMoneda75
        '
        Me.TxtMoneda75.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda75.Location = New System.Drawing.Point(552, 48)
        Me.TxtMoneda75.Name = "TxtMoneda75"
        Me.TxtMoneda75.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda75.TabIndex = 567
        Me.TxtMoneda75.Text = "TxtMoneda75"
        Me.TxtMoneda75.TxtMonedaBase = "0"
        Me.TxtMoneda75.TxtMonedaDecimales = ""
        '
        'TxtMoneda77
        '
        Me.TxtMoneda77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda77.Location = New System.Drawing.Point(728, 48)
        Me.TxtMoneda77.Name = "TxtMoneda77"
        Me.TxtMoneda77.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda77.TabIndex = 578
        Me.TxtMoneda77.Text = "TxtMoneda77"
        Me.TxtMoneda77.TxtMonedaBase = "0"
        Me.TxtMoneda77.TxtMonedaDecimales = ""
        '
        'TxtMoneda72
        '
        Me.TxtMoneda72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda72.Location = New System.Drawing.Point(288, 48)
        Me.TxtMoneda72.Name = "TxtMoneda72"
        Me.TxtMoneda72.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda72.TabIndex = 577
        Me.TxtMoneda72.Text = "TxtMoneda72"
        Me.TxtMoneda72.TxtMonedaBase = "0"
        Me.TxtMoneda72.TxtMonedaDecimales = ""
        '
        'TxtMoneda76
        '
        Me.TxtMoneda76.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda76.Location = New System.Drawing.Point(640, 48)
        Me.TxtMoneda76.Name = "TxtMoneda76"
        Me.TxtMoneda76.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda76.TabIndex = 576
        Me.TxtMoneda76.Text = "TxtMoneda76"
        Me.TxtMoneda76.TxtMonedaBase = "0"
        Me.TxtMoneda76.TxtMonedaDecimales = ""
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
        Me.Label26.TabIndex = 11
        Me.Label26.Text = "vencimiento"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label25.Location = New System.Drawing.Point(98, 64)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 23)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "importe"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox25
        '
        Me.TextBox25.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox25.Location = New System.Drawing.Point(217, 88)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(98, 20)
        Me.TextBox25.TabIndex = 9
        Me.TextBox25.Text = "TextBox25"
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label24.Location = New System.Drawing.Point(11, 64)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 23)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "cuota"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox22
        '
        Me.TextBox22.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox22.Location = New System.Drawing.Point(120, 32)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(100, 20)
        Me.TextBox22.TabIndex = 5
        Me.TextBox22.Text = "TextBox22"
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label23.Location = New System.Drawing.Point(8, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(104, 23)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "Primer Vcto."
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label22.Location = New System.Drawing.Point(8, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(104, 23)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Nro.Cuotas"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textfocus2
        '
        Me.textfocus2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.textfocus2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textfocus2.Location = New System.Drawing.Point(164, 32)
        Me.textfocus2.Name = "textfocus2"
        Me.textfocus2.Size = New System.Drawing.Size(56, 20)
        Me.textfocus2.TabIndex = 2
        Me.textfocus2.Text = "textfocus2"
        '
        'DgCuotas
        '
        Me.DgCuotas.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DgCuotas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgCuotas.DataMember = ""
        Me.DgCuotas.FlatMode = True
        Me.DgCuotas.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DgCuotas.Location = New System.Drawing.Point(11, 88)
        Me.DgCuotas.Name = "DgCuotas"
        Me.DgCuotas.Size = New System.Drawing.Size(304, 96)
        Me.DgCuotas.TabIndex = 4
        '
        'TextBox13
        '
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox13.Location = New System.Drawing.Point(80, 520)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(72, 20)
        Me.TextBox13.TabIndex = 475
        Me.TextBox13.Text = "TEXTBOX13"
        Me.TextBox13.Visible = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.TxtMoneda35)
        Me.GroupBox8.Controls.Add(Me.TxtMoneda25)
        Me.GroupBox8.Controls.Add(Me.Label44)
        Me.GroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(338, 592)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(224, 104)
        Me.GroupBox8.TabIndex = 480
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Saldo Disponible del Cliente"
        Me.GroupBox8.Visible = False
        '
        'TxtMoneda35
        '
        Me.TxtMoneda35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda35.Location = New System.Drawing.Point(28, 72)
        Me.TxtMoneda35.Name = "TxtMoneda35"
        Me.TxtMoneda35.ReadOnly = True
        Me.TxtMoneda35.Size = New System.Drawing.Size(184, 20)
        Me.TxtMoneda35.TabIndex = 482
        Me.TxtMoneda35.Text = "TxtMoneda35"
        Me.TxtMoneda35.TxtMonedaBase = "0"
        Me.TxtMoneda35.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda25
        '
        Me.TxtMoneda25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda25.Location = New System.Drawing.Point(29, 20)
        Me.TxtMoneda25.Name = "TxtMoneda25"
        Me.TxtMoneda25.ReadOnly = True
        Me.TxtMoneda25.Size = New System.Drawing.Size(184, 20)
        Me.TxtMoneda25.TabIndex = 481
        Me.TxtMoneda25.Text = "TxtMoneda25"
        Me.TxtMoneda25.TxtMonedaBase = "0"
        Me.TxtMoneda25.TxtMonedaDecimales = Nothing
        '
        'Label44
        '
        Me.Label44.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Location = New System.Drawing.Point(8, 50)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(192, 21)
        Me.Label44.TabIndex = 488
        Me.Label44.Text = "Cheques adelantados"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.TxtMoneda12)
        Me.GroupBox3.Controls.Add(Me.TxtMoneda11)
        Me.GroupBox3.Controls.Add(Me.TxtMoneda10)
        Me.GroupBox3.Controls.Add(Me.TxtMoneda9)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(570, 592)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(344, 104)
        Me.GroupBox3.TabIndex = 38
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Totales"
        Me.GroupBox3.Visible = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(16, 80)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(144, 23)
        Me.Label18.TabIndex = 463
        Me.Label18.Text = "total factura"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(16, 56)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(144, 23)
        Me.Label17.TabIndex = 462
        Me.Label17.Text = "iva"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(16, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 23)
        Me.Label16.TabIndex = 461
        Me.Label16.Text = "descuento"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(16, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(144, 23)
        Me.Label15.TabIndex = 460
        Me.Label15.Text = "total"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    End Sub

#End Region

End Class
End Namespace
