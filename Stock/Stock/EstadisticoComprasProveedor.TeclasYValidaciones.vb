' Keyboard handling and range checks for a form whose text boxes hold paired from/to filter
' values: product codes, family, line, category, subcategory, brand, branch, plus two dates, a
' currency code and one more pair. KeyPress handlers reject characters that are not in
' StringCadena, move focus on Enter, and open a lookup on '*'. The lookup is Buscar_Tabla, which
' hands back its pick through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. KeyDown handlers give Up/Down arrow navigation around the
' fields, and Validated handlers fill each field's description label. Validaciones then checks the
' filled ranges as a whole before they are used.
Namespace Stock
Partial Class EstadisticoComprasProveedor
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Brand "to" field. Enter moves on to the first product code, and '*' lets the user pick a
    ''' brand from the MARCA table.
    ''' </summary>
    Private Sub TextBox18_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character absent from StringCadena becomes 0 and is swallowed below. Enter only
        ' moves focus and '*' only opens the lookup if StringCadena contains those characters,
        ' because a filtered key is already 0 when the later checks run.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter is not zeroed, so it still reaches the control after focus has been moved.
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If
        ' Buscar_Tabla shows the lookup and leaves the chosen row in the shared Campo_* values.
        ' The lookup columns are the table, the description column, the key column, the number
        ' column and a title. The long list of empty strings means no extra filter or columns.
        If KeyAscii = 42 Then
            Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key means nothing was picked, so the field and label keep their previous
            ' contents. Otherwise Tag stores the internal key, Text the visible number and the
            ' label the description.
            If Campo_clave_tablas <> 0 Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Setting Handled stops the text box from inserting a rejected character or the '*' that
        ' triggered the lookup.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' First product code. It works like the brand field, but the lookup searches active products
    ''' of the company joined to line and brand. It displays product plus brand and extra columns
    ''' for original code, entry date, brand and line.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The product is identified by CODPRODUCTO as the key and CODIGOBARRA as the visible
            ' number. The optional column/caption pairs add the original code, the date formatted
            ' with style 103, brand and line to the lookup grid.
            Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA", "RTRIM(DESPRODUCTO) +' '+ DESMARCA", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "DESMARCA", "MARCA", "DESLINEA", "LINEA", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Second product code, with the same lookup and the same filtering as the first. Enter carries
    ''' focus on to the first date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA", "RTRIM(DESPRODUCTO) +' '+ DESMARCA", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "DESMARCA", "MARCA", "DESLINEA", "LINEA", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date fields are not filtered through StringCadena, and '*' is not swallowed here. It only
    ''' shows whatever message the date control currently holds in its Mensaje property.
    ''' </summary>
    Private Sub Fecha1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        ' '*' shows the date control's own message text.
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Currency code field, with the same filter, Enter and '*' pattern as the other lookup fields,
    ''' reading from the MONEDA table. Its Validated handler below then adjusts the currency
    ''' settings.
    ''' </summary>
    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Same lookup shape as the brand search: the MONEDA table with description, key and
            ' number columns.
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter here jumps to TextBox11, which the arrow-key loop never reaches. Down from this field
    ''' goes to TextBox9 instead.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Up/Down arrows move through a closed loop: 9, 10, 3, 4, 5, 6, 7, 8, 13, 14, 15, 16, 17, 18,
    ''' 1, 2, Fecha1, Fecha2, 19, TxtMoneda1, then back to 9. Each handler names its neighbours
    ''' directly, so a new field must be linked in both the previous and the next handler.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                ' Marking the key handled keeps the control from also acting on the arrow after
                ' focus has moved.
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox18.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the brand "to" field enters the product pair, where the Enter chain also begins.
    ''' </summary>
    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' First product code sits between the brand "to" field and the second product code in both the
    ''' arrow and Enter orders.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Textbox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Closing link of the arrow loop: Down returns to TextBox9, and Up from TextBox9 comes back
    ''' here.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' After focus leaves a range field, funcion.descripcion_rango looks up the typed value in the
    ''' named table, filtered by EmpCodigo. It writes the description into the paired label and
    ''' returns message text that Mensaje displays. Products are matched on CODIGOBARRA, not on the
    ''' internal key.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", (EmpCodigo)), Nothing)
    End Sub
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", (EmpCodigo)), Nothing)
    End Sub
    ''' <summary>
    ''' Family pair (TextBox3/TextBox4), checked against FAMILIA by NUMFAMILIA.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' Branch pair (TextBox9/TextBox10). The two category pairs below write into labels numbered in
    ''' reverse order to their text boxes, so TextBox13 goes to Label27 and TextBox14 to Label25.
    ''' </summary>
    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_Validated(sender As Object, e As EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox13_Validated(sender As Object, e As EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label27, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox14_Validated(sender As Object, e As EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label25, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox15_Validated(sender As Object, e As EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox16_Validated(sender As Object, e As EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label29, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.descripcion_rango(TextBox17, Label35, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox18_Validated(sender As Object, e As EventArgs) Handles TextBox18.Validated
        Mensaje(funcion.descripcion_rango(TextBox18, Label33, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo), Nothing)
    End Sub
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' The currency check also receives cmdMostrar, unlike the range checks above. It matches on
    ''' NUMMONEDA and fills Label21.
    ''' </summary>
    Private Sub TextBox19_Validated(sender As Object, e As EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        ' An empty currency code runs MonedaPredeterminada. Otherwise DecimalMoneda runs and then
        ' MonedaCotizacion, always after the code and label have been validated above.
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Checks each from/to pair in a fixed order and stops at the first failure. It shows the
    ''' message, moves focus and returns False. A pair is only checked when both ends are filled, so
    ''' one blank end means no limit on that side and passes. True means every filled pair is in
    ''' order.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' Text values are compared as strings, not numbers. For example, from "9" and to "10"
            ' is rejected, because "10" sorts before "9" on its first character. In this pair
            ' focus goes back to the "from" box, while the later pairs focus the "to" box.
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox9.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            If TextBox14.Text < TextBox13.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox14.Focus()
                Return False
            End If
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            If TextBox16.Text < TextBox15.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox16.Focus()
                Return False
            End If
        End If
        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0 Then
            If TextBox18.Text < TextBox17.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox18.Focus()
                Return False
            End If
        End If
        ' Product codes can be compared as numbers. The string result is computed first and
        ' replaced only when chkNumerico is checked and both trimmed values parse as Decimal. With
        ' from "9" and to "10", the checked box gives 10 < 9 as False, so the range is accepted.
        ' If either value fails to parse, the string comparison stands.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            Dim desdeNum, hastaNum As Decimal
            Dim hastaMenor As Boolean = TextBox2.Text < TextBox1.Text
            ' AndAlso stops at the first false condition, so the parse attempts only run when the
            ' numeric mode is checked.
            If chkNumerico.Checked AndAlso Decimal.TryParse(TextBox1.Text.Trim, desdeNum) AndAlso Decimal.TryParse(TextBox2.Text.Trim, hastaNum) Then
                hastaMenor = hastaNum < desdeNum
            End If
            If hastaMenor Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        ' Both dates must have text before their Date values are compared. An end date earlier
        ' than the start date is rejected and focus goes to the second date.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        ' The one-year limit is enforced by requiring the same calendar year, not by counting
        ' days. A range from mid-December to early January of the next year is rejected even
        ' though it spans only weeks. A full January-to-December range within one year passes.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Not Fecha1.FechaDate.Year = Fecha2.FechaDate.Year Then
                Mensaje("El rango máximo entre fechas debe ser de un año", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        ' Unlike the other pairs, this pair is trimmed before the emptiness test and the
        ' comparison. Surrounding spaces therefore neither count as a value nor affect the order.
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox12.Text.Trim < TextBox11.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If
        ' Reached only when every filled pair and the date range have passed.
        Return True
    End Function

End Class 'EstadisticoComprasProveedor
End Namespace
