Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTarjetasPendientes
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlCabecera = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.lblSubtitulo = New System.Windows.Forms.Label()
        Me.pnlFiltro = New System.Windows.Forms.Panel()
        Me.lblBuscarVenta = New System.Windows.Forms.Label()
        Me.txtBuscarVenta = New System.Windows.Forms.TextBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnMostrarTodos = New System.Windows.Forms.Button()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.pnlListado = New System.Windows.Forms.Panel()
        Me.dgvVentas = New System.Windows.Forms.DataGridView()
        Me.lblListadoTitulo = New System.Windows.Forms.Label()
        Me.pnlDetalle = New System.Windows.Forms.Panel()
        Me.grpDatosTarjeta = New System.Windows.Forms.GroupBox()
        Me.lblTipoTarjeta = New System.Windows.Forms.Label()
        Me.cmbTipoTarjeta = New System.Windows.Forms.ComboBox()
        Me.lblVoucher = New System.Windows.Forms.Label()
        Me.txtVoucher = New System.Windows.Forms.TextBox()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.grpDatosVenta = New System.Windows.Forms.GroupBox()
        Me.lblVentaTexto = New System.Windows.Forms.Label()
        Me.lblVenta = New System.Windows.Forms.Label()
        Me.lblFechaTexto = New System.Windows.Forms.Label()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.lblClienteTexto = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.lblImporteTexto = New System.Windows.Forms.Label()
        Me.lblImporte = New System.Windows.Forms.Label()
        Me.pnlPie = New System.Windows.Forms.Panel()
        Me.lblCantidadPendienteTexto = New System.Windows.Forms.Label()
        Me.lblCantidadPendiente = New System.Windows.Forms.Label()
        Me.lblHabitacionTexto = New System.Windows.Forms.Label()
        Me.lblHabitacion = New System.Windows.Forms.Label()
        Me.pnlCabecera.SuspendLayout()
        Me.pnlFiltro.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlListado.SuspendLayout()
        CType(Me.dgvVentas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDetalle.SuspendLayout()
        Me.grpDatosTarjeta.SuspendLayout()
        Me.grpDatosVenta.SuspendLayout()
        Me.pnlPie.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCabecera
        '
        Me.pnlCabecera.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.pnlCabecera.Controls.Add(Me.lblTitulo)
        Me.pnlCabecera.Controls.Add(Me.lblSubtitulo)
        Me.pnlCabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCabecera.Location = New System.Drawing.Point(0, 0)
        Me.pnlCabecera.Name = "pnlCabecera"
        Me.pnlCabecera.Size = New System.Drawing.Size(1180, 72)
        Me.pnlCabecera.TabIndex = 3
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitulo.ForeColor = System.Drawing.Color.White
        Me.lblTitulo.Location = New System.Drawing.Point(20, 10)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(336, 28)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "DATOS DE TARJETAS PENDIENTES"
        '
        'lblSubtitulo
        '
        Me.lblSubtitulo.AutoSize = True
        Me.lblSubtitulo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblSubtitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSubtitulo.Location = New System.Drawing.Point(22, 43)
        Me.lblSubtitulo.Name = "lblSubtitulo"
        Me.lblSubtitulo.Size = New System.Drawing.Size(292, 15)
        Me.lblSubtitulo.TabIndex = 1
        Me.lblSubtitulo.Text = "Complete los datos de las ventas cobradas con tarjeta."
        '
        'pnlFiltro
        '
        Me.pnlFiltro.BackColor = System.Drawing.Color.White
        Me.pnlFiltro.Controls.Add(Me.lblBuscarVenta)
        Me.pnlFiltro.Controls.Add(Me.txtBuscarVenta)
        Me.pnlFiltro.Controls.Add(Me.btnBuscar)
        Me.pnlFiltro.Controls.Add(Me.btnMostrarTodos)
        Me.pnlFiltro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFiltro.Location = New System.Drawing.Point(0, 72)
        Me.pnlFiltro.Name = "pnlFiltro"
        Me.pnlFiltro.Padding = New System.Windows.Forms.Padding(15)
        Me.pnlFiltro.Size = New System.Drawing.Size(1180, 74)
        Me.pnlFiltro.TabIndex = 2
        '
        'lblBuscarVenta
        '
        Me.lblBuscarVenta.AutoSize = True
        Me.lblBuscarVenta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblBuscarVenta.Location = New System.Drawing.Point(20, 27)
        Me.lblBuscarVenta.Name = "lblBuscarVenta"
        Me.lblBuscarVenta.Size = New System.Drawing.Size(76, 15)
        Me.lblBuscarVenta.TabIndex = 0
        Me.lblBuscarVenta.Text = "N° de venta:"
        '
        'txtBuscarVenta
        '
        Me.txtBuscarVenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBuscarVenta.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.txtBuscarVenta.Location = New System.Drawing.Point(105, 23)
        Me.txtBuscarVenta.Name = "txtBuscarVenta"
        Me.txtBuscarVenta.Size = New System.Drawing.Size(230, 25)
        Me.txtBuscarVenta.TabIndex = 0
        '
        'btnBuscar
        '
        Me.btnBuscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnBuscar.FlatAppearance.BorderSize = 0
        Me.btnBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBuscar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnBuscar.ForeColor = System.Drawing.Color.White
        Me.btnBuscar.Location = New System.Drawing.Point(345, 21)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(110, 30)
        Me.btnBuscar.TabIndex = 1
        Me.btnBuscar.Text = "BUSCAR"
        Me.btnBuscar.UseVisualStyleBackColor = False
        '
        'btnMostrarTodos
        '
        Me.btnMostrarTodos.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.btnMostrarTodos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.btnMostrarTodos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMostrarTodos.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnMostrarTodos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnMostrarTodos.Location = New System.Drawing.Point(465, 21)
        Me.btnMostrarTodos.Name = "btnMostrarTodos"
        Me.btnMostrarTodos.Size = New System.Drawing.Size(135, 30)
        Me.btnMostrarTodos.TabIndex = 2
        Me.btnMostrarTodos.Text = "MOSTRAR TODOS"
        Me.btnMostrarTodos.UseVisualStyleBackColor = False
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.pnlPrincipal.Controls.Add(Me.pnlListado)
        Me.pnlPrincipal.Controls.Add(Me.pnlDetalle)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 146)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Padding = New System.Windows.Forms.Padding(15)
        Me.pnlPrincipal.Size = New System.Drawing.Size(1180, 486)
        Me.pnlPrincipal.TabIndex = 0
        '
        'pnlListado
        '
        Me.pnlListado.BackColor = System.Drawing.Color.White
        Me.pnlListado.Controls.Add(Me.dgvVentas)
        Me.pnlListado.Controls.Add(Me.lblListadoTitulo)
        Me.pnlListado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlListado.Location = New System.Drawing.Point(15, 15)
        Me.pnlListado.Name = "pnlListado"
        Me.pnlListado.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlListado.Size = New System.Drawing.Size(765, 456)
        Me.pnlListado.TabIndex = 0
        '
        'dgvVentas
        '
        Me.dgvVentas.AllowUserToAddRows = False
        Me.dgvVentas.AllowUserToDeleteRows = False
        Me.dgvVentas.AllowUserToResizeRows = False
        Me.dgvVentas.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(249, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvVentas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvVentas.ColumnHeadersHeight = 38
        Me.dgvVentas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(252, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvVentas.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvVentas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVentas.EnableHeadersVisualStyles = False
        Me.dgvVentas.Location = New System.Drawing.Point(10, 45)
        Me.dgvVentas.MultiSelect = False
        Me.dgvVentas.Name = "dgvVentas"
        Me.dgvVentas.ReadOnly = True
        Me.dgvVentas.RowHeadersVisible = False
        Me.dgvVentas.RowTemplate.Height = 32
        Me.dgvVentas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVentas.Size = New System.Drawing.Size(745, 401)
        Me.dgvVentas.TabIndex = 0
        '
        'lblListadoTitulo
        '
        Me.lblListadoTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblListadoTitulo.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblListadoTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lblListadoTitulo.Location = New System.Drawing.Point(10, 10)
        Me.lblListadoTitulo.Name = "lblListadoTitulo"
        Me.lblListadoTitulo.Size = New System.Drawing.Size(745, 35)
        Me.lblListadoTitulo.TabIndex = 1
        Me.lblListadoTitulo.Text = "Facturas cobradas con tarjeta pendientes de completar"
        Me.lblListadoTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDetalle
        '
        Me.pnlDetalle.BackColor = System.Drawing.Color.White
        Me.pnlDetalle.Controls.Add(Me.grpDatosTarjeta)
        Me.pnlDetalle.Controls.Add(Me.grpDatosVenta)
        Me.pnlDetalle.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDetalle.Location = New System.Drawing.Point(780, 15)
        Me.pnlDetalle.Margin = New System.Windows.Forms.Padding(10)
        Me.pnlDetalle.Name = "pnlDetalle"
        Me.pnlDetalle.Padding = New System.Windows.Forms.Padding(15)
        Me.pnlDetalle.Size = New System.Drawing.Size(385, 456)
        Me.pnlDetalle.TabIndex = 1
        '
        'grpDatosTarjeta
        '
        Me.grpDatosTarjeta.Controls.Add(Me.lblTipoTarjeta)
        Me.grpDatosTarjeta.Controls.Add(Me.cmbTipoTarjeta)
        Me.grpDatosTarjeta.Controls.Add(Me.lblVoucher)
        Me.grpDatosTarjeta.Controls.Add(Me.txtVoucher)
        Me.grpDatosTarjeta.Controls.Add(Me.btnGuardar)
        Me.grpDatosTarjeta.Controls.Add(Me.btnCancelar)
        Me.grpDatosTarjeta.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpDatosTarjeta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpDatosTarjeta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.grpDatosTarjeta.Location = New System.Drawing.Point(15, 205)
        Me.grpDatosTarjeta.Margin = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.grpDatosTarjeta.Name = "grpDatosTarjeta"
        Me.grpDatosTarjeta.Size = New System.Drawing.Size(355, 260)
        Me.grpDatosTarjeta.TabIndex = 0
        Me.grpDatosTarjeta.TabStop = False
        Me.grpDatosTarjeta.Text = "Datos de la tarjeta"
        '
        'lblTipoTarjeta
        '
        Me.lblTipoTarjeta.AutoSize = True
        Me.lblTipoTarjeta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblTipoTarjeta.Location = New System.Drawing.Point(20, 38)
        Me.lblTipoTarjeta.Name = "lblTipoTarjeta"
        Me.lblTipoTarjeta.Size = New System.Drawing.Size(91, 15)
        Me.lblTipoTarjeta.TabIndex = 0
        Me.lblTipoTarjeta.Text = "Tipo de tarjeta:"
        '
        'cmbTipoTarjeta
        '
        Me.cmbTipoTarjeta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoTarjeta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbTipoTarjeta.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.cmbTipoTarjeta.FormattingEnabled = True
        Me.cmbTipoTarjeta.Location = New System.Drawing.Point(20, 61)
        Me.cmbTipoTarjeta.Name = "cmbTipoTarjeta"
        Me.cmbTipoTarjeta.Size = New System.Drawing.Size(325, 25)
        Me.cmbTipoTarjeta.TabIndex = 3
        '
        'lblVoucher
        '
        Me.lblVoucher.AutoSize = True
        Me.lblVoucher.ForeColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.lblVoucher.Location = New System.Drawing.Point(20, 105)
        Me.lblVoucher.Name = "lblVoucher"
        Me.lblVoucher.Size = New System.Drawing.Size(73, 15)
        Me.lblVoucher.TabIndex = 4
        Me.lblVoucher.Text = "N° Voucher:"
        '
        'txtVoucher
        '
        Me.txtVoucher.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtVoucher.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtVoucher.Font = New System.Drawing.Font("Segoe UI", 11.0!)
        Me.txtVoucher.Location = New System.Drawing.Point(20, 128)
        Me.txtVoucher.MaxLength = 50
        Me.txtVoucher.Name = "txtVoucher"
        Me.txtVoucher.Size = New System.Drawing.Size(325, 27)
        Me.txtVoucher.TabIndex = 4
        '
        'btnGuardar
        '
        Me.btnGuardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnGuardar.FlatAppearance.BorderSize = 0
        Me.btnGuardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuardar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnGuardar.ForeColor = System.Drawing.Color.White
        Me.btnGuardar.Location = New System.Drawing.Point(20, 185)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(205, 40)
        Me.btnGuardar.TabIndex = 5
        Me.btnGuardar.Text = "GUARDAR DATOS"
        Me.btnGuardar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.White
        Me.btnCancelar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.btnCancelar.Location = New System.Drawing.Point(235, 185)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(110, 40)
        Me.btnCancelar.TabIndex = 6
        Me.btnCancelar.Text = "LIMPIAR"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'grpDatosVenta
        '
        Me.grpDatosVenta.Controls.Add(Me.lblHabitacionTexto)
        Me.grpDatosVenta.Controls.Add(Me.lblHabitacion)
        Me.grpDatosVenta.Controls.Add(Me.lblVentaTexto)
        Me.grpDatosVenta.Controls.Add(Me.lblVenta)
        Me.grpDatosVenta.Controls.Add(Me.lblFechaTexto)
        Me.grpDatosVenta.Controls.Add(Me.lblFecha)
        Me.grpDatosVenta.Controls.Add(Me.lblClienteTexto)
        Me.grpDatosVenta.Controls.Add(Me.lblCliente)
        Me.grpDatosVenta.Controls.Add(Me.lblImporteTexto)
        Me.grpDatosVenta.Controls.Add(Me.lblImporte)
        Me.grpDatosVenta.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpDatosVenta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpDatosVenta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.grpDatosVenta.Location = New System.Drawing.Point(15, 15)
        Me.grpDatosVenta.Name = "grpDatosVenta"
        Me.grpDatosVenta.Size = New System.Drawing.Size(355, 190)
        Me.grpDatosVenta.TabIndex = 1
        Me.grpDatosVenta.TabStop = False
        Me.grpDatosVenta.Text = "Datos de la venta"
        '
        'lblVentaTexto
        '
        Me.lblVentaTexto.AutoSize = True
        Me.lblVentaTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lblVentaTexto.Location = New System.Drawing.Point(20, 30)
        Me.lblVentaTexto.Name = "lblVentaTexto"
        Me.lblVentaTexto.Size = New System.Drawing.Size(59, 15)
        Me.lblVentaTexto.TabIndex = 0
        Me.lblVentaTexto.Text = "N° Venta:"
        '
        'lblVenta
        '
        Me.lblVenta.AutoSize = True
        Me.lblVenta.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblVenta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lblVenta.Location = New System.Drawing.Point(120, 28)
        Me.lblVenta.Name = "lblVenta"
        Me.lblVenta.Size = New System.Drawing.Size(15, 19)
        Me.lblVenta.TabIndex = 1
        Me.lblVenta.Text = "-"
        '
        'lblFechaTexto
        '
        Me.lblFechaTexto.AutoSize = True
        Me.lblFechaTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lblFechaTexto.Location = New System.Drawing.Point(20, 60)
        Me.lblFechaTexto.Name = "lblFechaTexto"
        Me.lblFechaTexto.Size = New System.Drawing.Size(42, 15)
        Me.lblFechaTexto.TabIndex = 2
        Me.lblFechaTexto.Text = "Fecha:"
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.lblFecha.Location = New System.Drawing.Point(120, 60)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(12, 15)
        Me.lblFecha.TabIndex = 3
        Me.lblFecha.Text = "-"
        '
        'lblClienteTexto
        '
        Me.lblClienteTexto.AutoSize = True
        Me.lblClienteTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lblClienteTexto.Location = New System.Drawing.Point(20, 118)
        Me.lblClienteTexto.Name = "lblClienteTexto"
        Me.lblClienteTexto.Size = New System.Drawing.Size(49, 15)
        Me.lblClienteTexto.TabIndex = 4
        Me.lblClienteTexto.Text = "Cliente:"
        '
        'lblCliente
        '
        Me.lblCliente.AutoEllipsis = True
        Me.lblCliente.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.lblCliente.Location = New System.Drawing.Point(120, 118)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(225, 35)
        Me.lblCliente.TabIndex = 5
        Me.lblCliente.Text = "-"
        '
        'lblImporteTexto
        '
        Me.lblImporteTexto.AutoSize = True
        Me.lblImporteTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lblImporteTexto.Location = New System.Drawing.Point(20, 161)
        Me.lblImporteTexto.Name = "lblImporteTexto"
        Me.lblImporteTexto.Size = New System.Drawing.Size(56, 15)
        Me.lblImporteTexto.TabIndex = 6
        Me.lblImporteTexto.Text = "Importe:"
        '
        'lblImporte
        '
        Me.lblImporte.AutoSize = True
        Me.lblImporte.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblImporte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.lblImporte.Location = New System.Drawing.Point(120, 156)
        Me.lblImporte.Name = "lblImporte"
        Me.lblImporte.Size = New System.Drawing.Size(45, 21)
        Me.lblImporte.TabIndex = 7
        Me.lblImporte.Text = "0 Gs."
        '
        'pnlPie
        '
        Me.pnlPie.BackColor = System.Drawing.Color.White
        Me.pnlPie.Controls.Add(Me.lblCantidadPendienteTexto)
        Me.pnlPie.Controls.Add(Me.lblCantidadPendiente)
        Me.pnlPie.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPie.Location = New System.Drawing.Point(0, 632)
        Me.pnlPie.Name = "pnlPie"
        Me.pnlPie.Size = New System.Drawing.Size(1180, 48)
        Me.pnlPie.TabIndex = 1
        '
        'lblCantidadPendienteTexto
        '
        Me.lblCantidadPendienteTexto.AutoSize = True
        Me.lblCantidadPendienteTexto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCantidadPendienteTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lblCantidadPendienteTexto.Location = New System.Drawing.Point(20, 15)
        Me.lblCantidadPendienteTexto.Name = "lblCantidadPendienteTexto"
        Me.lblCantidadPendienteTexto.Size = New System.Drawing.Size(72, 15)
        Me.lblCantidadPendienteTexto.TabIndex = 0
        Me.lblCantidadPendienteTexto.Text = "Pendientes:"
        '
        'lblCantidadPendiente
        '
        Me.lblCantidadPendiente.AutoSize = True
        Me.lblCantidadPendiente.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCantidadPendiente.ForeColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.lblCantidadPendiente.Location = New System.Drawing.Point(100, 14)
        Me.lblCantidadPendiente.Name = "lblCantidadPendiente"
        Me.lblCantidadPendiente.Size = New System.Drawing.Size(17, 19)
        Me.lblCantidadPendiente.TabIndex = 1
        Me.lblCantidadPendiente.Text = "0"
        '
        'lblHabitacionTexto
        '
        Me.lblHabitacionTexto.AutoSize = True
        Me.lblHabitacionTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lblHabitacionTexto.Location = New System.Drawing.Point(20, 87)
        Me.lblHabitacionTexto.Name = "lblHabitacionTexto"
        Me.lblHabitacionTexto.Size = New System.Drawing.Size(69, 15)
        Me.lblHabitacionTexto.TabIndex = 8
        Me.lblHabitacionTexto.Text = "Habitacion:"
        '
        'lblHabitacion
        '
        Me.lblHabitacion.AutoSize = True
        Me.lblHabitacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.lblHabitacion.Location = New System.Drawing.Point(120, 87)
        Me.lblHabitacion.Name = "lblHabitacion"
        Me.lblHabitacion.Size = New System.Drawing.Size(12, 15)
        Me.lblHabitacion.TabIndex = 9
        Me.lblHabitacion.Text = "-"
        '
        'FrmTarjetasPendientes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1180, 680)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Controls.Add(Me.pnlPie)
        Me.Controls.Add(Me.pnlFiltro)
        Me.Controls.Add(Me.pnlCabecera)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmTarjetasPendientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datos de Tarjetas Pendientes"
        Me.pnlCabecera.ResumeLayout(False)
        Me.pnlCabecera.PerformLayout()
        Me.pnlFiltro.ResumeLayout(False)
        Me.pnlFiltro.PerformLayout()
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlListado.ResumeLayout(False)
        CType(Me.dgvVentas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDetalle.ResumeLayout(False)
        Me.grpDatosTarjeta.ResumeLayout(False)
        Me.grpDatosTarjeta.PerformLayout()
        Me.grpDatosVenta.ResumeLayout(False)
        Me.grpDatosVenta.PerformLayout()
        Me.pnlPie.ResumeLayout(False)
        Me.pnlPie.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    '!-------------[ CONTROLES ]-------------!
    Friend WithEvents pnlCabecera As Panel
    Friend WithEvents lblTitulo As Label
    Friend WithEvents lblSubtitulo As Label
    Friend WithEvents pnlFiltro As Panel
    Friend WithEvents lblBuscarVenta As Label
    Friend WithEvents txtBuscarVenta As TextBox
    Friend WithEvents btnBuscar As Button
    Friend WithEvents btnMostrarTodos As Button
    Friend WithEvents pnlPrincipal As Panel
    Friend WithEvents pnlListado As Panel
    Friend WithEvents lblListadoTitulo As Label
    Friend WithEvents dgvVentas As DataGridView
    Friend WithEvents colCodVenta As DataGridViewTextBoxColumn
    Friend WithEvents colCodIngreso As DataGridViewTextBoxColumn
    Friend WithEvents colCodFormaCobro As DataGridViewTextBoxColumn
    Friend WithEvents colNumeroVenta As DataGridViewTextBoxColumn
    Friend WithEvents colFechaVenta As DataGridViewTextBoxColumn
    Friend WithEvents colCliente As DataGridViewTextBoxColumn
    Friend WithEvents colFormaCobro As DataGridViewTextBoxColumn
    Friend WithEvents colImporte As DataGridViewTextBoxColumn
    Friend WithEvents pnlDetalle As Panel
    Friend WithEvents grpDatosVenta As GroupBox
    Friend WithEvents lblVentaTexto As Label
    Friend WithEvents lblVenta As Label
    Friend WithEvents lblFechaTexto As Label
    Friend WithEvents lblFecha As Label
    Friend WithEvents lblClienteTexto As Label
    Friend WithEvents lblCliente As Label
    Friend WithEvents lblImporteTexto As Label
    Friend WithEvents lblImporte As Label
    Friend WithEvents grpDatosTarjeta As GroupBox
    Friend WithEvents lblTipoTarjeta As Label
    Friend WithEvents cmbTipoTarjeta As ComboBox
    Friend WithEvents lblVoucher As Label
    Friend WithEvents txtVoucher As TextBox
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents pnlPie As Panel
    Friend WithEvents lblCantidadPendienteTexto As Label
    Friend WithEvents lblCantidadPendiente As Label
    Friend WithEvents lblHabitacionTexto As Label
    Friend WithEvents lblHabitacion As Label
End Class
End Namespace
