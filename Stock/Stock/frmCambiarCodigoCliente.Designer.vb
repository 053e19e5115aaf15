Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambiarCodigoCliente
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.btnCambiarCodigo = New System.Windows.Forms.Button()
        Me.btnLimpiar = New System.Windows.Forms.Button()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.txtClienteNuevo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDescliente = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnCambiarCodigo
        '
        Me.btnCambiarCodigo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCambiarCodigo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCambiarCodigo.Location = New System.Drawing.Point(200, 156)
        Me.btnCambiarCodigo.Name = "btnCambiarCodigo"
        Me.btnCambiarCodigo.Size = New System.Drawing.Size(155, 22)
        Me.btnCambiarCodigo.TabIndex = 0
        Me.btnCambiarCodigo.Text = "Cambiar Codigo"
        Me.btnCambiarCodigo.UseVisualStyleBackColor = True
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLimpiar.Location = New System.Drawing.Point(200, 185)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(155, 22)
        Me.btnLimpiar.TabIndex = 1
        Me.btnLimpiar.Text = "Limpiar"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'txtCliente
        '
        Me.txtCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCliente.Location = New System.Drawing.Point(219, 45)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(181, 20)
        Me.txtCliente.TabIndex = 2
        Me.txtCliente.Text = "txtCliente"
        '
        'txtClienteNuevo
        '
        Me.txtClienteNuevo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClienteNuevo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClienteNuevo.Location = New System.Drawing.Point(219, 95)
        Me.txtClienteNuevo.Name = "txtClienteNuevo"
        Me.txtClienteNuevo.Size = New System.Drawing.Size(181, 20)
        Me.txtClienteNuevo.TabIndex = 3
        Me.txtClienteNuevo.Text = "txtClienteNuevo"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(213, 23)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Codigo de Cliente Actual"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(201, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Codigo de Cliente Nuevo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDescliente
        '
        Me.lblDescliente.Location = New System.Drawing.Point(87, 130)
        Me.lblDescliente.Name = "lblDescliente"
        Me.lblDescliente.Size = New System.Drawing.Size(389, 23)
        Me.lblDescliente.TabIndex = 6
        Me.lblDescliente.Text = "lblDescliente"
        Me.lblDescliente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCambiarCodigoCliente
        '
        Me.ClientSize = New System.Drawing.Size(554, 212)
        Me.Controls.Add(Me.lblDescliente)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtClienteNuevo)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.btnCambiarCodigo)
        Me.Name = "frmCambiarCodigoCliente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtClienteNuevo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDescliente As System.Windows.Forms.Label
    Friend WithEvents btnCambiarCodigo As System.Windows.Forms.Button
End Class
End Namespace
