Namespace stock
Partial Public Class RangoModuloSistema

    ''' <summary>Shows the modules of the systems of the range (condiciones, built by ArmarCondicion).</summary>
    Private Sub InformeModuloSistema()
        MostrarInforme(New infModuloSistema, informe.infModuloSistema(Label4.Text, Label5.Text, condiciones))
    End Sub

End Class
End Namespace
