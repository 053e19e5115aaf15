Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPendientesDeEnvio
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPendientesDeEnvio))
        Me.dgPendientes = New System.Windows.Forms.DataGridView()
        Me.TIPOMOVIMIENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FECHA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NUMERO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RECEPTOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DESCRIPCION_RESULTADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgPendientes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgPendientes
        '
        Me.dgPendientes.AllowUserToAddRows = False
        Me.dgPendientes.AllowUserToDeleteRows = False
        Me.dgPendientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPendientes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TIPOMOVIMIENTO, Me.FECHA, Me.NUMERO, Me.RECEPTOR, Me.DESCRIPCION_RESULTADO})
        Me.dgPendientes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPendientes.Location = New System.Drawing.Point(15, 30)
        Me.dgPendientes.Name = "dgPendientes"
        Me.dgPendientes.Size = New System.Drawing.Size(671, 376)
        Me.dgPendientes.TabIndex = 0
        '
        'TIPOMOVIMIENTO
        '
        Me.TIPOMOVIMIENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.TIPOMOVIMIENTO.DataPropertyName = "TIPOMOVIMIENTO"
        Me.TIPOMOVIMIENTO.HeaderText = "Comprobante"
        Me.TIPOMOVIMIENTO.Name = "TIPOMOVIMIENTO"
        Me.TIPOMOVIMIENTO.ReadOnly = True
        Me.TIPOMOVIMIENTO.Width = 95
        '
        'FECHA
        '
        Me.FECHA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FECHA.DataPropertyName = "FECHA"
        Me.FECHA.HeaderText = "Fecha"
        Me.FECHA.Name = "FECHA"
        Me.FECHA.ReadOnly = True
        Me.FECHA.Width = 62
        '
        'NUMERO
        '
        Me.NUMERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.NUMERO.DataPropertyName = "NUMERO"
        Me.NUMERO.HeaderText = "Numero"
        Me.NUMERO.Name = "NUMERO"
        Me.NUMERO.ReadOnly = True
        Me.NUMERO.Width = 69
        '
        'RECEPTOR
        '
        Me.RECEPTOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.RECEPTOR.DataPropertyName = "RECEPTOR"
        Me.RECEPTOR.HeaderText = "Receptor"
        Me.RECEPTOR.Name = "RECEPTOR"
        Me.RECEPTOR.ReadOnly = True
        Me.RECEPTOR.Width = 76
        '
        'DESCRIPCION_RESULTADO
        '
        Me.DESCRIPCION_RESULTADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DESCRIPCION_RESULTADO.DataPropertyName = "DESCRIPCION_RESULTADO"
        Me.DESCRIPCION_RESULTADO.HeaderText = "Descripcion"
        Me.DESCRIPCION_RESULTADO.Name = "DESCRIPCION_RESULTADO"
        Me.DESCRIPCION_RESULTADO.ReadOnly = True
        Me.DESCRIPCION_RESULTADO.Width = 88
        '
        'frmPendientesDeEnvio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(701, 421)
        Me.Controls.Add(Me.dgPendientes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPendientesDeEnvio"
        Me.Padding = New System.Windows.Forms.Padding(15, 30, 15, 15)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pendientes De Envios"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        CType(Me.dgPendientes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgPendientes As System.Windows.Forms.DataGridView
    Friend WithEvents TIPOMOVIMIENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FECHA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NUMERO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RECEPTOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DESCRIPCION_RESULTADO As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
