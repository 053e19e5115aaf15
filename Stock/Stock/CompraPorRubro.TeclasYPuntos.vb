' Keyboard handling and number formatting for the CompraPorRubro form. Several field handlers and
' the form's own KeyDown map F1–F10 and Escape onto the menu click handlers (mPrimero_Click
' through mSalir_Click), and arrow keys move focus along a fixed field order. Pressing Enter in
' the supplier RUC, timbrado and validity-date fields checks the value and, after confirmation,
' writes a changed value to the proveedor table through funcion.EjecutarConsultaRapida. The cached
' _RUC, _TIMBRADO, _VDESDE and _VHASTA values are updated only on a successful write, so Enter on
' an unchanged value asks nothing. Enter walks the chain txtRucProveedor → txtTimbradoProveedor →
' Fecha3 → Fecha2 → txtNroComprobante, and PonerPuntos adds dot thousands separators when an
' amount field is validated.
Namespace Stock
Partial Public Class CompraPorRubro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Function keys run the matching menu handler with Nothing as sender and args, so those
    ''' handlers must not depend on either argument; F10 and Escape both reach mSalir_Click.
    ''' </summary>
    Private Sub txtNumBanco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumBanco.KeyDown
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
        ' Arrow keys are checked separately from the function keys, so one keystroke can only hit
        ' one of the two blocks; Up goes back to txtNroCheque.
        If e.KeyValue = Keys.Up Then
            txtNroCheque.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            ' When txtCheExenta is hidden, Down skips it and lands on the first gravada cheque
            ' amount instead of an invisible control.
            If txtCheExenta.Visible Then
                txtCheExenta.Focus()
            Else
                txtCheGravada5.Focus()
            End If
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Form-level copy of the same function-key map, with no arrow-key navigation, for keys that
    ''' reach the form itself rather than one of the fields handled below.
    ''' </summary>
    Private Sub CompraPorRubro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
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
    End Sub
    ''' <summary>
    ''' Returns the text with a dot before every third digit counted leftward from the comma (or
    ''' from the end when there is no comma), e.g. "1234567" → "1.234.567" and "1234,5" → "1.234,5";
    ''' text shorter than four characters after removing dots comes back unchanged.
    ''' </summary>
    Private Function PonerPuntos(ByVal _cifra As String) As String
        Dim tope As Integer, i As Integer, cons As Integer, fin As Integer
        ' Existing dots are dropped first so an already formatted value is regrouped rather than
        ' getting extra dots, e.g. "1.234" → "1234" → "1.234" again.
        _cifra = _cifra.Replace(".", "")
        If _cifra.Length < 4 Then
            Return _cifra
        Else
            cons = 1
            fin = _cifra.Length
            ' Scans right to left through indexes length-2 down to 0 and stops at the last comma;
            ' fin becomes that comma's index, which is also the count of characters before it, so
            ' only the integer part is grouped. For "12,345" fin is 2 and no dot is added.
            If _cifra.Contains(",") Then
                tope = fin
                For i = tope To 2 Step -1
                    If _cifra.Substring(i - 2, 1) = "," Then
                        fin = i - 2
                        Exit For
                    End If
                Next
            End If
            tope = fin

            ' cons counts digits moving left; the loop inserts at i-1 when cons reaches 3. Trace
            ' for "1234567": i=7→cons 2, i=6→cons 3, i=5 inserts after "1234" giving "1234.567",
            ' i=4,3 count again, i=2 inserts after "1" giving "1.234.567". Insertions only shift
            ' text to the right of i, which the loop has already passed.
            For i = tope To 2 Step -1
                If cons = 3 Then
                    ' Stops before a dot would follow a leading sign or space, e.g. "-123456"
                    ' becomes "-123.456", not "-.123.456"; the text is returned as grouped so far.
                    If _cifra.Substring(i - 2, 1) = " " Or _cifra.Substring(i - 2, 1) = "-" Then
                        Return _cifra
                    End If
                    _cifra = _cifra.Substring(0, i - 1) & "." & _cifra.Substring(i - 1, _cifra.Length - (i - 1))
                    cons = 1
                Else
                    cons = cons + 1
                End If
            Next
            Return _cifra
        End If

    End Function

    ''' <summary>
    ''' Reformats after validation so the shown amount carries separators; the same is done for the
    ''' cheque exenta amount below.
    ''' </summary>
    Private Sub txtEfeExenta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEfeExenta.Validated
        txtEfeExenta.Text = PonerPuntos(txtEfeExenta.Text)
    End Sub

    Private Sub txtCheExenta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheExenta.Validated
        txtCheExenta.Text = PonerPuntos(txtCheExenta.Text)
    End Sub

    ''' <summary>
    ''' Enter with a supplier loaded (description text and txtNumProveedor.Tag both non-empty)
    ''' either blocks on an empty RUC or offers to save a RUC that differs from the cached _RUC.
    ''' </summary>
    Private Sub txtRucProveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRucProveedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case Keys.Enter
                ' Exit Sub here keeps focus in the RUC box, so the user cannot move on by Enter
                ' while a loaded supplier has no RUC.
                If txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And txtRucProveedor.Text.Trim = "" Then
                    Mensaje("Ingreseel RUC del proveedor..", Nothing)
                    Exit Sub
                ElseIf txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And txtRucProveedor.Text.Trim <> "" And txtRucProveedor.Text.Trim <> _RUC Then
                    If MessageBox.Show("¿Desea modificar el RUC del proveedor?", "Atención", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        'actualizamos el ruc
                        If funcion.EjecutarConsultaRapida("update proveedor set ruc = '" & txtRucProveedor.Text.Replace("'", "''") & "' where codproveedor = " & txtNumProveedor.Tag & " ") > 0 Then
                            ' A result above zero counts as success, and only then is the cache
                            ' refreshed; after a failed or cancelled update the next Enter prompts
                            ' again.
                            _RUC = txtRucProveedor.Text.Trim
                            Mensaje("Ruc modificado correctamente..", Nothing)
                        Else
                            Mensaje("No se pudo modificar el Ruc del proveedor, verifique..", Nothing)
                        End If
                    End If
                End If
                ' Focus moves on whether the user confirmed, cancelled or the update failed.
                txtTimbradoProveedor.Focus()
        End Select
        ' KeyAscii is never reassigned above, so this marks the key handled only when the typed
        ' character is NUL.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' PreviewKeyDown runs before the radio button's own arrow handling; Up from this tax-mode
    ''' option goes back to the zone field, as it does for rdbExentas and rdbDesglozado.
    ''' </summary>
    Private Sub rdbIncluido_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbIncluido.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            txtNumZona.Focus()
        End If
    End Sub

    Private Sub rdbExentas_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbExentas.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            txtNumZona.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up from a payment option focuses a tax-mode option chosen from the current selection: none
    ''' checked → rdbExentas, Exentas → rdbDesglozado, Desglozado → rdbIncluido, Incluido →
    ''' rdbExentas. rdbAmbos and rdbCheques use the same mapping.
    ''' </summary>
    Private Sub rdbEfectivo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbEfectivo.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            If rdbExentas.Checked = False And rdbDesglozado.Checked = False And rdbIncluido.Checked = False Then
                rdbExentas.Focus()
            ElseIf rdbExentas.Checked = True Then
                rdbDesglozado.Focus()
            ElseIf rdbDesglozado.Checked = True Then
                rdbIncluido.Focus()
            ElseIf rdbIncluido.Checked Then
                rdbExentas.Focus()
            End If
        End If
    End Sub

    Private Sub rdbAmbos_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbAmbos.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            If rdbExentas.Checked = False And rdbDesglozado.Checked = False And rdbIncluido.Checked = False Then
                rdbExentas.Focus()
            ElseIf rdbExentas.Checked = True Then
                rdbDesglozado.Focus()
            ElseIf rdbDesglozado.Checked = True Then
                rdbIncluido.Focus()
            ElseIf rdbIncluido.Checked Then
                rdbExentas.Focus()
            End If
        End If
    End Sub

    Private Sub rdbExentas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbExentas.Click

    End Sub

    Private Sub rdbCheques_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbCheques.Click

    End Sub

    ''' <summary>
    ''' Same flow as the RUC handler, for the timbrado number against the cached _TIMBRADO; an empty
    ''' timbrado keeps focus here, otherwise Enter moves to Fecha3.
    ''' </summary>
    Private Sub txtTimbradoProveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimbradoProveedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case Keys.Enter
                If txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And txtTimbradoProveedor.Text.Trim = "" Then
                    Mensaje("Ingrese el timbrado del proveedor..", Nothing)
                    Exit Sub
                ElseIf txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And txtTimbradoProveedor.Text.Trim <> "" And txtTimbradoProveedor.Text.Trim <> _TIMBRADO Then
                    If MessageBox.Show("¿Desea modificar el TIMBRADO del proveedor?", "Atención", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        'actualizamos el timbrado
                        If funcion.EjecutarConsultaRapida("update proveedor set NROTIMBRADO = '" & txtTimbradoProveedor.Text.Replace("'", "''") & "' where codproveedor = " & txtNumProveedor.Tag & " ") > 0 Then
                            _TIMBRADO = txtTimbradoProveedor.Text.Trim
                            Mensaje("Timbrado modificado correctamente..", Nothing)
                        Else
                            Mensaje("No se pudo modificar el Timbrado del proveedor, verifique..", Nothing)
                        End If
                    End If
                End If
                Fecha3.Focus()
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the validity "hasta" date runs three checks in order: empty date, expired date,
    ''' then a changed date, which offers to save. The first two keep focus on Fecha2.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case Keys.Enter
                If txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And Fecha2.Text = "" Then
                    Fecha2.Focus()
                    Mensaje("Ingrese la fecha de 'validez hasta' del timbrado", Nothing)
                    Exit Sub
                ElseIf txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And Fecha2.Text <> "" And Date.Compare(Date.Now.ToShortDateString, Fecha2.FechaDate) > 0 Then
                    Fecha2.Focus()
                    Mensaje("La fecha de validez del timbrado ha expirado!" & Environment.NewLine & "Por favor, modifique el timbrado y la fecha de validez..", Nothing)
                    Exit Sub
                ElseIf txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And Fecha2.Text <> "" And Fecha2.Text <> _VHASTA Then
                    If MessageBox.Show("¿Desea modificar la FECHA DE VALIDEZ 'HASTA' del timbrado del proveedor?", "Atención", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        'actualizamos la fecha de validez 'hasta' del timbrado
                        If funcion.EjecutarConsultaRapida("update proveedor set VALIDEZ = '" & Fecha2.Text.Replace("'", "''") & "' where codproveedor = " & txtNumProveedor.Tag & " ") > 0 Then
                            _VHASTA = Fecha2.Text.Trim
                            Mensaje("FECHA DE VALIDEZ 'HASTA' modificado correctamente..", Nothing)
                        Else
                            Mensaje("No se pudo modificar la FECHA DE VALIDEZ 'HASTA' del timbrado del proveedor, verifique..", Nothing)
                        End If
                    End If
                End If
                ' Reached after the save prompt or when nothing changed, so the "hasta" date ends
                ' the supplier section and Enter continues to the invoice number.
                txtNroComprobante.Focus()
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow order in the supplier section: Up goes to the "desde" date Fecha3, Down to
    ''' txtNroComprobante.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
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
        If e.KeyValue = Keys.Up Then
            Fecha3.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtNroComprobante.Focus()
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Function keys as elsewhere; Up from the RUC goes to txtNumComprobante, Down to the timbrado
    ''' field.
    ''' </summary>
    Private Sub txtRucProveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRucProveedor.KeyDown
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
        If e.KeyValue = Keys.Up Then
            txtNumComprobante.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtTimbradoProveedor.Focus()
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Up returns to the RUC field and Down goes to Fecha3, matching the Enter chain.
    ''' </summary>
    Private Sub txtTimbradoProveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTimbradoProveedor.KeyDown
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
        If e.KeyValue = Keys.Up Then
            txtRucProveedor.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            Fecha3.Focus()
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Uses the same tax-mode mapping as rdbEfectivo and rdbAmbos.
    ''' </summary>
    Private Sub rdbCheques_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbCheques.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            If rdbExentas.Checked = False And rdbDesglozado.Checked = False And rdbIncluido.Checked = False Then
                rdbExentas.Focus()
            ElseIf rdbExentas.Checked = True Then
                rdbDesglozado.Focus()
            ElseIf rdbDesglozado.Checked = True Then
                rdbIncluido.Focus()
            ElseIf rdbIncluido.Checked Then
                rdbExentas.Focus()
            End If
        End If
    End Sub

    Private Sub rdbDesglozado_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbDesglozado.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            txtNumZona.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enables or disables the data-entry controls together: supplier fields, dates, voucher
    ''' fields, rubro, zone, every radio button and every cash and cheque amount box.
    ''' txtDesproveedor is not in the list.
    ''' </summary>
    Private Sub HabilitarTodo(ByVal _estado As Boolean)
        txtNumProveedor.Enabled = _estado
        txtRucProveedor.Enabled = _estado
        txtTimbradoProveedor.Enabled = _estado
        Fecha2.Enabled = _estado
        Fecha3.Enabled = _estado
        txtNumComprobante.Enabled = _estado
        txtNroComprobante.Enabled = _estado
        Fecha1.Enabled = _estado
        txtNumRubro.Enabled = _estado
        txtNumZona.Enabled = _estado
        rdbExentas.Enabled = _estado
        rdbDesglozado.Enabled = _estado
        rdbIncluido.Enabled = _estado
        rdbEfectivo.Enabled = _estado
        rdbCheques.Enabled = _estado
        rdbAmbos.Enabled = _estado
        txtEfeExenta.Enabled = _estado
        txtEfeGravada5.Enabled = _estado
        txtEfeIVA5.Enabled = _estado
        txtEfeGravada10.Enabled = _estado
        txtEfeIVA10.Enabled = _estado
        txtNroCheque.Enabled = _estado
        txtNumBanco.Enabled = _estado
        txtCheExenta.Enabled = _estado
        txtCheGravada5.Enabled = _estado
        txtCheIVA5.Enabled = _estado
        txtCheGravada10.Enabled = _estado
        txtCheIVA10.Enabled = _estado
        ' While the fields are locked, mNuevo is painted yellow; enabling resets it to
        ' Transparent.
        If _estado = False Then
            mNuevo.BackColor = Color.Yellow
        Else
            mNuevo.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Enter on the "desde" date has no empty or expiry check; an empty date just moves on to
    ''' Fecha2.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case Keys.Enter
                ' A non-empty value that differs from _VDESDE offers a save to VALIDEZDESDE, and
                ' the cache is updated only if the update reports more than zero.
                If txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And Fecha3.Text <> "" And Fecha3.Text <> _VDESDE Then
                    If MessageBox.Show("¿Desea modificar la FECHA DE VALIDEZ 'DESDE' del timbrado del proveedor?", "Atención", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        'actualizamos la fecha de validez 'desde' del timbrado
                        If funcion.EjecutarConsultaRapida("update proveedor set VALIDEZDESDE = '" & Fecha3.Text.Replace("'", "''") & "' where codproveedor = " & txtNumProveedor.Tag & " ") > 0 Then
                            _VDESDE = Fecha3.Text.Trim
                            Mensaje("FECHA DE VALIDEZ 'DESDE' modificado correctamente..", Nothing)
                        Else
                            Mensaje("No se pudo modificar la FECHA DE VALIDEZ 'DESDE' del timbrado del proveedor, verifique..", Nothing)
                        End If
                    End If
                End If
                ' Always continues to the "hasta" date, so Fecha2's empty and expiry checks run
                ' next.
                Fecha2.Focus()
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes to the timbrado field and Down to Fecha2, the same order as the Enter chain.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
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
        If e.KeyValue = Keys.Up Then
            txtTimbradoProveedor.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            Fecha2.Focus()
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        End If
    End Sub

End Class
End Namespace
