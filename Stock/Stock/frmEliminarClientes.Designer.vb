Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEliminarClientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdReporte As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents txtHastaFecha As Fecha.Fecha
    Friend WithEvents txtDesdeFecha As Fecha.Fecha
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents gbxTipo As System.Windows.Forms.GroupBox
    Friend WithEvents rbSinMovimientos As System.Windows.Forms.RadioButton
    Friend WithEvents rbSinMovimientosNiMaquinas As System.Windows.Forms.RadioButton
    Friend WithEvents rbSinMovimientosConMaquinas As System.Windows.Forms.RadioButton
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents txtDesdeCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtHastaCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDesdeCliente As System.Windows.Forms.Label
    Friend WithEvents lblHastaCliente As System.Windows.Forms.Label
    Friend WithEvents cmdProcesar As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.cmdReporte = New System.Windows.Forms.Button()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.cmdProcesar = New System.Windows.Forms.Button()
        Me.txtHastaFecha = New Fecha.Fecha()
        Me.txtDesdeFecha = New Fecha.Fecha()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gbxTipo = New System.Windows.Forms.GroupBox()
        Me.rbSinMovimientos = New System.Windows.Forms.RadioButton()
        Me.rbSinMovimientosNiMaquinas = New System.Windows.Forms.RadioButton()
        Me.rbSinMovimientosConMaquinas = New System.Windows.Forms.RadioButton()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.txtDesdeCliente = New System.Windows.Forms.TextBox()
        Me.txtHastaCliente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDesdeCliente = New System.Windows.Forms.Label()
        Me.lblHastaCliente = New System.Windows.Forms.Label()
        Me.gbxTipo.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdReporte
        '
        Me.cmdReporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReporte.BackColor = System.Drawing.Color.Transparent
        Me.cmdReporte.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdReporte.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReporte.Location = New System.Drawing.Point(533, 4)
        Me.cmdReporte.Name = "cmdReporte"
        Me.cmdReporte.Size = New System.Drawing.Size(138, 23)
        Me.cmdReporte.TabIndex = 2
        Me.cmdReporte.Text = "&Reporte de Clientes"
        Me.cmdReporte.UseVisualStyleBackColor = False
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(533, 28)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(138, 23)
        Me.cmdLimpiar.TabIndex = 3
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'cmdProcesar
        '
        Me.cmdProcesar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProcesar.BackColor = System.Drawing.Color.Transparent
        Me.cmdProcesar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdProcesar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdProcesar.Location = New System.Drawing.Point(12, 248)
        Me.cmdProcesar.Name = "cmdProcesar"
        Me.cmdProcesar.Size = New System.Drawing.Size(659, 23)
        Me.cmdProcesar.TabIndex = 4
        Me.cmdProcesar.Text = "&Procesar"
        Me.cmdProcesar.UseVisualStyleBackColor = False
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaFecha.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtHastaFecha.Location = New System.Drawing.Point(173, 36)
        Me.txtHastaFecha.MaxLength = 10
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(100, 20)
        Me.txtHastaFecha.TabIndex = 232
        Me.txtHastaFecha.Text = "txtHastaFecha"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeFecha.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDesdeFecha.Location = New System.Drawing.Point(173, 12)
        Me.txtDesdeFecha.MaxLength = 10
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(100, 20)
        Me.txtDesdeFecha.TabIndex = 231
        Me.txtDesdeFecha.Text = "txtDesdeFecha"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label23.Location = New System.Drawing.Point(13, 36)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(152, 20)
        Me.Label23.TabIndex = 234
        Me.Label23.Text = "Hasta Fecha"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.Location = New System.Drawing.Point(5, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 20)
        Me.Label5.TabIndex = 233
        Me.Label5.Text = "Desde Fecha"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbxTipo
        '
        Me.gbxTipo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxTipo.BackColor = System.Drawing.Color.Transparent
        Me.gbxTipo.Controls.Add(Me.rbSinMovimientos)
        Me.gbxTipo.Controls.Add(Me.rbSinMovimientosNiMaquinas)
        Me.gbxTipo.Controls.Add(Me.rbSinMovimientosConMaquinas)
        Me.gbxTipo.Location = New System.Drawing.Point(173, 111)
        Me.gbxTipo.Name = "gbxTipo"
        Me.gbxTipo.Size = New System.Drawing.Size(240, 100)
        Me.gbxTipo.TabIndex = 247
        Me.gbxTipo.TabStop = False
        Me.gbxTipo.Text = "Condicion"
        '
        'rbSinMovimientos
        '
        Me.rbSinMovimientos.AutoSize = True
        Me.rbSinMovimientos.BackColor = System.Drawing.Color.Transparent
        Me.rbSinMovimientos.Location = New System.Drawing.Point(16, 73)
        Me.rbSinMovimientos.Name = "rbSinMovimientos"
        Me.rbSinMovimientos.Size = New System.Drawing.Size(102, 17)
        Me.rbSinMovimientos.TabIndex = 2
        Me.rbSinMovimientos.TabStop = True
        Me.rbSinMovimientos.Text = "Sin Movimientos"
        Me.rbSinMovimientos.UseVisualStyleBackColor = False
        '
        'rbSinMovimientosNiMaquinas
        '
        Me.rbSinMovimientosNiMaquinas.AutoSize = True
        Me.rbSinMovimientosNiMaquinas.BackColor = System.Drawing.Color.Transparent
        Me.rbSinMovimientosNiMaquinas.Location = New System.Drawing.Point(16, 50)
        Me.rbSinMovimientosNiMaquinas.Name = "rbSinMovimientosNiMaquinas"
        Me.rbSinMovimientosNiMaquinas.Size = New System.Drawing.Size(164, 17)
        Me.rbSinMovimientosNiMaquinas.TabIndex = 1
        Me.rbSinMovimientosNiMaquinas.TabStop = True
        Me.rbSinMovimientosNiMaquinas.Text = "Sin Movimientos Ni Maquinas"
        Me.rbSinMovimientosNiMaquinas.UseVisualStyleBackColor = False
        '
        'rbSinMovimientosConMaquinas
        '
        Me.rbSinMovimientosConMaquinas.AutoSize = True
        Me.rbSinMovimientosConMaquinas.BackColor = System.Drawing.Color.Transparent
        Me.rbSinMovimientosConMaquinas.Location = New System.Drawing.Point(16, 27)
        Me.rbSinMovimientosConMaquinas.Name = "rbSinMovimientosConMaquinas"
        Me.rbSinMovimientosConMaquinas.Size = New System.Drawing.Size(173, 17)
        Me.rbSinMovimientosConMaquinas.TabIndex = 0
        Me.rbSinMovimientosConMaquinas.TabStop = True
        Me.rbSinMovimientosConMaquinas.Text = "Sin Movimientos Con Maquinas"
        Me.rbSinMovimientosConMaquinas.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 220)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(659, 23)
        Me.ProgressBar1.TabIndex = 3
        Me.ProgressBar1.Visible = False
        '
        'txtDesdeCliente
        '
        Me.txtDesdeCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeCliente.Location = New System.Drawing.Point(173, 62)
        Me.txtDesdeCliente.Name = "txtDesdeCliente"
        Me.txtDesdeCliente.Size = New System.Drawing.Size(100, 20)
        Me.txtDesdeCliente.TabIndex = 248
        Me.txtDesdeCliente.Text = "txtDesdeCliente"
        '
        'txtHastaCliente
        '
        Me.txtHastaCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaCliente.Location = New System.Drawing.Point(173, 88)
        Me.txtHastaCliente.Name = "txtHastaCliente"
        Me.txtHastaCliente.Size = New System.Drawing.Size(100, 20)
        Me.txtHastaCliente.TabIndex = 249
        Me.txtHastaCliente.Text = "txtHastaCliente"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(13, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 20)
        Me.Label1.TabIndex = 250
        Me.Label1.Text = "Desde Cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Location = New System.Drawing.Point(13, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 20)
        Me.Label2.TabIndex = 251
        Me.Label2.Text = "Hasta Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDesdeCliente
        '
        Me.lblDesdeCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblDesdeCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDesdeCliente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDesdeCliente.Location = New System.Drawing.Point(279, 64)
        Me.lblDesdeCliente.Name = "lblDesdeCliente"
        Me.lblDesdeCliente.Size = New System.Drawing.Size(392, 20)
        Me.lblDesdeCliente.TabIndex = 252
        Me.lblDesdeCliente.Text = "lblDesdeCliente"
        Me.lblDesdeCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHastaCliente
        '
        Me.lblHastaCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblHastaCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHastaCliente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblHastaCliente.Location = New System.Drawing.Point(279, 88)
        Me.lblHastaCliente.Name = "lblHastaCliente"
        Me.lblHastaCliente.Size = New System.Drawing.Size(392, 20)
        Me.lblHastaCliente.TabIndex = 253
        Me.lblHastaCliente.Text = "lblHastaCliente"
        Me.lblHastaCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmEliminarClientes
        '
        Me.ClientSize = New System.Drawing.Size(683, 277)
        Me.Controls.Add(Me.lblHastaCliente)
        Me.Controls.Add(Me.lblDesdeCliente)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtHastaCliente)
        Me.Controls.Add(Me.txtDesdeCliente)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.gbxTipo)
        Me.Controls.Add(Me.txtHastaFecha)
        Me.Controls.Add(Me.txtDesdeFecha)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdProcesar)
        Me.Controls.Add(Me.cmdReporte)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Name = "frmEliminarClientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Eliminacion De Clientes"
        Me.gbxTipo.ResumeLayout(False)
        Me.gbxTipo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
End Namespace
