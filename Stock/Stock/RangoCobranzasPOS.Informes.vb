Namespace Stock
Partial Public Class RangoCobranzasPOS

    ''' <summary>The collections of the ranges (condiciones) by date, billing agent and device.</summary>
    Private Sub InfCobranzasPOS()
        MostrarCobranzasPOS(1)
    End Sub

    ''' <summary>The same collections by date and device.</summary>
    Private Sub InfCobranzasPOSEquipo()
        MostrarCobranzasPOS(2)
    End Sub

    ''' <summary>Their totals by date and device.</summary>
    Private Sub InfCobranzasPOSFecha()
        MostrarCobranzasPOS(3)
    End Sub

    Private Sub MostrarCobranzasPOS(ByVal agrupado As Integer)
        MostrarInforme(New Reportes.InfPOS, informe.infCobranzasPOS(TextBox1.Text, TextBox2.Text, Label9.Text, Label10.Text, Label7.Text, Label8.Text, condiciones, agrupado))
    End Sub

End Class
End Namespace
