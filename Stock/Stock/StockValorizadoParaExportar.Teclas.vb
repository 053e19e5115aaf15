' Handles keyboard navigation, table lookups and field validation for a form of filters: a date, a
' currency, and from/to pairs of codes for branch, family, line, rubro, unit of measure, product
' barcode and accounting account. KeyDown handlers link the fields into one chain that the Up and
' Down arrows walk through. KeyPress handlers move on with Enter and open a table search with '*'.
' Validated handlers fill the description label beside each code and supply defaults for an empty
' date or currency. Validaciones then checks the pairs together, rejecting any pair whose upper
' bound sorts below its lower bound.
Namespace Stock
Partial Public Class StockValorizadoParaExportar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves on to the currency code box. '*' (code 42) shows whatever the date control
    ''' reports through its Mensaje property.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' KeyAscii follows the old style where setting it to 0 rejects the key. The end of the handler
    ''' turns a 0 into e.Handled = True, so the character never reaches the box.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Any character not found in StringCadena is discarded. The Enter and '*' checks below
        ' test this same KeyAscii, so they only fire when StringCadena also contains those
        ' characters.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Retorno de Carro presionado
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' '*' opens a search over the MONEDA table. The handler then reads the shared
            ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values: the key
            ' goes into Tag, the visible number into the box and the description into Label21.
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key that converts to 0 counts as no selection and leaves the box, Tag and label
            ' unchanged.
            If CDbl(Campo_clave_tablas) Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            ' Zeroing here stops the '*' itself from being typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter on this box goes straight to cmdMostrar, ending the Enter chain that runs Fecha2,
    ''' TextBox19, TxtMoneda1.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Retorno de Carro presionado
            cmdMostrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same filter and '*' pattern as TextBox19, but the search runs over PLANCUENTAS
    ''' with the ASENTABLE = 1 AND CODEMPRESA = condition, and Enter moves to the upper account box
    ''' TxtConta2. Here the Enter and '*' checks sit inside the Else, so only characters that
    ''' StringCadena accepts reach them.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            'Retorno de Carro presionado
            If KeyAscii = 13 Then
                TxtConta2.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                ' A zero key means nothing was chosen, and the box, Tag and Label26 keep their
                ' previous values.
                If CDbl(Campo_clave_tablas) Then
                    TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label26.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Mirrors TxtConta1 for the upper account bound: results go to TxtConta2 and Label28, and
    ''' Enter continues to the first product barcode box, TextBox1.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            'Retorno de Carro presionado
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) Then
                    TxtConta2.Tag = Campo_clave_tablas
                    TxtConta2.SetText(Campo_numero_tablas)
                    Label28.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The KeyDown handlers form one chain in both directions: tb_h_sucpertenece, Fecha2,
    ''' TextBox19, TxtMoneda1, TextBox9, TextBox10, TextBox3, TextBox4, TextBox5, TextBox6,
    ''' TextBox7, TextBox8, TextBox11, TextBox12, TxtConta1, TxtConta2, TextBox1, TextBox2,
    ''' tb_d_sucpertenece. Each Up points to the previous field and each Down to the next, so adding
    ''' or moving a field means editing both neighbours.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TxtMoneda1.Focus()
                ' Marking the key handled keeps the arrow from also being processed by the control
                ' after focus has moved.
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' TextBox8 and TextBox11 are neighbours in the arrow order even though they belong to
    ''' different ranges (rubro and unidad de medida).
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the unit range for the lower account box.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TxtConta2.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                tb_d_sucpertenece.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the date goes back to tb_h_sucpertenece, the start of the arrow chain.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                tb_h_sucpertenece.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The Down arrow from the currency box goes to the branch range (TextBox9), while Enter from
    ''' the same box jumps to cmdMostrar.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TxtConta2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Tecla de arriba presionada
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                ' Tecla de abajo presionada
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

#Region "Textos Validado Rangos"
    ''' <summary>
    ''' Each Validated handler in this region passes its box, its label, the code column, table and
    ''' description column, and the company code to funcion.descripcion_rango, then shows the
    ''' returned text through Mensaje. The lower and upper boxes of a pair query the same table and
    ''' differ only in the label they fill.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        '//// descripcion del producto

        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", CStr(EmpCodigo)), Nothing)

    End Sub

    ''' <summary>
    ''' The upper product bound is matched on CODIGOBARRA like TextBox1, so the product range is
    ''' expressed in barcodes.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        '//// descripcion del producto

        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", CStr(EmpCodigo)), Nothing)

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        '//// descripcion de la familia

        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", CStr(EmpCodigo)), Nothing)

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        '//// descripcion de la familia

        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", CStr(EmpCodigo)), Nothing)

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        '//// descripcion de la linea

        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", CStr(EmpCodigo)), Nothing)

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        '//// descripcion de la linea

        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", CStr(EmpCodigo)), Nothing)

    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        '//// descripcion del rubro

        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", CStr(EmpCodigo)), Nothing)

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

        '//// descripcion del rubro

        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", CStr(EmpCodigo)), Nothing)

    End Sub

    ''' <summary>
    ''' The branch pair TextBox9 and TextBox10 resolves NUMSUCURSAL in SUCURSAL into Label18 and
    ''' Label20.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        '//// descripcion de la sucursal

        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)), Nothing)

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated

        '//// descripcion de la sucursal

        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)), Nothing)

    End Sub

    ''' <summary>
    ''' The unit-of-measure pair resolves NUMMEDIDA in UNIDADMEDIDA into Label22 and Label24.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated

        '//// descripcion de la unidad de medida

        Mensaje(funcion.descripcion_rango(TextBox11, Label22, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", CStr(EmpCodigo)), Nothing)

    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated

        '//// descripcion de la unidad de medida

        Mensaje(funcion.descripcion_rango(TextBox12, Label24, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", CStr(EmpCodigo)), Nothing)

    End Sub

    ''' <summary>
    ''' The control's own message is shown first. If no date was entered, today's date in the
    ''' current culture's short format is written in, so leaving the field empty yields today.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
        If Fecha2.FechaCadena = "" Then Fecha2.Text = Today.ToShortDateString

    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated

        ' Checks the currency number against MONEDA through NUMMONEDA, with cmdMostrar and Label21
        ' also handed to the check. Any text it returns is shown by Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(EmpCodigo)), Nothing)

        ' An empty currency box falls back to MonedaPredeterminada. Only when a currency was
        ' entered do DecimalMoneda and then MonedaCotizacion run, in that order.
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        ' A Cuenta of "0" means no account was given, and the else branch resets Tag to 0 and
        ' clears Label26.
        If TxtConta1.Cuenta <> "0" Then
            Dim codigo As Long
            ' La cuenta contable existe?
            codigo = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, CStr(EmpCodigo) & "  and asentable = 1")
            ' A nonzero Long counts as True, so a found key is stored in Tag and its description
            ' is looked up by that key.
            If codigo Then
                TxtConta1.Tag = codigo
                Label26.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codigo.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra", Nothing)
                ' An unknown account sets Cuenta back to "0" and empties the text, so the next
                ' validation of this box takes the no-account branch.
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
            End If
        Else
            TxtConta1.Tag = 0
            Label26.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Same steps as TxtConta1_Validated for the upper account bound, filling TxtConta2.Tag and
    ''' Label28.
    ''' </summary>
    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        If TxtConta2.Cuenta <> "0" Then
            Dim codigo As Long
            ' La cuenta contable existe?
            codigo = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, CStr(EmpCodigo) & "  and asentable = 1")
            If codigo Then
                TxtConta2.Tag = codigo
                Label28.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codigo.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra", Nothing)
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
            End If
        Else
            TxtConta2.Tag = 0
            Label28.Text = ""
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Checks seven lower/upper pairs in a fixed order: branch, family, line, rubro, product, unit,
    ''' account. It stops at the first pair that fails, shows the message, focuses a box of that
    ''' pair and returns False. A pair with either side empty is skipped, so an open-ended range
    ''' passes. It returns True only when no pair fails.
    ''' </summary>
    Public Function Validaciones() As Boolean
        Dim texto As String

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' The comparison is between strings, so it follows character order rather than numeric
            ' value: a lower bound of "9" with an upper bound of "10" is rejected because "1"
            ' sorts before "9". Only this first pair sends focus to the lower box; the later pairs
            ' focus the upper box.
            If TextBox10.Text < TextBox9.Text Then
                texto = "El Hasta no puede ser menor al desde. Favor Verifique...."
                Mensaje(texto, Nothing)
                TextBox9.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                texto = "El Hasta no puede ser menor al desde. Favor Verifique...."
                Mensaje(texto, Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                texto = "El Hasta no puede ser menor al desde. Favor Verifique...."
                Mensaje(texto, Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                texto = "El Hasta no puede ser menor al desde. Favor Verifique...."
                Mensaje(texto, Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        ' The product pair is compared here, after rubro and before unit, even though its boxes
        ' come after the accounts in the arrow order.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                texto = "El Hasta no puede ser menor al desde. Favor Verifique...."
                Mensaje(texto, Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox11.Text Then
                texto = "El Hasta no puede ser menor al desde. Favor Verifique...."
                Mensaje(texto, Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If
        ' Emptiness is tested on the Text of the account boxes, but the order is checked on their
        ' Cuenta values.
        If TxtConta1.Text.Length <> 0 And TxtConta2.Text.Length <> 0 Then
            If TxtConta2.Cuenta < TxtConta1.Cuenta Then
                texto = "El Hasta no puede ser menor al desde. Favor Verifique...."
                Mensaje(texto, Nothing)
                TxtConta2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

End Class
End Namespace
