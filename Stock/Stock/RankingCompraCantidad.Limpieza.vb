Namespace Stock
Partial Public Class RankingCompraCantidad

    ''' <summary>
    ''' Clears the ranges, the dates and their descriptions, and puts the default currency back
    ''' (MonedaPredeterminada also reloads its decimals and rate).
    ''' </summary>
    Private Sub Limpiar()
        For Each caja As TextBox In New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10,
                                                   TextBox12, TextBox13, TextBox14, TextBox15, TextBox16, TextBox17, TextBox18, TextBox19, TextBox20, TextBox21}
            caja.Text = ""
        Next
        For Each etiqueta As Label In New Label() {Label15, Label16, Label17, Label18, Label19, Label20, Label21, Label22, Label23, Label24,
                                                   Label28, Label29, Label32, Label33, Label35, Label38, Label40, Label42, Label48, Label49}
            etiqueta.Text = ""
        Next
        Fecha1.Text = ""
        Fecha2.Text = ""
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

End Class
End Namespace
