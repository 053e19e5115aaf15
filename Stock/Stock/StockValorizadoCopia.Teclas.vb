' Handles keys, validation and range checks for the filter fields of a stock valuation report
' form. Enter moves focus forward and '*' opens a lookup through Buscar_Tabla, whose picked row
' comes back in the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas
' fields. Up and Down arrows walk a fixed chain: tb_h_sucpertenece, Fecha2, TextBox19, TxtMoneda1,
' the from/to pairs, TxtConta1, TxtConta2, TextBox1, TextBox2 and tb_d_sucpertenece. Validated
' handlers turn each typed code into a description through the funcion helpers and pass any
' returned text to Mensaje. Validaciones then checks that no "to" value sorts before its "from"
' value.
Imports System.Data.SqlClient
Imports System.data.odbc
Imports System.String
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine



Namespace Stock
    Partial Public Class StockValorizadoCopia
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Enter moves on to the currency box; '*' (42) only shows the date control's own Mensaje
        ''' text and does not mark the key handled.
        ''' </summary>
        Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)

            If KeyAscii = 13 Then Me.TextBox19.Focus()

            If KeyAscii = 42 Then
                Mensaje(Fecha2.Mensaje)
            End If
        End Sub

        ''' <summary>
        ''' The currency code box: keys not found in StringCadena are dropped, Enter jumps to
        ''' TxtMoneda1, and '*' opens the MONEDA lookup.
        ''' </summary>
        Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)

            ' InStr returns 0 when the character is absent, so any key outside StringCadena is
            ' zeroed and later swallowed through e.Handled.
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                If KeyAscii = 13 Then Me.TxtMoneda1.Focus()
            End If


            ' This check sits after the filter, so the lookup can only run if '*' is one of the
            ' characters in StringCadena; otherwise KeyAscii is already 0 here.
            If KeyAscii = 42 Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")


                ' A zero key leaves the box untouched. Otherwise Tag gets the internal CODMONEDA
                ' key, Text gets the visible NUMMONEDA number and Label21 gets the description.
                If Campo_clave_tablas <> 0 Then
                    TextBox19.Tag = CStr(Campo_clave_tablas)
                    TextBox19.Text = CStr(Campo_numero_tablas)
                    Label21.Text = CStr(Campo_descripcion_tablas)
                End If

                ' Zeroing stops the '*' itself from being typed into the box once the lookup has
                ' filled it.
                KeyAscii = 0
            End If

            ' Changing the local KeyAscii has no effect on the event by itself; only e.Handled =
            ' True discards the character.
            If KeyAscii = 0 Then
                e.Handled = True
            End If

        End Sub

        ''' <summary>
        ''' No character filtering here; Enter goes straight to cmdMostrar, while the Down arrow
        ''' goes to TextBox9.
        ''' </summary>
        Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)


            If KeyAscii = 13 Then Me.cmdMostrar.Focus()

        End Sub
        ''' <summary>
        ''' Same filter/Enter/'*' scheme as the currency box, but for the "from" account, and the
        ''' lookup sits inside the Else branch.
        ''' </summary>
        Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)

            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                If KeyAscii = 13 Then Me.TxtConta2.Focus()

                If KeyAscii = 42 Then

                    ' The sixth argument narrows the PLANCUENTAS lookup to rows with ASENTABLE = 1
                    ' and a CODEMPRESA condition ending in "=".
                    Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =")


                    If Campo_clave_tablas <> 0 Then
                        Me.TxtConta1.Tag = CStr(Campo_clave_tablas)
                        ' SetText is used on this control instead of assigning Text; Tag keeps the
                        ' CODPLANCUENTA key that TxtConta1_Validated also writes.
                        Me.TxtConta1.SetText(CStr(Campo_numero_tablas))
                        Label26.Text = CStr(Campo_descripcion_tablas)
                    End If

                    KeyAscii = 0
                End If
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Mirror of TxtConta1_KeyPress for the "to" account; Enter continues to the product range
        ''' at TextBox1 and the description lands in Label28.
        ''' </summary>
        Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)

            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                If KeyAscii = 13 Then Me.TextBox1.Focus()

                If KeyAscii = 42 Then

                    Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =")

                    If Campo_clave_tablas <> 0 Then
                        Me.TxtConta2.Tag = CStr(Campo_clave_tablas)
                        Me.TxtConta2.SetText(CStr(Campo_numero_tablas))
                        Label28.Text = CStr(Campo_descripcion_tablas)
                    End If
                    KeyAscii = 0
                End If
            End If

            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Each KeyDown handler links a control to its neighbours in the arrow-key chain; e.Handled
        ''' = True keeps the arrow from doing anything else in the box.
        ''' </summary>
        Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

            Select Case e.KeyCode
                Case Keys.Up
                    Me.TxtMoneda1.Focus()
                    e.Handled = True
                ' TextBox9/TextBox10 are the branch range, the first pair reached after the
                ' currency box.
                Case Keys.Down
                    Me.TextBox10.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox9.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox3.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox10.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox4.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox3.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox5.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox4.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox6.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox5.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox7.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox6.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox8.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox7.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox11.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox8.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox12.Focus()
                    e.Handled = True
            End Select
        End Sub

        ''' <summary>
        ''' TextBox12 closes the unit-of-measure pair, and Down crosses into the account range.
        ''' </summary>
        Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox11.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TxtConta1.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TxtConta2.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox2.Focus()
                    e.Handled = True
            End Select
        End Sub

        ''' <summary>
        ''' TextBox2 is the last product box; Down leaves this file's chain for tb_d_sucpertenece.
        ''' </summary>
        Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox1.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.tb_d_sucpertenece.Focus()
                    e.Handled = True
            End Select
        End Sub

        ''' <summary>
        ''' Up from the date leaves for tb_h_sucpertenece, the other end of the chain.
        ''' </summary>
        Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.tb_h_sucpertenece.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox19.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.Fecha2.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TxtMoneda1.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox19.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TextBox9.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TextBox12.Focus()
                    e.Handled = True
                Case Keys.Down
                    Me.TxtConta2.Focus()
                    e.Handled = True
            End Select
        End Sub

        ''' <summary>
        ''' Down from the "to" account reaches TextBox1, matching where Enter sends focus in
        ''' TxtConta2_KeyPress.
        ''' </summary>
        Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Me.TxtConta1.Focus()

                    e.Handled = True
                Case Keys.Down
                    Me.TextBox1.Focus()
                    e.Handled = True
            End Select
        End Sub

        ''' <summary>
        ''' Each Validated handler passes its box, its description label, the code column, table,
        ''' description column and EmpCodigo to descripcion_rango. Whatever text comes back goes to
        ''' Mensaje. Boxes pair up as product barcode (1/2), FAMILIA (3/4), LINEA (5/6), RUBRO
        ''' (7/8), SUCURSAL (9/10) and UNIDADMEDIDA (11/12).
        ''' </summary>
        Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
            Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo _
             ))
        End Sub

        Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
            Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo _
           ))
        End Sub

        Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
            Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo _
           ))
        End Sub

        Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
            Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo _
             ))
        End Sub

        Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
            Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo _
           ))
        End Sub

        Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
            Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo _
          ))
        End Sub

        Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
            Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo _
            ))
        End Sub

        Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
            Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo _
         ))
        End Sub

        Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
            Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo _
          ))
        End Sub

        Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
            Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo _
          ))
        End Sub

        Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
            Mensaje(funcion.descripcion_rango(TextBox11, Label22, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo _
            ))
        End Sub

        Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
            Mensaje(funcion.descripcion_rango(TextBox12, Label24, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo _
          ))
        End Sub

        ''' <summary>
        ''' A blank date is replaced with today's short date string, so the report always has a
        ''' cut-off date once the field is left.
        ''' </summary>
        Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
            Mensaje(Fecha2.Mensaje)
            If Fecha2.FechaCadena = "" Then Fecha2.Text = Today.ToShortDateString
        End Sub

        ''' <summary>
        ''' cmdMostrar is passed to the dependent-table check along with the box and Label21, and
        ''' the returned text goes to Mensaje.
        ''' </summary>
        Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
            Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

            ' An empty code falls back to MonedaPredeterminada. A filled one runs DecimalMoneda
            ' and then MonedaCotizacion, in that order.
            If TextBox19.Text = "" Then
                MonedaPredeterminada()
            Else
                DecimalMoneda()
                MonedaCotizacion()
            End If
        End Sub

        ''' <summary>
        ''' Cuenta = "0" means no account entered; Tag is then reset to 0 and the label cleared.
        ''' </summary>
        Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
            If TxtConta1.Cuenta <> "0" Then
                Dim codigo As Long

                ' The text appended after EmpCodigo adds "and asentable = 1" to the filter, so a
                ' non-posting account yields 0 just like a missing one.
                codigo = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")

                If codigo <> 0 Then
                    ' Tag keeps the internal CODPLANCUENTA key, and the description is looked up
                    ' by that key rather than by the typed number.
                    Me.TxtConta1.Tag = codigo
                    Label26.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codigo.ToString, EmpCodigo)
                Else
                    Mensaje("La cuenta contable no existe, ingrese otra")
                    ' On failure Cuenta is put back to "0" and the text is cleared, so the next
                    ' validation takes the empty branch. Assigning Mask to itself reapplies the
                    ' same mask to the now-empty box.
                    TxtConta1.Cuenta = "0"
                    Me.TxtConta1.Text = ""
                    Me.TxtConta1.Mask = Me.TxtConta1.Mask
                End If

            Else
                Me.TxtConta1.Tag = 0
                Label26.Text = ""
            End If
        End Sub

        ''' <summary>
        ''' Same as TxtConta1_Validated for the "to" account, writing to TxtConta2.Tag and Label28.
        ''' </summary>
        Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
            If TxtConta2.Cuenta <> "0" Then
                Dim codigo As Long

                codigo = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", Me.TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")

                If codigo <> 0 Then
                    Me.TxtConta2.Tag = codigo
                    Label28.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codigo.ToString, EmpCodigo)
                Else
                    Mensaje("La cuenta contable no existe, ingrese otra")
                    Me.TxtConta2.Cuenta = "0"
                    Me.TxtConta2.Text = ""
                    Me.TxtConta2.Mask = Me.TxtConta2.Mask
                End If
            Else
                Me.TxtConta2.Tag = 0
                Label28.Text = ""
            End If
        End Sub

        ''' <summary>
        ''' Checks the seven from/to pairs in a fixed order: branch, family, line, rubro, product,
        ''' measure unit, account. It returns False at the first reversed pair, after showing a
        ''' message and focusing a box. True means every pair with both sides filled is in order.
        ''' </summary>
        Function Validaciones() As Boolean


            ' A pair is checked only when both sides have text, so a blank "from" or "to" leaves
            ' that range open. And evaluates both lengths either way.
            If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
                ' The comparison is between strings, not numbers: from "120" to "115" fails
                ' because "115" sorts before "120".
                If Me.TextBox10.Text < Me.TextBox9.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    ' For the branch pair, focus goes back to the "from" box. Every later pair
                    ' focuses its "to" box instead.
                    Me.TextBox9.Focus()
                    Return False
                End If
            End If

            If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length <> 0 Then
                If Me.TextBox4.Text < Me.TextBox3.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox4.Focus()
                    Return False
                End If
            End If

            If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length <> 0 Then
                If Me.TextBox6.Text < Me.TextBox5.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox6.Focus()
                    Return False
                End If
            End If

            If Me.TextBox7.Text.Length <> 0 And Me.TextBox8.Text.Length <> 0 Then
                If Me.TextBox8.Text < Me.TextBox7.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox8.Focus()
                    Return False
                End If
            End If
            If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
                If Me.TextBox2.Text < Me.TextBox1.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox2.Focus()
                    Return False
                End If
            End If

            If Me.TextBox11.Text.Length <> 0 And Me.TextBox12.Text.Length <> 0 Then
                If Me.TextBox12.Text < Me.TextBox11.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox12.Focus()
                    Return False
                End If
            End If

            ' Emptiness is judged on Text, but the order test uses Cuenta, the value the Validated
            ' handlers reset to "0".
            If Me.TxtConta1.Text.Length <> 0 And Me.TxtConta2.Text.Length <> 0 Then
                If Me.TxtConta2.Cuenta < TxtConta1.Cuenta Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TxtConta2.Focus()
                    Return False
                End If
            End If

            ' Reached only when no filled pair is reversed; all-empty filters also pass.
            Return True
        End Function

    End Class
End Namespace
