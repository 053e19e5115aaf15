' Drives keyboard entry and field checks for a form of paired from/to filters: supplier, voucher
' type, currency, branch, date, ledger account and product. KeyPress handlers filter characters
' against the shared StringCadena and move on with Enter. An asterisk in those handlers opens a
' Buscar_Tabla lookup, and the choice is read back from the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas. KeyDown handlers link the fields with the Up
' and Down arrows. Validated handlers check each typed code against its table through funcion and
' fill a description label, and for some fields a key in Tag. Validaciones checks every pair
' together and rejects any range whose upper value sorts before its lower one.
Namespace Stock
Partial Public Class RangoCompraCuentaCosto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control here is declared WithEvents so the Handles clauses below can attach to it. The
    ''' Tag of TextBox1, TextBox2, TextBox5, TextBox6, TextBox7 and both TxtConta boxes also stores
    ''' a looked-up key.
    ''' </summary>
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtConta2 As TxtConta.TxtConta
    Friend WithEvents TxtConta1 As TxtConta.TxtConta
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents FlatRadioButton8 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton9 As vbWindowsUI.FlatRadioButton
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker

    ''' <summary>
    ''' Characters absent from StringCadena are swallowed, and Enter jumps to TxtConta2. An asterisk
    ''' opens the account lookup limited to ASENTABLE = 1. A returned key of 0 means nothing was
    ''' picked, so the field keeps its old value. The asterisk branch sits inside the Else, so it
    ''' only fires when StringCadena itself contains '*'.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the typed character is not in StringCadena, which marks the key for
        ' suppression.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta2.Focus()
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta",
                        "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    ' Tag gets the account's key while the box shows its number, the same pair
                    ' TxtConta1_Validated stores.
                    TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label8.Text = Campo_descripcion_tablas
                End If
                ' Zeroing KeyAscii stops the asterisk itself from reaching the text.
                KeyAscii = 0
            End If
        End If
        ' KeyAscii is only a local copy, so setting e.Handled is what actually suppresses the key.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same handling as TxtConta1_KeyPress, but Enter moves to TextBox5 and the chosen account's
    ''' description goes to Label28.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta",
                        "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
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
    ''' Unlike the account handlers, the asterisk test here is outside the StringCadena check, so
    ''' '*' opens the product lookup even if StringCadena lacks it. The lookup grid also shows the
    ''' original code and the entry date formatted with SQL Server style 103.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "",
                      "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso",
                      "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                ' TextBox5 is an ordinary TextBox, so its Text is assigned directly instead of
                ' through SetText.
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Mirrors TextBox5_KeyPress for the upper product bound: Enter moves to TextBox8 and the
    ''' description goes to Label18.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If

        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "",
                      "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso",
                      "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys walk a chain: Fecha1, Fecha2, TextBox11, TextBox10, TextBox3, TextBox4,
    ''' TextBox12, TextBox13, TxtConta1, TxtConta2, TextBox5, TextBox6. Fecha1 goes up to TextBox17
    ''' and TextBox6 goes down to TextBox8. Each handler names both neighbours, so inserting a field
    ''' means editing the handlers on either side of it.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' A second chain runs from TextBox15 above TextBox7 down through TxtMoneda1, TextBox2 and
    ''' TextBox1 to TextBox16.
    ''' </summary>
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox11 comes before TextBox10 in the chain, which matches Validaciones treating TextBox11
    ''' as the lower voucher bound.
    ''' </summary>
    Private Sub TextBox11_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TxtConta1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    Private Sub TxtConta1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TxtConta2.Focus()
        End Select
    End Sub
    Private Sub TxtConta2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The supplier number is checked against PROVEEDOR for company EmpCodigo, and a result of 0
    ''' means not found. In that case the label and text are cleared and focus goes back to the box.
    ''' A found supplier shows the trimmed first and last name joined by one space. An empty box
    ''' only clears the label.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox3.Text, EmpCodigo) = 0 Then
                Label7.Text = ""
                Mensaje("Proveedor no esta definido")
                TextBox3.Text = ""
                TextBox3.Focus()
            Else
                Label7.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR",
                                                        "NUMPROVEEDOR", TextBox3.Text, EmpCodigo)
            End If
        Else
            Label7.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check as TextBox3_Validated, for the upper supplier bound, with the name going to
    ''' Label17.
    ''' </summary>
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox4.Text, EmpCodigo) = 0 Then
                Label17.Text = ""
                Mensaje("Proveedor no esta definido")
                TextBox4.Text = ""
                TextBox4.Focus()
            Else
                Label17.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR",
                                                         "NUMPROVEEDOR", TextBox4.Text, EmpCodigo)
            End If
        Else
            Label17.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' TextBox7 holds the currency for amounts. A valid number stores its CODMONEDA in Tag, shows
    ''' DESMONEDA and refreshes the rate. An invalid or empty entry first loads MonedaPredeterminada
    ''' and then calls MonedaCotizacion, so the rate always follows whichever currency ends up set.
    ''' </summary>
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo) = 0 Then
                Label15.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox7.Text = ""
                TextBox7.Focus()
                Label15.Text = ""
                MonedaPredeterminada()
                MonedaCotizacion()
            Else
                TextBox7.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA",
                                                                                         "NUMMONEDA",
                                                                                         TextBox7.Text, EmpCodigo)

                Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA",
                                                                            TextBox7.Text, EmpCodigo)
                MonedaCotizacion()

            End If
        Else
            TextBox7.Text = ""
            Label15.Text = ""
            MonedaPredeterminada()
            MonedaCotizacion()
        End If
        ' DecimalMoneda runs on every path, after the currency is settled, so the decimals follow
        ' the final currency.
        DecimalMoneda()
    End Sub
    ''' <summary>
    ''' The Fecha control supplies its own validation text through its Mensaje property, which is
    ''' passed straight to the form's Mensaje.
    ''' </summary>
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Voucher types go through Validar_NumCodigo with a ready WHERE fragment. Single quotes are
    ''' doubled so the value stays one SQL literal: A'B becomes 'A''B'. On failure only the label
    ''' clears and a message shows; the text and focus stay as they are.
    ''' </summary>
    Private Sub TextBox10_Validated(sender As Object, e As EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            If Not funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE",
                                         "NUMTIPOCOMPRO = '" & Replace(TextBox10.Text.Trim, "'", "''") & "' AND CODEMPRESA = ",
                                         EmpCodigo) Then
                Label19.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label19.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO",
                                                         TextBox10.Text, EmpCodigo)
            End If
        Else
            Label19.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check as TextBox10_Validated, for the lower voucher bound, with the description going
    ''' to Label24.
    ''' </summary>
    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length > 0 Then
            If Not funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE",
                                         "NUMTIPOCOMPRO = '" & Replace(TextBox11.Text.Trim, "'", "''") & "' AND CODEMPRESA = ",
                                         EmpCodigo) Then
                Label24.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label24.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO",
                                                         TextBox11.Text, EmpCodigo)
            End If
        Else
            Label24.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' This is the lower currency bound, and a valid entry also refreshes the rate with
    ''' MonedaCotizacion. Unlike TextBox7, no Tag is stored and no default currency is loaded when
    ''' the box is empty.
    ''' </summary>
    Private Sub TextBox12_Validated(sender As Object, e As EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo) = 0 Then
                Label21.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox12.Text = ""
                TextBox12.Focus()
            Else
                Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            Label21.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check as TextBox12_Validated, for the upper currency bound, with the description going
    ''' to Label23.
    ''' </summary>
    Private Sub TextBox13_Validated(sender As Object, e As EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo) = 0 Then
                Label23.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox13.Text = ""
                TextBox13.Focus()
            Else
                Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo)
                MonedaCotizacion()

            End If
        Else
            Label23.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' With no currency code in TextBox7, the default currency and its rate are loaded. With a
    ''' currency set, MonedaCotizacion is called again only when this box was left empty.
    ''' DecimalMoneda then reapplies the decimal setting either way.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(sender As Object, e As EventArgs) Handles TxtMoneda1.Validated

        If TextBox7.Text.Trim.Length = 0 Then
            MonedaPredeterminada()
            MonedaCotizacion()
        Else
            If TxtMoneda1.Text.Trim.Length = 0 Then
                MonedaCotizacion()
            End If
        End If

        DecimalMoneda()
    End Sub
    ''' <summary>
    ''' A valid branch stores CODSUCURSAL in Tag and its trimmed name in Label6. An unknown branch
    ''' clears the text but, unlike the supplier boxes, does not pull focus back.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo) = 0 Then
                Label6.Text = ""
                Mensaje("Sucursal no esta definido")
                TextBox2.Text = ""
            Else
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL",
                                                        TextBox2.Text, EmpCodigo)
                TextBox2.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text,
                                                         EmpCodigo)
            End If
        Else
            Label6.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check as TextBox2_Validated, for the upper branch bound, with the name going to Label5.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo) = 0 Then
                Label5.Text = ""
                Mensaje("Sucursal no esta definido")
                TextBox1.Text = ""

            Else
                Label5.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL",
                                                        TextBox1.Text, EmpCodigo)
                TextBox1.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text,
                                                         EmpCodigo)
            End If
        Else
            Label5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' funcion.descripcion_rango is given the box and its label and does the product lookup itself;
    ''' the text it returns is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label18, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO",
                                          EmpCodigo))
    End Sub
    ''' <summary>
    ''' Cuenta is checked against PLANCUENTAS with 'and asentable = 1' appended to the company
    ''' argument, so only postable accounts pass. The returned key nro goes into Tag and is used
    ''' again to fetch the description by CODPLANCUENTA.
    ''' </summary>
    Private Sub TxtConta1_Validated(sender As Object, e As EventArgs) Handles TxtConta1.Validated
        If TxtConta1.Cuenta <> "" Then
            Dim nro As Long = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta,
                                                    EmpCodigo & "  and asentable = 1")
            If nro <> 0 Then
                TxtConta1.Tag = nro
                Label8.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", nro.ToString,
                                                        EmpCodigo)
            Else
                ' On failure, everything the lookup sets is reset: Cuenta to "0", Text, Tag to 0
                ' and the label. The Mask is then reassigned and focus returns.
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Tag = 0
                Label8.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            ' An empty account means no bound, so Tag becomes 0 and the description clears.
            TxtConta1.Tag = 0
            Label8.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check as TxtConta1_Validated, for the upper account bound, with the description going
    ''' to Label28.
    ''' </summary>
    Private Sub TxtConta2_Validated(sender As Object, e As EventArgs) Handles TxtConta2.Validated
        If TxtConta2.Cuenta <> "" Then
            Dim nro As Long = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta,
                                                    EmpCodigo & "  and asentable = 1")
            If nro <> 0 Then
                TxtConta2.Tag = nro
                Label28.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", nro.ToString,
                                                        EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Tag = 0
                Label28.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Focus()
            End If
        Else
            TxtConta2.Tag = 0
            Label28.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Declared without a return type, so it returns an Object holding a Boolean; True comes back
    ''' only when every pair passes. The checks run in a fixed order and stop at the first failure,
    ''' which decides which field gets focus. A pair is tested only when both sides are filled, so a
    ''' one-sided range is accepted.
    ''' </summary>
    Public Function Validaciones()
        ' TextBox2 is the lower branch and TextBox1 the upper, hence the test TextBox1 < TextBox2.
        ' Values are compared as trimmed strings: a lower 'B' with an upper 'A' fails here.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text.Trim < TextBox2.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique...")
                SeleccionaTexto(TextBox1)
                Return False
            End If
        End If
        ' Here TextBox17 is the lower bound and TextBox16 the upper, and on failure TextBox16's
        ' text is selected.
        If TextBox16.Text.Trim.Length <> 0 And TextBox17.Text.Trim.Length <> 0 Then
            If TextBox16.Text.Trim < TextBox17.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                SeleccionaTexto(TextBox16)
                Return False
            End If
        End If
        ' Dates are compared as dates through CDate of FechaDate, and only when both FechaCadena
        ' strings are non-empty.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If CDate(Fecha2.FechaDate) < CDate(Fecha1.FechaDate) Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        ' For vouchers, suppliers and currencies the lower box is on the left of '>'. For example,
        ' TextBox11 '0005' against TextBox10 '0002' fails and selects TextBox10.
        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox11.Text.Trim > TextBox10.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox10)
                Return False
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox4)
                Return False
            End If
        End If


        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            If TextBox12.Text.Trim > TextBox13.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox13)
                Return False
            End If
        End If

        ' Product bounds are compared without trimming, and focus moves to TextBox6 without
        ' selecting its text.
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        ' Whether an account is present is judged by Text, but the order is compared on Cuenta.
        If TxtConta1.Text.Length <> 0 And TxtConta2.Text.Length <> 0 Then
            If TxtConta2.Cuenta < TxtConta1.Cuenta Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TxtConta2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

End Class
End Namespace
