' Keyboard handling for a purchase entry form. Enter, and '*' on code fields, walks the user
' through supplier, voucher type, voucher number, date, category, zone, tax-mode and payment-mode
' options, then the cash or cheque amount boxes. KeyDown handlers map the function keys and Escape
' to the form's record actions and the Up/Down arrows to a fixed field order. A code field that is
' blank or "0" opens the shared Buscar_Tabla lookup. Its result comes back through the
' Campo_*_tablas fields and is copied into the field's Tag (internal key), Text (visible number)
' and a description box. Which amount boxes are reached depends on whether the pEfectivo and
' pCheque panels and the individual boxes are visible, and the last box in each chain calls
' mGuardar_Click, so Enter alone can finish and save an entry.
Namespace Stock
Partial Public Class CompraPorRubro2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Seeds header defaults for a new entry: voucher type code "FAC", bank number "2" and the
    ''' invoice date kept in Principal.Fecha_Factura.
    ''' </summary>
    Private Sub DatosIniciales()
        '----------------------DATOS INICIALES DE LA CABECERA----------------------------
        txtNumComprobante.Text = "FAC"
        txtNumBanco.Text = "2"
        ' Setting Text in code does not raise Validated, so the bank box's Validated handler is
        ' called directly; whatever it derives from "2" is applied without the user ever entering
        ' or leaving that box.
        txtNumBanco_Validated(Nothing, Nothing)
        Me.Fecha1.Text = Principal.Fecha_Factura
        '----------------------FIN DE DATOS INICIALES-----------------------------------
    End Sub
    ''' <summary>
    ''' Enter or '*' (codes 13 and 42) on a blank or "0" supplier code opens the supplier lookup;
    ''' with any other value the same keys move on to the voucher type box.
    ''' </summary>
    Private Sub txtNumProveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumProveedor.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 42 Then
            ' Trim makes " 0 " and "   " count as empty too, so stray spaces still open the
            ' lookup.
            If txtNumProveedor.Text.Trim = "0" Or txtNumProveedor.Text.Trim = "" Then
                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")

                ' Buscar_Tabla reports the chosen row through the shared Campo_clave_tablas,
                ' Campo_numero_tablas and Campo_descripcion_tablas fields; a key of 0 is taken as
                ' no choice, and the boxes keep their current contents.
                If Campo_clave_tablas <> 0 Then
                    ' Tag keeps the internal key that the RUC query below uses, while Text shows
                    ' the visible supplier number.
                    txtNumProveedor.Tag = Campo_clave_tablas.Trim
                    txtNumProveedor.Text = Campo_numero_tablas.Trim
                    txtDesproveedor.Text = Campo_descripcion_tablas.Trim
                    ' RUC is fetched by internal key plus the current company code, with NULL
                    ' turned into an empty string and spaces trimmed in the SQL itself.
                    txtRucProveedor.Text = Principal.funcion.Descripcion_Tabla("LTRIM(RTRIM(isnull(RUC, '')))", "PROVEEDOR", "CODPROVEEDOR", CType(txtNumProveedor.Tag, String), Principal.EmpCodigo)
                    ' Timbrado and validity are read by the visible supplier number rather than
                    ' the key in Tag; doubling single quotes keeps a value such as 12'3 inside the
                    ' SQL string literal.
                    txtTimbradoProveedor.Text = Principal.funcion.ConsultarDatoRapido("select isnull(rtrim(NROTIMBRADO), '') from proveedor where numproveedor = '" & Replace(txtNumProveedor.Text, "'", "''") & "' ")
                    Me.Fecha2.Text = Principal.funcion.ConsultarDatoRapido("select isnull(VALIDEZ, '') from proveedor where numproveedor = '" & Replace(txtNumProveedor.Text, "'", "''") & "' ")
                End If
                ' Marks the key handled so the Enter or '*' that opened the lookup is not typed
                ' into the box.
                e.Handled = True
            Else
                txtNumComprobante.Focus()
            End If
        End If
        ' Asc gives 0 here only for a NUL character, which is swallowed; every KeyPress handler
        ' ends with this same check.
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup rule as the supplier box, over TIPOCOMPROBANTE. Because DatosIniciales puts
    ''' "FAC" here, a plain Enter normally skips the lookup and jumps to the supplier RUC box.
    ''' </summary>
    Private Sub txtNumComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumComprobante.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 42 Then
            If txtNumComprobante.Text.Trim = "0" Or txtNumComprobante.Text.Trim = "" Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtNumComprobante.Tag = Campo_clave_tablas.Trim
                    txtNumComprobante.Text = Campo_numero_tablas.Trim
                    txtDescomprobante.Text = Campo_descripcion_tablas.Trim
                End If
                e.Handled = True
            Else
                txtRucProveedor.Focus()
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts only digits, Enter and Backspace and builds the mask NNN-NNN-NNNNNNN, which is
    ''' 3+1+3+1+7 = 15 characters.
    ''' </summary>
    Private Sub txtNroComprobanteKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroComprobante.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        ' Allowed characters; any other key is given code 0 and is discarded by the check at the
        ' end of the handler.
        Dim val As Object = "0123456789" & Chr(13) & Chr(8)
        If InStr(val, Chr(ls_KeyAscii)) = 0 Then
            ls_KeyAscii = 0
        ElseIf ls_KeyAscii <> 8 Then
            ' At 15 characters a further key is blocked unless text is selected, because typing
            ' over a selection replaces it instead of lengthening the box.
            If txtNroComprobante.Text.Length = 15 Then
                If txtNroComprobante.SelectionLength = 0 Then
                    e.Handled = True
                End If
            End If
            If ls_KeyAscii <> 8 Then
                ' The dash is appended before the key's own character lands, so "0" typed after
                ' "001" gives "001-0", and after "001-234" gives "001-234-0". Enter at length 3 or
                ' 7 also appends a dash.
                If txtNroComprobante.Text.Length = 3 Or txtNroComprobante.Text.Length = 7 Then
                    Me.txtNroComprobante.AppendText("-")
                End If
            End If
            ' On Enter the last group is zero-padded to seven digits when both dashes sit at
            ' positions 3 and 7: "001-001-45" becomes "001-001-0000045", and "001-001-" becomes
            ' "001-001-0000000".
            If ls_KeyAscii = 13 Then
                If txtNroComprobante.Text.Length > 7 Then
                    ' prefin is everything after the second dash; Substring(8, length - 8) cannot
                    ' overrun because this branch requires more than 7 characters.
                    Dim prefin As String = txtNroComprobante.Text.Substring(8, (txtNroComprobante.TextLength - 8))
                    If txtNroComprobante.Text.Substring(3, 1) = "-" And txtNroComprobante.Text.Substring(7, 1) = "-" Then
                        txtNroComprobante.Text = txtNroComprobante.Text.Substring(0, 8) & prefin.PadLeft(7, "0"c)
                    End If
                End If
                ' Focus moves on to the first date whether or not the padding was applied.
                Me.Fecha1.Focus()
            End If
        End If
        ' Rejected characters end here with Handled set, so they never reach the box; Backspace
        ' and Enter pass through.
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the first date moves on to the category code.
    ''' </summary>
    Private Sub txtFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Then
            txtNumRubro.Focus()
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Category lookup over TIPOGASTODET with the same blank-or-"0" rule; any other value lets
    ''' Enter continue to the zone box.
    ''' </summary>
    Private Sub txtNumRubro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumRubro.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 42 Then
            If txtNumRubro.Text.Trim = "0" Or txtNumRubro.Text.Trim = "" Then
                Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtNumRubro.Tag = Campo_clave_tablas.Trim
                    txtNumRubro.Text = Campo_numero_tablas.Trim
                    txtDesrubro.Text = Campo_descripcion_tablas.Trim
                End If
                e.Handled = True
            Else
                txtNumZona.Focus()
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Zone lookup over CIUDAD; with a value already present, Enter heads toward the tax-mode
    ''' options or straight to the amounts.
    ''' </summary>
    Private Sub txtNumZona_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumZona.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 42 Then
            If txtNumZona.Text.Trim = "0" Or txtNumZona.Text.Trim = "" Then
                Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtNumZona.Tag = Campo_clave_tablas.Trim
                    txtNumZona.Text = Campo_numero_tablas.Trim
                    txtDeszona.Text = Campo_descripcion_tablas.Trim
                End If
                e.Handled = True
            Else
                ' With the tax-mode options disabled, focus jumps to the first amount box:
                ' txtEfeExenta if shown, else txtEfeGravada5, or the cheque number when the cash
                ' panel is hidden.
                If rdbExentas.Enabled = False Then
                    If pEfectivo.Visible = True Then
                        If txtEfeExenta.Visible = True Then
                            txtEfeExenta.Focus()
                        Else
                            txtEfeGravada5.Focus()
                        End If
                    Else
                        txtNroCheque.Focus()
                    End If
                End If
                ' This block runs after the one above in every case and focuses the checked
                ' tax-mode option, or rdbExentas when none is checked. A Focus call on a control
                ' that cannot take focus, such as a disabled one, has no effect, so the amount box
                ' picked above keeps focus then.
                If rdbExentas.Checked = False And rdbDesglozado.Checked = False And rdbIncluido.Checked = False Then
                    rdbExentas.Focus()
                ElseIf rdbExentas.Checked = True Then
                    rdbExentas.Focus()
                ElseIf rdbDesglozado.Checked = True Then
                    rdbDesglozado.Focus()
                ElseIf rdbIncluido.Checked = True Then
                    rdbIncluido.Focus()
                End If
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter or Space (13 or 32) checks this option and clears the other two by hand, keeping
    ''' exactly one tax mode checked. It then moves to the checked payment option, defaulting to
    ''' rdbEfectivo when none is checked.
    ''' </summary>
    Private Sub rdbExentas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbExentas.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 32 Then
            rdbExentas.Checked = True
            rdbDesglozado.Checked = False
            rdbIncluido.Checked = False
            If rdbEfectivo.Checked = False And rdbCheques.Checked = False And rdbAmbos.Checked = False Then
                rdbEfectivo.Focus()
            ElseIf rdbEfectivo.Checked = True Then
                rdbEfectivo.Focus()
            ElseIf rdbCheques.Checked = True Then
                rdbCheques.Focus()
            ElseIf rdbAmbos.Checked = True Then
                rdbAmbos.Focus()
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub rdbDesglozado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbDesglozado.Click

    End Sub
    ''' <summary>
    ''' Same as the rdbExentas handler, but selects rdbDesglozado and clears the other two tax
    ''' modes.
    ''' </summary>
    Private Sub rdbDesglozado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbDesglozado.KeyPress

        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 32 Then
            rdbExentas.Checked = False
            rdbDesglozado.Checked = True
            rdbIncluido.Checked = False
            If rdbEfectivo.Checked = False And rdbCheques.Checked = False And rdbAmbos.Checked = False Then
                rdbEfectivo.Focus()
            ElseIf rdbEfectivo.Checked = True Then
                rdbEfectivo.Focus()
            ElseIf rdbCheques.Checked = True Then
                rdbCheques.Focus()
            ElseIf rdbAmbos.Checked = True Then
                rdbAmbos.Focus()
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub rdbIncluido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbIncluido.Click

    End Sub
    ''' <summary>
    ''' Same as the rdbExentas handler, but selects rdbIncluido and clears the other two tax modes.
    ''' </summary>
    Private Sub rdbIncluido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbIncluido.KeyPress

        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 32 Then
            rdbExentas.Checked = False
            rdbDesglozado.Checked = False
            rdbIncluido.Checked = True
            If rdbEfectivo.Checked = False And rdbCheques.Checked = False And rdbAmbos.Checked = False Then
                rdbEfectivo.Focus()
            ElseIf rdbEfectivo.Checked = True Then
                rdbEfectivo.Focus()
            ElseIf rdbCheques.Checked = True Then
                rdbCheques.Focus()
            ElseIf rdbAmbos.Checked = True Then
                rdbAmbos.Focus()
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub rdbEfectivo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbEfectivo.Click

    End Sub
    ''' <summary>
    ''' Enter or Space selects cash and clears the other two payment modes. With the cash panel
    ''' visible, txtEfeGravada5 and then txtEfeExenta are focused; the later call wins whenever
    ''' txtEfeExenta can take focus, otherwise focus stays on txtEfeGravada5. Without the panel,
    ''' focus goes to the cheque number.
    ''' </summary>
    Private Sub rdbEfectivo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbEfectivo.KeyPress

        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 32 Then
            rdbEfectivo.Checked = True
            rdbCheques.Checked = False
            rdbAmbos.Checked = False
            If pEfectivo.Visible = True Then
                txtEfeGravada5.Focus()
                txtEfeExenta.Focus()
            Else
                txtNroCheque.Focus()
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub rdbArriba_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbDesglozado.PreviewKeyDown, rdbIncluido.PreviewKeyDown, rdbEfectivo.PreviewKeyDown
        ' Up is taken as an input key so the form does not also move focus between options.
        If e.KeyCode = Keys.Up Then
            e.IsInputKey = True
            ' From rdbEfectivo, Up goes back to rdbIncluido; from either tax-mode option it goes
            ' back to the zone box.
            If sender Is rdbEfectivo Then
                rdbIncluido.Focus()
            Else
                txtNumZona.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Selects cheque mode. The next focus depends only on whether pEfectivo is visible, not on
    ''' which payment mode was chosen, exactly as in rdbEfectivo_KeyPress.
    ''' </summary>
    Private Sub rdbCheques_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbCheques.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 32 Then
            rdbEfectivo.Checked = False
            rdbCheques.Checked = True
            rdbAmbos.Checked = False
            If pEfectivo.Visible = True Then
                txtEfeGravada5.Focus()
                txtEfeExenta.Focus()
            Else
                txtNroCheque.Focus()
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub rdbAmbos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbAmbos.Click

    End Sub
    ''' <summary>
    ''' Selects both payment modes; focus moves by the same pEfectivo rule as the other two payment
    ''' options.
    ''' </summary>
    Private Sub rdbAmbos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbAmbos.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Or ls_KeyAscii = 32 Then
            rdbEfectivo.Checked = False
            rdbCheques.Checked = False
            rdbAmbos.Checked = True
            If pEfectivo.Visible = True Then
                txtEfeGravada5.Focus()
                txtEfeExenta.Focus()
            Else
                txtNroCheque.Focus()
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to txtEfeGravada5 when shown, else to the cheque number when the cheque panel is
    ''' shown; otherwise this is the last box, and the entry is saved at once.
    ''' </summary>
    Private Sub txtEfeExenta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfeExenta.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Then
            If txtEfeGravada5.Visible = True Then
                txtEfeGravada5.Focus()
            Else
                If pCheque.Visible = True Then
                    txtNroCheque.Focus()
                Else
                    mGuardar_Click(Nothing, Nothing)
                End If
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the next cash amount box, txtEfeGravada10.
    ''' </summary>
    Private Sub txtEfeGravada5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfeGravada5.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Then
            txtEfeGravada10.Focus()
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Last cash box. With the cheque panel visible, Enter continues to the cheque number.
    ''' Otherwise focus never leaves this box, so Validated would not fire; its handler is called by
    ''' hand before saving, so its effect is in place when mGuardar_Click runs.
    ''' </summary>
    Private Sub txtEfeGravada10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfeGravada10.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Then
            If pCheque.Visible = True Then
                txtNroCheque.Focus()
            Else
                txtEfeGravada10_Validated(Nothing, Nothing)
                mGuardar_Click(Nothing, Nothing)
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the cheque number to the bank box.
    ''' </summary>
    Private Sub txtNroCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroCheque.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Then
            txtNumBanco.Focus()
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter goes to txtCheGravada5 when it is shown; otherwise this box ends the cheque chain and
    ''' saves.
    ''' </summary>
    Private Sub txtCheExenta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheExenta.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Then
            If txtCheGravada5.Visible = True Then
                txtCheGravada5.Focus()
            Else
                mGuardar_Click(Nothing, Nothing)
            End If
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the last cheque amount box, txtCheGravada10.
    ''' </summary>
    Private Sub txtCheGravada5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheGravada5.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Then
            txtCheGravada10.Focus()
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Final cheque box: its Validated handler is run directly because focus has not left the box,
    ''' and only then is the entry saved.
    ''' </summary>
    Private Sub txtCheGravada10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheGravada10.KeyPress
        Dim ls_KeyAscii As Short = Asc(e.KeyChar)
        If ls_KeyAscii = 13 Then
            txtCheGravada10_Validated(Nothing, Nothing)
            mGuardar_Click(Nothing, Nothing)
        End If
        If ls_KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' F1 through F10 call mPrimero_Click, mAnterior_Click, mSiguiente_Click, mUltimo_Click,
    ''' mNuevo_Click, mModificar_Click, mBuscar_Click, mGuardar_Click, mBorrar_Click and
    ''' mSalir_Click in that order, and Escape also calls mSalir_Click. Every KeyDown handler in
    ''' this class repeats this map.
    ''' </summary>
    Private Sub txtNumProveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumProveedor.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Arrows are checked in a separate If from the function keys. Up from the top box wraps to
        ' rdbAmbos, and Down goes to the voucher type.
        If e.KeyValue = Keys.Up Then
            rdbAmbos.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtNumComprobante.Focus()
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtNumComprobante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumComprobante.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Up goes back to the supplier, Down to the supplier RUC box.
        If e.KeyValue = Keys.Up Then
            txtNumProveedor.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtRucProveedor.Focus()
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtNroComprobanteKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNroComprobante.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Up goes to Fecha2 and Down to Fecha1, so in the arrow order the voucher number sits
        ' between the two dates.
        If e.KeyValue = Keys.Up Then
            Me.Fecha2.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            Me.Fecha1.Focus()
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtFecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Up goes back to the voucher number, Down to the category code.
        If e.KeyValue = Keys.Up Then
            txtNroComprobante.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtNumRubro.Focus()
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtNumRubro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumRubro.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Up goes back to the first date, Down to the zone.
        If e.KeyValue = Keys.Up Then
            Me.Fecha1.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtNumZona.Focus()
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtNumZona_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumZona.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Down repeats the Enter logic of txtNumZona_KeyPress: first an amount box when the tax
        ' modes are disabled, then the checked tax-mode option, which wins when it can take focus.
        If e.KeyValue = Keys.Up Then
            txtNumRubro.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            If rdbExentas.Enabled = False Then
                If pEfectivo.Visible = True Then
                    If txtEfeExenta.Visible = True Then
                        txtEfeExenta.Focus()
                    Else
                        txtEfeGravada5.Focus()
                    End If
                Else
                    txtNroCheque.Focus()
                End If
            End If
            If rdbExentas.Checked = False And rdbDesglozado.Checked = False And rdbIncluido.Checked = False Then
                rdbExentas.Focus()
            ElseIf rdbExentas.Checked = True Then
                rdbExentas.Focus()
            ElseIf rdbDesglozado.Checked = True Then
                rdbDesglozado.Focus()
            ElseIf rdbIncluido.Checked = True Then
                rdbIncluido.Focus()
            End If
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub

    Private Sub txtEfeExenta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEfeExenta.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Up returns to the checked payment option, or rdbEfectivo when none is checked. Down goes
        ' to txtEfeGravada5, or to the cheque number when that box is hidden.
        If e.KeyValue = Keys.Up Then
            If rdbEfectivo.Checked = False And rdbCheques.Checked = False And rdbAmbos.Checked = False Then
                rdbEfectivo.Focus()
            ElseIf rdbEfectivo.Checked = True Then
                rdbEfectivo.Focus()
            ElseIf rdbCheques.Checked = True Then
                rdbCheques.Focus()
            ElseIf rdbAmbos.Checked = True Then
                rdbAmbos.Focus()
            End If
        ElseIf e.KeyValue = Keys.Down Then
            If txtEfeGravada5.Visible = True Then
                txtEfeGravada5.Focus()
            Else
                txtNroCheque.Focus()
            End If
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtEfeGravada5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEfeGravada5.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Up goes to txtEfeExenta when shown, else back to the checked payment option. Down goes
        ' to txtEfeGravada10.
        If e.KeyValue = Keys.Up Then
            If txtEfeExenta.Visible = True Then
                txtEfeExenta.Focus()
            Else
                If rdbEfectivo.Checked = False And rdbCheques.Checked = False And rdbAmbos.Checked = False Then
                    rdbEfectivo.Focus()
                ElseIf rdbEfectivo.Checked = True Then
                    rdbEfectivo.Focus()
                ElseIf rdbCheques.Checked = True Then
                    rdbCheques.Focus()
                ElseIf rdbAmbos.Checked = True Then
                    rdbAmbos.Focus()
                End If
            End If
        ElseIf e.KeyValue = Keys.Down Then
            txtEfeGravada10.Focus()
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtEfeGravada10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEfeGravada10.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Up goes back to txtEfeGravada5, Down to the cheque number.
        If e.KeyValue = Keys.Up Then
            txtEfeGravada5.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtNroCheque.Focus()
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtNroCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNroCheque.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' With the cash panel visible, Up focuses txtEfeExenta and then txtEfeGravada10, so focus
        ' ends on txtEfeGravada10 when it can take focus. Without the panel, Up returns to the
        ' checked payment option, and Down always goes to the bank box.
        If e.KeyValue = Keys.Up Then
            If pEfectivo.Visible = True Then
                txtEfeExenta.Focus()
                txtEfeGravada10.Focus()
            Else
                If rdbEfectivo.Checked = False And rdbCheques.Checked = False And rdbAmbos.Checked = False Then
                    rdbEfectivo.Focus()
                ElseIf rdbEfectivo.Checked = True Then
                    rdbEfectivo.Focus()
                ElseIf rdbCheques.Checked = True Then
                    rdbCheques.Focus()
                ElseIf rdbAmbos.Checked = True Then
                    rdbAmbos.Focus()
                End If
            End If
        ElseIf e.KeyValue = Keys.Down Then
            txtNumBanco.Focus()
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtCheExenta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCheExenta.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Up goes to the bank box. Down goes to txtCheGravada5, or wraps to the supplier box at
        ' the top when that box is hidden.
        If e.KeyValue = Keys.Up Then
            txtNumBanco.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            If txtCheGravada5.Visible = True Then
                txtCheGravada5.Focus()
            Else
                txtNumProveedor.Focus()
            End If
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub
    Private Sub txtCheGravada5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCheGravada5.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
        ' Up goes to txtCheExenta when shown, else to the bank box; Down goes to txtCheGravada10.
        If e.KeyValue = Keys.Up Then
            If txtCheExenta.Visible = True Then
                txtCheExenta.Focus()
            Else
                txtNumBanco.Focus()
            End If
        ElseIf e.KeyValue = Keys.Down Then
            txtCheGravada10.Focus()
        ElseIf e.KeyValue = Keys.Left Then

        ElseIf e.KeyValue = Keys.Right Then

        End If
    End Sub

End Class
End Namespace
