Namespace Stock
Partial Class PlanillaOrdenTrabajoExcel
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdgrabarRegistro As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label37 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda16 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.cmdgrabarRegistro = New System.Windows.Forms.Button()
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label37 = New System.Windows.Forms.Label()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Volcar1 = New System.Windows.Forms.PictureBox()
        Me.Borrar1 = New System.Windows.Forms.PictureBox()
        Me.Volcar2 = New System.Windows.Forms.PictureBox()
        Me.Borrar2 = New System.Windows.Forms.PictureBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.dgdetalle = New System.Windows.Forms.DataGrid()
        Me.cmdverificar = New System.Windows.Forms.Button()
        Me.DgDetalle2 = New System.Windows.Forms.DataGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtFocus = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Fecha2 = New Fecha.Fecha()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.Location = New System.Drawing.Point(12, 12)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda9.TabIndex = 0
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.Location = New System.Drawing.Point(142, 12)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda10.TabIndex = 1
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.Location = New System.Drawing.Point(272, 12)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda11.TabIndex = 2
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Location = New System.Drawing.Point(402, 12)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda12.TabIndex = 3
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.Location = New System.Drawing.Point(532, 12)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda13.TabIndex = 4
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.Location = New System.Drawing.Point(662, 12)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda14.TabIndex = 5
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.Location = New System.Drawing.Point(12, 40)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda15.TabIndex = 6
        '
        'TxtMoneda16
        '
        Me.TxtMoneda16.Location = New System.Drawing.Point(142, 40)
        Me.TxtMoneda16.Name = "TxtMoneda16"
        Me.TxtMoneda16.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda16.TabIndex = 7
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(272, 40)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 22)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "Label25"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(402, 40)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 22)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "Label26"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(532, 40)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 22)
        Me.Label29.TabIndex = 10
        Me.Label29.Text = "Label29"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(662, 40)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 22)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(12, 68)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 22)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "Label31"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(142, 68)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 22)
        Me.Label32.TabIndex = 13
        Me.Label32.Text = "Label32"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(272, 68)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 14
        Me.Label33.Text = "Label33"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(402, 68)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 22)
        Me.Label34.TabIndex = 15
        Me.Label34.Text = "Label34"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(532, 68)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 22)
        Me.Label35.TabIndex = 16
        Me.Label35.Text = "Label35"
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.Location = New System.Drawing.Point(662, 68)
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda17.TabIndex = 17
        '
        'cmdgrabarRegistro
        '
        Me.cmdgrabarRegistro.Location = New System.Drawing.Point(12, 96)
        Me.cmdgrabarRegistro.Name = "cmdgrabarRegistro"
        Me.cmdgrabarRegistro.Size = New System.Drawing.Size(120, 22)
        Me.cmdgrabarRegistro.TabIndex = 18
        Me.cmdgrabarRegistro.Text = "cmdgrabarRegistro"
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.Location = New System.Drawing.Point(142, 96)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda18.TabIndex = 19
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(272, 96)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 20
        Me.Label36.Text = "Label36"
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.Location = New System.Drawing.Point(402, 96)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda19.TabIndex = 21
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(532, 96)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 22
        Me.Label37.Text = "Label37"
        '
        'WinPopup1
        '
        Me.WinPopup1.Location = New System.Drawing.Point(662, 96)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(120, 22)
        Me.WinPopup1.TabIndex = 23
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 124)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(120, 22)
        Me.LinkLabel1.TabIndex = 24
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'Volcar1
        '
        Me.Volcar1.Location = New System.Drawing.Point(142, 124)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(120, 22)
        Me.Volcar1.TabIndex = 25
        '
        'Borrar1
        '
        Me.Borrar1.Location = New System.Drawing.Point(272, 124)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(120, 22)
        Me.Borrar1.TabIndex = 26
        '
        'Volcar2
        '
        Me.Volcar2.Location = New System.Drawing.Point(402, 124)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(120, 22)
        Me.Volcar2.TabIndex = 27
        '
        'Borrar2
        '
        Me.Borrar2.Location = New System.Drawing.Point(532, 124)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(120, 22)
        Me.Borrar2.TabIndex = 28
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(662, 124)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 22)
        Me.Label28.TabIndex = 29
        Me.Label28.Text = "Label28"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(12, 152)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 30
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(142, 152)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 31
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(272, 152)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 32
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(402, 152)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(120, 22)
        Me.cmdEliminar.TabIndex = 33
        Me.cmdEliminar.Text = "cmdEliminar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(532, 152)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(120, 22)
        Me.cmdCancelar.TabIndex = 34
        Me.cmdCancelar.Text = "cmdCancelar"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(662, 152)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(120, 22)
        Me.cmdGrabar.TabIndex = 35
        Me.cmdGrabar.Text = "cmdGrabar"
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(12, 180)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(120, 22)
        Me.cmdModificar.TabIndex = 36
        Me.cmdModificar.Text = "cmdModificar"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(142, 180)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(120, 22)
        Me.cmdNuevo.TabIndex = 37
        Me.cmdNuevo.Text = "cmdNuevo"
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Location = New System.Drawing.Point(272, 180)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(120, 22)
        Me.cmdPrimero.TabIndex = 38
        Me.cmdPrimero.Text = "cmdPrimero"
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Location = New System.Drawing.Point(402, 180)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(120, 22)
        Me.cmdBuscar.TabIndex = 39
        Me.cmdBuscar.Text = "cmdBuscar"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Location = New System.Drawing.Point(532, 180)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(120, 22)
        Me.cmdUltimo.TabIndex = 40
        Me.cmdUltimo.Text = "cmdUltimo"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Location = New System.Drawing.Point(662, 180)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(120, 22)
        Me.cmdSiguiente.TabIndex = 41
        Me.cmdSiguiente.Text = "cmdSiguiente"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Location = New System.Drawing.Point(12, 208)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(120, 22)
        Me.cmdAnterior.TabIndex = 42
        Me.cmdAnterior.Text = "cmdAnterior"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(142, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "Label3"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(272, 208)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Label1"
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(402, 208)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(120, 22)
        Me.BottomRightColor.TabIndex = 45
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(532, 208)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(120, 22)
        Me.TopLeftColor.TabIndex = 46
        '
        'cmdverificar
        '
        Me.cmdverificar.Location = New System.Drawing.Point(662, 208)
        Me.cmdverificar.Name = "cmdverificar"
        Me.cmdverificar.Size = New System.Drawing.Size(120, 22)
        Me.cmdverificar.TabIndex = 47
        Me.cmdverificar.Text = "cmdverificar"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(12, 236)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 48
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(142, 236)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(120, 22)
        Me.Label27.TabIndex = 49
        Me.Label27.Text = "Label27"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(272, 236)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 50
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Location = New System.Drawing.Point(402, 236)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda2.TabIndex = 51
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Location = New System.Drawing.Point(532, 236)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda3.TabIndex = 52
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Location = New System.Drawing.Point(662, 236)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda4.TabIndex = 53
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Location = New System.Drawing.Point(12, 264)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda5.TabIndex = 54
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Location = New System.Drawing.Point(142, 264)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda6.TabIndex = 55
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Location = New System.Drawing.Point(272, 264)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda7.TabIndex = 56
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Location = New System.Drawing.Point(402, 264)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda8.TabIndex = 57
        '
        'TxtFocus
        '
        Me.TxtFocus.Location = New System.Drawing.Point(532, 264)
        Me.TxtFocus.Name = "TxtFocus"
        Me.TxtFocus.Size = New System.Drawing.Size(120, 22)
        Me.TxtFocus.TabIndex = 58
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(662, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "Label2"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 292)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Label4"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(142, 292)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(272, 292)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 22)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(402, 292)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Label7"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(532, 292)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "Label8"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(662, 292)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 65
        Me.Label9.Text = "Label9"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 320)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "Label10"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(142, 320)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Label11"
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(272, 320)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(120, 22)
        Me.Fecha2.TabIndex = 68
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(402, 320)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(120, 22)
        Me.Fecha1.TabIndex = 69
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(532, 320)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 22)
        Me.Label43.TabIndex = 70
        Me.Label43.Text = "Label43"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(662, 320)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 22)
        Me.Label41.TabIndex = 71
        Me.Label41.Text = "Label41"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(12, 348)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton3.TabIndex = 72
        Me.RadioButton3.Text = "RadioButton3"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(142, 348)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton1.TabIndex = 73
        Me.RadioButton1.Text = "RadioButton1"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(272, 348)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(120, 22)
        Me.LinkLabel2.TabIndex = 74
        Me.LinkLabel2.Text = "LinkLabel2"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(402, 348)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 75
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(532, 348)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 76
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(662, 348)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 77
        Me.Label12.Text = "Label12"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(12, 376)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 22)
        Me.Label13.TabIndex = 78
        Me.Label13.Text = "Label13"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(142, 376)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 22)
        Me.Button1.TabIndex = 79
        Me.Button1.Text = "Button1"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(272, 376)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 80
        Me.Label16.Text = "Label16"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(402, 376)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 22)
        Me.Label14.TabIndex = 81
        Me.Label14.Text = "Label14"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(532, 376)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 82
        Me.Label15.Text = "Label15"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(662, 376)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 83
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(12, 404)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 84
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(142, 404)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 22)
        Me.Label17.TabIndex = 85
        Me.Label17.Text = "Label17"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(272, 404)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 22)
        Me.Label18.TabIndex = 86
        Me.Label18.Text = "Label18"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(402, 404)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 87
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(532, 404)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 88
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(662, 404)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 22)
        Me.Label19.TabIndex = 89
        Me.Label19.Text = "Label19"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(12, 432)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 90
        Me.Label20.Text = "Label20"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(142, 432)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 91
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(272, 432)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 92
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(402, 432)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 93
        Me.Label21.Text = "Label21"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(532, 432)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 22)
        Me.Label22.TabIndex = 94
        Me.Label22.Text = "Label22"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(662, 432)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 95
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(12, 460)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 96
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(142, 460)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 97
        Me.Label23.Text = "Label23"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(272, 460)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 22)
        Me.Label24.TabIndex = 98
        Me.Label24.Text = "Label24"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(402, 460)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 99
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(532, 460)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 100
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(662, 460)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 22)
        Me.Button2.TabIndex = 101
        Me.Button2.Text = "Button2"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(12, 488)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(120, 22)
        Me.Button4.TabIndex = 102
        Me.Button4.Text = "Button4"
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(12, 522)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(770, 160)
        Me.Panel2.TabIndex = 103
        '
        'dgdetalle
        '
        Me.dgdetalle.Location = New System.Drawing.Point(12, 688)
        Me.dgdetalle.Name = "dgdetalle"
        Me.dgdetalle.Size = New System.Drawing.Size(770, 160)
        Me.dgdetalle.TabIndex = 104
        '
        'DgDetalle2
        '
        Me.DgDetalle2.Location = New System.Drawing.Point(12, 854)
        Me.DgDetalle2.Name = "DgDetalle2"
        Me.DgDetalle2.Size = New System.Drawing.Size(770, 160)
        Me.DgDetalle2.TabIndex = 105
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 1020)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(770, 160)
        Me.Panel1.TabIndex = 106
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(12, 1186)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(770, 160)
        Me.Panel3.TabIndex = 107
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 1352)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox1.TabIndex = 108
        Me.GroupBox1.Text = "GroupBox1"
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(12, 1518)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(770, 160)
        Me.Panel4.TabIndex = 109
        '
        'planillaordentrabajoexcel
        '
        Me.ClientSize = New System.Drawing.Size(792, 1690)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.TxtMoneda10)
        Me.Controls.Add(Me.TxtMoneda11)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.TxtMoneda13)
        Me.Controls.Add(Me.TxtMoneda14)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TxtMoneda16)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.TxtMoneda17)
        Me.Controls.Add(Me.cmdgrabarRegistro)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.cmdverificar)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.TxtFocus)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.dgdetalle)
        Me.Controls.Add(Me.DgDetalle2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "PlanillaOrdenTrabajoExcel"
        Me.Text = "PlanillaOrdenTrabajoExcel"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
