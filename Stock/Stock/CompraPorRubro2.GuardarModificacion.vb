' Handles the entry and editing of a purchase record by category. Key handlers let the function
' keys drive the navigation and record commands. Date fields advance their selection from segment
' to segment as the user types. Enabling helpers switch either the full set of input fields or a
' narrower editing subset, and mark mNuevo yellow while fields are locked. Pressing Enter in
' Fecha3 can write the supplier's stamp validity start date to the proveedor table. Saving an edit
' updates only the stamp number of the purchase identified by _codcompra.
Imports System.Windows.Forms.DataGridView
Imports funcion
Imports WinPopup
Imports Reportes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class CompraPorRubro2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns every editable header, payment-type and amount control on or off together. mGuardar is
    ''' enabled whichever value is passed, so saving stays available even while the fields are
    ''' locked.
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
        rdbTransf.Enabled = _estado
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

        ' Yellow on mNuevo signals the locked state; passing True restores a transparent
        ' background.
        If _estado = False Then
            mNuevo.BackColor = Color.Yellow
        Else
            mNuevo.BackColor = Color.Transparent
        End If

        mGuardar.Enabled = True

    End Sub

    Private Sub Fecha3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' 13 is Enter. The supplier update is only offered when a supplier is loaded (description
        ' and Tag both non-empty) and the typed date is non-empty and differs from the cached
        ' _VDESDE.
        If KeyAscii = 13 Then
            If txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And CType(Fecha3, TextBox).Text <> "" And CType(Fecha3, TextBox).Text <> _VDESDE Then
                If (MessageBox.Show("¿Desea modificar la FECHA DE VALIDEZ 'DESDE' del timbrado del proveedor?", "Atención", MessageBoxButtons.OKCancel)) = vbOK Then
                    ' Single quotes are doubled so the date stays inside the SQL string literal. A
                    ' return value above zero is taken as at least one updated row.
                    If funcion.EjecutarConsultaRapida("update proveedor set VALIDEZDESDE = '" & CType(Fecha3, TextBox).Text.Replace("'", "''") & "' where codproveedor = " & txtNumProveedor.Tag & " ") > 0 Then
                        ' Caching the saved value in _VDESDE means a second Enter on the same date
                        ' no longer matches the condition above, so the prompt is not repeated.
                        _VDESDE = CType(Fecha3, TextBox).Text.Trim
                        Mensaje("FECHA DE VALIDEZ 'DESDE' modificado correctamente..")
                    Else
                        Mensaje("No se pudo modificar la FECHA DE VALIDEZ 'DESDE' del timbrado del proveedor, verifique..")
                    End If
                End If
            End If
            ' Focus moves on to Fecha2 after every Enter, whether or not the update was offered,
            ' accepted or successful.
            CType(Fecha2, TextBox).Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha3_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha3.KeyDown
        ' F1 to F10 and Escape map to the navigation and record menu actions, with F10 and Escape
        ' both exiting. The same map is repeated in rdbExentas_KeyDown.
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

        'MOVIMIENTOS CON LAS FLECHAS
        If e.KeyValue = Keys.Up Then
            txtTimbradoProveedor.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            CType(Fecha2, TextBox).Focus()
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.Right Then
        End If

    End Sub

    ''' <summary>
    ''' Writes only NROTIMBRADO for the purchase _codcompra and returns True unless an exception is
    ''' raised. The row count returned by EjecutarConsultaRapida is not examined.
    ''' </summary>
    Private Function GuardarModificacionCompraPorRubro() As Boolean
        Try
            Dim sql = "UPDATE COMPRAS SET NROTIMBRADO ='" & txtTimbradoProveedor.Text.Trim.Replace("'", "''") & "' WHERE CODCOMPRA =" & _codcompra
            funcion.EjecutarConsultaRapida(sql)
            Mensaje("Registro Modificado!")
        Catch ex As Exception
            Mensaje("No se pudo guardar la compra!")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Narrower counterpart of HabilitarTodo for editing an existing purchase. It toggles the stamp
    ''' field and the cash amount fields only, and leaves mGuardar untouched.
    ''' </summary>
    Private Sub HabilitarTodoModificacion(ByVal _estado As Boolean)
        txtTimbradoProveedor.Enabled = _estado

        txtEfeExenta.Enabled = _estado
        txtEfeGravada5.Enabled = _estado
        txtEfeIVA5.Enabled = _estado
        txtEfeGravada10.Enabled = _estado
        txtEfeIVA10.Enabled = _estado

        If _estado = False Then
            mNuevo.BackColor = Color.Yellow
        Else
            mNuevo.BackColor = Color.Transparent
        End If


    End Sub

    Private Sub txtBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txtNumProveedor.Enter, txtNumComprobante.Enter, txtNumBanco.Enter, txtNumRubro.Enter, txtRucProveedor.Enter,
    txtTimbradoProveedor.Enter,
    txtEfeGravada10.Enter, txtEfeGravada5.Enter, txtEfeExenta.Enter,
    txtCheGravada10.Enter, txtCheGravada5.Enter, txtNroCheque.Enter,
    txtCheExenta.Enter, txtNroComprobante.Enter, txtNumZona.Enter, Fecha1.Enter, Fecha2.Enter, Fecha3.Enter
        ' Fecha1, Fecha2 and Fecha3 share this handler, so they must be convertible to TextBox or
        ' the cast fails on entry.
        Dim x As TextBox = CType(sender, TextBox)

        ' When the supplier number is exactly "3298", entering any of these fields overwrites the
        ' voucher number with "AUTO".
        If txtNumProveedor.Text = "3298" Then
            txtNumComprobante.Text = "AUTO"

        End If

        ' Selecting all existing text lets typing replace the value instead of appending to it.
        If x.Text.Length > 0 Then x.SelectAll()

    End Sub

    Private Sub rdbExentas_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles rdbExentas.KeyDown, rdbDesglozado.KeyDown, rdbIncluido.KeyDown, rdbEfectivo.KeyDown, rdbCheques.KeyDown, rdbAmbos.KeyDown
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

    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged, Fecha3.TextChanged
        ' The caret position is checked after each edit. Typing two digits leaves the caret at 2,
        ' so characters 3 and 4 are selected and the character at index 2 is skipped. At 5,
        ' characters 6 to 9 are selected. Each following segment is then overwritten as the user
        ' keeps typing.
        Dim sel As String = sender.SelectionStart
        Select Case sel
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus, Fecha3.GotFocus
        ' Starts every date edit by selecting the first two characters, which is the segment where
        ' the TextChanged stepping begins.
        sender.Select(0, 2)
    End Sub

    Private Sub Label22_Click(sender As Object, e As EventArgs) Handles Label22.Click

    End Sub

    Private Sub txtCheGravada10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCheGravada10.TextChanged

    End Sub
    Private Sub txtNumBanco_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumBanco.TextChanged

    End Sub

    Private Sub txtNroComprobante_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNroComprobante.TextChanged

    End Sub
    Private Sub txtNumProveedor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumProveedor.TextChanged

    End Sub
    Private Sub txtNumComprobante_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumComprobante.TextChanged

    End Sub
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles rbDebitado.CheckedChanged
        ' Choosing the debited option shows the cheque panel in place of the cash panel and makes
        ' the cheque number read-only. Unchecking the option reverses nothing here.
        If rbDebitado.Checked = True Then
            pEfectivo.Visible = False
            pCheque.Visible = True
            txtNroCheque.ReadOnly = True

        End If
    End Sub

    Private Sub txtNumRubro_TextChanged(sender As Object, e As EventArgs) Handles txtNumRubro.TextChanged

    End Sub

    Private Sub txtEfeGravada10_TextChanged(sender As Object, e As EventArgs) Handles txtEfeGravada10.TextChanged

    End Sub

    Private Sub txtEfeIVA10_TextChanged(sender As Object, e As EventArgs) Handles txtEfeIVA10.TextChanged

    End Sub
End Class
End Namespace
