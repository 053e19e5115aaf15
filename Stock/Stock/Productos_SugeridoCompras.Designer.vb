Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Productos_SugeridoCompras
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Productos_SugeridoCompras))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.dgProdSugeridoCompras = New System.Windows.Forms.DataGridView()
        Me.colCodProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCodigoBarra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDesproducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColStock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CANTVENTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CANTVEN_ANTERIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidadSugerido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.FlatComboBox1 = New vbWindowsUI.FlatComboBox()
        Me.lblCarga = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCodSucursal = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.dgProdSugeridoCompras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(145, 23)
        Me.Label1.TabIndex = 569
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox2
        '
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Location = New System.Drawing.Point(19, 45)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(120, 32)
        Me.CheckBox2.TabIndex = 570
        Me.CheckBox2.Text = "Familia"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Location = New System.Drawing.Point(132, 45)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(104, 32)
        Me.CheckBox1.TabIndex = 571
        Me.CheckBox1.Text = "Linea"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'CheckBox3
        '
        Me.CheckBox3.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox3.Location = New System.Drawing.Point(254, 45)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(104, 32)
        Me.CheckBox3.TabIndex = 572
        Me.CheckBox3.Text = "Rubro"
        Me.CheckBox3.UseVisualStyleBackColor = False
        '
        'dgProdSugeridoCompras
        '
        Me.dgProdSugeridoCompras.AllowUserToAddRows = False
        Me.dgProdSugeridoCompras.AllowUserToDeleteRows = False
        Me.dgProdSugeridoCompras.AllowUserToOrderColumns = True
        Me.dgProdSugeridoCompras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgProdSugeridoCompras.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCodProducto, Me.ColCodigoBarra, Me.ColDesproducto, Me.ColStock, Me.CANTVENTA, Me.CANTVEN_ANTERIO, Me.ColCantidadSugerido, Me.ColCheck})
        Me.dgProdSugeridoCompras.Location = New System.Drawing.Point(12, 113)
        Me.dgProdSugeridoCompras.Name = "dgProdSugeridoCompras"
        Me.dgProdSugeridoCompras.Size = New System.Drawing.Size(758, 317)
        Me.dgProdSugeridoCompras.TabIndex = 573
        '
        'colCodProducto
        '
        Me.colCodProducto.DataPropertyName = "CodProducto"
        Me.colCodProducto.Frozen = True
        Me.colCodProducto.HeaderText = "CodProducto"
        Me.colCodProducto.Name = "colCodProducto"
        Me.colCodProducto.Visible = False
        '
        'ColCodigoBarra
        '
        Me.ColCodigoBarra.DataPropertyName = "CodigoBarra"
        Me.ColCodigoBarra.Frozen = True
        Me.ColCodigoBarra.HeaderText = "Codigo Barra"
        Me.ColCodigoBarra.Name = "ColCodigoBarra"
        '
        'ColDesproducto
        '
        Me.ColDesproducto.DataPropertyName = "DesProducto"
        Me.ColDesproducto.Frozen = True
        Me.ColDesproducto.HeaderText = "Descripcion"
        Me.ColDesproducto.Name = "ColDesproducto"
        '
        'ColStock
        '
        Me.ColStock.DataPropertyName = "Stock"
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.ColStock.DefaultCellStyle = DataGridViewCellStyle1
        Me.ColStock.Frozen = True
        Me.ColStock.HeaderText = "Stock"
        Me.ColStock.Name = "ColStock"
        '
        'CANTVENTA
        '
        Me.CANTVENTA.DataPropertyName = "CantVentaActual"
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.CANTVENTA.DefaultCellStyle = DataGridViewCellStyle2
        Me.CANTVENTA.Frozen = True
        Me.CANTVENTA.HeaderText = "Cantidad Venta"
        Me.CANTVENTA.Name = "CANTVENTA"
        '
        'CANTVEN_ANTERIO
        '
        Me.CANTVEN_ANTERIO.DataPropertyName = "CantVentaAnterior"
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.CANTVEN_ANTERIO.DefaultCellStyle = DataGridViewCellStyle3
        Me.CANTVEN_ANTERIO.Frozen = True
        Me.CANTVEN_ANTERIO.HeaderText = "Cantidad Anterior"
        Me.CANTVEN_ANTERIO.Name = "CANTVEN_ANTERIO"
        '
        'ColCantidadSugerido
        '
        Me.ColCantidadSugerido.DataPropertyName = "CantidadSugerido"
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.ColCantidadSugerido.DefaultCellStyle = DataGridViewCellStyle4
        Me.ColCantidadSugerido.Frozen = True
        Me.ColCantidadSugerido.HeaderText = "Cantidad Sugerido"
        Me.ColCantidadSugerido.Name = "ColCantidadSugerido"
        '
        'ColCheck
        '
        Me.ColCheck.DataPropertyName = "MarcarProducto"
        Me.ColCheck.Frozen = True
        Me.ColCheck.HeaderText = "Marcar Producto"
        Me.ColCheck.Name = "ColCheck"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(17, 88)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(77, 20)
        Me.TextBox1.TabIndex = 574
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(100, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(266, 23)
        Me.Label2.TabIndex = 575
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Location = New System.Drawing.Point(535, 86)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(75, 23)
        Me.cmdBuscar.TabIndex = 576
        Me.cmdBuscar.Text = "Buscar"
        Me.cmdBuscar.UseVisualStyleBackColor = True
        '
        'cmdAceptar
        '
        Me.cmdAceptar.Location = New System.Drawing.Point(668, 12)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(75, 23)
        Me.cmdAceptar.TabIndex = 577
        Me.cmdAceptar.Text = "Aceptar"
        Me.cmdAceptar.UseVisualStyleBackColor = True
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(668, 41)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancelar.TabIndex = 578
        Me.cmdCancelar.Text = "Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(166, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(303, 23)
        Me.Label3.TabIndex = 579
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(9, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(34, 17)
        Me.RadioButton1.TabIndex = 580
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Si"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(82, 16)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(39, 17)
        Me.RadioButton2.TabIndex = 581
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "No"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Location = New System.Drawing.Point(616, 71)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(127, 39)
        Me.GroupBox1.TabIndex = 582
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Marcar Todos"
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label22.Location = New System.Drawing.Point(254, 68)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(96, 20)
        Me.Label22.TabIndex = 584
        Me.Label22.Text = "Stock"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlatComboBox1
        '
        Me.FlatComboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlatComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlatComboBox1.Location = New System.Drawing.Point(254, 88)
        Me.FlatComboBox1.Name = "FlatComboBox1"
        Me.FlatComboBox1.Size = New System.Drawing.Size(104, 21)
        Me.FlatComboBox1.Sorted = True
        Me.FlatComboBox1.TabIndex = 583
        '
        'lblCarga
        '
        Me.lblCarga.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCarga.BackColor = System.Drawing.Color.Transparent
        Me.lblCarga.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCarga.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCarga.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarga.Location = New System.Drawing.Point(386, 48)
        Me.lblCarga.Name = "lblCarga"
        Me.lblCarga.Size = New System.Drawing.Size(240, 20)
        Me.lblCarga.TabIndex = 585
        Me.lblCarga.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(266, 23)
        Me.Label4.TabIndex = 586
        Me.Label4.Text = "Filtro De Busqueda"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(458, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 23)
        Me.Label5.TabIndex = 588
        Me.Label5.Text = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Visible = False
        '
        'txtCodSucursal
        '
        Me.txtCodSucursal.Location = New System.Drawing.Point(375, 88)
        Me.txtCodSucursal.Name = "txtCodSucursal"
        Me.txtCodSucursal.Size = New System.Drawing.Size(77, 20)
        Me.txtCodSucursal.TabIndex = 587
        Me.txtCodSucursal.Visible = False
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Location = New System.Drawing.Point(373, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 20)
        Me.Label6.TabIndex = 589
        Me.Label6.Text = "Sucursal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label6.Visible = False
        '
        'Productos_SugeridoCompras
        '
        Me.ClientSize = New System.Drawing.Size(790, 452)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCodSucursal)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblCarga)
        Me.Controls.Add(Me.FlatComboBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdAceptar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.dgProdSugeridoCompras)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Productos_SugeridoCompras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.dgProdSugeridoCompras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents dgProdSugeridoCompras As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents colCodProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCodigoBarra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColDesproducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColStock As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CANTVENTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CANTVEN_ANTERIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCantidadSugerido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents FlatComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents lblCarga As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCodSucursal As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
End Namespace
