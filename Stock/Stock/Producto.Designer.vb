Namespace stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Producto
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.chkModificaPrecioNC = New CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdbuscar = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.TxtConta1 = New TextConta.TxtConta()
        Me.TxtConta2 = New TextConta.TxtConta()
        Me.TxtConta3 = New TextConta.TxtConta()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label40 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(12, 12)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 22)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Label41"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(142, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 22)
        Me.PictureBox1.TabIndex = 1
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(272, 12)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 2
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(402, 12)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(120, 22)
        Me.TextBox27.TabIndex = 3
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(532, 12)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(120, 22)
        Me.TextBox28.TabIndex = 4
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.Location = New System.Drawing.Point(662, 12)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda19.TabIndex = 5
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(12, 40)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(120, 22)
        Me.TextBox29.TabIndex = 6
        '
        'TxtMoneda22
        '
        Me.TxtMoneda22.Location = New System.Drawing.Point(142, 40)
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda22.TabIndex = 7
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Location = New System.Drawing.Point(272, 40)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda7.TabIndex = 8
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.Location = New System.Drawing.Point(402, 40)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda15.TabIndex = 9
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.Location = New System.Drawing.Point(532, 40)
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda24.TabIndex = 10
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(662, 40)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(120, 22)
        Me.TextBox30.TabIndex = 11
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(12, 68)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(120, 22)
        Me.Label42.TabIndex = 12
        Me.Label42.Text = "Label42"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(142, 68)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 13
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(272, 68)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 22)
        Me.Label43.TabIndex = 14
        Me.Label43.Text = "Label43"
        '
        'chkModificaPrecioNC
        '
        Me.chkModificaPrecioNC.Location = New System.Drawing.Point(402, 68)
        Me.chkModificaPrecioNC.Name = "chkModificaPrecioNC"
        Me.chkModificaPrecioNC.Size = New System.Drawing.Size(120, 22)
        Me.chkModificaPrecioNC.TabIndex = 15
        Me.chkModificaPrecioNC.Text = "chkModificaPrecioNC"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(532, 68)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(662, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Label2"
        '
        'cmdbuscar
        '
        Me.cmdbuscar.Location = New System.Drawing.Point(142, 96)
        Me.cmdbuscar.Name = "cmdbuscar"
        Me.cmdbuscar.Size = New System.Drawing.Size(120, 22)
        Me.cmdbuscar.TabIndex = 19
        Me.cmdbuscar.Text = "cmdbuscar"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Location = New System.Drawing.Point(272, 96)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(120, 22)
        Me.cmdUltimo.TabIndex = 20
        Me.cmdUltimo.Text = "cmdUltimo"
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(402, 96)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(120, 22)
        Me.cmdEliminar.TabIndex = 21
        Me.cmdEliminar.Text = "cmdEliminar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(532, 96)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(120, 22)
        Me.cmdCancelar.TabIndex = 22
        Me.cmdCancelar.Text = "cmdCancelar"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Location = New System.Drawing.Point(662, 96)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(120, 22)
        Me.cmdSiguiente.TabIndex = 23
        Me.cmdSiguiente.Text = "cmdSiguiente"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Location = New System.Drawing.Point(12, 124)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(120, 22)
        Me.cmdAnterior.TabIndex = 24
        Me.cmdAnterior.Text = "cmdAnterior"
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Location = New System.Drawing.Point(142, 124)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(120, 22)
        Me.cmdPrimero.TabIndex = 25
        Me.cmdPrimero.Text = "cmdPrimero"
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(272, 124)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(120, 22)
        Me.cmdModificar.TabIndex = 26
        Me.cmdModificar.Text = "cmdModificar"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(402, 124)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(120, 22)
        Me.cmdNuevo.TabIndex = 27
        Me.cmdNuevo.Text = "cmdNuevo"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(532, 124)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(120, 22)
        Me.cmdGrabar.TabIndex = 28
        Me.cmdGrabar.Text = "cmdGrabar"
        '
        'WinPopup1
        '
        Me.WinPopup1.Location = New System.Drawing.Point(662, 124)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(120, 22)
        Me.WinPopup1.TabIndex = 29
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(12, 152)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 30
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(142, 152)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 31
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(272, 152)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 32
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(402, 152)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 33
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(532, 152)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 34
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(662, 152)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 35
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 180)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 36
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(142, 180)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 37
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(272, 180)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 38
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(402, 180)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 39
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(532, 180)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 40
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(662, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Label3"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Label4"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(142, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(272, 208)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 22)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(402, 208)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 45
        Me.Label7.Text = "Label7"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(532, 208)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "Label8"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(662, 208)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "Label11"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(12, 236)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "Label12"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(142, 236)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 22)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "Label13"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(272, 236)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 22)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "Label14"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(402, 236)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "Label9"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(532, 236)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 52
        Me.Label15.Text = "Label15"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(662, 236)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 53
        Me.Label20.Text = "Label20"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(12, 264)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 22)
        Me.Label24.TabIndex = 54
        Me.Label24.Text = "Label24"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(142, 264)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 22)
        Me.Label25.TabIndex = 55
        Me.Label25.Text = "Label25"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(272, 264)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 56
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(402, 264)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 57
        Me.Label10.Text = "Label10"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(532, 264)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 58
        Me.Label16.Text = "Label16"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(662, 264)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 59
        Me.Label21.Text = "Label21"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(12, 292)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 60
        Me.Label23.Text = "Label23"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(142, 292)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 22)
        Me.Label22.TabIndex = 61
        Me.Label22.Text = "Label22"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(272, 292)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 22)
        Me.Label26.TabIndex = 62
        Me.Label26.Text = "Label26"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(402, 292)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 22)
        Me.Label19.TabIndex = 63
        Me.Label19.Text = "Label19"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(532, 292)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 22)
        Me.Label18.TabIndex = 64
        Me.Label18.Text = "Label18"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(662, 292)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 22)
        Me.Label17.TabIndex = 65
        Me.Label17.Text = "Label17"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(12, 320)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 22)
        Me.Label30.TabIndex = 66
        Me.Label30.Text = "Label30"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(142, 320)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(120, 22)
        Me.Label27.TabIndex = 67
        Me.Label27.Text = "Label27"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(272, 320)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 22)
        Me.Label28.TabIndex = 68
        Me.Label28.Text = "Label28"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(402, 320)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 22)
        Me.Label31.TabIndex = 69
        Me.Label31.Text = "Label31"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(532, 320)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 22)
        Me.Label29.TabIndex = 70
        Me.Label29.Text = "Label29"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(662, 320)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 22)
        Me.Label32.TabIndex = 71
        Me.Label32.Text = "Label32"
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(12, 348)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(120, 22)
        Me.TopLeftColor.TabIndex = 72
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(142, 348)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(120, 22)
        Me.BottomRightColor.TabIndex = 73
        '
        'TxtConta1
        '
        Me.TxtConta1.Location = New System.Drawing.Point(272, 348)
        Me.TxtConta1.Name = "TxtConta1"
        Me.TxtConta1.Size = New System.Drawing.Size(120, 22)
        Me.TxtConta1.TabIndex = 74
        '
        'TxtConta2
        '
        Me.TxtConta2.Location = New System.Drawing.Point(402, 348)
        Me.TxtConta2.Name = "TxtConta2"
        Me.TxtConta2.Size = New System.Drawing.Size(120, 22)
        Me.TxtConta2.TabIndex = 75
        '
        'TxtConta3
        '
        Me.TxtConta3.Location = New System.Drawing.Point(532, 348)
        Me.TxtConta3.Name = "TxtConta3"
        Me.TxtConta3.Size = New System.Drawing.Size(120, 22)
        Me.TxtConta3.TabIndex = 76
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(662, 348)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(120, 22)
        Me.TextBox17.TabIndex = 77
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(12, 376)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox1.TabIndex = 78
        Me.CheckBox1.Text = "CheckBox1"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(142, 376)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 79
        Me.Label33.Text = "Label33"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(272, 376)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 22)
        Me.Label34.TabIndex = 80
        Me.Label34.Text = "Label34"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(402, 376)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 22)
        Me.Label35.TabIndex = 81
        Me.Label35.Text = "Label35"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(532, 376)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 82
        Me.Label36.Text = "Label36"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(662, 376)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(120, 22)
        Me.TextBox18.TabIndex = 83
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(12, 404)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(120, 22)
        Me.TextBox22.TabIndex = 84
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(142, 404)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(120, 22)
        Me.TextBox23.TabIndex = 85
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(272, 404)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(120, 22)
        Me.TextBox24.TabIndex = 86
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(402, 404)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(120, 22)
        Me.TextBox25.TabIndex = 87
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(532, 404)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(120, 22)
        Me.TextBox26.TabIndex = 88
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(662, 404)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 89
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Location = New System.Drawing.Point(12, 432)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda2.TabIndex = 90
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Location = New System.Drawing.Point(142, 432)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda3.TabIndex = 91
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Location = New System.Drawing.Point(272, 432)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda4.TabIndex = 92
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Location = New System.Drawing.Point(402, 432)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda5.TabIndex = 93
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(532, 432)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 94
        Me.Label37.Text = "Label37"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(662, 432)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 95
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(12, 460)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(120, 22)
        Me.Label38.TabIndex = 96
        Me.Label38.Text = "Label38"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(142, 460)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 22)
        Me.Label39.TabIndex = 97
        Me.Label39.Text = "Label39"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(272, 460)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 98
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Location = New System.Drawing.Point(402, 460)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda6.TabIndex = 99
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(532, 460)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(120, 22)
        Me.Label40.TabIndex = 100
        Me.Label40.Text = "Label40"
        '
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(12, 494)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(770, 160)
        Me.TabControl1.TabIndex = 101
        '
        'DataGrid1
        '
        Me.DataGrid1.Location = New System.Drawing.Point(12, 660)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(770, 160)
        Me.DataGrid1.TabIndex = 102
        '
        'TabPage1
        '
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "TabPage1"
        Me.TabControl1.Controls.Add(Me.TabPage1)
        '
        'TabPage2
        '
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "TabPage2"
        Me.TabControl1.Controls.Add(Me.TabPage2)
        '
        'TabPage4
        '
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "TabPage4"
        Me.TabControl1.Controls.Add(Me.TabPage4)
        '
        'TabPage3
        '
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "TabPage3"
        Me.TabControl1.Controls.Add(Me.TabPage3)
        '
        'TabPage5
        '
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "TabPage5"
        Me.TabControl1.Controls.Add(Me.TabPage5)
        '
        'producto
        '
        Me.ClientSize = New System.Drawing.Size(792, 832)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TextBox27)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.TextBox29)
        Me.Controls.Add(Me.TxtMoneda22)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TxtMoneda24)
        Me.Controls.Add(Me.TextBox30)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.chkModificaPrecioNC)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdbuscar)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TxtConta1)
        Me.Controls.Add(Me.TxtConta2)
        Me.Controls.Add(Me.TxtConta3)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.TextBox25)
        Me.Controls.Add(Me.TextBox26)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.DataGrid1)
        Me.Name = "Producto"
        Me.Text = "Producto"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
