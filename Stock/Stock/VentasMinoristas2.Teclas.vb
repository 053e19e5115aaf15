' Handles the keyboard for this sales form. KeyPress handlers move focus to the next field on
' Enter (code 13), open a table lookup on '*' (code 42), and in some fields drop characters not
' found in StringCadena. KeyDown handlers move focus with the Up and Down arrows. After each
' lookup through Buscar_Tabla, the handler reads Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas and treats a key of 0 as no choice. Enter in the item, quote and
' container fields leads to agregarDetalle, VerificaContadoCredito, AgregarPresupuestoVenta or
' AgregarEnvase, and TextBox17's Validated handler sets codSucursalPertenece.
Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Client code field. Enter moves to TextBox7, which skips TextBox18 and TextBox6. '+' (code
    ''' 43) creates a client in ClienteRapido, and '*' searches existing clients. Both are ignored
    ''' while the box is ReadOnly.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' The character becomes a numeric code so it can be compared with 13, 42 and 43. Setting
        ' KeyAscii to 0 marks the key for suppression at the end of the handler.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A character that InStr cannot find in StringCadena is dropped. This means Enter, '*' and
        ' '+' must also be in StringCadena, or none of the branches below can run.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
            If KeyAscii = 43 And Not TextBox2.ReadOnly Then
                Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
                Dim NClientes As New ClienteRapido
                ' CLng needs TextBox17.Tag to hold a value convertible to Long, so the branch in
                ' TextBox17 should be resolved before '+' is used here.
                NClientes.codSucursal = CLng(TextBox17.Tag)
                NClientes.win = WinPopup1
                ' When OK is pressed, the new client's number goes into TextBox2 and the label is
                ' built from the dialog's TextBox3, a space and TextBox2. The Tag is not touched
                ' in this branch.
                If NClientes.ShowDialog = DialogResult.OK Then
                    TextBox2.Text = NClientes.TextBox1.Text
                    Label19.Text = NClientes.TextBox3.Text + " " + NClientes.TextBox2.Text
                Else
                    ' On cancel, Tag, Text and label are all cleared, so no earlier client remains
                    ' selected.
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                End If
                ' The dialog is disposed only after its text boxes have been read; reading them
                ' after Dispose would touch released controls.
                NClientes.Dispose()
                Me.Enabled = True
                TextBox2.Focus()
                ' The validation handler runs directly on the value just filled in, without
                ' waiting for focus to leave the field. Zeroing KeyAscii afterwards keeps the '+'
                ' out of the box.
                TextBox2_Validated(sender, e)
                KeyAscii = 0
            End If
            If KeyAscii = 42 And Not TextBox2.ReadOnly Then
                ' Client lookup. The description is APELLIDO and NOMBRE trimmed and joined by a
                ' space, the key is CODCLIENTE and the shown number is NUMCLIENTE, with RUC and
                ' NUMCEDULA as extra columns titled Ruc and Cédula.
                Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "", "", 0, "100")
                ' A key of "0" counts as no selection, and then the previous client is left
                ' untouched. For example, a returned key "57" gives Tag 57 through Val.
                If Not Campo_clave_tablas = "0" Then
                    TextBox2.Tag = Val(Campo_clave_tablas)
                    TextBox2.Text = Campo_numero_tablas
                    Label19.Text = Campo_descripcion_tablas
                End If
                ' Handled is set whether or not a client was chosen, so the '*' itself never
                ' appears in the field.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Salesperson field. Enter jumps to the product code in TextBox9, and '*' searches VENDEDOR,
    ''' filling Tag, Text and Label29 when a key other than "0" comes back.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in TextBox18 goes straight to the product code field.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Currency field. '*' searches MONEDA and fills only Tag and Text, with no description label.
    ''' Enter then moves to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Handles TxtMoneda1 despite its name. Enter moves on to TxtMoneda17.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda17.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in TxtMoneda17 ends the header chain at the product code field TextBox9.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Product code field. '*' opens a product search, and Enter either moves into the line fields
    ''' or, on an empty code, closes the item entry.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 And Not TextBox9.ReadOnly Then
            ' The lookup joins PRODUCTOS with IVA and filters on PRODUCTOACTIVO = 1. Its Precio
            ' column is the highest PRECIOVENTA times I.COHEFICIENTE, formatted by STR with width
            ' 10 and no decimals, trimmed, and '0' when there is no price. For example, 100 × 1.1
            ' gives "110", and 1234.56 × 1 rounds to "1235".
            Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO), '0')))", "Precio", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        ' An empty code means no more items. The detail entry is reset, and focus goes to
        ' cmdCancelar if detVentas has no rows, otherwise the flow continues into
        ' VerificaContadoCredito.
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                limpiarDetalle()
                If detVentas.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                Else
                    VerificaContadoCredito()
                End If
            Else
                TxtMoneda33.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in TxtMoneda33 moves to TxtMoneda3.
    ''' </summary>
    Private Sub txtmoneda33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter here adds the line through agregarDetalle and returns to TextBox9 for the next item,
    ''' but only when TxtMoneda33 holds a value above zero. Otherwise focus moves on to TxtMoneda4.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            If TxtMoneda33.Text > 0 Then
                Call agregarDetalle()
                TextBox9.Focus()
            Else
                TxtMoneda4.Focus()
            End If
        End If
        ' '+' calls MostrarEnvase under the same rule, only when TxtMoneda33 is above zero.
        If KeyAscii = 43 And TxtMoneda33.Text > 0 Then Call MostrarEnvase()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' When TxtMoneda4 is ReadOnly, TxtMoneda5 is skipped. Focus then goes to txtFocus with the
    ''' text "linea", the same end state that Enter in TxtMoneda5 produces.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda4.ReadOnly = True Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda5.Focus()
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in TxtMoneda5 writes "linea" into txtFocus before focusing it, so txtFocus holds that
    ''' text when it receives focus.
    ''' </summary>
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' This Enter chain runs TxtMoneda16 → TextBox25 → TxtMoneda13 → textfocus2.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox25.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same step as TxtMoneda5 but for textfocus2: "linea" is written first, then focus moves.
    ''' </summary>
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in TxtMoneda10 moves to TxtMoneda11.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda11.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda13.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter runs TextBox22 → NumericUpDown1 → btAceptar.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then NumericUpDown1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then btAceptar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Voucher type field for importing a quote. Characters outside StringCadena are dropped. Enter
    ''' on an empty field goes to cmdAceptarPresupuesto, otherwise to the quote number in TextBox5.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0

        Else
            If KeyAscii = 13 Then
                If TextBox8.Text = "" Then cmdAceptarPresupuesto.Focus() Else TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                ' Unlike the client lookup, a key of 0 here clears both Tag and Text, so a
                ' cancelled search also removes any earlier voucher type.
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas = 0 Then
                    TextBox8.Tag = 0
                    TextBox8.Text = ""
                Else
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If


        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Quote number field. Every key is refused until TextBox8 has text, because the quote search
    ''' below filters on TextBox8's Tag.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox8.Focus()
            e.Handled = True
            Exit Sub
        End If

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0

        Else
            ' Enter hands the entered quote to AgregarPresupuestoVenta.
            If KeyAscii = 13 Then AgregarPresupuestoVenta()
            If KeyAscii = 42 Then
                ' Quote search. The date is shown as dd/mm/yyyy (CONVERT style 103). Only quotes
                ' are listed that belong to the client in TextBox2's Tag, are absent from
                ' VENTASPRESUPUESTO, have ESTADO = 0 and match the voucher type in TextBox8's Tag.
                ' Val turns each Tag into a number, so a client Tag of 12 puts "CODCLIENTE = 12"
                ' into the filter.
                Buscar_Tabla("PRESUPUESTOVENTAS", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "CODPRESUPUESTO", "NUMPRESUPUESTO", "Buscar Presupuesto de Venta", "CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODPRESUPUESTO NOT IN (SELECT CODPRESUPUESTO FROM VENTASPRESUPUESTO) " & " AND ESTADO = 0 AND CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas = 0 Then
                    TextBox5.Tag = 0
                    TextBox5.Text = ""
                Else
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Container field. It uses the same character filter. Enter on an empty value goes to
    ''' cmdAceptarEnvase, otherwise to TxtMoneda28, and '*' searches ENVASE, clearing or filling
    ''' Tag, Text and Label39 together.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox19.Text = "" Then cmdAceptarEnvase.Focus() Else TxtMoneda28.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("ENVASE", "DESENVASE", "CODENVASE", "NUMENVASE", "Buscar Envase", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas = 0 Then
                    TextBox19.Tag = 0
                    TextBox19.Text = ""
                    Label39.Text = ""
                Else
                    TextBox19.Tag = Campo_clave_tablas
                    TextBox19.Text = Campo_numero_tablas
                    Label39.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Enter in TxtMoneda28 moves to TxtMoneda30.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda30.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in TxtMoneda30 hands the container entry to AgregarEnvase.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then AgregarEnvase()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The arrow chain forward is TextBox17 → TextBox3 → Fecha1 → TextBox2 → TextBox7 → TextBox18 →
    ''' TextBox6 → TxtMoneda1 → TxtMoneda17 → TextBox9 → TxtMoneda33 → TxtMoneda3 → TxtMoneda4 →
    ''' TxtMoneda5, and then back to TextBox17. Up in TextBox17 closes the loop at TxtMoneda5.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the product code skips back to the client field TextBox2, not to TxtMoneda17, so the
    ''' chain is not symmetric here.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda33.Focus()
        End Select
    End Sub
    Private Sub txtmoneda33_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda33.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from TxtMoneda5 wraps around to TextBox17, the start of the chain.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox22 goes to TxtMoneda13, and Down goes to NumericUpDown1, matching its Enter
    ''' target.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda13.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TxtMoneda2 is not part of the main loop. Up goes to TxtMoneda1 and Down goes to TextBox2.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox4 sits outside the loop, but its arrows lead to TextBox3 and Fecha1, the same targets
    ''' TextBox17 and TextBox3 use.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down

        End Select
    End Sub
    ''' <summary>
    ''' TxtMoneda6 sits outside the loop. Up goes to TxtMoneda5 and Down to the product code.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox8 and TextBox5 form a two-field pair, so either arrow switches between them.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox19 and TxtMoneda28 also toggle with either arrow. TxtMoneda30 joins them only through
    ''' its own handler below.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda28.Focus()
            Case Keys.Down
                TxtMoneda28.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda28.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' On leaving the branch field, the code is checked against SUCURSAL for EmpCodigo and the
    ''' resulting text is shown through Mensaje. After that, the branch codSucursalPertenece refers
    ''' to is worked out.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox17.Text <> "" Then
            ' ISNULL turns a missing CODSUCURSALPERTENECE into 0, so a branch with no parent falls
            ' back to its own code. For example, branch 5 with no parent gives 5, and branch 7
            ' whose parent is 2 gives 2.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox17.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = TextBox17.Tag
        End If
    End Sub

End Class
End Namespace
