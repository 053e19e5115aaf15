Namespace stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Reparto
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label17 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents picturebox2 As PictureBox
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdModificar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdAnterior As Button
    Friend WithEvents cmdSiguiente As Button
    Friend WithEvents cmdUltimo As Button
    Friend WithEvents Label24 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Label42 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents Label41 As Label
    Protected Friend WithEvents Label48 As Label
    Friend WithEvents Nuevo2 As PictureBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents cmdReporte As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DgDetalle = New System.Windows.Forms.DataGrid()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DgVentas = New System.Windows.Forms.DataGrid()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label17 = New Label()
        Me.Label33 = New Label()
        Me.Label36 = New Label()
        Me.TextBox8 = New TextBox()
        Me.Label15 = New Label()
        Me.TextBox16 = New TextBox()
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.PictureBox1 = New PictureBox()
        Me.picturebox2 = New PictureBox()
        Me.cmdNuevo = New Button()
        Me.cmdModificar = New Button()
        Me.cmdGrabar = New Button()
        Me.cmdCancelar = New Button()
        Me.cmdEliminar = New Button()
        Me.cmdBuscar = New Button()
        Me.cmdPrimero = New Button()
        Me.cmdAnterior = New Button()
        Me.cmdSiguiente = New Button()
        Me.cmdUltimo = New Button()
        Me.Label24 = New Label()
        Me.Label30 = New Label()
        Me.Label39 = New Label()
        Me.Label40 = New Label()
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label42 = New Label()
        Me.Label45 = New Label()
        Me.Label41 = New Label()
        Me.Nuevo2 = New PictureBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cmdReporte = New System.Windows.Forms.Button()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.SuspendLayout()
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(12, 12)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(142, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 1
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(272, 12)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(402, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(532, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Label9"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(662, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Label12"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Label11"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(142, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 22)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Label13"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(272, 40)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 22)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Label14"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(530, 20)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 9
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(532, 40)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 10
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(662, 40)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 22)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Label22"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(12, 68)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 12
        Me.Label23.Text = "Label23"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(142, 68)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(120, 22)
        Me.Label53.TabIndex = 13
        Me.Label53.Text = "Label53"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(272, 68)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(120, 22)
        Me.Label52.TabIndex = 14
        Me.Label52.Text = "Label52"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(402, 68)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(120, 22)
        Me.Label51.TabIndex = 15
        Me.Label51.Text = "Label51"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(532, 68)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(120, 22)
        Me.Label50.TabIndex = 16
        Me.Label50.Text = "Label50"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(662, 68)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(120, 22)
        Me.Label49.TabIndex = 17
        Me.Label49.Text = "Label49"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(12, 96)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(120, 22)
        Me.Label44.TabIndex = 18
        Me.Label44.Text = "Label44"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(142, 96)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 22)
        Me.Label43.TabIndex = 19
        Me.Label43.Text = "Label43"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(272, 96)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 22)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "Label17"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(402, 96)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 21
        Me.Label33.Text = "Label33"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(532, 96)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 22
        Me.Label36.Text = "Label36"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(662, 96)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 23
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 124)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 24
        Me.Label15.Text = "Label15"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(270, 20)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 25
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Location = New System.Drawing.Point(400, 20)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda5.TabIndex = 26
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Location = New System.Drawing.Point(402, 124)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda6.TabIndex = 27
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Location = New System.Drawing.Point(532, 124)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda7.TabIndex = 28
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Location = New System.Drawing.Point(662, 124)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda8.TabIndex = 29
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 152)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 22)
        Me.PictureBox1.TabIndex = 30
        '
        'picturebox2
        '
        Me.picturebox2.Location = New System.Drawing.Point(142, 152)
        Me.picturebox2.Name = "picturebox2"
        Me.picturebox2.Size = New System.Drawing.Size(120, 22)
        Me.picturebox2.TabIndex = 31
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(272, 152)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(120, 22)
        Me.cmdNuevo.TabIndex = 32
        Me.cmdNuevo.Text = "cmdNuevo"
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(402, 152)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(120, 22)
        Me.cmdModificar.TabIndex = 33
        Me.cmdModificar.Text = "cmdModificar"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(532, 152)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(120, 22)
        Me.cmdGrabar.TabIndex = 34
        Me.cmdGrabar.Text = "cmdGrabar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(662, 152)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(120, 22)
        Me.cmdCancelar.TabIndex = 35
        Me.cmdCancelar.Text = "cmdCancelar"
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(12, 180)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(120, 22)
        Me.cmdEliminar.TabIndex = 36
        Me.cmdEliminar.Text = "cmdEliminar"
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Location = New System.Drawing.Point(142, 180)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(120, 22)
        Me.cmdBuscar.TabIndex = 37
        Me.cmdBuscar.Text = "cmdBuscar"
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Location = New System.Drawing.Point(272, 180)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(120, 22)
        Me.cmdPrimero.TabIndex = 38
        Me.cmdPrimero.Text = "cmdPrimero"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Location = New System.Drawing.Point(402, 180)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(120, 22)
        Me.cmdAnterior.TabIndex = 39
        Me.cmdAnterior.Text = "cmdAnterior"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Location = New System.Drawing.Point(532, 180)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(120, 22)
        Me.cmdSiguiente.TabIndex = 40
        Me.cmdSiguiente.Text = "cmdSiguiente"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Location = New System.Drawing.Point(662, 180)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(120, 22)
        Me.cmdUltimo.TabIndex = 41
        Me.cmdUltimo.Text = "cmdUltimo"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(12, 208)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 22)
        Me.Label24.TabIndex = 42
        Me.Label24.Text = "Label24"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(142, 208)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 22)
        Me.Label30.TabIndex = 43
        Me.Label30.Text = "Label30"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(272, 208)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 22)
        Me.Label39.TabIndex = 44
        Me.Label39.Text = "Label39"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(402, 208)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(120, 22)
        Me.Label40.TabIndex = 45
        Me.Label40.Text = "Label40"
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Location = New System.Drawing.Point(532, 208)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda4.TabIndex = 46
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(662, 208)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(120, 22)
        Me.Label42.TabIndex = 47
        Me.Label42.Text = "Label42"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(12, 236)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(120, 22)
        Me.Label45.TabIndex = 48
        Me.Label45.Text = "Label45"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(142, 236)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 22)
        Me.Label41.TabIndex = 49
        Me.Label41.Text = "Label41"
        '
        'Nuevo2
        '
        Me.Nuevo2.Location = New System.Drawing.Point(272, 236)
        Me.Nuevo2.Name = "Nuevo2"
        Me.Nuevo2.Size = New System.Drawing.Size(120, 22)
        Me.Nuevo2.TabIndex = 50
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(400, 48)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 22)
        Me.Button2.TabIndex = 51
        Me.Button2.Text = "Button2"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(530, 48)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 22)
        Me.Button3.TabIndex = 52
        Me.Button3.Text = "Button3"
        '
        'cmdReporte
        '
        Me.cmdReporte.Location = New System.Drawing.Point(662, 236)
        Me.cmdReporte.Name = "cmdReporte"
        Me.cmdReporte.Size = New System.Drawing.Size(120, 22)
        Me.cmdReporte.TabIndex = 53
        Me.cmdReporte.Text = "cmdReporte"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(10, 20)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 54
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(140, 20)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 55
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(272, 264)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 56
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(402, 264)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 57
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(532, 264)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 58
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(662, 264)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 59
        '
        'DgDetalle
        '
        Me.DgDetalle.Location = New System.Drawing.Point(12, 298)
        Me.DgDetalle.Name = "DgDetalle"
        Me.DgDetalle.Size = New System.Drawing.Size(770, 160)
        Me.DgDetalle.TabIndex = 60
        '
        'DgVentas
        '
        Me.DgVentas.Location = New System.Drawing.Point(6, 18)
        Me.DgVentas.Name = "DgVentas"
        Me.DgVentas.Size = New System.Drawing.Size(770, 160)
        Me.DgVentas.TabIndex = 61
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 718)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(190, 22)
        Me.Label4.TabIndex = 62
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(207, 718)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(190, 22)
        Me.Label6.TabIndex = 63
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(402, 718)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(190, 22)
        Me.Label8.TabIndex = 64
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(597, 718)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(185, 22)
        Me.Label48.TabIndex = 68
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Location = New System.Drawing.Point(402, 124)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda2.TabIndex = 65
        Me.TxtMoneda2.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DgVentas)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 458)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(782, 182)
        Me.GroupBox2.TabIndex = 66
        Me.GroupBox2.Text = "VENTAS"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox12)
        Me.GroupBox5.Controls.Add(Me.TextBox15)
        Me.GroupBox5.Controls.Add(Me.TextBox16)
        Me.GroupBox5.Controls.Add(Me.TxtMoneda5)
        Me.GroupBox5.Controls.Add(Me.TextBox13)
        Me.GroupBox5.Controls.Add(Me.Button2)
        Me.GroupBox5.Controls.Add(Me.Button3)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 640)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(782, 76)
        Me.GroupBox5.TabIndex = 67
        Me.GroupBox5.Text = "Detalle Reparto Incompleto"
        Me.GroupBox5.Visible = False
        '
        'reparto
        '
        Me.ClientSize = New System.Drawing.Size(792, 746)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.picturebox2)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Nuevo2)
        Me.Controls.Add(Me.cmdReporte)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.DgDetalle)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox5)
        Me.Name = "Reparto"
        Me.Text = "Reparto"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
