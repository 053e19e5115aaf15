Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HabitacionFrigobar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHabitacion = New System.Windows.Forms.Label()
        Me.txtHabitacion = New System.Windows.Forms.TextBox()
        Me.lblDesHabitacion = New System.Windows.Forms.Label()
        Me.lblTipoHabitacion = New System.Windows.Forms.Label()
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.txtTipoHabitacion = New System.Windows.Forms.TextBox()
        Me.lblFrigobar = New System.Windows.Forms.Label()
        Me.txtFrigobar = New System.Windows.Forms.TextBox()
        Me.lblInfoFrigobar = New System.Windows.Forms.Label()
        Me.grpProducto = New System.Windows.Forms.GroupBox()
        Me.dgvProductos = New System.Windows.Forms.DataGridView()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDesproducto = New System.Windows.Forms.Label()
        Me.txtProducto = New System.Windows.Forms.TextBox()
        Me.lblProducto = New System.Windows.Forms.Label()
        Me.btnEliminarProducto = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.colCodProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNumProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpProducto.SuspendLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHabitacion
        '
        Me.lblHabitacion.AutoSize = True
        Me.lblHabitacion.Location = New System.Drawing.Point(108, 33)
        Me.lblHabitacion.Name = "lblHabitacion"
        Me.lblHabitacion.Size = New System.Drawing.Size(58, 13)
        Me.lblHabitacion.TabIndex = 0
        Me.lblHabitacion.Text = "Habitación"
        '
        'txtHabitacion
        '
        Me.txtHabitacion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHabitacion.Location = New System.Drawing.Point(172, 30)
        Me.txtHabitacion.Name = "txtHabitacion"
        Me.txtHabitacion.Size = New System.Drawing.Size(72, 20)
        Me.txtHabitacion.TabIndex = 1
        '
        'lblDesHabitacion
        '
        Me.lblDesHabitacion.BackColor = System.Drawing.Color.Transparent
        Me.lblDesHabitacion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDesHabitacion.Location = New System.Drawing.Point(250, 29)
        Me.lblDesHabitacion.Name = "lblDesHabitacion"
        Me.lblDesHabitacion.Size = New System.Drawing.Size(290, 20)
        Me.lblDesHabitacion.TabIndex = 631
        Me.lblDesHabitacion.Text = "Label4"
        Me.lblDesHabitacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTipoHabitacion
        '
        Me.lblTipoHabitacion.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoHabitacion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoHabitacion.Location = New System.Drawing.Point(250, 56)
        Me.lblTipoHabitacion.Name = "lblTipoHabitacion"
        Me.lblTipoHabitacion.Size = New System.Drawing.Size(290, 20)
        Me.lblTipoHabitacion.TabIndex = 634
        Me.lblTipoHabitacion.Text = "Labeltipohabitacion"
        Me.lblTipoHabitacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTipo
        '
        Me.lblTipo.BackColor = System.Drawing.Color.Transparent
        Me.lblTipo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipo.Location = New System.Drawing.Point(4, 56)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(160, 20)
        Me.lblTipo.TabIndex = 633
        Me.lblTipo.Text = "Tipo"
        Me.lblTipo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTipoHabitacion
        '
        Me.txtTipoHabitacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipoHabitacion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTipoHabitacion.Location = New System.Drawing.Point(172, 56)
        Me.txtTipoHabitacion.MaxLength = 35
        Me.txtTipoHabitacion.Name = "txtTipoHabitacion"
        Me.txtTipoHabitacion.Size = New System.Drawing.Size(72, 20)
        Me.txtTipoHabitacion.TabIndex = 632
        '
        'lblFrigobar
        '
        Me.lblFrigobar.BackColor = System.Drawing.Color.Transparent
        Me.lblFrigobar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFrigobar.Location = New System.Drawing.Point(4, 85)
        Me.lblFrigobar.Name = "lblFrigobar"
        Me.lblFrigobar.Size = New System.Drawing.Size(160, 20)
        Me.lblFrigobar.TabIndex = 635
        Me.lblFrigobar.Text = "Frigobar"
        Me.lblFrigobar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFrigobar
        '
        Me.txtFrigobar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFrigobar.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFrigobar.Location = New System.Drawing.Point(172, 85)
        Me.txtFrigobar.MaxLength = 35
        Me.txtFrigobar.Name = "txtFrigobar"
        Me.txtFrigobar.ReadOnly = True
        Me.txtFrigobar.Size = New System.Drawing.Size(370, 20)
        Me.txtFrigobar.TabIndex = 636
        Me.txtFrigobar.TabStop = False
        '
        'lblInfoFrigobar
        '
        Me.lblInfoFrigobar.BackColor = System.Drawing.Color.Transparent
        Me.lblInfoFrigobar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInfoFrigobar.Location = New System.Drawing.Point(169, 117)
        Me.lblInfoFrigobar.Name = "lblInfoFrigobar"
        Me.lblInfoFrigobar.Size = New System.Drawing.Size(290, 20)
        Me.lblInfoFrigobar.TabIndex = 637
        Me.lblInfoFrigobar.Text = "Asociado automáticamente a la habitación"
        Me.lblInfoFrigobar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpProducto
        '
        Me.grpProducto.Controls.Add(Me.btnCancelar)
        Me.grpProducto.Controls.Add(Me.btnGuardar)
        Me.grpProducto.Controls.Add(Me.btnEliminarProducto)
        Me.grpProducto.Controls.Add(Me.dgvProductos)
        Me.grpProducto.Controls.Add(Me.btnAgregar)
        Me.grpProducto.Controls.Add(Me.txtCantidad)
        Me.grpProducto.Controls.Add(Me.Label1)
        Me.grpProducto.Controls.Add(Me.lblDesproducto)
        Me.grpProducto.Controls.Add(Me.txtProducto)
        Me.grpProducto.Controls.Add(Me.lblProducto)
        Me.grpProducto.Location = New System.Drawing.Point(58, 154)
        Me.grpProducto.Name = "grpProducto"
        Me.grpProducto.Size = New System.Drawing.Size(675, 355)
        Me.grpProducto.TabIndex = 638
        Me.grpProducto.TabStop = False
        Me.grpProducto.Text = "Producto"
        '
        'dgvProductos
        '
        Me.dgvProductos.AllowUserToAddRows = False
        Me.dgvProductos.AllowUserToDeleteRows = False
        Me.dgvProductos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvProductos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProductos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCodProducto, Me.colNumProducto, Me.colCantidad})
        Me.dgvProductos.Location = New System.Drawing.Point(26, 106)
        Me.dgvProductos.MultiSelect = False
        Me.dgvProductos.Name = "dgvProductos"
        Me.dgvProductos.ReadOnly = True
        Me.dgvProductos.RowHeadersVisible = False
        Me.dgvProductos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProductos.Size = New System.Drawing.Size(634, 203)
        Me.dgvProductos.TabIndex = 645
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(526, 55)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(75, 23)
        Me.btnAgregar.TabIndex = 644
        Me.btnAgregar.Text = "Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'txtCantidad
        '
        Me.txtCantidad.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCantidad.Location = New System.Drawing.Point(93, 58)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(124, 20)
        Me.txtCantidad.TabIndex = 643
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(23, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 20)
        Me.Label1.TabIndex = 642
        Me.Label1.Text = "Cantidad"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDesproducto
        '
        Me.lblDesproducto.BackColor = System.Drawing.Color.Transparent
        Me.lblDesproducto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDesproducto.Location = New System.Drawing.Point(222, 31)
        Me.lblDesproducto.Name = "lblDesproducto"
        Me.lblDesproducto.Size = New System.Drawing.Size(290, 20)
        Me.lblDesproducto.TabIndex = 641
        Me.lblDesproducto.Text = "Label4"
        Me.lblDesproducto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtProducto
        '
        Me.txtProducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProducto.Location = New System.Drawing.Point(93, 32)
        Me.txtProducto.Name = "txtProducto"
        Me.txtProducto.Size = New System.Drawing.Size(124, 20)
        Me.txtProducto.TabIndex = 640
        '
        'lblProducto
        '
        Me.lblProducto.BackColor = System.Drawing.Color.Transparent
        Me.lblProducto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProducto.Location = New System.Drawing.Point(23, 32)
        Me.lblProducto.Name = "lblProducto"
        Me.lblProducto.Size = New System.Drawing.Size(64, 20)
        Me.lblProducto.TabIndex = 639
        Me.lblProducto.Text = "Producto"
        Me.lblProducto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEliminarProducto
        '
        Me.btnEliminarProducto.Location = New System.Drawing.Point(78, 315)
        Me.btnEliminarProducto.Name = "btnEliminarProducto"
        Me.btnEliminarProducto.Size = New System.Drawing.Size(75, 23)
        Me.btnEliminarProducto.TabIndex = 646
        Me.btnEliminarProducto.Text = "Eliminar Producto"
        Me.btnEliminarProducto.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(449, 315)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btnGuardar.TabIndex = 647
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(554, 315)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 648
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'colCodProducto
        '
        Me.colCodProducto.HeaderText = "CODPRODUCTO"
        Me.colCodProducto.Name = "colCodProducto"
        Me.colCodProducto.ReadOnly = True
        Me.colCodProducto.Visible = False
        '
        'colNumProducto
        '
        Me.colNumProducto.HeaderText = "Código"
        Me.colNumProducto.Name = "colNumProducto"
        Me.colNumProducto.ReadOnly = True
        '
        'colCantidad
        '
        Me.colCantidad.HeaderText = "Cantidad objetivo"
        Me.colCantidad.Name = "colCantidad"
        Me.colCantidad.ReadOnly = True
        '
        'HabitacionFrigobar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 521)
        Me.Controls.Add(Me.grpProducto)
        Me.Controls.Add(Me.lblInfoFrigobar)
        Me.Controls.Add(Me.txtFrigobar)
        Me.Controls.Add(Me.lblFrigobar)
        Me.Controls.Add(Me.lblTipoHabitacion)
        Me.Controls.Add(Me.lblTipo)
        Me.Controls.Add(Me.txtTipoHabitacion)
        Me.Controls.Add(Me.lblDesHabitacion)
        Me.Controls.Add(Me.txtHabitacion)
        Me.Controls.Add(Me.lblHabitacion)
        Me.KeyPreview = True
        Me.Name = "HabitacionFrigobar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración de Frigobar"
        Me.grpProducto.ResumeLayout(False)
        Me.grpProducto.PerformLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHabitacion As System.Windows.Forms.Label
    Friend WithEvents txtHabitacion As System.Windows.Forms.TextBox
    Friend WithEvents lblDesHabitacion As System.Windows.Forms.Label
    Friend WithEvents lblTipoHabitacion As System.Windows.Forms.Label
    Friend WithEvents lblTipo As System.Windows.Forms.Label
    Friend WithEvents txtTipoHabitacion As System.Windows.Forms.TextBox
    Friend WithEvents lblFrigobar As System.Windows.Forms.Label
    Friend WithEvents txtFrigobar As System.Windows.Forms.TextBox
    Friend WithEvents lblInfoFrigobar As System.Windows.Forms.Label
    Friend WithEvents grpProducto As System.Windows.Forms.GroupBox
    Friend WithEvents lblDesproducto As System.Windows.Forms.Label
    Friend WithEvents txtProducto As System.Windows.Forms.TextBox
    Friend WithEvents lblProducto As System.Windows.Forms.Label
    Friend WithEvents dgvProductos As System.Windows.Forms.DataGridView
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEliminarProducto As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents colCodProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNumProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCantidad As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
