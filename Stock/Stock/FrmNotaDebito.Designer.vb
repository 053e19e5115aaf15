Namespace Stock
Partial Class FrmNotaDebito
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents txtMotivoEmision As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnAceptarNDB As System.Windows.Forms.Button
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txt_CompNDB As System.Windows.Forms.TextBox
    Friend WithEvents txt_numventaDB As System.Windows.Forms.TextBox

    Private Sub InitializeComponent()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtMotivoEmision = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnAceptarNDB = New System.Windows.Forms.Button()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txt_CompNDB = New System.Windows.Forms.TextBox()
        Me.txt_numventaDB = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label56
        '
        Me.Label56.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(156, 65)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(211, 23)
        Me.Label56.TabIndex = 603
        Me.Label56.Text = "Label56"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Location = New System.Drawing.Point(-2, 65)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(105, 23)
        Me.Label57.TabIndex = 602
        Me.Label57.Text = "Motivo de Emision"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMotivoEmision
        '
        Me.txtMotivoEmision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMotivoEmision.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMotivoEmision.Location = New System.Drawing.Point(109, 67)
        Me.txtMotivoEmision.MaxLength = 25
        Me.txtMotivoEmision.Name = "txtMotivoEmision"
        Me.txtMotivoEmision.Size = New System.Drawing.Size(41, 20)
        Me.txtMotivoEmision.TabIndex = 601
        Me.txtMotivoEmision.Text = "MOTIVOEMISION"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(5, 101)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 600
        Me.Button2.Text = "Salir"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnAceptarNDB
        '
        Me.btnAceptarNDB.Location = New System.Drawing.Point(229, 100)
        Me.btnAceptarNDB.Name = "btnAceptarNDB"
        Me.btnAceptarNDB.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptarNDB.TabIndex = 599
        Me.btnAceptarNDB.Text = "Aceptar"
        Me.btnAceptarNDB.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(161, 12)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(148, 17)
        Me.Label55.TabIndex = 598
        Me.Label55.Text = "Label55"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(3, 42)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(100, 17)
        Me.Label54.TabIndex = 597
        Me.Label54.Text = "Num Venta"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(1, 12)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(100, 17)
        Me.Label53.TabIndex = 596
        Me.Label53.Text = "Tipo Compro."
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_CompNDB
        '
        Me.txt_CompNDB.Location = New System.Drawing.Point(109, 9)
        Me.txt_CompNDB.Name = "txt_CompNDB"
        Me.txt_CompNDB.Size = New System.Drawing.Size(46, 20)
        Me.txt_CompNDB.TabIndex = 595
        '
        'txt_numventaDB
        '
        Me.txt_numventaDB.Location = New System.Drawing.Point(109, 41)
        Me.txt_numventaDB.Name = "txt_numventaDB"
        Me.txt_numventaDB.Size = New System.Drawing.Size(200, 20)
        Me.txt_numventaDB.TabIndex = 594
        '
        'FrmNotaDebito
        '
        Me.ClientSize = New System.Drawing.Size(379, 149)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.txtMotivoEmision)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnAceptarNDB)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.txt_CompNDB)
        Me.Controls.Add(Me.txt_numventaDB)
        Me.Name = "FrmNotaDebito"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
