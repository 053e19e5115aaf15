Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracionEmail
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtPuerto As System.Windows.Forms.TextBox
    Friend WithEvents txtHost As System.Windows.Forms.TextBox
    Friend WithEvents txtCredencial As System.Windows.Forms.TextBox
    Friend WithEvents txtCredencialPassw As System.Windows.Forms.TextBox
    Friend WithEvents Puerto As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnGrabar As System.Windows.Forms.Button

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGrabar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.txtPuerto = New System.Windows.Forms.TextBox()
        Me.txtHost = New System.Windows.Forms.TextBox()
        Me.txtCredencial = New System.Windows.Forms.TextBox()
        Me.txtCredencialPassw = New System.Windows.Forms.TextBox()
        Me.Puerto = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCorreoDeEnvio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCC = New System.Windows.Forms.TextBox()
        Me.txtBCC = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnGrabar
        '
        Me.btnGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGrabar.Location = New System.Drawing.Point(450, 22)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(74, 30)
        Me.btnGrabar.TabIndex = 0
        Me.btnGrabar.Text = "Grabar"
        Me.btnGrabar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Location = New System.Drawing.Point(450, 58)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(74, 30)
        Me.btnCancelar.TabIndex = 1
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'txtPuerto
        '
        Me.txtPuerto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPuerto.Location = New System.Drawing.Point(128, 22)
        Me.txtPuerto.Name = "txtPuerto"
        Me.txtPuerto.Size = New System.Drawing.Size(104, 20)
        Me.txtPuerto.TabIndex = 5
        Me.txtPuerto.Text = "txtPuerto"
        '
        'txtHost
        '
        Me.txtHost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHost.Location = New System.Drawing.Point(128, 48)
        Me.txtHost.Name = "txtHost"
        Me.txtHost.Size = New System.Drawing.Size(104, 20)
        Me.txtHost.TabIndex = 6
        Me.txtHost.Text = "txtHost"
        '
        'txtCredencial
        '
        Me.txtCredencial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCredencial.Location = New System.Drawing.Point(128, 74)
        Me.txtCredencial.Name = "txtCredencial"
        Me.txtCredencial.Size = New System.Drawing.Size(104, 20)
        Me.txtCredencial.TabIndex = 7
        Me.txtCredencial.Text = "txtCredencial"
        '
        'txtCredencialPassw
        '
        Me.txtCredencialPassw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCredencialPassw.Location = New System.Drawing.Point(128, 100)
        Me.txtCredencialPassw.Name = "txtCredencialPassw"
        Me.txtCredencialPassw.Size = New System.Drawing.Size(104, 20)
        Me.txtCredencialPassw.TabIndex = 8
        Me.txtCredencialPassw.Text = "txtCredencialPassw"
        Me.txtCredencialPassw.UseSystemPasswordChar = True
        '
        'Puerto
        '
        Me.Puerto.Location = New System.Drawing.Point(22, 22)
        Me.Puerto.Name = "Puerto"
        Me.Puerto.Size = New System.Drawing.Size(100, 23)
        Me.Puerto.TabIndex = 9
        Me.Puerto.Text = "Puerto"
        Me.Puerto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(22, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Host"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(22, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 23)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Credencial"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(22, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 23)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Password"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCorreoDeEnvio
        '
        Me.txtCorreoDeEnvio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCorreoDeEnvio.Location = New System.Drawing.Point(128, 126)
        Me.txtCorreoDeEnvio.Name = "txtCorreoDeEnvio"
        Me.txtCorreoDeEnvio.Size = New System.Drawing.Size(104, 20)
        Me.txtCorreoDeEnvio.TabIndex = 13
        Me.txtCorreoDeEnvio.Text = "txtCorreoDeEnvio"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(22, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Correo de Envio"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCC
        '
        Me.txtCC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCC.Location = New System.Drawing.Point(128, 152)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(104, 20)
        Me.txtCC.TabIndex = 15
        Me.txtCC.Text = "txtCC"
        '
        'txtBCC
        '
        Me.txtBCC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBCC.Location = New System.Drawing.Point(128, 178)
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.Size = New System.Drawing.Size(104, 20)
        Me.txtBCC.TabIndex = 16
        Me.txtBCC.Text = "txtBCC"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(22, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 23)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "CC"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(22, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 23)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "BCC"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmConfiguracionEmail
        '
        Me.ClientSize = New System.Drawing.Size(537, 223)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtBCC)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCorreoDeEnvio)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Puerto)
        Me.Controls.Add(Me.txtCredencialPassw)
        Me.Controls.Add(Me.txtCredencial)
        Me.Controls.Add(Me.txtHost)
        Me.Controls.Add(Me.txtPuerto)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnGrabar)
        Me.Name = "frmConfiguracionEmail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCorreoDeEnvio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents txtBCC As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
End Namespace
