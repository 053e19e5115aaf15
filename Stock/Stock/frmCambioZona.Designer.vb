Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambioZona
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.txtClienteActual = New System.Windows.Forms.TextBox()
        Me.txtClienteNuevo = New System.Windows.Forms.TextBox()
        Me.btnCambiar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblClienteActual = New System.Windows.Forms.Label()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.SuspendLayout()
        '
        'txtClienteActual
        '
        Me.txtClienteActual.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClienteActual.Location = New System.Drawing.Point(239, 31)
        Me.txtClienteActual.Name = "txtClienteActual"
        Me.txtClienteActual.Size = New System.Drawing.Size(140, 20)
        Me.txtClienteActual.TabIndex = 0
        '
        'txtClienteNuevo
        '
        Me.txtClienteNuevo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClienteNuevo.Location = New System.Drawing.Point(239, 75)
        Me.txtClienteNuevo.Name = "txtClienteNuevo"
        Me.txtClienteNuevo.Size = New System.Drawing.Size(140, 20)
        Me.txtClienteNuevo.TabIndex = 1
        '
        'btnCambiar
        '
        Me.btnCambiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCambiar.Location = New System.Drawing.Point(239, 118)
        Me.btnCambiar.Name = "btnCambiar"
        Me.btnCambiar.Size = New System.Drawing.Size(140, 23)
        Me.btnCambiar.TabIndex = 2
        Me.btnCambiar.Text = "Cambiar Zona"
        Me.btnCambiar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(49, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Codigo Actual de Cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(46, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(187, 20)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Codigo Nuevo de Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClienteActual
        '
        Me.lblClienteActual.Location = New System.Drawing.Point(385, 31)
        Me.lblClienteActual.Name = "lblClienteActual"
        Me.lblClienteActual.Size = New System.Drawing.Size(349, 23)
        Me.lblClienteActual.TabIndex = 5
        Me.lblClienteActual.Text = "lblClienteActual"
        Me.lblClienteActual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(514, 66)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 6
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        Me.WinPopup1.WinPopupMensaje = "Fuck You - Deja de Truchar"
        Me.WinPopup1.WinPopupTitulo = "by autor@correo.example"
        '
        'frmCambioZona
        '
        Me.ClientSize = New System.Drawing.Size(746, 169)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.lblClienteActual)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCambiar)
        Me.Controls.Add(Me.txtClienteNuevo)
        Me.Controls.Add(Me.txtClienteActual)
        Me.Name = "frmCambioZona"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cambiar Zona de Cliente"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtClienteActual As System.Windows.Forms.TextBox
    Friend WithEvents txtClienteNuevo As System.Windows.Forms.TextBox
    Friend WithEvents btnCambiar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblClienteActual As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
End Namespace
