Namespace stock
Partial Public Class RemisionesDuplicadas

    ''' <summary>Shows the sales of the ranges that more than one delivery note delivers (condiciones, built by ArmarCondicion).</summary>
    Private Sub VerInforme()
        MostrarInforme(New infEntregasDuplicadas, SentInformes.infEntregasDuplicadas(TextBox2.Text, TextBox13.Text, tipoventa, Label3.Text, condiciones))
    End Sub

End Class
End Namespace
