Namespace Stock
''' <summary>
''' The administrator's authorization that the sales screens ask for before a discount: the
''' password names the user, and NivelDevuelto is that user's account level (NIVELCUENTA) once
''' the password is accepted, 0 otherwise. The screens grant the discount at level 1.
''' </summary>
Partial Public Class AccesoAdministrador

    Public NivelDevuelto As Integer

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        NivelDevuelto = 0
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim codigoUsuario As Long = funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "RTRIM(LTRIM(PASSUSUARIO))", TextBox2.Text.Trim(), EmpCodigo)
        If codigoUsuario = 0 Then
            NivelDevuelto = 0
            Label1.Text = "Password incorrecto!"
            TextBox2.Focus()
            Exit Sub
        End If
        TextBox1.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", codigoUsuario, EmpCodigo)
        NivelDevuelto = funcion.Validar_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", codigoUsuario, EmpCodigo)
        Me.Close()
    End Sub

End Class
End Namespace
