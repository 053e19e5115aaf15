Namespace Stock
Partial Public Class PRODUCCIONHUEVOS

    Private Sub Configuraciones()
        candecimales = CInt(Val(CANDECIMALESIMPORTE))
        codSucursalPertenece = CLng(Val(SucCodigoPertenece))
    End Sub

    ''' <summary>The products of the production (MakeDataSet's columns; the figures as TxtMoneda formats them, as in dtOrigenCostoHuevos).</summary>
    Private Sub MakeTable()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Columns.Add("LIN", GetType(Long))
        dtDetalle.Columns.Add("CODPRODUCTO", GetType(Long))
        For Each columna As String In {"CODIGOBARRA", "DESCRIPCION", "CANTIDAD", "PRECIO", "COSTO", "TOTAL"}
            dtDetalle.Columns.Add(columna, GetType(String))
        Next
    End Sub

    ''' <summary>Empties the production's header, its origins of cost and its products.</summary>
    Sub Limpiar()
        For Each c As Control In {TextBox2, TextBox3, TextBox4, TextBox7, TextBox8, Label9, Label21}
            c.Text = ""
            c.Tag = Nothing
        Next
        Fecha1.Text = ""
        Fecha2.Text = ""
        For Each total As TxtMoneda.TxtMoneda In {TxtMoneda1, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10}
            total.TextoSQL(0)
        Next
        dtDetalle.Rows.Clear()
        dtOrigenCostoHuevos.Rows.Clear()
        Linea = 0
        limpiarDetalle()
    End Sub

    ''' <summary>Empties the product line being typed (the fields MakeDataSet reads).</summary>
    Sub limpiarDetalle()
        TextBox5.Text = ""
        TextBox5.Tag = Nothing
        TextBox6.Text = ""
        For Each cifra As TxtMoneda.TxtMoneda In {TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda5}
            cifra.TextoSQL(0)
        Next
        estadoDetalle = 0
    End Sub

End Class
End Namespace
