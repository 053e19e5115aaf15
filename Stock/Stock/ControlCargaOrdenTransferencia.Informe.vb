Namespace stock
Partial Public Class ControlCargaOrdenTransferencia

    ''' <summary>
    ''' Shows the lines of the transfer orders of the ranges (condiciones, built by ArmarCondicion) at
    ''' their cost in the report currency, in the layout of the transfers' control listing.
    ''' </summary>
    Private Sub ControlCargaTransferencia()
        MostrarInforme(New Reportes.infControlCargaTransferencias, informe.InfControlCargaOrdenTransferencia(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text,
                                                                        Label18.Text, Label30.Text, condiciones))
    End Sub

End Class
End Namespace
