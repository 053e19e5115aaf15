Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReImpresionComprobantes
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
        Me.pnlTitulo = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.lblSubtitulo = New System.Windows.Forms.Label()
        Me.grpComprobante = New System.Windows.Forms.GroupBox()
        Me.lblComprobanteTexto = New System.Windows.Forms.Label()
        Me.txtComprobante = New System.Windows.Forms.TextBox()
        Me.lblDescripcionComprobante = New System.Windows.Forms.Label()
        Me.lblNumeroTexto = New System.Windows.Forms.Label()
        Me.txtNumeroVenta = New System.Windows.Forms.TextBox()
        Me.lblAyudaComprobante = New System.Windows.Forms.Label()
        Me.lblAyudaNumero = New System.Windows.Forms.Label()
        Me.grpVenta = New System.Windows.Forms.GroupBox()
        Me.lblClienteTexto = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.lblTotalTexto = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.btnReimprimir = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.pnlTitulo.SuspendLayout()
        Me.grpComprobante.SuspendLayout()
        Me.grpVenta.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTitulo
        '
        Me.pnlTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.pnlTitulo.Controls.Add(Me.lblTitulo)
        Me.pnlTitulo.Controls.Add(Me.lblSubtitulo)
        Me.pnlTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitulo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitulo.Name = "pnlTitulo"
        Me.pnlTitulo.Size = New System.Drawing.Size(720, 72)
        Me.pnlTitulo.TabIndex = 0
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitulo.ForeColor = System.Drawing.Color.White
        Me.lblTitulo.Location = New System.Drawing.Point(20, 10)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(302, 28)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Reimpresión de Comprobantes"
        '
        'lblSubtitulo
        '
        Me.lblSubtitulo.AutoSize = True
        Me.lblSubtitulo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblSubtitulo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSubtitulo.Location = New System.Drawing.Point(22, 42)
        Me.lblSubtitulo.Name = "lblSubtitulo"
        Me.lblSubtitulo.Size = New System.Drawing.Size(321, 15)
        Me.lblSubtitulo.TabIndex = 1
        Me.lblSubtitulo.Text = "Seleccione el comprobante y la venta que desea reimprimir."
        '
        'grpComprobante
        '
        Me.grpComprobante.BackColor = System.Drawing.Color.White
        Me.grpComprobante.Controls.Add(Me.lblComprobanteTexto)
        Me.grpComprobante.Controls.Add(Me.txtComprobante)
        Me.grpComprobante.Controls.Add(Me.lblDescripcionComprobante)
        Me.grpComprobante.Controls.Add(Me.lblNumeroTexto)
        Me.grpComprobante.Controls.Add(Me.txtNumeroVenta)
        Me.grpComprobante.Controls.Add(Me.lblAyudaComprobante)
        Me.grpComprobante.Controls.Add(Me.lblAyudaNumero)
        Me.grpComprobante.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpComprobante.Location = New System.Drawing.Point(18, 88)
        Me.grpComprobante.Name = "grpComprobante"
        Me.grpComprobante.Size = New System.Drawing.Size(684, 128)
        Me.grpComprobante.TabIndex = 1
        Me.grpComprobante.TabStop = False
        Me.grpComprobante.Text = "Comprobante"
        '
        'lblComprobanteTexto
        '
        Me.lblComprobanteTexto.AutoSize = True
        Me.lblComprobanteTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblComprobanteTexto.Location = New System.Drawing.Point(20, 32)
        Me.lblComprobanteTexto.Name = "lblComprobanteTexto"
        Me.lblComprobanteTexto.Size = New System.Drawing.Size(96, 17)
        Me.lblComprobanteTexto.TabIndex = 0
        Me.lblComprobanteTexto.Text = "Comprobante:"
        '
        'txtComprobante
        '
        Me.txtComprobante.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtComprobante.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtComprobante.Location = New System.Drawing.Point(125, 28)
        Me.txtComprobante.MaxLength = 10
        Me.txtComprobante.Name = "txtComprobante"
        Me.txtComprobante.Size = New System.Drawing.Size(100, 25)
        Me.txtComprobante.TabIndex = 1
        '
        'lblDescripcionComprobante
        '
        Me.lblDescripcionComprobante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescripcionComprobante.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblDescripcionComprobante.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.lblDescripcionComprobante.Location = New System.Drawing.Point(240, 28)
        Me.lblDescripcionComprobante.Name = "lblDescripcionComprobante"
        Me.lblDescripcionComprobante.Size = New System.Drawing.Size(270, 25)
        Me.lblDescripcionComprobante.TabIndex = 2
        Me.lblDescripcionComprobante.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNumeroTexto
        '
        Me.lblNumeroTexto.AutoSize = True
        Me.lblNumeroTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblNumeroTexto.Location = New System.Drawing.Point(20, 79)
        Me.lblNumeroTexto.Name = "lblNumeroTexto"
        Me.lblNumeroTexto.Size = New System.Drawing.Size(62, 17)
        Me.lblNumeroTexto.TabIndex = 4
        Me.lblNumeroTexto.Text = "Número:"
        '
        'txtNumeroVenta
        '
        Me.txtNumeroVenta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumeroVenta.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtNumeroVenta.Location = New System.Drawing.Point(125, 73)
        Me.txtNumeroVenta.MaxLength = 20
        Me.txtNumeroVenta.Name = "txtNumeroVenta"
        Me.txtNumeroVenta.Size = New System.Drawing.Size(230, 27)
        Me.txtNumeroVenta.TabIndex = 2
        '
        'lblAyudaComprobante
        '
        Me.lblAyudaComprobante.AutoSize = True
        Me.lblAyudaComprobante.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Italic)
        Me.lblAyudaComprobante.ForeColor = System.Drawing.Color.DimGray
        Me.lblAyudaComprobante.Location = New System.Drawing.Point(520, 33)
        Me.lblAyudaComprobante.Name = "lblAyudaComprobante"
        Me.lblAyudaComprobante.Size = New System.Drawing.Size(113, 13)
        Me.lblAyudaComprobante.TabIndex = 3
        Me.lblAyudaComprobante.Text = "Presione * para buscar"
        '
        'lblAyudaNumero
        '
        Me.lblAyudaNumero.AutoSize = True
        Me.lblAyudaNumero.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Italic)
        Me.lblAyudaNumero.ForeColor = System.Drawing.Color.DimGray
        Me.lblAyudaNumero.Location = New System.Drawing.Point(370, 80)
        Me.lblAyudaNumero.Name = "lblAyudaNumero"
        Me.lblAyudaNumero.Size = New System.Drawing.Size(113, 13)
        Me.lblAyudaNumero.TabIndex = 6
        Me.lblAyudaNumero.Text = "Presione * para buscar"
        '
        'grpVenta
        '
        Me.grpVenta.BackColor = System.Drawing.Color.White
        Me.grpVenta.Controls.Add(Me.lblClienteTexto)
        Me.grpVenta.Controls.Add(Me.txtCliente)
        Me.grpVenta.Controls.Add(Me.lblTotalTexto)
        Me.grpVenta.Controls.Add(Me.txtTotal)
        Me.grpVenta.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpVenta.Location = New System.Drawing.Point(18, 228)
        Me.grpVenta.Name = "grpVenta"
        Me.grpVenta.Size = New System.Drawing.Size(684, 110)
        Me.grpVenta.TabIndex = 2
        Me.grpVenta.TabStop = False
        Me.grpVenta.Text = "Datos de la Venta"
        '
        'lblClienteTexto
        '
        Me.lblClienteTexto.AutoSize = True
        Me.lblClienteTexto.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblClienteTexto.Location = New System.Drawing.Point(20, 32)
        Me.lblClienteTexto.Name = "lblClienteTexto"
        Me.lblClienteTexto.Size = New System.Drawing.Size(55, 17)
        Me.lblClienteTexto.TabIndex = 0
        Me.lblClienteTexto.Text = "Cliente:"
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.Color.White
        Me.txtCliente.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.txtCliente.Location = New System.Drawing.Point(125, 28)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New System.Drawing.Size(510, 25)
        Me.txtCliente.TabIndex = 1
        Me.txtCliente.TabStop = False
        '
        'lblTotalTexto
        '
        Me.lblTotalTexto.AutoSize = True
        Me.lblTotalTexto.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalTexto.Location = New System.Drawing.Point(20, 71)
        Me.lblTotalTexto.Name = "lblTotalTexto"
        Me.lblTotalTexto.Size = New System.Drawing.Size(92, 20)
        Me.lblTotalTexto.TabIndex = 2
        Me.lblTotalTexto.Text = "Total Venta:"
        '
        'txtTotal
        '
        Me.txtTotal.BackColor = System.Drawing.Color.White
        Me.txtTotal.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.txtTotal.Location = New System.Drawing.Point(125, 66)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(230, 29)
        Me.txtTotal.TabIndex = 3
        Me.txtTotal.TabStop = False
        Me.txtTotal.Text = "0"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnReimprimir
        '
        Me.btnReimprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnReimprimir.FlatAppearance.BorderSize = 0
        Me.btnReimprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReimprimir.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnReimprimir.ForeColor = System.Drawing.Color.White
        Me.btnReimprimir.Location = New System.Drawing.Point(390, 355)
        Me.btnReimprimir.Name = "btnReimprimir"
        Me.btnReimprimir.Size = New System.Drawing.Size(150, 42)
        Me.btnReimprimir.TabIndex = 3
        Me.btnReimprimir.Text = "REIMPRIMIR"
        Me.btnReimprimir.UseVisualStyleBackColor = False
        '
        'btnCerrar
        '
        Me.btnCerrar.BackColor = System.Drawing.Color.White
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerrar.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCerrar.Location = New System.Drawing.Point(552, 355)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(150, 42)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "CERRAR"
        Me.btnCerrar.UseVisualStyleBackColor = False
        '
        'ReImpresionComprobantes
        '
        Me.AcceptButton = Me.btnReimprimir
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(720, 420)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnReimprimir)
        Me.Controls.Add(Me.grpVenta)
        Me.Controls.Add(Me.grpComprobante)
        Me.Controls.Add(Me.pnlTitulo)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReImpresionComprobantes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reimpresión de Comprobantes"
        Me.pnlTitulo.ResumeLayout(False)
        Me.pnlTitulo.PerformLayout()
        Me.grpComprobante.ResumeLayout(False)
        Me.grpComprobante.PerformLayout()
        Me.grpVenta.ResumeLayout(False)
        Me.grpVenta.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlTitulo As Panel
    Friend WithEvents lblTitulo As Label
    Friend WithEvents lblSubtitulo As Label
    Friend WithEvents grpComprobante As GroupBox
    Friend WithEvents lblComprobanteTexto As Label
    Friend WithEvents txtComprobante As TextBox
    Friend WithEvents lblDescripcionComprobante As Label
    Friend WithEvents lblNumeroTexto As Label
    Friend WithEvents txtNumeroVenta As TextBox
    Friend WithEvents lblAyudaComprobante As Label
    Friend WithEvents lblAyudaNumero As Label
    Friend WithEvents grpVenta As GroupBox
    Friend WithEvents lblClienteTexto As Label
    Friend WithEvents txtCliente As TextBox
    Friend WithEvents lblTotalTexto As Label
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents btnReimprimir As Button
    Friend WithEvents btnCerrar As Button
End Class
End Namespace
