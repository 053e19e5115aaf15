' Drives part of a stock delivery-note (remission) entry form: it filters keystrokes, moves focus
' between fields, validates the kilometre field and coded lookups, confirms the
' electronic-remission data panel, prints, and removes detail lines. The lookup boxes for cost
' responsible, remission responsible and negotiation condition open a search on '*' and store the
' picked key in the box's Tag and its visible number in Text. BtnAceptar_Click later reads those
' Tags, with the motive combo's value, to decide whether PanelFE may be closed. Printing, the data
' dialog and sending all take the electronic path only when sentFuncion.Validar_Tabla returns 1
' for the ELECTRONICO column of the TIPOCOMPROBANTE row keyed by TextBox35.Tag.
' EnviarRemisionElectronica hands a one-row table holding the remission code to a NotaRemisionDE
' and registers a callback that prints once a CDC is received.
Imports System.Text.RegularExpressions

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Label passed to the client-code validation in TextBox2_Validated, together with the
    ''' APELLIDO/NOMBRE expression used to build the client's display name.
    ''' </summary>
    Friend WithEvents Label19 As System.Windows.Forms.Label

    ''' <summary>
    ''' Checks the client code in TextBox2 against CLIENTES for the current company and shows
    ''' whatever message the validation returns; it has no Handles clause, so it runs only when
    ''' wired or called from elsewhere.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "ISNULL(APELLIDO,'')+' '+ISNULL(NOMBRE,'')", "NUMCLIENTE", CStr(Principal.EmpCodigo)))
        ' This check runs after the lookup, so a box that is blank at this point is reported as a
        ' missing client no matter what message the lookup produced.
        If TextBox2.Text.Trim = "" Then Mensaje("Cliente no Existe")
    End Sub

    Private Sub TextBox37_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox37.TextChanged

    End Sub

    Private Sub Label59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label59.Click

    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged
    End Sub

    Private Sub TextBox42_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox42.TextChanged

    End Sub

    ''' <summary>
    ''' Lets through only digits, comma, backspace, Enter and space; any other character leaves
    ''' KeyAscii at 0 and the key is swallowed through e.Handled. For example, 'a' is not found by
    ''' InStr, so the result is 0 and the character never reaches the box. The local Mensaje string
    ''' hides the form's Mensaje method inside this handler.
    ''' </summary>
    Private Sub TextBox42_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' The comma is allowed so that a decimal comma can be typed.
        Dim buscar As String = "0123456789," & vbBack & vbCr & " "
        Dim Mensaje As String
        Mensaje = Chr(KeyAscii)
        If InStr(buscar, Mensaje) = 0 Then
            KeyAscii = 0
        Else
            ' Keys.Enter has the value 13, the same code as vbCr, so the character code can be
            ' compared with the key enum; Enter moves on to CheckBox1.
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                CheckBox1.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox33_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox33.TextChanged
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextBox29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox29.TextChanged
    End Sub

    Private Sub Label59_DockChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label59.DockChanged

    End Sub

    Private Sub TextBox39_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox39.TextChanged
    End Sub

    ''' <summary>
    ''' Same filter as TextBox42 but without the comma, so only whole numbers can be typed; Enter
    ''' moves to TextBox40.
    ''' </summary>
    Private Sub TextBox39_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim buscar As String = "0123456789" & vbBack & vbCr & " "
        Dim Mensaje As String
        Mensaje = Chr(KeyAscii)
        If InStr(buscar, Mensaje) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox40.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Arrow navigation: Up goes to TextBox40 and Down goes to TextBox38; any other key is left to
    ''' the box.
    ''' </summary>
    Private Sub TextBox39_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox39.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox40.Focus()
            Case Keys.Down
                TextBox38.Focus()
        End Select
    End Sub

    Private Sub TextBox40_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox40.TextChanged


    End Sub

    ''' <summary>
    ''' Accepts a comma at key level, but TextBox40_Validated rejects it afterwards: "12,5" can be
    ''' typed, then fails the pattern and is cleared.
    ''' </summary>
    Private Sub TextBox40_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox40.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim buscar As String = "0123456789," & vbBack & vbCr & " "
        Dim Mensaje As String
        Mensaje = Chr(KeyAscii)
        If InStr(buscar, Mensaje) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up returns to TextBox37 and Down skips ahead to CheckBox1.
    ''' </summary>
    Private Sub TextBox40_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox40.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
            Case Keys.Down
                CheckBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Decimal-comma filter for TextBox41; Enter moves to TextBox42.
    ''' </summary>
    Private Sub TextBox41_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox41.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim buscar As String = "0123456789," & vbBack & vbCr & " "
        Dim Mensaje As String
        Mensaje = Chr(KeyAscii)
        If InStr(buscar, Mensaje) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox42.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox41_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox41.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox40.Focus()
            Case Keys.Down
                TextBox42.Focus()
        End Select
    End Sub

    Private Sub TextBox38_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox38.Disposed
    End Sub

    ''' <summary>
    ''' Unlike the other arrow handlers, this one sets e.Handled, so the arrow key is not also
    ''' processed by the text box itself.
    ''' </summary>
    Private Sub TextBox42_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox42.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
                e.Handled = True
            Case Keys.Down
                CheckBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox41_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox41.ModifiedChanged

    End Sub

    Private Sub TextBox32_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox32.TextChanged
    End Sub

    Private Sub TextBox39_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox39.Validated

    End Sub

    ''' <summary>
    ''' The kilometre rule is enforced only while cmdGrabar is enabled; otherwise the value is not
    ''' checked at all.
    ''' </summary>
    Private Sub TextBox40_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox40.Validated
        If cmdGrabar.Enabled Then
            ' An empty value shows a message and takes focus back, but the text is left unchanged.
            If TextBox40.Text.Trim = "" Then
                Mensaje("Debe ingresar el km a recorrer")
                TextBox40.Focus()
            Else
                ' The pattern accepts whole numbers from 1 to 999 with no leading zero. "250"
                ' passes, while "0", "045", "1000" and "12,5" fail, which clears the box and
                ' refocuses it.
                If Regex.IsMatch(TextBox40.Text.Trim, "^[1-9]\d{0,2}$") Then
                Else
                    Mensaje("Los km a recorrer deben contener tres dígitos o menos")
                    TextBox40.Text = ""
                    TextBox40.Focus()
                End If

            End If
        Else
        End If

    End Sub

    Private Sub TextBox40_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox40.Validating

    End Sub

    Private Sub cmb_motivoemision_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_motivoemision.SelectedIndexChanged
    End Sub

    Private Sub TextBox41_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox41.KeyUp
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
    End Sub

    Private Sub TextBox42_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox42.Validated

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A Tag of 0 on any of the three lookup boxes, or a motive value of 0, is treated as not
    ''' chosen. All four tests are evaluated because Or does not short-circuit.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        If TxtResponsableremision.Tag = 0 Or TxtResponsablecosto.Tag = 0 Or TxtCondicionnegociacion.Tag = 0 Or cmb_motivoemision.SelectedValue = 0 Then
            Mensaje("Verifique los datos de la remision")
            ' Keeps the panel in front and visible and puts focus on the cost-responsible box, the
            ' first field of the Enter chain cost → remission responsible → negotiation condition
            ' → motive → BtnAceptar.
            PanelFE.BringToFront()
            PanelFE.Visible = True
            TxtResponsablecosto.Focus()
        Else
            ' With every value present, the panel is hidden and focus goes to TextBox9, the
            ' product-code box that buscar fills.
            PanelFE.SendToBack()
            PanelFE.Visible = False
            TextBox9.Focus()
        End If
    End Sub

    Private Sub TxtResponsablecosto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtResponsablecosto.TextChanged

    End Sub

    ''' <summary>
    ''' Calls the TextBox35 and TextBox29 validation handlers first, passing Nothing for both
    ''' arguments, so their effects are in place before TextBox35.Tag is read to choose the print
    ''' path.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        TextBox35_Validated(Nothing, Nothing)
        TextBox29_Validated(Nothing, Nothing)
        If sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox35.Tag), CStr(Principal.EmpCodigo)) = 1 Then
            ' Val turns the text of TextBox1 into the remission number; text that does not start
            ' with a number gives 0.
            ImpRemElectronico(Val(TextBox1.Text))
        Else
            ImprimirComprobante(Val(TextBox1.Text))
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TxtResponsableremision_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtResponsableremision.TextChanged

    End Sub

    Private Sub TextBox30_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox30.TextChanged

    End Sub

    Private Sub TextBox35_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.TextChanged

    End Sub

    Private Sub TxtCondicionnegociacion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCondicionnegociacion.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Clicking the picture removes the selected detail line, after asking for confirmation.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' The dialog opens only for electronic voucher types. It receives the remission number from
    ''' TextBox1 plus the user, company and system values, and it is disposed once the modal call
    ''' returns.
    ''' </summary>
    Private Sub lblDatoComprobanteDE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDatoComprobanteDE.LinkClicked
        If sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox35.Tag), CStr(Principal.EmpCodigo)) = 1 Then
            Dim frm As New FacturacionElectronica.DatosComprobanteDE(Val(TextBox1.Text), FacturacionElectronica.NotaRemisionDE.getDatosTabla(True), Principal.UsuCodigo, Principal.EmpCodigo, Principal.NumSistemas)
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    Private Sub TxtOtromotivo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOtromotivo.TextChanged

    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs)

    End Sub

    Private Sub Label64_Click(sender As Object, e As EventArgs) Handles Label64.Click

    End Sub

    Private Sub Label66_Click(sender As Object, e As EventArgs) Handles Label66.Click

    End Sub

    Private Sub Label62_Click(sender As Object, e As EventArgs) Handles Label62.Click

    End Sub

    Private Sub Label9_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Bindings are cleared before the data source is rebound. Codigo becomes SelectedValue, which
    ''' BtnAceptar_Click tests against 0.
    ''' </summary>
    Private Sub CargarMotivoEmsion()
        cmb_motivoemision.DataBindings.Clear()
        cmb_motivoemision.DataSource = sentFuncion.MotivoEmision
        cmb_motivoemision.DisplayMember = "Nombre"
        cmb_motivoemision.ValueMember = "Codigo"
    End Sub

    ''' <summary>
    ''' Enter moves to BtnAceptar, closing the chain of remission-data fields; no other key is
    ''' blocked.
    ''' </summary>
    Private Sub cmb_motivoemision_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_motivoemision.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            BtnAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Label1_TextChanged(sender As Object, e As EventArgs) Handles Label1.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only when the voucher type in TextBox35.Tag is flagged as electronic; any other type
    ''' returns without doing anything.
    ''' </summary>
    Private Sub EnviarRemisionElectronica(ByVal codremision As Long)
        Dim codventa As Integer = venta
        Dim codtransf As Integer = transf
        Dim de_visible As Short = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox35.Tag), CStr(Principal.EmpCodigo))
        If de_visible = 1 Then
            Dim de As FacturacionElectronica.IDocumentoElectronico = New FacturacionElectronica.NotaRemisionDE(Principal.EmpCodigo, True)
            ' Runs when processing reports a received document with its CDC. It looks up the
            ' CODREMISION for that CDC, doubling any single quotes so the SQL literal stays
            ' intact, and prints that remission. A print failure is logged, not raised.
            AddHandler de.ProcesarDE.DocumentoElectronicoRecibido, Sub(cdc)
                                                                       log_remision.Register("+ - Imprimiendo", FacturacionElectronica.LogFE.LogType.ConsoleAndFile)

                                                                       Dim fn As New Funcion.Funcion
                                                                       Try
                                                                           ImpRemElectronico(fn.ExecuteScalar("SELECT CODREMISION FROM REMISIONDE WHERE CDC = '" & Replace(cdc, "'", "''") & "'"))
                                                                       Catch ex As Exception
                                                                           log_remision.Register("+ - Error al imprimir  " & ex.ToString, FacturacionElectronica.LogFE.LogType.ConsoleAndFile)
                                                                       End Try
                                                                   End Sub
            Mensaje("Se esta iniciando el envio a la SET de este DE")
            ' Takes the first three characters of the trimmed TextBox29 text, so "001 - x" gives
            ' "001". Text shorter than three characters makes Substring throw.
            Dim tipo_emision As String = TextBox29.Text.Trim.Substring(0, 3)
            ' The table carries CODREMISION and CODVENTA; only the remission is sent, so CODVENTA
            ' is set to 0.
            Dim dtFactEnviadas As DataTable = FnFE.FuncionFE.makeDataTable({"CODREMISION", "CODVENTA"})
            dtFactEnviadas.Rows.Add(codremision, 0)

            log_remision.Register("+ - Enviando a la SET", FacturacionElectronica.LogFE.LogType.ConsoleAndFile)
            ' RunSynchronously executes the task on the calling thread, so this method does not
            ' return until that delegate has returned. The processing type is passed as the enum
            ' value 0.
            Dim tsk As New Task(Sub() de.ProcesarDocumentoElectronicoAsincrono(dtFactEnviadas, tipo_emision, TextBox35.Tag, CType(0, FacturacionElectronica.Ws.TipoProcesado), False))
            tsk.RunSynchronously()
        End If
    End Sub

    ''' <summary>
    ''' Validates the cost-responsible code against RESPONSABLECOSTO for the current company and
    ''' shows the returned message; LblResponsablecosto and cmdGrabar are handed to the validation.
    ''' </summary>
    Private Sub TxtResponsablecosto_Validated(sender As Object, e As EventArgs) Handles TxtResponsablecosto.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtResponsablecosto, LblResponsablecosto, "CODRESPONSABLECOSTO", "RESPONSABLECOSTO", "DESRESPONSABLECOSTO", "NUMRESPONSABLECOSTO", CStr(Principal.EmpCodigo)))
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the remission-responsible box. '*' (42) opens the search, and the
    ''' asterisk itself is swallowed so it never appears in the box.
    ''' </summary>
    Private Sub TxtResponsablecosto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtResponsablecosto.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtResponsableremision.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RESPONSABLECOSTO", "DESRESPONSABLECOSTO", "CODRESPONSABLECOSTO", "NUMRESPONSABLECOSTO", "Buscar Reponsable Costo", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means nothing was picked, so Tag and Text keep their previous values.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TxtResponsablecosto.Tag = MdBuscador.Campo_clave_tablas
                TxtResponsablecosto.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same validation pattern as the cost responsible, against RESPONSABLEREMISION, with the
    ''' description shown in LblResponsableremision.
    ''' </summary>
    Private Sub TxtResponsableremision_Validated(sender As Object, e As EventArgs) Handles TxtResponsableremision.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtResponsableremision, LblResponsableremision, "CODRESPONSABLEREMISION", "RESPONSABLEREMISION", "DESRESPONSABLEREMISION", "NUMRESPONSABLEREMISION", CStr(Principal.EmpCodigo)))
    End Sub

    ''' <summary>
    ''' Enter moves to the negotiation condition; '*' searches RESPONSABLEREMISION and, when
    ''' something is picked, fills Tag with the key and Text with the number.
    ''' </summary>
    Private Sub TxtResponsableremision_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtResponsableremision.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtCondicionnegociacion.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RESPONSABLEREMISION", "DESRESPONSABLEREMISION", "CODRESPONSABLEREMISION", "NUMRESPONSABLEREMISION", "Buscar Responsable de Remisión", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TxtResponsableremision.Tag = MdBuscador.Campo_clave_tablas
                TxtResponsableremision.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validates the negotiation-condition code against CONDICIONNEGOCIACION for the current
    ''' company.
    ''' </summary>
    Private Sub TxtCondicionnegociacion_Validated(sender As Object, e As EventArgs) Handles TxtCondicionnegociacion.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtCondicionnegociacion, LblCondicionnegociacion, "CODCONDICIONNEGOCIACION", "CONDICIONNEGOCIACION", "DESCONDICIONNEGOCIACION", "NUMCONDICIONNEGOCIACION", CStr(Principal.EmpCodigo)))
    End Sub

    ''' <summary>
    ''' Enter moves to the motive combo; '*' searches CONDICIONNEGOCIACION and sets Tag and Text
    ''' only when a key is returned.
    ''' </summary>
    Private Sub TxtCondicionnegociacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCondicionnegociacion.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmb_motivoemision.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("CONDICIONNEGOCIACION", "DESCONDICIONNEGOCIACION", "CODCONDICIONNEGOCIACION", "NUMCONDICIONNEGOCIACION", "Buscar Condición de Negociación", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TxtCondicionnegociacion.Tag = MdBuscador.Campo_clave_tablas
                TxtCondicionnegociacion.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Linea holds the selected line number, counting from 1. An Integer compared with Nothing is
    ''' compared with 0, so with no line selected the confirmation is skipped and only the grid
    ''' refresh below runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Not Linea = Nothing Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim i As Integer
                Dim dt As New DataSet
                ' Turns the 1-based line into a row index, so Linea = 3 deletes row 2. Linea is
                ' cleared before the delete, so the selection is reset even when the delete fails.
                i = Linea - 1
                Linea = Nothing
                Try
                    detEntrega.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                ' Renumbers the Lin column from 1 to Count so the line numbers stay continuous
                ' after a removal.
                For i = 0 To detEntrega.Rows.Count - 1
                    detEntrega.Rows(i)("Lin") = i + 1
                Next
                EstadoDetalle = Nothing
            Else
                ' When the user declines, the grid row is unselected and focus returns to product
                ' entry.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' The detail entry fields are cleared whatever the user answered.
            limpiarDetalle()
            frm.Dispose()
        End If
        Dim celda As DataGridCell
        ' Count compared with Nothing means Count compared with 0. While rows remain, the grid is
        ' rebound and the current cell moves to the first column of the last row; with no rows,
        ' its styles and data source are cleared.
        If Not detEntrega.Rows.Count = Nothing Then
            dgDetalle.DataSource = myDataSet.Tables("detEntrega")
            Dim f As Integer = detEntrega.Rows.Count - 1
            celda = New DataGridCell(f, 0)
            dgDetalle.CurrentCell = celda

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Product search over PRODUCTOS joined to COLOR and TALLE, showing the description with its
    ''' colour and size, filtered to active products of the company. Extra columns show the original
    ''' code and the entry date in CONVERT style 103 (dd/mm/yyyy).
    ''' </summary>
    Public Sub buscar()
        MdBuscador.Buscar_Tabla("PRODUCTOS P LEFT JOIN COLOR C ON P.NUMCOLOR = C.NUMCOLOR LEFT JOIN TALLE T ON P.NUMTALLE = T.NUMTALLE", "RTRIM(P.DESPRODUCTO)+' |COLOR = '+RTRIM(C.DESCOLOR)+' |TALLE = '+RTRIM(T.DESTALLE)", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "P.CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
        ' Only a non-zero key fills the product fields: Tag gets the key, TextBox9 the number and
        ' TextBox10 the description.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Tag = MdBuscador.Campo_clave_tablas
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

End Class
End Namespace
