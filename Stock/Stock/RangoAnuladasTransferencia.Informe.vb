Namespace stock
Partial Public Class RangoAnuladasTransferencia

    ''' <summary>
    ''' Shows the transfers of the ranges (condiciones, built by ArmarCondicion) in the transfers'
    ''' control listing, one row a line at its last cost, as its copy ControlCargaTransferenciaCheckeada.
    ''' </summary>
    Private Sub ControlCargaTransferencia()
        MostrarInforme(New Reportes.infControlCargaTransferencias, informe.InfControlCargaTransferencias(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text,
                                                                    Label18.Text, Label30.Text, condiciones, 0, 0))
    End Sub

End Class
End Namespace
