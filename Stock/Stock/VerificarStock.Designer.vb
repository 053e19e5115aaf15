Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VerificarStock
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VerificarStock))
        Me.dgCantStock = New System.Windows.Forms.DataGridView()
        Me.CodSuc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DesSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoBarra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DesProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CantStock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Marca = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dgCantStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgCantStock
        '
        Me.dgCantStock.AllowUserToAddRows = False
        Me.dgCantStock.AllowUserToDeleteRows = False
        Me.dgCantStock.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCantStock.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodSuc, Me.DesSucursal, Me.CodProducto, Me.CodigoBarra, Me.DesProducto, Me.CantStock, Me.Marca})
        Me.dgCantStock.Location = New System.Drawing.Point(10, 12)
        Me.dgCantStock.Name = "dgCantStock"
        Me.dgCantStock.Size = New System.Drawing.Size(548, 101)
        Me.dgCantStock.TabIndex = 0
        '
        'CodSuc
        '
        Me.CodSuc.DataPropertyName = "CodSucursal"
        Me.CodSuc.HeaderText = "CodSuc"
        Me.CodSuc.Name = "CodSuc"
        Me.CodSuc.Visible = False
        '
        'DesSucursal
        '
        Me.DesSucursal.DataPropertyName = "DesSucursal"
        Me.DesSucursal.HeaderText = "Sucursal"
        Me.DesSucursal.Name = "DesSucursal"
        '
        'CodProducto
        '
        Me.CodProducto.DataPropertyName = "CodProducto"
        Me.CodProducto.HeaderText = "CodProducto"
        Me.CodProducto.Name = "CodProducto"
        Me.CodProducto.Visible = False
        '
        'CodigoBarra
        '
        Me.CodigoBarra.DataPropertyName = "CodigoBarra"
        Me.CodigoBarra.HeaderText = "Codigo Barra"
        Me.CodigoBarra.Name = "CodigoBarra"
        '
        'DesProducto
        '
        Me.DesProducto.DataPropertyName = "DesProducto"
        Me.DesProducto.HeaderText = "Desc. Producto"
        Me.DesProducto.Name = "DesProducto"
        '
        'CantStock
        '
        Me.CantStock.DataPropertyName = "CantStock"
        Me.CantStock.HeaderText = "Cantidad Stock"
        Me.CantStock.Name = "CantStock"
        '
        'Marca
        '
        Me.Marca.DataPropertyName = "Marca"
        Me.Marca.FalseValue = "0"
        Me.Marca.HeaderText = "Marca"
        Me.Marca.IndeterminateValue = "0"
        Me.Marca.Name = "Marca"
        Me.Marca.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Marca.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Marca.TrueValue = "1"
        '
        'cmdAceptar
        '
        Me.cmdAceptar.Location = New System.Drawing.Point(483, 119)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(75, 23)
        Me.cmdAceptar.TabIndex = 1
        Me.cmdAceptar.Text = "Aceptar"
        Me.cmdAceptar.UseVisualStyleBackColor = True
        '
        'VerificarStock
        '
        Me.ClientSize = New System.Drawing.Size(569, 146)
        Me.Controls.Add(Me.cmdAceptar)
        Me.Controls.Add(Me.dgCantStock)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VerificarStock"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.dgCantStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgCantStock As System.Windows.Forms.DataGridView
    Friend WithEvents CodSuc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DesSucursal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodigoBarra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DesProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CantStock As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Marca As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
End Namespace
