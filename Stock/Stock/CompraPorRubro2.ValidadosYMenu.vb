' Runs the purchase-entry form's keyboard shortcuts, payment and tax-mode toggles, field lookups,
' tax calculation and record navigation menu. The menu handlers share `_codcompra`,
' `_swModificando` and the enabled state of `mGuardar`. Navigation and search disable `mGuardar`,
' set `_codcompra`, put that purchase's number in `txtNroComprobante` and then call
' `txtNroComprobanteValidated` directly. That validator loads the record only while saving is
' disabled and no edit is in progress. Provider and comprobante lookups store database keys in the
' textboxes' `Tag` properties, and the duplicate-number check reads them from there.
Namespace Stock
Partial Public Class CompraPorRubro2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps F1–F10 to the menu actions on this last amount field, with Escape also closing the
    ''' form. A second, independent `If` then handles the arrow keys. Up returns focus to
    ''' `txtCheGravada5` and Down wraps to `txtNumProveedor`. Left and Right return without moving
    ''' focus.
    ''' </summary>
    Private Sub txtCheGravada10_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCheGravada10.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        elseif e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        elseif e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        elseif e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        elseif e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        elseif e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        elseif e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        elseif e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        elseif e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        elseif e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        end if

        If e.KeyValue = Keys.Up Then
            txtCheGravada5.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtNumProveedor.focus()
        ElseIf e.KeyValue = Keys.Left then
            return
        elseif e.KeyValue = Keys.Right then
            return
        end if
    End Sub

    ''' <summary>
    ''' Acts only when this button becomes checked, because `CheckedChanged` also fires on the
    ''' button being unchecked. Unlike the cheque options, it leaves `txtNroCheque.ReadOnly` as it
    ''' was.
    ''' </summary>
    Private Sub rdbEfectivo_CheckedChanged(sender As Object, e As EventArgs) Handles rdbEfectivo.CheckedChanged
        If rdbEfectivo.Checked Then
            pEfectivo.Visible = True
            pCheque.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows only the cheque panel and unlocks the cheque number.
    ''' </summary>
    Private Sub rdbCheques_CheckedChanged(sender As Object, e As EventArgs) Handles rdbCheques.CheckedChanged
        If rdbCheques.Checked Then
            pEfectivo.Visible = False
            pCheque.Visible = True
            txtNroCheque.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Shows both payment panels and unlocks the cheque number.
    ''' </summary>
    Private Sub rdbAmbos_CheckedChanged(sender As Object, e As EventArgs) Handles rdbAmbos.CheckedChanged
        If rdbAmbos.Checked Then
            pEfectivo.Visible = True
            pCheque.Visible = True
            txtNroCheque.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same layout as the cheque option: the cheque panel is shown, the cash panel hidden
    ''' and the cheque number unlocked.
    ''' </summary>
    Private Sub rdbTransf_CheckedChanged(sender As Object, e As EventArgs) Handles rdbTransf.CheckedChanged
        If rdbTransf.Checked Then
            pEfectivo.Visible = False
            pCheque.Visible = True
            txtNroCheque.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Has no `Checked` test, so it also runs when this button loses its check. The final layout is
    ''' set by whichever of the three tax-mode handlers runs last. Only the exempt fields stay
    ''' visible for both cash and cheque.
    ''' </summary>
    Private Sub rdbExentas_CheckedChanged(sender As Object, e As EventArgs) Handles rdbExentas.CheckedChanged
        lblEfeExenta.Visible = True
        txtEfeExenta.Visible = True
        lblCheExenta.Visible = True
        txtCheExenta.Visible = True
        lblEfeGravada5.Visible = False
        txtEfeGravada5.Visible = False
        lblEfeGravada10.Visible = False
        txtEfeGravada10.Visible = False
        lblEfeIVA5.Visible = False
        txtEfeIVA5.Visible = False
        lblEfeIVA10.Visible = False
        txtEfeIVA10.Visible = False
        lblCheGravada5.Visible = False
        txtCheGravada5.Visible = False
        lblCheGravada10.Visible = False
        txtCheGravada10.Visible = False
        lblCheIVA5.Visible = False
        txtCheIVA5.Visible = False
        lblCheIVA10.Visible = False
        txtCheIVA10.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the 5% and 10% taxed and IVA fields for cash and cheque and hides the exempt ones.
    ''' Like the other tax-mode handlers, it runs on both check and uncheck.
    ''' </summary>
    Private Sub rdbDesglozado_CheckedChanged(sender As Object, e As EventArgs) Handles rdbDesglozado.CheckedChanged
        lblEfeExenta.Visible = False
        txtEfeExenta.Visible = False
        lblCheExenta.Visible = False
        txtCheExenta.Visible = False
        lblEfeGravada5.Visible = True
        txtEfeGravada5.Visible = True
        lblEfeGravada10.Visible = True
        txtEfeGravada10.Visible = True
        lblEfeIVA5.Visible = True
        txtEfeIVA5.Visible = True
        lblEfeIVA10.Visible = True
        txtEfeIVA10.Visible = True
        lblCheGravada5.Visible = True
        txtCheGravada5.Visible = True
        lblCheGravada10.Visible = True
        txtCheGravada10.Visible = True
        lblCheIVA5.Visible = True
        txtCheIVA5.Visible = True
        lblCheIVA10.Visible = True
        txtCheIVA10.Visible = True
    End Sub

    ''' <summary>
    ''' Shows every amount field, exempt, taxed and IVA, for both cash and cheque.
    ''' </summary>
    Private Sub rdbIncluido_CheckedChanged(sender As Object, e As EventArgs) Handles rdbIncluido.CheckedChanged
        lblEfeExenta.Visible = True
        txtEfeExenta.Visible = True
        lblCheExenta.Visible = True
        txtCheExenta.Visible = True
        lblEfeGravada5.Visible = True
        txtEfeGravada5.Visible = True
        lblEfeGravada10.Visible = True
        txtEfeGravada10.Visible = True
        lblEfeIVA5.Visible = True
        txtEfeIVA5.Visible = True
        lblEfeIVA10.Visible = True
        txtEfeIVA10.Visible = True
        lblCheGravada5.Visible = True
        txtCheGravada5.Visible = True
        lblCheGravada10.Visible = True
        txtCheGravada10.Visible = True
        lblCheIVA5.Visible = True
        txtCheIVA5.Visible = True
        lblCheIVA10.Visible = True
        txtCheIVA10.Visible = True
    End Sub

    ''' <summary>
    ''' Rejects an empty number and sends focus back. For numbers of 13 or more characters it
    ''' normalises the layout, rejects an all-zero sequence part and then checks for duplicates.
    ''' When browsing, it also loads the purchase held in `_codcompra`.
    ''' </summary>
    Private Sub txtNroComprobanteValidated(sender As Object, e As EventArgs) Handles txtNroComprobante.Validated
        If txtNroComprobante.Text.Trim = "" Then
            Mensaje("Ingrese un numero de comprobante", Nothing)
            txtNroComprobante.Focus()
        else
            ' Example: "0010020000123" (13 chars) becomes "001002-0000123" after `Insert(6)`, then
            ' "001-002-0000123" after `Insert(3)`. The later position is inserted first so index 3
            ' still refers to the original text.
            If txtNroComprobante.Text.Length > 12 Then
                if Not txtNroComprobante.Text.Contains("-") Then
                    txtNroComprobante.Text = txtNroComprobante.Text.Insert(6, "-").Insert(3, "-")
                End If

                ' Reads characters 8 to 14, the seven-digit part of the 3-3-7 layout. The text
                ' therefore needs at least 15 characters here, and text already containing a dash
                ' is expected to be in that layout.
                If txtNroComprobante.Text.Substring(8, 7) = "0000000" Then
                    Mensaje("El numero de comprobante no puedeser cero (0)", Nothing)
                    txtNroComprobante.Focus()
                    Exit Sub
                End If
            End If

            ' Counts purchases with this number with dashes stripped and single quotes doubled.
            ' This matches how the number is compared in the `COMPRAS` table.
            Dim nro As Integer = Convert.ToInt32(funcion.ConsultarDatoRapido("select count(codcompra) from COMPRAS where NUMCOMPRA = '" & txtNroComprobante.Text.Trim.Replace("-", "").Replace("'", "''") & "' "))

            ' All three conditions together mean browsing mode: navigation and search disable
            ' `mGuardar` before calling here. In that mode the form is locked and filled from
            ' `_codcompra`, not from the typed text.
            If nro <> 0 And Not _swModificando And Not mGuardar.Enabled Then
                Mensaje("Comprobante ya existe!", Nothing)
                HabilitarTodo(false)
                TraerDatosDeCompra(_codcompra)
            End If

            ' For a new entry, a duplicate is the same number within the same company, timbrado,
            ' provider key (`txtNumProveedor.Tag`) and comprobante type key
            ' (`txtNumComprobante.Tag`). These extra conditions are concatenated onto `EmpCodigo`,
            ' and `Val` turns each tag into a number.
            If Not _swModificando Then
                If funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", " NUMCOMPRA ", txtNroComprobante.Text.Replace("-", "") , EmpCodigo & " AND NROTIMBRADO = '" & txtTimbradoProveedor.Text.Trim.Replace("'", "''") & "' AND CODPROVEEDOR = " & Val(txtNumProveedor.Tag) & "  AND CODCOMPROBANTE = " & Val(txtNumComprobante.Tag) & " ") > 0 Then
                    Mensaje("Número de compra ya existe", Nothing)
                    txtNroComprobante.Focus()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Formats the cash 5% amount, then derives its IVA from the reformatted text. In the
    ''' broken-down mode the amount is net: 100.000 gives 5.000. In the included mode the amount
    ''' contains the tax: 105.000 − 105.000/1.05 = 5.000. `Math.Round` to 0 digits rounds halves to
    ''' even, so a net 50 gives 2.5, which becomes 2. In exempt mode the IVA field is left
    ''' untouched.
    ''' </summary>
    Private Sub txtEfeGravada5_Validated(sender As Object, e As EventArgs) Handles txtEfeGravada5.Validated
        If Not txtEfeGravada5.Text.Trim = "" Then
            txtEfeGravada5.Text = PonerPuntos(txtEfeGravada5.Text)
            If rdbDesglozado.Checked Then
                txtEfeIVA5.Text = PonerPuntos(Math.Round(Val(txtEfeGravada5.Text * 0.05), 0))
            ElseIf rdbIncluido.Checked Then
                txtEfeIVA5.Text = PonerPuntos(Math.Round(Val(txtEfeGravada5.Text - (txtEfeGravada5.Text / 1.05)), 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the 5% case at 10%. Net 100.000 gives 10.000. An included 110.000 gives 110.000 −
    ''' 100.000 = 10.000.
    ''' </summary>
    Private Sub txtEfeGravada10_Validated(sender As Object, e As EventArgs) Handles txtEfeGravada10.Validated
        If Not txtEfeGravada10.Text.Trim = "" Then
            txtEfeGravada10.Text = PonerPuntos(txtEfeGravada10.Text)
            If rdbDesglozado.Checked Then
                txtEfeIVA10.Text = PonerPuntos(Math.Round(Val(txtEfeGravada10.Text * 0.1), 0))
            ElseIf rdbIncluido.Checked Then
                txtEfeIVA10.Text = PonerPuntos(Math.Round(Val(txtEfeGravada10.Text - (txtEfeGravada10.Text / 1.1)), 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cheque-side twin of the cash 5% calculation, writing to `txtCheIVA5`.
    ''' </summary>
    Private Sub txtCheGravada5_Validated(sender As Object, e As EventArgs) Handles txtCheGravada5.Validated
        If Not txtCheGravada5.Text.Trim = "" Then
            txtCheGravada5.Text = PonerPuntos(txtCheGravada5.Text)
            If rdbDesglozado.Checked Then
                txtCheIVA5.Text = PonerPuntos(Math.Round(Val(txtCheGravada5.Text * 0.05), 0))
            ElseIf rdbIncluido.Checked Then
                txtCheIVA5.Text = PonerPuntos(Math.Round(Val(txtCheGravada5.Text - (txtCheGravada5.Text / 1.05)), 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cheque-side twin of the cash 10% calculation, writing to `txtCheIVA10`.
    ''' </summary>
    Private Sub txtCheGravada10_Validated(sender As Object, e As EventArgs) Handles txtCheGravada10.Validated
        If Not txtCheGravada10.Text.Trim = "" Then
            txtCheGravada10.Text = PonerPuntos(txtCheGravada10.Text)
            If rdbDesglozado.Checked Then
                txtCheIVA10.Text = PonerPuntos(Math.Round(Val(txtCheGravada10.Text * 0.1), 0))
            ElseIf rdbIncluido.Checked Then
                txtCheIVA10.Text = PonerPuntos(Math.Round(Val(txtCheGravada10.Text - (txtCheGravada10.Text / 1.1)), 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed provider number with one query per column. The provider key goes into
    ''' `Tag` for later duplicate checks. `Fecha2` receives the validity end date formatted by style
    ''' 103 as dd/mm/yyyy.
    ''' </summary>
    Private Sub txtNumProveedor_Validated(sender As Object, e As EventArgs) Handles txtNumProveedor.Validated
        If Not txtNumProveedor.Text.Trim = "" Then
            txtNumProveedor.Tag = funcion.ConsultarDatoRapido("select CODPROVEEDOR from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            txtDesproveedor.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(APELLIDO), '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            txtRucProveedor.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(RUC), '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            txtTimbradoProveedor.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(NROTIMBRADO), '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            Fecha3.Text = funcion.ConsultarDatoRapido("select isnull(VALIDEZDESDE, '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            Fecha2.Text = funcion.ConsultarDatoRapido("select ISNULL(CONVERT(VARCHAR(10),VALIDEZ,103),'') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")

            ' Electronic invoicers get the highest electronic purchase comprobante type, or 'FACE'
            ' when none exists. Virtual invoicers get "FACV". Setting `Text` in code does not
            ' raise `Validated`, so the lookup handler is called directly to fill the type's key
            ' and description.
            If funcion.Validar_Tabla("FACTURADORELECTRONICO", "PROVEEDOR", "CODPROVEEDOR", txtNumProveedor.Tag, EmpCodigo) = 1 Then
                txtNumComprobante.Text = funcion.Descripcion_Tabla("ISNULL(MAX(NUMTIPOCOMPRO),'FACE')", "TIPOCOMPROBANTE", "COMPRAS = 1 AND ISNULL(ELECTRONICO,0) = 1 AND 1", 1, EmpCodigo)
                txtNumComprobante_Validated(Nothing, Nothing)
            ElseIf funcion.Validar_Tabla("FACTURADORVIRTUAL", "PROVEEDOR", "CODPROVEEDOR", txtNumProveedor.Tag, EmpCodigo) = 1 Then
                txtNumComprobante.Text = "FACV"
                txtNumComprobante_Validated(Nothing, Nothing)
            Else
                ' Only non-electronic, non-virtual providers get the timbrado expiry warning.
                ' `Date.Compare` > 0 means today is later than the validity date in `Fecha2`. The
                ' warning does not block the entry.
                If Date.Compare(Date.Now.ToShortDateString, Fecha2.FechaDate) > 0 Then
                    Mensaje("La fecha de validez del timbrado ha expirado!" & Environment.newline & "Por favor, modifique el timbrado y la fecha de validez..", Nothing)
                End If
            End If

            ' Keeps copies of the provider's RUC, timbrado and validity dates exactly as they were
            ' loaded.
            _RUC = txtRucProveedor.Text.Trim
            _TIMBRADO = txtTimbradoProveedor.Text.Trim
            _VDESDE = Fecha3.Text.Trim
            _VHASTA = Fecha2.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Stores the comprobante type key in `Tag`, which the duplicate-number check reads.
    ''' </summary>
    Private Sub txtNumComprobante_Validated(sender As Object, e As EventArgs) Handles txtNumComprobante.Validated
        If Not txtNumComprobante.Text.Trim = "" Then
            txtNumComprobante.Tag = funcion.ConsultarDatoRapido("select codcomprobante from tipocomprobante where NUMTIPOCOMPRO = '" & txtNumComprobante.Text.Replace("'", "''") & "' ")
            txtDescomprobante.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(descomprobante), '') from tipocomprobante where NUMTIPOCOMPRO = '" & txtNumComprobante.Text.Replace("'", "''") & "' ")
        End If
    End Sub

    ''' <summary>
    ''' Resolves the rubro (expense subtype) number into its key in `Tag` and its description.
    ''' </summary>
    Private Sub txtNumRubro_Validated(sender As Object, e As EventArgs) Handles txtNumRubro.Validated
        If Not txtNumRubro.Text.Trim = "" Then
            txtNumRubro.Tag = funcion.ConsultarDatoRapido("select CODTIPOGASTODET from TIPOGASTODET where NUMTIPOGASTODET = '" & txtNumRubro.Text.Replace("'", "''") & "' ")
            txtDesrubro.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(DESTIPOGASTODET), '') from TIPOGASTODET where NUMTIPOGASTODET = '" & txtNumRubro.Text.Replace("'", "''") & "' ")
        End If
    End Sub

    ''' <summary>
    ''' The zone number is looked up in the `ciudad` table, with its key kept in `Tag`.
    ''' </summary>
    Private Sub txtNumZona_Validated(sender As Object, e As EventArgs) Handles txtNumZona.Validated
        If Not txtNumZona.Text.Trim = "" Then
            txtNumZona.Tag = funcion.ConsultarDatoRapido("select codciudad from ciudad where numciudad = '" & txtNumZona.Text.Replace("'", "''") & "' ")
            txtDeszona.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(desciudad), '') from ciudad where numciudad = '" & txtNumZona.Text.Replace("'", "''") & "' ")
        End If
    End Sub

    ''' <summary>
    ''' Highlights the focused radio button in yellow. The cast holds because only radio buttons are
    ''' wired to this handler.
    ''' </summary>
    Private Sub rdb_Enter(sender As Object, e As EventArgs) Handles rdbIncluido.Enter, rdbDesglozado.Enter, rdbExentas.Enter, rdbAmbos.Enter, rdbCheques.Enter, rdbEfectivo.Enter
        Dim rdb As RadioButton = CType(sender, RadioButton)
        rdb.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Restores a transparent background when the radio button loses focus.
    ''' </summary>
    Private Sub rdb_Leave(sender As Object, e As EventArgs) Handles rdbIncluido.Leave, rdbDesglozado.Leave, rdbExentas.Leave, rdbAmbos.Leave, rdbCheques.Leave, rdbEfectivo.Leave
        Dim rdb As RadioButton = CType(sender, RadioButton)
        rdb.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Disabling save first puts `txtNroComprobanteValidated` into browsing mode so it loads the
    ''' record. "First" means the oldest `fecgra` among purchases with a `TIPOIMPUESTO`. Any
    ''' exception is swallowed, leaving save disabled and the form otherwise as it was.
    ''' </summary>
    Private Sub mPrimero_Click(sender As Object, e As EventArgs) Handles mPrimero.Click
        Try
            mGuardar.Enabled=false
            _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select top(1) codcompra from COMPRAS where TIPOIMPUESTO is not null order by fecgra "))
            txtNroComprobante.Text = funcion.ConsultarDatoRapido("select top(1) RTRIM(numcompra) from COMPRAS where codcompra = " & _codcompra & " ")
            txtNroComprobanteValidated(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Among purchases with a lower `codcompra`, picks the one with the newest `fecgra`. Filtering
    ''' is by code but ordering is by date.
    ''' </summary>
    Private Sub mAnterior_Click(sender As Object, e As EventArgs) Handles mAnterior.Click
        Try
            mGuardar.Enabled=false
            _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select top(1) codcompra from COMPRAS where codcompra < " & _codcompra & " and TIPOIMPUESTO is not null order by fecgra DESC"))
            txtNroComprobante.Text = funcion.ConsultarDatoRapido("select top(1) RTRIM(numcompra) from COMPRAS where codcompra = " & _codcompra & " ")
            txtNroComprobanteValidated(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Among purchases with a higher `codcompra`, picks the one with the oldest `fecgra`.
    ''' </summary>
    Private Sub mSiguiente_Click(sender As Object, e As EventArgs) Handles mSiguiente.Click
        Try
            mGuardar.Enabled=false
            _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select top(1) codcompra from COMPRAS where codcompra > " & _codcompra & " and TIPOIMPUESTO is not null order by fecgra "))
            txtNroComprobante.Text = funcion.ConsultarDatoRapido("select top(1) RTRIM(numcompra) from COMPRAS where codcompra = " & _codcompra & " ")
            txtNroComprobanteValidated(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Picks the purchase with the newest `fecgra`. It also serves as the landing record after a
    ''' delete.
    ''' </summary>
    Private Sub mUltimo_Click(sender As Object, e As EventArgs) Handles mUltimo.Click
        Try
            mGuardar.Enabled=false
            _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select top(1) codcompra from COMPRAS where TIPOIMPUESTO is not null order by fecgra desc"))
            txtNroComprobante.Text = funcion.ConsultarDatoRapido("select top(1) RTRIM(numcompra) from COMPRAS where codcompra = " & _codcompra & " ")
            txtNroComprobanteValidated(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the edit flag before unlocking and resetting the fields, so a later save takes the
    ''' insert path.
    ''' </summary>
    Private Sub mNuevo_Click(sender As Object, e As EventArgs) Handles mNuevo.Click
        If MessageBox.Show("¿Seguro que desea crear un nuevo registro?", "Nuevo registro", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
            _swModificando = False
            HabilitarTodo(True)
            LimpiarTodo()
            DatosIniciales()
        End If
    End Sub

    ''' <summary>
    ''' `mGuardar` is enabled before either check, so it stays enabled whether the edit is refused
    ''' or cancelled. Enabling it also keeps `txtNroComprobanteValidated` from reloading the record.
    ''' A non-null `CODCONCOMPRA` marks a purchase already posted to accounting, which blocks
    ''' editing.
    ''' </summary>
    Private Sub mModificar_Click(sender As Object, e As EventArgs) Handles mModificar.Click
        mGuardar.Enabled = True
        Dim cc As Integer = Val(funcion.ConsultarDatoRapido("select count(CODCOMPRA) from COMPRAS where codcompra = " & _codcompra & " and CODCONCOMPRA is not null"))
        If cc > 0 Then
            Mensaje("No se puede modificar esta compra, ya está integrada a la contabilidad.", Nothing)
        Else
            If MessageBox.Show("¿Seguro que desea modificar este registro?", "Nuevo registro", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                _swModificando = True
                HabilitarTodoModificacion(True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the shared search dialog over purchases joined to providers. An empty key means
    ''' nothing was chosen, and the form is left unchanged.
    ''' </summary>
    Private Sub mBuscar_Click(sender As Object, e As EventArgs) Handles mBuscar.Click
        MdBuscador.Buscar_Tabla("COMPRAS C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR", "P.APELLIDO", "CODCOMPRA", "NUMCOMPRA", "Buscar compra", "tipoimpuesto is not null AND C.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
        If Not MdBuscador.Campo_clave_tablas.ToString = "" Then
            mGuardar.Enabled=false
            ' The string key is converted implicitly into the integer `_codcompra` before
            ' reloading through the browsing path.
            _codcompra = MdBuscador.Campo_clave_tablas.Trim
            txtNroComprobante.Text = funcion.ConsultarDatoRapido("select top(1) RTRIM(numcompra) from COMPRAS where codcompra = " & _codcompra & " ")
            txtNroComprobanteValidated(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' `_swModificando` selects between inserting and updating. Both paths run only after
    ''' `Validaciones` passes and the user confirms. After success the form is cleared and reset,
    ''' and the edit flag is dropped.
    ''' </summary>
    Private Sub mGuardar_Click(sender As Object, e As EventArgs) Handles mGuardar.Click
        If Validaciones() Then
            If Not _swModificando Then
                If MessageBox.Show("¿Seguro que desea guardar la compra?", "Guardar compra", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    If GuardarCompraPorRubro() Then
                        Mensaje("Compra guardada correctamente!", Nothing)
                        LimpiarTodo()
                        DatosIniciales()
                    End If
                End If
            Else
                If MessageBox.Show("¿Seguro que desea guardar las modificaciones de la compra?", "Guardar modificacion de compra", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    If GuardarModificacionCompraPorRubro() Then
                        _swModificando = False
                        LimpiarTodo()
                        DatosIniciales()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes only when a number is shown and `txtNumComprobante` is disabled.
    ''' </summary>
    Private Sub mBorrar_Click(sender As Object, e As EventArgs) Handles mBorrar.Click
        If Not txtNroComprobante.Text.Trim = "" And Not txtNumComprobante.Enabled Then
            If MessageBox.Show("¿Seguro que desea eliminar este registro?", "Eliminar registro", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                ' This batch reads the debit code linked to this purchase's issued cheques and
                ' deletes that `DEBITOS` row. The subquery must return at most one row.
                Dim q As String = " declare @coddebito as numeric " & _
                                  " set @coddebito = (select CODDEBITO from COMPRASCHEQUESEMITIDOS where CODCOMPRA = " & _codcompra & ") " & _
                                  " delete from DEBITOS where CODDEBITO = @coddebito "

                ' Child rows are deleted before the `COMPRAS` row. Each statement runs separately,
                ' and a zero row count only shows a message while the remaining deletes continue.
                If funcion.EjecutarConsultaRapida("delete from COMPRASCHEQUESEMITIDOS where CODCOMPRA = " & _codcompra) = 0 Then
                    Mensaje("No se eliminaron cheques de esta compra", Nothing)
                End If

                If funcion.EjecutarConsultaRapida(q) = 0 Then
                    Mensaje("No se eliminaron cheques de esta compra", Nothing)
                End If

                If funcion.EjecutarConsultaRapida("delete from COMPRASFORMAPAGO where CODCOMPRA = " & _codcompra) = 0 Then
                    Mensaje("No se pudo eliminar la forma de pago de la compra!", Nothing)
                End If

                If funcion.EjecutarConsultaRapida("delete from COMPRASDETALLE where CODCOMPRA = " & _codcompra) = 0 Then
                    Mensaje("No se pudo eliminar los detalles de la compra!", Nothing)
                End If

                If funcion.EjecutarConsultaRapida("delete from COMPRAS where CODCOMPRA = " & _codcompra) = 0 Then
                    Mensaje("No se pudo eliminar la compra!", Nothing)
                End If

                ' After deleting, moves to the latest purchase so the form shows an existing
                ' record.
                mUltimo_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' F10 and Escape also reach this handler through the key handler above.
    ''' </summary>
    Private Sub mSalir_Click(sender As Object, e As EventArgs) Handles mSalir.Click
        Me.close
    End Sub
End Class
End Namespace
