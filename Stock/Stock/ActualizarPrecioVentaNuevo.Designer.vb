Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActualizarPrecioVentaNuevo
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cmdTransferir As System.Windows.Forms.Button
    Friend WithEvents cmdPositivo As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents PanelColor As System.Windows.Forms.Panel
    Friend WithEvents PanelCompany As System.Windows.Forms.Panel
    Friend WithEvents dgDetalleCompany As System.Windows.Forms.DataGrid
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmdTransferir = New System.Windows.Forms.Button()
        Me.cmdPositivo = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.PanelColor = New System.Windows.Forms.Panel()
        Me.PanelCompany = New System.Windows.Forms.Panel()
        Me.dgDetalleCompany = New System.Windows.Forms.DataGrid()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.SuspendLayout()
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(12, 12)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(120, 22)
        Me.TextBox17.TabIndex = 0
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(142, 12)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(120, 22)
        Me.TextBox18.TabIndex = 1
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(272, 12)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 2
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(402, 12)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 3
        Me.Label33.Text = "Label33"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(532, 12)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(120, 22)
        Me.cmdGrabar.TabIndex = 4
        Me.cmdGrabar.Text = "cmdGrabar"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(662, 12)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(120, 22)
        Me.TextBox20.TabIndex = 5
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(12, 40)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(120, 22)
        Me.TextBox21.TabIndex = 6
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(142, 40)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 22)
        Me.Label34.TabIndex = 7
        Me.Label34.Text = "Label34"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(272, 40)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 22)
        Me.Label35.TabIndex = 8
        Me.Label35.Text = "Label35"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(402, 40)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 9
        Me.Label36.Text = "Label36"
        '
        'cmdTransferir
        '
        Me.cmdTransferir.Location = New System.Drawing.Point(532, 40)
        Me.cmdTransferir.Name = "cmdTransferir"
        Me.cmdTransferir.Size = New System.Drawing.Size(120, 22)
        Me.cmdTransferir.TabIndex = 10
        Me.cmdTransferir.Text = "cmdTransferir"
        '
        'cmdPositivo
        '
        Me.cmdPositivo.Location = New System.Drawing.Point(662, 40)
        Me.cmdPositivo.Name = "cmdPositivo"
        Me.cmdPositivo.Size = New System.Drawing.Size(120, 22)
        Me.cmdPositivo.TabIndex = 11
        Me.cmdPositivo.Text = "cmdPositivo"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(12, 68)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 12
        Me.Label37.Text = "Label37"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(142, 68)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(120, 22)
        Me.Label38.TabIndex = 13
        Me.Label38.Text = "Label38"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(272, 68)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(120, 22)
        Me.TextBox22.TabIndex = 14
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(402, 68)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(120, 22)
        Me.TextBox23.TabIndex = 15
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(532, 68)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(120, 22)
        Me.TextBox24.TabIndex = 16
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(662, 68)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 17
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(12, 96)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 18
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(142, 96)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 19
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(272, 96)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 20
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(402, 96)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 21
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(532, 96)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 22
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(662, 96)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 23
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(12, 124)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 24
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(142, 124)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 25
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(272, 124)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 26
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(402, 124)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 27
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(532, 124)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 28
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(662, 124)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 29
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(12, 152)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 30
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(142, 152)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 31
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(272, 152)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 32
        '
        'PanelColor
        '
        Me.PanelColor.Location = New System.Drawing.Point(12, 186)
        Me.PanelColor.Name = "PanelColor"
        Me.PanelColor.Size = New System.Drawing.Size(770, 160)
        Me.PanelColor.TabIndex = 33
        '
        'PanelCompany
        '
        Me.PanelCompany.Location = New System.Drawing.Point(12, 352)
        Me.PanelCompany.Name = "PanelCompany"
        Me.PanelCompany.Size = New System.Drawing.Size(770, 160)
        Me.PanelCompany.TabIndex = 34
        '
        'dgDetalleCompany
        '
        Me.dgDetalleCompany.Location = New System.Drawing.Point(12, 518)
        Me.dgDetalleCompany.Name = "dgDetalleCompany"
        Me.dgDetalleCompany.Size = New System.Drawing.Size(770, 160)
        Me.dgDetalleCompany.TabIndex = 35
        '
        'actualizarprecioventanuevo
        '
        Me.ClientSize = New System.Drawing.Size(792, 690)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.cmdTransferir)
        Me.Controls.Add(Me.cmdPositivo)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.PanelColor)
        Me.Controls.Add(Me.PanelCompany)
        Me.Controls.Add(Me.dgDetalleCompany)
        Me.Menu = Me.MainMenu1
        Me.Name = "ActualizarPrecioVentaNuevo"
        Me.Text = "ActualizarPrecioVentaNuevo"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
