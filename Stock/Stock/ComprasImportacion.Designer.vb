Namespace stock
Partial Class ComprasImportacion
    Inherits System.Windows.Forms.Form

    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
        Me.cmdCargarGastosCompras = New System.Windows.Forms.Button()
        Me.cmdCargarOrdenesCompra = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.dgGastoCompra = New System.Windows.Forms.DataGrid()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cmdCargarPorcentajePrecio = New System.Windows.Forms.Button()
        Me.dgPorcentajePrecio = New System.Windows.Forms.DataGrid()
        Me.pbEliminarPorcentaje = New System.Windows.Forms.PictureBox()
        Me.pbActualizarPorcentaje = New System.Windows.Forms.PictureBox()
        Me.cmdCancelarPorcentaje = New System.Windows.Forms.Button()
        Me.cmdAceptarPorcentaje = New System.Windows.Forms.Button()
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cmdConsulta = New System.Windows.Forms.Button()
        Me.TxtMoneda23 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda30 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TxtMoneda25 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda27 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.myDataGrid = New System.Windows.Forms.DataGrid()
        Me.mydatagrid2 = New System.Windows.Forms.DataGrid()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.textfocus2 = New System.Windows.Forms.TextBox()
        Me.DgCuotas = New System.Windows.Forms.DataGrid()
        Me.Linea2 = New System.Windows.Forms.Label()
        Me.btCancelar = New System.Windows.Forms.Button()
        Me.btAceptar = New System.Windows.Forms.Button()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rbCotizacion1Venta = New System.Windows.Forms.RadioButton()
        Me.rbCotizacion1Compra = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rbCotizacion2Venta = New System.Windows.Forms.RadioButton()
        Me.rbCotizacion2Compra = New System.Windows.Forms.RadioButton()
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.TxtMoneda16 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.txtFocus = New System.Windows.Forms.TextBox()
        Me.Volcar2 = New System.Windows.Forms.PictureBox()
        Me.Nuevo2 = New System.Windows.Forms.PictureBox()
        Me.Volcar1 = New System.Windows.Forms.PictureBox()
        Me.Borrar2 = New System.Windows.Forms.PictureBox()
        Me.Borrar1 = New System.Windows.Forms.PictureBox()
        Me.Copiar2 = New System.Windows.Forms.PictureBox()
        Me.Zoom2 = New System.Windows.Forms.PictureBox()
        Me.Copiar1 = New System.Windows.Forms.PictureBox()
        Me.Zoom1 = New System.Windows.Forms.PictureBox()
        Me.Nuevo1 = New System.Windows.Forms.PictureBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.dgDetalle = New System.Windows.Forms.DataGrid()
        Me.Linea5 = New System.Windows.Forms.Label()
        Me.Linea3 = New System.Windows.Forms.Label()
        Me.Linea4 = New System.Windows.Forms.Label()
        Me.Linea6 = New System.Windows.Forms.Label()
        Me.Linea1 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtMonedaTemp = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.dgOrdenCompra = New System.Windows.Forms.DataGrid()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cmdCancelarOrden = New System.Windows.Forms.Button()
        Me.cmdAceptarOrden = New System.Windows.Forms.Button()
        Me.cmdCancelarGasto = New System.Windows.Forms.Button()
        Me.cmdAceptarGasto = New System.Windows.Forms.Button()
        Me.pbActualizarOrdenCompra = New System.Windows.Forms.PictureBox()
        Me.pbEliminarOrdenCompra = New System.Windows.Forms.PictureBox()
        Me.pbEliminarGasto = New System.Windows.Forms.PictureBox()
        Me.pbActualizarGasto = New System.Windows.Forms.PictureBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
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
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(142, 12)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(120, 22)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "Label42"
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.Location = New System.Drawing.Point(272, 12)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda18.TabIndex = 2
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(402, 12)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 22)
        Me.Label43.TabIndex = 3
        Me.Label43.Text = "Label43"
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.Location = New System.Drawing.Point(532, 12)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda19.TabIndex = 4
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(662, 12)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(120, 22)
        Me.Label44.TabIndex = 5
        Me.Label44.Text = "Label44"
        '
        'TxtMoneda21
        '
        Me.TxtMoneda21.Location = New System.Drawing.Point(12, 40)
        Me.TxtMoneda21.Name = "TxtMoneda21"
        Me.TxtMoneda21.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda21.TabIndex = 6
        '
        'cmdCargarGastosCompras
        '
        Me.cmdCargarGastosCompras.Location = New System.Drawing.Point(142, 40)
        Me.cmdCargarGastosCompras.Name = "cmdCargarGastosCompras"
        Me.cmdCargarGastosCompras.Size = New System.Drawing.Size(120, 22)
        Me.cmdCargarGastosCompras.TabIndex = 7
        Me.cmdCargarGastosCompras.Text = "cmdCargarGastosCompras"
        '
        'cmdCargarOrdenesCompra
        '
        Me.cmdCargarOrdenesCompra.Location = New System.Drawing.Point(272, 40)
        Me.cmdCargarOrdenesCompra.Name = "cmdCargarOrdenesCompra"
        Me.cmdCargarOrdenesCompra.Size = New System.Drawing.Size(120, 22)
        Me.cmdCargarOrdenesCompra.TabIndex = 8
        Me.cmdCargarOrdenesCompra.Text = "cmdCargarOrdenesCompra"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(402, 40)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(120, 22)
        Me.Label45.TabIndex = 9
        Me.Label45.Text = "Label45"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(532, 40)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(120, 22)
        Me.TextBox18.TabIndex = 10
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(662, 40)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(120, 22)
        Me.Label46.TabIndex = 11
        Me.Label46.Text = "Label46"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(12, 68)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(120, 22)
        Me.Label47.TabIndex = 12
        Me.Label47.Text = "Label47"
        '
        'cmdCargarPorcentajePrecio
        '
        Me.cmdCargarPorcentajePrecio.Location = New System.Drawing.Point(142, 68)
        Me.cmdCargarPorcentajePrecio.Name = "cmdCargarPorcentajePrecio"
        Me.cmdCargarPorcentajePrecio.Size = New System.Drawing.Size(120, 22)
        Me.cmdCargarPorcentajePrecio.TabIndex = 13
        Me.cmdCargarPorcentajePrecio.Text = "cmdCargarPorcentajePrecio"
        '
        'pbEliminarPorcentaje
        '
        Me.pbEliminarPorcentaje.Location = New System.Drawing.Point(272, 68)
        Me.pbEliminarPorcentaje.Name = "pbEliminarPorcentaje"
        Me.pbEliminarPorcentaje.Size = New System.Drawing.Size(120, 22)
        Me.pbEliminarPorcentaje.TabIndex = 14
        '
        'pbActualizarPorcentaje
        '
        Me.pbActualizarPorcentaje.Location = New System.Drawing.Point(402, 68)
        Me.pbActualizarPorcentaje.Name = "pbActualizarPorcentaje"
        Me.pbActualizarPorcentaje.Size = New System.Drawing.Size(120, 22)
        Me.pbActualizarPorcentaje.TabIndex = 15
        '
        'cmdCancelarPorcentaje
        '
        Me.cmdCancelarPorcentaje.Location = New System.Drawing.Point(532, 68)
        Me.cmdCancelarPorcentaje.Name = "cmdCancelarPorcentaje"
        Me.cmdCancelarPorcentaje.Size = New System.Drawing.Size(120, 22)
        Me.cmdCancelarPorcentaje.TabIndex = 16
        Me.cmdCancelarPorcentaje.Text = "cmdCancelarPorcentaje"
        '
        'cmdAceptarPorcentaje
        '
        Me.cmdAceptarPorcentaje.Location = New System.Drawing.Point(662, 68)
        Me.cmdAceptarPorcentaje.Name = "cmdAceptarPorcentaje"
        Me.cmdAceptarPorcentaje.Size = New System.Drawing.Size(120, 22)
        Me.cmdAceptarPorcentaje.TabIndex = 17
        Me.cmdAceptarPorcentaje.Text = "cmdAceptarPorcentaje"
        '
        'TxtMoneda22
        '
        Me.TxtMoneda22.Location = New System.Drawing.Point(12, 96)
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda22.TabIndex = 18
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(142, 96)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(120, 22)
        Me.Label48.TabIndex = 19
        Me.Label48.Text = "Label48"
        '
        'cmdConsulta
        '
        Me.cmdConsulta.Location = New System.Drawing.Point(272, 96)
        Me.cmdConsulta.Name = "cmdConsulta"
        Me.cmdConsulta.Size = New System.Drawing.Size(120, 22)
        Me.cmdConsulta.TabIndex = 20
        Me.cmdConsulta.Text = "cmdConsulta"
        '
        'TxtMoneda23
        '
        Me.TxtMoneda23.Location = New System.Drawing.Point(402, 96)
        Me.TxtMoneda23.Name = "TxtMoneda23"
        Me.TxtMoneda23.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda23.TabIndex = 21
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(532, 96)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(120, 22)
        Me.Label49.TabIndex = 22
        Me.Label49.Text = "Label49"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(662, 96)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 23
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.Location = New System.Drawing.Point(12, 124)
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda24.TabIndex = 24
        '
        'TxtMoneda30
        '
        Me.TxtMoneda30.Location = New System.Drawing.Point(142, 124)
        Me.TxtMoneda30.Name = "TxtMoneda30"
        Me.TxtMoneda30.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda30.TabIndex = 25
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(272, 124)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(120, 22)
        Me.Label50.TabIndex = 26
        Me.Label50.Text = "Label50"
        '
        'TxtMoneda25
        '
        Me.TxtMoneda25.Location = New System.Drawing.Point(402, 124)
        Me.TxtMoneda25.Name = "TxtMoneda25"
        Me.TxtMoneda25.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda25.TabIndex = 27
        '
        'TxtMoneda27
        '
        Me.TxtMoneda27.Location = New System.Drawing.Point(532, 124)
        Me.TxtMoneda27.Name = "TxtMoneda27"
        Me.TxtMoneda27.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda27.TabIndex = 28
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(662, 124)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(120, 22)
        Me.Label51.TabIndex = 29
        Me.Label51.Text = "Label51"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(12, 152)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(120, 22)
        Me.Label52.TabIndex = 30
        Me.Label52.Text = "Label52"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(142, 152)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(120, 22)
        Me.Label38.TabIndex = 31
        Me.Label38.Text = "Label38"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(272, 152)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(120, 22)
        Me.Label53.TabIndex = 32
        Me.Label53.Text = "Label53"
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(402, 152)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(120, 22)
        Me.BottomRightColor.TabIndex = 33
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(532, 152)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 22)
        Me.Label22.TabIndex = 34
        Me.Label22.Text = "Label22"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(662, 152)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 35
        Me.Label23.Text = "Label23"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(12, 180)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(120, 22)
        Me.TextBox22.TabIndex = 36
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(142, 180)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 22)
        Me.Label24.TabIndex = 37
        Me.Label24.Text = "Label24"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(272, 180)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(120, 22)
        Me.TextBox25.TabIndex = 38
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(402, 180)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 22)
        Me.Label25.TabIndex = 39
        Me.Label25.Text = "Label25"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(532, 180)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 22)
        Me.Label26.TabIndex = 40
        Me.Label26.Text = "Label26"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(662, 180)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(120, 22)
        Me.Label27.TabIndex = 41
        Me.Label27.Text = "Label27"
        '
        'textfocus2
        '
        Me.textfocus2.Location = New System.Drawing.Point(12, 208)
        Me.textfocus2.Name = "textfocus2"
        Me.textfocus2.Size = New System.Drawing.Size(120, 22)
        Me.textfocus2.TabIndex = 42
        '
        'Linea2
        '
        Me.Linea2.Location = New System.Drawing.Point(142, 208)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(120, 22)
        Me.Linea2.TabIndex = 43
        Me.Linea2.Text = "Linea2"
        '
        'btCancelar
        '
        Me.btCancelar.Location = New System.Drawing.Point(272, 208)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(120, 22)
        Me.btCancelar.TabIndex = 44
        Me.btCancelar.Text = "btCancelar"
        '
        'btAceptar
        '
        Me.btAceptar.Location = New System.Drawing.Point(402, 208)
        Me.btAceptar.Name = "btAceptar"
        Me.btAceptar.Size = New System.Drawing.Size(120, 22)
        Me.btAceptar.TabIndex = 45
        Me.btAceptar.Text = "btAceptar"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(532, 208)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton2.TabIndex = 46
        Me.RadioButton2.Text = "RadioButton2"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(662, 208)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton1.TabIndex = 47
        Me.RadioButton1.Text = "RadioButton1"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(12, 236)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 48
        '
        'rbCotizacion1Venta
        '
        Me.rbCotizacion1Venta.Location = New System.Drawing.Point(142, 236)
        Me.rbCotizacion1Venta.Name = "rbCotizacion1Venta"
        Me.rbCotizacion1Venta.Size = New System.Drawing.Size(120, 22)
        Me.rbCotizacion1Venta.TabIndex = 49
        Me.rbCotizacion1Venta.Text = "rbCotizacion1Venta"
        '
        'rbCotizacion1Compra
        '
        Me.rbCotizacion1Compra.Location = New System.Drawing.Point(272, 236)
        Me.rbCotizacion1Compra.Name = "rbCotizacion1Compra"
        Me.rbCotizacion1Compra.Size = New System.Drawing.Size(120, 22)
        Me.rbCotizacion1Compra.TabIndex = 50
        Me.rbCotizacion1Compra.Text = "rbCotizacion1Compra"
        '
        'rbCotizacion2Venta
        '
        Me.rbCotizacion2Venta.Location = New System.Drawing.Point(402, 236)
        Me.rbCotizacion2Venta.Name = "rbCotizacion2Venta"
        Me.rbCotizacion2Venta.Size = New System.Drawing.Size(120, 22)
        Me.rbCotizacion2Venta.TabIndex = 51
        Me.rbCotizacion2Venta.Text = "rbCotizacion2Venta"
        '
        'rbCotizacion2Compra
        '
        Me.rbCotizacion2Compra.Location = New System.Drawing.Point(532, 236)
        Me.rbCotizacion2Compra.Name = "rbCotizacion2Compra"
        Me.rbCotizacion2Compra.Size = New System.Drawing.Size(120, 22)
        Me.rbCotizacion2Compra.TabIndex = 52
        Me.rbCotizacion2Compra.Text = "rbCotizacion2Compra"
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Location = New System.Drawing.Point(662, 236)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda2.TabIndex = 53
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Location = New System.Drawing.Point(12, 264)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda3.TabIndex = 54
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Location = New System.Drawing.Point(142, 264)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda4.TabIndex = 55
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Location = New System.Drawing.Point(272, 264)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda5.TabIndex = 56
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Location = New System.Drawing.Point(402, 264)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda6.TabIndex = 57
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Location = New System.Drawing.Point(532, 264)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda7.TabIndex = 58
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Location = New System.Drawing.Point(662, 264)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda8.TabIndex = 59
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.Location = New System.Drawing.Point(12, 292)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda9.TabIndex = 60
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.Location = New System.Drawing.Point(142, 292)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda10.TabIndex = 61
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.Location = New System.Drawing.Point(272, 292)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda11.TabIndex = 62
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Location = New System.Drawing.Point(402, 292)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda12.TabIndex = 63
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.Location = New System.Drawing.Point(532, 292)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda13.TabIndex = 64
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.Location = New System.Drawing.Point(662, 292)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda14.TabIndex = 65
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.Location = New System.Drawing.Point(12, 320)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda15.TabIndex = 66
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(142, 320)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(120, 22)
        Me.NumericUpDown1.TabIndex = 67
        '
        'TxtMoneda16
        '
        Me.TxtMoneda16.Location = New System.Drawing.Point(272, 320)
        Me.TxtMoneda16.Name = "TxtMoneda16"
        Me.TxtMoneda16.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda16.TabIndex = 68
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(402, 320)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 69
        Me.Label1.Text = "Label1"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(532, 320)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 70
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(662, 320)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Label2"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 348)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.TabIndex = 72
        Me.Label3.Text = "Label3"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(142, 348)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 73
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(272, 348)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 74
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(402, 348)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 75
        Me.Label4.Text = "Label4"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(532, 348)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 76
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(662, 348)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 77
        Me.Label5.Text = "Label5"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 376)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 78
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(142, 376)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 22)
        Me.Label6.TabIndex = 79
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(272, 376)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 80
        Me.Label7.Text = "Label7"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(402, 376)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 22)
        Me.Label14.TabIndex = 81
        Me.Label14.Text = "Label14"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(532, 376)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 22)
        Me.Label19.TabIndex = 82
        Me.Label19.Text = "Label19"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(662, 376)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 83
        Me.Label20.Text = "Label20"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(12, 404)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 84
        Me.Label21.Text = "Label21"
        '
        'WinPopup1
        '
        Me.WinPopup1.Location = New System.Drawing.Point(142, 404)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(120, 22)
        Me.WinPopup1.TabIndex = 85
        '
        'txtFocus
        '
        Me.txtFocus.Location = New System.Drawing.Point(272, 404)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(120, 22)
        Me.txtFocus.TabIndex = 86
        '
        'Volcar2
        '
        Me.Volcar2.Location = New System.Drawing.Point(402, 404)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(120, 22)
        Me.Volcar2.TabIndex = 87
        '
        'Nuevo2
        '
        Me.Nuevo2.Location = New System.Drawing.Point(532, 404)
        Me.Nuevo2.Name = "Nuevo2"
        Me.Nuevo2.Size = New System.Drawing.Size(120, 22)
        Me.Nuevo2.TabIndex = 88
        '
        'Volcar1
        '
        Me.Volcar1.Location = New System.Drawing.Point(662, 404)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(120, 22)
        Me.Volcar1.TabIndex = 89
        '
        'Borrar2
        '
        Me.Borrar2.Location = New System.Drawing.Point(12, 432)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(120, 22)
        Me.Borrar2.TabIndex = 90
        '
        'Borrar1
        '
        Me.Borrar1.Location = New System.Drawing.Point(142, 432)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(120, 22)
        Me.Borrar1.TabIndex = 91
        '
        'Copiar2
        '
        Me.Copiar2.Location = New System.Drawing.Point(272, 432)
        Me.Copiar2.Name = "Copiar2"
        Me.Copiar2.Size = New System.Drawing.Size(120, 22)
        Me.Copiar2.TabIndex = 92
        '
        'Zoom2
        '
        Me.Zoom2.Location = New System.Drawing.Point(402, 432)
        Me.Zoom2.Name = "Zoom2"
        Me.Zoom2.Size = New System.Drawing.Size(120, 22)
        Me.Zoom2.TabIndex = 93
        '
        'Copiar1
        '
        Me.Copiar1.Location = New System.Drawing.Point(532, 432)
        Me.Copiar1.Name = "Copiar1"
        Me.Copiar1.Size = New System.Drawing.Size(120, 22)
        Me.Copiar1.TabIndex = 94
        '
        'Zoom1
        '
        Me.Zoom1.Location = New System.Drawing.Point(662, 432)
        Me.Zoom1.Name = "Zoom1"
        Me.Zoom1.Size = New System.Drawing.Size(120, 22)
        Me.Zoom1.TabIndex = 95
        '
        'Nuevo1
        '
        Me.Nuevo1.Location = New System.Drawing.Point(12, 460)
        Me.Nuevo1.Name = "Nuevo1"
        Me.Nuevo1.Size = New System.Drawing.Size(120, 22)
        Me.Nuevo1.TabIndex = 96
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(142, 460)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 97
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(272, 460)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 98
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(402, 460)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 99
        '
        'Linea5
        '
        Me.Linea5.Location = New System.Drawing.Point(532, 460)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(120, 22)
        Me.Linea5.TabIndex = 100
        Me.Linea5.Text = "Linea5"
        '
        'Linea3
        '
        Me.Linea3.Location = New System.Drawing.Point(662, 460)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(120, 22)
        Me.Linea3.TabIndex = 101
        Me.Linea3.Text = "Linea3"
        '
        'Linea4
        '
        Me.Linea4.Location = New System.Drawing.Point(12, 488)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(120, 22)
        Me.Linea4.TabIndex = 102
        Me.Linea4.Text = "Linea4"
        '
        'Linea6
        '
        Me.Linea6.Location = New System.Drawing.Point(142, 488)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(120, 22)
        Me.Linea6.TabIndex = 103
        Me.Linea6.Text = "Linea6"
        '
        'Linea1
        '
        Me.Linea1.Location = New System.Drawing.Point(272, 488)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(120, 22)
        Me.Linea1.TabIndex = 104
        Me.Linea1.Text = "Linea1"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(402, 488)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 22)
        Me.Label13.TabIndex = 105
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(532, 488)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 106
        Me.Label12.Text = "Label12"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(662, 488)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 107
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 516)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 108
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(142, 516)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 109
        Me.Label9.Text = "Label9"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(272, 516)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 110
        Me.Label8.Text = "Label8"
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(402, 516)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(120, 22)
        Me.TopLeftColor.TabIndex = 111
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(532, 516)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(120, 22)
        Me.cmdEliminar.TabIndex = 112
        Me.cmdEliminar.Text = "cmdEliminar"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(662, 516)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(120, 22)
        Me.cmdNuevo.TabIndex = 113
        Me.cmdNuevo.Text = "cmdNuevo"
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Location = New System.Drawing.Point(12, 544)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(120, 22)
        Me.cmdPrimero.TabIndex = 114
        Me.cmdPrimero.Text = "cmdPrimero"
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Location = New System.Drawing.Point(142, 544)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(120, 22)
        Me.cmdBuscar.TabIndex = 115
        Me.cmdBuscar.Text = "cmdBuscar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(272, 544)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(120, 22)
        Me.cmdCancelar.TabIndex = 116
        Me.cmdCancelar.Text = "cmdCancelar"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(402, 544)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(120, 22)
        Me.cmdGrabar.TabIndex = 117
        Me.cmdGrabar.Text = "cmdGrabar"
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(532, 544)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(120, 22)
        Me.cmdModificar.TabIndex = 118
        Me.cmdModificar.Text = "cmdModificar"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Location = New System.Drawing.Point(662, 544)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(120, 22)
        Me.cmdUltimo.TabIndex = 119
        Me.cmdUltimo.Text = "cmdUltimo"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Location = New System.Drawing.Point(12, 572)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(120, 22)
        Me.cmdSiguiente.TabIndex = 120
        Me.cmdSiguiente.Text = "cmdSiguiente"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Location = New System.Drawing.Point(142, 572)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(120, 22)
        Me.cmdAnterior.TabIndex = 121
        Me.cmdAnterior.Text = "cmdAnterior"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(272, 572)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 22)
        Me.Label28.TabIndex = 122
        Me.Label28.Text = "Label28"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(402, 572)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 123
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(532, 572)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 22)
        Me.Label29.TabIndex = 124
        Me.Label29.Text = "Label29"
        '
        'TxtMonedaTemp
        '
        Me.TxtMonedaTemp.Location = New System.Drawing.Point(662, 572)
        Me.TxtMonedaTemp.Name = "TxtMonedaTemp"
        Me.TxtMonedaTemp.Size = New System.Drawing.Size(120, 22)
        Me.TxtMonedaTemp.TabIndex = 125
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.Location = New System.Drawing.Point(12, 600)
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda17.TabIndex = 126
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(142, 600)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 22)
        Me.Label30.TabIndex = 127
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(272, 600)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 22)
        Me.Label31.TabIndex = 128
        Me.Label31.Text = "Label31"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(402, 600)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 129
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(532, 600)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 22)
        Me.Label18.TabIndex = 130
        Me.Label18.Text = "Label18"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(662, 600)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 22)
        Me.Label17.TabIndex = 131
        Me.Label17.Text = "Label17"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(12, 628)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 132
        Me.Label16.Text = "Label16"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(142, 628)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 133
        Me.Label15.Text = "Label15"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(272, 628)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 134
        Me.Label33.Text = "Label33"
        '
        'TxtMoneda26
        '
        Me.TxtMoneda26.Location = New System.Drawing.Point(402, 628)
        Me.TxtMoneda26.Name = "TxtMoneda26"
        Me.TxtMoneda26.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda26.TabIndex = 135
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(532, 628)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 22)
        Me.Label32.TabIndex = 136
        Me.Label32.Text = "Label32"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(662, 628)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 137
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(12, 656)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 138
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(142, 656)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 22)
        Me.Label34.TabIndex = 139
        Me.Label34.Text = "Label34"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(272, 656)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 22)
        Me.Label35.TabIndex = 140
        Me.Label35.Text = "Label35"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(402, 656)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 141
        Me.Label36.Text = "Label36"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(532, 656)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 142
        '
        'TxtMoneda20
        '
        Me.TxtMoneda20.Location = New System.Drawing.Point(662, 656)
        Me.TxtMoneda20.Name = "TxtMoneda20"
        Me.TxtMoneda20.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda20.TabIndex = 143
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(12, 684)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 144
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(142, 684)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 145
        Me.Label37.Text = "Label37"
        '
        'cmdCancelarOrden
        '
        Me.cmdCancelarOrden.Location = New System.Drawing.Point(272, 684)
        Me.cmdCancelarOrden.Name = "cmdCancelarOrden"
        Me.cmdCancelarOrden.Size = New System.Drawing.Size(120, 22)
        Me.cmdCancelarOrden.TabIndex = 146
        Me.cmdCancelarOrden.Text = "cmdCancelarOrden"
        '
        'cmdAceptarOrden
        '
        Me.cmdAceptarOrden.Location = New System.Drawing.Point(402, 684)
        Me.cmdAceptarOrden.Name = "cmdAceptarOrden"
        Me.cmdAceptarOrden.Size = New System.Drawing.Size(120, 22)
        Me.cmdAceptarOrden.TabIndex = 147
        Me.cmdAceptarOrden.Text = "cmdAceptarOrden"
        '
        'cmdCancelarGasto
        '
        Me.cmdCancelarGasto.Location = New System.Drawing.Point(532, 684)
        Me.cmdCancelarGasto.Name = "cmdCancelarGasto"
        Me.cmdCancelarGasto.Size = New System.Drawing.Size(120, 22)
        Me.cmdCancelarGasto.TabIndex = 148
        Me.cmdCancelarGasto.Text = "cmdCancelarGasto"
        '
        'cmdAceptarGasto
        '
        Me.cmdAceptarGasto.Location = New System.Drawing.Point(662, 684)
        Me.cmdAceptarGasto.Name = "cmdAceptarGasto"
        Me.cmdAceptarGasto.Size = New System.Drawing.Size(120, 22)
        Me.cmdAceptarGasto.TabIndex = 149
        Me.cmdAceptarGasto.Text = "cmdAceptarGasto"
        '
        'pbActualizarOrdenCompra
        '
        Me.pbActualizarOrdenCompra.Location = New System.Drawing.Point(12, 712)
        Me.pbActualizarOrdenCompra.Name = "pbActualizarOrdenCompra"
        Me.pbActualizarOrdenCompra.Size = New System.Drawing.Size(120, 22)
        Me.pbActualizarOrdenCompra.TabIndex = 150
        '
        'pbEliminarOrdenCompra
        '
        Me.pbEliminarOrdenCompra.Location = New System.Drawing.Point(142, 712)
        Me.pbEliminarOrdenCompra.Name = "pbEliminarOrdenCompra"
        Me.pbEliminarOrdenCompra.Size = New System.Drawing.Size(120, 22)
        Me.pbEliminarOrdenCompra.TabIndex = 151
        '
        'pbEliminarGasto
        '
        Me.pbEliminarGasto.Location = New System.Drawing.Point(272, 712)
        Me.pbEliminarGasto.Name = "pbEliminarGasto"
        Me.pbEliminarGasto.Size = New System.Drawing.Size(120, 22)
        Me.pbEliminarGasto.TabIndex = 152
        '
        'pbActualizarGasto
        '
        Me.pbActualizarGasto.Location = New System.Drawing.Point(402, 712)
        Me.pbActualizarGasto.Name = "pbActualizarGasto"
        Me.pbActualizarGasto.Size = New System.Drawing.Size(120, 22)
        Me.pbActualizarGasto.TabIndex = 153
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(532, 712)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 154
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(662, 712)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(120, 22)
        Me.Label40.TabIndex = 155
        Me.Label40.Text = "Label40"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(12, 740)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 156
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(142, 740)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 22)
        Me.Label39.TabIndex = 157
        Me.Label39.Text = "Label39"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(272, 740)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(120, 22)
        Me.TextBox17.TabIndex = 158
        '
        'dgGastoCompra
        '
        Me.dgGastoCompra.Location = New System.Drawing.Point(12, 774)
        Me.dgGastoCompra.Name = "dgGastoCompra"
        Me.dgGastoCompra.Size = New System.Drawing.Size(770, 160)
        Me.dgGastoCompra.TabIndex = 159
        '
        'Panel5
        '
        Me.Panel5.Location = New System.Drawing.Point(12, 940)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(770, 160)
        Me.Panel5.TabIndex = 160
        '
        'dgPorcentajePrecio
        '
        Me.dgPorcentajePrecio.Location = New System.Drawing.Point(12, 1106)
        Me.dgPorcentajePrecio.Name = "dgPorcentajePrecio"
        Me.dgPorcentajePrecio.Size = New System.Drawing.Size(770, 160)
        Me.dgPorcentajePrecio.TabIndex = 161
        '
        'myDataGrid
        '
        Me.myDataGrid.Location = New System.Drawing.Point(12, 1272)
        Me.myDataGrid.Name = "myDataGrid"
        Me.myDataGrid.Size = New System.Drawing.Size(770, 160)
        Me.myDataGrid.TabIndex = 162
        '
        'mydatagrid2
        '
        Me.mydatagrid2.Location = New System.Drawing.Point(12, 1438)
        Me.mydatagrid2.Name = "mydatagrid2"
        Me.mydatagrid2.Size = New System.Drawing.Size(770, 160)
        Me.mydatagrid2.TabIndex = 163
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 1604)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(770, 160)
        Me.Panel1.TabIndex = 164
        '
        'DgCuotas
        '
        Me.DgCuotas.Location = New System.Drawing.Point(12, 1770)
        Me.DgCuotas.Name = "DgCuotas"
        Me.DgCuotas.Size = New System.Drawing.Size(770, 160)
        Me.DgCuotas.TabIndex = 165
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(12, 1936)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox4.TabIndex = 166
        Me.GroupBox4.Text = "GroupBox4"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(12, 2102)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox5.TabIndex = 167
        Me.GroupBox5.Text = "GroupBox5"
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(12, 2268)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox6.TabIndex = 168
        Me.GroupBox6.Text = "GroupBox6"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 2434)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox1.TabIndex = 169
        Me.GroupBox1.Text = "GroupBox1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(12, 2600)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox2.TabIndex = 170
        Me.GroupBox2.Text = "GroupBox2"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 2766)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox3.TabIndex = 171
        Me.GroupBox3.Text = "GroupBox3"
        '
        'dgDetalle
        '
        Me.dgDetalle.Location = New System.Drawing.Point(12, 2932)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(770, 160)
        Me.dgDetalle.TabIndex = 172
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(12, 3098)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(770, 160)
        Me.Panel2.TabIndex = 173
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(12, 3264)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(770, 160)
        Me.Panel3.TabIndex = 174
        '
        'dgOrdenCompra
        '
        Me.dgOrdenCompra.Location = New System.Drawing.Point(12, 3430)
        Me.dgOrdenCompra.Name = "dgOrdenCompra"
        Me.dgOrdenCompra.Size = New System.Drawing.Size(770, 160)
        Me.dgOrdenCompra.TabIndex = 175
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(12, 3596)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(770, 160)
        Me.Panel4.TabIndex = 176
        '
        'comprasimportacion
        '
        Me.ClientSize = New System.Drawing.Size(792, 3768)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.TxtMoneda21)
        Me.Controls.Add(Me.cmdCargarGastosCompras)
        Me.Controls.Add(Me.cmdCargarOrdenesCompra)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.cmdCargarPorcentajePrecio)
        Me.Controls.Add(Me.pbEliminarPorcentaje)
        Me.Controls.Add(Me.pbActualizarPorcentaje)
        Me.Controls.Add(Me.cmdCancelarPorcentaje)
        Me.Controls.Add(Me.cmdAceptarPorcentaje)
        Me.Controls.Add(Me.TxtMoneda22)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.cmdConsulta)
        Me.Controls.Add(Me.TxtMoneda23)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TxtMoneda24)
        Me.Controls.Add(Me.TxtMoneda30)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.TxtMoneda25)
        Me.Controls.Add(Me.TxtMoneda27)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.TextBox25)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.textfocus2)
        Me.Controls.Add(Me.Linea2)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btAceptar)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.rbCotizacion1Venta)
        Me.Controls.Add(Me.rbCotizacion1Compra)
        Me.Controls.Add(Me.rbCotizacion2Venta)
        Me.Controls.Add(Me.rbCotizacion2Compra)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.TxtMoneda10)
        Me.Controls.Add(Me.TxtMoneda11)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.TxtMoneda13)
        Me.Controls.Add(Me.TxtMoneda14)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.TxtMoneda16)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Nuevo2)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Copiar2)
        Me.Controls.Add(Me.Zoom2)
        Me.Controls.Add(Me.Copiar1)
        Me.Controls.Add(Me.Zoom1)
        Me.Controls.Add(Me.Nuevo1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Linea5)
        Me.Controls.Add(Me.Linea3)
        Me.Controls.Add(Me.Linea4)
        Me.Controls.Add(Me.Linea6)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.TxtMonedaTemp)
        Me.Controls.Add(Me.TxtMoneda17)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.TxtMoneda26)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TxtMoneda20)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.cmdCancelarOrden)
        Me.Controls.Add(Me.cmdAceptarOrden)
        Me.Controls.Add(Me.cmdCancelarGasto)
        Me.Controls.Add(Me.cmdAceptarGasto)
        Me.Controls.Add(Me.pbActualizarOrdenCompra)
        Me.Controls.Add(Me.pbEliminarOrdenCompra)
        Me.Controls.Add(Me.pbEliminarGasto)
        Me.Controls.Add(Me.pbActualizarGasto)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.dgGastoCompra)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.dgPorcentajePrecio)
        Me.Controls.Add(Me.myDataGrid)
        Me.Controls.Add(Me.mydatagrid2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DgCuotas)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.dgOrdenCompra)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "ComprasImportacion"
        Me.Text = "ComprasImportacion"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
