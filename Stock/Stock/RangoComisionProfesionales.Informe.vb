Namespace stock
Partial Public Class RangoComisionProfesionales

    ''' <summary>The keys that the screen's KeyPress handlers look for (the characters' codes).</summary>
    Private Enum Teclas As Short
        Enter = 13
        Escape = 27
        Asterisco = 42
    End Enum

    ''' <summary>Shows the professionals' commissions on the sales of the ranges (condiciones), in the order chosen (orden).</summary>
    Private Sub InformeComisionProfesionales()
        MostrarInforme(New infComisionProfesionales, informe.infComisionProfesionales(Label6.Text, Label14.Text, TextBox2.Text, TextBox13.Text, condiciones, orden))
    End Sub

End Class
End Namespace
