Namespace stock
Partial Public Class RangoFacturasEmitidasResumido

    ''' <summary>
    ''' Mostrar: the invoices of the branches, numbers, voucher types and dates of ArmarCondicion, a row
    ''' each with its VAT and total, as its copy RangoFacturasEmitidasGentileza shows them.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        MostrarInforme(New Reportes.infFacturasEmitidasSimpleDiario, informe.InfFacturasEmitidasSimple(Label18.Text, Label19.Text, "", "", TextBox3.Text.Trim, TextBox4.Text.Trim, condiciones))
    End Sub

End Class
End Namespace
