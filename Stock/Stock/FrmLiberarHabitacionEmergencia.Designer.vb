Imports System.Windows.Forms

Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLiberarHabitacionEmergencia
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
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.dgvHabitaciones = New System.Windows.Forms.DataGridView()
        Me.colHabitacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlSuperior = New System.Windows.Forms.Panel()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.pnlInferior = New System.Windows.Forms.Panel()
        Me.btnActualizar = New System.Windows.Forms.Button()
        Me.btnLiberar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.pnlPrincipal.SuspendLayout()
        CType(Me.dgvHabitaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSuperior.SuspendLayout()
        Me.pnlInferior.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.pnlPrincipal.Controls.Add(Me.dgvHabitaciones)
        Me.pnlPrincipal.Controls.Add(Me.pnlSuperior)
        Me.pnlPrincipal.Controls.Add(Me.pnlInferior)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Padding = New System.Windows.Forms.Padding(14)
        Me.pnlPrincipal.Size = New System.Drawing.Size(780, 500)
        Me.pnlPrincipal.TabIndex = 0
        '
        'dgvHabitaciones
        '
        Me.dgvHabitaciones.AllowUserToAddRows = False
        Me.dgvHabitaciones.AllowUserToDeleteRows = False
        Me.dgvHabitaciones.AllowUserToResizeRows = False
        Me.dgvHabitaciones.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvHabitaciones.BackgroundColor = System.Drawing.Color.White
        Me.dgvHabitaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(243, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(243, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHabitaciones.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvHabitaciones.ColumnHeadersHeight = 38
        Me.dgvHabitaciones.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHabitacion, Me.colTipo})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHabitaciones.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvHabitaciones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvHabitaciones.EnableHeadersVisualStyles = False
        Me.dgvHabitaciones.Location = New System.Drawing.Point(14, 112)
        Me.dgvHabitaciones.MultiSelect = False
        Me.dgvHabitaciones.Name = "dgvHabitaciones"
        Me.dgvHabitaciones.ReadOnly = True
        Me.dgvHabitaciones.RowHeadersVisible = False
        Me.dgvHabitaciones.RowTemplate.Height = 34
        Me.dgvHabitaciones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHabitaciones.Size = New System.Drawing.Size(752, 248)
        Me.dgvHabitaciones.TabIndex = 1
        '
        'colHabitacion
        '
        Me.colHabitacion.DataPropertyName = "NUMHABITACION"
        Me.colHabitacion.FillWeight = 35.0!
        Me.colHabitacion.HeaderText = "Habitación"
        Me.colHabitacion.Name = "colHabitacion"
        Me.colHabitacion.ReadOnly = True
        '
        'colTipo
        '
        Me.colTipo.DataPropertyName = "DESTIPOHABITACION"
        Me.colTipo.FillWeight = 65.0!
        Me.colTipo.HeaderText = "Tipo de Habitación"
        Me.colTipo.Name = "colTipo"
        Me.colTipo.ReadOnly = True
        '
        'pnlSuperior
        '
        Me.pnlSuperior.BackColor = System.Drawing.Color.White
        Me.pnlSuperior.Controls.Add(Me.lblCantidad)
        Me.pnlSuperior.Controls.Add(Me.lblDescripcion)
        Me.pnlSuperior.Controls.Add(Me.lblTitulo)
        Me.pnlSuperior.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSuperior.Location = New System.Drawing.Point(14, 14)
        Me.pnlSuperior.Name = "pnlSuperior"
        Me.pnlSuperior.Padding = New System.Windows.Forms.Padding(12)
        Me.pnlSuperior.Size = New System.Drawing.Size(752, 98)
        Me.pnlSuperior.TabIndex = 0
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblCantidad.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.lblCantidad.Location = New System.Drawing.Point(15, 68)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(220, 17)
        Me.lblCantidad.TabIndex = 2
        Me.lblCantidad.Text = "Habitaciones pendientes de liberar: 0"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblDescripcion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(82, Byte), Integer))
        Me.lblDescripcion.Location = New System.Drawing.Point(15, 43)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(698, 17)
        Me.lblDescripcion.TabIndex = 1
        Me.lblDescripcion.Text = "Uso de emergencia: finaliza la limpieza y libera la habitación cuando la aplicaci" & _
    "ón Mobile no esté disponible."
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblTitulo.Location = New System.Drawing.Point(12, 10)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(325, 28)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Liberación Manual de Habitación"
        '
        'pnlInferior
        '
        Me.pnlInferior.BackColor = System.Drawing.Color.White
        Me.pnlInferior.Controls.Add(Me.btnActualizar)
        Me.pnlInferior.Controls.Add(Me.btnLiberar)
        Me.pnlInferior.Controls.Add(Me.btnCerrar)
        Me.pnlInferior.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlInferior.Location = New System.Drawing.Point(14, 360)
        Me.pnlInferior.Name = "pnlInferior"
        Me.pnlInferior.Padding = New System.Windows.Forms.Padding(12)
        Me.pnlInferior.Size = New System.Drawing.Size(752, 126)
        Me.pnlInferior.TabIndex = 2
        '
        'btnActualizar
        '
        Me.btnActualizar.BackColor = System.Drawing.Color.White
        Me.btnActualizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnActualizar.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnActualizar.Location = New System.Drawing.Point(15, 72)
        Me.btnActualizar.Name = "btnActualizar"
        Me.btnActualizar.Size = New System.Drawing.Size(130, 38)
        Me.btnActualizar.TabIndex = 2
        Me.btnActualizar.Text = "ACTUALIZAR"
        Me.btnActualizar.UseVisualStyleBackColor = False
        '
        'btnLiberar
        '
        Me.btnLiberar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLiberar.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnLiberar.FlatAppearance.BorderSize = 0
        Me.btnLiberar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLiberar.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnLiberar.ForeColor = System.Drawing.Color.White
        Me.btnLiberar.Location = New System.Drawing.Point(457, 72)
        Me.btnLiberar.Name = "btnLiberar"
        Me.btnLiberar.Size = New System.Drawing.Size(150, 38)
        Me.btnLiberar.TabIndex = 3
        Me.btnLiberar.Text = "LIBERAR HABITACIÓN"
        Me.btnLiberar.UseVisualStyleBackColor = False
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.BackColor = System.Drawing.Color.White
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerrar.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnCerrar.Location = New System.Drawing.Point(617, 72)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(120, 38)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "CERRAR"
        Me.btnCerrar.UseVisualStyleBackColor = False
        '
        'FrmLiberarHabitacionEmergencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(780, 500)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.MinimumSize = New System.Drawing.Size(760, 520)
        Me.Name = "FrmLiberarHabitacionEmergencia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Liberación Manual de Habitación"
        Me.pnlPrincipal.ResumeLayout(False)
        CType(Me.dgvHabitaciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSuperior.ResumeLayout(False)
        Me.pnlSuperior.PerformLayout()
        Me.pnlInferior.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPrincipal As Panel
    Friend WithEvents dgvHabitaciones As DataGridView
    Friend WithEvents colHabitacion As DataGridViewTextBoxColumn
    Friend WithEvents colTipo As DataGridViewTextBoxColumn
    Friend WithEvents pnlSuperior As Panel
    Friend WithEvents lblTitulo As Label
    Friend WithEvents lblDescripcion As Label
    Friend WithEvents lblCantidad As Label
    Friend WithEvents pnlInferior As Panel
    Friend WithEvents btnActualizar As Button
    Friend WithEvents btnLiberar As Button
    Friend WithEvents btnCerrar As Button
End Class
End Namespace
