Namespace Stock
Partial Class MovimientoHabitacion2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlpPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpSuperior = New System.Windows.Forms.TableLayoutPanel()
        Me.grpHabitacion = New System.Windows.Forms.GroupBox()
        Me.tlpDatosHabitacion = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHabitacionTexto = New System.Windows.Forms.Label()
        Me.lblNumeroHabitacion = New System.Windows.Forms.Label()
        Me.lblVehiculoTexto = New System.Windows.Forms.Label()
        Me.cmbVehiculo = New System.Windows.Forms.ComboBox()
        Me.lblPersonasTexto = New System.Windows.Forms.Label()
        Me.cmbPersonas = New System.Windows.Forms.ComboBox()
        Me.btnDormida = New System.Windows.Forms.Button()
        Me.lblHoraEntradaTexto = New System.Windows.Forms.Label()
        Me.lblHoraEntrada = New System.Windows.Forms.Label()
        Me.lblHoraActualTexto = New System.Windows.Forms.Label()
        Me.lblHoraActual = New System.Windows.Forms.Label()
        Me.lblTiempoTranscurridoTexto = New System.Windows.Forms.Label()
        Me.lblTiempoTranscurrido = New System.Windows.Forms.Label()
        Me.lblTarifaTexto = New System.Windows.Forms.Label()
        Me.lblTarifaBase = New System.Windows.Forms.Label()
        Me.lblTiempoBaseTexto = New System.Windows.Forms.Label()
        Me.lblTiempoBase = New System.Windows.Forms.Label()
        Me.lblAdicionalTexto = New System.Windows.Forms.Label()
        Me.lblPrecioAdicional = New System.Windows.Forms.Label()
        Me.grpResumen = New System.Windows.Forms.GroupBox()
        Me.tlpResumen = New System.Windows.Forms.TableLayoutPanel()
        Me.lblConceptoTitulo = New System.Windows.Forms.Label()
        Me.lblImporteTitulo = New System.Windows.Forms.Label()
        Me.lblResumenHabitacionTexto = New System.Windows.Forms.Label()
        Me.lblTotalHabitacion = New System.Windows.Forms.Label()
        Me.lblResumenAdicionalesTexto = New System.Windows.Forms.Label()
        Me.lblTotalAdicionales = New System.Windows.Forms.Label()
        Me.lblResumenDormidaTexto = New System.Windows.Forms.Label()
        Me.lblTotalDormida = New System.Windows.Forms.Label()
        Me.lblResumenConsumoTexto = New System.Windows.Forms.Label()
        Me.lblTotalConsumo = New System.Windows.Forms.Label()
        Me.lblTotalTexto = New System.Windows.Forms.Label()
        Me.lblTotalGeneral = New System.Windows.Forms.Label()
        Me.grpDetalleConsumo = New System.Windows.Forms.GroupBox()
        Me.tlpDetalleConsumo = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvDetalleConsumo = New System.Windows.Forms.DataGridView()
        Me.colDetCodProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDetProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDetCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDetPrecio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDetImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlTotalConsumoDetalle = New System.Windows.Forms.Panel()
        Me.lblTotalConsumoDetalleTexto = New System.Windows.Forms.Label()
        Me.lblTotalConsumoDetalle = New System.Windows.Forms.Label()
        Me.tlpCentro = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlCategorias = New System.Windows.Forms.Panel()
        Me.lstCategorias = New System.Windows.Forms.ListBox()
        Me.lblTituloCategorias = New System.Windows.Forms.Label()
        Me.pnlProductos = New System.Windows.Forms.Panel()
        Me.dgvProductos = New System.Windows.Forms.DataGridView()
        Me.colCodProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPrecio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMenos = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colMas = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblTituloProductos = New System.Windows.Forms.Label()
        Me.tlpBotones = New System.Windows.Forms.TableLayoutPanel()
        Me.btnTicket = New System.Windows.Forms.Button()
        Me.btnFactura = New System.Windows.Forms.Button()
        Me.grpCobro = New System.Windows.Forms.GroupBox()
        Me.tlpCobro = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlTotalCobrar = New System.Windows.Forms.Panel()
        Me.lblTituloTotalCobrar = New System.Windows.Forms.Label()
        Me.lblTotalCobrar = New System.Windows.Forms.Label()
        Me.grpNuevoCobro = New System.Windows.Forms.GroupBox()
        Me.tlpNuevoCobro = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFormaCobroTexto = New System.Windows.Forms.Label()
        Me.lblImporteCobroTexto = New System.Windows.Forms.Label()
        Me.cmbFormaCobro = New System.Windows.Forms.ComboBox()
        Me.txtImporteCobro = New System.Windows.Forms.TextBox()
        Me.btnAgregarCobro = New System.Windows.Forms.Button()
        Me.btnEliminarCobro = New System.Windows.Forms.Button()
        Me.dgvCobros = New System.Windows.Forms.DataGridView()
        Me.colCobroCodTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCobroForma = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCobroImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tlpPrincipal.SuspendLayout()
        Me.tlpSuperior.SuspendLayout()
        Me.grpHabitacion.SuspendLayout()
        Me.tlpDatosHabitacion.SuspendLayout()
        Me.grpResumen.SuspendLayout()
        Me.tlpResumen.SuspendLayout()
        Me.grpDetalleConsumo.SuspendLayout()
        Me.tlpDetalleConsumo.SuspendLayout()
        CType(Me.dgvDetalleConsumo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTotalConsumoDetalle.SuspendLayout()
        Me.tlpCentro.SuspendLayout()
        Me.pnlCategorias.SuspendLayout()
        Me.pnlProductos.SuspendLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpBotones.SuspendLayout()
        Me.grpCobro.SuspendLayout()
        Me.tlpCobro.SuspendLayout()
        Me.pnlTotalCobrar.SuspendLayout()
        Me.grpNuevoCobro.SuspendLayout()
        Me.tlpNuevoCobro.SuspendLayout()
        CType(Me.dgvCobros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpPrincipal
        '
        Me.tlpPrincipal.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tlpPrincipal.ColumnCount = 1
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPrincipal.Controls.Add(Me.tlpSuperior, 0, 0)
        Me.tlpPrincipal.Controls.Add(Me.tlpCentro, 0, 1)
        Me.tlpPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tlpPrincipal.Name = "tlpPrincipal"
        Me.tlpPrincipal.Padding = New System.Windows.Forms.Padding(12)
        Me.tlpPrincipal.RowCount = 2
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 315.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPrincipal.Size = New System.Drawing.Size(1370, 749)
        Me.tlpPrincipal.TabIndex = 0
        '
        'tlpSuperior
        '
        Me.tlpSuperior.ColumnCount = 3
        Me.tlpSuperior.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.0!))
        Me.tlpSuperior.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.0!))
        Me.tlpSuperior.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 39.0!))
        Me.tlpSuperior.Controls.Add(Me.grpHabitacion, 0, 0)
        Me.tlpSuperior.Controls.Add(Me.grpResumen, 1, 0)
        Me.tlpSuperior.Controls.Add(Me.grpDetalleConsumo, 2, 0)
        Me.tlpSuperior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSuperior.Location = New System.Drawing.Point(15, 15)
        Me.tlpSuperior.Name = "tlpSuperior"
        Me.tlpSuperior.RowCount = 1
        Me.tlpSuperior.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSuperior.Size = New System.Drawing.Size(1340, 309)
        Me.tlpSuperior.TabIndex = 0
        '
        'grpHabitacion
        '
        Me.grpHabitacion.BackColor = System.Drawing.Color.White
        Me.grpHabitacion.Controls.Add(Me.tlpDatosHabitacion)
        Me.grpHabitacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpHabitacion.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpHabitacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.grpHabitacion.Location = New System.Drawing.Point(4, 4)
        Me.grpHabitacion.Margin = New System.Windows.Forms.Padding(4)
        Me.grpHabitacion.Name = "grpHabitacion"
        Me.grpHabitacion.Padding = New System.Windows.Forms.Padding(8)
        Me.grpHabitacion.Size = New System.Drawing.Size(447, 301)
        Me.grpHabitacion.TabIndex = 0
        Me.grpHabitacion.TabStop = False
        Me.grpHabitacion.Text = "Información de la Habitación"
        '
        'tlpDatosHabitacion
        '
        Me.tlpDatosHabitacion.ColumnCount = 2
        Me.tlpDatosHabitacion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.tlpDatosHabitacion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.tlpDatosHabitacion.Controls.Add(Me.lblHabitacionTexto, 0, 0)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblNumeroHabitacion, 1, 0)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblVehiculoTexto, 0, 1)
        Me.tlpDatosHabitacion.Controls.Add(Me.cmbVehiculo, 1, 1)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblPersonasTexto, 0, 2)
        Me.tlpDatosHabitacion.Controls.Add(Me.cmbPersonas, 1, 2)
        Me.tlpDatosHabitacion.Controls.Add(Me.btnDormida, 0, 3)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblHoraEntradaTexto, 0, 4)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblHoraEntrada, 1, 4)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblHoraActualTexto, 0, 5)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblHoraActual, 1, 5)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblTiempoTranscurridoTexto, 0, 6)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblTiempoTranscurrido, 1, 6)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblTarifaTexto, 0, 7)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblTarifaBase, 1, 7)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblTiempoBaseTexto, 0, 8)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblTiempoBase, 1, 8)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblAdicionalTexto, 0, 9)
        Me.tlpDatosHabitacion.Controls.Add(Me.lblPrecioAdicional, 1, 9)
        Me.tlpDatosHabitacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDatosHabitacion.Location = New System.Drawing.Point(8, 26)
        Me.tlpDatosHabitacion.Name = "tlpDatosHabitacion"
        Me.tlpDatosHabitacion.Padding = New System.Windows.Forms.Padding(10, 6, 10, 6)
        Me.tlpDatosHabitacion.RowCount = 10
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpDatosHabitacion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpDatosHabitacion.Size = New System.Drawing.Size(431, 267)
        Me.tlpDatosHabitacion.TabIndex = 0
        '
        'lblHabitacionTexto
        '
        Me.lblHabitacionTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHabitacionTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblHabitacionTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblHabitacionTexto.Location = New System.Drawing.Point(14, 7)
        Me.lblHabitacionTexto.Margin = New System.Windows.Forms.Padding(4, 1, 4, 1)
        Me.lblHabitacionTexto.Name = "lblHabitacionTexto"
        Me.lblHabitacionTexto.Size = New System.Drawing.Size(135, 23)
        Me.lblHabitacionTexto.TabIndex = 0
        Me.lblHabitacionTexto.Text = "Habitación:"
        Me.lblHabitacionTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNumeroHabitacion
        '
        Me.lblNumeroHabitacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroHabitacion.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblNumeroHabitacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblNumeroHabitacion.Location = New System.Drawing.Point(156, 6)
        Me.lblNumeroHabitacion.Name = "lblNumeroHabitacion"
        Me.lblNumeroHabitacion.Size = New System.Drawing.Size(262, 25)
        Me.lblNumeroHabitacion.TabIndex = 1
        Me.lblNumeroHabitacion.Text = "5 [STANDARD]"
        Me.lblNumeroHabitacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVehiculoTexto
        '
        Me.lblVehiculoTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVehiculoTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblVehiculoTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblVehiculoTexto.Location = New System.Drawing.Point(14, 32)
        Me.lblVehiculoTexto.Margin = New System.Windows.Forms.Padding(4, 1, 4, 1)
        Me.lblVehiculoTexto.Name = "lblVehiculoTexto"
        Me.lblVehiculoTexto.Size = New System.Drawing.Size(135, 26)
        Me.lblVehiculoTexto.TabIndex = 2
        Me.lblVehiculoTexto.Text = "Vehículo:"
        Me.lblVehiculoTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVehiculo
        '
        Me.cmbVehiculo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbVehiculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVehiculo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbVehiculo.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.cmbVehiculo.Location = New System.Drawing.Point(156, 34)
        Me.cmbVehiculo.Name = "cmbVehiculo"
        Me.cmbVehiculo.Size = New System.Drawing.Size(262, 25)
        Me.cmbVehiculo.TabIndex = 3
        '
        'lblPersonasTexto
        '
        Me.lblPersonasTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPersonasTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblPersonasTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblPersonasTexto.Location = New System.Drawing.Point(14, 60)
        Me.lblPersonasTexto.Margin = New System.Windows.Forms.Padding(4, 1, 4, 1)
        Me.lblPersonasTexto.Name = "lblPersonasTexto"
        Me.lblPersonasTexto.Size = New System.Drawing.Size(135, 26)
        Me.lblPersonasTexto.TabIndex = 4
        Me.lblPersonasTexto.Text = "Personas:"
        Me.lblPersonasTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbPersonas
        '
        Me.cmbPersonas.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbPersonas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPersonas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbPersonas.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.cmbPersonas.Items.AddRange(New Object() {"1", "2", "3", "+3"})
        Me.cmbPersonas.Location = New System.Drawing.Point(156, 62)
        Me.cmbPersonas.Name = "cmbPersonas"
        Me.cmbPersonas.Size = New System.Drawing.Size(110, 25)
        Me.cmbPersonas.TabIndex = 5
        '
        'btnDormida
        '
        Me.btnDormida.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.tlpDatosHabitacion.SetColumnSpan(Me.btnDormida, 2)
        Me.btnDormida.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDormida.Enabled = False
        Me.btnDormida.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDormida.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDormida.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnDormida.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.btnDormida.Location = New System.Drawing.Point(13, 90)
        Me.btnDormida.Name = "btnDormida"
        Me.btnDormida.Size = New System.Drawing.Size(405, 30)
        Me.btnDormida.TabIndex = 6
        Me.btnDormida.Text = "DORMIDA DISPONIBLE"
        Me.btnDormida.UseVisualStyleBackColor = False
        '
        'lblHoraEntradaTexto
        '
        Me.lblHoraEntradaTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHoraEntradaTexto.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblHoraEntradaTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblHoraEntradaTexto.Location = New System.Drawing.Point(13, 123)
        Me.lblHoraEntradaTexto.Name = "lblHoraEntradaTexto"
        Me.lblHoraEntradaTexto.Size = New System.Drawing.Size(137, 25)
        Me.lblHoraEntradaTexto.TabIndex = 7
        Me.lblHoraEntradaTexto.Text = "Hora entrada:"
        Me.lblHoraEntradaTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHoraEntrada
        '
        Me.lblHoraEntrada.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHoraEntrada.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblHoraEntrada.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.lblHoraEntrada.Location = New System.Drawing.Point(156, 123)
        Me.lblHoraEntrada.Name = "lblHoraEntrada"
        Me.lblHoraEntrada.Size = New System.Drawing.Size(262, 25)
        Me.lblHoraEntrada.TabIndex = 8
        Me.lblHoraEntrada.Text = "JUE 27/08/2026 14:01:08"
        Me.lblHoraEntrada.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHoraActualTexto
        '
        Me.lblHoraActualTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHoraActualTexto.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblHoraActualTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblHoraActualTexto.Location = New System.Drawing.Point(13, 148)
        Me.lblHoraActualTexto.Name = "lblHoraActualTexto"
        Me.lblHoraActualTexto.Size = New System.Drawing.Size(137, 25)
        Me.lblHoraActualTexto.TabIndex = 9
        Me.lblHoraActualTexto.Text = "Hora actual:"
        Me.lblHoraActualTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHoraActual
        '
        Me.lblHoraActual.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHoraActual.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblHoraActual.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblHoraActual.Location = New System.Drawing.Point(156, 148)
        Me.lblHoraActual.Name = "lblHoraActual"
        Me.lblHoraActual.Size = New System.Drawing.Size(262, 25)
        Me.lblHoraActual.TabIndex = 10
        Me.lblHoraActual.Text = "27/08/2026 22:00:00"
        Me.lblHoraActual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTiempoTranscurridoTexto
        '
        Me.lblTiempoTranscurridoTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTiempoTranscurridoTexto.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblTiempoTranscurridoTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblTiempoTranscurridoTexto.Location = New System.Drawing.Point(13, 173)
        Me.lblTiempoTranscurridoTexto.Name = "lblTiempoTranscurridoTexto"
        Me.lblTiempoTranscurridoTexto.Size = New System.Drawing.Size(137, 25)
        Me.lblTiempoTranscurridoTexto.TabIndex = 11
        Me.lblTiempoTranscurridoTexto.Text = "Tiempo alojado:"
        Me.lblTiempoTranscurridoTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTiempoTranscurrido
        '
        Me.lblTiempoTranscurrido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTiempoTranscurrido.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblTiempoTranscurrido.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTiempoTranscurrido.Location = New System.Drawing.Point(156, 173)
        Me.lblTiempoTranscurrido.Name = "lblTiempoTranscurrido"
        Me.lblTiempoTranscurrido.Size = New System.Drawing.Size(262, 25)
        Me.lblTiempoTranscurrido.TabIndex = 12
        Me.lblTiempoTranscurrido.Text = "07h 58m"
        Me.lblTiempoTranscurrido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTarifaTexto
        '
        Me.lblTarifaTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTarifaTexto.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblTarifaTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblTarifaTexto.Location = New System.Drawing.Point(13, 198)
        Me.lblTarifaTexto.Name = "lblTarifaTexto"
        Me.lblTarifaTexto.Size = New System.Drawing.Size(137, 25)
        Me.lblTarifaTexto.TabIndex = 13
        Me.lblTarifaTexto.Text = "Tarifa Normal:"
        Me.lblTarifaTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTarifaBase
        '
        Me.lblTarifaBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTarifaBase.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblTarifaBase.Location = New System.Drawing.Point(156, 198)
        Me.lblTarifaBase.Name = "lblTarifaBase"
        Me.lblTarifaBase.Size = New System.Drawing.Size(262, 25)
        Me.lblTarifaBase.TabIndex = 14
        Me.lblTarifaBase.Text = "50.000 Gs."
        Me.lblTarifaBase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTiempoBaseTexto
        '
        Me.lblTiempoBaseTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTiempoBaseTexto.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblTiempoBaseTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblTiempoBaseTexto.Location = New System.Drawing.Point(13, 223)
        Me.lblTiempoBaseTexto.Name = "lblTiempoBaseTexto"
        Me.lblTiempoBaseTexto.Size = New System.Drawing.Size(137, 25)
        Me.lblTiempoBaseTexto.TabIndex = 15
        Me.lblTiempoBaseTexto.Text = "Tiempo Base:"
        Me.lblTiempoBaseTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTiempoBase
        '
        Me.lblTiempoBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTiempoBase.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblTiempoBase.Location = New System.Drawing.Point(156, 223)
        Me.lblTiempoBase.Name = "lblTiempoBase"
        Me.lblTiempoBase.Size = New System.Drawing.Size(262, 25)
        Me.lblTiempoBase.TabIndex = 16
        Me.lblTiempoBase.Text = "120 min."
        Me.lblTiempoBase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAdicionalTexto
        '
        Me.lblAdicionalTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAdicionalTexto.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblAdicionalTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblAdicionalTexto.Location = New System.Drawing.Point(13, 248)
        Me.lblAdicionalTexto.Name = "lblAdicionalTexto"
        Me.lblAdicionalTexto.Size = New System.Drawing.Size(137, 28)
        Me.lblAdicionalTexto.TabIndex = 17
        Me.lblAdicionalTexto.Text = "Adicional de 30 min.:"
        Me.lblAdicionalTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrecioAdicional
        '
        Me.lblPrecioAdicional.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPrecioAdicional.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblPrecioAdicional.Location = New System.Drawing.Point(156, 248)
        Me.lblPrecioAdicional.Name = "lblPrecioAdicional"
        Me.lblPrecioAdicional.Size = New System.Drawing.Size(262, 28)
        Me.lblPrecioAdicional.TabIndex = 18
        Me.lblPrecioAdicional.Text = "16.000 Gs."
        Me.lblPrecioAdicional.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpResumen
        '
        Me.grpResumen.BackColor = System.Drawing.Color.White
        Me.grpResumen.Controls.Add(Me.tlpResumen)
        Me.grpResumen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpResumen.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpResumen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.grpResumen.Location = New System.Drawing.Point(459, 4)
        Me.grpResumen.Margin = New System.Windows.Forms.Padding(4)
        Me.grpResumen.Name = "grpResumen"
        Me.grpResumen.Padding = New System.Windows.Forms.Padding(8)
        Me.grpResumen.Size = New System.Drawing.Size(353, 301)
        Me.grpResumen.TabIndex = 1
        Me.grpResumen.TabStop = False
        Me.grpResumen.Text = "Resumen de Cuenta"
        '
        'tlpResumen
        '
        Me.tlpResumen.ColumnCount = 2
        Me.tlpResumen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 66.0!))
        Me.tlpResumen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.0!))
        Me.tlpResumen.Controls.Add(Me.lblConceptoTitulo, 0, 0)
        Me.tlpResumen.Controls.Add(Me.lblImporteTitulo, 1, 0)
        Me.tlpResumen.Controls.Add(Me.lblResumenHabitacionTexto, 0, 1)
        Me.tlpResumen.Controls.Add(Me.lblTotalHabitacion, 1, 1)
        Me.tlpResumen.Controls.Add(Me.lblResumenAdicionalesTexto, 0, 2)
        Me.tlpResumen.Controls.Add(Me.lblTotalAdicionales, 1, 2)
        Me.tlpResumen.Controls.Add(Me.lblResumenDormidaTexto, 0, 3)
        Me.tlpResumen.Controls.Add(Me.lblTotalDormida, 1, 3)
        Me.tlpResumen.Controls.Add(Me.lblResumenConsumoTexto, 0, 4)
        Me.tlpResumen.Controls.Add(Me.lblTotalConsumo, 1, 4)
        Me.tlpResumen.Controls.Add(Me.lblTotalTexto, 0, 5)
        Me.tlpResumen.Controls.Add(Me.lblTotalGeneral, 1, 5)
        Me.tlpResumen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpResumen.Location = New System.Drawing.Point(8, 26)
        Me.tlpResumen.Name = "tlpResumen"
        Me.tlpResumen.Padding = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.tlpResumen.RowCount = 6
        Me.tlpResumen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.tlpResumen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpResumen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpResumen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpResumen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpResumen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tlpResumen.Size = New System.Drawing.Size(337, 267)
        Me.tlpResumen.TabIndex = 0
        '
        'lblConceptoTitulo
        '
        Me.lblConceptoTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lblConceptoTitulo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblConceptoTitulo.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblConceptoTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.lblConceptoTitulo.Location = New System.Drawing.Point(8, 5)
        Me.lblConceptoTitulo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblConceptoTitulo.Name = "lblConceptoTitulo"
        Me.lblConceptoTitulo.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.lblConceptoTitulo.Size = New System.Drawing.Size(211, 31)
        Me.lblConceptoTitulo.TabIndex = 0
        Me.lblConceptoTitulo.Text = "CONCEPTO"
        Me.lblConceptoTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblImporteTitulo
        '
        Me.lblImporteTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lblImporteTitulo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblImporteTitulo.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblImporteTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.lblImporteTitulo.Location = New System.Drawing.Point(219, 5)
        Me.lblImporteTitulo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblImporteTitulo.Name = "lblImporteTitulo"
        Me.lblImporteTitulo.Padding = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.lblImporteTitulo.Size = New System.Drawing.Size(110, 31)
        Me.lblImporteTitulo.TabIndex = 1
        Me.lblImporteTitulo.Text = "IMPORTE Gs."
        Me.lblImporteTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResumenHabitacionTexto
        '
        Me.lblResumenHabitacionTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblResumenHabitacionTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblResumenHabitacionTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblResumenHabitacionTexto.Location = New System.Drawing.Point(8, 36)
        Me.lblResumenHabitacionTexto.Margin = New System.Windows.Forms.Padding(0)
        Me.lblResumenHabitacionTexto.Name = "lblResumenHabitacionTexto"
        Me.lblResumenHabitacionTexto.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.lblResumenHabitacionTexto.Size = New System.Drawing.Size(211, 32)
        Me.lblResumenHabitacionTexto.TabIndex = 2
        Me.lblResumenHabitacionTexto.Text = "Habitación"
        Me.lblResumenHabitacionTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalHabitacion
        '
        Me.lblTotalHabitacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalHabitacion.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblTotalHabitacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblTotalHabitacion.Location = New System.Drawing.Point(219, 36)
        Me.lblTotalHabitacion.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTotalHabitacion.Name = "lblTotalHabitacion"
        Me.lblTotalHabitacion.Padding = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.lblTotalHabitacion.Size = New System.Drawing.Size(110, 32)
        Me.lblTotalHabitacion.TabIndex = 3
        Me.lblTotalHabitacion.Text = "50.000"
        Me.lblTotalHabitacion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResumenAdicionalesTexto
        '
        Me.lblResumenAdicionalesTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblResumenAdicionalesTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblResumenAdicionalesTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblResumenAdicionalesTexto.Location = New System.Drawing.Point(8, 68)
        Me.lblResumenAdicionalesTexto.Margin = New System.Windows.Forms.Padding(0)
        Me.lblResumenAdicionalesTexto.Name = "lblResumenAdicionalesTexto"
        Me.lblResumenAdicionalesTexto.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.lblResumenAdicionalesTexto.Size = New System.Drawing.Size(211, 32)
        Me.lblResumenAdicionalesTexto.TabIndex = 4
        Me.lblResumenAdicionalesTexto.Text = "Adicionales"
        Me.lblResumenAdicionalesTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalAdicionales
        '
        Me.lblTotalAdicionales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalAdicionales.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblTotalAdicionales.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblTotalAdicionales.Location = New System.Drawing.Point(219, 68)
        Me.lblTotalAdicionales.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTotalAdicionales.Name = "lblTotalAdicionales"
        Me.lblTotalAdicionales.Padding = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.lblTotalAdicionales.Size = New System.Drawing.Size(110, 32)
        Me.lblTotalAdicionales.TabIndex = 5
        Me.lblTotalAdicionales.Text = "0"
        Me.lblTotalAdicionales.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResumenDormidaTexto
        '
        Me.lblResumenDormidaTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblResumenDormidaTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblResumenDormidaTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblResumenDormidaTexto.Location = New System.Drawing.Point(8, 100)
        Me.lblResumenDormidaTexto.Margin = New System.Windows.Forms.Padding(0)
        Me.lblResumenDormidaTexto.Name = "lblResumenDormidaTexto"
        Me.lblResumenDormidaTexto.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.lblResumenDormidaTexto.Size = New System.Drawing.Size(211, 32)
        Me.lblResumenDormidaTexto.TabIndex = 6
        Me.lblResumenDormidaTexto.Text = "Dormida"
        Me.lblResumenDormidaTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalDormida
        '
        Me.lblTotalDormida.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalDormida.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblTotalDormida.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblTotalDormida.Location = New System.Drawing.Point(219, 100)
        Me.lblTotalDormida.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTotalDormida.Name = "lblTotalDormida"
        Me.lblTotalDormida.Padding = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.lblTotalDormida.Size = New System.Drawing.Size(110, 32)
        Me.lblTotalDormida.TabIndex = 7
        Me.lblTotalDormida.Text = "0"
        Me.lblTotalDormida.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResumenConsumoTexto
        '
        Me.lblResumenConsumoTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblResumenConsumoTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblResumenConsumoTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblResumenConsumoTexto.Location = New System.Drawing.Point(8, 132)
        Me.lblResumenConsumoTexto.Margin = New System.Windows.Forms.Padding(0)
        Me.lblResumenConsumoTexto.Name = "lblResumenConsumoTexto"
        Me.lblResumenConsumoTexto.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.lblResumenConsumoTexto.Size = New System.Drawing.Size(211, 32)
        Me.lblResumenConsumoTexto.TabIndex = 8
        Me.lblResumenConsumoTexto.Text = "Consumición"
        Me.lblResumenConsumoTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalConsumo
        '
        Me.lblTotalConsumo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalConsumo.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblTotalConsumo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblTotalConsumo.Location = New System.Drawing.Point(219, 132)
        Me.lblTotalConsumo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTotalConsumo.Name = "lblTotalConsumo"
        Me.lblTotalConsumo.Padding = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.lblTotalConsumo.Size = New System.Drawing.Size(110, 32)
        Me.lblTotalConsumo.TabIndex = 9
        Me.lblTotalConsumo.Text = "0"
        Me.lblTotalConsumo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalTexto
        '
        Me.lblTotalTexto.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTotalTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalTexto.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Bold)
        Me.lblTotalTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTotalTexto.Location = New System.Drawing.Point(8, 164)
        Me.lblTotalTexto.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTotalTexto.Name = "lblTotalTexto"
        Me.lblTotalTexto.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.lblTotalTexto.Size = New System.Drawing.Size(211, 98)
        Me.lblTotalTexto.TabIndex = 10
        Me.lblTotalTexto.Text = "TOTAL Gs."
        Me.lblTotalTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalGeneral
        '
        Me.lblTotalGeneral.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTotalGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalGeneral.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalGeneral.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTotalGeneral.Location = New System.Drawing.Point(219, 164)
        Me.lblTotalGeneral.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTotalGeneral.Name = "lblTotalGeneral"
        Me.lblTotalGeneral.Padding = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.lblTotalGeneral.Size = New System.Drawing.Size(110, 98)
        Me.lblTotalGeneral.TabIndex = 11
        Me.lblTotalGeneral.Text = "50.000"
        Me.lblTotalGeneral.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDetalleConsumo
        '
        Me.grpDetalleConsumo.BackColor = System.Drawing.Color.White
        Me.grpDetalleConsumo.Controls.Add(Me.tlpDetalleConsumo)
        Me.grpDetalleConsumo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDetalleConsumo.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpDetalleConsumo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.grpDetalleConsumo.Location = New System.Drawing.Point(820, 4)
        Me.grpDetalleConsumo.Margin = New System.Windows.Forms.Padding(4)
        Me.grpDetalleConsumo.Name = "grpDetalleConsumo"
        Me.grpDetalleConsumo.Padding = New System.Windows.Forms.Padding(8)
        Me.grpDetalleConsumo.Size = New System.Drawing.Size(516, 301)
        Me.grpDetalleConsumo.TabIndex = 2
        Me.grpDetalleConsumo.TabStop = False
        Me.grpDetalleConsumo.Text = "Detalle de consumición"
        '
        'tlpDetalleConsumo
        '
        Me.tlpDetalleConsumo.ColumnCount = 1
        Me.tlpDetalleConsumo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDetalleConsumo.Controls.Add(Me.dgvDetalleConsumo, 0, 0)
        Me.tlpDetalleConsumo.Controls.Add(Me.pnlTotalConsumoDetalle, 0, 1)
        Me.tlpDetalleConsumo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDetalleConsumo.Location = New System.Drawing.Point(8, 26)
        Me.tlpDetalleConsumo.Name = "tlpDetalleConsumo"
        Me.tlpDetalleConsumo.RowCount = 2
        Me.tlpDetalleConsumo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDetalleConsumo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.tlpDetalleConsumo.Size = New System.Drawing.Size(500, 267)
        Me.tlpDetalleConsumo.TabIndex = 0
        '
        'dgvDetalleConsumo
        '
        Me.dgvDetalleConsumo.AllowUserToAddRows = False
        Me.dgvDetalleConsumo.AllowUserToDeleteRows = False
        Me.dgvDetalleConsumo.AllowUserToResizeRows = False
        Me.dgvDetalleConsumo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvDetalleConsumo.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalleConsumo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDetalleConsumo.ColumnHeadersHeight = 36
        Me.dgvDetalleConsumo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDetCodProducto, Me.colDetProducto, Me.colDetCantidad, Me.colDetPrecio, Me.colDetImporte})
        Me.dgvDetalleConsumo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetalleConsumo.Location = New System.Drawing.Point(3, 3)
        Me.dgvDetalleConsumo.MultiSelect = False
        Me.dgvDetalleConsumo.Name = "dgvDetalleConsumo"
        Me.dgvDetalleConsumo.ReadOnly = True
        Me.dgvDetalleConsumo.RowHeadersVisible = False
        Me.dgvDetalleConsumo.RowTemplate.Height = 30
        Me.dgvDetalleConsumo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalleConsumo.Size = New System.Drawing.Size(494, 225)
        Me.dgvDetalleConsumo.TabIndex = 0
        '
        'colDetCodProducto
        '
        Me.colDetCodProducto.HeaderText = ""
        Me.colDetCodProducto.Name = "colDetCodProducto"
        Me.colDetCodProducto.ReadOnly = True
        Me.colDetCodProducto.Visible = False
        '
        'colDetProducto
        '
        Me.colDetProducto.FillWeight = 180.0!
        Me.colDetProducto.HeaderText = "Producto"
        Me.colDetProducto.Name = "colDetProducto"
        Me.colDetProducto.ReadOnly = True
        '
        'colDetCantidad
        '
        Me.colDetCantidad.FillWeight = 55.0!
        Me.colDetCantidad.HeaderText = "Cant."
        Me.colDetCantidad.Name = "colDetCantidad"
        Me.colDetCantidad.ReadOnly = True
        '
        'colDetPrecio
        '
        Me.colDetPrecio.FillWeight = 85.0!
        Me.colDetPrecio.HeaderText = "Precio"
        Me.colDetPrecio.Name = "colDetPrecio"
        Me.colDetPrecio.ReadOnly = True
        '
        'colDetImporte
        '
        Me.colDetImporte.FillWeight = 90.0!
        Me.colDetImporte.HeaderText = "SubTotal"
        Me.colDetImporte.Name = "colDetImporte"
        Me.colDetImporte.ReadOnly = True
        '
        'pnlTotalConsumoDetalle
        '
        Me.pnlTotalConsumoDetalle.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pnlTotalConsumoDetalle.Controls.Add(Me.lblTotalConsumoDetalleTexto)
        Me.pnlTotalConsumoDetalle.Controls.Add(Me.lblTotalConsumoDetalle)
        Me.pnlTotalConsumoDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTotalConsumoDetalle.Location = New System.Drawing.Point(3, 234)
        Me.pnlTotalConsumoDetalle.Name = "pnlTotalConsumoDetalle"
        Me.pnlTotalConsumoDetalle.Size = New System.Drawing.Size(494, 30)
        Me.pnlTotalConsumoDetalle.TabIndex = 1
        '
        'lblTotalConsumoDetalleTexto
        '
        Me.lblTotalConsumoDetalleTexto.AutoSize = True
        Me.lblTotalConsumoDetalleTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblTotalConsumoDetalleTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTotalConsumoDetalleTexto.Location = New System.Drawing.Point(10, 8)
        Me.lblTotalConsumoDetalleTexto.Name = "lblTotalConsumoDetalleTexto"
        Me.lblTotalConsumoDetalleTexto.Size = New System.Drawing.Size(125, 17)
        Me.lblTotalConsumoDetalleTexto.TabIndex = 0
        Me.lblTotalConsumoDetalleTexto.Text = "Total consumición:"
        '
        'lblTotalConsumoDetalle
        '
        Me.lblTotalConsumoDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalConsumoDetalle.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblTotalConsumoDetalle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTotalConsumoDetalle.Location = New System.Drawing.Point(294, 0)
        Me.lblTotalConsumoDetalle.Name = "lblTotalConsumoDetalle"
        Me.lblTotalConsumoDetalle.Size = New System.Drawing.Size(140, 20)
        Me.lblTotalConsumoDetalle.TabIndex = 1
        Me.lblTotalConsumoDetalle.Text = "0 Gs."
        Me.lblTotalConsumoDetalle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tlpCentro
        '
        Me.tlpCentro.ColumnCount = 3
        Me.tlpCentro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.tlpCentro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 44.0!))
        Me.tlpCentro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 39.0!))
        Me.tlpCentro.Controls.Add(Me.pnlCategorias, 0, 0)
        Me.tlpCentro.Controls.Add(Me.pnlProductos, 1, 0)
        Me.tlpCentro.Controls.Add(Me.tlpBotones, 0, 1)
        Me.tlpCentro.Controls.Add(Me.grpCobro, 2, 0)
        Me.tlpCentro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCentro.Location = New System.Drawing.Point(15, 330)
        Me.tlpCentro.Name = "tlpCentro"
        Me.tlpCentro.RowCount = 2
        Me.tlpCentro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCentro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.tlpCentro.Size = New System.Drawing.Size(1340, 404)
        Me.tlpCentro.TabIndex = 1
        '
        'pnlCategorias
        '
        Me.pnlCategorias.BackColor = System.Drawing.Color.White
        Me.pnlCategorias.Controls.Add(Me.lstCategorias)
        Me.pnlCategorias.Controls.Add(Me.lblTituloCategorias)
        Me.pnlCategorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCategorias.Location = New System.Drawing.Point(4, 4)
        Me.pnlCategorias.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlCategorias.Name = "pnlCategorias"
        Me.pnlCategorias.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlCategorias.Size = New System.Drawing.Size(219, 332)
        Me.pnlCategorias.TabIndex = 0
        '
        'lstCategorias
        '
        Me.lstCategorias.BackColor = System.Drawing.Color.White
        Me.lstCategorias.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstCategorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCategorias.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.lstCategorias.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lstCategorias.FormattingEnabled = True
        Me.lstCategorias.IntegralHeight = False
        Me.lstCategorias.ItemHeight = 17
        Me.lstCategorias.Location = New System.Drawing.Point(10, 42)
        Me.lstCategorias.Name = "lstCategorias"
        Me.lstCategorias.Size = New System.Drawing.Size(199, 280)
        Me.lstCategorias.TabIndex = 0
        '
        'lblTituloCategorias
        '
        Me.lblTituloCategorias.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloCategorias.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloCategorias.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTituloCategorias.Location = New System.Drawing.Point(10, 10)
        Me.lblTituloCategorias.Name = "lblTituloCategorias"
        Me.lblTituloCategorias.Size = New System.Drawing.Size(199, 32)
        Me.lblTituloCategorias.TabIndex = 1
        Me.lblTituloCategorias.Text = "Categorías"
        Me.lblTituloCategorias.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlProductos
        '
        Me.pnlProductos.BackColor = System.Drawing.Color.White
        Me.pnlProductos.Controls.Add(Me.dgvProductos)
        Me.pnlProductos.Controls.Add(Me.lblTituloProductos)
        Me.pnlProductos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProductos.Location = New System.Drawing.Point(231, 4)
        Me.pnlProductos.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlProductos.Name = "pnlProductos"
        Me.pnlProductos.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlProductos.Size = New System.Drawing.Size(581, 332)
        Me.pnlProductos.TabIndex = 1
        '
        'dgvProductos
        '
        Me.dgvProductos.AllowUserToAddRows = False
        Me.dgvProductos.AllowUserToDeleteRows = False
        Me.dgvProductos.AllowUserToResizeRows = False
        Me.dgvProductos.BackgroundColor = System.Drawing.Color.White
        Me.dgvProductos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvProductos.ColumnHeadersHeight = 36
        Me.dgvProductos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCodProducto, Me.colProducto, Me.colStock, Me.colPrecio, Me.colMenos, Me.colMas, Me.colCantidad})
        Me.dgvProductos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProductos.Location = New System.Drawing.Point(10, 42)
        Me.dgvProductos.MultiSelect = False
        Me.dgvProductos.Name = "dgvProductos"
        Me.dgvProductos.ReadOnly = True
        Me.dgvProductos.RowHeadersVisible = False
        Me.dgvProductos.RowTemplate.Height = 34
        Me.dgvProductos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProductos.Size = New System.Drawing.Size(561, 280)
        Me.dgvProductos.TabIndex = 0
        '
        'colCodProducto
        '
        Me.colCodProducto.Name = "colCodProducto"
        Me.colCodProducto.ReadOnly = True
        Me.colCodProducto.Visible = False
        '
        'colProducto
        '
        Me.colProducto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colProducto.FillWeight = 180.0!
        Me.colProducto.HeaderText = "Producto"
        Me.colProducto.Name = "colProducto"
        Me.colProducto.ReadOnly = True
        '
        'colStock
        '
        Me.colStock.HeaderText = "Stock"
        Me.colStock.Name = "colStock"
        Me.colStock.ReadOnly = True
        Me.colStock.Width = 70
        '
        'colPrecio
        '
        Me.colPrecio.HeaderText = "Precio Gs."
        Me.colPrecio.Name = "colPrecio"
        Me.colPrecio.ReadOnly = True
        Me.colPrecio.Width = 90
        '
        'colMenos
        '
        Me.colMenos.HeaderText = "-"
        Me.colMenos.Name = "colMenos"
        Me.colMenos.ReadOnly = True
        Me.colMenos.Text = "-"
        Me.colMenos.UseColumnTextForButtonValue = True
        Me.colMenos.Width = 42
        '
        'colMas
        '
        Me.colMas.HeaderText = "+"
        Me.colMas.Name = "colMas"
        Me.colMas.ReadOnly = True
        Me.colMas.Text = "+"
        Me.colMas.UseColumnTextForButtonValue = True
        Me.colMas.Width = 42
        '
        'colCantidad
        '
        Me.colCantidad.HeaderText = "Cantidad"
        Me.colCantidad.Name = "colCantidad"
        Me.colCantidad.ReadOnly = True
        Me.colCantidad.Width = 75
        '
        'lblTituloProductos
        '
        Me.lblTituloProductos.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloProductos.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloProductos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTituloProductos.Location = New System.Drawing.Point(10, 10)
        Me.lblTituloProductos.Name = "lblTituloProductos"
        Me.lblTituloProductos.Size = New System.Drawing.Size(561, 32)
        Me.lblTituloProductos.TabIndex = 1
        Me.lblTituloProductos.Text = "Productos"
        Me.lblTituloProductos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlpBotones
        '
        Me.tlpBotones.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tlpBotones.ColumnCount = 3
        Me.tlpCentro.SetColumnSpan(Me.tlpBotones, 2)
        Me.tlpBotones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.tlpBotones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.tlpBotones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBotones.Controls.Add(Me.btnTicket, 0, 0)
        Me.tlpBotones.Controls.Add(Me.btnFactura, 1, 0)
        Me.tlpBotones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBotones.Location = New System.Drawing.Point(4, 342)
        Me.tlpBotones.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.tlpBotones.Name = "tlpBotones"
        Me.tlpBotones.RowCount = 1
        Me.tlpBotones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBotones.Size = New System.Drawing.Size(808, 60)
        Me.tlpBotones.TabIndex = 2
        '
        'btnTicket
        '
        Me.btnTicket.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnTicket.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTicket.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnTicket.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTicket.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnTicket.ForeColor = System.Drawing.Color.White
        Me.btnTicket.Location = New System.Drawing.Point(4, 4)
        Me.btnTicket.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTicket.Name = "btnTicket"
        Me.btnTicket.Size = New System.Drawing.Size(182, 52)
        Me.btnTicket.TabIndex = 0
        Me.btnTicket.Text = "TICKET" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Imprimir ticket"
        Me.btnTicket.UseVisualStyleBackColor = False
        '
        'btnFactura
        '
        Me.btnFactura.BackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.btnFactura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFactura.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnFactura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFactura.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnFactura.ForeColor = System.Drawing.Color.White
        Me.btnFactura.Location = New System.Drawing.Point(194, 4)
        Me.btnFactura.Margin = New System.Windows.Forms.Padding(4)
        Me.btnFactura.Name = "btnFactura"
        Me.btnFactura.Size = New System.Drawing.Size(182, 52)
        Me.btnFactura.TabIndex = 1
        Me.btnFactura.Text = "FACTURA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Generar factura"
        Me.btnFactura.UseVisualStyleBackColor = False
        '
        'grpCobro
        '
        Me.grpCobro.BackColor = System.Drawing.Color.White
        Me.grpCobro.Controls.Add(Me.tlpCobro)
        Me.grpCobro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpCobro.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpCobro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.grpCobro.Location = New System.Drawing.Point(820, 4)
        Me.grpCobro.Margin = New System.Windows.Forms.Padding(4)
        Me.grpCobro.Name = "grpCobro"
        Me.grpCobro.Padding = New System.Windows.Forms.Padding(8)
        Me.tlpCentro.SetRowSpan(Me.grpCobro, 2)
        Me.grpCobro.Size = New System.Drawing.Size(516, 396)
        Me.grpCobro.TabIndex = 3
        Me.grpCobro.TabStop = False
        Me.grpCobro.Text = "Cobro"
        '
        'tlpCobro
        '
        Me.tlpCobro.ColumnCount = 1
        Me.tlpCobro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCobro.Controls.Add(Me.pnlTotalCobrar, 0, 0)
        Me.tlpCobro.Controls.Add(Me.grpNuevoCobro, 0, 1)
        Me.tlpCobro.Controls.Add(Me.dgvCobros, 0, 2)
        Me.tlpCobro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCobro.Location = New System.Drawing.Point(8, 26)
        Me.tlpCobro.Name = "tlpCobro"
        Me.tlpCobro.RowCount = 3
        Me.tlpCobro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.tlpCobro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.tlpCobro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCobro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpCobro.Size = New System.Drawing.Size(500, 362)
        Me.tlpCobro.TabIndex = 0
        '
        'pnlTotalCobrar
        '
        Me.pnlTotalCobrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlTotalCobrar.Controls.Add(Me.lblTituloTotalCobrar)
        Me.pnlTotalCobrar.Controls.Add(Me.lblTotalCobrar)
        Me.pnlTotalCobrar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTotalCobrar.Location = New System.Drawing.Point(3, 3)
        Me.pnlTotalCobrar.Margin = New System.Windows.Forms.Padding(3, 3, 3, 5)
        Me.pnlTotalCobrar.Name = "pnlTotalCobrar"
        Me.pnlTotalCobrar.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.pnlTotalCobrar.Size = New System.Drawing.Size(494, 56)
        Me.pnlTotalCobrar.TabIndex = 0
        '
        'lblTituloTotalCobrar
        '
        Me.lblTituloTotalCobrar.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloTotalCobrar.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Bold)
        Me.lblTituloTotalCobrar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblTituloTotalCobrar.Location = New System.Drawing.Point(0, 2)
        Me.lblTituloTotalCobrar.Name = "lblTituloTotalCobrar"
        Me.lblTituloTotalCobrar.Size = New System.Drawing.Size(494, 18)
        Me.lblTituloTotalCobrar.TabIndex = 0
        Me.lblTituloTotalCobrar.Text = "TOTAL A COBRAR"
        Me.lblTituloTotalCobrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblTotalCobrar
        '
        Me.lblTotalCobrar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalCobrar.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalCobrar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTotalCobrar.Location = New System.Drawing.Point(0, 2)
        Me.lblTotalCobrar.Name = "lblTotalCobrar"
        Me.lblTotalCobrar.Padding = New System.Windows.Forms.Padding(0, 13, 0, 0)
        Me.lblTotalCobrar.Size = New System.Drawing.Size(494, 52)
        Me.lblTotalCobrar.TabIndex = 1
        Me.lblTotalCobrar.Text = "50.000 Gs."
        Me.lblTotalCobrar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpNuevoCobro
        '
        Me.grpNuevoCobro.BackColor = System.Drawing.Color.White
        Me.grpNuevoCobro.Controls.Add(Me.tlpNuevoCobro)
        Me.grpNuevoCobro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpNuevoCobro.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpNuevoCobro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.grpNuevoCobro.Location = New System.Drawing.Point(3, 67)
        Me.grpNuevoCobro.Margin = New System.Windows.Forms.Padding(3, 3, 3, 5)
        Me.grpNuevoCobro.Name = "grpNuevoCobro"
        Me.grpNuevoCobro.Padding = New System.Windows.Forms.Padding(10, 5, 10, 8)
        Me.grpNuevoCobro.Size = New System.Drawing.Size(494, 78)
        Me.grpNuevoCobro.TabIndex = 1
        Me.grpNuevoCobro.TabStop = False
        Me.grpNuevoCobro.Text = "Agregar forma de cobro"
        '
        'tlpNuevoCobro
        '
        Me.tlpNuevoCobro.ColumnCount = 4
        Me.tlpNuevoCobro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.tlpNuevoCobro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpNuevoCobro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.5!))
        Me.tlpNuevoCobro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.5!))
        Me.tlpNuevoCobro.Controls.Add(Me.lblFormaCobroTexto, 0, 0)
        Me.tlpNuevoCobro.Controls.Add(Me.lblImporteCobroTexto, 1, 0)
        Me.tlpNuevoCobro.Controls.Add(Me.cmbFormaCobro, 0, 1)
        Me.tlpNuevoCobro.Controls.Add(Me.txtImporteCobro, 1, 1)
        Me.tlpNuevoCobro.Controls.Add(Me.btnAgregarCobro, 2, 1)
        Me.tlpNuevoCobro.Controls.Add(Me.btnEliminarCobro, 3, 1)
        Me.tlpNuevoCobro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpNuevoCobro.Location = New System.Drawing.Point(10, 21)
        Me.tlpNuevoCobro.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpNuevoCobro.Name = "tlpNuevoCobro"
        Me.tlpNuevoCobro.RowCount = 2
        Me.tlpNuevoCobro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tlpNuevoCobro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNuevoCobro.Size = New System.Drawing.Size(474, 49)
        Me.tlpNuevoCobro.TabIndex = 0
        '
        'lblFormaCobroTexto
        '
        Me.lblFormaCobroTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFormaCobroTexto.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.lblFormaCobroTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblFormaCobroTexto.Location = New System.Drawing.Point(0, 0)
        Me.lblFormaCobroTexto.Margin = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.lblFormaCobroTexto.Name = "lblFormaCobroTexto"
        Me.lblFormaCobroTexto.Size = New System.Drawing.Size(157, 19)
        Me.lblFormaCobroTexto.TabIndex = 0
        Me.lblFormaCobroTexto.Text = "Forma de cobro"
        Me.lblFormaCobroTexto.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblImporteCobroTexto
        '
        Me.lblImporteCobroTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblImporteCobroTexto.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.lblImporteCobroTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblImporteCobroTexto.Location = New System.Drawing.Point(165, 0)
        Me.lblImporteCobroTexto.Margin = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.lblImporteCobroTexto.Name = "lblImporteCobroTexto"
        Me.lblImporteCobroTexto.Size = New System.Drawing.Size(86, 19)
        Me.lblImporteCobroTexto.TabIndex = 2
        Me.lblImporteCobroTexto.Text = "Importe"
        Me.lblImporteCobroTexto.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cmbFormaCobro
        '
        Me.cmbFormaCobro.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFormaCobro.BackColor = System.Drawing.Color.White
        Me.cmbFormaCobro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormaCobro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbFormaCobro.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.cmbFormaCobro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.cmbFormaCobro.FormattingEnabled = True
        Me.cmbFormaCobro.Location = New System.Drawing.Point(0, 22)
        Me.cmbFormaCobro.Margin = New System.Windows.Forms.Padding(0, 3, 8, 2)
        Me.cmbFormaCobro.Name = "cmbFormaCobro"
        Me.cmbFormaCobro.Size = New System.Drawing.Size(157, 25)
        Me.cmbFormaCobro.TabIndex = 1
        '
        'txtImporteCobro
        '
        Me.txtImporteCobro.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImporteCobro.BackColor = System.Drawing.Color.White
        Me.txtImporteCobro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtImporteCobro.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Bold)
        Me.txtImporteCobro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.txtImporteCobro.Location = New System.Drawing.Point(165, 21)
        Me.txtImporteCobro.Margin = New System.Windows.Forms.Padding(0, 2, 8, 2)
        Me.txtImporteCobro.Name = "txtImporteCobro"
        Me.txtImporteCobro.Size = New System.Drawing.Size(86, 26)
        Me.txtImporteCobro.TabIndex = 3
        Me.txtImporteCobro.Text = "0"
        Me.txtImporteCobro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnAgregarCobro
        '
        Me.btnAgregarCobro.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnAgregarCobro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAgregarCobro.FlatAppearance.BorderSize = 0
        Me.btnAgregarCobro.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnAgregarCobro.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.btnAgregarCobro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAgregarCobro.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnAgregarCobro.ForeColor = System.Drawing.Color.White
        Me.btnAgregarCobro.Location = New System.Drawing.Point(263, 21)
        Me.btnAgregarCobro.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.btnAgregarCobro.Name = "btnAgregarCobro"
        Me.btnAgregarCobro.Size = New System.Drawing.Size(98, 26)
        Me.btnAgregarCobro.TabIndex = 4
        Me.btnAgregarCobro.Text = "+  AGREGAR"
        Me.btnAgregarCobro.UseVisualStyleBackColor = False
        '
        'btnEliminarCobro
        '
        Me.btnEliminarCobro.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnEliminarCobro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnEliminarCobro.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.btnEliminarCobro.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnEliminarCobro.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnEliminarCobro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEliminarCobro.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEliminarCobro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.btnEliminarCobro.Location = New System.Drawing.Point(369, 21)
        Me.btnEliminarCobro.Margin = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.btnEliminarCobro.Name = "btnEliminarCobro"
        Me.btnEliminarCobro.Size = New System.Drawing.Size(105, 26)
        Me.btnEliminarCobro.TabIndex = 5
        Me.btnEliminarCobro.Text = "ELIMINAR"
        Me.btnEliminarCobro.UseVisualStyleBackColor = False
        '
        'dgvCobros
        '
        Me.dgvCobros.AllowUserToAddRows = False
        Me.dgvCobros.AllowUserToDeleteRows = False
        Me.dgvCobros.AllowUserToResizeColumns = False
        Me.dgvCobros.AllowUserToResizeRows = False
        Me.dgvCobros.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCobros.BackgroundColor = System.Drawing.Color.White
        Me.dgvCobros.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvCobros.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(73, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.dgvCobros.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCobros.ColumnHeadersHeight = 34
        Me.dgvCobros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvCobros.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCobroCodTipo, Me.colCobroForma, Me.colCobroImporte})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCobros.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvCobros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCobros.EnableHeadersVisualStyles = False
        Me.dgvCobros.GridColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.dgvCobros.Location = New System.Drawing.Point(3, 156)
        Me.dgvCobros.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.dgvCobros.MultiSelect = False
        Me.dgvCobros.Name = "dgvCobros"
        Me.dgvCobros.ReadOnly = True
        Me.dgvCobros.RowHeadersVisible = False
        Me.dgvCobros.RowTemplate.Height = 29
        Me.dgvCobros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCobros.Size = New System.Drawing.Size(494, 203)
        Me.dgvCobros.TabIndex = 2
        '
        'colCobroCodTipo
        '
        Me.colCobroCodTipo.Name = "colCobroCodTipo"
        Me.colCobroCodTipo.ReadOnly = True
        Me.colCobroCodTipo.Visible = False
        '
        'colCobroForma
        '
        Me.colCobroForma.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colCobroForma.FillWeight = 70.0!
        Me.colCobroForma.HeaderText = "Forma de cobro"
        Me.colCobroForma.Name = "colCobroForma"
        Me.colCobroForma.ReadOnly = True
        '
        'colCobroImporte
        '
        Me.colCobroImporte.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,##0"
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.colCobroImporte.DefaultCellStyle = DataGridViewCellStyle3
        Me.colCobroImporte.FillWeight = 30.0!
        Me.colCobroImporte.HeaderText = "Importe"
        Me.colCobroImporte.Name = "colCobroImporte"
        Me.colCobroImporte.ReadOnly = True
        '
        'MovimientoHabitacion2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1370, 749)
        Me.Controls.Add(Me.tlpPrincipal)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1364, 726)
        Me.Name = "MovimientoHabitacion2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Movimiento de Habitación"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tlpPrincipal.ResumeLayout(False)
        Me.tlpSuperior.ResumeLayout(False)
        Me.grpHabitacion.ResumeLayout(False)
        Me.tlpDatosHabitacion.ResumeLayout(False)
        Me.grpResumen.ResumeLayout(False)
        Me.tlpResumen.ResumeLayout(False)
        Me.grpDetalleConsumo.ResumeLayout(False)
        Me.tlpDetalleConsumo.ResumeLayout(False)
        CType(Me.dgvDetalleConsumo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTotalConsumoDetalle.ResumeLayout(False)
        Me.pnlTotalConsumoDetalle.PerformLayout()
        Me.tlpCentro.ResumeLayout(False)
        Me.pnlCategorias.ResumeLayout(False)
        Me.pnlProductos.ResumeLayout(False)
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpBotones.ResumeLayout(False)
        Me.grpCobro.ResumeLayout(False)
        Me.tlpCobro.ResumeLayout(False)
        Me.pnlTotalCobrar.ResumeLayout(False)
        Me.grpNuevoCobro.ResumeLayout(False)
        Me.tlpNuevoCobro.ResumeLayout(False)
        Me.tlpNuevoCobro.PerformLayout()
        CType(Me.dgvCobros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
