Namespace Stock
Partial Public Class RankingCompraCantidad

    ''' <summary>
    ''' Enter goes on to the box that Down goes to; '*' opens the search of the box's table and brings
    ''' back its number and description, as the unit and supplier boxes (TextBox13, TextBox20) do.
    ''' Keys outside StringCadena are swallowed; the rate takes what its box takes.
    ''' </summary>
    Private Sub Rango_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress,
            TextBox5.KeyPress, TextBox6.KeyPress, TextBox7.KeyPress, TextBox8.KeyPress, TextBox9.KeyPress, TextBox10.KeyPress, TextBox11.KeyPress, TextBox12.KeyPress,
            TextBox14.KeyPress, TextBox15.KeyPress, TextBox16.KeyPress, TextBox17.KeyPress, TextBox18.KeyPress, TextBox19.KeyPress, TxtMoneda1.KeyPress
        If sender IsNot TxtMoneda1 AndAlso InStr(StringCadena, e.KeyChar) = 0 Then e.Handled = True : Exit Sub
        Dim rangos As Object()() = {
            ({TextBox1, TextBox2, Label15, "SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal"}),
            ({TextBox2, TextBox3, Label16, "SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal"}),
            ({TextBox3, TextBox4, Label17, "FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia"}),
            ({TextBox4, TextBox5, Label18, "FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia"}),
            ({TextBox5, TextBox6, Label19, "LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Línea"}),
            ({TextBox6, TextBox7, Label20, "LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Línea"}),
            ({TextBox7, TextBox8, Label21, "RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro"}),
            ({TextBox8, TextBox14, Label22, "RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro"}),
            ({TextBox14, TextBox15, Label42, "CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoría"}),
            ({TextBox15, TextBox16, Label40, "CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoría"}),
            ({TextBox16, TextBox17, Label38, "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Subcategoría"}),
            ({TextBox17, TextBox18, Label32, "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Subcategoría"}),
            ({TextBox18, TextBox19, Label35, "MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca"}),
            ({TextBox19, TextBox9, Label33, "MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca"}),
            ({TextBox9, TextBox10, Label23, "PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos"}),
            ({TextBox10, TextBox21, Label24, "PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos"}),
            ({TextBox11, TxtMoneda1, Label25, "MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda"}),
            ({TxtMoneda1, Fecha1, Nothing, "", "", "", "", ""}),
            ({TextBox12, TextBox13, Label28, "UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad"})}
        Dim rango As Object() = rangos.First(Function(r) r(0) Is sender)
        If e.KeyChar = ChrW(Keys.Enter) Then CType(rango(1), Control).Focus()
        If e.KeyChar = "*"c AndAlso rango(2) IsNot Nothing Then
            Buscar_Tabla(CStr(rango(3)), CStr(rango(4)), CStr(rango(5)), CStr(rango(6)), CStr(rango(7)), "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                CType(sender, Control).Tag = Campo_clave_tablas
                CType(sender, Control).Text = Campo_numero_tablas
                CType(rango(2), Control).Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
