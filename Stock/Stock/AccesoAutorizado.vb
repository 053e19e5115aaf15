Namespace Stock
''' <summary>
''' Another user's authorization of an operation: the user's name (TextBox1) and password (TextBox2),
''' checked against USUARIO.PASSUSUARIO as the supervisor dialogs do. On close Tag is True when the
''' password was right; TextBox1.Tag then holds the user's code, whose rights the callers check
''' (Entrar_OpciondeMenu), and NivelDevuelto the user's level (1 administrator). Three wrong
''' passwords close the dialog.
''' </summary>
Public Class AccesoAutorizado
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

    Public NivelDevuelto As Integer
    Private veces As Integer = 1
    Private Acceso As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        TextBox1.Tag = 0
    End Sub

    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label2.Location = New System.Drawing.Point(48, 8)
        Me.Label2.Size = New System.Drawing.Size(120, 23)
        Me.Label2.Text = "Usuario"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Location = New System.Drawing.Point(48, 32)
        Me.Label4.Size = New System.Drawing.Size(120, 23)
        Me.Label4.Text = "Contraseña"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(184, 8)
        Me.TextBox1.Size = New System.Drawing.Size(128, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox2.Location = New System.Drawing.Point(184, 32)
        Me.TextBox2.PasswordChar = "*"c
        Me.TextBox2.Size = New System.Drawing.Size(128, 20)
        Me.TextBox2.TabIndex = 1
        Me.btnAceptar.Location = New System.Drawing.Point(76, 72)
        Me.btnAceptar.Size = New System.Drawing.Size(96, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnCancelar.Location = New System.Drawing.Point(188, 72)
        Me.btnCancelar.Size = New System.Drawing.Size(96, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(360, 108)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.Label4, Me.TextBox1, Me.TextBox2, Me.btnAceptar, Me.btnCancelar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccesoAutorizado"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Acceso Autorizado"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub AccesoAutorizado_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Me.Tag = Acceso
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        TextBox1.Tag = If(TextBox1.Text.Trim = "", 0, funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox1.Text.Trim, EmpCodigo))
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        TextBox1_Validated(Nothing, Nothing)
        If Val(TextBox1.Tag) = 0 Then
            MsgBox("Usuario no Existe!     ", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
        ElseIf TextBox2.Text = funcion.Descripcion_Tabla("PASSUSUARIO", "USUARIO", "CODUSUARIO", CStr(TextBox1.Tag), EmpCodigo) Then
            NivelDevuelto = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", CStr(TextBox1.Tag), EmpCodigo)
            Acceso = True
            Me.Close()
            Exit Sub
        Else
            MsgBox("Password incorrecto!      ", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
        End If
        If veces = 3 Then
            Me.Close()
            Exit Sub
        End If
        veces += 1
        TextBox2.SelectAll()
        TextBox2.Focus()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Acceso = False
        Me.Close()
    End Sub
End Class
End Namespace
