Namespace Stock
Partial Class ExtraMuro
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox47 As System.Windows.Forms.TextBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents TextBox48 As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents TextBox49 As System.Windows.Forms.TextBox
    Friend WithEvents Estudios As System.Windows.Forms.GroupBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents cmdAgregar As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdIdentificacion As System.Windows.Forms.Button
    Friend WithEvents cmdVentas As System.Windows.Forms.Button
    Friend WithEvents cmdUbicacion As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents TextBox52 As System.Windows.Forms.TextBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents TextBox53 As System.Windows.Forms.TextBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents TextBox54 As System.Windows.Forms.TextBox
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New GroupBox()
        Me.cmdGrabar = New Button()
        Me.cmdNuevo = New Button()
        Me.TextBox18 = New TextBox()
        Me.TextBox35 = New TextBox()
        Me.Label63 = New Label()
        Me.TextBox44 = New TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TextBox45 = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.Estudios = New System.Windows.Forms.GroupBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cmdAgregar = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdIdentificacion = New System.Windows.Forms.Button()
        Me.cmdVentas = New System.Windows.Forms.Button()
        Me.cmdUbicacion = New System.Windows.Forms.Button()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.txtFocus = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TextBox43 = New System.Windows.Forms.TextBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.dgDetalle = New System.Windows.Forms.DataGrid()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Textbox4 = New System.Windows.Forms.TextBox()
        Me.Fecha1 = New Fecha.Fecha()
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNumSucursal = New System.Windows.Forms.TextBox()
        Me.lblDescripSucursal = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Fecha2 = New Fecha.Fecha()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(12, 12)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(120, 22)
        Me.TextBox40.TabIndex = 0
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(142, 12)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(120, 22)
        Me.Label64.TabIndex = 1
        Me.Label64.Text = "Label64"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(272, 12)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(120, 22)
        Me.cmdGrabar.TabIndex = 2
        Me.cmdGrabar.Text = "cmdGrabar"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(402, 12)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(120, 22)
        Me.cmdNuevo.TabIndex = 3
        Me.cmdNuevo.Text = "cmdNuevo"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(532, 12)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(120, 22)
        Me.TextBox18.TabIndex = 4
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(662, 12)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(120, 22)
        Me.TextBox35.TabIndex = 5
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(12, 40)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(120, 22)
        Me.Label63.TabIndex = 6
        Me.Label63.Text = "Label63"
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(142, 40)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(120, 22)
        Me.TextBox44.TabIndex = 7
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(272, 40)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(402, 40)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Label15"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(532, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 22)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Label18"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(662, 40)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(120, 22)
        Me.TextBox17.TabIndex = 11
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(12, 68)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 12
        Me.Label23.Text = "Label23"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(142, 68)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 13
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(272, 68)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 22)
        Me.Label26.TabIndex = 14
        Me.Label26.Text = "Label26"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(402, 68)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(120, 22)
        Me.TextBox20.TabIndex = 15
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(532, 68)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(120, 22)
        Me.TextBox21.TabIndex = 16
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(662, 68)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(120, 22)
        Me.TextBox22.TabIndex = 17
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(12, 96)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 22)
        Me.Label32.TabIndex = 18
        Me.Label32.Text = "Label32"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(142, 96)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 19
        Me.Label33.Text = "Label33"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(272, 96)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 22)
        Me.Label34.TabIndex = 20
        Me.Label34.Text = "Label34"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(402, 96)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(120, 22)
        Me.TextBox24.TabIndex = 21
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(532, 96)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(120, 22)
        Me.Label38.TabIndex = 22
        Me.Label38.Text = "Label38"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(662, 96)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(120, 22)
        Me.TextBox26.TabIndex = 23
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(12, 124)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 22)
        Me.Label43.TabIndex = 24
        Me.Label43.Text = "Label43"
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(142, 124)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(120, 22)
        Me.TextBox27.TabIndex = 25
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(272, 124)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(120, 22)
        Me.Label45.TabIndex = 26
        Me.Label45.Text = "Label45"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(402, 124)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 27
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(532, 124)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(120, 22)
        Me.TextBox29.TabIndex = 28
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(662, 124)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(120, 22)
        Me.Label48.TabIndex = 29
        Me.Label48.Text = "Label48"
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(12, 152)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(120, 22)
        Me.TextBox30.TabIndex = 30
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(142, 152)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(120, 22)
        Me.Label51.TabIndex = 31
        Me.Label51.Text = "Label51"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(272, 152)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(120, 22)
        Me.TextBox28.TabIndex = 32
        '
        'TextBox11
        '
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(12, 1540)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.Visible = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(142, 1540)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(250, 22)
        Me.TextBox11.Location = New System.Drawing.Point(402, 152)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 33
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(532, 152)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(120, 22)
        Me.TextBox23.TabIndex = 34
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(662, 152)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(120, 22)
        Me.TextBox31.TabIndex = 35
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(12, 180)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(120, 22)
        Me.Label40.TabIndex = 36
        Me.Label40.Text = "Label40"
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(142, 180)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(120, 22)
        Me.TextBox32.TabIndex = 37
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(272, 180)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(120, 22)
        Me.TextBox38.TabIndex = 38
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(402, 180)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(120, 22)
        Me.TextBox34.TabIndex = 39
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(532, 180)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(120, 22)
        Me.Label54.TabIndex = 40
        Me.Label54.Text = "Label54"
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(662, 180)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(120, 22)
        Me.Label55.TabIndex = 41
        Me.Label55.Text = "Label55"
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(12, 208)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(120, 22)
        Me.TextBox33.TabIndex = 42
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(142, 208)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(120, 22)
        Me.TextBox41.TabIndex = 43
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(272, 208)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(120, 22)
        Me.TextBox39.TabIndex = 44
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(402, 208)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(120, 22)
        Me.Label67.TabIndex = 45
        Me.Label67.Text = "Label67"
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(532, 208)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(120, 22)
        Me.Label68.TabIndex = 46
        Me.Label68.Text = "Label68"
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(662, 208)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(120, 22)
        Me.Label69.TabIndex = 47
        Me.Label69.Text = "Label69"
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(12, 236)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(120, 22)
        Me.TextBox42.TabIndex = 48
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(142, 236)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(120, 22)
        Me.TextBox25.TabIndex = 49
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(272, 236)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 22)
        Me.Label41.TabIndex = 50
        Me.Label41.Text = "Label41"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(402, 236)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(120, 22)
        Me.Label42.TabIndex = 51
        Me.Label42.Text = "Label42"
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(532, 236)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(120, 22)
        Me.TextBox36.TabIndex = 52
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(662, 236)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(120, 22)
        Me.TextBox37.TabIndex = 53
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(12, 264)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(120, 22)
        Me.Label57.TabIndex = 54
        Me.Label57.Text = "Label57"
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(142, 264)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(120, 22)
        Me.Label71.TabIndex = 55
        Me.Label71.Text = "Label71"
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(272, 264)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(120, 22)
        Me.Label78.TabIndex = 56
        Me.Label78.Text = "Label78"
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(402, 264)
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(120, 22)
        Me.TextBox45.TabIndex = 57
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(532, 264)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(120, 22)
        Me.Label79.TabIndex = 58
        Me.Label79.Text = "Label79"
        '
        'Label80
        '
        Me.Label80.Location = New System.Drawing.Point(662, 264)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(120, 22)
        Me.Label80.TabIndex = 59
        Me.Label80.Text = "Label80"
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(12, 292)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(120, 22)
        Me.TextBox46.TabIndex = 60
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(142, 292)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(120, 22)
        Me.TextBox47.TabIndex = 61
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(272, 292)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(120, 22)
        Me.Label81.TabIndex = 62
        Me.Label81.Text = "Label81"
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(402, 292)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(120, 22)
        Me.TextBox48.TabIndex = 63
        '
        'Label82
        '
        Me.Label82.Location = New System.Drawing.Point(532, 292)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(120, 22)
        Me.Label82.TabIndex = 64
        Me.Label82.Text = "Label82"
        '
        'Label83
        '
        Me.Label83.Location = New System.Drawing.Point(662, 292)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(120, 22)
        Me.Label83.TabIndex = 65
        Me.Label83.Text = "Label83"
        '
        'Label84
        '
        Me.Label84.Location = New System.Drawing.Point(12, 320)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(120, 22)
        Me.Label84.TabIndex = 66
        Me.Label84.Text = "Label84"
        '
        'Label85
        '
        Me.Label85.Location = New System.Drawing.Point(142, 320)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(120, 22)
        Me.Label85.TabIndex = 67
        Me.Label85.Text = "Label85"
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(272, 320)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(120, 22)
        Me.Label86.TabIndex = 68
        Me.Label86.Text = "Label86"
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(402, 320)
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(120, 22)
        Me.TextBox49.TabIndex = 69
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(532, 320)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(120, 22)
        Me.Label76.TabIndex = 70
        Me.Label76.Text = "Label76"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(662, 320)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(120, 22)
        Me.Label46.TabIndex = 71
        Me.Label46.Text = "Label46"
        '
        'cmdAgregar
        '
        Me.cmdAgregar.Location = New System.Drawing.Point(12, 348)
        Me.cmdAgregar.Name = "cmdAgregar"
        Me.cmdAgregar.Size = New System.Drawing.Size(120, 22)
        Me.cmdAgregar.TabIndex = 72
        Me.cmdAgregar.Text = "cmdAgregar"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(142, 348)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(120, 22)
        Me.LinkLabel1.TabIndex = 73
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(272, 348)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(120, 22)
        Me.TextBox50.TabIndex = 74
        '
        'cmdIdentificacion
        '
        Me.cmdIdentificacion.Location = New System.Drawing.Point(402, 348)
        Me.cmdIdentificacion.Name = "cmdIdentificacion"
        Me.cmdIdentificacion.Size = New System.Drawing.Size(120, 22)
        Me.cmdIdentificacion.TabIndex = 75
        Me.cmdIdentificacion.Text = "cmdIdentificacion"
        '
        'cmdVentas
        '
        Me.cmdVentas.Location = New System.Drawing.Point(532, 348)
        Me.cmdVentas.Name = "cmdVentas"
        Me.cmdVentas.Size = New System.Drawing.Size(120, 22)
        Me.cmdVentas.TabIndex = 76
        Me.cmdVentas.Text = "cmdVentas"
        '
        'cmdUbicacion
        '
        Me.cmdUbicacion.Location = New System.Drawing.Point(662, 348)
        Me.cmdUbicacion.Name = "cmdUbicacion"
        Me.cmdUbicacion.Size = New System.Drawing.Size(120, 22)
        Me.cmdUbicacion.TabIndex = 77
        Me.cmdUbicacion.Text = "cmdUbicacion"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(12, 376)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 78
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Location = New System.Drawing.Point(142, 376)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda5.TabIndex = 79
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.Location = New System.Drawing.Point(272, 376)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda18.TabIndex = 80
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Location = New System.Drawing.Point(402, 376)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda6.TabIndex = 81
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Location = New System.Drawing.Point(532, 376)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda7.TabIndex = 82
        '
        'txtFocus
        '
        Me.txtFocus.Location = New System.Drawing.Point(662, 376)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(120, 22)
        Me.txtFocus.TabIndex = 83
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 404)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.TabIndex = 84
        Me.Label3.Text = "Label3"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(142, 404)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 22)
        Me.Label17.TabIndex = 85
        Me.Label17.Text = "Label17"
        '
        'TextBox43
        '
        Me.TextBox43.Location = New System.Drawing.Point(272, 404)
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(120, 22)
        Me.TextBox43.TabIndex = 86
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(402, 404)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(120, 22)
        Me.LinkLabel2.TabIndex = 87
        Me.LinkLabel2.Text = "LinkLabel2"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Location = New System.Drawing.Point(532, 404)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(120, 22)
        Me.LinkLabel3.TabIndex = 88
        Me.LinkLabel3.Text = "LinkLabel3"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(662, 404)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(120, 22)
        Me.Label56.TabIndex = 89
        Me.Label56.Text = "Label56"
        '
        'Label87
        '
        Me.Label87.Location = New System.Drawing.Point(12, 432)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(120, 22)
        Me.Label87.TabIndex = 90
        Me.Label87.Text = "Label87"
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(142, 432)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(120, 22)
        Me.TextBox51.TabIndex = 91
        '
        'Label88
        '
        Me.Label88.Location = New System.Drawing.Point(272, 432)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(120, 22)
        Me.Label88.TabIndex = 92
        Me.Label88.Text = "Label88"
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(402, 432)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(120, 22)
        Me.TextBox52.TabIndex = 93
        '
        'Label89
        '
        Me.Label89.Location = New System.Drawing.Point(532, 432)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(120, 22)
        Me.Label89.TabIndex = 94
        Me.Label89.Text = "Label89"
        '
        'Label90
        '
        Me.Label90.Location = New System.Drawing.Point(662, 432)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(120, 22)
        Me.Label90.TabIndex = 95
        Me.Label90.Text = "Label90"
        '
        'Label91
        '
        Me.Label91.Location = New System.Drawing.Point(12, 460)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(120, 22)
        Me.Label91.TabIndex = 96
        Me.Label91.Text = "Label91"
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(142, 460)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(120, 22)
        Me.TextBox53.TabIndex = 97
        '
        'Label92
        '
        Me.Label92.Location = New System.Drawing.Point(272, 460)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(120, 22)
        Me.Label92.TabIndex = 98
        Me.Label92.Text = "Label92"
        '
        'Label93
        '
        Me.Label93.Location = New System.Drawing.Point(402, 460)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(120, 22)
        Me.Label93.TabIndex = 99
        Me.Label93.Text = "Label93"
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(532, 460)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(120, 22)
        Me.TextBox54.TabIndex = 100
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Location = New System.Drawing.Point(662, 460)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(120, 22)
        Me.cmdUltimo.TabIndex = 101
        Me.cmdUltimo.Text = "cmdUltimo"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(12, 488)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(120, 22)
        Me.Button4.TabIndex = 102
        Me.Button4.Text = "Button4"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(142, 488)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 22)
        Me.Button5.TabIndex = 103
        Me.Button5.Text = "Button5"
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(272, 488)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(120, 22)
        Me.cmdModificar.TabIndex = 104
        Me.cmdModificar.Text = "cmdModificar"
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(402, 488)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(120, 22)
        Me.TopLeftColor.TabIndex = 105
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(532, 488)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(120, 22)
        Me.BottomRightColor.TabIndex = 106
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Location = New System.Drawing.Point(662, 488)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(120, 22)
        Me.cmdPrimero.TabIndex = 107
        Me.cmdPrimero.Text = "cmdPrimero"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Location = New System.Drawing.Point(12, 516)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(120, 22)
        Me.cmdSiguiente.TabIndex = 108
        Me.cmdSiguiente.Text = "cmdSiguiente"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Location = New System.Drawing.Point(142, 516)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(120, 22)
        Me.cmdAnterior.TabIndex = 109
        Me.cmdAnterior.Text = "cmdAnterior"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(272, 516)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 110
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Location = New System.Drawing.Point(402, 516)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda2.TabIndex = 111
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(532, 516)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 112
        Me.Label4.Text = "Label4"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(662, 516)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 113
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(12, 544)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 22)
        Me.Label28.TabIndex = 114
        Me.Label28.Text = "Label28"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(142, 544)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 115
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(272, 544)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 22)
        Me.Label29.TabIndex = 116
        Me.Label29.Text = "Label29"
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Location = New System.Drawing.Point(402, 544)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda4.TabIndex = 117
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Location = New System.Drawing.Point(532, 544)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda3.TabIndex = 118
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(662, 544)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 119
        Me.Label8.Text = "Label8"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(12, 572)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 120
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(142, 572)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 121
        Me.Label5.Text = "Label5"
        '
        'Textbox4
        '
        Me.Textbox4.Location = New System.Drawing.Point(272, 572)
        Me.Textbox4.Name = "Textbox4"
        Me.Textbox4.Size = New System.Drawing.Size(120, 22)
        Me.Textbox4.TabIndex = 122
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(402, 572)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(120, 22)
        Me.Fecha1.TabIndex = 123
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.Location = New System.Drawing.Point(532, 572)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda15.TabIndex = 124
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(662, 572)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 125
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 600)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 22)
        Me.Label6.TabIndex = 126
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(142, 600)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 127
        Me.Label7.Text = "Label7"
        '
        'WinPopup1
        '
        Me.WinPopup1.Location = New System.Drawing.Point(272, 600)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(120, 22)
        Me.WinPopup1.TabIndex = 128
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(402, 600)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 129
        Me.Label12.Text = "Label12"
        '
        'txtNumSucursal
        '
        Me.txtNumSucursal.Location = New System.Drawing.Point(532, 600)
        Me.txtNumSucursal.Name = "txtNumSucursal"
        Me.txtNumSucursal.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursal.TabIndex = 130
        '
        'lblDescripSucursal
        '
        Me.lblDescripSucursal.Location = New System.Drawing.Point(662, 600)
        Me.lblDescripSucursal.Name = "lblDescripSucursal"
        Me.lblDescripSucursal.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursal.TabIndex = 131
        Me.lblDescripSucursal.Text = "lblDescripSucursal"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(12, 628)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 132
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(142, 628)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 133
        Me.Label9.Text = "Label9"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(272, 628)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 134
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(402, 628)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 22)
        Me.Button1.TabIndex = 135
        Me.Button1.Text = "Button1"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(532, 628)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 136
        Me.Label20.Text = "Label20"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(662, 628)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 137
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 656)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 138
        Me.Label10.Text = "Label10"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(142, 656)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 139
        Me.Label11.Text = "Label11"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(272, 656)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 140
        Me.Label16.Text = "Label16"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(402, 656)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 141
        Me.Label21.Text = "Label21"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(532, 656)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 142
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(662, 656)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(120, 22)
        Me.Fecha2.TabIndex = 143
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(12, 684)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 144
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(142, 684)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 22)
        Me.Label25.TabIndex = 145
        Me.Label25.Text = "Label25"
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Location = New System.Drawing.Point(272, 684)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(120, 22)
        Me.cmdBuscar.TabIndex = 146
        Me.cmdBuscar.Text = "cmdBuscar"
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(402, 684)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(120, 22)
        Me.cmdEliminar.TabIndex = 147
        Me.cmdEliminar.Text = "cmdEliminar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(532, 684)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(120, 22)
        Me.cmdCancelar.TabIndex = 148
        Me.cmdCancelar.Text = "cmdCancelar"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 718)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox3.TabIndex = 149
        Me.GroupBox3.Text = "GroupBox3"
        '
        'GroupBox10
        '
        Me.GroupBox10.Location = New System.Drawing.Point(12, 884)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox10.TabIndex = 150
        Me.GroupBox10.Text = "GroupBox10"
        '
        'Estudios
        '
        Me.Estudios.Location = New System.Drawing.Point(12, 1050)
        Me.Estudios.Name = "Estudios"
        Me.Estudios.Size = New System.Drawing.Size(770, 160)
        Me.Estudios.TabIndex = 151
        Me.Estudios.Text = "Estudios"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 1216)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(770, 160)
        Me.Panel1.TabIndex = 152
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(12, 1382)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(770, 160)
        Me.Panel3.TabIndex = 153
        '
        'GroupBox11
        '
        Me.GroupBox11.Location = New System.Drawing.Point(12, 1548)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox11.TabIndex = 154
        Me.GroupBox11.Text = "GroupBox11"
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(12, 1714)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(770, 160)
        Me.Panel4.TabIndex = 155
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(12, 1880)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(770, 160)
        Me.Panel2.TabIndex = 156
        '
        'dgDetalle
        '
        Me.dgDetalle.Location = New System.Drawing.Point(12, 2046)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(770, 160)
        Me.dgDetalle.TabIndex = 157
        '
        'extramuro
        '
        Me.ClientSize = New System.Drawing.Size(792, 2218)
        Me.Controls.Add(Me.TextBox40)
        Me.Controls.Add(Me.Label64)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TextBox35)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.TextBox44)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.TextBox26)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.TextBox27)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox29)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.TextBox30)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.TextBox31)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.TextBox32)
        Me.Controls.Add(Me.TextBox38)
        Me.Controls.Add(Me.TextBox34)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.TextBox33)
        Me.Controls.Add(Me.TextBox41)
        Me.Controls.Add(Me.TextBox39)
        Me.Controls.Add(Me.Label67)
        Me.Controls.Add(Me.Label68)
        Me.Controls.Add(Me.Label69)
        Me.Controls.Add(Me.TextBox42)
        Me.Controls.Add(Me.TextBox25)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.TextBox36)
        Me.Controls.Add(Me.TextBox37)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.Label71)
        Me.Controls.Add(Me.Label78)
        Me.Controls.Add(Me.TextBox45)
        Me.Controls.Add(Me.Label79)
        Me.Controls.Add(Me.Label80)
        Me.Controls.Add(Me.TextBox46)
        Me.Controls.Add(Me.TextBox47)
        Me.Controls.Add(Me.Label81)
        Me.Controls.Add(Me.TextBox48)
        Me.Controls.Add(Me.Label82)
        Me.Controls.Add(Me.Label83)
        Me.Controls.Add(Me.Label84)
        Me.Controls.Add(Me.Label85)
        Me.Controls.Add(Me.Label86)
        Me.Controls.Add(Me.TextBox49)
        Me.Controls.Add(Me.Label76)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.cmdAgregar)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.TextBox50)
        Me.Controls.Add(Me.cmdIdentificacion)
        Me.Controls.Add(Me.cmdVentas)
        Me.Controls.Add(Me.cmdUbicacion)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBox43)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.Label87)
        Me.Controls.Add(Me.TextBox51)
        Me.Controls.Add(Me.Label88)
        Me.Controls.Add(Me.TextBox52)
        Me.Controls.Add(Me.Label89)
        Me.Controls.Add(Me.Label90)
        Me.Controls.Add(Me.Label91)
        Me.Controls.Add(Me.TextBox53)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.Label93)
        Me.Controls.Add(Me.TextBox54)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Textbox4)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtNumSucursal)
        Me.Controls.Add(Me.lblDescripSucursal)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.Estudios)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.dgDetalle)
        Me.Name = "ExtraMuro"
        Me.Text = "ExtraMuro"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
