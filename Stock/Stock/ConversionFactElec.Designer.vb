Namespace stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConversionFactElec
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConversionFactElec))
        Me.DGVRem = New System.Windows.Forms.DataGridView()
        Me.FacNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoCompro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Monto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Convertir = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CodVenta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDesde = New System.Windows.Forms.TextBox()
        Me.TxtHasta = New System.Windows.Forms.TextBox()
        Me.BtnConvertir = New System.Windows.Forms.Button()
        Me.TxtCargar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDesdeCliente = New System.Windows.Forms.TextBox()
        Me.txtHastaCliente = New System.Windows.Forms.TextBox()
        Me.txtDesdeVendedor = New System.Windows.Forms.TextBox()
        Me.txtHastaVendedor = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPuntoExpedicion = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ChbMarcar = New System.Windows.Forms.CheckBox()
        Me.lblDesdeCliente = New System.Windows.Forms.Label()
        Me.lblHastaCliente = New System.Windows.Forms.Label()
        Me.lblDesdeVendedor = New System.Windows.Forms.Label()
        Me.lblHastaVendedor = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        CType(Me.DGVRem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVRem
        '
        Me.DGVRem.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DGVRem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVRem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FacNum, Me.TipoCompro, Me.Fecha, Me.Cliente, Me.Monto, Me.Convertir, Me.CodVenta})
        Me.DGVRem.Location = New System.Drawing.Point(12, 181)
        Me.DGVRem.Name = "DGVRem"
        Me.DGVRem.Size = New System.Drawing.Size(784, 324)
        Me.DGVRem.TabIndex = 0
        '
        'FacNum
        '
        Me.FacNum.DataPropertyName = "NumVenta"
        Me.FacNum.FillWeight = 130.0!
        Me.FacNum.HeaderText = "Comprobante Nº"
        Me.FacNum.Name = "FacNum"
        Me.FacNum.ReadOnly = True
        Me.FacNum.Width = 130
        '
        'TipoCompro
        '
        Me.TipoCompro.DataPropertyName = "NumCompro"
        Me.TipoCompro.FillWeight = 150.0!
        Me.TipoCompro.HeaderText = "Tipo Comprobante"
        Me.TipoCompro.Name = "TipoCompro"
        Me.TipoCompro.ReadOnly = True
        Me.TipoCompro.Width = 80
        '
        'Fecha
        '
        Me.Fecha.DataPropertyName = "FechaVenta"
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.Name = "Fecha"
        Me.Fecha.ReadOnly = True
        '
        'Cliente
        '
        Me.Cliente.DataPropertyName = "Cliente"
        Me.Cliente.HeaderText = "Cliente"
        Me.Cliente.Name = "Cliente"
        Me.Cliente.ReadOnly = True
        Me.Cliente.Width = 250
        '
        'Monto
        '
        Me.Monto.DataPropertyName = "Monto"
        DataGridViewCellStyle1.Format = "N0"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.Monto.DefaultCellStyle = DataGridViewCellStyle1
        Me.Monto.HeaderText = "Monto"
        Me.Monto.Name = "Monto"
        Me.Monto.ReadOnly = True
        '
        'Convertir
        '
        Me.Convertir.DataPropertyName = "Convertir"
        Me.Convertir.FalseValue = "0"
        Me.Convertir.HeaderText = "Convertir"
        Me.Convertir.Name = "Convertir"
        Me.Convertir.TrueValue = "1"
        Me.Convertir.Width = 60
        '
        'CodVenta
        '
        Me.CodVenta.DataPropertyName = "Codventa"
        Me.CodVenta.HeaderText = "CodVenta"
        Me.CodVenta.Name = "CodVenta"
        Me.CodVenta.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Desde Fecha"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Hasta Fecha"
        '
        'TxtDesde
        '
        Me.TxtDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDesde.Location = New System.Drawing.Point(100, 15)
        Me.TxtDesde.Name = "TxtDesde"
        Me.TxtDesde.Size = New System.Drawing.Size(100, 20)
        Me.TxtDesde.TabIndex = 0
        '
        'TxtHasta
        '
        Me.TxtHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtHasta.Location = New System.Drawing.Point(100, 40)
        Me.TxtHasta.Name = "TxtHasta"
        Me.TxtHasta.Size = New System.Drawing.Size(100, 20)
        Me.TxtHasta.TabIndex = 4
        '
        'BtnConvertir
        '
        Me.BtnConvertir.Image = CType(resources.GetObject("BtnConvertir.Image"), System.Drawing.Image)
        Me.BtnConvertir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnConvertir.Location = New System.Drawing.Point(652, 526)
        Me.BtnConvertir.Name = "BtnConvertir"
        Me.BtnConvertir.Size = New System.Drawing.Size(124, 34)
        Me.BtnConvertir.TabIndex = 5
        Me.BtnConvertir.Text = "Convertir "
        Me.BtnConvertir.UseVisualStyleBackColor = True
        '
        'TxtCargar
        '
        Me.TxtCargar.Image = CType(resources.GetObject("TxtCargar.Image"), System.Drawing.Image)
        Me.TxtCargar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TxtCargar.Location = New System.Drawing.Point(609, 86)
        Me.TxtCargar.Name = "TxtCargar"
        Me.TxtCargar.Size = New System.Drawing.Size(167, 35)
        Me.TxtCargar.TabIndex = 6
        Me.TxtCargar.Text = "Cargar Comprobantes"
        Me.TxtCargar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Desde Cliente"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Hasta Cliente"
        '
        'txtDesdeCliente
        '
        Me.txtDesdeCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeCliente.Location = New System.Drawing.Point(100, 70)
        Me.txtDesdeCliente.Name = "txtDesdeCliente"
        Me.txtDesdeCliente.Size = New System.Drawing.Size(100, 20)
        Me.txtDesdeCliente.TabIndex = 9
        '
        'txtHastaCliente
        '
        Me.txtHastaCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaCliente.Location = New System.Drawing.Point(100, 95)
        Me.txtHastaCliente.Name = "txtHastaCliente"
        Me.txtHastaCliente.Size = New System.Drawing.Size(100, 20)
        Me.txtHastaCliente.TabIndex = 10
        '
        'txtDesdeVendedor
        '
        Me.txtDesdeVendedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeVendedor.Location = New System.Drawing.Point(100, 125)
        Me.txtDesdeVendedor.Name = "txtDesdeVendedor"
        Me.txtDesdeVendedor.Size = New System.Drawing.Size(100, 20)
        Me.txtDesdeVendedor.TabIndex = 11
        '
        'txtHastaVendedor
        '
        Me.txtHastaVendedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaVendedor.Location = New System.Drawing.Point(100, 150)
        Me.txtHastaVendedor.Name = "txtHastaVendedor"
        Me.txtHastaVendedor.Size = New System.Drawing.Size(100, 20)
        Me.txtHastaVendedor.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Desde Vendedor"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Hasta Vendedor"
        '
        'txtPuntoExpedicion
        '
        Me.txtPuntoExpedicion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPuntoExpedicion.Location = New System.Drawing.Point(336, 16)
        Me.txtPuntoExpedicion.Name = "txtPuntoExpedicion"
        Me.txtPuntoExpedicion.Size = New System.Drawing.Size(100, 20)
        Me.txtPuntoExpedicion.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(225, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(105, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Punto de Expedición"
        '
        'ChbMarcar
        '
        Me.ChbMarcar.AutoSize = True
        Me.ChbMarcar.Location = New System.Drawing.Point(704, 161)
        Me.ChbMarcar.Name = "ChbMarcar"
        Me.ChbMarcar.Size = New System.Drawing.Size(92, 17)
        Me.ChbMarcar.TabIndex = 17
        Me.ChbMarcar.Text = "Marcar Todos"
        Me.ChbMarcar.UseVisualStyleBackColor = True
        '
        'lblDesdeCliente
        '
        Me.lblDesdeCliente.AutoSize = True
        Me.lblDesdeCliente.Location = New System.Drawing.Point(207, 74)
        Me.lblDesdeCliente.Name = "lblDesdeCliente"
        Me.lblDesdeCliente.Size = New System.Drawing.Size(80, 13)
        Me.lblDesdeCliente.TabIndex = 18
        Me.lblDesdeCliente.Text = "lblDesdeCliente"
        '
        'lblHastaCliente
        '
        Me.lblHastaCliente.AutoSize = True
        Me.lblHastaCliente.Location = New System.Drawing.Point(207, 98)
        Me.lblHastaCliente.Name = "lblHastaCliente"
        Me.lblHastaCliente.Size = New System.Drawing.Size(77, 13)
        Me.lblHastaCliente.TabIndex = 19
        Me.lblHastaCliente.Text = "lblHastaCliente"
        '
        'lblDesdeVendedor
        '
        Me.lblDesdeVendedor.AutoSize = True
        Me.lblDesdeVendedor.Location = New System.Drawing.Point(207, 130)
        Me.lblDesdeVendedor.Name = "lblDesdeVendedor"
        Me.lblDesdeVendedor.Size = New System.Drawing.Size(94, 13)
        Me.lblDesdeVendedor.TabIndex = 20
        Me.lblDesdeVendedor.Text = "lblDesdeVendedor"
        '
        'lblHastaVendedor
        '
        Me.lblHastaVendedor.AutoSize = True
        Me.lblHastaVendedor.Location = New System.Drawing.Point(207, 154)
        Me.lblHastaVendedor.Name = "lblHastaVendedor"
        Me.lblHastaVendedor.Size = New System.Drawing.Size(91, 13)
        Me.lblHastaVendedor.TabIndex = 21
        Me.lblHastaVendedor.Text = "lblHastaVendedor"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(52, 526)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(561, 23)
        Me.ProgressBar1.TabIndex = 22
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(32, 574)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Facturas seleccionadas: "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(86, 601)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Monto Total:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(163, 573)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 16)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Label10"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(163, 600)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 16)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Label11"
        '
        'ConversionFactElec
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(834, 635)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblHastaVendedor)
        Me.Controls.Add(Me.lblDesdeVendedor)
        Me.Controls.Add(Me.lblHastaCliente)
        Me.Controls.Add(Me.lblDesdeCliente)
        Me.Controls.Add(Me.ChbMarcar)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtPuntoExpedicion)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtHastaVendedor)
        Me.Controls.Add(Me.txtDesdeVendedor)
        Me.Controls.Add(Me.txtHastaCliente)
        Me.Controls.Add(Me.txtDesdeCliente)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtCargar)
        Me.Controls.Add(Me.BtnConvertir)
        Me.Controls.Add(Me.TxtHasta)
        Me.Controls.Add(Me.TxtDesde)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DGVRem)
        Me.Name = "ConversionFactElec"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conversión a Factura Electrónica"
        CType(Me.DGVRem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGVRem As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtDesde As System.Windows.Forms.TextBox
    Friend WithEvents TxtHasta As System.Windows.Forms.TextBox
    Friend WithEvents BtnConvertir As System.Windows.Forms.Button
    Friend WithEvents TxtCargar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDesdeCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtHastaCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtDesdeVendedor As System.Windows.Forms.TextBox
    Friend WithEvents txtHastaVendedor As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPuntoExpedicion As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ChbMarcar As System.Windows.Forms.CheckBox
    Friend WithEvents lblDesdeCliente As System.Windows.Forms.Label
    Friend WithEvents lblHastaCliente As System.Windows.Forms.Label
    Friend WithEvents lblDesdeVendedor As System.Windows.Forms.Label
    Friend WithEvents lblHastaVendedor As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents FacNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoCompro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Monto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Convertir As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CodVenta As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
