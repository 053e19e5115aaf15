Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPedidosPorEnvio
    Inherits MetroFramework.Forms.MetroForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMostrar As MetroFormCustomControls.CustomButton
    Friend WithEvents btnLimpiar As MetroFormCustomControls.CustomButton
    Friend WithEvents Label1 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label2 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label3 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label4 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label5 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label6 As MetroFormCustomControls.CustomControl1
    Friend WithEvents lblTotal As MetroFormCustomControls.CustomControl1
    Friend WithEvents txtVendedor As System.Windows.Forms.TextBox
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents dtpDesdeFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpHastaFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDesdeHora As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpHastaHora As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblVendedor As MetroFormCustomControls.CustomControl1
    Friend WithEvents lblCliente As MetroFormCustomControls.CustomControl1
    Friend WithEvents lblCantidad As MetroFormCustomControls.CustomControl1
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblCliente = New MetroFormCustomControls.CustomControl1()
        Me.lblVendedor = New MetroFormCustomControls.CustomControl1()
        Me.dtpDesdeFecha = New System.Windows.Forms.DateTimePicker()
        Me.txtVendedor = New System.Windows.Forms.TextBox()
        Me.Label1 = New MetroFormCustomControls.CustomControl1()
        Me.Label2 = New MetroFormCustomControls.CustomControl1()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.Label3 = New MetroFormCustomControls.CustomControl1()
        Me.Label4 = New MetroFormCustomControls.CustomControl1()
        Me.dtpHastaFecha = New System.Windows.Forms.DateTimePicker()
        Me.dtpDesdeHora = New System.Windows.Forms.DateTimePicker()
        Me.dtpHastaHora = New System.Windows.Forms.DateTimePicker()
        Me.btnMostrar = New MetroFormCustomControls.CustomButton()
        Me.btnLimpiar = New MetroFormCustomControls.CustomButton()
        Me.Label5 = New MetroFormCustomControls.CustomControl1()
        Me.Label6 = New MetroFormCustomControls.CustomControl1()
        Me.lblCantidad = New MetroFormCustomControls.CustomControl1()
        Me.lblTotal = New MetroFormCustomControls.CustomControl1()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCliente)
        Me.GroupBox1.Controls.Add(Me.lblVendedor)
        Me.GroupBox1.Controls.Add(Me.dtpDesdeFecha)
        Me.GroupBox1.Controls.Add(Me.txtVendedor)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtCliente)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.dtpHastaFecha)
        Me.GroupBox1.Controls.Add(Me.dtpDesdeHora)
        Me.GroupBox1.Controls.Add(Me.dtpHastaHora)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 112)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos de los pedidos"
        '
        'lblCliente
        '
        Me.lblCliente.Location = New System.Drawing.Point(208, 40)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(248, 16)
        Me.lblCliente.TabIndex = 6
        Me.lblCliente.Text = "lblCliente"
        '
        'lblVendedor
        '
        Me.lblVendedor.Location = New System.Drawing.Point(208, 16)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(248, 16)
        Me.lblVendedor.TabIndex = 5
        Me.lblVendedor.Text = "lblVendedor"
        '
        'dtpDesdeFecha
        '
        Me.dtpDesdeFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesdeFecha.Location = New System.Drawing.Point(104, 64)
        Me.dtpDesdeFecha.Name = "dtpDesdeFecha"
        Me.dtpDesdeFecha.Size = New System.Drawing.Size(100, 20)
        Me.dtpDesdeFecha.TabIndex = 2
        '
        'txtVendedor
        '
        Me.txtVendedor.Location = New System.Drawing.Point(104, 16)
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Size = New System.Drawing.Size(100, 20)
        Me.txtVendedor.TabIndex = 0
        Me.txtVendedor.Text = "txtVendedor"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Vendedor"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(104, 40)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(100, 20)
        Me.txtCliente.TabIndex = 1
        Me.txtCliente.Text = "txtCliente"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Fecha desde"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Fecha hasta"
        '
        'dtpHastaFecha
        '
        Me.dtpHastaFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHastaFecha.Location = New System.Drawing.Point(104, 88)
        Me.dtpHastaFecha.Name = "dtpHastaFecha"
        Me.dtpHastaFecha.Size = New System.Drawing.Size(100, 20)
        Me.dtpHastaFecha.TabIndex = 4
        '
        'dtpDesdeHora
        '
        Me.dtpDesdeHora.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpDesdeHora.Location = New System.Drawing.Point(208, 64)
        Me.dtpDesdeHora.Name = "dtpDesdeHora"
        Me.dtpDesdeHora.Size = New System.Drawing.Size(72, 20)
        Me.dtpDesdeHora.TabIndex = 3
        '
        'dtpHastaHora
        '
        Me.dtpHastaHora.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpHastaHora.Location = New System.Drawing.Point(208, 88)
        Me.dtpHastaHora.Name = "dtpHastaHora"
        Me.dtpHastaHora.Size = New System.Drawing.Size(72, 20)
        Me.dtpHastaHora.TabIndex = 5
        '
        'btnMostrar
        '
        Me.btnMostrar.Location = New System.Drawing.Point(498, 33)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(75, 23)
        Me.btnMostrar.TabIndex = 1
        Me.btnMostrar.Text = "Mostrar"
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(498, 65)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(75, 23)
        Me.btnLimpiar.TabIndex = 2
        Me.btnLimpiar.Text = "Limpiar"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Cantidad Pedidos:"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(208, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Total Pedidos:"
        '
        'lblCantidad
        '
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(128, 128)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(72, 16)
        Me.lblCantidad.TabIndex = 4
        Me.lblCantidad.Text = "lblCantidad"
        Me.lblCantidad.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(328, 128)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(72, 16)
        Me.lblTotal.TabIndex = 5
        Me.lblTotal.Text = "lblTotal"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmPedidosPorEnvio
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(578, 155)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.lblCantidad)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnMostrar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.Label5)
        Me.DisplayHeader = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPedidosPorEnvio"
        Me.Padding = New System.Windows.Forms.Padding(20, 30, 20, 20)
        Me.Text = "Reporte de pedidos ingresados por Melvinex Móvil: por envío"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
