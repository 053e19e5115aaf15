Namespace stock
Partial Public Class ControlIngProdTerOF

    ''' <summary>
    ''' Shows the finished products that came in from production in the ranges (Condiciones, built by
    ''' ArmarCondicion1), one row a line with Detalle, else summed by product.
    ''' </summary>
    Private Sub infControlIngreso()
        MostrarInforme(New InfControlProdTer, informe.InfControlIngresoProductoTerminado(Label18.Text, Label30.Text, Fecha1.Text, Fecha2.Text, Condiciones, RadioButton1.Checked))
    End Sub

End Class
End Namespace
