' Drives keyboard entry on a purchase form whose amounts are split by payment method and by tax
' treatment. Each KeyPress handler moves focus to the next field on Enter, and on the radio
' buttons also on Space. The rubro and zona boxes open a table lookup through Buscar_Tabla and
' read its result back from the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. Each KeyDown handler maps F1–F10 and Escape to the form's menu
' handlers, and the Up and Down arrows to the previous and next field. The CheckedChanged handlers
' show or hide the cash and cheque panels and the exempt, taxed and VAT boxes, and the focus
' routing reads that visibility, so the radio choices decide which amount boxes are visited and
' when Enter calls mGuardar_Click.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports FacturacionPerso
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports FacturacionElectronica


Namespace Stock
Partial Public Class CompraPorRubro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formats the invoice number as it is typed: only digits, Enter and Backspace pass, a dash is
    ''' inserted after the third and seventh characters, input stops at 15 characters, and Enter
    ''' zero-pads the last block. KeyPress runs before the character is placed in the box, so every
    ''' length test sees the text without the key now being typed.
    ''' </summary>
    Private Sub txtNroComprobanteKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroComprobante.KeyPress
        ' Asc gives the code of the typed character, so Enter arrives as 13 and Backspace as 8.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        '48-57
        Dim permitidos As Object = "0123456789" & Chr(13) & Chr(8)

        ' InStr returns 0 when the character is not in the list. Setting KeyAscii to 0 does not
        ' change e.KeyChar; it is only a marker that the check at the end of the handler turns
        ' into e.Handled, which drops the key.
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Backspace skips every formatting step, so deleting still works at the 15-character
            ' limit and never inserts a dash.
            If KeyAscii <> 8 Then
                ' 15 characters is the full 3-3-7 shape, for example "001-002-0001234". With text
                ' selected, the typed digit replaces the selection, so the block applies only when
                ' nothing is selected. Enter is also marked handled here, but the Enter branch
                ' below still runs.
                If txtNroComprobante.Text.Length = 15 Then
                    If txtNroComprobante.SelectionLength = 0 Then
                        e.Handled = True
                    End If
                End If
                ' The length is 3 or 7 just before the fourth or eighth character lands, so typing
                ' "0010020001" yields "001-002-0001". Enter pressed at exactly length 3 or 7 also
                ' appends a dash before the Enter branch runs.
                If KeyAscii <> 8 And (txtNroComprobante.Text.Length = 3 Or txtNroComprobante.Text.Length = 7) Then
                    txtNroComprobante.AppendText("-")
                End If
                ' Keys.Enter has the value 13, so this matches the Enter character.
                If KeyAscii = Keys.Enter Then
                    ' With 7 characters or fewer there is nothing after the second dash, so no
                    ' padding is attempted.
                    If txtNroComprobante.Text.Length > 7 Then
                        ' Takes everything after the second dash: "001-002-45" gives "45", and
                        ' "001-002-" gives the empty string.
                        Dim facturanconguion As String = txtNroComprobante.Text.Substring(8, txtNroComprobante.TextLength - 8)
                        ' Padding is applied only when the dashes sit at positions 3 and 7, so
                        ' text shaped differently, such as pasted text, is left as it stands.
                        If txtNroComprobante.Text.Substring(3, 1) = "-" And txtNroComprobante.Text.Substring(7, 1) = "-" Then
                            ' "001-002-45" becomes "001-002-" & "0000045" = "001-002-0000045",
                            ' which is 15 characters. An empty last block becomes "0000000". A
                            ' last block that is already 7 or more characters long is unchanged by
                            ' PadLeft.
                            txtNroComprobante.Text = txtNroComprobante.Text.Substring(0, 8) & facturanconguion.PadLeft(7, "0"c)
                        End If
                    End If
                    ' Focus moves to the date whether or not padding took place.
                    Fecha1.Focus()
                End If
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter (13) on the date moves on to the rubro number.
        If KeyAscii = 13 Then
            txtNumRubro.Focus()
        End If
        ' This test, repeated at the end of each KeyPress handler, is true only when the incoming
        ' character is Chr(0), since these handlers never set KeyAscii to 0 themselves.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter or "*" (42) either opens the rubro lookup or moves on. An empty or "0" box opens the
    ''' lookup dialog; any other value is accepted as it stands and focus goes to the zona number.
    ''' </summary>
    Private Sub txtNumRubro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumRubro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Or KeyAscii = 42 Then
            If txtNumRubro.Text.Trim = "0" Or txtNumRubro.Text.Trim = "" Then
                ' Buscar_Tabla receives the table, its columns and the dialog title, and leaves
                ' its result in the shared Campo_*_tablas values read just below. The zona lookup
                ' uses the same values, so they hold only the latest result.
                Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
                ' When Campo_clave_tablas is 0, the rubro boxes keep whatever they held before.
                If Campo_clave_tablas <> 0 Then
                    ' The key goes into Tag, while the visible box shows the number and
                    ' txtDesrubro shows the description.
                    txtNumRubro.Tag = Campo_clave_tablas.Trim
                    txtNumRubro.Text = Campo_numero_tablas.Trim
                    txtDesrubro.Text = Campo_descripcion_tablas.Trim
                End If
                ' The Enter or "*" is swallowed so it is not typed into the box, and focus stays
                ' here. A second Enter, now with a number present, moves on to the zona.
                e.Handled = True
            Else
                txtNumZona.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the rubro box, using the CIUDAD table and txtDeszona. On a filled-in value,
    ''' it routes focus onward into the tax-mode and amount section.
    ''' </summary>
    Private Sub txtNumZona_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumZona.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Or KeyAscii = 42 Then
            ' An empty or "0" zona opens the lookup; any other value is taken as is.
            If txtNumZona.Text.Trim = "0" Or txtNumZona.Text.Trim = "" Then
                Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtNumZona.Tag = Campo_clave_tablas.Trim
                    txtNumZona.Text = Campo_numero_tablas.Trim
                    txtDeszona.Text = Campo_descripcion_tablas.Trim
                End If
                ' The key is swallowed and focus stays on the zona box until a value is present.
                e.Handled = True
            Else
                ' With the tax-mode buttons disabled, focus goes straight to the first amount box.
                ' That is the exempt cash box if shown, otherwise the 5% cash box, or the cheque
                ' number when the cash panel is hidden.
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

                ' This block runs after the one above in every case. It focuses the checked
                ' tax-mode button, or rdbExentas when none is checked. A later successful Focus
                ' call takes focus from an earlier one, but a disabled button cannot take focus,
                ' so then the earlier target keeps it.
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter or Space (32) selects exempt mode and clears the other two tax-mode buttons by hand.
    ''' It then moves to the checked payment-method button, or to rdbEfectivo when none is checked.
    ''' </summary>
    Private Sub rdbExentas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbExentas.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Or KeyAscii = 32 Then
            ' Each assignment that changes a value raises that button's CheckedChanged handler, so
            ' the amount-box layout is rebuilt here, before focus moves.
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub rdbDesglozado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbDesglozado.Click

    End Sub

    ''' <summary>
    ''' Same as the exempt button, but selects split mode, where the taxed and VAT boxes are shown
    ''' and the exempt boxes hidden.
    ''' </summary>
    Private Sub rdbDesglozado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbDesglozado.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Or KeyAscii = 32 Then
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
        If KeyAscii = 38 Then
            txtNumZona.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub rdbIncluido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbIncluido.Click

    End Sub
    ''' <summary>
    ''' Same as the other tax-mode buttons, but selects included mode, which shows the exempt, taxed
    ''' and VAT boxes together.
    ''' </summary>
    Private Sub rdbIncluido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbIncluido.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Or KeyAscii = 32 Then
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
        If KeyAscii = 38 Then
            txtNumZona.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub rdbEfectivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbEfectivo.Click

    End Sub
    ''' <summary>
    ''' Enter or Space selects cash payment. Checking the button runs rdbEfectivo_CheckedChanged,
    ''' which shows pEfectivo before the Visible test below, so focus enters the cash amounts.
    ''' </summary>
    Private Sub rdbEfectivo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbEfectivo.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Or KeyAscii = 32 Then
            rdbEfectivo.Checked = True
            rdbCheques.Checked = False
            rdbAmbos.Checked = False

            If pEfectivo.Visible = True Then
                ' Both Focus calls run and the later one wins when it succeeds. In exempt or
                ' included mode, txtEfeExenta is visible and takes focus. In split mode it is
                ' hidden, so its Focus call fails and txtEfeGravada5 keeps focus.
                txtEfeGravada5.Focus()
                txtEfeExenta.Focus()
            Else
                txtNroCheque.Focus()
            End If
        End If
        If KeyAscii = 38 Then
            rdbIncluido.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Selecting cheques hides pEfectivo through rdbCheques_CheckedChanged, so the test below falls
    ''' through to the cheque number.
    ''' </summary>
    Private Sub rdbCheques_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbCheques.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Or KeyAscii = 32 Then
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub rdbAmbos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAmbos.Click

    End Sub
    ''' <summary>
    ''' Selecting both shows both panels, so the cash amounts are visited first and the cheque
    ''' fields after them.
    ''' </summary>
    Private Sub rdbAmbos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbAmbos.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Or KeyAscii = 32 Then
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the exempt cash amount goes to the 5% cash box if it is shown (included mode).
    ''' Otherwise it goes to the cheque number when the cheque panel is shown, and if neither
    ''' applies it saves through mGuardar_Click. So exempt mode with cash only saves straight from
    ''' this box.
    ''' </summary>
    Private Sub txtEfeExenta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfeExenta.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtEfeGravada5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfeGravada5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' The taxed cash boxes are always visited 5% first, then 10%.
            txtEfeGravada10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' This is the last cash box. With the cheque panel shown, entry continues to the cheque
    ''' number; otherwise the form is saved.
    ''' </summary>
    Private Sub txtEfeGravada10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfeGravada10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If pCheque.Visible = True Then
                txtNroCheque.Focus()
            Else
                ' Validated fires only when focus leaves the box, which does not happen before
                ' this save. The handler is therefore called directly, so that whatever it does is
                ' done before mGuardar_Click runs.
                txtEfeGravada10_Validated(Nothing, Nothing)
                mGuardar_Click(Nothing, Nothing)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNroCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroCheque.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' The cheque number always leads to the bank number.
            txtNumBanco.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' On the exempt cheque amount, Enter continues to the 5% cheque box if it is shown, otherwise
    ''' it saves the form.
    ''' </summary>
    Private Sub txtCheExenta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheExenta.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If txtCheGravada5.Visible = True Then
                txtCheGravada5.Focus()
            Else
                mGuardar_Click(Nothing, Nothing)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtCheGravada5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheGravada5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' The taxed cheque boxes follow the same 5% then 10% order as the cash ones.
            txtCheGravada10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the last cheque box always saves, since nothing follows it in the entry order.
    ''' </summary>
    Private Sub txtCheGravada10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheGravada10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Same reason as in the 10% cash box: the Validated handler is run by hand because the
            ' save happens without focus leaving the box.
            txtCheGravada10_Validated(Nothing, Nothing)
            mGuardar_Click(Nothing, Nothing)
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' KeyValue 112–121 are F1–F10 and 27 is Escape. F1 to F10 call mPrimero_Click through
    ''' mSalir_Click in the order listed, and Escape also calls mSalir_Click. Every KeyDown handler
    ''' here repeats this table and differs only in its arrow-key targets, so a change to a shortcut
    ''' has to be made in each of them.
    ''' </summary>
    Private Sub txtNumProveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumProveedor.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        ' Up (38) and Down (40) move to the neighbouring field and leave the handler. Left (37)
        ' and Right (39) do nothing here. e.Handled is never set, so every key still reaches the
        ' box itself.
        If e.KeyValue = 38 Then '//flecha hacia arriba
            rdbAmbos.Focus()
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            txtNumComprobante.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' Up returns to the supplier number; Down goes to txtRucProveedor.
    ''' </summary>
    Private Sub txtNumComprobante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumComprobante.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
            txtNumProveedor.Focus()
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            txtRucProveedor.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' Up goes to Fecha2 and Down goes to Fecha1, which is also where Enter leads from this box.
    ''' </summary>
    Private Sub txtNroComprobanteKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNroComprobante.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
            Fecha2.Focus()
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            Fecha1.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' Fecha1's arrow keys place it between txtNroComprobante and txtNumRubro, the same order Enter
    ''' follows.
    ''' </summary>
    Private Sub txtFecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
            txtNroComprobante.Focus()
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            txtNumRubro.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' The rubro box sits between Fecha1 and the zona box for both arrows and Enter.
    ''' </summary>
    Private Sub txtNumRubro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumRubro.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
            Fecha1.Focus()
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            txtNumZona.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' Up returns to the rubro; Down mirrors the Enter routing of txtNumZona_KeyPress.
    ''' </summary>
    Private Sub txtNumZona_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumZona.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
            txtNumRubro.Focus()
            Exit Sub
        End If
        ' Down follows the same two-step routing as Enter on the zona: first the amount box when
        ' the tax-mode buttons are disabled, then the checked tax-mode button, whose Focus call
        ' wins whenever it succeeds.
        If e.KeyValue = 40 Then '//flecha hacia abajo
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

            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub

    ''' <summary>
    ''' Up from the exempt cash box returns to the checked payment-method button, or to rdbEfectivo
    ''' when none is checked.
    ''' </summary>
    Private Sub txtEfeExenta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEfeExenta.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
            If rdbEfectivo.Checked = False And rdbCheques.Checked = False And rdbAmbos.Checked = False Then
                rdbEfectivo.Focus()
            ElseIf rdbEfectivo.Checked = True Then
                rdbEfectivo.Focus()
            ElseIf rdbCheques.Checked = True Then
                rdbCheques.Focus()
            ElseIf rdbAmbos.Checked = True Then
                rdbAmbos.Focus()
            End If
            Exit Sub
        End If
        ' Down goes to the 5% cash box, or to the cheque number when the taxed boxes are hidden in
        ' exempt mode.
        If e.KeyValue = 40 Then '//flecha hacia abajo
            If txtEfeGravada5.Visible = True Then
                txtEfeGravada5.Focus()
            Else
                txtNroCheque.Focus()
            End If
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' Up goes to the exempt cash box when it is shown (included mode). In split mode, where that
    ''' box is hidden, Up goes back to the payment-method buttons.
    ''' </summary>
    Private Sub txtEfeGravada5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEfeGravada5.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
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
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            txtEfeGravada10.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' The 10% cash box sits between the 5% cash box and the cheque number.
    ''' </summary>
    Private Sub txtEfeGravada10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEfeGravada10.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
            txtEfeGravada5.Focus()
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            txtNroCheque.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' Down from the cheque number goes to the bank number, the same step Enter takes.
    ''' </summary>
    Private Sub txtNroCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNroCheque.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        ' With the cash panel shown, both Focus calls run and the later one wins if it succeeds.
        ' That is txtEfeGravada10 in split or included mode, and txtEfeExenta in exempt mode,
        ' where the taxed boxes are hidden.
        If e.KeyValue = 38 Then '//flecha hacia arriba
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
            Exit Sub
        End If
        ' Down goes to the bank number, the same step Enter takes.
        If e.KeyValue = 40 Then '//flecha hacia abajo
            txtNumBanco.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' Up from the exempt cheque box goes to the bank number. Down goes to the 5% cheque box or,
    ''' when the taxed boxes are hidden, wraps to the supplier number at the top of the form.
    ''' </summary>
    Private Sub txtCheExenta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCheExenta.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
            txtNumBanco.Focus()
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            If txtCheGravada5.Visible = True Then
                txtCheGravada5.Focus()
            Else
                txtNumProveedor.Focus()
            End If
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' The 5% cheque box sits between the exempt cheque box (or the bank number) and the 10% cheque
    ''' box.
    ''' </summary>
    Private Sub txtCheGravada5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCheGravada5.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        ' Up goes to the exempt cheque box in included mode, and to the bank number in split mode,
        ' where the exempt box is hidden.
        If e.KeyValue = 38 Then '//flecha hacia arriba
            If txtCheExenta.Visible = True Then
                txtCheExenta.Focus()
            Else
                txtNumBanco.Focus()
            End If
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            txtCheGravada10.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub
    ''' <summary>
    ''' Up returns to the 5% cheque box; Down wraps to the supplier number.
    ''' </summary>
    Private Sub txtCheGravada10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCheGravada10.KeyDown
        If e.KeyValue = 112 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 113 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 114 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 115 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 116 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 117 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 118 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 119 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 120 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 121 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = 27 Then
            mSalir_Click(Nothing, Nothing)
        End If

        If e.KeyValue = 38 Then '//flecha hacia arriba
            txtCheGravada5.Focus()
            Exit Sub
        End If
        If e.KeyValue = 40 Then '//flecha hacia abajo
            txtNumProveedor.Focus()
            Exit Sub
        End If
        If e.KeyValue = 37 Then '//flecha hacia la izquierda
            Exit Sub
        End If
        If e.KeyValue = 39 Then '//flecha hacia la derecha
        End If
    End Sub

    ''' <summary>
    ''' This handler acts only when the button becomes checked; unchecking does nothing, so the
    ''' panels are set by the handler of the newly checked button. Cash only means the cash panel is
    ''' shown and the cheque panel hidden.
    ''' </summary>
    Private Sub rdbEfectivo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbEfectivo.CheckedChanged
        If rdbEfectivo.Checked = True Then
            pEfectivo.Visible = True
            pCheque.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Cheques only means the cash panel is hidden and the cheque panel shown.
    ''' </summary>
    Private Sub rdbCheques_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbCheques.CheckedChanged
        If rdbCheques.Checked = True Then
            pEfectivo.Visible = False
            pCheque.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Both payment methods means both panels are shown, and the focus routing then visits cash
    ''' before cheque.
    ''' </summary>
    Private Sub rdbAmbos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbAmbos.CheckedChanged
        If rdbAmbos.Checked = True Then
            pEfectivo.Visible = True
            pCheque.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' This handler does not test Checked, so it runs both when rdbExentas is checked and when it
    ''' is cleared. The layout on screen is therefore the one set by whichever of the three tax-mode
    ''' handlers fires last. Exempt mode shows only the exempt boxes of both panels and hides every
    ''' taxed and VAT box.
    ''' </summary>
    Private Sub rdbExentas_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbExentas.CheckedChanged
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
    ''' Split mode hides the exempt boxes and shows the 5% and 10% taxed and VAT boxes for both cash
    ''' and cheque. Like the exempt handler, it also runs when its button is cleared.
    ''' </summary>
    Private Sub rdbDesglozado_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbDesglozado.CheckedChanged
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
    ''' Included mode shows every amount box, exempt, taxed and VAT, in both panels. This visibility
    ''' is what sends Enter from the exempt box on to the taxed boxes instead of saving.
    ''' </summary>
    Private Sub rdbIncluido_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbIncluido.CheckedChanged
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

End Class
End Namespace
