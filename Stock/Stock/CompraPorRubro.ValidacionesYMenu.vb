' Drives a purchase-entry form: field validation, record navigation, toolbar actions and the
' checks run before saving. Leaving the voucher-number box formats and checks the number, then
' looks it up in COMPRAS and, unless a modification is in progress, loads the existing purchase
' through TraerDatosDeCompra. Navigation and search only choose a purchase, write its number into
' that box and call the same validation handler, so every load goes through one path. The code
' fields fill their Tag with a database key and a description box beside them. The shared fields
' _codcompra (current purchase) and _swModificando (modify mode) tie the handlers together: Nuevo
' and a successful save clear the flag, Modificar sets it, and Borrar and navigation act on
' _codcompra.
Option Strict Off
Option Explicit On

Imports Funcion

Namespace Stock
Partial Public Class CompraPorRubro
    Inherits System.Windows.Forms.Form

#Region "Validaciones"

    ''' <summary>
    ''' Runs when focus leaves the voucher-number box, and is also called directly with Nothing
    ''' arguments by navigation and search to load a purchase.
    ''' </summary>
    Private Sub txtNroComprobanteValidated(sender As Object, e As System.EventArgs) Handles txtNroComprobante.Validated
        ' An empty number only shows a message and takes focus back; no lookup is done.
        If txtNroComprobante.Text.Trim = "" Then
            Mensaje("Ingrese un numero de comprobante")
            txtNroComprobante.Focus()
        Else
            If txtNroComprobante.Text.Length > 12 Then
                If Not txtNroComprobante.Text.Contains("-") Then
                    ' Inserting at 6 before inserting at 3 keeps both positions measured on the
                    ' original digits, e.g. 0010011234567 becomes 001-001-1234567.
                    txtNroComprobante.Text = txtNroComprobante.Text.Insert(6, "-").Insert(3, "-")
                End If

                ' With the 15-character form, Substring(8, 7) is the last seven digits after the
                ' second dash, e.g. 1234567 in 001-001-1234567; all zeros there is rejected before
                ' any lookup.
                If txtNroComprobante.Text.Length >= 15 AndAlso txtNroComprobante.Text.Substring(8, 7) = "0000000" Then
                    Mensaje("El numero de comprobante no puedeser cero (0)")
                    txtNroComprobante.Focus()
                    Exit Sub
                End If
            End If

            ' Dashes are stripped and quotes doubled before the lookup, so NUMCOMPRA is matched as
            ' plain digits; the count only decides whether the number already exists.
            Dim cantidad As Integer = Convert.ToInt32(funcion.ConsultarDatoRapido("select count(codcompra) from COMPRAS where NUMCOMPRA = '" & txtNroComprobante.Text.Trim.Replace("-", "").Replace("'", "''") & "' "))

            If cantidad <> 0 Then 'Buscar por comprobante
                ' While modifying, a number that already exists is accepted without reloading, so
                ' the edits on screen are kept.
                If Not _swModificando Then 'solo si NO estoy modificando

                    Mensaje("Comprobante ya existe!")
                    HabilitarTodo(False)

                    ' MAX picks the highest codcompra when several purchases share the same
                    ' number, and that purchase becomes the current one.
                    _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select MAX(codcompra) from COMPRAS where NUMCOMPRA = '" & txtNroComprobante.Text.Trim.Replace("-", "").Replace("'", "''") & "' "))
                    TraerDatosDeCompra(_codcompra)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rounds the 5% IVA to whole units. Desglozado treats the amount as net: 100000 gives 5000.
    ''' Incluido treats it as tax-included: 105000 - 105000/1.05 = 5000. With neither option checked
    ''' the IVA box is left unchanged.
    ''' </summary>
    Private Sub txtEfeGravada5_Validated(sender As Object, e As System.EventArgs) Handles txtEfeGravada5.Validated
        If txtEfeGravada5.Text.Trim <> "" Then
            ' The text is reformatted first, and the arithmetic below then converts it implicitly,
            ' which Option Strict Off allows.
            txtEfeGravada5.Text = PonerPuntos(txtEfeGravada5.Text)

            If rdbDesglozado.Checked Then
                txtEfeIVA5.Text = PonerPuntos(Math.Round(Val(txtEfeGravada5.Text * 0.05), 0))
            ElseIf rdbIncluido.Checked Then
                txtEfeIVA5.Text = PonerPuntos(Math.Round(Val(txtEfeGravada5.Text - (txtEfeGravada5.Text / 1.05)), 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the 5% handler but at 10%: Desglozado 100000 gives 10000, Incluido 110000 -
    ''' 110000/1.1 = 10000.
    ''' </summary>
    Private Sub txtEfeGravada10_Validated(sender As Object, e As System.EventArgs) Handles txtEfeGravada10.Validated
        If txtEfeGravada10.Text.Trim <> "" Then
            txtEfeGravada10.Text = PonerPuntos(txtEfeGravada10.Text)

            If rdbDesglozado.Checked Then
                txtEfeIVA10.Text = PonerPuntos(Math.Round(Val(txtEfeGravada10.Text * 0.1), 0))
            ElseIf rdbIncluido.Checked Then
                txtEfeIVA10.Text = PonerPuntos(Math.Round(Val(txtEfeGravada10.Text - (txtEfeGravada10.Text / 1.1)), 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cheque-panel copy of the 5% cash calculation, writing to txtCheIVA5.
    ''' </summary>
    Private Sub txtCheGravada5_Validated(sender As Object, e As System.EventArgs) Handles txtCheGravada5.Validated
        If txtCheGravada5.Text.Trim <> "" Then
            txtCheGravada5.Text = PonerPuntos(txtCheGravada5.Text)

            If rdbDesglozado.Checked Then
                txtCheIVA5.Text = PonerPuntos(Math.Round(Val(txtCheGravada5.Text * 0.05), 0))
            ElseIf rdbIncluido.Checked Then
                txtCheIVA5.Text = PonerPuntos(Math.Round(Val(txtCheGravada5.Text - (txtCheGravada5.Text / 1.05)), 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cheque-panel copy of the 10% cash calculation, writing to txtCheIVA10.
    ''' </summary>
    Private Sub txtCheGravada10_Validated(sender As Object, e As System.EventArgs) Handles txtCheGravada10.Validated
        If txtCheGravada10.Text.Trim <> "" Then
            txtCheGravada10.Text = PonerPuntos(txtCheGravada10.Text)

            If rdbDesglozado.Checked Then
                txtCheIVA10.Text = PonerPuntos(Math.Round(Val(txtCheGravada10.Text * 0.1), 0))
            ElseIf rdbIncluido.Checked Then
                txtCheIVA10.Text = PonerPuntos(Math.Round(Val(txtCheGravada10.Text - (txtCheGravada10.Text / 1.1)), 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills every supplier field with its own query by numproveedor. The internal CODPROVEEDOR
    ''' goes into the Tag, and the name, RUC, timbrado and validity dates go into the visible boxes.
    ''' </summary>
    Private Sub txtNumProveedor_Validated(sender As Object, e As System.EventArgs) Handles txtNumProveedor.Validated
        If txtNumProveedor.Text.Trim <> "" Then
            txtNumProveedor.Tag = funcion.ConsultarDatoRapido("select CODPROVEEDOR from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            txtDesproveedor.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(APELLIDO), '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            txtRucProveedor.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(RUC), '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            txtTimbradoProveedor.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(NROTIMBRADO), '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            Fecha3.Text = funcion.ConsultarDatoRapido("select isnull(VALIDEZDESDE, '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
            Fecha2.Text = funcion.ConsultarDatoRapido("select isnull(VALIDEZ, '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")

            ' Here an expired timbrado only warns and loading goes on; Validaciones is what blocks
            ' saving with the same test.
            If DateTime.Now.ToShortDateString > Fecha2.FechaDate Then
                Mensaje("La fecha de validez del timbrado ha expirado!" & Environment.NewLine & "Por favor, modifique el timbrado y la fecha de validez..")

            End If

            ' Keeps a copy of the supplier's tax data as loaded, taken after the boxes are filled.
            _RUC = txtRucProveedor.Text.Trim
            _TIMBRADO = txtTimbradoProveedor.Text.Trim
            _VDESDE = Fecha3.Text.Trim
            _VHASTA = Fecha2.Text.Trim
        End If
    End Sub

    Private Sub txtNumComprobante_Validated(sender As Object, e As System.EventArgs) Handles txtNumComprobante.Validated
        If txtNumComprobante.Text.Trim <> "" Then
            ' The Tag holds the internal codcomprobante, while the typed number is only used to
            ' find it.
            txtNumComprobante.Tag = funcion.ConsultarDatoRapido("select codcomprobante from tipocomprobante where NUMTIPOCOMPRO = '" & txtNumComprobante.Text.Replace("'", "''") & "' ")
            txtDescomprobante.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(descomprobante), '') from tipocomprobante where NUMTIPOCOMPRO = '" & txtNumComprobante.Text.Replace("'", "''") & "' ")
        End If
    End Sub

    Private Sub txtNumRubro_Validated(sender As Object, e As System.EventArgs) Handles txtNumRubro.Validated
        If txtNumRubro.Text.Trim <> "" Then
            ' The Tag receives CODTIPOGASTODET, the key behind the typed rubro number.
            txtNumRubro.Tag = funcion.ConsultarDatoRapido("select CODTIPOGASTODET from TIPOGASTODET where NUMTIPOGASTODET = '" & txtNumRubro.Text.Replace("'", "''") & "' ")
            txtDesrubro.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(DESTIPOGASTODET), '') from TIPOGASTODET where NUMTIPOGASTODET = '" & txtNumRubro.Text.Replace("'", "''") & "' ")
        End If
    End Sub

    Private Sub txtNumZona_Validated(sender As Object, e As System.EventArgs) Handles txtNumZona.Validated
        If txtNumZona.Text.Trim <> "" Then
            ' The Tag receives codciudad, the key behind the typed zone number.
            txtNumZona.Tag = funcion.ConsultarDatoRapido("select codciudad from ciudad where numciudad = '" & txtNumZona.Text.Replace("'", "''") & "' ")
            txtDeszona.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(desciudad), '') from ciudad where numciudad = '" & txtNumZona.Text.Replace("'", "''") & "' ")
        End If
    End Sub

    ''' <summary>
    ''' Highlights whichever tax-type or payment-type radio button has focus.
    ''' </summary>
    Private Sub rdb_Enter(sender As Object, e As EventArgs) Handles rdbIncluido.Enter, rdbDesglozado.Enter, rdbExentas.Enter,
                                                               rdbAmbos.Enter, rdbCheques.Enter, rdbEfectivo.Enter
        Dim rdb As RadioButton = sender
        rdb.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Restores the transparent background that rdb_Enter replaced.
    ''' </summary>
    Private Sub rdb_Leave(sender As Object, e As EventArgs) Handles rdbIncluido.Leave, rdbDesglozado.Leave, rdbExentas.Leave,
                                                               rdbAmbos.Leave, rdbCheques.Leave, rdbEfectivo.Leave
        Dim rdb As RadioButton = sender
        rdb.BackColor = Color.Transparent
    End Sub

#End Region

#Region "Movimiento"

    Private Sub mPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mPrimero.Click
        Try
            ' The first purchase is the one with the earliest fecgra, counting only rows with
            ' TIPOIMPUESTO set.
            _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select top(1) codcompra from COMPRAS where TIPOIMPUESTO is not null order by fecgra "))

            txtNroComprobante.Text = funcion.ConsultarDatoRapido("select top(1) RTRIM(numcompra) from COMPRAS where codcompra = " & _codcompra & " ")

            ' Loading goes through the voucher validation handler, which finds the number and
            ' calls TraerDatosDeCompra when not modifying.
            txtNroComprobanteValidated(Nothing, Nothing)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mAnterior.Click
        Try
            ' Takes the row with the latest fecgra among lower codcompra values. If the query or
            ' conversion throws, the empty Catch leaves _codcompra and the form as they were.
            _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select top(1) codcompra from COMPRAS where codcompra < " & _codcompra & " and TIPOIMPUESTO is not null order by fecgra DESC"))

            txtNroComprobante.Text = funcion.ConsultarDatoRapido("select top(1) RTRIM(numcompra) from COMPRAS where codcompra = " & _codcompra & " ")

            txtNroComprobanteValidated(Nothing, Nothing)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mSiguiente.Click
        Try
            ' Takes the row with the earliest fecgra among higher codcompra values, so the step
            ' follows codes, not only dates.
            _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select top(1) codcompra from COMPRAS where codcompra > " & _codcompra & " and TIPOIMPUESTO is not null order by fecgra "))

            txtNroComprobante.Text = funcion.ConsultarDatoRapido("select top(1) RTRIM(numcompra) from COMPRAS where codcompra = " & _codcompra & " ")

            txtNroComprobanteValidated(Nothing, Nothing)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mUltimo.Click
        Try
            ' The last purchase is the one with the latest fecgra among rows with TIPOIMPUESTO
            ' set. Mercado Borrar also calls this after deleting.
            _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select top(1) codcompra from COMPRAS where TIPOIMPUESTO is not null order by fecgra desc"))

            txtNroComprobante.Text = funcion.ConsultarDatoRapido("select top(1) RTRIM(numcompra) from COMPRAS where codcompra = " & _codcompra & " ")

            txtNroComprobanteValidated(Nothing, Nothing)
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Botones"

    ''' <summary>
    ''' Order matters: modify mode is cleared first, then the controls are enabled, emptied and
    ''' given their defaults.
    ''' </summary>
    Private Sub mNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mNuevo.Click
        If MessageBox.Show("¿Seguro que desea crear un nuevo registro?", "Nuevo registro", MessageBoxButtons.OKCancel) = DialogResult.OK Then
            _swModificando = False
            HabilitarTodo(True)
            LimpiarTodo()
            DatosIniciales()
        End If
    End Sub

    Private Sub mModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mModificar.Click
        ' A purchase with CODCONCOMPRA set is refused before any confirmation is asked.
        Dim cant As Integer = Val(funcion.ConsultarDatoRapido("select count(CODCOMPRA) from COMPRAS where codcompra = " & _codcompra & " and CODCONCOMPRA is not null"))

        If cant > 0 Then
            Mensaje("No se puede modificar esta compra, ya está integrada a la contabilidad.")
            Exit Sub
        End If

        If MessageBox.Show("¿Seguro que desea modificar este registro?", "Nuevo registro", MessageBoxButtons.OKCancel) = DialogResult.OK Then
            _swModificando = True
            ' Enables the controls for editing without clearing them, so the loaded data stays on
            ' screen to be changed.
            HabilitarTodoModificacion(True)
        End If
    End Sub

    Private Sub mBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mBuscar.Click
        ' Buscar_Tabla leaves the chosen key in Campo_clave_tablas, which is read right after it
        ' returns.
        Buscar_Tabla("COMPRAS", "FECHACOMPRA", "NUMCOMPRA", "NUMCOMPRA", "Buscar compra", "tipoimpuesto is not null AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

        ' An empty key means nothing was chosen, so the current form is left as it is.
        If Campo_clave_tablas.ToString <> "" Then
            txtNroComprobante.Text = Campo_clave_tablas.Trim
            txtNroComprobanteValidated(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Nothing is saved unless Validaciones passes; the flag then decides between insert and
    ''' update.
    ''' </summary>
    Private Sub mGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mGuardar.Click
        If Validaciones() Then
            If Not _swModificando Then
                If MessageBox.Show("¿Seguro que desea guardar la compra?", "Guardar compra", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    If GuardarCompraPorRubro() Then
                        Mensaje("Compra guardada correctamente!")

                        ' Only a successful save clears the form, so after a failure the entered
                        ' data stays for correction.
                        LimpiarTodo()
                        DatosIniciales()
                    End If
                End If
            Else
                If MessageBox.Show("¿Seguro que desea guardar las modificaciones de la compra?", "Guardar modificacion de compra", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    If GuardarModificacionCompraPorRubro() Then
                        Mensaje("Modificacion de Compra guardada correctamente!")

                        ' Leaves modify mode before clearing, so the next voucher-number check
                        ' loads existing purchases again.
                        _swModificando = False
                        LimpiarTodo()
                        DatosIniciales()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub mBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mBorrar.Click
        ' Deletion only happens when a number is shown and the voucher-type box is disabled.
        If txtNroComprobante.Text.Trim <> "" And Not txtNumComprobante.Enabled Then
            If MessageBox.Show("¿Seguro que desea eliminar este registro?", "Eliminar registro", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                ' One batch reads the CODDEBITO linked to the purchase's cheque row and deletes
                ' that debit. This must run before the cheque row is deleted, because that row is
                ' where the debit code is found.
                Dim coddebito As String = " declare @coddebito as numeric "
                coddebito &= " set @coddebito = (select CODDEBITO from COMPRASCHEQUESEMITIDOS where CODCOMPRA = " & _codcompra & ") "
                coddebito &= " delete from DEBITOS where CODDEBITO = @coddebito "

                If funcion.EjecutarConsultaRapida(coddebito) = 0 Then
                    Mensaje("No se eliminaron cheques de esta compra")

                End If

                ' Child rows are deleted before the COMPRAS row. Each step reports zero affected
                ' rows but does not stop the steps after it.
                If funcion.EjecutarConsultaRapida("delete from COMPRASCHEQUESEMITIDOS where CODCOMPRA = " & _codcompra) = 0 Then
                    Mensaje("No se eliminaron cheques de esta compra")
                End If

                If funcion.EjecutarConsultaRapida("delete from COMPRASFORMAPAGO where CODCOMPRA = " & _codcompra) = 0 Then
                    Mensaje("No se pudo eliminar la forma de pago de la compra!")
                End If

                If funcion.EjecutarConsultaRapida("delete from COMPRASDETALLE where CODCOMPRA = " & _codcompra) = 0 Then
                    Mensaje("No se pudo eliminar los detalles de la compra!")
                End If

                If funcion.EjecutarConsultaRapida("delete from COMPRAS where CODCOMPRA = " & _codcompra) = 0 Then
                    Mensaje("No se pudo eliminar la compra!")
                End If

                ' After deleting, the form moves to the last remaining purchase.
                mUltimo_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub mSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mSalir.Click
        Close()
    End Sub

#End Region

#Region "Funcion"

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, focusing that control and
    ''' showing one message, so the user fixes one problem at a time.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If txtDesproveedor.Text = "" Then
            txtDesproveedor.Focus()
            Mensaje("Ingrese proveedor")
            Return False
        End If

        If txtRucProveedor.Text = "" Then
            txtRucProveedor.Focus()
            Mensaje("Ingrese el RUC del proveedor")
            Return False
        End If

        If txtTimbradoProveedor.Text = "" Then
            txtTimbradoProveedor.Focus()
            Mensaje("Ingrese el TIMBRADO del proveedor")
            Return False
        End If

        If Fecha2.Text = "" Then
            Fecha2.Focus()
            Mensaje("Ingrese la validez de timbrado del proveedor")
            Return False
        Else
            ' An expired timbrado blocks saving here, unlike the warning shown when the supplier
            ' is loaded.
            If DateTime.Now.ToShortDateString > Fecha2.FechaDate Then
                Fecha2.Focus()
                Mensaje("La fecha de validez del timbrado ha expirado!" & Environment.NewLine & "Por favor, modifique el timbrado y la fecha de validez..")
                Return False
            End If
        End If

        If txtDescomprobante.Text = "" Then
            txtDescomprobante.Focus()
            Mensaje("Ingrese comprobante")
            Return False
        End If

        If txtNroComprobante.Text = "" Then
            txtNroComprobante.Focus()
            Mensaje("Ingrese numero de comprobante")
            Return False
        End If

        If Fecha1.Text = "" Then
            Fecha1.Focus()
            Mensaje("Ingrese fecha")
            Return False
        End If

        If txtDesrubro.Text = "" Then
            txtDesrubro.Focus()
            Mensaje("Ingrese rubro")
            Return False
        End If

        If txtDeszona.Text = "" Then
            txtDeszona.Focus()
            Mensaje("Ingrese zona")
            Return False
        End If

        ' Exactly one of the three tax-type options must be chosen, and likewise below for the
        ' three payment forms.
        If Not rdbExentas.Checked And Not rdbDesglozado.Checked And Not rdbIncluido.Checked Then
            rdbExentas.Focus()
            Mensaje("Debe seleccionar el tipo de impuesto")
            Return False
        End If

        If Not rdbEfectivo.Checked And Not rdbCheques.Checked And Not rdbAmbos.Checked Then
            rdbEfectivo.Focus()
            Mensaje("Debe seleccionar la forma de pago")
            Return False
        End If

        ' A visible cash panel needs at least one of its three amounts; the IVA boxes are not
        ' checked.
        If pEfectivo.Visible = True Then
            If txtEfeExenta.Text.Trim = "" And txtEfeGravada5.Text.Trim = "" And txtEfeGravada10.Text.Trim = "" Then
                Mensaje("Ingrese los importes de EFECTIVO")
                Return False
            End If
        End If

        ' A visible cheque panel needs the cheque number, the bank and at least one amount.
        If pCheque.Visible = True Then
            If txtNroCheque.Text.Trim = "" Then
                txtNroCheque.Focus()
                Mensaje("Ingrese el numero de cheque")
                Return False
            End If

            If txtNumBanco.Text.Trim = "" Then
                txtNumBanco.Focus()
                Mensaje("Ingrese el banco")
                Return False
            End If

            If txtCheExenta.Text.Trim = "" And txtCheGravada5.Text.Trim = "" And txtCheGravada10.Text.Trim = "" Then
                Mensaje("Ingrese los importes de CHEQUE")
                Return False
            End If
        End If

        Return True
    End Function

#End Region

End Class
End Namespace
