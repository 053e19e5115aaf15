Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVentaPostEstadia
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
        Me.pnlCabecera = New System.Windows.Forms.Panel()
        Me.lblHabitacion = New System.Windows.Forms.Label()
        Me.cmbHabitacion = New System.Windows.Forms.ComboBox()
        Me.lblSucursalTexto = New System.Windows.Forms.Label()
        Me.lblSucursalFrigobar = New System.Windows.Forms.Label()
        Me.lblComprobanteTexto = New System.Windows.Forms.Label()
        Me.lblComprobante = New System.Windows.Forms.Label()
        Me.lblNumeroTexto = New System.Windows.Forms.Label()
        Me.lblNumeroComprobante = New System.Windows.Forms.Label()
        Me.lblDocumento = New System.Windows.Forms.Label()
        Me.txtDocumento = New System.Windows.Forms.TextBox()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.grpProductos = New System.Windows.Forms.GroupBox()
        Me.lstCategorias = New System.Windows.Forms.ListBox()
        Me.dgvProductos = New System.Windows.Forms.DataGridView()
        Me.colProductoCodProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProductoDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProductoStock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProductoPrecio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProductoCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProductoMenos = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colProductoMas = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.grpDetalle = New System.Windows.Forms.GroupBox()
        Me.dgvDetalle = New System.Windows.Forms.DataGridView()
        Me.colDetalleCodProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDetalleDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDetalleCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDetallePrecio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDetalleImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDetalleEliminar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.grpCobro = New System.Windows.Forms.GroupBox()
        Me.lblFormaCobro = New System.Windows.Forms.Label()
        Me.cmbFormaCobro = New System.Windows.Forms.ComboBox()
        Me.lblImporteCobro = New System.Windows.Forms.Label()
        Me.txtImporteCobro = New System.Windows.Forms.TextBox()
        Me.btnAgregarCobro = New System.Windows.Forms.Button()
        Me.dgvCobros = New System.Windows.Forms.DataGridView()
        Me.colCobroLinea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCobroForma = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCobroImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCobroEliminar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.grpTotales = New System.Windows.Forms.GroupBox()
        Me.lblExentaTexto = New System.Windows.Forms.Label()
        Me.lblTotalExenta = New System.Windows.Forms.Label()
        Me.lblGravada5Texto = New System.Windows.Forms.Label()
        Me.lblTotalGravada5 = New System.Windows.Forms.Label()
        Me.lblIva5Texto = New System.Windows.Forms.Label()
        Me.lblTotalIva5 = New System.Windows.Forms.Label()
        Me.lblGravada10Texto = New System.Windows.Forms.Label()
        Me.lblTotalGravada10 = New System.Windows.Forms.Label()
        Me.lblIva10Texto = New System.Windows.Forms.Label()
        Me.lblTotalIva10 = New System.Windows.Forms.Label()
        Me.lblTotalIvaTexto = New System.Windows.Forms.Label()
        Me.lblTotalIva = New System.Windows.Forms.Label()
        Me.lblTotalTexto = New System.Windows.Forms.Label()
        Me.lblTotalGeneral = New System.Windows.Forms.Label()
        Me.btnTicket = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnTipoTicket = New System.Windows.Forms.Button()
        Me.btnTipoFactura = New System.Windows.Forms.Button()
        Me.lblImpresoraTexto = New System.Windows.Forms.Label()
        Me.lblImpresora = New System.Windows.Forms.Label()
        Me.pnlCabecera.SuspendLayout()
        Me.grpProductos.SuspendLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetalle.SuspendLayout()
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCobro.SuspendLayout()
        CType(Me.dgvCobros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTotales.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCabecera
        '
        Me.pnlCabecera.BackColor = System.Drawing.Color.White
        Me.pnlCabecera.Controls.Add(Me.lblHabitacion)
        Me.pnlCabecera.Controls.Add(Me.cmbHabitacion)
        Me.pnlCabecera.Controls.Add(Me.lblSucursalTexto)
        Me.pnlCabecera.Controls.Add(Me.lblSucursalFrigobar)
        Me.pnlCabecera.Controls.Add(Me.lblComprobanteTexto)
        Me.pnlCabecera.Controls.Add(Me.lblComprobante)
        Me.pnlCabecera.Controls.Add(Me.lblNumeroTexto)
        Me.pnlCabecera.Controls.Add(Me.lblNumeroComprobante)
        Me.pnlCabecera.Controls.Add(Me.lblDocumento)
        Me.pnlCabecera.Controls.Add(Me.txtDocumento)
        Me.pnlCabecera.Controls.Add(Me.lblCliente)
        Me.pnlCabecera.Controls.Add(Me.txtCliente)
        Me.pnlCabecera.Controls.Add(Me.btnTipoTicket)
        Me.pnlCabecera.Controls.Add(Me.btnTipoFactura)
        Me.pnlCabecera.Controls.Add(Me.lblImpresoraTexto)
        Me.pnlCabecera.Controls.Add(Me.lblImpresora)
        Me.pnlCabecera.Location = New System.Drawing.Point(12, 4)
        Me.pnlCabecera.Name = "pnlCabecera"
        Me.pnlCabecera.Size = New System.Drawing.Size(1336, 82)
        Me.pnlCabecera.TabIndex = 0
        '
        'lblHabitacion
        '
        Me.lblHabitacion.AutoSize = True
        Me.lblHabitacion.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblHabitacion.Location = New System.Drawing.Point(17, 13)
        Me.lblHabitacion.Name = "lblHabitacion"
        Me.lblHabitacion.Size = New System.Drawing.Size(79, 17)
        Me.lblHabitacion.TabIndex = 0
        Me.lblHabitacion.Text = "Habitación:"
        '
        'cmbHabitacion
        '
        Me.cmbHabitacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHabitacion.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.cmbHabitacion.FormattingEnabled = True
        Me.cmbHabitacion.Location = New System.Drawing.Point(99, 9)
        Me.cmbHabitacion.Name = "cmbHabitacion"
        Me.cmbHabitacion.Size = New System.Drawing.Size(235, 25)
        Me.cmbHabitacion.TabIndex = 1
        '
        'lblSucursalTexto
        '
        Me.lblSucursalTexto.AutoSize = True
        Me.lblSucursalTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblSucursalTexto.Location = New System.Drawing.Point(360, 13)
        Me.lblSucursalTexto.Name = "lblSucursalTexto"
        Me.lblSucursalTexto.Size = New System.Drawing.Size(100, 17)
        Me.lblSucursalTexto.TabIndex = 2
        Me.lblSucursalTexto.Text = "Sucursal stock:"
        '
        'lblSucursalFrigobar
        '
        Me.lblSucursalFrigobar.AutoSize = True
        Me.lblSucursalFrigobar.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblSucursalFrigobar.Location = New System.Drawing.Point(466, 13)
        Me.lblSucursalFrigobar.Name = "lblSucursalFrigobar"
        Me.lblSucursalFrigobar.Size = New System.Drawing.Size(13, 17)
        Me.lblSucursalFrigobar.TabIndex = 3
        Me.lblSucursalFrigobar.Text = "-"
        '
        'lblComprobanteTexto
        '
        Me.lblComprobanteTexto.AutoSize = True
        Me.lblComprobanteTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblComprobanteTexto.Location = New System.Drawing.Point(718, 13)
        Me.lblComprobanteTexto.Name = "lblComprobanteTexto"
        Me.lblComprobanteTexto.Size = New System.Drawing.Size(96, 17)
        Me.lblComprobanteTexto.TabIndex = 4
        Me.lblComprobanteTexto.Text = "Comprobante:"
        '
        'lblComprobante
        '
        Me.lblComprobante.AutoSize = True
        Me.lblComprobante.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblComprobante.ForeColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.lblComprobante.Location = New System.Drawing.Point(818, 13)
        Me.lblComprobante.Name = "lblComprobante"
        Me.lblComprobante.Size = New System.Drawing.Size(51, 17)
        Me.lblComprobante.TabIndex = 5
        Me.lblComprobante.Text = "TICKET"
        '
        'lblNumeroTexto
        '
        Me.lblNumeroTexto.AutoSize = True
        Me.lblNumeroTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblNumeroTexto.Location = New System.Drawing.Point(944, 13)
        Me.lblNumeroTexto.Name = "lblNumeroTexto"
        Me.lblNumeroTexto.Size = New System.Drawing.Size(27, 17)
        Me.lblNumeroTexto.TabIndex = 6
        Me.lblNumeroTexto.Text = "N°:"
        '
        'lblNumeroComprobante
        '
        Me.lblNumeroComprobante.AutoSize = True
        Me.lblNumeroComprobante.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblNumeroComprobante.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblNumeroComprobante.Location = New System.Drawing.Point(972, 13)
        Me.lblNumeroComprobante.Name = "lblNumeroComprobante"
        Me.lblNumeroComprobante.Size = New System.Drawing.Size(13, 17)
        Me.lblNumeroComprobante.TabIndex = 7
        Me.lblNumeroComprobante.Text = "-"
        '
        'lblDocumento
        '
        Me.lblDocumento.AutoSize = True
        Me.lblDocumento.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblDocumento.Location = New System.Drawing.Point(17, 52)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Size = New System.Drawing.Size(50, 15)
        Me.lblDocumento.TabIndex = 8
        Me.lblDocumento.Text = "RUC/CI:"
        '
        'txtDocumento
        '
        Me.txtDocumento.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.txtDocumento.Location = New System.Drawing.Point(70, 47)
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.Size = New System.Drawing.Size(180, 24)
        Me.txtDocumento.TabIndex = 9
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCliente.Location = New System.Drawing.Point(270, 52)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(49, 15)
        Me.lblCliente.TabIndex = 10
        Me.lblCliente.Text = "Cliente:"
        '
        'txtCliente
        '
        Me.txtCliente.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.txtCliente.Location = New System.Drawing.Point(325, 47)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New System.Drawing.Size(420, 24)
        Me.txtCliente.TabIndex = 11
        '
        'btnTipoTicket
        '
        Me.btnTipoTicket.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnTipoTicket.FlatAppearance.BorderSize = 0
        Me.btnTipoTicket.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTipoTicket.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnTipoTicket.ForeColor = System.Drawing.Color.White
        Me.btnTipoTicket.Location = New System.Drawing.Point(1090, 7)
        Me.btnTipoTicket.Name = "btnTipoTicket"
        Me.btnTipoTicket.Size = New System.Drawing.Size(105, 30)
        Me.btnTipoTicket.TabIndex = 12
        Me.btnTipoTicket.Text = "TICKET"
        Me.btnTipoTicket.UseVisualStyleBackColor = False
        '
        'btnTipoFactura
        '
        Me.btnTipoFactura.BackColor = System.Drawing.Color.White
        Me.btnTipoFactura.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.btnTipoFactura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTipoFactura.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnTipoFactura.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.btnTipoFactura.Location = New System.Drawing.Point(1203, 7)
        Me.btnTipoFactura.Name = "btnTipoFactura"
        Me.btnTipoFactura.Size = New System.Drawing.Size(105, 30)
        Me.btnTipoFactura.TabIndex = 13
        Me.btnTipoFactura.Text = "FACTURA"
        Me.btnTipoFactura.UseVisualStyleBackColor = False
        '
        'lblImpresoraTexto
        '
        Me.lblImpresoraTexto.AutoSize = True
        Me.lblImpresoraTexto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblImpresoraTexto.Location = New System.Drawing.Point(790, 52)
        Me.lblImpresoraTexto.Name = "lblImpresoraTexto"
        Me.lblImpresoraTexto.Size = New System.Drawing.Size(67, 15)
        Me.lblImpresoraTexto.TabIndex = 14
        Me.lblImpresoraTexto.Text = "Impresora:"
        '
        'lblImpresora
        '
        Me.lblImpresora.AutoSize = True
        Me.lblImpresora.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblImpresora.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblImpresora.Location = New System.Drawing.Point(860, 52)
        Me.lblImpresora.Name = "lblImpresora"
        Me.lblImpresora.Size = New System.Drawing.Size(11, 15)
        Me.lblImpresora.TabIndex = 15
        Me.lblImpresora.Text = "-"
        '
        'grpProductos
        '
        Me.grpProductos.BackColor = System.Drawing.Color.White
        Me.grpProductos.Controls.Add(Me.lstCategorias)
        Me.grpProductos.Controls.Add(Me.dgvProductos)
        Me.grpProductos.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpProductos.Location = New System.Drawing.Point(12, 94)
        Me.grpProductos.Name = "grpProductos"
        Me.grpProductos.Size = New System.Drawing.Size(604, 448)
        Me.grpProductos.TabIndex = 1
        Me.grpProductos.TabStop = False
        Me.grpProductos.Text = "Productos"
        '
        'lstCategorias
        '
        Me.lstCategorias.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lstCategorias.FormattingEnabled = True
        Me.lstCategorias.ItemHeight = 17
        Me.lstCategorias.Location = New System.Drawing.Point(12, 28)
        Me.lstCategorias.Name = "lstCategorias"
        Me.lstCategorias.Size = New System.Drawing.Size(160, 412)
        Me.lstCategorias.TabIndex = 0
        '
        'dgvProductos
        '
        Me.dgvProductos.AllowUserToAddRows = False
        Me.dgvProductos.AllowUserToDeleteRows = False
        Me.dgvProductos.AllowUserToResizeRows = False
        Me.dgvProductos.AllowUserToResizeColumns = False
        Me.dgvProductos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvProductos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvProductos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvProductos.BackgroundColor = System.Drawing.Color.White
        Me.dgvProductos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvProductos.EnableHeadersVisualStyles = False
        Me.dgvProductos.GridColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgvProductos.DefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.dgvProductos.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvProductos.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvProductos.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvProductos.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvProductos.AlternatingRowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvProductos.AlternatingRowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvProductos.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.dgvProductos.ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvProductos.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgvProductos.ColumnHeadersDefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.dgvProductos.ColumnHeadersDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvProductos.ColumnHeadersHeight = 36
        Me.dgvProductos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colProductoCodProducto, Me.colProductoDescripcion, Me.colProductoStock, Me.colProductoPrecio, Me.colProductoCantidad, Me.colProductoMenos, Me.colProductoMas})
        Me.dgvProductos.Location = New System.Drawing.Point(180, 28)
        Me.dgvProductos.MultiSelect = False
        Me.dgvProductos.Name = "dgvProductos"
        Me.dgvProductos.ReadOnly = True
        Me.dgvProductos.RowHeadersVisible = False
        Me.dgvProductos.RowTemplate.Height = 34
        Me.dgvProductos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProductos.Size = New System.Drawing.Size(414, 412)
        Me.dgvProductos.TabIndex = 1
        '
        'colProductoCodProducto
        '
        Me.colProductoCodProducto.DataPropertyName = "CodProducto"
        Me.colProductoCodProducto.HeaderText = "Código"
        Me.colProductoCodProducto.Name = "colProductoCodProducto"
        Me.colProductoCodProducto.ReadOnly = True
        Me.colProductoCodProducto.Visible = False
        '
        'colProductoDescripcion
        '
        Me.colProductoDescripcion.DataPropertyName = "Descripcion"
        Me.colProductoDescripcion.FillWeight = 170.0!
        Me.colProductoDescripcion.HeaderText = "Producto"
        Me.colProductoDescripcion.Name = "colProductoDescripcion"
        Me.colProductoDescripcion.ReadOnly = True
        '
        'colProductoStock
        '
        Me.colProductoStock.DataPropertyName = "Stock"
        Me.colProductoStock.FillWeight = 55.0!
        Me.colProductoStock.HeaderText = "Stock"
        Me.colProductoStock.Name = "colProductoStock"
        Me.colProductoStock.ReadOnly = True
        '
        'colProductoPrecio
        '
        Me.colProductoPrecio.DataPropertyName = "Precio"
        Me.colProductoPrecio.FillWeight = 70.0!
        Me.colProductoPrecio.HeaderText = "Precio"
        Me.colProductoPrecio.Name = "colProductoPrecio"
        Me.colProductoPrecio.ReadOnly = True
        '
        'colProductoCantidad
        '
        Me.colProductoCantidad.DataPropertyName = "Cantidad"
        Me.colProductoCantidad.FillWeight = 45.0!
        Me.colProductoCantidad.HeaderText = "Cant."
        Me.colProductoCantidad.Name = "colProductoCantidad"
        Me.colProductoCantidad.ReadOnly = True
        '
        'colProductoMenos
        '
        Me.colProductoMenos.FillWeight = 30.0!
        Me.colProductoMenos.HeaderText = ""
        Me.colProductoMenos.Name = "colProductoMenos"
        Me.colProductoMenos.ReadOnly = True
        Me.colProductoMenos.Text = "-"
        Me.colProductoMenos.UseColumnTextForButtonValue = True
        '
        'colProductoMas
        '
        Me.colProductoMas.FillWeight = 30.0!
        Me.colProductoMas.HeaderText = ""
        Me.colProductoMas.Name = "colProductoMas"
        Me.colProductoMas.ReadOnly = True
        Me.colProductoMas.Text = "+"
        Me.colProductoMas.UseColumnTextForButtonValue = True
        '
        'grpDetalle
        '
        Me.grpDetalle.BackColor = System.Drawing.Color.White
        Me.grpDetalle.Controls.Add(Me.dgvDetalle)
        Me.grpDetalle.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpDetalle.Location = New System.Drawing.Point(624, 94)
        Me.grpDetalle.Name = "grpDetalle"
        Me.grpDetalle.Size = New System.Drawing.Size(724, 210)
        Me.grpDetalle.TabIndex = 2
        Me.grpDetalle.TabStop = False
        Me.grpDetalle.Text = "Detalle de Venta"
        '
        'dgvDetalle
        '
        Me.dgvDetalle.AllowUserToAddRows = False
        Me.dgvDetalle.AllowUserToDeleteRows = False
        Me.dgvDetalle.AllowUserToResizeRows = False
        Me.dgvDetalle.AllowUserToResizeColumns = False
        Me.dgvDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvDetalle.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvDetalle.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvDetalle.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDetalle.EnableHeadersVisualStyles = False
        Me.dgvDetalle.GridColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgvDetalle.DefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.dgvDetalle.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvDetalle.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvDetalle.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvDetalle.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvDetalle.AlternatingRowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvDetalle.AlternatingRowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvDetalle.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.dgvDetalle.ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvDetalle.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgvDetalle.ColumnHeadersDefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.dgvDetalle.ColumnHeadersDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvDetalle.ColumnHeadersHeight = 36
        Me.dgvDetalle.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDetalleCodProducto, Me.colDetalleDescripcion, Me.colDetalleCantidad, Me.colDetallePrecio, Me.colDetalleImporte, Me.colDetalleEliminar})
        Me.dgvDetalle.Location = New System.Drawing.Point(10, 26)
        Me.dgvDetalle.MultiSelect = False
        Me.dgvDetalle.Name = "dgvDetalle"
        Me.dgvDetalle.ReadOnly = True
        Me.dgvDetalle.RowHeadersVisible = False
        Me.dgvDetalle.RowTemplate.Height = 30
        Me.dgvDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalle.Size = New System.Drawing.Size(704, 174)
        Me.dgvDetalle.TabIndex = 0
        '
        'colDetalleCodProducto
        '
        Me.colDetalleCodProducto.DataPropertyName = "CodProducto"
        Me.colDetalleCodProducto.HeaderText = "Código"
        Me.colDetalleCodProducto.Name = "colDetalleCodProducto"
        Me.colDetalleCodProducto.ReadOnly = True
        Me.colDetalleCodProducto.Visible = False
        '
        'colDetalleDescripcion
        '
        Me.colDetalleDescripcion.DataPropertyName = "Descripcion"
        Me.colDetalleDescripcion.FillWeight = 170.0!
        Me.colDetalleDescripcion.HeaderText = "Producto"
        Me.colDetalleDescripcion.Name = "colDetalleDescripcion"
        Me.colDetalleDescripcion.ReadOnly = True
        '
        'colDetalleCantidad
        '
        Me.colDetalleCantidad.DataPropertyName = "Cantidad"
        Me.colDetalleCantidad.FillWeight = 55.0!
        Me.colDetalleCantidad.HeaderText = "Cant."
        Me.colDetalleCantidad.Name = "colDetalleCantidad"
        Me.colDetalleCantidad.ReadOnly = True
        '
        'colDetallePrecio
        '
        Me.colDetallePrecio.DataPropertyName = "Precio"
        Me.colDetallePrecio.FillWeight = 75.0!
        Me.colDetallePrecio.HeaderText = "Precio"
        Me.colDetallePrecio.Name = "colDetallePrecio"
        Me.colDetallePrecio.ReadOnly = True
        '
        'colDetalleImporte
        '
        Me.colDetalleImporte.DataPropertyName = "Importe"
        Me.colDetalleImporte.FillWeight = 85.0!
        Me.colDetalleImporte.HeaderText = "Importe"
        Me.colDetalleImporte.Name = "colDetalleImporte"
        Me.colDetalleImporte.ReadOnly = True
        '
        'colDetalleEliminar
        '
        Me.colDetalleEliminar.FillWeight = 38.0!
        Me.colDetalleEliminar.HeaderText = ""
        Me.colDetalleEliminar.Name = "colDetalleEliminar"
        Me.colDetalleEliminar.ReadOnly = True
        Me.colDetalleEliminar.Text = "X"
        Me.colDetalleEliminar.UseColumnTextForButtonValue = True
        '
        'grpCobro
        '
        Me.grpCobro.BackColor = System.Drawing.Color.White
        Me.grpCobro.Controls.Add(Me.lblFormaCobro)
        Me.grpCobro.Controls.Add(Me.cmbFormaCobro)
        Me.grpCobro.Controls.Add(Me.lblImporteCobro)
        Me.grpCobro.Controls.Add(Me.txtImporteCobro)
        Me.grpCobro.Controls.Add(Me.btnAgregarCobro)
        Me.grpCobro.Controls.Add(Me.dgvCobros)
        Me.grpCobro.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpCobro.Location = New System.Drawing.Point(624, 312)
        Me.grpCobro.Name = "grpCobro"
        Me.grpCobro.Size = New System.Drawing.Size(724, 230)
        Me.grpCobro.TabIndex = 3
        Me.grpCobro.TabStop = False
        Me.grpCobro.Text = "Forma de Cobro"
        '
        'lblFormaCobro
        '
        Me.lblFormaCobro.AutoSize = True
        Me.lblFormaCobro.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblFormaCobro.Location = New System.Drawing.Point(12, 38)
        Me.lblFormaCobro.Name = "lblFormaCobro"
        Me.lblFormaCobro.Size = New System.Drawing.Size(45, 15)
        Me.lblFormaCobro.TabIndex = 0
        Me.lblFormaCobro.Text = "Forma:"
        '
        'cmbFormaCobro
        '
        Me.cmbFormaCobro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormaCobro.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.cmbFormaCobro.FormattingEnabled = True
        Me.cmbFormaCobro.Location = New System.Drawing.Point(66, 34)
        Me.cmbFormaCobro.Name = "cmbFormaCobro"
        Me.cmbFormaCobro.Size = New System.Drawing.Size(190, 25)
        Me.cmbFormaCobro.TabIndex = 1
        '
        'lblImporteCobro
        '
        Me.lblImporteCobro.AutoSize = True
        Me.lblImporteCobro.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblImporteCobro.Location = New System.Drawing.Point(276, 38)
        Me.lblImporteCobro.Name = "lblImporteCobro"
        Me.lblImporteCobro.Size = New System.Drawing.Size(56, 15)
        Me.lblImporteCobro.TabIndex = 2
        Me.lblImporteCobro.Text = "Importe:"
        '
        'txtImporteCobro
        '
        Me.txtImporteCobro.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.txtImporteCobro.Location = New System.Drawing.Point(336, 34)
        Me.txtImporteCobro.Name = "txtImporteCobro"
        Me.txtImporteCobro.Size = New System.Drawing.Size(145, 24)
        Me.txtImporteCobro.TabIndex = 3
        Me.txtImporteCobro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnAgregarCobro
        '
        Me.btnAgregarCobro.BackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.btnAgregarCobro.FlatAppearance.BorderSize = 0
        Me.btnAgregarCobro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAgregarCobro.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnAgregarCobro.ForeColor = System.Drawing.Color.White
        Me.btnAgregarCobro.Location = New System.Drawing.Point(496, 31)
        Me.btnAgregarCobro.Name = "btnAgregarCobro"
        Me.btnAgregarCobro.Size = New System.Drawing.Size(110, 30)
        Me.btnAgregarCobro.TabIndex = 4
        Me.btnAgregarCobro.Text = "AGREGAR"
        Me.btnAgregarCobro.UseVisualStyleBackColor = False
        '
        'dgvCobros
        '
        Me.dgvCobros.AllowUserToAddRows = False
        Me.dgvCobros.AllowUserToDeleteRows = False
        Me.dgvCobros.AllowUserToResizeRows = False
        Me.dgvCobros.AllowUserToResizeColumns = False
        Me.dgvCobros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvCobros.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvCobros.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCobros.BackgroundColor = System.Drawing.Color.White
        Me.dgvCobros.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvCobros.EnableHeadersVisualStyles = False
        Me.dgvCobros.GridColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgvCobros.DefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.dgvCobros.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvCobros.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvCobros.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvCobros.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvCobros.AlternatingRowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvCobros.AlternatingRowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvCobros.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.dgvCobros.ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvCobros.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgvCobros.ColumnHeadersDefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.dgvCobros.ColumnHeadersDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvCobros.ColumnHeadersHeight = 34
        Me.dgvCobros.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCobroLinea, Me.colCobroForma, Me.colCobroImporte, Me.colCobroEliminar})
        Me.dgvCobros.Location = New System.Drawing.Point(12, 70)
        Me.dgvCobros.MultiSelect = False
        Me.dgvCobros.Name = "dgvCobros"
        Me.dgvCobros.ReadOnly = True
        Me.dgvCobros.RowHeadersVisible = False
        Me.dgvCobros.RowTemplate.Height = 29
        Me.dgvCobros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCobros.Size = New System.Drawing.Size(699, 148)
        Me.dgvCobros.TabIndex = 5
        '
        'colCobroLinea
        '
        Me.colCobroLinea.DataPropertyName = "Linea"
        Me.colCobroLinea.HeaderText = "Linea"
        Me.colCobroLinea.Name = "colCobroLinea"
        Me.colCobroLinea.ReadOnly = True
        Me.colCobroLinea.Visible = False
        '
        'colCobroForma
        '
        Me.colCobroForma.DataPropertyName = "FormaCobro"
        Me.colCobroForma.FillWeight = 150.0!
        Me.colCobroForma.HeaderText = "Forma de Cobro"
        Me.colCobroForma.Name = "colCobroForma"
        Me.colCobroForma.ReadOnly = True
        '
        'colCobroImporte
        '
        Me.colCobroImporte.DataPropertyName = "Importe"
        Me.colCobroImporte.FillWeight = 90.0!
        Me.colCobroImporte.HeaderText = "Importe"
        Me.colCobroImporte.Name = "colCobroImporte"
        Me.colCobroImporte.ReadOnly = True
        '
        'colCobroEliminar
        '
        Me.colCobroEliminar.FillWeight = 55.0!
        Me.colCobroEliminar.HeaderText = "Eliminar"
        Me.colCobroEliminar.Name = "colCobroEliminar"
        Me.colCobroEliminar.ReadOnly = True
        Me.colCobroEliminar.Text = "X"
        Me.colCobroEliminar.UseColumnTextForButtonValue = True
        '
        'grpTotales
        '
        Me.grpTotales.BackColor = System.Drawing.Color.White
        Me.grpTotales.Controls.Add(Me.lblExentaTexto)
        Me.grpTotales.Controls.Add(Me.lblTotalExenta)
        Me.grpTotales.Controls.Add(Me.lblGravada5Texto)
        Me.grpTotales.Controls.Add(Me.lblTotalGravada5)
        Me.grpTotales.Controls.Add(Me.lblIva5Texto)
        Me.grpTotales.Controls.Add(Me.lblTotalIva5)
        Me.grpTotales.Controls.Add(Me.lblGravada10Texto)
        Me.grpTotales.Controls.Add(Me.lblTotalGravada10)
        Me.grpTotales.Controls.Add(Me.lblIva10Texto)
        Me.grpTotales.Controls.Add(Me.lblTotalIva10)
        Me.grpTotales.Controls.Add(Me.lblTotalIvaTexto)
        Me.grpTotales.Controls.Add(Me.lblTotalIva)
        Me.grpTotales.Controls.Add(Me.lblTotalTexto)
        Me.grpTotales.Controls.Add(Me.lblTotalGeneral)
        Me.grpTotales.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.grpTotales.Location = New System.Drawing.Point(12, 550)
        Me.grpTotales.Name = "grpTotales"
        Me.grpTotales.Size = New System.Drawing.Size(1040, 108)
        Me.grpTotales.TabIndex = 4
        Me.grpTotales.TabStop = False
        Me.grpTotales.Text = "Totales"
        '
        'lblExentaTexto
        '
        Me.lblExentaTexto.AutoSize = True
        Me.lblExentaTexto.Location = New System.Drawing.Point(15, 29)
        Me.lblExentaTexto.Name = "lblExentaTexto"
        Me.lblExentaTexto.Size = New System.Drawing.Size(59, 17)
        Me.lblExentaTexto.TabIndex = 0
        Me.lblExentaTexto.Text = "Exentas:"
        '
        'lblTotalExenta
        '
        Me.lblTotalExenta.Location = New System.Drawing.Point(115, 29)
        Me.lblTotalExenta.Name = "lblTotalExenta"
        Me.lblTotalExenta.Size = New System.Drawing.Size(120, 18)
        Me.lblTotalExenta.TabIndex = 1
        Me.lblTotalExenta.Text = "0"
        Me.lblTotalExenta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGravada5Texto
        '
        Me.lblGravada5Texto.AutoSize = True
        Me.lblGravada5Texto.Location = New System.Drawing.Point(270, 29)
        Me.lblGravada5Texto.Name = "lblGravada5Texto"
        Me.lblGravada5Texto.Size = New System.Drawing.Size(84, 17)
        Me.lblGravada5Texto.TabIndex = 2
        Me.lblGravada5Texto.Text = "Gravada 5%:"
        '
        'lblTotalGravada5
        '
        Me.lblTotalGravada5.Location = New System.Drawing.Point(375, 29)
        Me.lblTotalGravada5.Name = "lblTotalGravada5"
        Me.lblTotalGravada5.Size = New System.Drawing.Size(120, 18)
        Me.lblTotalGravada5.TabIndex = 3
        Me.lblTotalGravada5.Text = "0"
        Me.lblTotalGravada5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIva5Texto
        '
        Me.lblIva5Texto.AutoSize = True
        Me.lblIva5Texto.Location = New System.Drawing.Point(530, 29)
        Me.lblIva5Texto.Name = "lblIva5Texto"
        Me.lblIva5Texto.Size = New System.Drawing.Size(55, 17)
        Me.lblIva5Texto.TabIndex = 4
        Me.lblIva5Texto.Text = "IVA 5%:"
        '
        'lblTotalIva5
        '
        Me.lblTotalIva5.Location = New System.Drawing.Point(600, 29)
        Me.lblTotalIva5.Name = "lblTotalIva5"
        Me.lblTotalIva5.Size = New System.Drawing.Size(120, 18)
        Me.lblTotalIva5.TabIndex = 5
        Me.lblTotalIva5.Text = "0"
        Me.lblTotalIva5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGravada10Texto
        '
        Me.lblGravada10Texto.AutoSize = True
        Me.lblGravada10Texto.Location = New System.Drawing.Point(15, 66)
        Me.lblGravada10Texto.Name = "lblGravada10Texto"
        Me.lblGravada10Texto.Size = New System.Drawing.Size(91, 17)
        Me.lblGravada10Texto.TabIndex = 6
        Me.lblGravada10Texto.Text = "Gravada 10%:"
        '
        'lblTotalGravada10
        '
        Me.lblTotalGravada10.Location = New System.Drawing.Point(115, 66)
        Me.lblTotalGravada10.Name = "lblTotalGravada10"
        Me.lblTotalGravada10.Size = New System.Drawing.Size(120, 18)
        Me.lblTotalGravada10.TabIndex = 7
        Me.lblTotalGravada10.Text = "0"
        Me.lblTotalGravada10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIva10Texto
        '
        Me.lblIva10Texto.AutoSize = True
        Me.lblIva10Texto.Location = New System.Drawing.Point(270, 66)
        Me.lblIva10Texto.Name = "lblIva10Texto"
        Me.lblIva10Texto.Size = New System.Drawing.Size(62, 17)
        Me.lblIva10Texto.TabIndex = 8
        Me.lblIva10Texto.Text = "IVA 10%:"
        '
        'lblTotalIva10
        '
        Me.lblTotalIva10.Location = New System.Drawing.Point(375, 66)
        Me.lblTotalIva10.Name = "lblTotalIva10"
        Me.lblTotalIva10.Size = New System.Drawing.Size(120, 18)
        Me.lblTotalIva10.TabIndex = 9
        Me.lblTotalIva10.Text = "0"
        Me.lblTotalIva10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalIvaTexto
        '
        Me.lblTotalIvaTexto.AutoSize = True
        Me.lblTotalIvaTexto.Location = New System.Drawing.Point(530, 66)
        Me.lblTotalIvaTexto.Name = "lblTotalIvaTexto"
        Me.lblTotalIvaTexto.Size = New System.Drawing.Size(68, 17)
        Me.lblTotalIvaTexto.TabIndex = 10
        Me.lblTotalIvaTexto.Text = "Total IVA:"
        '
        'lblTotalIva
        '
        Me.lblTotalIva.Location = New System.Drawing.Point(600, 66)
        Me.lblTotalIva.Name = "lblTotalIva"
        Me.lblTotalIva.Size = New System.Drawing.Size(120, 18)
        Me.lblTotalIva.TabIndex = 11
        Me.lblTotalIva.Text = "0"
        Me.lblTotalIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalTexto
        '
        Me.lblTotalTexto.AutoSize = True
        Me.lblTotalTexto.Font = New System.Drawing.Font("Segoe UI", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTotalTexto.Location = New System.Drawing.Point(760, 24)
        Me.lblTotalTexto.Name = "lblTotalTexto"
        Me.lblTotalTexto.Size = New System.Drawing.Size(98, 25)
        Me.lblTotalTexto.TabIndex = 12
        Me.lblTotalTexto.Text = "TOTAL Gs."
        '
        'lblTotalGeneral
        '
        Me.lblTotalGeneral.Font = New System.Drawing.Font("Segoe UI", 17.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalGeneral.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTotalGeneral.Location = New System.Drawing.Point(760, 55)
        Me.lblTotalGeneral.Name = "lblTotalGeneral"
        Me.lblTotalGeneral.Size = New System.Drawing.Size(250, 36)
        Me.lblTotalGeneral.TabIndex = 13
        Me.lblTotalGeneral.Text = "0"
        Me.lblTotalGeneral.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnTicket
        '
        Me.btnTicket.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnTicket.FlatAppearance.BorderSize = 0
        Me.btnTicket.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTicket.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnTicket.ForeColor = System.Drawing.Color.White
        Me.btnTicket.Location = New System.Drawing.Point(1070, 558)
        Me.btnTicket.Name = "btnTicket"
        Me.btnTicket.Size = New System.Drawing.Size(180, 42)
        Me.btnTicket.TabIndex = 5
        Me.btnTicket.Text = "GENERAR TICKET"
        Me.btnTicket.UseVisualStyleBackColor = False
        '
        'btnCerrar
        '
        Me.btnCerrar.BackColor = System.Drawing.Color.White
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerrar.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCerrar.Location = New System.Drawing.Point(1070, 610)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(180, 38)
        Me.btnCerrar.TabIndex = 6
        Me.btnCerrar.Text = "CERRAR"
        Me.btnCerrar.UseVisualStyleBackColor = False
        '
        'FrmVentaPostEstadia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1360, 749)
        Me.Controls.Add(Me.pnlCabecera)
        Me.Controls.Add(Me.grpProductos)
        Me.Controls.Add(Me.grpDetalle)
        Me.Controls.Add(Me.grpCobro)
        Me.Controls.Add(Me.grpTotales)
        Me.Controls.Add(Me.btnTicket)
        Me.Controls.Add(Me.btnCerrar)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.MinimumSize = New System.Drawing.Size(1280, 726)
        Me.Name = "FrmVentaPostEstadia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Venta Posterior a Estadía"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlCabecera.ResumeLayout(False)
        Me.pnlCabecera.PerformLayout()
        Me.grpProductos.ResumeLayout(False)
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetalle.ResumeLayout(False)
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCobro.ResumeLayout(False)
        Me.grpCobro.PerformLayout()
        CType(Me.dgvCobros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTotales.ResumeLayout(False)
        Me.grpTotales.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlCabecera As Panel
    Friend WithEvents lblHabitacion As Label
    Friend WithEvents cmbHabitacion As ComboBox
    Friend WithEvents lblSucursalTexto As Label
    Friend WithEvents lblSucursalFrigobar As Label
    Friend WithEvents lblComprobanteTexto As Label
    Friend WithEvents lblComprobante As Label
    Friend WithEvents lblNumeroTexto As Label
    Friend WithEvents lblNumeroComprobante As Label
    Friend WithEvents lblDocumento As Label
    Friend WithEvents txtDocumento As TextBox
    Friend WithEvents lblCliente As Label
    Friend WithEvents txtCliente As TextBox
    Friend WithEvents grpProductos As GroupBox
    Friend WithEvents lstCategorias As ListBox
    Friend WithEvents dgvProductos As DataGridView
    Friend WithEvents colProductoCodProducto As DataGridViewTextBoxColumn
    Friend WithEvents colProductoDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents colProductoStock As DataGridViewTextBoxColumn
    Friend WithEvents colProductoPrecio As DataGridViewTextBoxColumn
    Friend WithEvents colProductoCantidad As DataGridViewTextBoxColumn
    Friend WithEvents colProductoMenos As DataGridViewButtonColumn
    Friend WithEvents colProductoMas As DataGridViewButtonColumn
    Friend WithEvents grpDetalle As GroupBox
    Friend WithEvents dgvDetalle As DataGridView
    Friend WithEvents grpCobro As GroupBox
    Friend WithEvents lblFormaCobro As Label
    Friend WithEvents cmbFormaCobro As ComboBox
    Friend WithEvents lblImporteCobro As Label
    Friend WithEvents txtImporteCobro As TextBox
    Friend WithEvents btnAgregarCobro As Button
    Friend WithEvents dgvCobros As DataGridView
    Friend WithEvents colCobroLinea As DataGridViewTextBoxColumn
    Friend WithEvents colCobroForma As DataGridViewTextBoxColumn
    Friend WithEvents colCobroImporte As DataGridViewTextBoxColumn
    Friend WithEvents colCobroEliminar As DataGridViewButtonColumn
    Friend WithEvents grpTotales As GroupBox
    Friend WithEvents lblExentaTexto As Label
    Friend WithEvents lblTotalExenta As Label
    Friend WithEvents lblGravada5Texto As Label
    Friend WithEvents lblTotalGravada5 As Label
    Friend WithEvents lblIva5Texto As Label
    Friend WithEvents lblTotalIva5 As Label
    Friend WithEvents lblGravada10Texto As Label
    Friend WithEvents lblTotalGravada10 As Label
    Friend WithEvents lblIva10Texto As Label
    Friend WithEvents lblTotalIva10 As Label
    Friend WithEvents lblTotalIvaTexto As Label
    Friend WithEvents lblTotalIva As Label
    Friend WithEvents lblTotalTexto As Label
    Friend WithEvents lblTotalGeneral As Label
    Friend WithEvents btnTicket As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents colDetalleCodProducto As DataGridViewTextBoxColumn
    Friend WithEvents colDetalleDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents colDetalleCantidad As DataGridViewTextBoxColumn
    Friend WithEvents colDetallePrecio As DataGridViewTextBoxColumn
    Friend WithEvents colDetalleImporte As DataGridViewTextBoxColumn
    Friend WithEvents colDetalleEliminar As DataGridViewButtonColumn
    Friend WithEvents btnTipoTicket As Button
    Friend WithEvents btnTipoFactura As Button
    Friend WithEvents lblImpresoraTexto As Label
    Friend WithEvents lblImpresora As Label
End Class
End Namespace
