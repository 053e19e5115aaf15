' Keyboard handling for the sales form. KeyPress handlers move focus forward on Enter, open a
' lookup on '*', and in the customer box open a quick-customer dialog on '+'. KeyDown handlers
' move focus between fields with the Up and Down arrows. Every lookup goes through Buscar_Tabla,
' and its result is read afterwards from the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas, so those must be read right after the call that filled them. A textbox
' Tag holds the record key, Text holds the visible number and a label holds the description; some
' handlers first filter keys through StringCadena, and a rejected character becomes 0, which each
' handler's final check swallows.
Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region

    ''' <summary>
    ''' Customer code box. Keys pass through the StringCadena filter, then Enter, then '+' and '*',
    ''' and any key left at 0 is swallowed at the end.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' KeyAscii is a local copy of the character. Changing it never changes e.KeyChar; it only
        ' decides which later branches run and whether e.Handled is set.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr is 1-based and returns 0 when the character is absent, so a character missing from
        ' StringCadena becomes 0 and is swallowed. Enter, '+' and '*' act here only if
        ' StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        ' Enter jumps to the seller box TextBox7; focus moves but the character is not marked as
        ' handled.
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        ' Character 43 is '+'. It opens the quick-customer dialog only while the box is editable,
        ' so a read-only customer box ignores it.
        If KeyAscii = 43 And TextBox2.ReadOnly = False Then
            Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
            Dim FrmRapido As New ClienteRapido
            ' The dialog receives the branch key from TextBox17.Tag, the same key
            ' TextBox17_Validated uses, and the popup used for this form's messages.
            FrmRapido.codSucursal = TextBox17.Tag
            FrmRapido.win = WinPopup1
            ' On OK the new customer's number goes into the box, and the label shows the two
            ' dialog name fields joined by a space; Tag is not written on this path.
            If FrmRapido.ShowDialog = Windows.Forms.DialogResult.OK Then
                TextBox2.Text = FrmRapido.TextBox1.Text
                Label19.Text = FrmRapido.TextBox3.Text & " " & FrmRapido.TextBox2.Text
            Else
                ' On cancel the key, number and name are all cleared, so no half-filled customer
                ' remains.
                TextBox2.Tag = 0 'cod
                TextBox2.Text = ""
                Label19.Text = ""
            End If
            ' The dialog is disposed whatever the result, so its textboxes must be read before
            ' this line.
            FrmRapido.Dispose()
            ' The form is re-enabled before Focus, since a control on a disabled form cannot take
            ' focus.
            Me.Enabled = True
            TextBox2.Focus()
            ' TextBox2_Validated is run directly with this handler's sender and event args, so the
            ' new or cleared number gets the same handling as when the user leaves the box.
            TextBox2_Validated(sender, e)
            ' Zeroing KeyAscii makes the final check swallow the '+', so it never appears in the
            ' customer number.
            KeyAscii = 0
        End If
        ' Character 42 is '*'; like '+', it is ignored while the box is read-only.
        If KeyAscii = 42 And TextBox2.ReadOnly = False Then '* 
            ' CLIENTES is searched by trimmed surname and name joined with a space. CODCLIENTE
            ' comes back as the key and NUMCLIENTE as the number, with RUC and NUMCEDULA shown as
            ' extra columns headed Ruc and Cédula.
            Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "", "", 0, "100")
            ' A key of "0" means nothing was chosen, and all three fields keep their previous
            ' values. A chosen key of 57 would set Tag to 57 and show the number and name returned
            ' with it.
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Val(Campo_clave_tablas)
                TextBox2.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            ' The '*' is marked handled here directly, because KeyAscii is still 42 and the final
            ' check would not catch it.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Seller box. Enter skips TextBox18 and goes straight to the product box TextBox9, whereas the
    ''' Down arrow goes to TextBox18.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        ' '*' opens the VENDEDOR lookup even when the box is read-only, unlike the customer box.
        ' With no selection, the box keeps its previous values.
        If KeyAscii = 42 Then '* 
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' This handler has no StringCadena filter, so KeyAscii is 0 only for a NUL character and
        ' every other key reaches the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter from TextBox18 also goes to the product box.
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The currency lookup fills only Tag and Text; no description label is set for it.
        If KeyAscii = 42 Then '* 
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        ' Enter moves to TxtMoneda1, which is also the next field in the arrow-key chain.
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler serves TxtMoneda1, as its Handles clause shows; Enter moves
    ''' on to TxtMoneda17.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda17.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter from TxtMoneda17 reaches the product box, ending the header part of the Enter
        ' chain.
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' '*' works only while the product box is editable. The lookup joins PRODUCTOS with IVA
        ' and lists active products, with a filter ending in "P.CODEMPRESA = ". Its Precio column
        ' is the highest PRECIOVENTA times COHEFICIENTE, formatted by STR with width 10 and no
        ' decimals, then trimmed: 100 times 1.1 shows "110", and a product with no PRECIO rows
        ' shows '0' through ISNULL.
        If KeyAscii = 42 And TextBox9.ReadOnly = False Then
            '*
            Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA", "P.DESPRODUCTO",
                    "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ",
                    "", "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO), '0')))",
                    "Precio", "", "", "", "",
                    "", "", "", "", 0, "100")
            ' Here the key is compared with the number 0, and on 0 nothing changes. Otherwise the
            ' raw key, not passed through Val, goes into Tag and the CODIGOBARRA value goes into
            ' Text.
            If Campo_clave_tablas = 0 Then
            Else
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        ' Enter on an empty product box runs limpiarDetalle. Focus then goes to cmdCancelar when
        ' detVentas has no rows, or VerificaContadoCredito runs when a row exists. With a product
        ' typed, Enter moves on to TxtMoneda33.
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
        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub txtmoneda33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The line fields continue in order: TxtMoneda33, TxtMoneda3, TxtMoneda4.
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub txtmoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtmoneda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' When TxtMoneda4 is read-only, TxtMoneda5 is skipped and entry ends on txtFocus. The
            ' text "linea" is written before Focus, so it is already in txtFocus when that box
            ' gets focus.
            If TxtMoneda4.ReadOnly = True Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' This is the same ending as the read-only branch above, reached from TxtMoneda5.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' TxtMoneda16, TextBox25 and TxtMoneda13 form a separate Enter chain that ends on
        ' textfocus2.
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' This mirrors the txtFocus ending: "linea" is written into textfocus2 before it takes
            ' focus.
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves from TxtMoneda10 to TxtMoneda11; no handler here takes focus further.
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox25_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' TextBox22 leads to NumericUpDown1 and then to btAceptar, which receives focus but is
            ' not clicked.
            NumericUpDown1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter has no effect in TextBox10.
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher type box, filtered through StringCadena like the customer box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        ' Enter on an empty box goes to cmdAceptarPresupuesto. With a type filled, it goes to
        ' TextBox5, whose handler requires this box to be filled.
        If KeyAscii = 13 Then
            If TextBox8.Text = "" Then
                cmdAceptarPresupuesto.Focus()
            Else
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then '* 
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' Unlike the customer box, a lookup with no selection clears the key and number, so a
            ' cancelled search leaves the box empty.
            If Campo_clave_tablas = 0 Then
                TextBox8.Tag = 0
                TextBox8.Text = ""
            Else
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' This check runs before any other. While TextBox8 is empty, every key, Enter included, shows
    ''' the message, sends focus back to TextBox8 and is swallowed, so TextBox8 must be filled
    ''' before anything can be typed here.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox8.Focus()
            e.Handled = True
            Exit Sub
        End If
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        ' Enter calls AgregarPresupuestoVenta with whatever is in the box.
        If KeyAscii = 13 Then
            AgregarPresupuestoVenta()
        End If
        ' The filter is built from the current keys. With customer Tag 15 and voucher Tag 2, it
        ' selects CODCLIENTE 15 and CODCOMPROBANTE 2, excludes any CODPRESUPUESTO already in
        ' VENTASPRESUPUESTO, requires ESTADO = 0 and ends with "CODEMPRESA = ". The date is shown
        ' in SQL Server style 103.
        If KeyAscii = 42 Then '* 
            Buscar_Tabla("PRESUPUESTOVENTAS", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "CODPRESUPUESTO", "NUMPRESUPUESTO", "Buscar Presupuesto de Venta", "CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODPRESUPUESTO NOT IN (SELECT CODPRESUPUESTO FROM VENTASPRESUPUESTO) " &
                         " AND ESTADO = 0 AND CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' A lookup with no selection clears the key and number.
            If Campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
            Else
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Container box, filtered through StringCadena.
    ''' </summary>
    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        ' Enter on an empty box goes to cmdAceptarEnvase; otherwise it goes to TxtMoneda28.
        If KeyAscii = 13 Then
            If TextBox19.Text = "" Then
                cmdAceptarEnvase.Focus()
            Else
                TxtMoneda28.Focus()
            End If
        End If
        If KeyAscii = 42 Then '* 
            Buscar_Tabla("ENVASE", "DESENVASE", "CODENVASE", "NUMENVASE", "Buscar Envase", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' With no selection, Label39 is cleared together with the key and number, so the label
            ' does not keep an old description.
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TxtMoneda28_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda30.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter on TxtMoneda30 calls AgregarEnvase; focus is not moved here.
        If KeyAscii = 13 Then
            AgregarEnvase()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow handlers form a vertical chain: TextBox17, TextBox3, Fecha1, TextBox2, TextBox7,
    ''' TextBox18, TextBox6, TxtMoneda1, TxtMoneda17, TextBox9, TxtMoneda33, TxtMoneda3, TxtMoneda4,
    ''' TxtMoneda5. Up from TextBox17 wraps to TxtMoneda5, and keys other than the two arrows get no
    ''' handling.
    ''' </summary>
    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual   
                TxtMoneda5.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual        
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual  
                TextBox17.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual     
                Fecha1.Focus()
        End Select

    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                'Busca el control ubicado arriba del control actual   
            Case Keys.Down
                'Busca el control ubicado debajo del control actual  
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual  
                Fecha1.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual     
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual   
                TextBox2.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual  
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual   
                TextBox7.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual  
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TextBox18.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TextBox6.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TxtMoneda17.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda17_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TxtMoneda1.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the product box returns to the customer box, skipping the seller and currency
    ''' fields.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TextBox2.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TxtMoneda33.Focus()
        End Select
    End Sub
    Private Sub txtmoneda33_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TextBox9.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual
                TxtMoneda33.Focus()

            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TxtMoneda4.Focus()
        End Select

    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TxtMoneda3.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TxtMoneda5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from TxtMoneda5 wraps to TextBox17 at the top, closing the loop.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TxtMoneda4.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual   
                TxtMoneda13.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TxtMoneda2, TextBox4 and TxtMoneda6 point into the main chain, but no handler here moves
    ''' focus to them.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual  
                TxtMoneda1.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual  
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TextBox3.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                Fecha1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Both arrow cases are empty, so arrows get no special handling in TextBox10.
    ''' </summary>
    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down

        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TxtMoneda5.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual  
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox8 and TextBox5 send both arrows to each other, toggling between the two.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TextBox5.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TextBox5.Focus()
        End Select

    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual  
                TextBox8.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual  
                TextBox8.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox19 and TxtMoneda28 toggle the same way. TxtMoneda30 sends Up to TxtMoneda28 and Down
    ''' to TextBox19.
    ''' </summary>
    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TxtMoneda28.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TxtMoneda28.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda28_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual 
                TextBox19.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual 
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda30_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Busca el control ubicado arriba del control actual    
                TxtMoneda28.Focus()
            Case Keys.Down
                'Busca el control ubicado debajo del control actual    
                TextBox19.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' validacion_codigo_tabla_dependiente is given cmdGrabar, the box, Label31, the SUCURSAL
    ''' columns and EmpCodigo, and its result is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        ' With a branch in the box, codSucursalPertenece takes that branch's CODSUCURSALPERTENECE,
        ' looked up by TextBox17.Tag after the call above. A null or 0 value falls back to the
        ' branch itself: Tag 3 with no value gives 3, and Tag 3 with value 1 gives 1. An empty box
        ' leaves codSucursalPertenece unchanged.
        If TextBox17.Text <> "" Then
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox17.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = TextBox17.Tag
        End If

    End Sub


End Class
End Namespace
