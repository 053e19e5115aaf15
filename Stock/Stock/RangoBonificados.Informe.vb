Namespace stock
Partial Public Class RangoBonificados

    ''' <summary>The key codes that the screen's KeyPress handlers compare with (Enter, Esc).</summary>
    Private Const vbKeyReturn As Short = 13, vbKeyEscape As Short = 27

    ''' <summary>Shows the discounted lines of the sales of the ranges (condiciones: bonified or granted).</summary>
    Private Sub ControlCargaVentas()
        MostrarInforme(New Reportes.infControBonificacion, informe.infRangoBonificados(Label11.Text, Label10.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones,
                                                                                     If(RadioButton1.Checked, RadioButton1.Text, RadioButton2.Text)))
    End Sub

End Class
End Namespace
