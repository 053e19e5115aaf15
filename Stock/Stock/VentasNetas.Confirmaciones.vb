' Handles keyboard lookups and navigation, yes/no confirmation dialogs, net price recalculation
' and client RUC and ID updates for the VentasNetas sales form. The key handlers move focus on
' Enter and arrow keys. On '*' they call Buscar_Tabla_Ultimo and copy the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas results into a text box's
' Tag and Text and a label. The confirmar* methods show a modal frmMensajeSiNo and leave the typed
' answer in the shared field sino, which the caller reads after the call returns. Option Compare
' Text makes this file's string = and <> comparisons case-insensitive, so a typed "abc-1" equals a
' stored "ABC-1".
Option Compare Text
Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filters the client-number box through the StringCadena whitelist. Enter moves on to
    ''' TextBox18, and '*' opens a client lookup that shows ID, RUC and phone columns.
    ''' </summary>
    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A character absent from StringCadena gets KeyAscii = 0 and is swallowed by the check at
        ' the end. Enter and '*' are only handled if they are in the whitelist.
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", _
                                    "NUMCEDULA", "Cedula", "RUC", "Ruc", "TELEFONO", "Teléfono", "", "", "", "")
                ' "0" means the lookup returned no client, so the box, its Tag and the name label
                ' are cleared rather than left holding a previous client.
                If Campo_clave_tablas = "0" Then
                    Me.TextBox29.Tag = 0
                    Me.TextBox29.Text = ""
                    Me.Label47.Text = ""

                Else
                    ' Tag keeps the internal client key, Text the visible client number and
                    ' Label47 the name built from APELLIDO and NOMBRE.
                    Me.TextBox29.Tag = Campo_clave_tablas
                    Me.TextBox29.Text = Campo_numero_tablas
                    Me.Label47.Text = Campo_descripcion_tablas

                End If

                ' Marks the '*' as handled so it is not typed into the box after the lookup fills
                ' it.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills the discount box from the maximum discount that sentautorizacion.MaximoDescuento
    ''' returns for the product in TextBox3.Tag, this machine, company and branch.
    ''' </summary>
    Private Sub TxtMoneda17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Click
        ' With tipoprecio = 1 the maximum is applied directly. Otherwise the box changes only when
        ' the maximum exceeds PorcientoDescuento.
        If tipoprecio = 1 Then
            Me.TxtMoneda17.Text = sentautorizacion.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
            TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
        Else
            If sentautorizacion.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) > PorcientoDescuento Then
                ' PorcientoDescuento plus the difference works out to the maximum itself, e.g. 10
                ' + (15 - 10) = 15, so the box ends holding the authorised maximum.
                Me.TxtMoneda17.Text = PorcientoDescuento + (sentautorizacion.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) - PorcientoDescuento)
                TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recalculates precioventaneto in every detVentas row in three ordered steps: discount off the
    ''' gross price, optional tax removal, then commission off the result. Each step rounds to
    ''' canDecimales.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        Dim fila As Integer
        Dim codproducto As Long
        Dim canStock As Long
        Dim precioventaneto As Decimal
        Dim porciento As Decimal
        Dim cantidad As Decimal
        Dim piva As Decimal
        Dim precio As Decimal
        ' The commission rate is read from TxtMoneda27 once for all rows, so its text must convert
        ' to a number. An empty box raises a conversion error before any row changes.
        porcenComision = TxtMoneda27.Text
        If detVentas.Rows.Count > 0 Then
            For fila = 0 To detVentas.Rows.Count - 1
                codproducto = detVentas.Rows(fila)("codproducto")
                canStock = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, True)

                cantidad = detVentas.Rows(fila)("cantidad")
                precio = detVentas.Rows(fila)("precioventabruto")
                ' The discount rate comes from the field porcen, not from a box, and is taken from
                ' the gross price. For example, gross 110 with porcen 10 gives 11, so the net
                ' price becomes 99.
                porciento = (precio * porcen) / 100
                porciento = porciento.Round(porciento, canDecimales)
                ' The discounted price is written back first so the tax step below starts from the
                ' row value rather than the gross.
                detVentas.Rows(fila)("precioventaneto") = (detVentas.Rows(fila)("precioventabruto") - porciento)

                precioventaneto = detVentas.Rows(fila)("precioventaneto")
                If detVentas.Rows(fila)("iva") > 0 Then
                    ' Tax is removed only for taxed rows and only when TextBox11 holds 1. With
                    ' poriva 10 the net 99 is divided by 1.10, giving 90.
                    If TextBox11.Text = 1 Then
                        precioventaneto = detVentas.Rows(fila)("precioventaneto")
                        piva = detVentas.Rows(fila)("poriva")
                        precioventaneto = precioventaneto.Round(precioventaneto / ((100 + piva) / 100), canDecimales)
                        detVentas.Rows(fila)("precioventaneto") = precioventaneto
                    End If
                End If
                ' The commission is taken from the price after tax removal. Continuing the example
                ' with porcenComision 5, 5% of 90 is 4.5, leaving 85.5 stored in the row.
                porciento = (precioventaneto * porcenComision) / 100
                porciento = porciento.Round(porciento, canDecimales)
                precioventaneto = precioventaneto - porciento
                detVentas.Rows(fila)("precioventaneto") = precioventaneto
            Next
        End If

    End Sub
    ''' <summary>
    ''' Shared by both colour pickers. It repaints the form and stores each picker's colour name in
    ''' Color1 and Color2. Color.Name gives a known colour's name, or else its ARGB value as hex
    ''' digits.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    Private Sub confirmarImpresiondescuento()
    End Sub
    ''' <summary>
    ''' Asks whether to invoice a product without enough stock. The reply, trimmed and upper-cased,
    ''' is left in sino for the caller to test.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim frm As New frmMensajeSiNo
        ' sino is cleared first so a reply left over from an earlier dialog is never read if this
        ' one returns nothing.
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "

        frm.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "

        ' ShowDialog blocks until the dialog closes, so the answer box is read only after the user
        ' has finished typing.
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        ' Disposal comes after the answer is read because the text lives in the dialog's own
        ' TextBox19.
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Same dialog pattern as above, asking whether to invoice a client that has neither a RUC nor
    ''' a cedula on file. The answer lands in sino.
    ''' </summary>
    Private Sub confirmarCliente()
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "ESTE CLIENTE NO REGISTRA EL RUC NI CEDULA "

        frm.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "

        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Same dialog pattern, warning that the cash register is already closed and asking whether to
    ''' go on. The reply is in sino.
    ''' </summary>
    Private Sub confirmarCierreCaja()
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "ESTA CAJA YA FUE CERRADA "

        frm.Label1.Text = "DESEA CONTINUAR DE TODOS MODOS? "

        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Same dialog pattern, raised for a discount above 50%. The caller decides from sino whether
    ''' to keep it.
    ''' </summary>
    Private Sub confirmardescuento()
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "ESTA REGISTRANDO UN DESCUENTO MAYOR AL 50%"

        frm.Label1.Text = "DESEA CONTINUAR? "

        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox9. '*' opens the payment-form lookup, but only while the box is
    ''' editable.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 And TextBox30.ReadOnly = False Then

            ' The filter restricts the lookup to payment forms with CAJA = 1 and ends with the
            ' company column, for Buscar_Tabla_Ultimo to complete.
            Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Forma Cobro", "CAJA = 1 AND CODEMPRESA = ", "", _
                                "", "", "", "", "", "", "", "", "", "", "")

            ' Unlike the client box, a lookup that returns key 0 leaves the current payment form
            ' unchanged instead of clearing it.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox30.Tag = Campo_clave_tablas
                Me.TextBox30.Text = Campo_numero_tablas
                Me.Label41.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If
        ' No whitelist is applied in this handler, so this check only catches a NUL character.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Arrow keys walk the field chain: Up goes back to the payment-condition box and Down goes on
    ''' to TextBox9.
    ''' </summary>
    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves to the payment-form box. '*' on an editable box opens the payment-condition
    ''' lookup, which shows the condition's percentage.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox30.Focus()
        End If
        If KeyAscii = 42 And TextBox20.ReadOnly = False Then

            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", _
                                "PORCENTAJE", "Porcentaje", "", "", "", "", "", "", "", "")
            ' As with the payment form, a key of 0 keeps the previous condition.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox20.Tag = Campo_clave_tablas
                Me.TextBox20.Text = Campo_numero_tablas
                Me.Label40.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Up returns to TextBox18 and Down goes forward to the payment-form box, matching the Enter
    ''' order TextBox20, TextBox30, TextBox9.
    ''' </summary>
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Prompts for the selected client's RUC, or for the cedula when the RUC prompt is left blank.
    ''' It validates the entry and saves it with sentVentas.ActualizaRucCI. Every exit returns
    ''' Nothing, which for an Integer is 0, so callers can only tell the outcome from the messages
    ''' shown.
    ''' </summary>
    Private Function ActualizarRucCliente() As Integer
        Dim cont As Integer
        Dim respCedulaRuc As String
        ' Characters listed here are rejected one by one in the new-RUC path. Digits and the
        ' hyphen are absent from the list, so only they pass. The InStr test ignores case.
        Dim StringCadenas As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" + Chr(8) + Chr(13) + " "
        Dim pos As Integer
        ' The prompt is pre-filled with the current ruc. Cancel also returns an empty string, so
        ' cancelling leads into the cedula path.
        Dim ru As String = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
        ru = ru.Trim
        Dim guion As String = "-"
        Dim impresora As String = ru.ToUpper
        ' The upper-cased entry only selects between the blank case and the non-blank case. The
        ' original ru is what gets validated and saved.
        Select Case impresora
            Case ""
                Mensaje("El Ruc no fue actualizado")
                Dim ced As String = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                ' The client's stored cedula is looked up by the key in TextBox2.Tag. A result of
                ' "0" ends the method with no prompt.
                Dim respcedula As String = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                If respcedula = "0" Then
                    Return Nothing
                End If

                ' Re-entering the stored cedula changes nothing, so the method leaves without a
                ' database write.
                If ced = respcedula Then
                    Return Nothing
                Else


                    ' A result above zero means a client already carries this cedula. The user is
                    ' then held in a loop until typing S, and nothing is saved.
                    If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE NUMCEDULA = '" & ced.Replace("'", "''") & "' ") > 0 Then

                        Do
                            respCedulaRuc = InputBox("ESTA CEDULA YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ", )
                            respCedulaRuc = respCedulaRuc.ToUpper.Trim
                            Select Case respCedulaRuc
                                Case "S"
                                Case Else
                            End Select
                        Loop While respCedulaRuc <> "S"
                    Else
                        ' respCedulaRuc has not been assigned on this path, so it is not "S" and
                        ' Case Else always runs.
                        Select Case respCedulaRuc
                            Case "S"

                            Case Else
                                ' The length and numeric checks run only on a non-blank cedula. A
                                ' blank one passes straight to the confirmation and is stopped
                                ' later by the minimum-length check.
                                If ced.Trim <> "" Then
                                    If ced.Length > 20 Then
                                        MsgBox("La cantidad de digitos ingresados supera al limite")
                                        TextBox2.Focus()
                                        Return Nothing
                                    End If
                                    If Not IsNumeric(ced) Then
                                        MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                        TextBox2.Focus()
                                        Return Nothing
                                    End If

                                End If

                                cont = ced.Trim.Length
                                Dim cad As String
                                ' Scans every character and rejects the entry at the first hyphen.
                                For pos = 0 To cont - 1
                                    Dim caracter As String = ced.Substring(pos, 1)
                                    cad = ced.Substring(pos, 1)
                                    If InStr(guion, caracter, CompareMethod.Text) <> 0 Then
                                        MsgBox("No debe ingresar guión(-)")
                                        TextBox2.Focus()
                                        Return Nothing
                                    End If
                                Next
                                Dim respuestaCambio As String = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ??(SI/NO)", "", "", )
                                respuestaCambio = respuestaCambio.ToUpper.Trim
                                ' A blank answer keeps prompting until SI is typed, then exits
                                ' without saving.
                                If respuestaCambio = "" Then
                                    Do
                                        respCedulaRuc = InputBox("INGRESE SI PARA SALIR", "", "", )
                                        respCedulaRuc = respCedulaRuc.ToUpper.Trim
                                        Select Case respCedulaRuc
                                            Case "SI"
                                            Case Else
                                        End Select
                                    Loop While respCedulaRuc <> "SI"
                                    Return Nothing
                                Else
                                    If respuestaCambio = "SI" Or respuestaCambio = "NO" Then
                                        If respuestaCambio = "SI" Then
                                            ' The cedula needs at least 5 characters. For example,
                                            ' "1234" is refused here after the user has already
                                            ' answered SI.
                                            If ced.Length < 5 Then
                                                MsgBox("La cantidad de digitos ingresados es inferior al limite CI no Actualizado")
                                                TextBox2.Focus()
                                                Return Nothing
                                            End If
                                            ' A cedula is saved with an empty RUC and flag 1,
                                            ' while a RUC is saved at 422 with an empty cedula and
                                            ' flag 0. A False result is reported as a failed
                                            ' update.
                                            If sentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", ced.Trim, 1, EmpCodigo) = False Then
                                                MsgBox("CI no fue actualizado")
                                                TextBox2.Focus()
                                                Return Nothing
                                            Else
                                                MsgBox("CI actualizado")
                                            End If
                                        Else
                                            MsgBox("CI no fue actualizado")
                                            TextBox2.Focus()
                                            Return Nothing
                                        End If
                                    Else
                                        ' Any answer other than SI or NO forces the SI-to-exit
                                        ' loop and leaves the cedula unchanged.
                                        Do
                                            respCedulaRuc = InputBox("INGRESE SI PARA SALIR", "", "", )
                                            respCedulaRuc = respCedulaRuc.ToUpper.Trim
                                            Select Case respCedulaRuc
                                                Case "SI"
                                                Case Else
                                            End Select
                                        Loop While respCedulaRuc <> "SI"
                                        Return Nothing
                                    End If
                                End If

                        End Select
                    End If
                End If
            Case Else
                If ru = "" Then
                Else
                    ' The stored RUC is read for comparison. "0" ends the method, as in the cedula
                    ' path.
                    Dim respRuc As String = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                    If respRuc = "0" Then
                        Return Nothing
                    End If
                    ' When the entry matches the stored RUC, only its check digit is verified and
                    ' nothing is written.
                    If ru = respRuc Then

                        ' The text before the last hyphen goes to sentFuncion.getDV. Only the
                        ' single character after that hyphen is compared. For "1234567-8",
                        ' "1234567" is checked against "8".
                        If ru.LastIndexOf("-") + 1 > 0 Then
                            Dim cadena As String = ru.Substring(0, ru.LastIndexOf("-"))
                            ' If the hyphen is the last character there is no digit to compare, so
                            ' this check is skipped and the trailing-hyphen check below handles
                            ' that case.
                            If ru.LastIndexOf("-") + 1 < Len(ru.Trim) Then
                                Dim digitoverificador As String = ru.Substring(ru.LastIndexOf("-") + 1, 1)
                                Dim verificador As String = sentFuncion.getDV(cadena)

                                If digitoverificador <> verificador Then
                                    MsgBox("El digito verificador ingresado es incorrecto")
                                    TextBox2.Focus()
                                    Return Nothing
                                End If
                            End If
                        Else

                            MsgBox("El formato ingresado es incorrecto")
                            TextBox2.Focus()
                            Return Nothing
                        End If

                        cont = ru.Trim.Length
                        Dim cadena2 As String
                        ' After the loop cadena2 holds only the last character, so the message
                        ' fires exactly when the RUC ends in a hyphen.
                        For pos = 0 To cont - 1
                            cadena2 = ru.Substring(pos, 1)
                        Next
                        If InStr(guion, cadena2, CompareMethod.Text) <> 0 Then
                            MsgBox("Debe ingresar el digito verificador ")
                            TextBox2.Focus()
                            Return Nothing
                        End If
                    Else
                        ' A RUC already held by a client traps the user in a loop until S is
                        ' typed, and nothing is saved.
                        If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE RUC = '" & ru.Replace("'", "''") & "' ") > 0 Then
                            Do
                                respCedulaRuc = InputBox("ESTE RUC YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ", )
                                respCedulaRuc = respCedulaRuc.ToUpper.Trim
                                Select Case respCedulaRuc
                                    Case "S"
                                    Case Else
                                        respCedulaRuc = respCedulaRuc
                                End Select

                            Loop While respCedulaRuc <> "S"

                        Else
                            ' respCedulaRuc is unassigned on this path, so this test always
                            ' passes.
                            If respCedulaRuc <> "S" Then
                                ' A new RUC is accepted only if it is at most 20 characters long,
                                ' contains a hyphen, has only digits and hyphens, does not end in
                                ' a hyphen and is at least 7 characters long. It must then pass
                                ' the check-digit test.
                                If ru.Length > 20 Then
                                    MsgBox("La cantidad de digitos ingresados supera al limite")
                                    TextBox2.Focus()
                                Else
                                    If ru.LastIndexOf("-") < 0 Then
                                        MsgBox("El formato ingresado es incorrecto")
                                        TextBox2.Focus()
                                    Else

                                        cont = ru.Trim.Length
                                        Dim cadena2 As String
                                        For pos = 0 To cont - 1
                                            Dim caracter As String = ru.Substring(pos, 1)
                                            cadena2 = ru.Substring(pos, 1)
                                            If InStr(StringCadenas, caracter, CompareMethod.Text) <> 0 Then
                                                MsgBox("Sólo debe ingresar números y guión(-)")
                                                TextBox2.Focus()
                                                Return Nothing
                                            End If
                                        Next

                                        If InStr(guion, cadena2, CompareMethod.Text) <> 0 Then
                                            MsgBox("Debe ingresar el digito verificador ")
                                            TextBox2.Focus()
                                        Else
                                            If ru.Length < 7 Then
                                                MsgBox("La cantidad de digitos ingresados es inferior al limite")
                                                TextBox2.Focus()
                                            Else
                                                If ru.LastIndexOf("-") + 1 > 0 Then
                                                    Dim cadena As String = ru.Substring(0, ru.LastIndexOf("-"))
                                                    If ru.LastIndexOf("-") + 1 < Len(ru.Trim) Then
                                                        Dim digitoverificador As String = ru.Substring(ru.LastIndexOf("-") + 1, 1)

                                                        Dim verificador As String = sentFuncion.getDV(cadena)
                                                        If verificador <> digitoverificador Then
                                                            MsgBox("El digito verificador ingresado es incorrecto")
                                                            TextBox2.Focus()
                                                            Return Nothing
                                                        End If
                                                    End If
                                                Else

                                                    MsgBox("El formato ingresado es incorrecto")
                                                    TextBox2.Focus()
                                                    Return Nothing
                                                End If

                                                ' The save is reached only after every check above
                                                ' has passed. Its result is shown but not returned.
                                                If sentVentas.ActualizaRucCI(Val(TextBox2.Tag), ru.Trim, "", 0, EmpCodigo) = False Then
                                                    MsgBox("El Ruc no fue actualizado")
                                                    TextBox2.Focus()
                                                Else
                                                    MsgBox("Ruc actualizado")
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                            End If

                        End If

                    End If
                End If
        End Select
        Return Nothing

    End Function
    ''' <summary>
    ''' Validates the RUC before branching: 7 to 20 characters, a hyphen, and a check digit matching
    ''' sentFuncion.getDV when a digit follows the hyphen. It then saves through ActualizaRucCI and
    ''' reloads the client's stored values.
    ''' </summary>
    Private Function ActualizarRucClienteANTES() As Integer
        Dim cont As Integer
        Dim StringCadenas As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" + Chr(8) + Chr(13) + " "
        Dim pos As Integer
        Dim ru As String = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
        ru = ru.Trim
        If ru.Length > 20 Then
            Mensaje("La cantidad de digitos ingresados supera al limite")
            TextBox2.Focus()
            Return Nothing
        End If
        If ru.Length < 7 Then
            Mensaje("La cantidad de digitos ingresados es inferior al limite")
            TextBox2.Focus()
            Return Nothing
        End If

        If ru.LastIndexOf("-") < 0 Then
            Mensaje("No ingreso el digito verificador")
            TextBox2.Focus()
            Return Nothing
        End If


        Dim rucsinver As String = ru.Substring(0, ru.LastIndexOf("-"))


        Dim dv As String
        Dim verificador As String
        ' The check digit is compared only when something follows the last hyphen. A RUC ending in
        ' "-" passes this step.
        If ru.LastIndexOf("-") + 1 < Len(ru.Trim) Then

            dv = ru.Substring(ru.LastIndexOf("-") + 1, 1)

            verificador = sentFuncion.getDV(rucsinver)
            If verificador <> dv Then
                Mensaje("El digito verificador ingresado es incorrecto")
                TextBox2.Focus()
                Return Nothing
            End If

        End If
        Dim impresora As String = ru.ToUpper
        Select Case impresora
            Case ""
                Mensaje("El Ruc no fue actualizado")
                Dim ced As String = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                If ced.Trim <> "" Then
                    If ced.Length > 20 Then
                        Mensaje("La cantidad de digitos ingresados supera al limite")
                        TextBox2.Focus()
                        Return Nothing
                    End If
                    If Not IsNumeric(ced) Then
                        Mensaje("Nº de C.I. no válido, solo debe ingresar números")
                        TextBox2.Focus()
                        Return Nothing
                    End If

                End If

                ' Saves the cedula with an empty RUC and flag 1, the same call pattern as the
                ' newer method.
                If (sentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", ced.Trim, 1, EmpCodigo) = False) Then
                    Mensaje("CI no fue actualizado")
                    TextBox2.Focus()
                    Return Nothing
                End If
                Mensaje("CI actualizado")
            Case Is <> ""
                If ru.Length > 20 Then
                    Mensaje("La cantidad de digitos ingresados supera al limite")
                    TextBox2.Focus()
                    Return Nothing
                End If
                If ru.LastIndexOf("-") < 0 Then
                    Mensaje("El formato ingresado es incorrecto")
                    TextBox2.Focus()
                    Return Nothing
                End If
                ' Rejects any character found in StringCadenas, leaving digits and hyphens. The
                ' message is shown at the first offending character.
                cont = ru.Trim.Length
                For pos = 0 To cont - 1
                    Dim caracter As String = ru.Substring(pos, 1)
                    If InStr(StringCadenas, caracter, CompareMethod.Text) <> 0 Then
                        Mensaje("Sólo debe ingresar números y guión(-)")
                        TextBox2.Focus()
                        Return Nothing
                    End If
                Next

                If (sentVentas.ActualizaRucCI(Val(TextBox2.Tag), ru.Trim, "", 0, EmpCodigo) = False) Then
                    Mensaje("El Ruc no fue actualizado")
                    TextBox2.Focus()
                    Return Nothing
                End If
                Mensaje("Ruc actualizado")
        End Select

        ' ruc and cedula are reloaded from CLIENTES after the save, so the shared fields and the
        ' check below reflect what was actually stored.
        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
        ' A client with neither value on file gets a warning and focus returns to the client box.
        ' The return value stays Nothing either way.
        If ruc = "" And cedula = "" Then
            Mensaje("No puede facturar con este Cliente")
            TextBox2.Focus()
            Return Nothing
        End If
        Return Nothing

    End Function
    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
    End Sub
    ''' <summary>
    ''' Stock warning that also reports quantities. The required quantity is read from TxtMoneda3,
    ''' and both figures are rounded to 2 decimals.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(ByVal CantStockTotal As Decimal)
        ' TxtMoneda3 must hold a number. Its text is converted before the dialog is built.
        Dim TxtMoneda3val As Decimal = TxtMoneda3.Text

        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        frm.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2) & ""
        frm.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        ' The shortfall is the requested quantity minus the total stock. For example, a request of
        ' 12.5 against a stock of 10 shows 2.5 to acquire.
        frm.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round((TxtMoneda3val - CantStockTotal), 2) & ""

        frm.ShowDialog()
        ' As in the other dialogs, the reply is read before Dispose and stays in sino for the
        ' caller.
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub
End Class
End Namespace
