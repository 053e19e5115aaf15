Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VentaUnif2022))
        Me.TxtCodventa = New System.Windows.Forms.TextBox()
        Me.Lbl_Tipocomprobante = New System.Windows.Forms.Label()
        Me.Lbl_Numero = New System.Windows.Forms.Label()
        Me.TxtTipoComprobante = New System.Windows.Forms.TextBox()
        Me.TxtNumVenta = New System.Windows.Forms.TextBox()
        Me.Lbl_Fecha = New System.Windows.Forms.Label()
        Me.TxtFechaVenta = New System.Windows.Forms.TextBox()
        Me.Lbl_Cotizacion1 = New System.Windows.Forms.Label()
        Me.Lbl_Cotizacion2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupPresupuesto = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Tb_numremision = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TxtPresupuestoCompro = New System.Windows.Forms.TextBox()
        Me.TxtPresupuesto = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.DGPresupuestos = New System.Windows.Forms.DataGridView()
        Me.PRESUPUESTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Txt_Presupuestos = New System.Windows.Forms.TextBox()
        Me.TxtTotalPresupuestos = New TxtMoneda.TxtMoneda(Me.components)
        Me.LblTipoTransaccion = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblAnticipo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtPorcenAnticipo = New TxtMoneda.TxtMoneda(Me.components)
        Me.Txt_Transaccion = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtObra = New System.Windows.Forms.TextBox()
        Me.LblObra = New System.Windows.Forms.Label()
        Me.LblCondicionPago = New System.Windows.Forms.Label()
        Me.LblFecgra = New System.Windows.Forms.Label()
        Me.TxtCondicionVenta = New System.Windows.Forms.TextBox()
        Me.LblCondicionVenta = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtCondicionPago = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.LblTipoComprobante = New System.Windows.Forms.Label()
        Me.LblNroPresupuesto = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtMoneda30 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Lbl_Sucursal = New System.Windows.Forms.Label()
        Me.Lbl_Moneda = New System.Windows.Forms.Label()
        Me.TxtMonedaPrincipal = New System.Windows.Forms.TextBox()
        Me.LblMonedaPrincipal = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtDirEnvio = New System.Windows.Forms.TextBox()
        Me.TxtDescuento = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtTotalCantidad = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtSucursal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Lbl_Cliente = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtVendedor = New System.Windows.Forms.TextBox()
        Me.LblVendedor = New System.Windows.Forms.Label()
        Me.TxtSubTotalGravada = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtSubTotalExenta = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtDetalleGravada = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtDetalleExenta = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtProductoPrecio = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtCantidad = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtProductoDescripcion = New System.Windows.Forms.TextBox()
        Me.TxtProducto = New System.Windows.Forms.TextBox()
        Me.TxtCliente = New System.Windows.Forms.TextBox()
        Me.Volcar2 = New System.Windows.Forms.PictureBox()
        Me.Nuevo1 = New System.Windows.Forms.PictureBox()
        Me.Nuevo2 = New System.Windows.Forms.PictureBox()
        Me.Volcar1 = New System.Windows.Forms.PictureBox()
        Me.Copiar2 = New System.Windows.Forms.PictureBox()
        Me.Zoom2 = New System.Windows.Forms.PictureBox()
        Me.Copiar1 = New System.Windows.Forms.PictureBox()
        Me.Zoom1 = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Borrar2 = New System.Windows.Forms.PictureBox()
        Me.Borrar1 = New System.Windows.Forms.PictureBox()
        Me.DgDetalle = New System.Windows.Forms.DataGrid()
        Me.TxtMonedaTemp3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMonedaTemp2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMonedaTemp = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda23 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtTipoventa = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.LblSucursal = New System.Windows.Forms.Label()
        Me.LblCliente = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RbCotizacion1Venta = New System.Windows.Forms.RadioButton()
        Me.RbCotizacion1Compra = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RbCotizacion2Venta = New System.Windows.Forms.RadioButton()
        Me.RbCotizacion2Compra = New System.Windows.Forms.RadioButton()
        Me.TxtCotizacion2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtCotizacion1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtFocus = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Linea5 = New System.Windows.Forms.Label()
        Me.Linea3 = New System.Windows.Forms.Label()
        Me.Linea1 = New System.Windows.Forms.Label()
        Me.Linea6 = New System.Windows.Forms.Label()
        Me.Linea4 = New System.Windows.Forms.Label()
        Me.Linea2 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtMoneda16 = New TxtMoneda.TxtMoneda(Me.components)
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.TxtObservacion = New System.Windows.Forms.TextBox()
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.BtCancelar = New System.Windows.Forms.Button()
        Me.BtAceptar = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Textfocus2 = New System.Windows.Forms.TextBox()
        Me.DgCuotas = New System.Windows.Forms.DataGrid()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TxtMoneda25 = New TxtMoneda.TxtMoneda(Me.components)
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda27 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.DataGrid2 = New System.Windows.Forms.DataGrid()
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda28 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda29 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda31 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda32 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda33 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda34 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda35 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda36 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtCodPresupuesto = New System.Windows.Forms.TextBox()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.TxtSaldoCliente = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtTotalAnticipo = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtTotalFactura = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtTotalIva = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtTotalDescuento = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtTotal = New TxtMoneda.TxtMoneda(Me.components)
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdEliminar = New System.Windows.Forms.Button()
        Me.CmdNuevo = New System.Windows.Forms.Button()
        Me.CmdPrimero = New System.Windows.Forms.Button()
        Me.CmdBuscar = New System.Windows.Forms.Button()
        Me.CmdCancelar = New System.Windows.Forms.Button()
        Me.CmdGrabar = New System.Windows.Forms.Button()
        Me.CmdAnular = New System.Windows.Forms.Button()
        Me.CmdUltimo = New System.Windows.Forms.Button()
        Me.CmdSiguiente = New System.Windows.Forms.Button()
        Me.CmdAnterior = New System.Windows.Forms.Button()
        Me.CmdModificar = New System.Windows.Forms.Button()
        Me.CmdImprimir = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdEnviarMail = New System.Windows.Forms.Button()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtProfesional = New System.Windows.Forms.TextBox()
        Me.LblProfesional = New System.Windows.Forms.Label()
        Me.TxtComisionProfesional = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLblFacturaDE = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupPresupuesto.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DGPresupuestos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nuevo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nuevo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Copiar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Zoom2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Copiar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgCuotas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtCodventa
        '
        Me.TxtCodventa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCodventa.Location = New System.Drawing.Point(0, 15)
        Me.TxtCodventa.Name = "TxtCodventa"
        Me.TxtCodventa.Size = New System.Drawing.Size(100, 20)
        Me.TxtCodventa.TabIndex = 0
        Me.TxtCodventa.Text = "TextBox1"
        '
        'Lbl_Tipocomprobante
        '
        Me.Lbl_Tipocomprobante.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Tipocomprobante.Location = New System.Drawing.Point(-17, 40)
        Me.Lbl_Tipocomprobante.Name = "Lbl_Tipocomprobante"
        Me.Lbl_Tipocomprobante.Size = New System.Drawing.Size(128, 23)
        Me.Lbl_Tipocomprobante.TabIndex = 2
        Me.Lbl_Tipocomprobante.Text = "Tipo comprobante"
        Me.Lbl_Tipocomprobante.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_Numero
        '
        Me.Lbl_Numero.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Numero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Numero.Location = New System.Drawing.Point(317, 40)
        Me.Lbl_Numero.Name = "Lbl_Numero"
        Me.Lbl_Numero.Size = New System.Drawing.Size(70, 23)
        Me.Lbl_Numero.TabIndex = 4
        Me.Lbl_Numero.Text = "Numero"
        Me.Lbl_Numero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTipoComprobante
        '
        Me.TxtTipoComprobante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTipoComprobante.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtTipoComprobante.Location = New System.Drawing.Point(118, 40)
        Me.TxtTipoComprobante.Name = "TxtTipoComprobante"
        Me.TxtTipoComprobante.Size = New System.Drawing.Size(96, 20)
        Me.TxtTipoComprobante.TabIndex = 2
        Me.TxtTipoComprobante.Text = "TXTTIPOCOMPROBANTE"
        '
        'TxtNumVenta
        '
        Me.TxtNumVenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNumVenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumVenta.ForeColor = System.Drawing.Color.AliceBlue
        Me.TxtNumVenta.Location = New System.Drawing.Point(388, 40)
        Me.TxtNumVenta.MaxLength = 16
        Me.TxtNumVenta.Name = "TxtNumVenta"
        Me.TxtNumVenta.Size = New System.Drawing.Size(128, 24)
        Me.TxtNumVenta.TabIndex = 3
        Me.TxtNumVenta.Text = "TxtNumVenta"
        '
        'Lbl_Fecha
        '
        Me.Lbl_Fecha.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Fecha.Location = New System.Drawing.Point(46, 64)
        Me.Lbl_Fecha.Name = "Lbl_Fecha"
        Me.Lbl_Fecha.Size = New System.Drawing.Size(64, 23)
        Me.Lbl_Fecha.TabIndex = 7
        Me.Lbl_Fecha.Text = "Fecha"
        Me.Lbl_Fecha.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtFechaVenta
        '
        Me.TxtFechaVenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFechaVenta.Location = New System.Drawing.Point(117, 64)
        Me.TxtFechaVenta.Name = "TxtFechaVenta"
        Me.TxtFechaVenta.Size = New System.Drawing.Size(96, 20)
        Me.TxtFechaVenta.TabIndex = 4
        Me.TxtFechaVenta.Text = "TxtFechaVenta"
        '
        'Lbl_Cotizacion1
        '
        Me.Lbl_Cotizacion1.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Cotizacion1.Location = New System.Drawing.Point(-8, 16)
        Me.Lbl_Cotizacion1.Name = "Lbl_Cotizacion1"
        Me.Lbl_Cotizacion1.Size = New System.Drawing.Size(112, 23)
        Me.Lbl_Cotizacion1.TabIndex = 11
        Me.Lbl_Cotizacion1.Text = "Label6"
        Me.Lbl_Cotizacion1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_Cotizacion2
        '
        Me.Lbl_Cotizacion2.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Cotizacion2.Location = New System.Drawing.Point(-8, 40)
        Me.Lbl_Cotizacion2.Name = "Lbl_Cotizacion2"
        Me.Lbl_Cotizacion2.Size = New System.Drawing.Size(112, 23)
        Me.Lbl_Cotizacion2.TabIndex = 13
        Me.Lbl_Cotizacion2.Text = "Label7"
        Me.Lbl_Cotizacion2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.GroupPresupuesto)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.TxtTotalPresupuestos)
        Me.GroupBox1.Controls.Add(Me.LblTipoTransaccion)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.LblAnticipo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtPorcenAnticipo)
        Me.GroupBox1.Controls.Add(Me.Txt_Transaccion)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.TxtObra)
        Me.GroupBox1.Controls.Add(Me.LblObra)
        Me.GroupBox1.Controls.Add(Me.LblCondicionPago)
        Me.GroupBox1.Controls.Add(Me.LblFecgra)
        Me.GroupBox1.Controls.Add(Me.TxtCondicionVenta)
        Me.GroupBox1.Controls.Add(Me.LblCondicionVenta)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.TxtCondicionPago)
        Me.GroupBox1.Controls.Add(Me.Lbl_Numero)
        Me.GroupBox1.Controls.Add(Me.TextBox8)
        Me.GroupBox1.Controls.Add(Me.TxtNumVenta)
        Me.GroupBox1.Controls.Add(Me.Lbl_Tipocomprobante)
        Me.GroupBox1.Controls.Add(Me.TxtTipoComprobante)
        Me.GroupBox1.Controls.Add(Me.LblTipoComprobante)
        Me.GroupBox1.Controls.Add(Me.LblNroPresupuesto)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda30)
        Me.GroupBox1.Controls.Add(Me.Lbl_Sucursal)
        Me.GroupBox1.Controls.Add(Me.Lbl_Moneda)
        Me.GroupBox1.Controls.Add(Me.TxtMonedaPrincipal)
        Me.GroupBox1.Controls.Add(Me.LblMonedaPrincipal)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.TxtDirEnvio)
        Me.GroupBox1.Controls.Add(Me.TxtDescuento)
        Me.GroupBox1.Controls.Add(Me.TxtCodventa)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.TxtTotalCantidad)
        Me.GroupBox1.Controls.Add(Me.TxtSucursal)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.TxtFechaVenta)
        Me.GroupBox1.Controls.Add(Me.Lbl_Fecha)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda9)
        Me.GroupBox1.Controls.Add(Me.Lbl_Cliente)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.TxtVendedor)
        Me.GroupBox1.Controls.Add(Me.LblVendedor)
        Me.GroupBox1.Controls.Add(Me.TxtSubTotalGravada)
        Me.GroupBox1.Controls.Add(Me.TxtSubTotalExenta)
        Me.GroupBox1.Controls.Add(Me.TxtDetalleGravada)
        Me.GroupBox1.Controls.Add(Me.TxtDetalleExenta)
        Me.GroupBox1.Controls.Add(Me.TxtProductoPrecio)
        Me.GroupBox1.Controls.Add(Me.TxtCantidad)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.TxtProductoDescripcion)
        Me.GroupBox1.Controls.Add(Me.TxtProducto)
        Me.GroupBox1.Controls.Add(Me.TxtCliente)
        Me.GroupBox1.Controls.Add(Me.Volcar2)
        Me.GroupBox1.Controls.Add(Me.Nuevo1)
        Me.GroupBox1.Controls.Add(Me.Nuevo2)
        Me.GroupBox1.Controls.Add(Me.Volcar1)
        Me.GroupBox1.Controls.Add(Me.Copiar2)
        Me.GroupBox1.Controls.Add(Me.Zoom2)
        Me.GroupBox1.Controls.Add(Me.Copiar1)
        Me.GroupBox1.Controls.Add(Me.Zoom1)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Borrar2)
        Me.GroupBox1.Controls.Add(Me.Borrar1)
        Me.GroupBox1.Controls.Add(Me.DgDetalle)
        Me.GroupBox1.Controls.Add(Me.TxtMonedaTemp3)
        Me.GroupBox1.Controls.Add(Me.TxtMonedaTemp2)
        Me.GroupBox1.Controls.Add(Me.TxtMonedaTemp)
        Me.GroupBox1.Controls.Add(Me.TextBox14)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda23)
        Me.GroupBox1.Controls.Add(Me.TxtTipoventa)
        Me.GroupBox1.Controls.Add(Me.TextBox12)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda24)
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.TextBox16)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.TextBox15)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda22)
        Me.GroupBox1.Controls.Add(Me.LblSucursal)
        Me.GroupBox1.Controls.Add(Me.LblCliente)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.TxtFocus)
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.Linea5)
        Me.GroupBox1.Controls.Add(Me.Linea3)
        Me.GroupBox1.Controls.Add(Me.Linea1)
        Me.GroupBox1.Controls.Add(Me.Linea6)
        Me.GroupBox1.Controls.Add(Me.Linea4)
        Me.GroupBox1.Controls.Add(Me.Linea2)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda1)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda15)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda21)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda20)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda19)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda18)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda12)
        Me.GroupBox1.Location = New System.Drawing.Point(7, -2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(730, 572)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupPresupuesto
        '
        Me.GroupPresupuesto.Controls.Add(Me.Label2)
        Me.GroupPresupuesto.Controls.Add(Me.Tb_numremision)
        Me.GroupPresupuesto.Controls.Add(Me.Label49)
        Me.GroupPresupuesto.Controls.Add(Me.Label37)
        Me.GroupPresupuesto.Controls.Add(Me.TxtPresupuestoCompro)
        Me.GroupPresupuesto.Controls.Add(Me.TxtPresupuesto)
        Me.GroupPresupuesto.Location = New System.Drawing.Point(524, 11)
        Me.GroupPresupuesto.Name = "GroupPresupuesto"
        Me.GroupPresupuesto.Size = New System.Drawing.Size(204, 92)
        Me.GroupPresupuesto.TabIndex = 492
        Me.GroupPresupuesto.TabStop = False
        Me.GroupPresupuesto.Text = "PRESUPUESTO"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 23)
        Me.Label2.TabIndex = 534
        Me.Label2.Text = "numero"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Tb_numremision
        '
        Me.Tb_numremision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tb_numremision.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Tb_numremision.Location = New System.Drawing.Point(115, 65)
        Me.Tb_numremision.Name = "Tb_numremision"
        Me.Tb_numremision.Size = New System.Drawing.Size(87, 20)
        Me.Tb_numremision.TabIndex = 531
        Me.Tb_numremision.Text = "TB_NUMREMISION"
        Me.Tb_numremision.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(39, 69)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(73, 13)
        Me.Label49.TabIndex = 530
        Me.Label49.Text = "Remisión Nro:"
        Me.Label49.Visible = False
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(8, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(120, 23)
        Me.Label37.TabIndex = 458
        Me.Label37.Text = "tipo comprobante"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtPresupuestoCompro
        '
        Me.TxtPresupuestoCompro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPresupuestoCompro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtPresupuestoCompro.Location = New System.Drawing.Point(130, 16)
        Me.TxtPresupuestoCompro.Name = "TxtPresupuestoCompro"
        Me.TxtPresupuestoCompro.Size = New System.Drawing.Size(72, 20)
        Me.TxtPresupuestoCompro.TabIndex = 457
        Me.TxtPresupuestoCompro.Text = "TXTPRESUPUESTOCOMPRO"
        '
        'TxtPresupuesto
        '
        Me.TxtPresupuesto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPresupuesto.Location = New System.Drawing.Point(114, 40)
        Me.TxtPresupuesto.MaxLength = 9
        Me.TxtPresupuesto.Name = "TxtPresupuesto"
        Me.TxtPresupuesto.Size = New System.Drawing.Size(88, 20)
        Me.TxtPresupuesto.TabIndex = 459
        Me.TxtPresupuesto.Text = "TxtPresupuesto"
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Red
        Me.Label35.Location = New System.Drawing.Point(286, 100)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(280, 24)
        Me.Label35.TabIndex = 499
        Me.Label35.Text = "Obs: El cliente es Exento"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label35.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.DGPresupuestos)
        Me.Panel3.Controls.Add(Me.Label50)
        Me.Panel3.Controls.Add(Me.Label52)
        Me.Panel3.Controls.Add(Me.Button2)
        Me.Panel3.Controls.Add(Me.Button3)
        Me.Panel3.Controls.Add(Me.Txt_Presupuestos)
        Me.Panel3.Location = New System.Drawing.Point(168, 269)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(328, 256)
        Me.Panel3.TabIndex = 532
        Me.Panel3.Visible = False
        '
        'DGPresupuestos
        '
        Me.DGPresupuestos.AllowUserToAddRows = False
        Me.DGPresupuestos.AllowUserToResizeRows = False
        Me.DGPresupuestos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGPresupuestos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PRESUPUESTO, Me.TOTAL})
        Me.DGPresupuestos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGPresupuestos.Location = New System.Drawing.Point(10, 37)
        Me.DGPresupuestos.Name = "DGPresupuestos"
        Me.DGPresupuestos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGPresupuestos.Size = New System.Drawing.Size(305, 150)
        Me.DGPresupuestos.TabIndex = 464
        '
        'PRESUPUESTO
        '
        Me.PRESUPUESTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.PRESUPUESTO.DataPropertyName = "PRESUPUESTO"
        DataGridViewCellStyle11.Format = "N0"
        DataGridViewCellStyle11.NullValue = "0"
        Me.PRESUPUESTO.DefaultCellStyle = DataGridViewCellStyle11
        Me.PRESUPUESTO.HeaderText = "PRESUPUESTO"
        Me.PRESUPUESTO.Name = "PRESUPUESTO"
        Me.PRESUPUESTO.Width = 113
        '
        'TOTAL
        '
        Me.TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.TOTAL.DataPropertyName = "TOTAL"
        DataGridViewCellStyle12.Format = "N0"
        DataGridViewCellStyle12.NullValue = "0"
        Me.TOTAL.DefaultCellStyle = DataGridViewCellStyle12
        Me.TOTAL.HeaderText = "TOTAL"
        Me.TOTAL.Name = "TOTAL"
        Me.TOTAL.Width = 67
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(-4, 192)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(90, 23)
        Me.Label50.TabIndex = 463
        Me.Label50.Text = "Eliminar (Supr)"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(1, 8)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(76, 23)
        Me.Label52.TabIndex = 1
        Me.Label52.Text = "Presupuesto*"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Location = New System.Drawing.Point(164, 224)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 15
        Me.Button2.Text = "Cancelar"
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(90, 224)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 14
        Me.Button3.Text = "Aceptar"
        '
        'Txt_Presupuestos
        '
        Me.Txt_Presupuestos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txt_Presupuestos.Location = New System.Drawing.Point(79, 11)
        Me.Txt_Presupuestos.Name = "Txt_Presupuestos"
        Me.Txt_Presupuestos.Size = New System.Drawing.Size(100, 20)
        Me.Txt_Presupuestos.TabIndex = 5
        Me.Txt_Presupuestos.Text = ""
        '
        'TxtTotalPresupuestos
        '
        Me.TxtTotalPresupuestos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotalPresupuestos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalPresupuestos.Location = New System.Drawing.Point(112, 535)
        Me.TxtTotalPresupuestos.Name = "TxtTotalPresupuestos"
        Me.TxtTotalPresupuestos.ReadOnly = True
        Me.TxtTotalPresupuestos.Size = New System.Drawing.Size(90, 20)
        Me.TxtTotalPresupuestos.TabIndex = 461
        Me.TxtTotalPresupuestos.Text = "TxtTotalPresupuestos"
        Me.TxtTotalPresupuestos.TxtMonedaBase = "0"
        Me.TxtTotalPresupuestos.TxtMonedaDecimales = Nothing
        '
        'LblTipoTransaccion
        '
        Me.LblTipoTransaccion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblTipoTransaccion.BackColor = System.Drawing.Color.Transparent
        Me.LblTipoTransaccion.Location = New System.Drawing.Point(444, 5)
        Me.LblTipoTransaccion.Name = "LblTipoTransaccion"
        Me.LblTipoTransaccion.Size = New System.Drawing.Size(74, 23)
        Me.LblTipoTransaccion.TabIndex = 533
        Me.LblTipoTransaccion.Text = "Tipo Transac."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 533)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 23)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Total Presupuestos"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblAnticipo
        '
        Me.LblAnticipo.BackColor = System.Drawing.Color.Transparent
        Me.LblAnticipo.Location = New System.Drawing.Point(473, 146)
        Me.LblAnticipo.Name = "LblAnticipo"
        Me.LblAnticipo.Size = New System.Drawing.Size(59, 23)
        Me.LblAnticipo.TabIndex = 531
        Me.LblAnticipo.Text = "Anticipo %"
        Me.LblAnticipo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblAnticipo.Visible = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(335, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 23)
        Me.Label1.TabIndex = 531
        Me.Label1.Text = "Tipo Operac."
        '
        'TxtPorcenAnticipo
        '
        Me.TxtPorcenAnticipo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPorcenAnticipo.Location = New System.Drawing.Point(532, 148)
        Me.TxtPorcenAnticipo.MaxLength = 7
        Me.TxtPorcenAnticipo.Name = "TxtPorcenAnticipo"
        Me.TxtPorcenAnticipo.ReadOnly = True
        Me.TxtPorcenAnticipo.Size = New System.Drawing.Size(71, 20)
        Me.TxtPorcenAnticipo.TabIndex = 530
        Me.TxtPorcenAnticipo.Text = "TxtPorcenAnticipo"
        Me.TxtPorcenAnticipo.TxtMonedaBase = "0"
        Me.TxtPorcenAnticipo.TxtMonedaDecimales = "4"
        Me.TxtPorcenAnticipo.Visible = False
        '
        'Txt_Transaccion
        '
        Me.Txt_Transaccion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txt_Transaccion.Location = New System.Drawing.Point(411, 11)
        Me.Txt_Transaccion.MaxLength = 16
        Me.Txt_Transaccion.Name = "Txt_Transaccion"
        Me.Txt_Transaccion.Size = New System.Drawing.Size(32, 20)
        Me.Txt_Transaccion.TabIndex = 530
        Me.Txt_Transaccion.Text = "Txt_Transaccion"
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Location = New System.Drawing.Point(38, 109)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(72, 23)
        Me.Label44.TabIndex = 529
        Me.Label44.Text = "Obra"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtObra
        '
        Me.TxtObra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtObra.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtObra.Location = New System.Drawing.Point(118, 111)
        Me.TxtObra.Name = "TxtObra"
        Me.TxtObra.Size = New System.Drawing.Size(96, 20)
        Me.TxtObra.TabIndex = 527
        Me.TxtObra.Text = "TXTOBRA"
        '
        'LblObra
        '
        Me.LblObra.BackColor = System.Drawing.Color.Transparent
        Me.LblObra.Location = New System.Drawing.Point(219, 114)
        Me.LblObra.Name = "LblObra"
        Me.LblObra.Size = New System.Drawing.Size(306, 18)
        Me.LblObra.TabIndex = 528
        Me.LblObra.Text = "LblObra"
        '
        'LblCondicionPago
        '
        Me.LblCondicionPago.BackColor = System.Drawing.Color.Transparent
        Me.LblCondicionPago.Location = New System.Drawing.Point(552, 202)
        Me.LblCondicionPago.Name = "LblCondicionPago"
        Me.LblCondicionPago.Size = New System.Drawing.Size(176, 23)
        Me.LblCondicionPago.TabIndex = 524
        Me.LblCondicionPago.Text = "LblCondicionPago"
        Me.LblCondicionPago.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblFecgra
        '
        Me.LblFecgra.BackColor = System.Drawing.Color.Transparent
        Me.LblFecgra.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFecgra.Location = New System.Drawing.Point(216, 64)
        Me.LblFecgra.Name = "LblFecgra"
        Me.LblFecgra.Size = New System.Drawing.Size(104, 22)
        Me.LblFecgra.TabIndex = 523
        Me.LblFecgra.Text = "LblFecgra"
        '
        'TxtCondicionVenta
        '
        Me.TxtCondicionVenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCondicionVenta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCondicionVenta.Location = New System.Drawing.Point(118, 181)
        Me.TxtCondicionVenta.Name = "TxtCondicionVenta"
        Me.TxtCondicionVenta.Size = New System.Drawing.Size(96, 20)
        Me.TxtCondicionVenta.TabIndex = 515
        Me.TxtCondicionVenta.Text = "TXTCONDICIONVENTA"
        '
        'LblCondicionVenta
        '
        Me.LblCondicionVenta.BackColor = System.Drawing.Color.Transparent
        Me.LblCondicionVenta.Location = New System.Drawing.Point(224, 181)
        Me.LblCondicionVenta.Name = "LblCondicionVenta"
        Me.LblCondicionVenta.Size = New System.Drawing.Size(145, 23)
        Me.LblCondicionVenta.TabIndex = 514
        Me.LblCondicionVenta.Text = "LblCondicionVenta"
        Me.LblCondicionVenta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(362, 202)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(104, 23)
        Me.Label41.TabIndex = 513
        Me.Label41.Text = "Condicion de Pago"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtCondicionPago
        '
        Me.TxtCondicionPago.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCondicionPago.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCondicionPago.Location = New System.Drawing.Point(472, 202)
        Me.TxtCondicionPago.MaxLength = 100
        Me.TxtCondicionPago.Name = "TxtCondicionPago"
        Me.TxtCondicionPago.Size = New System.Drawing.Size(80, 20)
        Me.TxtCondicionPago.TabIndex = 502
        Me.TxtCondicionPago.Text = "TXTCONDICIONPAGO"
        '
        'TextBox8
        '
        Me.TextBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.Location = New System.Drawing.Point(9, 552)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(64, 20)
        Me.TextBox8.TabIndex = 450
        Me.TextBox8.Text = "TextBox8"
        '
        'LblTipoComprobante
        '
        Me.LblTipoComprobante.BackColor = System.Drawing.Color.Transparent
        Me.LblTipoComprobante.Location = New System.Drawing.Point(216, 40)
        Me.LblTipoComprobante.Name = "LblTipoComprobante"
        Me.LblTipoComprobante.Size = New System.Drawing.Size(120, 24)
        Me.LblTipoComprobante.TabIndex = 36
        Me.LblTipoComprobante.Text = "LblTipoComprobante"
        '
        'LblNroPresupuesto
        '
        Me.LblNroPresupuesto.BackColor = System.Drawing.Color.Transparent
        Me.LblNroPresupuesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNroPresupuesto.Location = New System.Drawing.Point(570, 152)
        Me.LblNroPresupuesto.Name = "LblNroPresupuesto"
        Me.LblNroPresupuesto.Size = New System.Drawing.Size(152, 55)
        Me.LblNroPresupuesto.TabIndex = 503
        Me.LblNroPresupuesto.Text = "Presup. N°"
        Me.LblNroPresupuesto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Location = New System.Drawing.Point(6, 178)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(104, 24)
        Me.Label38.TabIndex = 501
        Me.Label38.Text = "Condicion de venta"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda30
        '
        Me.TxtMoneda30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda30.Location = New System.Drawing.Point(405, 281)
        Me.TxtMoneda30.Name = "TxtMoneda30"
        Me.TxtMoneda30.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda30.TabIndex = 497
        Me.TxtMoneda30.Text = "TxtMoneda30"
        Me.TxtMoneda30.TxtMonedaBase = "0"
        Me.TxtMoneda30.TxtMonedaDecimales = Nothing
        Me.TxtMoneda30.Visible = False
        '
        'Lbl_Sucursal
        '
        Me.Lbl_Sucursal.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Sucursal.Location = New System.Drawing.Point(-1, 14)
        Me.Lbl_Sucursal.Name = "Lbl_Sucursal"
        Me.Lbl_Sucursal.Size = New System.Drawing.Size(112, 23)
        Me.Lbl_Sucursal.TabIndex = 482
        Me.Lbl_Sucursal.Text = "Sucursal"
        Me.Lbl_Sucursal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_Moneda
        '
        Me.Lbl_Moneda.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Moneda.Location = New System.Drawing.Point(240, 64)
        Me.Lbl_Moneda.Name = "Lbl_Moneda"
        Me.Lbl_Moneda.Size = New System.Drawing.Size(80, 23)
        Me.Lbl_Moneda.TabIndex = 495
        Me.Lbl_Moneda.Text = "moneda"
        Me.Lbl_Moneda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMonedaPrincipal
        '
        Me.TxtMonedaPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaPrincipal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMonedaPrincipal.Location = New System.Drawing.Point(328, 64)
        Me.TxtMonedaPrincipal.Name = "TxtMonedaPrincipal"
        Me.TxtMonedaPrincipal.Size = New System.Drawing.Size(48, 20)
        Me.TxtMonedaPrincipal.TabIndex = 494
        Me.TxtMonedaPrincipal.Text = "TXTMONEDAPRINCIPAL"
        '
        'LblMonedaPrincipal
        '
        Me.LblMonedaPrincipal.BackColor = System.Drawing.Color.Transparent
        Me.LblMonedaPrincipal.Location = New System.Drawing.Point(384, 64)
        Me.LblMonedaPrincipal.Name = "LblMonedaPrincipal"
        Me.LblMonedaPrincipal.Size = New System.Drawing.Size(128, 23)
        Me.LblMonedaPrincipal.TabIndex = 496
        Me.LblMonedaPrincipal.Text = "LblMonedaPrincipal"
        Me.LblMonedaPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(-40, 156)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(152, 23)
        Me.Label34.TabIndex = 491
        Me.Label34.Text = "Direccion de envio"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtDirEnvio
        '
        Me.TxtDirEnvio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDirEnvio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtDirEnvio.Location = New System.Drawing.Point(118, 158)
        Me.TxtDirEnvio.Name = "TxtDirEnvio"
        Me.TxtDirEnvio.Size = New System.Drawing.Size(350, 20)
        Me.TxtDirEnvio.TabIndex = 490
        Me.TxtDirEnvio.Text = "TXTDIRENVIO"
        '
        'TxtDescuento
        '
        Me.TxtDescuento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDescuento.Location = New System.Drawing.Point(626, 105)
        Me.TxtDescuento.Name = "TxtDescuento"
        Me.TxtDescuento.Size = New System.Drawing.Size(95, 20)
        Me.TxtDescuento.TabIndex = 5
        Me.TxtDescuento.Text = "TxtDescuento"
        Me.TxtDescuento.TxtMonedaBase = "0"
        Me.TxtDescuento.TxtMonedaDecimales = Nothing
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(208, 548)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(128, 23)
        Me.Label33.TabIndex = 487
        Me.Label33.Text = "Total Cantidad"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotalCantidad
        '
        Me.TxtTotalCantidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtTotalCantidad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotalCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalCantidad.Location = New System.Drawing.Point(346, 548)
        Me.TxtTotalCantidad.Name = "TxtTotalCantidad"
        Me.TxtTotalCantidad.ReadOnly = True
        Me.TxtTotalCantidad.Size = New System.Drawing.Size(64, 20)
        Me.TxtTotalCantidad.TabIndex = 486
        Me.TxtTotalCantidad.Text = "TxtTotalCantidad"
        Me.TxtTotalCantidad.TxtMonedaBase = "0"
        Me.TxtTotalCantidad.TxtMonedaDecimales = Nothing
        '
        'TxtSucursal
        '
        Me.TxtSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSucursal.Location = New System.Drawing.Point(118, 16)
        Me.TxtSucursal.Name = "TxtSucursal"
        Me.TxtSucursal.Size = New System.Drawing.Size(96, 20)
        Me.TxtSucursal.TabIndex = 0
        Me.TxtSucursal.Text = "TxtSucursal"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(592, 231)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 22)
        Me.Label13.TabIndex = 443
        Me.Label13.Text = "Gravada"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Location = New System.Drawing.Point(351, 270)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda9.TabIndex = 466
        Me.TxtMoneda9.Text = "TxtMoneda18"
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
        Me.TxtMoneda9.Visible = False
        '
        'Lbl_Cliente
        '
        Me.Lbl_Cliente.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Cliente.Location = New System.Drawing.Point(40, 86)
        Me.Lbl_Cliente.Name = "Lbl_Cliente"
        Me.Lbl_Cliente.Size = New System.Drawing.Size(72, 23)
        Me.Lbl_Cliente.TabIndex = 460
        Me.Lbl_Cliente.Text = "Cliente"
        Me.Lbl_Cliente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(-32, 132)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(144, 23)
        Me.Label28.TabIndex = 458
        Me.Label28.Text = "Vendedor"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtVendedor
        '
        Me.TxtVendedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtVendedor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtVendedor.Location = New System.Drawing.Point(118, 134)
        Me.TxtVendedor.Name = "TxtVendedor"
        Me.TxtVendedor.Size = New System.Drawing.Size(96, 20)
        Me.TxtVendedor.TabIndex = 6
        Me.TxtVendedor.Text = "TXTVENDEDOR"
        '
        'LblVendedor
        '
        Me.LblVendedor.BackColor = System.Drawing.Color.Transparent
        Me.LblVendedor.Location = New System.Drawing.Point(217, 134)
        Me.LblVendedor.Name = "LblVendedor"
        Me.LblVendedor.Size = New System.Drawing.Size(240, 23)
        Me.LblVendedor.TabIndex = 459
        Me.LblVendedor.Text = "LblVendedor"
        Me.LblVendedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtSubTotalGravada
        '
        Me.TxtSubTotalGravada.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtSubTotalGravada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSubTotalGravada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSubTotalGravada.Location = New System.Drawing.Point(587, 548)
        Me.TxtSubTotalGravada.Name = "TxtSubTotalGravada"
        Me.TxtSubTotalGravada.ReadOnly = True
        Me.TxtSubTotalGravada.Size = New System.Drawing.Size(88, 20)
        Me.TxtSubTotalGravada.TabIndex = 455
        Me.TxtSubTotalGravada.Text = "TxtSubTotalGravada"
        Me.TxtSubTotalGravada.TxtMonedaBase = "0"
        Me.TxtSubTotalGravada.TxtMonedaDecimales = Nothing
        '
        'TxtSubTotalExenta
        '
        Me.TxtSubTotalExenta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtSubTotalExenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSubTotalExenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSubTotalExenta.Location = New System.Drawing.Point(504, 548)
        Me.TxtSubTotalExenta.Name = "TxtSubTotalExenta"
        Me.TxtSubTotalExenta.ReadOnly = True
        Me.TxtSubTotalExenta.Size = New System.Drawing.Size(88, 20)
        Me.TxtSubTotalExenta.TabIndex = 454
        Me.TxtSubTotalExenta.Text = "TxtSubTotalExenta"
        Me.TxtSubTotalExenta.TxtMonedaBase = "0"
        Me.TxtSubTotalExenta.TxtMonedaDecimales = Nothing
        '
        'TxtDetalleGravada
        '
        Me.TxtDetalleGravada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDetalleGravada.Location = New System.Drawing.Point(592, 254)
        Me.TxtDetalleGravada.Name = "TxtDetalleGravada"
        Me.TxtDetalleGravada.ReadOnly = True
        Me.TxtDetalleGravada.Size = New System.Drawing.Size(90, 20)
        Me.TxtDetalleGravada.TabIndex = 453
        Me.TxtDetalleGravada.Text = "TxtDetalleGravada"
        Me.TxtDetalleGravada.TxtMonedaBase = "0"
        Me.TxtDetalleGravada.TxtMonedaDecimales = Nothing
        '
        'TxtDetalleExenta
        '
        Me.TxtDetalleExenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDetalleExenta.Location = New System.Drawing.Point(509, 254)
        Me.TxtDetalleExenta.Name = "TxtDetalleExenta"
        Me.TxtDetalleExenta.ReadOnly = True
        Me.TxtDetalleExenta.Size = New System.Drawing.Size(88, 20)
        Me.TxtDetalleExenta.TabIndex = 452
        Me.TxtDetalleExenta.Text = "TxtDetalleExenta"
        Me.TxtDetalleExenta.TxtMonedaBase = "0"
        Me.TxtDetalleExenta.TxtMonedaDecimales = Nothing
        '
        'TxtProductoPrecio
        '
        Me.TxtProductoPrecio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductoPrecio.Location = New System.Drawing.Point(422, 254)
        Me.TxtProductoPrecio.Name = "TxtProductoPrecio"
        Me.TxtProductoPrecio.ReadOnly = True
        Me.TxtProductoPrecio.Size = New System.Drawing.Size(88, 20)
        Me.TxtProductoPrecio.TabIndex = 451
        Me.TxtProductoPrecio.Text = "TxtPrecio"
        Me.TxtProductoPrecio.TxtMonedaBase = "0"
        Me.TxtProductoPrecio.TxtMonedaDecimales = Nothing
        '
        'TxtCantidad
        '
        Me.TxtCantidad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCantidad.Location = New System.Drawing.Point(351, 254)
        Me.TxtCantidad.Name = "TxtCantidad"
        Me.TxtCantidad.Size = New System.Drawing.Size(78, 20)
        Me.TxtCantidad.TabIndex = 450
        Me.TxtCantidad.Text = "TxtCantidad"
        Me.TxtCantidad.TxtMonedaBase = "0"
        Me.TxtCantidad.TxtMonedaDecimales = Nothing
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(509, 230)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 22)
        Me.Label12.TabIndex = 442
        Me.Label12.Text = "Exenta"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(421, 230)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 22)
        Me.Label11.TabIndex = 441
        Me.Label11.Text = "Precio"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(349, 231)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 22)
        Me.Label10.TabIndex = 440
        Me.Label10.Text = "Cantidad"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(124, 230)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(113, 22)
        Me.Label9.TabIndex = 439
        Me.Label9.Text = "Descripcion"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(13, 232)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 22)
        Me.Label8.TabIndex = 438
        Me.Label8.Text = "Codigo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtProductoDescripcion
        '
        Me.TxtProductoDescripcion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductoDescripcion.Location = New System.Drawing.Point(118, 254)
        Me.TxtProductoDescripcion.Name = "TxtProductoDescripcion"
        Me.TxtProductoDescripcion.ReadOnly = True
        Me.TxtProductoDescripcion.Size = New System.Drawing.Size(233, 20)
        Me.TxtProductoDescripcion.TabIndex = 8
        Me.TxtProductoDescripcion.Text = "TxtProductoDescripcion"
        '
        'TxtProducto
        '
        Me.TxtProducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtProducto.Location = New System.Drawing.Point(13, 254)
        Me.TxtProducto.Name = "TxtProducto"
        Me.TxtProducto.Size = New System.Drawing.Size(111, 20)
        Me.TxtProducto.TabIndex = 7
        Me.TxtProducto.Text = "TXTPRODUCTO"
        '
        'TxtCliente
        '
        Me.TxtCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCliente.Location = New System.Drawing.Point(118, 89)
        Me.TxtCliente.Name = "TxtCliente"
        Me.TxtCliente.Size = New System.Drawing.Size(96, 20)
        Me.TxtCliente.TabIndex = 1
        Me.TxtCliente.Text = "TXTCLIENTE"
        '
        'Volcar2
        '
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Enabled = False
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(682, 279)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 24)
        Me.Volcar2.TabIndex = 415
        Me.Volcar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Volcar2, "Agregar detalle")
        '
        'Nuevo1
        '
        Me.Nuevo1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo1.Enabled = False
        Me.Nuevo1.Image = CType(resources.GetObject("Nuevo1.Image"), System.Drawing.Image)
        Me.Nuevo1.Location = New System.Drawing.Point(682, 255)
        Me.Nuevo1.Name = "Nuevo1"
        Me.Nuevo1.Size = New System.Drawing.Size(27, 27)
        Me.Nuevo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Nuevo1.TabIndex = 408
        Me.Nuevo1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Nuevo1, "Nuevo Detalle")
        '
        'Nuevo2
        '
        Me.Nuevo2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo2.Enabled = False
        Me.Nuevo2.Image = CType(resources.GetObject("Nuevo2.Image"), System.Drawing.Image)
        Me.Nuevo2.Location = New System.Drawing.Point(682, 255)
        Me.Nuevo2.Name = "Nuevo2"
        Me.Nuevo2.Size = New System.Drawing.Size(25, 24)
        Me.Nuevo2.TabIndex = 410
        Me.Nuevo2.TabStop = False
        Me.Nuevo2.Visible = False
        '
        'Volcar1
        '
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Enabled = False
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(682, 279)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 24)
        Me.Volcar1.TabIndex = 414
        Me.Volcar1.TabStop = False
        '
        'Copiar2
        '
        Me.Copiar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar2.Enabled = False
        Me.Copiar2.Image = CType(resources.GetObject("Copiar2.Image"), System.Drawing.Image)
        Me.Copiar2.Location = New System.Drawing.Point(682, 327)
        Me.Copiar2.Name = "Copiar2"
        Me.Copiar2.Size = New System.Drawing.Size(25, 24)
        Me.Copiar2.TabIndex = 413
        Me.Copiar2.TabStop = False
        '
        'Zoom2
        '
        Me.Zoom2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom2.Enabled = False
        Me.Zoom2.Image = CType(resources.GetObject("Zoom2.Image"), System.Drawing.Image)
        Me.Zoom2.Location = New System.Drawing.Point(682, 303)
        Me.Zoom2.Name = "Zoom2"
        Me.Zoom2.Size = New System.Drawing.Size(25, 24)
        Me.Zoom2.TabIndex = 411
        Me.Zoom2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Zoom2, "Buscar Productos")
        '
        'Copiar1
        '
        Me.Copiar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar1.Enabled = False
        Me.Copiar1.Image = CType(resources.GetObject("Copiar1.Image"), System.Drawing.Image)
        Me.Copiar1.Location = New System.Drawing.Point(682, 327)
        Me.Copiar1.Name = "Copiar1"
        Me.Copiar1.Size = New System.Drawing.Size(25, 24)
        Me.Copiar1.TabIndex = 412
        Me.Copiar1.TabStop = False
        '
        'Zoom1
        '
        Me.Zoom1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom1.Enabled = False
        Me.Zoom1.Image = CType(resources.GetObject("Zoom1.Image"), System.Drawing.Image)
        Me.Zoom1.Location = New System.Drawing.Point(682, 303)
        Me.Zoom1.Name = "Zoom1"
        Me.Zoom1.Size = New System.Drawing.Size(25, 24)
        Me.Zoom1.TabIndex = 409
        Me.Zoom1.TabStop = False
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(400, 548)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 23)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "Subtotal"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Borrar2
        '
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(682, 351)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 24)
        Me.Borrar2.TabIndex = 417
        Me.Borrar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Borrar2, "Eliminar Detalle")
        '
        'Borrar1
        '
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Enabled = False
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
        Me.Borrar1.Location = New System.Drawing.Point(682, 359)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 15)
        Me.Borrar1.TabIndex = 416
        Me.Borrar1.TabStop = False
        '
        'DgDetalle
        '
        Me.DgDetalle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgDetalle.DataMember = ""
        Me.DgDetalle.FlatMode = True
        Me.DgDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DgDetalle.Location = New System.Drawing.Point(13, 273)
        Me.DgDetalle.Name = "DgDetalle"
        Me.DgDetalle.Size = New System.Drawing.Size(669, 255)
        Me.DgDetalle.TabIndex = 425
        '
        'TxtMonedaTemp3
        '
        Me.TxtMonedaTemp3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp3.Location = New System.Drawing.Point(634, 56)
        Me.TxtMonedaTemp3.Name = "TxtMonedaTemp3"
        Me.TxtMonedaTemp3.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp3.TabIndex = 485
        Me.TxtMonedaTemp3.Text = "TxtMonedaTemp3"
        Me.TxtMonedaTemp3.TxtMonedaBase = "0"
        Me.TxtMonedaTemp3.TxtMonedaDecimales = Nothing
        Me.TxtMonedaTemp3.Visible = False
        '
        'TxtMonedaTemp2
        '
        Me.TxtMonedaTemp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp2.Location = New System.Drawing.Point(634, 32)
        Me.TxtMonedaTemp2.Name = "TxtMonedaTemp2"
        Me.TxtMonedaTemp2.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp2.TabIndex = 484
        Me.TxtMonedaTemp2.Text = "TxtMonedaTemp2"
        Me.TxtMonedaTemp2.TxtMonedaBase = "0"
        Me.TxtMonedaTemp2.TxtMonedaDecimales = Nothing
        Me.TxtMonedaTemp2.Visible = False
        '
        'TxtMonedaTemp
        '
        Me.TxtMonedaTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp.Location = New System.Drawing.Point(634, 8)
        Me.TxtMonedaTemp.Name = "TxtMonedaTemp"
        Me.TxtMonedaTemp.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp.TabIndex = 479
        Me.TxtMonedaTemp.Text = "TxtMonedaTemp"
        Me.TxtMonedaTemp.TxtMonedaBase = "0"
        Me.TxtMonedaTemp.TxtMonedaDecimales = Nothing
        Me.TxtMonedaTemp.Visible = False
        '
        'TextBox14
        '
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox14.Location = New System.Drawing.Point(650, 182)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(72, 20)
        Me.TextBox14.TabIndex = 476
        Me.TextBox14.Text = "TEXTBOX14"
        '
        'TxtMoneda23
        '
        Me.TxtMoneda23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda23.Location = New System.Drawing.Point(647, 105)
        Me.TxtMoneda23.Name = "TxtMoneda23"
        Me.TxtMoneda23.Size = New System.Drawing.Size(72, 20)
        Me.TxtMoneda23.TabIndex = 474
        Me.TxtMoneda23.Text = "TxtMoneda23"
        Me.TxtMoneda23.TxtMonedaBase = "0"
        Me.TxtMoneda23.TxtMonedaDecimales = Nothing
        '
        'TxtTipoventa
        '
        Me.TxtTipoventa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTipoventa.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtTipoventa.Location = New System.Drawing.Point(650, 56)
        Me.TxtTipoventa.Name = "TxtTipoventa"
        Me.TxtTipoventa.Size = New System.Drawing.Size(72, 20)
        Me.TxtTipoventa.TabIndex = 468
        Me.TxtTipoventa.Text = "TEXTBOX11"
        Me.TxtTipoventa.Visible = False
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox12.Location = New System.Drawing.Point(650, 152)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(72, 20)
        Me.TextBox12.TabIndex = 450
        Me.TextBox12.Text = "TEXTBOX12"
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda24.Location = New System.Drawing.Point(650, 160)
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(72, 20)
        Me.TxtMoneda24.TabIndex = 477
        Me.TxtMoneda24.Text = "TxtMoneda24"
        Me.TxtMoneda24.TxtMonedaBase = "0"
        Me.TxtMoneda24.TxtMonedaDecimales = Nothing
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(629, 257)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(72, 20)
        Me.TextBox6.TabIndex = 478
        Me.TextBox6.Text = "TEXTBOX16"
        Me.TextBox6.Visible = False
        '
        'TextBox16
        '
        Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox16.Location = New System.Drawing.Point(629, 257)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(72, 20)
        Me.TextBox16.TabIndex = 478
        Me.TextBox16.Text = "TEXTBOX16"
        Me.TextBox16.Visible = False
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(629, 255)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(72, 20)
        Me.TextBox5.TabIndex = 450
        Me.TextBox5.Text = "TEXTBOX15"
        Me.TextBox5.Visible = False
        '
        'TextBox15
        '
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox15.Location = New System.Drawing.Point(629, 256)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(72, 20)
        Me.TextBox15.TabIndex = 450
        Me.TextBox15.Text = "TEXTBOX15"
        Me.TextBox15.Visible = False
        '
        'TxtMoneda22
        '
        Me.TxtMoneda22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda22.Location = New System.Drawing.Point(650, 106)
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(71, 20)
        Me.TxtMoneda22.TabIndex = 473
        Me.TxtMoneda22.Text = "TxtMoneda22"
        Me.TxtMoneda22.TxtMonedaBase = "0"
        Me.TxtMoneda22.TxtMonedaDecimales = Nothing
        '
        'LblSucursal
        '
        Me.LblSucursal.BackColor = System.Drawing.Color.Transparent
        Me.LblSucursal.Location = New System.Drawing.Point(216, 15)
        Me.LblSucursal.Name = "LblSucursal"
        Me.LblSucursal.Size = New System.Drawing.Size(176, 23)
        Me.LblSucursal.TabIndex = 483
        Me.LblSucursal.Text = "LblSucursal"
        Me.LblSucursal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCliente
        '
        Me.LblCliente.BackColor = System.Drawing.Color.Transparent
        Me.LblCliente.Location = New System.Drawing.Point(217, 91)
        Me.LblCliente.Name = "LblCliente"
        Me.LblCliente.Size = New System.Drawing.Size(405, 16)
        Me.LblCliente.TabIndex = 35
        Me.LblCliente.Text = "LblCliente"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.Lbl_Cotizacion1)
        Me.GroupBox2.Controls.Add(Me.Lbl_Cotizacion2)
        Me.GroupBox2.Controls.Add(Me.TxtCotizacion2)
        Me.GroupBox2.Controls.Add(Me.TxtCotizacion1)
        Me.GroupBox2.Location = New System.Drawing.Point(269, 329)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(376, 63)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.RbCotizacion1Venta)
        Me.GroupBox5.Controls.Add(Me.RbCotizacion1Compra)
        Me.GroupBox5.Location = New System.Drawing.Point(200, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(168, 30)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        '
        'RbCotizacion1Venta
        '
        Me.RbCotizacion1Venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RbCotizacion1Venta.Location = New System.Drawing.Point(88, 8)
        Me.RbCotizacion1Venta.Name = "RbCotizacion1Venta"
        Me.RbCotizacion1Venta.Size = New System.Drawing.Size(80, 23)
        Me.RbCotizacion1Venta.TabIndex = 9
        Me.RbCotizacion1Venta.Text = "Venta"
        '
        'RbCotizacion1Compra
        '
        Me.RbCotizacion1Compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RbCotizacion1Compra.Location = New System.Drawing.Point(6, 8)
        Me.RbCotizacion1Compra.Name = "RbCotizacion1Compra"
        Me.RbCotizacion1Compra.Size = New System.Drawing.Size(90, 23)
        Me.RbCotizacion1Compra.TabIndex = 8
        Me.RbCotizacion1Compra.Text = "Compra"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.RbCotizacion2Venta)
        Me.GroupBox6.Controls.Add(Me.RbCotizacion2Compra)
        Me.GroupBox6.Location = New System.Drawing.Point(200, 32)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(168, 30)
        Me.GroupBox6.TabIndex = 25
        Me.GroupBox6.TabStop = False
        '
        'RbCotizacion2Venta
        '
        Me.RbCotizacion2Venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RbCotizacion2Venta.Location = New System.Drawing.Point(88, 8)
        Me.RbCotizacion2Venta.Name = "RbCotizacion2Venta"
        Me.RbCotizacion2Venta.Size = New System.Drawing.Size(80, 23)
        Me.RbCotizacion2Venta.TabIndex = 12
        Me.RbCotizacion2Venta.Text = "Venta"
        '
        'RbCotizacion2Compra
        '
        Me.RbCotizacion2Compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RbCotizacion2Compra.Location = New System.Drawing.Point(6, 8)
        Me.RbCotizacion2Compra.Name = "RbCotizacion2Compra"
        Me.RbCotizacion2Compra.Size = New System.Drawing.Size(88, 23)
        Me.RbCotizacion2Compra.TabIndex = 11
        Me.RbCotizacion2Compra.Text = "Compra"
        '
        'TxtCotizacion2
        '
        Me.TxtCotizacion2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCotizacion2.Location = New System.Drawing.Point(112, 40)
        Me.TxtCotizacion2.Name = "TxtCotizacion2"
        Me.TxtCotizacion2.ReadOnly = True
        Me.TxtCotizacion2.Size = New System.Drawing.Size(80, 20)
        Me.TxtCotizacion2.TabIndex = 2
        Me.TxtCotizacion2.Text = "TxtMoneda2"
        Me.TxtCotizacion2.TxtMonedaBase = "0"
        Me.TxtCotizacion2.TxtMonedaDecimales = Nothing
        '
        'TxtCotizacion1
        '
        Me.TxtCotizacion1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCotizacion1.Location = New System.Drawing.Point(112, 16)
        Me.TxtCotizacion1.Name = "TxtCotizacion1"
        Me.TxtCotizacion1.ReadOnly = True
        Me.TxtCotizacion1.Size = New System.Drawing.Size(80, 20)
        Me.TxtCotizacion1.TabIndex = 1
        Me.TxtCotizacion1.Text = "TxtMoneda1"
        Me.TxtCotizacion1.TxtMonedaBase = "0"
        Me.TxtCotizacion1.TxtMonedaDecimales = Nothing
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(531, 104)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(91, 23)
        Me.Label30.TabIndex = 461
        Me.Label30.Text = "Descuento"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtFocus
        '
        Me.TxtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFocus.Location = New System.Drawing.Point(333, 384)
        Me.TxtFocus.Name = "TxtFocus"
        Me.TxtFocus.Size = New System.Drawing.Size(152, 20)
        Me.TxtFocus.TabIndex = 407
        Me.TxtFocus.Text = "txtFocus"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.RadioButton4)
        Me.GroupBox7.Controls.Add(Me.RadioButton3)
        Me.GroupBox7.Location = New System.Drawing.Point(381, 377)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(216, 47)
        Me.GroupBox7.TabIndex = 467
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Tipo de Iva"
        '
        'RadioButton4
        '
        Me.RadioButton4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton4.Location = New System.Drawing.Point(96, 16)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(112, 23)
        Me.RadioButton4.TabIndex = 12
        Me.RadioButton4.Text = "Desglosado"
        '
        'RadioButton3
        '
        Me.RadioButton3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton3.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(88, 23)
        Me.RadioButton3.TabIndex = 11
        Me.RadioButton3.Text = "Incluido"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.RadioButton2)
        Me.GroupBox4.Controls.Add(Me.RadioButton1)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(16, 476)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(240, 48)
        Me.GroupBox4.TabIndex = 445
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Modalidad de Pago"
        '
        'RadioButton2
        '
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton2.Location = New System.Drawing.Point(120, 16)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(96, 23)
        Me.RadioButton2.TabIndex = 449
        Me.RadioButton2.Text = "Crédito"
        '
        'RadioButton1
        '
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(96, 23)
        Me.RadioButton1.TabIndex = 448
        Me.RadioButton1.Text = "Contado"
        '
        'Linea5
        '
        Me.Linea5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea5.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea5.Location = New System.Drawing.Point(54, 410)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(48, 31)
        Me.Linea5.TabIndex = 437
        Me.Linea5.Visible = False
        '
        'Linea3
        '
        Me.Linea3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea3.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea3.Location = New System.Drawing.Point(30, 394)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(56, 18)
        Me.Linea3.TabIndex = 436
        Me.Linea3.Visible = False
        '
        'Linea1
        '
        Me.Linea1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea1.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(62, 402)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(56, 41)
        Me.Linea1.TabIndex = 432
        Me.Linea1.Visible = False
        '
        'Linea6
        '
        Me.Linea6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea6.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea6.Location = New System.Drawing.Point(78, 402)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(56, 2)
        Me.Linea6.TabIndex = 433
        Me.Linea6.Visible = False
        '
        'Linea4
        '
        Me.Linea4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea4.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea4.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.Linea4.Location = New System.Drawing.Point(22, 428)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(56, 3)
        Me.Linea4.TabIndex = 435
        '
        'Linea2
        '
        Me.Linea2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea2.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea2.Location = New System.Drawing.Point(38, 410)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(48, 2)
        Me.Linea2.TabIndex = 447
        Me.Linea2.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.TxtMoneda2)
        Me.Panel4.Controls.Add(Me.NumericUpDown2)
        Me.Panel4.Controls.Add(Me.TextBox1)
        Me.Panel4.Controls.Add(Me.TxtMoneda3)
        Me.Panel4.Controls.Add(Me.TxtMoneda4)
        Me.Panel4.Controls.Add(Me.Button4)
        Me.Panel4.Controls.Add(Me.Button5)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.TextBox3)
        Me.Panel4.Controls.Add(Me.Label19)
        Me.Panel4.Controls.Add(Me.Label20)
        Me.Panel4.Controls.Add(Me.TextBox4)
        Me.Panel4.Controls.Add(Me.DataGrid1)
        Me.Panel4.Controls.Add(Me.TxtMoneda11)
        Me.Panel4.Controls.Add(Me.TxtMoneda10)
        Me.Panel4.Location = New System.Drawing.Point(269, 257)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(328, 255)
        Me.Panel4.TabIndex = 446
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(11, 87)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.ReadOnly = True
        Me.TxtMoneda2.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda2.TabIndex = 464
        Me.TxtMoneda2.Text = "TxtMoneda16"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NumericUpDown2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumericUpDown2.Location = New System.Drawing.Point(120, 7)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown2.TabIndex = 463
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(84, 17)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(331, 20)
        Me.TextBox1.TabIndex = 533
        Me.TextBox1.Visible = False
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(98, 191)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.ReadOnly = True
        Me.TxtMoneda3.Size = New System.Drawing.Size(120, 20)
        Me.TxtMoneda3.TabIndex = 461
        Me.TxtMoneda3.Text = "TxtMoneda14"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(98, 87)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(120, 20)
        Me.TxtMoneda4.TabIndex = 460
        Me.TxtMoneda4.Text = "TxtMoneda13"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(162, 223)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 15
        Me.Button4.Text = "Cancelar"
        '
        'Button5
        '
        Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Location = New System.Drawing.Point(90, 223)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 14
        Me.Button5.Text = "Aceptar"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.Location = New System.Drawing.Point(16, 191)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 23)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "total"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label5.Location = New System.Drawing.Point(217, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 23)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "vencimiento"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.Location = New System.Drawing.Point(98, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 23)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "importe"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Location = New System.Drawing.Point(217, 87)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(98, 20)
        Me.TextBox2.TabIndex = 9
        Me.TextBox2.Text = "TextBox25"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.Location = New System.Drawing.Point(11, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 23)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "cuota"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.Location = New System.Drawing.Point(120, 31)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 5
        Me.TextBox3.Text = "TextBox22"
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label19.Location = New System.Drawing.Point(8, 29)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(104, 23)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Primer Vcto."
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label20.Location = New System.Drawing.Point(8, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(104, 23)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Nro.Cuotas"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Location = New System.Drawing.Point(164, 31)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(56, 20)
        Me.TextBox4.TabIndex = 2
        Me.TextBox4.Text = "textfocus2"
        '
        'DataGrid1
        '
        Me.DataGrid1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.FlatMode = True
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(11, 87)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(304, 96)
        Me.DataGrid1.TabIndex = 4
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Location = New System.Drawing.Point(242, -4)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda11.TabIndex = 471
        Me.TxtMoneda11.Text = "TxtMoneda20"
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = Nothing
        Me.TxtMoneda11.Visible = False
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.Location = New System.Drawing.Point(151, -4)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda10.TabIndex = 470
        Me.TxtMoneda10.Text = "TxtMoneda19"
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = Nothing
        Me.TxtMoneda10.Visible = False
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(253, 270)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda1.TabIndex = 456
        Me.TxtMoneda1.Text = "TxtMoneda15"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        Me.TxtMoneda1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TxtMoneda16)
        Me.Panel1.Controls.Add(Me.NumericUpDown1)
        Me.Panel1.Controls.Add(Me.TxtObservacion)
        Me.Panel1.Controls.Add(Me.TxtMoneda14)
        Me.Panel1.Controls.Add(Me.TxtMoneda13)
        Me.Panel1.Controls.Add(Me.BtCancelar)
        Me.Panel1.Controls.Add(Me.BtAceptar)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.TextBox25)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.TextBox22)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.Textfocus2)
        Me.Panel1.Controls.Add(Me.DgCuotas)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.TxtMoneda17)
        Me.Panel1.Controls.Add(Me.TextBox18)
        Me.Panel1.Controls.Add(Me.TextBox19)
        Me.Panel1.Controls.Add(Me.TextBox20)
        Me.Panel1.Controls.Add(Me.TextBox21)
        Me.Panel1.Controls.Add(Me.TxtMoneda28)
        Me.Panel1.Controls.Add(Me.TxtMoneda29)
        Me.Panel1.Controls.Add(Me.TxtMoneda31)
        Me.Panel1.Controls.Add(Me.TxtMoneda32)
        Me.Panel1.Controls.Add(Me.TxtMoneda33)
        Me.Panel1.Controls.Add(Me.TxtMoneda34)
        Me.Panel1.Controls.Add(Me.TxtMoneda35)
        Me.Panel1.Controls.Add(Me.TxtMoneda36)
        Me.Panel1.Location = New System.Drawing.Point(269, 257)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(328, 255)
        Me.Panel1.TabIndex = 446
        '
        'TxtMoneda16
        '
        Me.TxtMoneda16.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda16.Location = New System.Drawing.Point(11, 87)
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
        Me.NumericUpDown1.Location = New System.Drawing.Point(120, 7)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown1.TabIndex = 463
        '
        'TxtObservacion
        '
        Me.TxtObservacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtObservacion.Location = New System.Drawing.Point(84, 17)
        Me.TxtObservacion.Name = "TxtObservacion"
        Me.TxtObservacion.Size = New System.Drawing.Size(331, 20)
        Me.TxtObservacion.TabIndex = 533
        Me.TxtObservacion.Visible = False
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.Location = New System.Drawing.Point(98, 191)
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
        Me.TxtMoneda13.Location = New System.Drawing.Point(98, 87)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(120, 20)
        Me.TxtMoneda13.TabIndex = 460
        Me.TxtMoneda13.Text = "TxtMoneda13"
        Me.TxtMoneda13.TxtMonedaBase = "0"
        Me.TxtMoneda13.TxtMonedaDecimales = Nothing
        '
        'BtCancelar
        '
        Me.BtCancelar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtCancelar.Location = New System.Drawing.Point(162, 223)
        Me.BtCancelar.Name = "BtCancelar"
        Me.BtCancelar.Size = New System.Drawing.Size(75, 23)
        Me.BtCancelar.TabIndex = 15
        Me.BtCancelar.Text = "Cancelar"
        '
        'BtAceptar
        '
        Me.BtAceptar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtAceptar.Location = New System.Drawing.Point(90, 223)
        Me.BtAceptar.Name = "BtAceptar"
        Me.BtAceptar.Size = New System.Drawing.Size(75, 23)
        Me.BtAceptar.TabIndex = 14
        Me.BtAceptar.Text = "Aceptar"
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label27.Location = New System.Drawing.Point(16, 191)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(72, 23)
        Me.Label27.TabIndex = 12
        Me.Label27.Text = "total"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label26.Location = New System.Drawing.Point(217, 63)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(87, 23)
        Me.Label26.TabIndex = 11
        Me.Label26.Text = "vencimiento"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label25.Location = New System.Drawing.Point(98, 63)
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
        Me.TextBox25.Location = New System.Drawing.Point(217, 87)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(98, 20)
        Me.TextBox25.TabIndex = 9
        Me.TextBox25.Text = "TextBox25"
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label24.Location = New System.Drawing.Point(11, 63)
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
        Me.TextBox22.Location = New System.Drawing.Point(120, 31)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(100, 20)
        Me.TextBox22.TabIndex = 5
        Me.TextBox22.Text = "TextBox22"
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label23.Location = New System.Drawing.Point(8, 29)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(104, 23)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "Primer Vcto."
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label22.Location = New System.Drawing.Point(8, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(104, 23)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Nro.Cuotas"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Textfocus2
        '
        Me.Textfocus2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Textfocus2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Textfocus2.Location = New System.Drawing.Point(164, 31)
        Me.Textfocus2.Name = "Textfocus2"
        Me.Textfocus2.Size = New System.Drawing.Size(56, 20)
        Me.Textfocus2.TabIndex = 2
        Me.Textfocus2.Text = "textfocus2"
        '
        'DgCuotas
        '
        Me.DgCuotas.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DgCuotas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgCuotas.DataMember = ""
        Me.DgCuotas.FlatMode = True
        Me.DgCuotas.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DgCuotas.Location = New System.Drawing.Point(11, 87)
        Me.DgCuotas.Name = "DgCuotas"
        Me.DgCuotas.Size = New System.Drawing.Size(304, 96)
        Me.DgCuotas.TabIndex = 4
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.TxtMoneda25)
        Me.Panel5.Controls.Add(Me.NumericUpDown3)
        Me.Panel5.Controls.Add(Me.TextBox10)
        Me.Panel5.Controls.Add(Me.TxtMoneda26)
        Me.Panel5.Controls.Add(Me.TxtMoneda27)
        Me.Panel5.Controls.Add(Me.Button6)
        Me.Panel5.Controls.Add(Me.Button7)
        Me.Panel5.Controls.Add(Me.Label21)
        Me.Panel5.Controls.Add(Me.Label29)
        Me.Panel5.Controls.Add(Me.Label31)
        Me.Panel5.Controls.Add(Me.TextBox11)
        Me.Panel5.Controls.Add(Me.Label32)
        Me.Panel5.Controls.Add(Me.TextBox13)
        Me.Panel5.Controls.Add(Me.Label39)
        Me.Panel5.Controls.Add(Me.Label40)
        Me.Panel5.Controls.Add(Me.TextBox17)
        Me.Panel5.Controls.Add(Me.DataGrid2)
        Me.Panel5.Location = New System.Drawing.Point(-1, -1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(328, 255)
        Me.Panel5.TabIndex = 446
        '
        'TxtMoneda25
        '
        Me.TxtMoneda25.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda25.Location = New System.Drawing.Point(11, 87)
        Me.TxtMoneda25.Name = "TxtMoneda25"
        Me.TxtMoneda25.ReadOnly = True
        Me.TxtMoneda25.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda25.TabIndex = 464
        Me.TxtMoneda25.Text = "TxtMoneda16"
        Me.TxtMoneda25.TxtMonedaBase = "0"
        Me.TxtMoneda25.TxtMonedaDecimales = Nothing
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NumericUpDown3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumericUpDown3.Location = New System.Drawing.Point(120, 7)
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown3.TabIndex = 463
        '
        'TextBox10
        '
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Location = New System.Drawing.Point(84, 17)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(331, 20)
        Me.TextBox10.TabIndex = 533
        Me.TextBox10.Visible = False
        '
        'TxtMoneda26
        '
        Me.TxtMoneda26.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda26.Location = New System.Drawing.Point(98, 191)
        Me.TxtMoneda26.Name = "TxtMoneda26"
        Me.TxtMoneda26.ReadOnly = True
        Me.TxtMoneda26.Size = New System.Drawing.Size(120, 20)
        Me.TxtMoneda26.TabIndex = 461
        Me.TxtMoneda26.Text = "TxtMoneda14"
        Me.TxtMoneda26.TxtMonedaBase = "0"
        Me.TxtMoneda26.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda27
        '
        Me.TxtMoneda27.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtMoneda27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda27.Location = New System.Drawing.Point(98, 87)
        Me.TxtMoneda27.Name = "TxtMoneda27"
        Me.TxtMoneda27.Size = New System.Drawing.Size(120, 20)
        Me.TxtMoneda27.TabIndex = 460
        Me.TxtMoneda27.Text = "TxtMoneda13"
        Me.TxtMoneda27.TxtMonedaBase = "0"
        Me.TxtMoneda27.TxtMonedaDecimales = Nothing
        '
        'Button6
        '
        Me.Button6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.Location = New System.Drawing.Point(162, 223)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 15
        Me.Button6.Text = "Cancelar"
        '
        'Button7
        '
        Me.Button7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Location = New System.Drawing.Point(90, 223)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 14
        Me.Button7.Text = "Aceptar"
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label21.Location = New System.Drawing.Point(16, 191)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 23)
        Me.Label21.TabIndex = 12
        Me.Label21.Text = "total"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label29.Location = New System.Drawing.Point(217, 63)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(87, 23)
        Me.Label29.TabIndex = 11
        Me.Label29.Text = "vencimiento"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label31.Location = New System.Drawing.Point(98, 63)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(100, 23)
        Me.Label31.TabIndex = 10
        Me.Label31.Text = "importe"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox11
        '
        Me.TextBox11.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.Location = New System.Drawing.Point(217, 87)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(98, 20)
        Me.TextBox11.TabIndex = 9
        Me.TextBox11.Text = "TextBox25"
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label32.Location = New System.Drawing.Point(11, 63)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(56, 23)
        Me.Label32.TabIndex = 6
        Me.Label32.Text = "cuota"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox13
        '
        Me.TextBox13.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.Location = New System.Drawing.Point(120, 31)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(100, 20)
        Me.TextBox13.TabIndex = 5
        Me.TextBox13.Text = "TextBox22"
        '
        'Label39
        '
        Me.Label39.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label39.Location = New System.Drawing.Point(8, 29)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(104, 23)
        Me.Label39.TabIndex = 1
        Me.Label39.Text = "Primer Vcto."
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label40.Location = New System.Drawing.Point(8, 5)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(104, 23)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "Nro.Cuotas"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox17
        '
        Me.TextBox17.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.Location = New System.Drawing.Point(164, 31)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(56, 20)
        Me.TextBox17.TabIndex = 2
        Me.TextBox17.Text = "textfocus2"
        '
        'DataGrid2
        '
        Me.DataGrid2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DataGrid2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid2.DataMember = ""
        Me.DataGrid2.FlatMode = True
        Me.DataGrid2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid2.Location = New System.Drawing.Point(11, 87)
        Me.DataGrid2.Name = "DataGrid2"
        Me.DataGrid2.Size = New System.Drawing.Size(304, 96)
        Me.DataGrid2.TabIndex = 4
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda17.Location = New System.Drawing.Point(-17, -9)
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda17.TabIndex = 456
        Me.TxtMoneda17.Text = "TxtMoneda15"
        Me.TxtMoneda17.TxtMonedaBase = "0"
        Me.TxtMoneda17.TxtMonedaDecimales = Nothing
        Me.TxtMoneda17.Visible = False
        '
        'TextBox18
        '
        Me.TextBox18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox18.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox18.Location = New System.Drawing.Point(359, -25)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(72, 20)
        Me.TextBox18.TabIndex = 450
        Me.TextBox18.Text = "TEXTBOX15"
        Me.TextBox18.Visible = False
        '
        'TextBox19
        '
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox19.Location = New System.Drawing.Point(359, -1)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(72, 20)
        Me.TextBox19.TabIndex = 478
        Me.TextBox19.Text = "TEXTBOX16"
        Me.TextBox19.Visible = False
        '
        'TextBox20
        '
        Me.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox20.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox20.Location = New System.Drawing.Point(-257, -25)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(111, 20)
        Me.TextBox20.TabIndex = 7
        Me.TextBox20.Text = "TXTPRODUCTO"
        '
        'TextBox21
        '
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox21.Location = New System.Drawing.Point(-146, -25)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.ReadOnly = True
        Me.TextBox21.Size = New System.Drawing.Size(233, 20)
        Me.TextBox21.TabIndex = 8
        Me.TextBox21.Text = "TxtProductoDescripcion"
        '
        'TxtMoneda28
        '
        Me.TxtMoneda28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda28.Location = New System.Drawing.Point(81, -25)
        Me.TxtMoneda28.Name = "TxtMoneda28"
        Me.TxtMoneda28.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda28.TabIndex = 450
        Me.TxtMoneda28.Text = "TxtCantidad"
        Me.TxtMoneda28.TxtMonedaBase = "0"
        Me.TxtMoneda28.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda29
        '
        Me.TxtMoneda29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda29.Location = New System.Drawing.Point(152, -25)
        Me.TxtMoneda29.Name = "TxtMoneda29"
        Me.TxtMoneda29.ReadOnly = True
        Me.TxtMoneda29.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda29.TabIndex = 451
        Me.TxtMoneda29.Text = "TxtPrecio"
        Me.TxtMoneda29.TxtMonedaBase = "0"
        Me.TxtMoneda29.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda31
        '
        Me.TxtMoneda31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda31.Location = New System.Drawing.Point(239, -25)
        Me.TxtMoneda31.Name = "TxtMoneda31"
        Me.TxtMoneda31.ReadOnly = True
        Me.TxtMoneda31.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda31.TabIndex = 452
        Me.TxtMoneda31.Text = "TxtDetalleExenta"
        Me.TxtMoneda31.TxtMonedaBase = "0"
        Me.TxtMoneda31.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda32
        '
        Me.TxtMoneda32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda32.Location = New System.Drawing.Point(322, -25)
        Me.TxtMoneda32.Name = "TxtMoneda32"
        Me.TxtMoneda32.ReadOnly = True
        Me.TxtMoneda32.Size = New System.Drawing.Size(90, 20)
        Me.TxtMoneda32.TabIndex = 453
        Me.TxtMoneda32.Text = "TxtDetalleGravada"
        Me.TxtMoneda32.TxtMonedaBase = "0"
        Me.TxtMoneda32.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda33
        '
        Me.TxtMoneda33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda33.Location = New System.Drawing.Point(81, -9)
        Me.TxtMoneda33.Name = "TxtMoneda33"
        Me.TxtMoneda33.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda33.TabIndex = 466
        Me.TxtMoneda33.Text = "TxtMoneda18"
        Me.TxtMoneda33.TxtMonedaBase = "0"
        Me.TxtMoneda33.TxtMonedaDecimales = Nothing
        Me.TxtMoneda33.Visible = False
        '
        'TxtMoneda34
        '
        Me.TxtMoneda34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda34.Location = New System.Drawing.Point(152, -9)
        Me.TxtMoneda34.Name = "TxtMoneda34"
        Me.TxtMoneda34.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda34.TabIndex = 470
        Me.TxtMoneda34.Text = "TxtMoneda19"
        Me.TxtMoneda34.TxtMonedaBase = "0"
        Me.TxtMoneda34.TxtMonedaDecimales = Nothing
        Me.TxtMoneda34.Visible = False
        '
        'TxtMoneda35
        '
        Me.TxtMoneda35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda35.Location = New System.Drawing.Point(239, -9)
        Me.TxtMoneda35.Name = "TxtMoneda35"
        Me.TxtMoneda35.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda35.TabIndex = 471
        Me.TxtMoneda35.Text = "TxtMoneda20"
        Me.TxtMoneda35.TxtMonedaBase = "0"
        Me.TxtMoneda35.TxtMonedaDecimales = Nothing
        Me.TxtMoneda35.Visible = False
        '
        'TxtMoneda36
        '
        Me.TxtMoneda36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda36.Location = New System.Drawing.Point(322, -9)
        Me.TxtMoneda36.Name = "TxtMoneda36"
        Me.TxtMoneda36.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda36.TabIndex = 472
        Me.TxtMoneda36.Text = "TxtMoneda21"
        Me.TxtMoneda36.TxtMonedaBase = "0"
        Me.TxtMoneda36.TxtMonedaDecimales = Nothing
        Me.TxtMoneda36.Visible = False
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(253, 256)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda15.TabIndex = 456
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        Me.TxtMoneda15.Visible = False
        '
        'TxtMoneda21
        '
        Me.TxtMoneda21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda21.Location = New System.Drawing.Point(592, 256)
        Me.TxtMoneda21.Name = "TxtMoneda21"
        Me.TxtMoneda21.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda21.TabIndex = 472
        Me.TxtMoneda21.Text = "TxtMoneda21"
        Me.TxtMoneda21.TxtMonedaBase = "0"
        Me.TxtMoneda21.TxtMonedaDecimales = Nothing
        Me.TxtMoneda21.Visible = False
        '
        'TxtMoneda20
        '
        Me.TxtMoneda20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda20.Location = New System.Drawing.Point(509, 256)
        Me.TxtMoneda20.Name = "TxtMoneda20"
        Me.TxtMoneda20.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda20.TabIndex = 471
        Me.TxtMoneda20.Text = "TxtMoneda20"
        Me.TxtMoneda20.TxtMonedaBase = "0"
        Me.TxtMoneda20.TxtMonedaDecimales = Nothing
        Me.TxtMoneda20.Visible = False
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda19.Location = New System.Drawing.Point(422, 256)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda19.TabIndex = 470
        Me.TxtMoneda19.Text = "TxtMoneda19"
        Me.TxtMoneda19.TxtMonedaBase = "0"
        Me.TxtMoneda19.TxtMonedaDecimales = Nothing
        Me.TxtMoneda19.Visible = False
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(351, 256)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda18.TabIndex = 466
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        Me.TxtMoneda18.Visible = False
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Location = New System.Drawing.Point(592, 254)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda12.TabIndex = 472
        Me.TxtMoneda12.Text = "TxtMoneda21"
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        Me.TxtMoneda12.Visible = False
        '
        'TxtCodPresupuesto
        '
        Me.TxtCodPresupuesto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCodPresupuesto.Location = New System.Drawing.Point(739, 350)
        Me.TxtCodPresupuesto.Name = "TxtCodPresupuesto"
        Me.TxtCodPresupuesto.Size = New System.Drawing.Size(56, 20)
        Me.TxtCodPresupuesto.TabIndex = 493
        Me.TxtCodPresupuesto.Text = "TxtCodPresupuesto"
        Me.TxtCodPresupuesto.Visible = False
        '
        'WinPopup1
        '
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(579, 449)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 406
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.TxtSaldoCliente)
        Me.GroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(8, 654)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(240, 48)
        Me.GroupBox8.TabIndex = 480
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Saldo del Cliente"
        '
        'TxtSaldoCliente
        '
        Me.TxtSaldoCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSaldoCliente.Location = New System.Drawing.Point(29, 17)
        Me.TxtSaldoCliente.Name = "TxtSaldoCliente"
        Me.TxtSaldoCliente.ReadOnly = True
        Me.TxtSaldoCliente.Size = New System.Drawing.Size(184, 20)
        Me.TxtSaldoCliente.TabIndex = 481
        Me.TxtSaldoCliente.Text = "TxtSaldoCliente"
        Me.TxtSaldoCliente.TxtMonedaBase = "0"
        Me.TxtSaldoCliente.TxtMonedaDecimales = Nothing
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.TxtTotalAnticipo)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.TxtTotalFactura)
        Me.GroupBox3.Controls.Add(Me.TxtTotalIva)
        Me.GroupBox3.Controls.Add(Me.TxtTotalDescuento)
        Me.GroupBox3.Controls.Add(Me.TxtTotal)
        Me.GroupBox3.Controls.Add(Me.HScrollBar1)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(468, 572)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(268, 130)
        Me.GroupBox3.TabIndex = 38
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Totales"
        '
        'Label42
        '
        Me.Label42.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(-23, 55)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(144, 23)
        Me.Label42.TabIndex = 465
        Me.Label42.Text = "Total Anticipo"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(-20, 104)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(144, 23)
        Me.Label18.TabIndex = 463
        Me.Label18.Text = "Total Factura"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(-23, 79)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(144, 23)
        Me.Label17.TabIndex = 462
        Me.Label17.Text = "Iva"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotalAnticipo
        '
        Me.TxtTotalAnticipo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTotalAnticipo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotalAnticipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalAnticipo.Location = New System.Drawing.Point(132, 55)
        Me.TxtTotalAnticipo.Name = "TxtTotalAnticipo"
        Me.TxtTotalAnticipo.ReadOnly = True
        Me.TxtTotalAnticipo.Size = New System.Drawing.Size(118, 20)
        Me.TxtTotalAnticipo.TabIndex = 464
        Me.TxtTotalAnticipo.Text = "TxtTotalAnticipo"
        Me.TxtTotalAnticipo.TxtMonedaBase = "0"
        Me.TxtTotalAnticipo.TxtMonedaDecimales = Nothing
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(-23, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 23)
        Me.Label16.TabIndex = 461
        Me.Label16.Text = "Descuento"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(-23, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(144, 23)
        Me.Label15.TabIndex = 460
        Me.Label15.Text = "Total"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotalFactura
        '
        Me.TxtTotalFactura.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTotalFactura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotalFactura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalFactura.Location = New System.Drawing.Point(131, 102)
        Me.TxtTotalFactura.Name = "TxtTotalFactura"
        Me.TxtTotalFactura.ReadOnly = True
        Me.TxtTotalFactura.Size = New System.Drawing.Size(118, 20)
        Me.TxtTotalFactura.TabIndex = 459
        Me.TxtTotalFactura.Text = "TxtTotalFactura"
        Me.TxtTotalFactura.TxtMonedaBase = "0"
        Me.TxtTotalFactura.TxtMonedaDecimales = Nothing
        '
        'TxtTotalIva
        '
        Me.TxtTotalIva.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTotalIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotalIva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalIva.Location = New System.Drawing.Point(132, 79)
        Me.TxtTotalIva.Name = "TxtTotalIva"
        Me.TxtTotalIva.ReadOnly = True
        Me.TxtTotalIva.Size = New System.Drawing.Size(118, 20)
        Me.TxtTotalIva.TabIndex = 458
        Me.TxtTotalIva.Text = "TxtTotalIva"
        Me.TxtTotalIva.TxtMonedaBase = "0"
        Me.TxtTotalIva.TxtMonedaDecimales = Nothing
        '
        'TxtTotalDescuento
        '
        Me.TxtTotalDescuento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTotalDescuento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotalDescuento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalDescuento.Location = New System.Drawing.Point(132, 32)
        Me.TxtTotalDescuento.Name = "TxtTotalDescuento"
        Me.TxtTotalDescuento.ReadOnly = True
        Me.TxtTotalDescuento.Size = New System.Drawing.Size(118, 20)
        Me.TxtTotalDescuento.TabIndex = 457
        Me.TxtTotalDescuento.TabStop = False
        Me.TxtTotalDescuento.Text = "TxtTotalDescuento"
        Me.TxtTotalDescuento.TxtMonedaBase = "0"
        Me.TxtTotalDescuento.TxtMonedaDecimales = Nothing
        '
        'TxtTotal
        '
        Me.TxtTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.Location = New System.Drawing.Point(132, 8)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(118, 20)
        Me.TxtTotal.TabIndex = 456
        Me.TxtTotal.Text = "TxtTotal"
        Me.TxtTotal.TxtMonedaBase = "0"
        Me.TxtTotal.TxtMonedaDecimales = Nothing
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(173, 99)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(80, 17)
        Me.HScrollBar1.TabIndex = 534
        '
        'ToolTip1
        '
        '
        'CmdEliminar
        '
        Me.CmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.CmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdEliminar.Image = CType(resources.GetObject("CmdEliminar.Image"), System.Drawing.Image)
        Me.CmdEliminar.Location = New System.Drawing.Point(3, 132)
        Me.CmdEliminar.Name = "CmdEliminar"
        Me.CmdEliminar.Size = New System.Drawing.Size(35, 35)
        Me.CmdEliminar.TabIndex = 410
        Me.ToolTip1.SetToolTip(Me.CmdEliminar, "Eliminar un Comprobante")
        Me.CmdEliminar.UseVisualStyleBackColor = False
        '
        'CmdNuevo
        '
        Me.CmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.CmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdNuevo.Image = CType(resources.GetObject("CmdNuevo.Image"), System.Drawing.Image)
        Me.CmdNuevo.Location = New System.Drawing.Point(3, 4)
        Me.CmdNuevo.Name = "CmdNuevo"
        Me.CmdNuevo.Size = New System.Drawing.Size(35, 35)
        Me.CmdNuevo.TabIndex = 413
        Me.ToolTip1.SetToolTip(Me.CmdNuevo, "Crear un nuevo Comprobante")
        Me.CmdNuevo.UseVisualStyleBackColor = False
        '
        'CmdPrimero
        '
        Me.CmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.CmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdPrimero.Location = New System.Drawing.Point(35, 4)
        Me.CmdPrimero.Name = "CmdPrimero"
        Me.CmdPrimero.Size = New System.Drawing.Size(35, 35)
        Me.CmdPrimero.TabIndex = 406
        Me.CmdPrimero.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.CmdPrimero, "Ir al primer registro")
        Me.CmdPrimero.UseVisualStyleBackColor = False
        '
        'CmdBuscar
        '
        Me.CmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.CmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdBuscar.Image = CType(resources.GetObject("CmdBuscar.Image"), System.Drawing.Image)
        Me.CmdBuscar.Location = New System.Drawing.Point(35, 132)
        Me.CmdBuscar.Name = "CmdBuscar"
        Me.CmdBuscar.Size = New System.Drawing.Size(35, 35)
        Me.CmdBuscar.TabIndex = 415
        Me.ToolTip1.SetToolTip(Me.CmdBuscar, "Buscar Comprobante")
        Me.CmdBuscar.UseVisualStyleBackColor = False
        '
        'CmdCancelar
        '
        Me.CmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.CmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdCancelar.Image = CType(resources.GetObject("CmdCancelar.Image"), System.Drawing.Image)
        Me.CmdCancelar.Location = New System.Drawing.Point(3, 100)
        Me.CmdCancelar.Name = "CmdCancelar"
        Me.CmdCancelar.Size = New System.Drawing.Size(35, 35)
        Me.CmdCancelar.TabIndex = 414
        Me.ToolTip1.SetToolTip(Me.CmdCancelar, "Cancelar la acción actual")
        Me.CmdCancelar.UseVisualStyleBackColor = False
        '
        'CmdGrabar
        '
        Me.CmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.CmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdGrabar.Image = CType(resources.GetObject("CmdGrabar.Image"), System.Drawing.Image)
        Me.CmdGrabar.Location = New System.Drawing.Point(3, 68)
        Me.CmdGrabar.Name = "CmdGrabar"
        Me.CmdGrabar.Size = New System.Drawing.Size(35, 35)
        Me.CmdGrabar.TabIndex = 412
        Me.CmdGrabar.Tag = ""
        Me.ToolTip1.SetToolTip(Me.CmdGrabar, "Grabar el Comprobante")
        Me.CmdGrabar.UseVisualStyleBackColor = False
        '
        'CmdAnular
        '
        Me.CmdAnular.BackColor = System.Drawing.Color.Transparent
        Me.CmdAnular.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdAnular.Image = CType(resources.GetObject("CmdAnular.Image"), System.Drawing.Image)
        Me.CmdAnular.Location = New System.Drawing.Point(3, 166)
        Me.CmdAnular.Name = "CmdAnular"
        Me.CmdAnular.Size = New System.Drawing.Size(35, 35)
        Me.CmdAnular.TabIndex = 411
        Me.ToolTip1.SetToolTip(Me.CmdAnular, "Anular un Comprobante")
        Me.CmdAnular.UseVisualStyleBackColor = False
        '
        'CmdUltimo
        '
        Me.CmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.CmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdUltimo.Location = New System.Drawing.Point(35, 100)
        Me.CmdUltimo.Name = "CmdUltimo"
        Me.CmdUltimo.Size = New System.Drawing.Size(35, 35)
        Me.CmdUltimo.TabIndex = 409
        Me.CmdUltimo.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.CmdUltimo, "Ir al últmo registro")
        Me.CmdUltimo.UseVisualStyleBackColor = False
        '
        'CmdSiguiente
        '
        Me.CmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.CmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdSiguiente.Location = New System.Drawing.Point(35, 68)
        Me.CmdSiguiente.Name = "CmdSiguiente"
        Me.CmdSiguiente.Size = New System.Drawing.Size(35, 35)
        Me.CmdSiguiente.TabIndex = 408
        Me.CmdSiguiente.Text = ">"
        Me.ToolTip1.SetToolTip(Me.CmdSiguiente, "Ir al registro siguiente")
        Me.CmdSiguiente.UseVisualStyleBackColor = False
        '
        'CmdAnterior
        '
        Me.CmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.CmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdAnterior.Location = New System.Drawing.Point(35, 36)
        Me.CmdAnterior.Name = "CmdAnterior"
        Me.CmdAnterior.Size = New System.Drawing.Size(35, 35)
        Me.CmdAnterior.TabIndex = 407
        Me.CmdAnterior.Text = "<"
        Me.ToolTip1.SetToolTip(Me.CmdAnterior, "Ir al registro anterior")
        Me.CmdAnterior.UseVisualStyleBackColor = False
        '
        'CmdModificar
        '
        Me.CmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.CmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdModificar.Image = CType(resources.GetObject("CmdModificar.Image"), System.Drawing.Image)
        Me.CmdModificar.Location = New System.Drawing.Point(3, 38)
        Me.CmdModificar.Name = "CmdModificar"
        Me.CmdModificar.Size = New System.Drawing.Size(35, 35)
        Me.CmdModificar.TabIndex = 416
        Me.ToolTip1.SetToolTip(Me.CmdModificar, "Modificar un Comprobante")
        Me.CmdModificar.UseVisualStyleBackColor = False
        '
        'CmdImprimir
        '
        Me.CmdImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdImprimir.BackColor = System.Drawing.Color.White
        Me.CmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdImprimir.Image = CType(resources.GetObject("CmdImprimir.Image"), System.Drawing.Image)
        Me.CmdImprimir.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CmdImprimir.Location = New System.Drawing.Point(740, 263)
        Me.CmdImprimir.Name = "CmdImprimir"
        Me.CmdImprimir.Size = New System.Drawing.Size(72, 72)
        Me.CmdImprimir.TabIndex = 502
        Me.CmdImprimir.Text = " Imprimir Factura"
        Me.CmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ToolTip1.SetToolTip(Me.CmdImprimir, "Imprimir Factura")
        Me.CmdImprimir.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(35, 166)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(35, 35)
        Me.Button1.TabIndex = 417
        Me.Button1.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.Button1, "Ir al últmo registro")
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'cmdEnviarMail
        '
        Me.cmdEnviarMail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEnviarMail.BackColor = System.Drawing.Color.Transparent
        Me.cmdEnviarMail.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEnviarMail.Image = My.Resources.Resources.email
        Me.cmdEnviarMail.Location = New System.Drawing.Point(2, 199)
        Me.cmdEnviarMail.Name = "cmdEnviarMail"
        Me.cmdEnviarMail.Size = New System.Drawing.Size(35, 35)
        Me.cmdEnviarMail.TabIndex = 418
        Me.ToolTip1.SetToolTip(Me.cmdEnviarMail, "Enviar correo ")
        Me.cmdEnviarMail.UseVisualStyleBackColor = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 407
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(806, 697)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 445
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdEnviarMail)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.CmdGrabar)
        Me.Panel2.Controls.Add(Me.CmdModificar)
        Me.Panel2.Controls.Add(Me.CmdEliminar)
        Me.Panel2.Controls.Add(Me.CmdNuevo)
        Me.Panel2.Controls.Add(Me.CmdPrimero)
        Me.Panel2.Controls.Add(Me.CmdBuscar)
        Me.Panel2.Controls.Add(Me.CmdCancelar)
        Me.Panel2.Controls.Add(Me.CmdAnular)
        Me.Panel2.Controls.Add(Me.CmdUltimo)
        Me.Panel2.Controls.Add(Me.CmdSiguiente)
        Me.Panel2.Controls.Add(Me.CmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(742, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 234)
        Me.Panel2.TabIndex = 448
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Location = New System.Drawing.Point(260, 651)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 23)
        Me.CheckBox1.TabIndex = 481
        Me.CheckBox1.Text = "Anulado"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'Label46
        '
        Me.Label46.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Location = New System.Drawing.Point(8, 629)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(88, 23)
        Me.Label46.TabIndex = 491
        Me.Label46.Text = "Profesional"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtProfesional
        '
        Me.TxtProfesional.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtProfesional.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProfesional.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtProfesional.Location = New System.Drawing.Point(104, 631)
        Me.TxtProfesional.Name = "TxtProfesional"
        Me.TxtProfesional.Size = New System.Drawing.Size(72, 20)
        Me.TxtProfesional.TabIndex = 489
        Me.TxtProfesional.Text = "TXTPROFESIONAL"
        '
        'LblProfesional
        '
        Me.LblProfesional.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblProfesional.BackColor = System.Drawing.Color.Transparent
        Me.LblProfesional.Location = New System.Drawing.Point(184, 632)
        Me.LblProfesional.Name = "LblProfesional"
        Me.LblProfesional.Size = New System.Drawing.Size(143, 23)
        Me.LblProfesional.TabIndex = 490
        Me.LblProfesional.Text = "LblProfesional"
        '
        'TxtComisionProfesional
        '
        Me.TxtComisionProfesional.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtComisionProfesional.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtComisionProfesional.Location = New System.Drawing.Point(104, 606)
        Me.TxtComisionProfesional.Name = "TxtComisionProfesional"
        Me.TxtComisionProfesional.Size = New System.Drawing.Size(72, 20)
        Me.TxtComisionProfesional.TabIndex = 487
        Me.TxtComisionProfesional.Text = "TxtComisionProfesional"
        Me.TxtComisionProfesional.TxtMonedaBase = "0"
        Me.TxtComisionProfesional.TxtMonedaDecimales = Nothing
        '
        'Label45
        '
        Me.Label45.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Location = New System.Drawing.Point(16, 605)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(80, 23)
        Me.Label45.TabIndex = 488
        Me.Label45.Text = "?"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label36
        '
        Me.Label36.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Red
        Me.Label36.Location = New System.Drawing.Point(190, 606)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(137, 24)
        Me.Label36.TabIndex = 500
        Me.Label36.Text = "Usuario"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Enabled = False
        Me.LinkLabel1.Location = New System.Drawing.Point(259, 676)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(129, 13)
        Me.LinkLabel1.TabIndex = 532
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Abrir Presupuestos (Alt+P)"
        Me.LinkLabel1.Visible = False
        '
        'LinkLblFacturaDE
        '
        Me.LinkLblFacturaDE.AutoSize = True
        Me.LinkLblFacturaDE.BackColor = System.Drawing.Color.Transparent
        Me.LinkLblFacturaDE.Location = New System.Drawing.Point(259, 636)
        Me.LinkLblFacturaDE.Name = "LinkLblFacturaDE"
        Me.LinkLblFacturaDE.Size = New System.Drawing.Size(130, 13)
        Me.LinkLblFacturaDE.TabIndex = 535
        Me.LinkLblFacturaDE.TabStop = True
        Me.LinkLblFacturaDE.Text = "Datos Factura Electrónica"
        '
        'VentaUnif2022
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(817, 708)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.LinkLblFacturaDE)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.TxtCodPresupuesto)
        Me.Controls.Add(Me.CmdImprimir)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TxtProfesional)
        Me.Controls.Add(Me.TxtComisionProfesional)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.LblProfesional)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.GroupBox3)
        Me.Name = "VentaUnif2022"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Venta Presupuesto"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupPresupuesto.ResumeLayout(False)
        Me.GroupPresupuesto.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.DGPresupuestos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nuevo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nuevo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Copiar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Zoom2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Copiar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgCuotas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
