Namespace Stock
Partial Class StockEnFalta
    Inherits MetroFramework.Forms.MetroForm

    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGproducto = New System.Windows.Forms.DataGridView()
        Me.Agregar = New System.Windows.Forms.Button()
        Me.Eliminar = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.multiple = New System.Windows.Forms.CheckBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        CType(Me.DGproducto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGproducto
        '
        Me.DGproducto.AllowUserToAddRows = False
        Me.DGproducto.AllowUserToDeleteRows = False
        Me.DGproducto.AllowUserToOrderColumns = True
        Me.DGproducto.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.DGproducto.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGproducto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGproducto.Location = New System.Drawing.Point(12, 97)
        Me.DGproducto.Name = "DGproducto"
        Me.DGproducto.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGproducto.Size = New System.Drawing.Size(698, 442)
        Me.DGproducto.TabIndex = 0
        '
        'Agregar
        '
        Me.Agregar.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Agregar.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.Agregar.Location = New System.Drawing.Point(374, 28)
        Me.Agregar.Name = "Agregar"
        Me.Agregar.Size = New System.Drawing.Size(130, 24)
        Me.Agregar.TabIndex = 1
        Me.Agregar.Text = "Agregar a la lista"
        Me.Agregar.UseVisualStyleBackColor = False
        '
        'Eliminar
        '
        Me.Eliminar.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Eliminar.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.Eliminar.Location = New System.Drawing.Point(374, 58)
        Me.Eliminar.Name = "Eliminar"
        Me.Eliminar.Size = New System.Drawing.Size(130, 24)
        Me.Eliminar.TabIndex = 2
        Me.Eliminar.Text = "Eliminar de la lista"
        Me.Eliminar.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(29, 41)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(195, 20)
        Me.TextBox1.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Agregar Producto a la lista"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Gray
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(683, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(76, 33)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'multiple
        '
        Me.multiple.AutoSize = True
        Me.multiple.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.multiple.Location = New System.Drawing.Point(29, 67)
        Me.multiple.Name = "multiple"
        Me.multiple.Size = New System.Drawing.Size(59, 17)
        Me.multiple.TabIndex = 6
        Me.multiple.Text = "Multiple"
        Me.multiple.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.LightGray
        Me.btnRefresh.Location = New System.Drawing.Point(718, 324)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(70, 37)
        Me.btnRefresh.TabIndex = 7
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.LightGray
        Me.Button2.Location = New System.Drawing.Point(718, 238)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(70, 37)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Marcar Todo"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.LightGray
        Me.Button3.Location = New System.Drawing.Point(718, 281)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(70, 37)
        Me.Button3.TabIndex = 9
        Me.Button3.Text = "Desmarcar Todo"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'StockEnFalta
        '
        Me.ClientSize = New System.Drawing.Size(799, 551)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.multiple)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Eliminar)
        Me.Controls.Add(Me.Agregar)
        Me.Controls.Add(Me.DGproducto)
        Me.Name = "StockEnFalta"
        CType(Me.DGproducto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Agregar As Button
    Friend WithEvents Eliminar As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label1 As Label
    Private WithEvents DGproducto As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents multiple As CheckBox
    Friend WithEvents btnRefresh As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
End Class
End Namespace
