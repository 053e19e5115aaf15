Namespace Stock
Partial Class InventarioNorvodor
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InventarioNorvodor))
        Me.CachedimpOrdenPreparacion1 = New Stock.CachedimpOrdenPreparacion()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.lblDesControlador = New System.Windows.Forms.Label()
        Me.txtControlador = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFecCierre = New Fecha.Fecha()
        Me.txtFecApertura = New Fecha.Fecha()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RB2 = New System.Windows.Forms.RadioButton()
        Me.RB1 = New System.Windows.Forms.RadioButton()
        Me.Volcar1 = New System.Windows.Forms.PictureBox()
        Me.Volcar2 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtLinea = New System.Windows.Forms.TextBox()
        Me.dgDetalle = New System.Windows.Forms.DataGrid()
        Me.HasRubro = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtHastaRubro = New System.Windows.Forms.TextBox()
        Me.HasLinea = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtHastaLinea = New System.Windows.Forms.TextBox()
        Me.HasFamilia = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtHastaFamilia = New System.Windows.Forms.TextBox()
        Me.ProdDesde = New System.Windows.Forms.Label()
        Me.DesSucursal = New System.Windows.Forms.Label()
        Me.ProdHasta = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSucursal = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtProdHasta = New System.Windows.Forms.TextBox()
        Me.txtProdDesde = New System.Windows.Forms.TextBox()
        Me.Borrar1 = New System.Windows.Forms.PictureBox()
        Me.CargarGrilla = New System.Windows.Forms.Button()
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
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.DesRubro = New System.Windows.Forms.Label()
        Me.DesFamilia = New System.Windows.Forms.Label()
        Me.DesLinea = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtApertura = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDesdeRubro = New System.Windows.Forms.TextBox()
        Me.txtDesdeFamilia = New System.Windows.Forms.TextBox()
        Me.txtDesdeLinea = New System.Windows.Forms.TextBox()
        Me.txtFocus = New System.Windows.Forms.TextBox()
        Me.Borrar2 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.WinPopup1)
        Me.Panel1.Controls.Add(Me.lblDesControlador)
        Me.Panel1.Controls.Add(Me.txtControlador)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtFecCierre)
        Me.Panel1.Controls.Add(Me.txtFecApertura)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Volcar1)
        Me.Panel1.Controls.Add(Me.Volcar2)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.TxtLinea)
        Me.Panel1.Controls.Add(Me.dgDetalle)
        Me.Panel1.Controls.Add(Me.HasRubro)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.txtHastaRubro)
        Me.Panel1.Controls.Add(Me.HasLinea)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.txtHastaLinea)
        Me.Panel1.Controls.Add(Me.HasFamilia)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txtHastaFamilia)
        Me.Panel1.Controls.Add(Me.ProdDesde)
        Me.Panel1.Controls.Add(Me.DesSucursal)
        Me.Panel1.Controls.Add(Me.ProdHasta)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtSucursal)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtProdHasta)
        Me.Panel1.Controls.Add(Me.txtProdDesde)
        Me.Panel1.Controls.Add(Me.Borrar1)
        Me.Panel1.Controls.Add(Me.CargarGrilla)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.TxtMoneda15)
        Me.Panel1.Controls.Add(Me.TxtMoneda18)
        Me.Panel1.Controls.Add(Me.DesRubro)
        Me.Panel1.Controls.Add(Me.DesFamilia)
        Me.Panel1.Controls.Add(Me.DesLinea)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtApertura)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtDesdeRubro)
        Me.Panel1.Controls.Add(Me.txtDesdeFamilia)
        Me.Panel1.Controls.Add(Me.txtDesdeLinea)
        Me.Panel1.Controls.Add(Me.txtFocus)
        Me.Panel1.Controls.Add(Me.Borrar2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1005, 588)
        Me.Panel1.TabIndex = 0
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(763, 485)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 553
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'lblDesControlador
        '
        Me.lblDesControlador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesControlador.Location = New System.Drawing.Point(712, 224)
        Me.lblDesControlador.Name = "lblDesControlador"
        Me.lblDesControlador.Size = New System.Drawing.Size(266, 20)
        Me.lblDesControlador.TabIndex = 552
        Me.lblDesControlador.Text = "lblDesControlador"
        Me.lblDesControlador.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtControlador
        '
        Me.txtControlador.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtControlador.Location = New System.Drawing.Point(606, 224)
        Me.txtControlador.Name = "txtControlador"
        Me.txtControlador.Size = New System.Drawing.Size(100, 20)
        Me.txtControlador.TabIndex = 551
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(504, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 20)
        Me.Label10.TabIndex = 549
        Me.Label10.Text = "Controlador:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFecCierre
        '
        Me.txtFecCierre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFecCierre.Enabled = False
        Me.txtFecCierre.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFecCierre.Location = New System.Drawing.Point(708, 124)
        Me.txtFecCierre.MaxLength = 10
        Me.txtFecCierre.Name = "txtFecCierre"
        Me.txtFecCierre.ReadOnly = True
        Me.txtFecCierre.Size = New System.Drawing.Size(100, 20)
        Me.txtFecCierre.TabIndex = 548
        Me.txtFecCierre.Text = "01/01/1900"
        '
        'txtFecApertura
        '
        Me.txtFecApertura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFecApertura.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFecApertura.Location = New System.Drawing.Point(708, 97)
        Me.txtFecApertura.MaxLength = 10
        Me.txtFecApertura.Name = "txtFecApertura"
        Me.txtFecApertura.Size = New System.Drawing.Size(100, 20)
        Me.txtFecApertura.TabIndex = 547
        Me.txtFecApertura.Text = "01/01/1900"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(606, 124)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 20)
        Me.Label9.TabIndex = 546
        Me.Label9.Text = "Fecha Cierre:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(597, 97)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 20)
        Me.Label7.TabIndex = 545
        Me.Label7.Text = "Fecha Apertura:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB2)
        Me.GroupBox1.Controls.Add(Me.RB1)
        Me.GroupBox1.Location = New System.Drawing.Point(131, 253)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(86, 41)
        Me.GroupBox1.TabIndex = 542
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bloqueado"
        '
        'RB2
        '
        Me.RB2.AutoSize = True
        Me.RB2.Location = New System.Drawing.Point(47, 18)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(39, 17)
        Me.RB2.TabIndex = 1
        Me.RB2.TabStop = True
        Me.RB2.Text = "No"
        Me.RB2.UseVisualStyleBackColor = True
        '
        'RB1
        '
        Me.RB1.AutoSize = True
        Me.RB1.Location = New System.Drawing.Point(6, 18)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(34, 17)
        Me.RB1.TabIndex = 0
        Me.RB1.TabStop = True
        Me.RB1.Text = "Si"
        Me.RB1.UseVisualStyleBackColor = True
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(954, 300)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 540
        Me.Volcar1.TabStop = False
        '
        'Volcar2
        '
        Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(954, 300)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 25)
        Me.Volcar2.TabIndex = 541
        Me.Volcar2.TabStop = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(23, 253)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 18)
        Me.Label8.TabIndex = 539
        Me.Label8.Text = "Linea"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtLinea
        '
        Me.TxtLinea.Location = New System.Drawing.Point(25, 274)
        Me.TxtLinea.Name = "TxtLinea"
        Me.TxtLinea.Size = New System.Drawing.Size(100, 20)
        Me.TxtLinea.TabIndex = 538
        '
        'dgDetalle
        '
        Me.dgDetalle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgDetalle.CaptionText = "Detalle"
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(25, 300)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.Size = New System.Drawing.Size(929, 279)
        Me.dgDetalle.TabIndex = 508
        '
        'HasRubro
        '
        Me.HasRubro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HasRubro.Location = New System.Drawing.Point(278, 226)
        Me.HasRubro.Name = "HasRubro"
        Me.HasRubro.Size = New System.Drawing.Size(271, 20)
        Me.HasRubro.TabIndex = 536
        Me.HasRubro.Text = "HasGrupo"
        Me.HasRubro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(7, 224)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(159, 20)
        Me.Label15.TabIndex = 535
        Me.Label15.Text = "Hasta Grupo:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHastaRubro
        '
        Me.txtHastaRubro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaRubro.Location = New System.Drawing.Point(172, 226)
        Me.txtHastaRubro.Name = "txtHastaRubro"
        Me.txtHastaRubro.Size = New System.Drawing.Size(100, 20)
        Me.txtHastaRubro.TabIndex = 1
        '
        'HasLinea
        '
        Me.HasLinea.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HasLinea.Location = New System.Drawing.Point(278, 174)
        Me.HasLinea.Name = "HasLinea"
        Me.HasLinea.Size = New System.Drawing.Size(271, 20)
        Me.HasLinea.TabIndex = 533
        Me.HasLinea.Text = "HasLinea"
        Me.HasLinea.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(7, 172)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(159, 20)
        Me.Label14.TabIndex = 532
        Me.Label14.Text = "Hasta Sub Seccion:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHastaLinea
        '
        Me.txtHastaLinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaLinea.Location = New System.Drawing.Point(172, 174)
        Me.txtHastaLinea.Name = "txtHastaLinea"
        Me.txtHastaLinea.Size = New System.Drawing.Size(100, 20)
        Me.txtHastaLinea.TabIndex = 1
        '
        'HasFamilia
        '
        Me.HasFamilia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HasFamilia.Location = New System.Drawing.Point(278, 122)
        Me.HasFamilia.Name = "HasFamilia"
        Me.HasFamilia.Size = New System.Drawing.Size(271, 20)
        Me.HasFamilia.TabIndex = 530
        Me.HasFamilia.Text = "HasFamilia"
        Me.HasFamilia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(7, 122)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(159, 20)
        Me.Label12.TabIndex = 529
        Me.Label12.Text = "Hasta Seccion:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHastaFamilia
        '
        Me.txtHastaFamilia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaFamilia.Location = New System.Drawing.Point(172, 122)
        Me.txtHastaFamilia.Name = "txtHastaFamilia"
        Me.txtHastaFamilia.Size = New System.Drawing.Size(100, 20)
        Me.txtHastaFamilia.TabIndex = 1
        '
        'ProdDesde
        '
        Me.ProdDesde.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProdDesde.Location = New System.Drawing.Point(278, 44)
        Me.ProdDesde.Name = "ProdDesde"
        Me.ProdDesde.Size = New System.Drawing.Size(385, 20)
        Me.ProdDesde.TabIndex = 21
        Me.ProdDesde.Text = "ProdDesde"
        Me.ProdDesde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DesSucursal
        '
        Me.DesSucursal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DesSucursal.Location = New System.Drawing.Point(278, 18)
        Me.DesSucursal.Name = "DesSucursal"
        Me.DesSucursal.Size = New System.Drawing.Size(266, 20)
        Me.DesSucursal.TabIndex = 525
        Me.DesSucursal.Text = "DesSucursal"
        Me.DesSucursal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProdHasta
        '
        Me.ProdHasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProdHasta.Location = New System.Drawing.Point(278, 70)
        Me.ProdHasta.Name = "ProdHasta"
        Me.ProdHasta.Size = New System.Drawing.Size(385, 20)
        Me.ProdHasta.TabIndex = 20
        Me.ProdHasta.Text = "ProdHasta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ProdHasta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(7, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(159, 20)
        Me.Label11.TabIndex = 524
        Me.Label11.Text = "Sucursal:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(159, 20)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Hasta Producto:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSucursal
        '
        Me.txtSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSucursal.Location = New System.Drawing.Point(172, 18)
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.Size = New System.Drawing.Size(100, 20)
        Me.txtSucursal.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(159, 20)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Desde Producto:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProdHasta
        '
        Me.txtProdHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProdHasta.Location = New System.Drawing.Point(172, 70)
        Me.txtProdHasta.Name = "txtProdHasta"
        Me.txtProdHasta.Size = New System.Drawing.Size(100, 20)
        Me.txtProdHasta.TabIndex = 1
        '
        'txtProdDesde
        '
        Me.txtProdDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProdDesde.Location = New System.Drawing.Point(172, 44)
        Me.txtProdDesde.Name = "txtProdDesde"
        Me.txtProdDesde.Size = New System.Drawing.Size(100, 20)
        Me.txtProdDesde.TabIndex = 1
        '
        'Borrar1
        '
        Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
        Me.Borrar1.Location = New System.Drawing.Point(954, 327)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 25)
        Me.Borrar1.TabIndex = 521
        Me.Borrar1.TabStop = False
        '
        'CargarGrilla
        '
        Me.CargarGrilla.Location = New System.Drawing.Point(410, 253)
        Me.CargarGrilla.Name = "CargarGrilla"
        Me.CargarGrilla.Size = New System.Drawing.Size(159, 35)
        Me.CargarGrilla.TabIndex = 519
        Me.CargarGrilla.Text = "Cargar Grilla"
        Me.CargarGrilla.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(906, 18)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(73, 171)
        Me.Panel2.TabIndex = 515
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
        Me.cmdEliminar.Location = New System.Drawing.Point(4, 132)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(35, 35)
        Me.cmdEliminar.TabIndex = 4
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.Location = New System.Drawing.Point(4, 4)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(35, 35)
        Me.cmdNuevo.TabIndex = 0
        Me.cmdNuevo.UseVisualStyleBackColor = False
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.Location = New System.Drawing.Point(36, 4)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(35, 35)
        Me.cmdPrimero.TabIndex = 5
        Me.cmdPrimero.Text = "<<"
        Me.cmdPrimero.UseVisualStyleBackColor = False
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.Image = CType(resources.GetObject("cmdBuscar.Image"), System.Drawing.Image)
        Me.cmdBuscar.Location = New System.Drawing.Point(36, 132)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(35, 35)
        Me.cmdBuscar.TabIndex = 9
        Me.cmdBuscar.UseVisualStyleBackColor = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
        Me.cmdCancelar.Location = New System.Drawing.Point(4, 100)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(35, 35)
        Me.cmdCancelar.TabIndex = 3
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
        Me.cmdGrabar.Location = New System.Drawing.Point(4, 68)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(35, 35)
        Me.cmdGrabar.TabIndex = 2
        Me.cmdGrabar.Tag = ""
        Me.cmdGrabar.UseVisualStyleBackColor = False
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
        Me.cmdModificar.Location = New System.Drawing.Point(4, 36)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
        Me.cmdModificar.TabIndex = 1
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.Location = New System.Drawing.Point(36, 100)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(35, 35)
        Me.cmdUltimo.TabIndex = 8
        Me.cmdUltimo.Text = ">>"
        Me.cmdUltimo.UseVisualStyleBackColor = False
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.Location = New System.Drawing.Point(36, 68)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(35, 35)
        Me.cmdSiguiente.TabIndex = 7
        Me.cmdSiguiente.Text = ">"
        Me.cmdSiguiente.UseVisualStyleBackColor = False
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.Location = New System.Drawing.Point(36, 36)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnterior.TabIndex = 6
        Me.cmdAnterior.Text = "<"
        Me.cmdAnterior.UseVisualStyleBackColor = False
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(309, 332)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(195, 20)
        Me.TxtMoneda15.TabIndex = 510
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(309, 356)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(195, 20)
        Me.TxtMoneda18.TabIndex = 509
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'DesRubro
        '
        Me.DesRubro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DesRubro.Location = New System.Drawing.Point(278, 200)
        Me.DesRubro.Name = "DesRubro"
        Me.DesRubro.Size = New System.Drawing.Size(271, 20)
        Me.DesRubro.TabIndex = 16
        Me.DesRubro.Text = "DesGrupo"
        Me.DesRubro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DesFamilia
        '
        Me.DesFamilia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DesFamilia.Location = New System.Drawing.Point(278, 96)
        Me.DesFamilia.Name = "DesFamilia"
        Me.DesFamilia.Size = New System.Drawing.Size(271, 20)
        Me.DesFamilia.TabIndex = 13
        Me.DesFamilia.Text = "DesFamilia"
        Me.DesFamilia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DesLinea
        '
        Me.DesLinea.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DesLinea.Location = New System.Drawing.Point(278, 148)
        Me.DesLinea.Name = "DesLinea"
        Me.DesLinea.Size = New System.Drawing.Size(271, 20)
        Me.DesLinea.TabIndex = 12
        Me.DesLinea.Text = "DesLinea"
        Me.DesLinea.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(708, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(159, 30)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Num. Apertura:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtApertura
        '
        Me.txtApertura.BackColor = System.Drawing.SystemColors.Control
        Me.txtApertura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtApertura.Enabled = False
        Me.txtApertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtApertura.ForeColor = System.Drawing.Color.Red
        Me.txtApertura.Location = New System.Drawing.Point(708, 51)
        Me.txtApertura.Multiline = True
        Me.txtApertura.Name = "txtApertura"
        Me.txtApertura.Size = New System.Drawing.Size(159, 30)
        Me.txtApertura.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 198)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(159, 20)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Desde Grupo:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(159, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Desde Seccion:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Desde Sub Seccion:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDesdeRubro
        '
        Me.txtDesdeRubro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeRubro.Location = New System.Drawing.Point(172, 200)
        Me.txtDesdeRubro.Name = "txtDesdeRubro"
        Me.txtDesdeRubro.Size = New System.Drawing.Size(100, 20)
        Me.txtDesdeRubro.TabIndex = 1
        '
        'txtDesdeFamilia
        '
        Me.txtDesdeFamilia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeFamilia.Location = New System.Drawing.Point(172, 96)
        Me.txtDesdeFamilia.Name = "txtDesdeFamilia"
        Me.txtDesdeFamilia.Size = New System.Drawing.Size(100, 20)
        Me.txtDesdeFamilia.TabIndex = 1
        '
        'txtDesdeLinea
        '
        Me.txtDesdeLinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeLinea.Location = New System.Drawing.Point(172, 148)
        Me.txtDesdeLinea.Name = "txtDesdeLinea"
        Me.txtDesdeLinea.Size = New System.Drawing.Size(100, 20)
        Me.txtDesdeLinea.TabIndex = 1
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(25, 300)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(192, 20)
        Me.txtFocus.TabIndex = 526
        Me.txtFocus.Text = "txtFocus"
        '
        'Borrar2
        '
        Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(954, 327)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 25)
        Me.Borrar2.TabIndex = 527
        Me.Borrar2.TabStop = False
        '
        'InventarioNorvodor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1005, 588)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "InventarioNorvodor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Carga de Inventario Norvodor"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
