Namespace stock
Public Partial Class VentasCaja
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TopLeftColor As ColorPickerEB48.ColorPicker
    Friend WithEvents BottomRightColor As ColorPickerEB48.ColorPicker
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdImpBorrador As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents cmdImprimirTicket As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents cmdSalirFormaCobro As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgFormaCobro As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents cmdAceptaFormaCobro As System.Windows.Forms.Button
    Friend WithEvents cmdEliminaFormaCobro As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtMoneda27 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TopLeftColor = New ColorPickerEB48.ColorPicker()
        Me.BottomRightColor = New ColorPickerEB48.ColorPicker()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TxtMoneda28 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda29 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtMoneda30 = New TxtMoneda.TxtMoneda(Me.components)
        Me.cmdImpBorrador = New System.Windows.Forms.Button()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TxtMoneda31 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtMoneda32 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmdImprimirTicket = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.cmdSalirFormaCobro = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgFormaCobro = New System.Windows.Forms.DataGrid()
        Me.TxtMoneda33 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TxtMoneda34 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda35 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cmdAceptaFormaCobro = New System.Windows.Forms.Button()
        Me.cmdEliminaFormaCobro = New System.Windows.Forms.Button()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.myDataGrid = New DataGrid()
        Me.mydatagrid2 = New DataGrid()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.tabIndex3 = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dgCheque = New System.Windows.Forms.DataGrid()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.tabIndex4 = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.dgTarjeta = New System.Windows.Forms.DataGrid()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.tabIndex5 = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.dgNotaCredito = New System.Windows.Forms.DataGrid()
        Me.tabIndex6 = New System.Windows.Forms.TextBox()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.cmdCobro = New System.Windows.Forms.Button()
        Me.TxtMoneda36 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda37 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda38 = New TxtMoneda.TxtMoneda(Me.components)
        Me.cmdAutoimpresion = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Cmd350 = New System.Windows.Forms.Button()
        Me.cmdPresupuesto = New System.Windows.Forms.Button()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.Linea4 = New Label()
        Me.Linea6 = New Label()
        Me.Linea1 = New Label()
        Me.Label13 = New Label()
        Me.Label12 = New Label()
        Me.Label11 = New Label()
        Me.Label10 = New Label()
        Me.Label9 = New Label()
        Me.Label8 = New Label()
        Me.Panel1 = New Panel()
        Me.Label22 = New Label()
        Me.Label23 = New Label()
        Me.TextBox22 = New TextBox()
        Me.Label24 = New Label()
        Me.TextBox25 = New TextBox()
        Me.Label25 = New Label()
        Me.Label26 = New Label()
        Me.Label27 = New Label()
        Me.textfocus2 = New TextBox()
        Me.DgCuotas = New DataGrid()
        Me.Linea2 = New Label()
        Me.btCancelar = New Button()
        Me.btAceptar = New Button()
        Me.GroupBox4 = New GroupBox()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox5 = New GroupBox()
        Me.rbCotizacion1Venta = New RadioButton()
        Me.GroupBox6 = New GroupBox()
        Me.rbCotizacion2Venta = New RadioButton()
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
        Me.NumericUpDown1 = New NumericUpDown()
        Me.TxtMoneda16 = New TxtMoneda.TxtMoneda(Me.components)
        Me.btnEnviar = New Button()
        Me.PictureBox2 = New PictureBox()
        Me.LinkLabel1 = New LinkLabel()
        Me.GroupBox9 = New Windows.Forms.GroupBox()
        Me.Label74 = New Label()
        Me.Label75 = New Label()
        Me.Label76 = New Label()
        Me.lblDatosRemision = New Label()
        Me.cmdEnviarMail = New Button()
        Me.PictureBox1 = New PictureBox()
        Me.CheckBox1 = New CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.txtFocus = New System.Windows.Forms.TextBox()
        Me.Volcar2 = New PictureBox()
        Me.Nuevo2 = New PictureBox()
        Me.Volcar1 = New PictureBox()
        Me.Borrar2 = New PictureBox()
        Me.Borrar1 = New PictureBox()
        Me.Copiar2 = New PictureBox()
        Me.Zoom2 = New PictureBox()
        Me.Copiar1 = New PictureBox()
        Me.Zoom1 = New PictureBox()
        Me.Nuevo1 = New PictureBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.dgDetalle = New System.Windows.Forms.DataGrid()
        Me.Linea5 = New System.Windows.Forms.Label()
        Me.Linea3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.rbCotizacion1Compra = New System.Windows.Forms.RadioButton()
        Me.rbCotizacion2Compra = New System.Windows.Forms.RadioButton()
        Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda23 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.cmdAnular = New System.Windows.Forms.Button()
        Me.TxtMonedaTemp = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.TxtMoneda25 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtMonedaTemp2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMonedaTemp3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 12)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(142, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 22)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Label21"
        '
        'TxtMoneda27
        '
        Me.TxtMoneda27.Location = New System.Drawing.Point(272, 12)
        Me.TxtMoneda27.Name = "TxtMoneda27"
        Me.TxtMoneda27.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda27.TabIndex = 2
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(402, 12)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(120, 22)
        Me.TextBox29.TabIndex = 3
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(532, 12)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(120, 22)
        Me.Label45.TabIndex = 4
        Me.Label45.Text = "Label45"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(662, 12)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(120, 22)
        Me.Label46.TabIndex = 5
        Me.Label46.Text = "Label46"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(12, 40)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(120, 22)
        Me.Label47.TabIndex = 6
        Me.Label47.Text = "Label47"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(142, 40)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 22)
        Me.TextBox19.TabIndex = 7
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(272, 40)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(120, 22)
        Me.TopLeftColor.TabIndex = 8
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(402, 40)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(120, 22)
        Me.BottomRightColor.TabIndex = 9
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(532, 40)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(120, 22)
        Me.TextBox20.TabIndex = 10
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(662, 40)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 22)
        Me.Label35.TabIndex = 11
        Me.Label35.Text = "Label35"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(12, 68)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(120, 22)
        Me.Label36.TabIndex = 12
        Me.Label36.Text = "Label36"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(142, 68)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(120, 22)
        Me.TextBox21.TabIndex = 13
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(272, 68)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 22)
        Me.Label37.TabIndex = 14
        Me.Label37.Text = "Label37"
        '
        'TxtMoneda28
        '
        Me.TxtMoneda28.Location = New System.Drawing.Point(402, 68)
        Me.TxtMoneda28.Name = "TxtMoneda28"
        Me.TxtMoneda28.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda28.TabIndex = 15
        '
        'TxtMoneda29
        '
        Me.TxtMoneda29.Location = New System.Drawing.Point(532, 68)
        Me.TxtMoneda29.Name = "TxtMoneda29"
        Me.TxtMoneda29.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda29.TabIndex = 16
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(662, 68)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(120, 22)
        Me.Label38.TabIndex = 17
        Me.Label38.Text = "Label38"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(12, 96)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 22)
        Me.Label39.TabIndex = 18
        Me.Label39.Text = "Label39"
        '
        'TxtMoneda30
        '
        Me.TxtMoneda30.Location = New System.Drawing.Point(142, 96)
        Me.TxtMoneda30.Name = "TxtMoneda30"
        Me.TxtMoneda30.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda30.TabIndex = 19
        '
        'cmdImpBorrador
        '
        Me.cmdImpBorrador.Location = New System.Drawing.Point(272, 96)
        Me.cmdImpBorrador.Name = "cmdImpBorrador"
        Me.cmdImpBorrador.Size = New System.Drawing.Size(120, 22)
        Me.cmdImpBorrador.TabIndex = 20
        Me.cmdImpBorrador.Text = "cmdImpBorrador"
        '
        'cmdImprimir
        '
        Me.cmdImprimir.Location = New System.Drawing.Point(402, 96)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(120, 22)
        Me.cmdImprimir.TabIndex = 21
        Me.cmdImprimir.Text = "cmdImprimir"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(532, 96)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(120, 22)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "Label40"
        '
        'TxtMoneda31
        '
        Me.TxtMoneda31.Location = New System.Drawing.Point(662, 96)
        Me.TxtMoneda31.Name = "TxtMoneda31"
        Me.TxtMoneda31.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda31.TabIndex = 23
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(12, 124)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 22)
        Me.Label41.TabIndex = 24
        Me.Label41.Text = "Label41"
        '
        'TxtMoneda32
        '
        Me.TxtMoneda32.Location = New System.Drawing.Point(142, 124)
        Me.TxtMoneda32.Name = "TxtMoneda32"
        Me.TxtMoneda32.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda32.TabIndex = 25
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(272, 124)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(120, 22)
        Me.Label51.TabIndex = 26
        Me.Label51.Text = "Label51"
        '
        'cmdImprimirTicket
        '
        Me.cmdImprimirTicket.Location = New System.Drawing.Point(402, 124)
        Me.cmdImprimirTicket.Name = "cmdImprimirTicket"
        Me.cmdImprimirTicket.Size = New System.Drawing.Size(120, 22)
        Me.cmdImprimirTicket.TabIndex = 27
        Me.cmdImprimirTicket.Text = "cmdImprimirTicket"
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(532, 124)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(120, 22)
        Me.Label61.TabIndex = 28
        Me.Label61.Text = "Label61"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(662, 124)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(120, 22)
        Me.Label42.TabIndex = 29
        Me.Label42.Text = "Label42"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(12, 152)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 22)
        Me.Label43.TabIndex = 30
        Me.Label43.Text = "Label43"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(142, 152)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(120, 22)
        Me.Label44.TabIndex = 31
        Me.Label44.Text = "Label44"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(272, 152)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(120, 22)
        Me.Label48.TabIndex = 32
        Me.Label48.Text = "Label48"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(402, 152)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(120, 22)
        Me.Label49.TabIndex = 33
        Me.Label49.Text = "Label49"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(532, 152)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(120, 22)
        Me.Label50.TabIndex = 34
        Me.Label50.Text = "Label50"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(662, 152)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(120, 22)
        Me.Label52.TabIndex = 35
        Me.Label52.Text = "Label52"
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(12, 180)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(120, 22)
        Me.Label60.TabIndex = 36
        Me.Label60.Text = "Label60"
        '
        'cmdSalirFormaCobro
        '
        Me.cmdSalirFormaCobro.Location = New System.Drawing.Point(142, 180)
        Me.cmdSalirFormaCobro.Name = "cmdSalirFormaCobro"
        Me.cmdSalirFormaCobro.Size = New System.Drawing.Size(120, 22)
        Me.cmdSalirFormaCobro.TabIndex = 37
        Me.cmdSalirFormaCobro.Text = "cmdSalirFormaCobro"
        '
        'TxtMoneda33
        '
        Me.TxtMoneda33.Location = New System.Drawing.Point(272, 180)
        Me.TxtMoneda33.Name = "TxtMoneda33"
        Me.TxtMoneda33.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda33.TabIndex = 38
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(402, 180)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(120, 22)
        Me.Label53.TabIndex = 39
        Me.Label53.Text = "Label53"
        '
        'TxtMoneda34
        '
        Me.TxtMoneda34.Location = New System.Drawing.Point(532, 180)
        Me.TxtMoneda34.Name = "TxtMoneda34"
        Me.TxtMoneda34.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda34.TabIndex = 40
        '
        'TxtMoneda35
        '
        Me.TxtMoneda35.Location = New System.Drawing.Point(662, 180)
        Me.TxtMoneda35.Name = "TxtMoneda35"
        Me.TxtMoneda35.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda35.TabIndex = 41
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(12, 208)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(120, 22)
        Me.Label54.TabIndex = 42
        Me.Label54.Text = "Label54"
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(142, 208)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(120, 22)
        Me.Label55.TabIndex = 43
        Me.Label55.Text = "Label55"
        '
        'cmdAceptaFormaCobro
        '
        Me.cmdAceptaFormaCobro.Location = New System.Drawing.Point(272, 208)
        Me.cmdAceptaFormaCobro.Name = "cmdAceptaFormaCobro"
        Me.cmdAceptaFormaCobro.Size = New System.Drawing.Size(120, 22)
        Me.cmdAceptaFormaCobro.TabIndex = 44
        Me.cmdAceptaFormaCobro.Text = "cmdAceptaFormaCobro"
        '
        'cmdEliminaFormaCobro
        '
        Me.cmdEliminaFormaCobro.Location = New System.Drawing.Point(402, 208)
        Me.cmdEliminaFormaCobro.Name = "cmdEliminaFormaCobro"
        Me.cmdEliminaFormaCobro.Size = New System.Drawing.Size(120, 22)
        Me.cmdEliminaFormaCobro.TabIndex = 45
        Me.cmdEliminaFormaCobro.Text = "cmdEliminaFormaCobro"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(532, 208)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(120, 22)
        Me.Label56.TabIndex = 46
        Me.Label56.Text = "Label56"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(662, 208)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(120, 22)
        Me.TextBox23.TabIndex = 47
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(12, 236)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(120, 22)
        Me.TextBox24.TabIndex = 48
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(142, 236)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(120, 22)
        Me.Label57.TabIndex = 49
        Me.Label57.Text = "Label57"
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(272, 236)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(120, 22)
        Me.Label58.TabIndex = 50
        Me.Label58.Text = "Label58"
        '
        'tabIndex3
        '
        Me.tabIndex3.Location = New System.Drawing.Point(402, 236)
        Me.tabIndex3.Name = "tabIndex3"
        Me.tabIndex3.Size = New System.Drawing.Size(120, 22)
        Me.tabIndex3.TabIndex = 51
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(532, 236)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(120, 22)
        Me.TextBox26.TabIndex = 52
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(662, 236)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(120, 22)
        Me.TextBox27.TabIndex = 53
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(12, 264)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(120, 22)
        Me.TextBox28.TabIndex = 54
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(142, 264)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(120, 22)
        Me.Label59.TabIndex = 55
        Me.Label59.Text = "Label59"
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(272, 264)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(120, 22)
        Me.Label62.TabIndex = 56
        Me.Label62.Text = "Label62"
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(402, 264)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(120, 22)
        Me.Label63.TabIndex = 57
        Me.Label63.Text = "Label63"
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(532, 264)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(120, 22)
        Me.TextBox30.TabIndex = 58
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(662, 264)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(120, 22)
        Me.Label64.TabIndex = 59
        Me.Label64.Text = "Label64"
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(12, 292)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(120, 22)
        Me.Label65.TabIndex = 60
        Me.Label65.Text = "Label65"
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(142, 292)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(120, 22)
        Me.TextBox31.TabIndex = 61
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(272, 292)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(120, 22)
        Me.Label66.TabIndex = 62
        Me.Label66.Text = "Label66"
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(402, 292)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(120, 22)
        Me.Label67.TabIndex = 63
        Me.Label67.Text = "Label67"
        '
        'tabIndex4
        '
        Me.tabIndex4.Location = New System.Drawing.Point(532, 292)
        Me.tabIndex4.Name = "tabIndex4"
        Me.tabIndex4.Size = New System.Drawing.Size(120, 22)
        Me.tabIndex4.TabIndex = 64
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(662, 292)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(120, 22)
        Me.Label68.TabIndex = 65
        Me.Label68.Text = "Label68"
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(12, 320)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(120, 22)
        Me.TextBox32.TabIndex = 66
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(142, 320)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(120, 22)
        Me.Label69.TabIndex = 67
        Me.Label69.Text = "Label69"
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(272, 320)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(120, 22)
        Me.TextBox33.TabIndex = 68
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(402, 320)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(120, 22)
        Me.Label70.TabIndex = 69
        Me.Label70.Text = "Label70"
        '
        'tabIndex5
        '
        Me.tabIndex5.Location = New System.Drawing.Point(532, 320)
        Me.tabIndex5.Name = "tabIndex5"
        Me.tabIndex5.Size = New System.Drawing.Size(120, 22)
        Me.tabIndex5.TabIndex = 70
        '
        'tabIndex6
        '
        Me.tabIndex6.Location = New System.Drawing.Point(662, 320)
        Me.tabIndex6.Name = "tabIndex6"
        Me.tabIndex6.Size = New System.Drawing.Size(120, 22)
        Me.tabIndex6.TabIndex = 71
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(12, 348)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(120, 22)
        Me.TextBox34.TabIndex = 72
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(142, 348)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(120, 22)
        Me.Label71.TabIndex = 73
        Me.Label71.Text = "Label71"
        '
        'Label72
        '
        Me.Label72.Location = New System.Drawing.Point(272, 348)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(120, 22)
        Me.Label72.TabIndex = 74
        Me.Label72.Text = "Label72"
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(402, 348)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(120, 22)
        Me.Label73.TabIndex = 75
        Me.Label73.Text = "Label73"
        '
        'cmdCobro
        '
        Me.cmdCobro.Location = New System.Drawing.Point(532, 348)
        Me.cmdCobro.Name = "cmdCobro"
        Me.cmdCobro.Size = New System.Drawing.Size(120, 22)
        Me.cmdCobro.TabIndex = 76
        Me.cmdCobro.Text = "cmdCobro"
        '
        'TxtMoneda36
        '
        Me.TxtMoneda36.Location = New System.Drawing.Point(662, 348)
        Me.TxtMoneda36.Name = "TxtMoneda36"
        Me.TxtMoneda36.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda36.TabIndex = 77
        '
        'TxtMoneda37
        '
        Me.TxtMoneda37.Location = New System.Drawing.Point(12, 376)
        Me.TxtMoneda37.Name = "TxtMoneda37"
        Me.TxtMoneda37.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda37.TabIndex = 78
        '
        'TxtMoneda38
        '
        Me.TxtMoneda38.Location = New System.Drawing.Point(142, 376)
        Me.TxtMoneda38.Name = "TxtMoneda38"
        Me.TxtMoneda38.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda38.TabIndex = 79
        '
        'cmdAutoimpresion
        '
        Me.cmdAutoimpresion.Location = New System.Drawing.Point(272, 376)
        Me.cmdAutoimpresion.Name = "cmdAutoimpresion"
        Me.cmdAutoimpresion.Size = New System.Drawing.Size(120, 22)
        Me.cmdAutoimpresion.TabIndex = 80
        Me.cmdAutoimpresion.Text = "cmdAutoimpresion"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(402, 376)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 22)
        Me.Button1.TabIndex = 81
        Me.Button1.Text = "Button1"
        '
        'Cmd350
        '
        Me.Cmd350.Location = New System.Drawing.Point(532, 376)
        Me.Cmd350.Name = "Cmd350"
        Me.Cmd350.Size = New System.Drawing.Size(120, 22)
        Me.Cmd350.TabIndex = 82
        Me.Cmd350.Text = "Cmd350"
        '
        'cmdPresupuesto
        '
        Me.cmdPresupuesto.Location = New System.Drawing.Point(662, 376)
        Me.cmdPresupuesto.Name = "cmdPresupuesto"
        Me.cmdPresupuesto.Size = New System.Drawing.Size(120, 22)
        Me.cmdPresupuesto.TabIndex = 83
        Me.cmdPresupuesto.Text = "cmdPresupuesto"
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(12, 404)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(120, 22)
        Me.TextBox35.TabIndex = 84
        '
        'Linea4
        '
        Me.Linea4.Location = New System.Drawing.Point(142, 404)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(120, 22)
        Me.Linea4.TabIndex = 85
        Me.Linea4.Text = "Linea4"
        '
        'Linea6
        '
        Me.Linea6.Location = New System.Drawing.Point(272, 404)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(120, 22)
        Me.Linea6.TabIndex = 86
        Me.Linea6.Text = "Linea6"
        '
        'Linea1
        '
        Me.Linea1.Location = New System.Drawing.Point(402, 404)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(120, 22)
        Me.Linea1.TabIndex = 87
        Me.Linea1.Text = "Linea1"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(532, 404)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 22)
        Me.Label13.TabIndex = 88
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(662, 404)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 22)
        Me.Label12.TabIndex = 89
        Me.Label12.Text = "Label12"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 432)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 90
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(142, 432)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 91
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(272, 432)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 92
        Me.Label9.Text = "Label9"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(402, 432)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "Label8"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(532, 432)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 22)
        Me.Label22.TabIndex = 94
        Me.Label22.Text = "Label22"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(662, 432)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 95
        Me.Label23.Text = "Label23"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(12, 460)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(120, 22)
        Me.TextBox22.TabIndex = 96
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(142, 460)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 22)
        Me.Label24.TabIndex = 97
        Me.Label24.Text = "Label24"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(272, 460)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(120, 22)
        Me.TextBox25.TabIndex = 98
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(402, 460)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 22)
        Me.Label25.TabIndex = 99
        Me.Label25.Text = "Label25"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(532, 460)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 22)
        Me.Label26.TabIndex = 100
        Me.Label26.Text = "Label26"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(662, 460)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(120, 22)
        Me.Label27.TabIndex = 101
        Me.Label27.Text = "Label27"
        '
        'textfocus2
        '
        Me.textfocus2.Location = New System.Drawing.Point(12, 488)
        Me.textfocus2.Name = "textfocus2"
        Me.textfocus2.Size = New System.Drawing.Size(120, 22)
        Me.textfocus2.TabIndex = 102
        '
        'Linea2
        '
        Me.Linea2.Location = New System.Drawing.Point(142, 488)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(120, 22)
        Me.Linea2.TabIndex = 103
        Me.Linea2.Text = "Linea2"
        '
        'btCancelar
        '
        Me.btCancelar.Location = New System.Drawing.Point(272, 488)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(120, 22)
        Me.btCancelar.TabIndex = 104
        Me.btCancelar.Text = "btCancelar"
        '
        'btAceptar
        '
        Me.btAceptar.Location = New System.Drawing.Point(402, 488)
        Me.btAceptar.Name = "btAceptar"
        Me.btAceptar.Size = New System.Drawing.Size(120, 22)
        Me.btAceptar.TabIndex = 105
        Me.btAceptar.Text = "btAceptar"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(532, 488)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 106
        '
        'rbCotizacion1Venta
        '
        Me.rbCotizacion1Venta.Location = New System.Drawing.Point(662, 488)
        Me.rbCotizacion1Venta.Name = "rbCotizacion1Venta"
        Me.rbCotizacion1Venta.Size = New System.Drawing.Size(120, 22)
        Me.rbCotizacion1Venta.TabIndex = 107
        Me.rbCotizacion1Venta.Text = "rbCotizacion1Venta"
        '
        'rbCotizacion2Venta
        '
        Me.rbCotizacion2Venta.Location = New System.Drawing.Point(12, 516)
        Me.rbCotizacion2Venta.Name = "rbCotizacion2Venta"
        Me.rbCotizacion2Venta.Size = New System.Drawing.Size(120, 22)
        Me.rbCotizacion2Venta.TabIndex = 108
        Me.rbCotizacion2Venta.Text = "rbCotizacion2Venta"
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Location = New System.Drawing.Point(142, 516)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda2.TabIndex = 109
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Location = New System.Drawing.Point(272, 516)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda3.TabIndex = 110
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Location = New System.Drawing.Point(402, 516)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda4.TabIndex = 111
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Location = New System.Drawing.Point(532, 516)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda5.TabIndex = 112
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Location = New System.Drawing.Point(662, 516)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda6.TabIndex = 113
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Location = New System.Drawing.Point(12, 544)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda7.TabIndex = 114
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Location = New System.Drawing.Point(142, 544)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda8.TabIndex = 115
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.Location = New System.Drawing.Point(272, 544)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda9.TabIndex = 116
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.Location = New System.Drawing.Point(402, 544)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda10.TabIndex = 117
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.Location = New System.Drawing.Point(532, 544)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda11.TabIndex = 118
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Location = New System.Drawing.Point(662, 544)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda12.TabIndex = 119
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.Location = New System.Drawing.Point(12, 572)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda13.TabIndex = 120
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.Location = New System.Drawing.Point(142, 572)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda14.TabIndex = 121
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.Location = New System.Drawing.Point(272, 572)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda15.TabIndex = 122
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(402, 572)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(120, 22)
        Me.NumericUpDown1.TabIndex = 123
        '
        'TxtMoneda16
        '
        Me.TxtMoneda16.Location = New System.Drawing.Point(532, 572)
        Me.TxtMoneda16.Name = "TxtMoneda16"
        Me.TxtMoneda16.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda16.TabIndex = 124
        '
        'btnEnviar
        '
        Me.btnEnviar.Location = New System.Drawing.Point(662, 572)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(120, 22)
        Me.btnEnviar.TabIndex = 125
        Me.btnEnviar.Text = "btnEnviar"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(12, 600)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(120, 22)
        Me.PictureBox2.TabIndex = 126
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(142, 600)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(120, 22)
        Me.LinkLabel1.TabIndex = 127
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(272, 600)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(120, 22)
        Me.Label74.TabIndex = 128
        Me.Label74.Text = "Label74"
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(402, 600)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(120, 22)
        Me.Label75.TabIndex = 129
        Me.Label75.Text = "Label75"
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(532, 600)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(120, 22)
        Me.Label76.TabIndex = 130
        Me.Label76.Text = "Label76"
        '
        'lblDatosRemision
        '
        Me.lblDatosRemision.Location = New System.Drawing.Point(662, 600)
        Me.lblDatosRemision.Name = "lblDatosRemision"
        Me.lblDatosRemision.Size = New System.Drawing.Size(120, 22)
        Me.lblDatosRemision.TabIndex = 131
        Me.lblDatosRemision.Text = "lblDatosRemision"
        '
        'cmdEnviarMail
        '
        Me.cmdEnviarMail.Location = New System.Drawing.Point(12, 628)
        Me.cmdEnviarMail.Name = "cmdEnviarMail"
        Me.cmdEnviarMail.Size = New System.Drawing.Size(120, 22)
        Me.cmdEnviarMail.TabIndex = 132
        Me.cmdEnviarMail.Text = "cmdEnviarMail"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(142, 628)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 22)
        Me.PictureBox1.TabIndex = 133
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(272, 628)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox1.TabIndex = 134
        Me.CheckBox1.Text = "CheckBox1"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(402, 628)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 135
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(532, 628)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 136
        Me.Label2.Text = "Label2"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(662, 628)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.TabIndex = 137
        Me.Label3.Text = "Label3"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(12, 656)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 138
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(142, 656)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 139
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(272, 656)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Label4"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(402, 656)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 141
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(532, 656)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 22)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(662, 656)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "Label7"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(12, 684)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 22)
        Me.Label14.TabIndex = 144
        Me.Label14.Text = "Label14"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(142, 684)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 22)
        Me.Label19.TabIndex = 145
        Me.Label19.Text = "Label19"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(272, 684)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 146
        Me.Label20.Text = "Label20"
        '
        'WinPopup1
        '
        Me.WinPopup1.Location = New System.Drawing.Point(402, 684)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(120, 22)
        Me.WinPopup1.TabIndex = 147
        '
        'txtFocus
        '
        Me.txtFocus.Location = New System.Drawing.Point(532, 684)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(120, 22)
        Me.txtFocus.TabIndex = 148
        '
        'Volcar2
        '
        Me.Volcar2.Location = New System.Drawing.Point(662, 684)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(120, 22)
        Me.Volcar2.TabIndex = 149
        '
        'Nuevo2
        '
        Me.Nuevo2.Location = New System.Drawing.Point(12, 712)
        Me.Nuevo2.Name = "Nuevo2"
        Me.Nuevo2.Size = New System.Drawing.Size(120, 22)
        Me.Nuevo2.TabIndex = 150
        '
        'Volcar1
        '
        Me.Volcar1.Location = New System.Drawing.Point(142, 712)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(120, 22)
        Me.Volcar1.TabIndex = 151
        '
        'Borrar2
        '
        Me.Borrar2.Location = New System.Drawing.Point(272, 712)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(120, 22)
        Me.Borrar2.TabIndex = 152
        '
        'Borrar1
        '
        Me.Borrar1.Location = New System.Drawing.Point(402, 712)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(120, 22)
        Me.Borrar1.TabIndex = 153
        '
        'Copiar2
        '
        Me.Copiar2.Location = New System.Drawing.Point(532, 712)
        Me.Copiar2.Name = "Copiar2"
        Me.Copiar2.Size = New System.Drawing.Size(120, 22)
        Me.Copiar2.TabIndex = 154
        '
        'Zoom2
        '
        Me.Zoom2.Location = New System.Drawing.Point(662, 712)
        Me.Zoom2.Name = "Zoom2"
        Me.Zoom2.Size = New System.Drawing.Size(120, 22)
        Me.Zoom2.TabIndex = 155
        '
        'Copiar1
        '
        Me.Copiar1.Location = New System.Drawing.Point(12, 740)
        Me.Copiar1.Name = "Copiar1"
        Me.Copiar1.Size = New System.Drawing.Size(120, 22)
        Me.Copiar1.TabIndex = 156
        '
        'Zoom1
        '
        Me.Zoom1.Location = New System.Drawing.Point(142, 740)
        Me.Zoom1.Name = "Zoom1"
        Me.Zoom1.Size = New System.Drawing.Size(120, 22)
        Me.Zoom1.TabIndex = 157
        '
        'Nuevo1
        '
        Me.Nuevo1.Location = New System.Drawing.Point(272, 740)
        Me.Nuevo1.Name = "Nuevo1"
        Me.Nuevo1.Size = New System.Drawing.Size(120, 22)
        Me.Nuevo1.TabIndex = 158
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(402, 740)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 159
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(532, 740)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 160
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(662, 740)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 161
        '
        'Linea5
        '
        Me.Linea5.Location = New System.Drawing.Point(12, 768)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(120, 22)
        Me.Linea5.TabIndex = 162
        Me.Linea5.Text = "Linea5"
        '
        'Linea3
        '
        Me.Linea3.Location = New System.Drawing.Point(142, 768)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(120, 22)
        Me.Linea3.TabIndex = 163
        Me.Linea3.Text = "Linea3"
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(272, 768)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(120, 22)
        Me.cmdEliminar.TabIndex = 164
        Me.cmdEliminar.Text = "cmdEliminar"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(402, 768)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(120, 22)
        Me.cmdNuevo.TabIndex = 165
        Me.cmdNuevo.Text = "cmdNuevo"
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Location = New System.Drawing.Point(532, 768)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(120, 22)
        Me.cmdPrimero.TabIndex = 166
        Me.cmdPrimero.Text = "cmdPrimero"
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Location = New System.Drawing.Point(662, 768)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(120, 22)
        Me.cmdBuscar.TabIndex = 167
        Me.cmdBuscar.Text = "cmdBuscar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(12, 796)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(120, 22)
        Me.cmdCancelar.TabIndex = 168
        Me.cmdCancelar.Text = "cmdCancelar"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(142, 796)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(120, 22)
        Me.cmdGrabar.TabIndex = 169
        Me.cmdGrabar.Text = "cmdGrabar"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Location = New System.Drawing.Point(272, 796)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(120, 22)
        Me.cmdUltimo.TabIndex = 170
        Me.cmdUltimo.Text = "cmdUltimo"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Location = New System.Drawing.Point(402, 796)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(120, 22)
        Me.cmdSiguiente.TabIndex = 171
        Me.cmdSiguiente.Text = "cmdSiguiente"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Location = New System.Drawing.Point(532, 796)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(120, 22)
        Me.cmdAnterior.TabIndex = 172
        Me.cmdAnterior.Text = "cmdAnterior"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(662, 796)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 22)
        Me.Label28.TabIndex = 173
        Me.Label28.Text = "Label28"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(12, 824)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 174
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(142, 824)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 22)
        Me.Label29.TabIndex = 175
        Me.Label29.Text = "Label29"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(272, 824)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 22)
        Me.Label18.TabIndex = 176
        Me.Label18.Text = "Label18"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(402, 824)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 22)
        Me.Label17.TabIndex = 177
        Me.Label17.Text = "Label17"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(532, 824)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 178
        Me.Label16.Text = "Label16"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(662, 824)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 179
        Me.Label15.Text = "Label15"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 852)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 180
        Me.Label1.Text = "Label1"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(142, 852)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 181
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(272, 852)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 22)
        Me.Label30.TabIndex = 182
        Me.Label30.Text = "Label30"
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.Location = New System.Drawing.Point(402, 852)
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda17.TabIndex = 183
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.Location = New System.Drawing.Point(532, 852)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda18.TabIndex = 184
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(662, 852)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 185
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.Location = New System.Drawing.Point(12, 880)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda19.TabIndex = 186
        '
        'TxtMoneda20
        '
        Me.TxtMoneda20.Location = New System.Drawing.Point(142, 880)
        Me.TxtMoneda20.Name = "TxtMoneda20"
        Me.TxtMoneda20.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda20.TabIndex = 187
        '
        'rbCotizacion1Compra
        '
        Me.rbCotizacion1Compra.Location = New System.Drawing.Point(272, 880)
        Me.rbCotizacion1Compra.Name = "rbCotizacion1Compra"
        Me.rbCotizacion1Compra.Size = New System.Drawing.Size(120, 22)
        Me.rbCotizacion1Compra.TabIndex = 188
        Me.rbCotizacion1Compra.Text = "rbCotizacion1Compra"
        '
        'rbCotizacion2Compra
        '
        Me.rbCotizacion2Compra.Location = New System.Drawing.Point(402, 880)
        Me.rbCotizacion2Compra.Name = "rbCotizacion2Compra"
        Me.rbCotizacion2Compra.Size = New System.Drawing.Size(120, 22)
        Me.rbCotizacion2Compra.TabIndex = 189
        Me.rbCotizacion2Compra.Text = "rbCotizacion2Compra"
        '
        'TxtMoneda21
        '
        Me.TxtMoneda21.Location = New System.Drawing.Point(532, 880)
        Me.TxtMoneda21.Name = "TxtMoneda21"
        Me.TxtMoneda21.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda21.TabIndex = 190
        '
        'TxtMoneda22
        '
        Me.TxtMoneda22.Location = New System.Drawing.Point(662, 880)
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda22.TabIndex = 191
        '
        'TxtMoneda23
        '
        Me.TxtMoneda23.Location = New System.Drawing.Point(12, 908)
        Me.TxtMoneda23.Name = "TxtMoneda23"
        Me.TxtMoneda23.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda23.TabIndex = 192
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(142, 908)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 193
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(272, 908)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 194
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(402, 908)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 195
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.Location = New System.Drawing.Point(532, 908)
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda24.TabIndex = 196
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(662, 908)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 197
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(12, 936)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 22)
        Me.TextBox16.TabIndex = 198
        '
        'cmdAnular
        '
        Me.cmdAnular.Location = New System.Drawing.Point(142, 936)
        Me.cmdAnular.Name = "cmdAnular"
        Me.cmdAnular.Size = New System.Drawing.Size(120, 22)
        Me.cmdAnular.TabIndex = 199
        Me.cmdAnular.Text = "cmdAnular"
        '
        'TxtMonedaTemp
        '
        Me.TxtMonedaTemp.Location = New System.Drawing.Point(272, 936)
        Me.TxtMonedaTemp.Name = "TxtMonedaTemp"
        Me.TxtMonedaTemp.Size = New System.Drawing.Size(120, 22)
        Me.TxtMonedaTemp.TabIndex = 200
        '
        'TxtMoneda25
        '
        Me.TxtMoneda25.Location = New System.Drawing.Point(402, 936)
        Me.TxtMoneda25.Name = "TxtMoneda25"
        Me.TxtMoneda25.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda25.TabIndex = 201
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(532, 936)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(120, 22)
        Me.TextBox17.TabIndex = 202
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(662, 936)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 22)
        Me.Label31.TabIndex = 203
        Me.Label31.Text = "Label31"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(12, 964)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 22)
        Me.Label32.TabIndex = 204
        Me.Label32.Text = "Label32"
        '
        'TxtMonedaTemp2
        '
        Me.TxtMonedaTemp2.Location = New System.Drawing.Point(142, 964)
        Me.TxtMonedaTemp2.Name = "TxtMonedaTemp2"
        Me.TxtMonedaTemp2.Size = New System.Drawing.Size(120, 22)
        Me.TxtMonedaTemp2.TabIndex = 205
        '
        'TxtMonedaTemp3
        '
        Me.TxtMonedaTemp3.Location = New System.Drawing.Point(272, 964)
        Me.TxtMonedaTemp3.Name = "TxtMonedaTemp3"
        Me.TxtMonedaTemp3.Size = New System.Drawing.Size(120, 22)
        Me.TxtMonedaTemp3.TabIndex = 206
        '
        'TxtMoneda26
        '
        Me.TxtMoneda26.Location = New System.Drawing.Point(402, 964)
        Me.TxtMoneda26.Name = "TxtMoneda26"
        Me.TxtMoneda26.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda26.TabIndex = 207
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(532, 964)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 22)
        Me.Label33.TabIndex = 208
        Me.Label33.Text = "Label33"
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(662, 964)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(120, 22)
        Me.cmdModificar.TabIndex = 209
        Me.cmdModificar.Text = "cmdModificar"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(12, 992)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton4.TabIndex = 210
        Me.RadioButton4.Text = "RadioButton4"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(142, 992)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton3.TabIndex = 211
        Me.RadioButton3.Text = "RadioButton3"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(272, 992)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton1.TabIndex = 212
        Me.RadioButton1.Text = "RadioButton1"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(402, 992)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(120, 22)
        Me.RadioButton2.TabIndex = 213
        Me.RadioButton2.Text = "RadioButton2"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(532, 992)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 22)
        Me.Label34.TabIndex = 214
        Me.Label34.Text = "Label34"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(662, 992)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(120, 22)
        Me.TextBox18.TabIndex = 215
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 1020)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 216
        Me.Label5.Text = "Label5"
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(12, 1054)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(770, 160)
        Me.Panel3.TabIndex = 217
        '
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(12, 1220)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(770, 160)
        Me.TabControl1.TabIndex = 218
        '
        'dgFormaCobro
        '
        Me.dgFormaCobro.Location = New System.Drawing.Point(12, 1386)
        Me.dgFormaCobro.Name = "dgFormaCobro"
        Me.dgFormaCobro.Size = New System.Drawing.Size(770, 160)
        Me.dgFormaCobro.TabIndex = 219
        '
        'myDataGrid
        '
        Me.myDataGrid.Location = New System.Drawing.Point(12, 1552)
        Me.myDataGrid.Name = "myDataGrid"
        Me.myDataGrid.Size = New System.Drawing.Size(770, 160)
        Me.myDataGrid.TabIndex = 220
        '
        'mydatagrid2
        '
        Me.mydatagrid2.Location = New System.Drawing.Point(12, 1718)
        Me.mydatagrid2.Name = "mydatagrid2"
        Me.mydatagrid2.Size = New System.Drawing.Size(770, 160)
        Me.mydatagrid2.TabIndex = 221
        '
        'dgCheque
        '
        Me.dgCheque.Location = New System.Drawing.Point(12, 1884)
        Me.dgCheque.Name = "dgCheque"
        Me.dgCheque.Size = New System.Drawing.Size(770, 160)
        Me.dgCheque.TabIndex = 222
        '
        'dgTarjeta
        '
        Me.dgTarjeta.Location = New System.Drawing.Point(12, 2050)
        Me.dgTarjeta.Name = "dgTarjeta"
        Me.dgTarjeta.Size = New System.Drawing.Size(770, 160)
        Me.dgTarjeta.TabIndex = 223
        '
        'dgNotaCredito
        '
        Me.dgNotaCredito.Location = New System.Drawing.Point(12, 2216)
        Me.dgNotaCredito.Name = "dgNotaCredito"
        Me.dgNotaCredito.Size = New System.Drawing.Size(770, 160)
        Me.dgNotaCredito.TabIndex = 224
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 2382)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(770, 160)
        Me.Panel1.TabIndex = 225
        '
        'DgCuotas
        '
        Me.DgCuotas.Location = New System.Drawing.Point(12, 2548)
        Me.DgCuotas.Name = "DgCuotas"
        Me.DgCuotas.Size = New System.Drawing.Size(770, 160)
        Me.DgCuotas.TabIndex = 226
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(12, 2714)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox4.TabIndex = 227
        Me.GroupBox4.Text = "GroupBox4"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(12, 2880)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox5.TabIndex = 228
        Me.GroupBox5.Text = "GroupBox5"
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(12, 3046)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox6.TabIndex = 229
        Me.GroupBox6.Text = "GroupBox6"
        '
        'GroupBox9
        '
        Me.GroupBox9.Location = New System.Drawing.Point(12, 3212)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox9.TabIndex = 230
        Me.GroupBox9.Text = "GroupBox9"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 3378)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox1.TabIndex = 231
        Me.GroupBox1.Text = "GroupBox1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(12, 3544)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox2.TabIndex = 232
        Me.GroupBox2.Text = "GroupBox2"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 3710)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox3.TabIndex = 233
        Me.GroupBox3.Text = "GroupBox3"
        '
        'dgDetalle
        '
        Me.dgDetalle.Location = New System.Drawing.Point(12, 3876)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(770, 160)
        Me.dgDetalle.TabIndex = 234
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(12, 4042)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(770, 160)
        Me.Panel2.TabIndex = 235
        '
        'GroupBox7
        '
        Me.GroupBox7.Location = New System.Drawing.Point(12, 4208)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox7.TabIndex = 236
        Me.GroupBox7.Text = "GroupBox7"
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(12, 4374)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(770, 160)
        Me.GroupBox8.TabIndex = 237
        Me.GroupBox8.Text = "GroupBox8"
        '
        'TabPage2
        '
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "TabPage2"
        Me.TabControl1.Controls.Add(Me.TabPage2)
        '
        'TabPage3
        '
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "TabPage3"
        Me.TabControl1.Controls.Add(Me.TabPage3)
        '
        'TabPage4
        '
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "TabPage4"
        Me.TabControl1.Controls.Add(Me.TabPage4)
        '
        'TabPage5
        '
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "TabPage5"
        Me.TabControl1.Controls.Add(Me.TabPage5)
        '
        'ventascaja
        '
        Me.ClientSize = New System.Drawing.Size(792, 4546)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TxtMoneda27)
        Me.Controls.Add(Me.TextBox29)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.TxtMoneda28)
        Me.Controls.Add(Me.TxtMoneda29)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.TxtMoneda30)
        Me.Controls.Add(Me.cmdImpBorrador)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.TxtMoneda31)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.TxtMoneda32)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.cmdImprimirTicket)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.cmdSalirFormaCobro)
        Me.Controls.Add(Me.TxtMoneda33)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.TxtMoneda34)
        Me.Controls.Add(Me.TxtMoneda35)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.cmdAceptaFormaCobro)
        Me.Controls.Add(Me.cmdEliminaFormaCobro)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.tabIndex3)
        Me.Controls.Add(Me.TextBox26)
        Me.Controls.Add(Me.TextBox27)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.Label62)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.TextBox30)
        Me.Controls.Add(Me.Label64)
        Me.Controls.Add(Me.Label65)
        Me.Controls.Add(Me.TextBox31)
        Me.Controls.Add(Me.Label66)
        Me.Controls.Add(Me.Label67)
        Me.Controls.Add(Me.tabIndex4)
        Me.Controls.Add(Me.Label68)
        Me.Controls.Add(Me.TextBox32)
        Me.Controls.Add(Me.Label69)
        Me.Controls.Add(Me.TextBox33)
        Me.Controls.Add(Me.Label70)
        Me.Controls.Add(Me.tabIndex5)
        Me.Controls.Add(Me.tabIndex6)
        Me.Controls.Add(Me.TextBox34)
        Me.Controls.Add(Me.Label71)
        Me.Controls.Add(Me.Label72)
        Me.Controls.Add(Me.Label73)
        Me.Controls.Add(Me.cmdCobro)
        Me.Controls.Add(Me.TxtMoneda36)
        Me.Controls.Add(Me.TxtMoneda37)
        Me.Controls.Add(Me.TxtMoneda38)
        Me.Controls.Add(Me.cmdAutoimpresion)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Cmd350)
        Me.Controls.Add(Me.cmdPresupuesto)
        Me.Controls.Add(Me.TextBox35)
        Me.Controls.Add(Me.Linea4)
        Me.Controls.Add(Me.Linea6)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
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
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.rbCotizacion1Venta)
        Me.Controls.Add(Me.rbCotizacion2Venta)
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
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.Label75)
        Me.Controls.Add(Me.Label76)
        Me.Controls.Add(Me.lblDatosRemision)
        Me.Controls.Add(Me.cmdEnviarMail)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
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
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.TxtMoneda17)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.TxtMoneda20)
        Me.Controls.Add(Me.rbCotizacion1Compra)
        Me.Controls.Add(Me.rbCotizacion2Compra)
        Me.Controls.Add(Me.TxtMoneda21)
        Me.Controls.Add(Me.TxtMoneda22)
        Me.Controls.Add(Me.TxtMoneda23)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TxtMoneda24)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.cmdAnular)
        Me.Controls.Add(Me.TxtMonedaTemp)
        Me.Controls.Add(Me.TxtMoneda25)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TxtMonedaTemp2)
        Me.Controls.Add(Me.TxtMonedaTemp3)
        Me.Controls.Add(Me.TxtMoneda26)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.dgFormaCobro)
        Me.Controls.Add(Me.myDataGrid)
        Me.Controls.Add(Me.mydatagrid2)
        Me.Controls.Add(Me.dgCheque)
        Me.Controls.Add(Me.dgTarjeta)
        Me.Controls.Add(Me.dgNotaCredito)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DgCuotas)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox8)
        Me.Name = "VentasCaja"
        Me.Text = "VentasCaja"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
