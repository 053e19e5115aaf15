Namespace stock
Partial Public Class RangoAcumuladosPorVendedor

    ''' <summary>Shows what each seller of the ranges (condiciones, built by ArmarCondicion) sold of each line and group.</summary>
    Private Sub InformeAcumuladosPorVendedor()
        MostrarInforme(New infAcumuladosPorVendedorResumen, informe.infAcumuladosPorVendedor(Label2.Text, Label9.Text, Label6.Text, Label14.Text, condiciones))
    End Sub

End Class
End Namespace
