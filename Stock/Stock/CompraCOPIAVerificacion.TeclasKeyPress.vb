' Handles keyboard entry for the purchase verification form. In each field's KeyPress, Enter (13)
' moves focus to the next field, which builds fixed entry chains for the header, the detail line,
' and the order, expense and percentage panels. Pressing '*' (42) in a lookup field calls
' Buscar_Tabla or consultaproductos, then copies the shared results Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas into the field's Tag, Text and a nearby label,
' so those fields must be read right after the call. Several fields accept only listed characters
' and swallow the rest through e.Handled. Buttons and the last detail fields send a request by
' writing a word into txtFocus or textfocus2 and then focusing it.
Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each detail-line field passes itself and False to MoverLinea when it loses focus; the same
    ''' call repeats for TextBox10 and TxtMoneda3 to TxtMoneda6.
    ''' </summary>
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click

        ' The request travels as this word rather than as a direct call; the text is set before
        ' Focus so the value is already in txtFocus when it receives focus.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Same mechanism as Nuevo2 with the word "linea", which TxtMoneda6 also sends when Enter
        ' ends a detail line.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click


        ' Unlike Nuevo2 and Volcar2, deletion calls EliminarDetalle directly instead of going
        ' through txtFocus.
        EliminarDetalle()


    End Sub


    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        ' Asc gives the character code: 13 is Enter, 42 is '*', 8 is Backspace. KeyAscii is a
        ' local copy, so setting it to 0 only marks the key to be swallowed through e.Handled;
        ' e.KeyChar itself is not changed.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 42 Then
            ' Arguments are table, description column, key column, number column and window title,
            ' followed by filter and extra column/caption slots that are left empty here; the
            ' outcome is read back from the shared Campo_* fields.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursales", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 is treated as nothing chosen and leaves the field as it was; otherwise
            ' Tag keeps the key, Text the visible number and Label30 the description.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox8.Tag = Campo_clave_tablas
                Me.TextBox8.Text = Campo_numero_tablas
                Me.Label30.Text = Campo_descripcion_tablas
            End If
            ' Handled stops the '*' from being typed into the box, whether or not a row was
            ' picked.
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox24.Focus()
        End If
        If KeyAscii = 42 Then
            ' PROVEEDOR lookup shown by NUMPROVEEDOR, with NUMCEDULA, RUC and NUMEROTOL as extra
            ' captioned columns; the description is the trimmed surname and name joined by a
            ' space.
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "CI", "RUC", "RUC", "NUMEROTOL", "PDA", "", "", "")
            If Campo_clave_tablas <> 0 Then
                ' Values are trimmed before storing; this Tag holds the provider key that
                ' TextBox15 later puts into its purchase-order filter.
                Me.TextBox2.Tag = Campo_clave_tablas.Trim
                Me.TextBox2.Text = Campo_numero_tablas.Trim
                Me.Label19.Text = Campo_descripcion_tablas.Trim
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub



    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Letra As Object
        ' Only digits, Backspace and Enter pass; any other key sets KeyAscii to 0 and is swallowed
        ' at the end. Enter is in the list so it can still move focus.
        Letra = "0123456789" & Chr(8) & Chr(13)
        If InStr(Letra, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox26.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            ' An empty TextBox26 skips TextBox27 and goes straight to TextBox3, so TextBox27 is
            ' visited only when a value was entered here.
            If TextBox26.Text = "" Then
                TextBox3.Focus()
            Else
                TextBox27.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Same PROVEEDOR table as TextBox2, but NUMEROTOL is the number column and
            ' NUMPROVEEDOR becomes an extra column; only Text and Label64 are filled, and the Tag
            ' is left unchanged.
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMEROTOL", "Buscar PDA", "", "", "", "NUMCEDULA", "CI", "RUC", "RUC", "NUMPROVEEDOR", "CODIGO PROVEEDOR", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox26.Text = Campo_numero_tablas.Trim
                Me.Label64.Text = Campo_descripcion_tablas.Trim
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Letra As Object
        ' Same digits, Backspace and Enter whitelist as TextBox24.
        Letra = "0123456789" & Chr(8) & Chr(13)
        If InStr(Letra, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            ' '*' shows the date control's own Mensaje text in WinPopup1 instead of opening a
            ' table search.
            Call Principal.Mensaje(Me.Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter here ends the NumericUpDown1, Fecha2 chain on btAceptar.
        If KeyAscii = 13 Then btAceptar.Focus()
        If KeyAscii = 42 Then
            Call Principal.Mensaje(Me.Fecha2.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub


    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then
            ' NUMRESPONSABLE is passed as both the key column and the number column.
            Buscar_Tabla("RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", "Buscar Responsables", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The key is compared with the string "0" here, whereas most other lookups compare it
            ' with the number 0.
            If Campo_clave_tablas <> "0" Then
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda23.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' One step of the header chain TextBox6, TxtMoneda1, TxtMoneda2, TxtMoneda23, TextBox23,
        ' TextBox9.
        If KeyAscii = 13 Then TextBox23.Focus()

        If KeyAscii = 0 Then e.Handled = True

    End Sub


    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' The currency key stored in this Tag is later read by TextBox23, which restricts its
        ' payment-order search to this currency.
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = 13 Then TxtMoneda23.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            ' consultaproductos takes no arguments but reports through the same Campo_* fields;
            ' the product description is written into the editable TextBox10.
            consultaproductos()
            If Campo_clave_tablas <> 0 Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                Me.TextBox10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Enter jumps to TextBox35 and skips TextBox10; TextBox10 has its own Enter step into
        ' TxtMoneda3.
        If KeyAscii = 13 Then TextBox35.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Tipos de Gastos", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox11.Tag = Campo_clave_tablas
                Me.TextBox11.Text = Campo_numero_tablas
                Me.Label35.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then TextBox12.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        ' Asc(e.KeyChar) is evaluated in each test instead of being kept in a local, with the same
        ' result; Enter here leads to cmdGrabar after TextBox11.
        If Asc(e.KeyChar) = 13 Then cmdGrabar.Focus()
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox12.Tag = Campo_clave_tablas
                Me.TextBox12.Text = Campo_numero_tablas
                Me.Label32.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then e.Handled = True

    End Sub


    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' StringCadena is the allowed-character list, and a key not in it becomes 0 and is
        ' swallowed. Enter and '*' are acted on only if StringCadena contains them, since both
        ' tests sit in the Else branch.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' An empty TextBox14 ends the order panel at cmdAceptarOrden; otherwise entry
                ' continues to the order number in TextBox15.
                If TextBox14.Text = "" Then
                    cmdAceptarOrden.Focus()
                Else
                    TextBox15.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Unlike the header lookups, a 0 key clears Tag and Text, so cancelling the search
                ' also empties an earlier choice.
                If Campo_clave_tablas = 0 Then
                    Me.TextBox14.Tag = 0
                    Me.TextBox14.Text = ""
                Else
                    Me.TextBox14.Tag = Campo_clave_tablas
                    Me.TextBox14.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' An order cannot be entered before its comprobante type. With TextBox14 empty, the user
        ' is told so and sent back, and this branch does no filtering and no Handled setting.
        If Me.TextBox14.Text = "" Then
            Call Principal.Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox14.Focus()
        Else
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                If KeyAscii = 13 Then
                    pbActualizarOrdenCompra.Focus()
                End If
                If KeyAscii = 42 Then
                    ' Keys come from the tags through Val: tags "15" and "3" give CODPROVEEDOR =
                    ' 15 AND CODCOMPROBANTE = 3, and an empty tag gives 0. The filter string ends
                    ' with an open CODEMPRESA = comparison.
                    Buscar_Tabla("ORDENCOMPRA", "CONVERT(VARCHAR(10), FECHAORDEN, 103)", "CODORDENCOMPRA", "NUMORDENCOMPRA", "Buscar Orden de Compra", "CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox14.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas = 0 Then
                        Me.TextBox15.Tag = 0
                        Me.TextBox15.Text = ""
                    Else
                        Me.TextBox15.Tag = Campo_clave_tablas
                        Me.TextBox15.Text = Campo_numero_tablas
                    End If
                    e.Handled = True
                End If
            End If
            If KeyAscii = 0 Then e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' An empty expense code ends the expense panel at cmdAceptarGasto; otherwise entry
                ' continues to the currency in TextBox17.
                If TextBox16.Text = "" Then
                    cmdAceptarGasto.Focus()
                Else
                    TextBox17.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("GASTOCOMPRA", "DESGASTO", "CODGASTO", "NUMGASTO", "Buscar Gastos", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A 0 key clears Tag and Text; only the Else branch writes Label41.
                If Campo_clave_tablas = 0 Then
                    Me.TextBox16.Tag = 0
                    Me.TextBox16.Text = ""
                Else
                    Me.TextBox16.Tag = Campo_clave_tablas
                    Me.TextBox16.Text = Campo_numero_tablas
                    Me.Label41.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda18.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                ' As with TextBox16, cancelling clears the code, and only a real choice writes
                ' Label45.
                If Campo_clave_tablas = 0 Then
                    Me.TextBox17.Tag = 0
                    Me.TextBox17.Text = ""
                Else
                    Me.TextBox17.Tag = Campo_clave_tablas
                    Me.TextBox17.Text = Campo_numero_tablas
                    Me.Label45.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox18.Text = "" Then
                    cmdAceptarPorcentaje.Focus()
                Else
                    TxtMoneda22.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Cancelling clears code, Tag and Label48 together.
                If Campo_clave_tablas = 0 Then
                    Me.TextBox18.Tag = 0
                    Me.TextBox18.Text = ""
                    Me.Label48.Text = ""
                Else
                    Me.TextBox18.Tag = Campo_clave_tablas
                    ' Instead of using the Campo_* number and description, both values are fetched
                    ' again by the chosen key and EmpCodigo: one Descripcion_Tabla call for
                    ' NUMTIPOCLIENTE and one for DESTIPOCLIENTE.
                    Me.TextBox18.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Me.Label48.Text = Principal.funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' There is no Else here, so the Enter and '*' tests below still run, and they see 0 for
        ' any key that StringCadena rejects.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            ' Payment orders are joined to PROVEEDOR for the name. The filter keeps rows with
            ' SALDO > 0, ESTADO = 1, no CODCOMPRA and the currency key from TextBox6.Tag, so an
            ' empty tag gives CODMONEDA = 0. Extra columns show the date, concept and amount with
            ' two decimals.
            Buscar_Tabla("ORDENPAGO OP INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR", "RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)", "NROORDEN", "OP.NROORDEN", "Buscar Orden de Pago", "SALDO > 0 AND CODMONEDA = " & Val(TextBox6.Tag) & " AND CODCOMPRA IS NULL AND ESTADO = 1 AND OP.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECORDEN,103)", "Fecha", "RTRIM(CONCEPTO)", "Concepto", "ISNULL(LTRIM(STR(IMPORTE,18,2)),0)", "Importe", "", "", "")

            ' The key is compared with the string "0". On a choice, the box shows NROORDEN, the
            ' key column itself, and MdBuscador.Campo3_clave is handed to TxtMoneda29.TextoSQL.
            If Campo_clave_tablas = "0" Then
                TextBox23.Text = ""
            Else
                TextBox23.Text = Campo_clave_tablas
                TxtMoneda29.TextoSQL(MdBuscador.Campo3_clave)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter on TextBox25, the end of the TxtMoneda16, TxtMoneda13 chain, sends "linea"
            ' through textfocus2 rather than txtFocus.
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then

            ' Enter on the last amount of a detail line sends "linea" through txtFocus, like the
            ' Volcar2 button.
            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Chain TxtMoneda10, TxtMoneda11, then cmdGrabar.
        If KeyAscii = 13 Then TxtMoneda11.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then cmdGrabar.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox25.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' TxtMoneda16, TxtMoneda13 and TextBox25 form a chain that ends in the textfocus2 signal.
        If KeyAscii = 13 Then TxtMoneda13.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda18.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Expense panel amounts are each filtered by StringCadena, and Enter walks TxtMoneda18,
        ' TxtMoneda19, TxtMoneda21, then pbActualizarGasto.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda19.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda21.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda21.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then pbActualizarGasto.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda22.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' The percentage value is filtered by StringCadena, and Enter leads to
        ' pbActualizarPorcentaje.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then pbActualizarPorcentaje.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        Dim Letra As Object
        ' vbCr is the same character as Chr(13), so this is TextBox4's whitelist of digits, Enter
        ' and Backspace; Handled blocks other keys from the editor's text.
        Letra = "0123456789" & vbCr & Chr(8)
        If InStr(Letra, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Arrow keys step to the neighbours of TextBox2 in the Enter chain: Up goes back to
        ' TextBox8 and Down goes forward to TextBox24. Arrows are caught in KeyDown because they
        ' raise no KeyPress.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub


End Class
End Namespace
