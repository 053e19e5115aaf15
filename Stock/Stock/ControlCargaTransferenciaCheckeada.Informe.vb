Namespace stock
Partial Public Class ControlCargaTransferenciaCheckeada

    ''' <summary>
    ''' Shows the transfer lines of the ranges, checked or not as condiciones asks (ArmarCondicion),
    ''' at their last cost in the report currency.
    ''' </summary>
    Private Sub ControlCargaTransferencia()
        MostrarInforme(New Reportes.infControlCargaTransferencias, informe.InfControlCargaTransferencias(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text,
                                                                    Label18.Text, Label30.Text, condiciones, 0, 0))
    End Sub

End Class
End Namespace
