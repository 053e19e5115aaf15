Namespace stock
Partial Public Class RangoControlDocumentos

    ''' <summary>Shows the sales of the ranges (condiciones) with their balance; Con Saldo keeps those that are owed, Anulados the voided ones.</summary>
    Private Sub ControlComprobantes()
        MostrarInforme(New infControlDocumentos, informe.infControlDocumentos(Label18.Text, Label19.Text, TextBox3.Text, TextBox9.Text, condiciones, CheckBox4.Checked, CheckBox5.Checked))
    End Sub

End Class
End Namespace
