Namespace stock
Partial Public Class RangoPermisosUsuario

    ''' <summary>Shows what the users of the range may do in the modules of the system (condiciones, built by ArmarCondicion).</summary>
    Private Sub InformeUsuarios()
        MostrarInforme(New infPermisosUsuario, informe.infPermisosUsuario(Label4.Text, Label5.Text, condiciones))
    End Sub

End Class
End Namespace
