' Resets one panel of the DebitosMod form to its starting state and reloads prices for it.
' limpiarP4 first zeroes a long run of TxtMoneda boxes, blanks text boxes and labels, clears two
' radio buttons and stamps Fecha1 with today's date. It then runs one database query per product
' for a whole-number price, shows each price in its own TxtMoneda box and copies it into that
' box's TxtMonedaBase. Three more prices go into form fields, two boxes get a decimal count from
' Principal, and the KeyDown handler is rewired last. The clearing must come before the price
' loading, because four boxes are set in both steps.
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Can run more than once during the form's life, because every step sets values outright
    ''' rather than adding to them, and the last step removes its own earlier KeyDown subscription.
    ''' A second call therefore leaves the panel as the first did, apart from any prices that
    ''' changed in the database in between.
    ''' </summary>
    Sub limpiarP4()
        ' Assigning the Integer 0 to Text relies on Visual Basic's implicit conversion, which
        ' stores the string "0". These boxes are reset to zero rather than left empty.
        TxtMoneda17.Text = 0
        TxtMoneda32.Text = 0
        TxtMoneda33.Text = 0
        TxtMoneda34.Text = 0
        TxtMoneda36.Text = 0
        TxtMoneda37.Text = 0
        TxtMoneda38.Text = 0
        TxtMoneda39.Text = 0
        TxtMoneda40.Text = 0
        TxtMoneda41.Text = 0
        TxtMoneda42.Text = 0
        TxtMoneda43.Text = 0
        TxtMoneda44.Text = 0
        TxtMoneda45.Text = 0
        TxtMoneda46.Text = 0
        TxtMoneda47.Text = 0
        TxtMoneda48.Text = 0
        TxtMoneda49.Text = 0
        TxtMoneda50.Text = 0
        TxtMoneda53.Text = 0
        TxtMoneda54.Text = 0
        TxtMoneda55.Text = 0
        TxtMoneda56.Text = 0
        TxtMoneda57.Text = 0
        TxtMoneda58.Text = 0
        TxtMoneda59.Text = 0
        TxtMoneda60.Text = 0

        TxtMoneda62.Text = 0

        TxtMoneda66.Text = 0
        TxtMoneda67.Text = 0
        ' TxtMoneda151 keeps this 0 when the method ends, because no query below loads it.
        TxtMoneda151.Text = 0

        TxtMoneda68.Text = 0
        TxtMoneda69.Text = 0


        ' TxtMoneda51 and TxtMoneda52 are zeroed here, and near the end of the method they are
        ' also given a decimal count.
        TxtMoneda51.Text = 0
        TxtMoneda52.Text = 0

        TxtMoneda158.Text = 0
        TxtMoneda159.Text = 0
        TxtMoneda160.Text = 0
        TxtMoneda161.Text = 0
        TxtMoneda162.Text = 0
        TxtMoneda163.Text = 0
        TxtMoneda164.Text = 0
        TxtMoneda165.Text = 0
        TxtMoneda166.Text = 0
        TxtMoneda167.Text = 0
        TxtMoneda168.Text = 0
        TxtMoneda169.Text = 0

        TxtMoneda170.Text = 0
        TxtMoneda171.Text = 0

        TxtMoneda172.Text = 0
        TxtMoneda173.Text = 0
        TxtMoneda174.Text = 0

        TxtMoneda175.Text = 0
        TxtMoneda176.Text = 0
        TxtMoneda177.Text = 0
        TxtMoneda178.Text = 0

        ' TxtMoneda154, and TxtMoneda156 a few lines down, keep this 0 after the method, because
        ' no query below loads them.
        TxtMoneda154.Text = 0

        TxtMoneda61.Text = 0

        ' TxtMoneda155 and TxtMoneda157 are zeroed here but overwritten further down with the
        ' prices of products 65 and 67. After the method returns they show a price, not 0.
        TxtMoneda155.Text = 0
        TxtMoneda156.Text = 0
        TxtMoneda157.Text = 0

        ' Likewise, TxtMoneda180 and TxtMoneda182 are later overwritten with the prices of
        ' products 68 and 69. Only TxtMoneda179 and TxtMoneda181 of this group stay at 0.
        TxtMoneda179.Text = 0
        TxtMoneda180.Text = 0
        TxtMoneda181.Text = 0
        TxtMoneda182.Text = 0

        ' These text boxes and labels return to an empty string, unlike the TxtMoneda boxes above,
        ' which return to "0".
        TextBox28.Text = ""
        TextBox31.Text = ""
        TextBox17.Text = ""
        TextBox27.Text = ""
        TextBox30.Text = ""
        TextBox44.Text = ""
        TextBox45.Text = ""
        Label31.Text = ""
        Label54.Text = ""
        Label56.Text = ""
        Label57.Text = ""
        Label90.Text = ""
        Label140.Text = ""
        ' Fecha1 is blanked and then given today's date in the current culture's short date
        ' format, so it never stays empty. Fecha2, by contrast, is left blank.
        Fecha1.Text = ""

        Fecha1.Text = Now.ToShortDateString()

        Fecha2.Text = ""
        ' Assigning 0 to Checked converts to False, so after this both radio buttons are
        ' unselected and the pair has no choice made.
        RadioButton7.Checked = 0
        RadioButton8.Checked = 0
        TextBox35.Text = ""
        TextBox36.Text = ""
        TextBox37.Text = ""
        TextBox38.Text = ""
        TextBox39.Text = ""
        ' TextBox47 to TextBox49 go back to "0" rather than to an empty string like the other text
        ' boxes in this block.
        TextBox47.Text = 0
        TextBox48.Text = 0
        TextBox49.Text = 0

        ' Each query joins the product's PRECIO row to its PRODUCTOS row and to the IVA row that
        ' product points to. It multiplies PRECIOVENTA by COHEFICIENTE and casts the result to
        ' NUMERIC(18,0), so the box receives a whole number. For example, a PRECIOVENTA of 1000
        ' with a COHEFICIENTE of 1.21 shows 1210. The pairing of boxes to products is not in
        ' numeric order (TxtMoneda75 takes product 36, TxtMoneda77 takes product 6), so check the
        ' WHERE clause before moving a box.
        TxtMoneda70.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 1 AND PR.CODLISTA = 1")
        TxtMoneda71.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 2 AND PR.CODLISTA = 1")
        TxtMoneda72.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 3 AND PR.CODLISTA = 1")
        TxtMoneda73.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 4 AND PR.CODLISTA = 1")
        TxtMoneda74.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 5 AND PR.CODLISTA = 1")
        TxtMoneda75.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 36 AND PR.CODLISTA = 1")
        TxtMoneda76.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 37 AND PR.CODLISTA = 1")
        TxtMoneda77.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 6 AND PR.CODLISTA = 1")
        ' From TxtMoneda129 onward, the boxes take products 20 to 24, then 30 to 32, then 25 to
        ' 29, then 33 to 35, in that order.
        TxtMoneda129.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 20 AND PR.CODLISTA = 1")
        TxtMoneda130.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 21 AND PR.CODLISTA = 1")
        TxtMoneda131.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 22 AND PR.CODLISTA = 1")
        TxtMoneda132.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 23 AND PR.CODLISTA = 1")
        TxtMoneda133.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 24 AND PR.CODLISTA = 1")
        TxtMoneda134.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 30 AND PR.CODLISTA = 1")
        TxtMoneda135.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 31 AND PR.CODLISTA = 1")
        TxtMoneda136.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 32 AND PR.CODLISTA = 1")
        TxtMoneda137.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 25 AND PR.CODLISTA = 1")
        TxtMoneda138.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 26 AND PR.CODLISTA = 1")
        TxtMoneda139.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 27 AND PR.CODLISTA = 1")
        TxtMoneda140.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 28 AND PR.CODLISTA = 1")
        TxtMoneda141.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 29 AND PR.CODLISTA = 1")
        TxtMoneda142.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 33 AND PR.CODLISTA = 1")
        TxtMoneda143.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 34 AND PR.CODLISTA = 1")
        TxtMoneda144.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 35 AND PR.CODLISTA = 1")
        ' These queries also restrict PRECIO to price list 1, so each product yields a single row.
        TxtMoneda146.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 15 AND PR.CODLISTA = 1")
        ' Products 14, 16, 17, 13 and 19 fill TxtMoneda147 to TxtMoneda152 in that order, with
        ' product 15 in TxtMoneda146 just above.
        TxtMoneda147.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 14 AND PR.CODLISTA = 1")
        TxtMoneda148.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 16 AND PR.CODLISTA = 1")
        TxtMoneda149.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 17 AND PR.CODLISTA = 1")
        TxtMoneda150.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 13 AND PR.CODLISTA = 1")
        TxtMoneda152.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 19 AND PR.CODLISTA = 1")
        ' TxtMoneda155, 157, 180 and 182 were zeroed earlier, and these assignments replace that
        ' 0. If the zeroing lines were moved after these queries, the four boxes would end at 0
        ' instead of showing a price.
        TxtMoneda155.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 65 AND PR.CODLISTA = 1")
        TxtMoneda157.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 67 AND PR.CODLISTA = 1")
        TxtMoneda180.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 68 AND PR.CODLISTA = 1")
        TxtMoneda182.Text = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 69 AND PR.CODLISTA = 1")

        ' Each loaded price is copied into the box's TxtMonedaBase by reading Text back, so these
        ' lines must stay after the queries. Placed earlier, they would copy whatever Text held
        ' before, such as the "0" just set on TxtMoneda155. The list matches the 34 queried boxes
        ' one for one, so a box added to the queries needs a line here too.
        TxtMoneda70.TxtMonedaBase = TxtMoneda70.Text
        TxtMoneda71.TxtMonedaBase = TxtMoneda71.Text
        TxtMoneda72.TxtMonedaBase = TxtMoneda72.Text
        TxtMoneda73.TxtMonedaBase = TxtMoneda73.Text
        TxtMoneda74.TxtMonedaBase = TxtMoneda74.Text
        TxtMoneda75.TxtMonedaBase = TxtMoneda75.Text
        TxtMoneda76.TxtMonedaBase = TxtMoneda76.Text
        TxtMoneda77.TxtMonedaBase = TxtMoneda77.Text
        TxtMoneda129.TxtMonedaBase = TxtMoneda129.Text
        TxtMoneda130.TxtMonedaBase = TxtMoneda130.Text
        TxtMoneda131.TxtMonedaBase = TxtMoneda131.Text
        TxtMoneda132.TxtMonedaBase = TxtMoneda132.Text
        TxtMoneda133.TxtMonedaBase = TxtMoneda133.Text
        TxtMoneda134.TxtMonedaBase = TxtMoneda134.Text
        TxtMoneda135.TxtMonedaBase = TxtMoneda135.Text
        TxtMoneda136.TxtMonedaBase = TxtMoneda136.Text
        TxtMoneda137.TxtMonedaBase = TxtMoneda137.Text
        TxtMoneda138.TxtMonedaBase = TxtMoneda138.Text
        TxtMoneda139.TxtMonedaBase = TxtMoneda139.Text
        TxtMoneda140.TxtMonedaBase = TxtMoneda140.Text
        TxtMoneda141.TxtMonedaBase = TxtMoneda141.Text
        TxtMoneda142.TxtMonedaBase = TxtMoneda142.Text
        TxtMoneda143.TxtMonedaBase = TxtMoneda143.Text
        TxtMoneda144.TxtMonedaBase = TxtMoneda144.Text
        TxtMoneda146.TxtMonedaBase = TxtMoneda146.Text
        TxtMoneda147.TxtMonedaBase = TxtMoneda147.Text
        TxtMoneda148.TxtMonedaBase = TxtMoneda148.Text
        TxtMoneda149.TxtMonedaBase = TxtMoneda149.Text
        TxtMoneda150.TxtMonedaBase = TxtMoneda150.Text
        TxtMoneda152.TxtMonedaBase = TxtMoneda152.Text
        TxtMoneda155.TxtMonedaBase = TxtMoneda155.Text
        TxtMoneda157.TxtMonedaBase = TxtMoneda157.Text
        TxtMoneda180.TxtMonedaBase = TxtMoneda180.Text
        TxtMoneda182.TxtMonedaBase = TxtMoneda182.Text

        ' Prices for products 7, 8 and 9 go into the form fields _PreGrano, _PreNesc and _PreBelen
        ' rather than onto the screen, using the same whole-number calculation. Unlike the queries
        ' above, these carry no CODLISTA condition, so the join matches that product's PRECIO rows
        ' in every price list.
        _PreGrano = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 7")
        _PreNesc = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 8")
        _PreBelen = Principal.funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 9")

        ' Only TxtMoneda51 and TxtMoneda52 get their decimal count from
        ' Principal.CANDECIMALESIMPORTE here. None of the priced boxes above is given one in this
        ' method.
        TxtMoneda51.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda52.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        ' Removing Opciones before adding it keeps exactly one Opciones subscription on KeyDown,
        ' since RemoveHandler does nothing when the handler is not attached. Without this line,
        ' each call to limpiarP4 would add another copy, and Opciones would run once per earlier
        ' call on every key press.
        RemoveHandler Me.KeyDown, AddressOf Opciones
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub

End Class
End Namespace
