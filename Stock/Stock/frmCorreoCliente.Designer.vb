Namespace Stock
Partial Class frmCorreoCliente
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponent()
        Me.Email = New System.Windows.Forms.Label()
        Me.txtEmailSet = New System.Windows.Forms.TextBox()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.txtEmail2 = New System.Windows.Forms.TextBox()
        Me.LinkLabel1 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Email
        '
        Me.Email.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Email.BackColor = System.Drawing.Color.Transparent
        Me.Email.Location = New System.Drawing.Point(40, 19)
        Me.Email.Name = "Email"
        Me.Email.Size = New System.Drawing.Size(383, 11)
        Me.Email.TabIndex = 653
        Me.Email.Text = "Email SET"
        Me.Email.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEmailSet
        '
        Me.txtEmailSet.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtEmailSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.txtEmailSet.Location = New System.Drawing.Point(43, 34)
        Me.txtEmailSet.Multiline = True
        Me.txtEmailSet.Name = "txtEmailSet"
        Me.txtEmailSet.Size = New System.Drawing.Size(383, 20)
        Me.txtEmailSet.TabIndex = 652
        Me.txtEmailSet.Text = "txtEmailSet"
        '
        'Label163
        '
        Me.Label163.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label163.BackColor = System.Drawing.Color.Transparent
        Me.Label163.Location = New System.Drawing.Point(43, 114)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(383, 13)
        Me.Label163.TabIndex = 655
        Me.Label163.Text = "Email LOC"
        Me.Label163.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.txtEmail.Location = New System.Drawing.Point(43, 130)
        Me.txtEmail.Multiline = True
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(383, 22)
        Me.txtEmail.TabIndex = 654
        Me.txtEmail.Text = "txtEmail"
        '
        'Label140
        '
        Me.Label140.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label140.BackColor = System.Drawing.Color.Transparent
        Me.Label140.Location = New System.Drawing.Point(43, 66)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(383, 13)
        Me.Label140.TabIndex = 657
        Me.Label140.Text = "Email ADM"
        Me.Label140.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEmail2
        '
        Me.txtEmail2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtEmail2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.txtEmail2.Location = New System.Drawing.Point(43, 82)
        Me.txtEmail2.Multiline = True
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.Size = New System.Drawing.Size(383, 22)
        Me.txtEmail2.TabIndex = 656
        Me.txtEmail2.Text = "txtEmail2"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LinkLabel1.BackColor = System.Drawing.Color.LightCyan
        Me.LinkLabel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.Blue
        Me.LinkLabel1.Location = New System.Drawing.Point(177, 174)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.ReadOnly = True
        Me.LinkLabel1.Size = New System.Drawing.Size(128, 14)
        Me.LinkLabel1.TabIndex = 658
        Me.LinkLabel1.Text = "Ver Correos (F4)"
        Me.LinkLabel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PictureBox1.BackColor = System.Drawing.Color.LightCyan
        Me.PictureBox1.Image = My.Resources.flecha_hacia_abajo
        Me.PictureBox1.Location = New System.Drawing.Point(135, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 659
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Panel1.BackColor = System.Drawing.Color.LightCyan
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(175, 171)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(156, 23)
        Me.Panel1.TabIndex = 660
        '
        'frmCorreoCliente
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label140)
        Me.Controls.Add(Me.txtEmail2)
        Me.Controls.Add(Me.Label163)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Email)
        Me.Controls.Add(Me.txtEmailSet)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmCorreoCliente"
        Me.Size = New System.Drawing.Size(488, 197)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Email As System.Windows.Forms.Label
    Friend WithEvents Label163 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents txtEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtEmailSet As System.Windows.Forms.TextBox
End Class
End Namespace
