' Handles keyboard entry and validation for part of the debit e-invoice form: arrow and Enter keys
' move focus between fields, date boxes jump their selection from part to part, and a voucher-type
' box accepts a typed number or a '*' lookup. Customer e-mail boxes write straight to the CLIENTES
' table as soon as each one validates, and the RUC box falls back to the stored value when the
' typed one is rejected. The RUC and e-mail handlers use txtCliente.Tag as the customer code, so a
' customer must be loaded before they act. The voucher lookup reads its answer from the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values right after
' Buscar_Tabla_Ultimo returns. CantidadesNeg is a separate styling routine that other code calls.
Imports Funcion
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restyles two fixed groups of TxtMoneda boxes. Every assignment builds a new Font object, so
    ''' each box gets its own instance rather than a shared one.
    ''' </summary>
    Public Sub CantidadesNeg()
        ' This first group, up to TxtMoneda52, is set to bold at 10.25 points.
        TxtMoneda17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda178.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda177.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda176.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda175.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda174.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda173.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda172.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda32.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda33.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda34.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)

        TxtMoneda36.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda37.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda38.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda39.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda40.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda41.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)

        TxtMoneda164.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda163.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda162.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda161.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda160.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda159.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda158.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)

        TxtMoneda42.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda43.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda44.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda45.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda46.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda47.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda48.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda49.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda50.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)

        TxtMoneda171.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda170.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda169.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda168.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda167.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda166.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda165.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)

        TxtMoneda53.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda54.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda55.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda56.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda57.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda58.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda59.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda60.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda66.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda151.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda68.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda62.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda67.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda69.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda154.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda156.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda179.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda181.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda51.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda52.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)

        ' From here down the remaining boxes are set back to regular weight at 8.25 points, which
        ' is the usual default size for WinForms controls.
        TxtMoneda83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda90.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda92.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)

        TxtMoneda101.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda102.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda103.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda105.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda106.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda107.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda108.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)

        TxtMoneda119.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda120.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda121.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda122.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda123.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda124.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda125.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda126.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda128.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)

    End Sub

    ''' <summary>
    ''' Works as a one-shot delayed refresh: it clears the radio buttons' highlight colour and
    ''' re-applies their CheckedChanged logic.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        RadioButton1.BackColor = Color.Transparent
        RadioButton2.BackColor = Color.Transparent
        ' The CheckedChanged handlers are called directly with Nothing for both sender and e, so
        ' they run only for their effect on the form.
        RadioButton1_CheckedChanged(Nothing, Nothing)
        RadioButton2_CheckedChanged(Nothing, Nothing)
        ' Stopping the timer here makes the tick fire once per Start.
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Whenever RadioButton2 loses focus, focus is sent to TextBox4, even if the user clicked or
    ''' tabbed to another control.
    ''' </summary>
    Private Sub RadioButton2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.LostFocus
        TextBox4.Focus()
    End Sub


    ''' <summary>
    ''' Steps the selection through the parts of a date as the user types. The offsets (0–1, 3–4,
    ''' 6–9) fit a ten-character date with separators at positions 2 and 5.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        ' sender is an untyped Object, so SelectionStart and Select are late-bound calls. The
        ' string is converted back to a number when the Case values compare it.
        Dim Start As String = CStr(sender.SelectionStart)
        Select Case (Start)
            Case 2
                ' Example: after two characters the caret is at 2, so the next two characters
                ' (index 3 and 4) are selected and get overwritten. This skips the separator at
                ' index 2.
                sender.Select(3, 2)
            Case 5
                ' With the caret at 5, the four characters from index 6 are selected. Any other
                ' caret position leaves the selection as it is.
                sender.Select(6, 4)
        End Select
    End Sub
    ''' <summary>
    ''' Entering either date box selects its first two characters, so typing replaces them and
    ''' starts the step sequence above.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        sender.Select(0, 2)
    End Sub

    ''' <summary>
    ''' Limits the box to one character and uses Enter to choose the next field.
    ''' </summary>
    Private Sub TxtWhatsapp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtWhatsapp.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        ' Once the box holds one character, every key except backspace (8) is swallowed. The Enter
        ' check below still runs, because this line only marks the key as handled.
        If Tecla <> 8 And TxtWhatsapp.Text.Length = 1 Then e.Handled = True
        ' The Else belongs to the inner If. On Enter, a value of "W" here, or "S" in
        ' txtTipoComprobante5, moves focus to txtTipoComprobante6; any other case moves it to
        ' txtTipoComprobante8.
        If Tecla = 13 Then If TxtWhatsapp.Text = "W" Or txtTipoComprobante5.Text = "S" Then txtTipoComprobante6.Focus() Else txtTipoComprobante8.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and down arrows move focus between the neighbouring voucher fields without changing the
    ''' text.
    ''' </summary>
    Private Sub TxtWhatsapp_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtWhatsapp.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'FLECHA ARRIBA
                txtTipoComprobante5.Focus()
            Case Keys.Down 'FLECHA ABAJO
                txtTipoComprobante6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Filters typed characters against StringCadena. Enter moves on, and '*' (42) opens the
    ''' voucher-type lookup instead of being typed.
    ''' </summary>
    Private Sub txtTipoComprobante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoComprobante.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent, so any character not in StringCadena
        ' becomes 0. Because this check runs first, Enter and '*' only have an effect if
        ' StringCadena contains them.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then Tecla = 0
        If Tecla = 13 Then TextBox7.Focus()
        If Tecla = 42 Then
            ' Opens a search over TIPOCOMPROBANTE. The chosen row comes back through the shared
            ' Campo_*_tablas values, which are read right after this call.
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means nothing was chosen, so the code, text and label are all cleared.
            ' Otherwise Tag gets the key, the box gets the number and the label gets the
            ' description.
            If Campo_clave_tablas = 0 Then
                txtTipoComprobante.Tag = 0
                txtTipoComprobante.Text = ""
                lblTipoComprobante.Text = ""
            Else
                txtTipoComprobante.Tag = Campo_clave_tablas
                txtTipoComprobante.Text = Campo_numero_tablas
                lblTipoComprobante.Text = Campo_descripcion_tablas
            End If
            ' Marks the '*' as handled so it never appears in the box.
            e.Handled = True
        End If

        ' Characters that the StringCadena filter turned into 0 are discarded here.
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Turns the typed voucher number into its code and description, keeping Tag, Text and label in
    ''' step.
    ''' </summary>
    Private Sub txtTipoComprobante_Validated(sender As Object, e As EventArgs) Handles txtTipoComprobante.Validated
        If txtTipoComprobante.Text.Trim <> "" Then
            ' Validar_Tabla looks up NUMTIPOCOMPRO for this company (EmpCodigo) and returns the
            ' matching CODCOMPROBANTE, which is stored in Tag.
            txtTipoComprobante.Tag = Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtTipoComprobante.Text, EmpCodigo)
            ' Val treats a missing or non-numeric Tag as 0. In that case the user is told the
            ' voucher does not exist and all three values are reset together.
            If Val(txtTipoComprobante.Tag) = 0 Then
                Mensaje("Comprobante no existe...")
                txtTipoComprobante.Tag = 0
                txtTipoComprobante.Text = ""
                lblTipoComprobante.Text = ""
            Else
                lblTipoComprobante.Text = Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", txtTipoComprobante.Tag, EmpCodigo)
            End If
        Else
            ' A blank or whitespace-only entry is normalised to an empty box with code 0.
            txtTipoComprobante.Tag = 0
            txtTipoComprobante.Text = ""
            lblTipoComprobante.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Arrow chain for this part of the form: txtCliente, TextBox27, txtTipoComprobante, TextBox7,
    ''' with Up and Down moving one step each way.
    ''' </summary>
    Private Sub txtTipoComprobante_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'FLECHA ARRIBA
                TextBox27.Focus()
            Case Keys.Down 'FLECHA ABAJO
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox27 sits between the customer box and the voucher-type box in the arrow chain.
    ''' </summary>
    Private Sub TextBox27_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'FLECHA ARRIBA
                txtCliente.Focus()
            Case Keys.Down 'FLECHA ABAJO
                txtTipoComprobante.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An empty RUC is accepted without any check.
    ''' </summary>
    Private Sub txtRuc_Validated(sender As Object, e As EventArgs) Handles txtRuc.Validated
        If txtRuc.Text = "" Then Exit Sub
        If Not funcion.RucValido(txtRuc.Text) Then
            ' A RUC rejected by funcion.RucValido is replaced with the value stored for the
            ' current customer (txtCliente.Tag), and focus returns so the user can correct it.
            txtRuc.Text = Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
            txtRuc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Writes one e-mail column of the CLIENTES row that has the given code. The handlers in this
    ''' class pass EMAIL, EMAIL2 or EMAILSET as campoMail.
    ''' </summary>
    Public Sub UpdateEmail(codCliente As Long, campoMail As String, value As String)
        ' Single quotes in value are doubled so the text stays inside the SQL string literal. The
        ' column name and customer code are joined into the statement text directly.
        funcion.ExecuteScalar("UPDATE CLIENTES SET " & campoMail & " = '" & Replace(value, "'", "''") & "' WHERE CODCLIENTE = " & codCliente)
    End Sub

    ''' <summary>
    ''' Saves the main e-mail as soon as the box validates: a valid address is written immediately,
    ''' and an invalid one keeps focus in the box.
    ''' </summary>
    Private Sub txtEmail_Validated(sender As Object, e As EventArgs) Handles txtEmail.Validated
        If txtEmail.Text.Trim <> "" Then
            If funcion.IsValidEmail(txtEmail.Text.Trim) Then
                ' The address is checked in trimmed form but written from the untrimmed Text.
                UpdateEmail(txtCliente.Tag, "EMAIL", txtEmail.Text)
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                txtEmail.Focus()
            End If
        Else
            ' For a blank box, the current database value is read, with ISNULL turning a NULL into
            ' an empty string so the comparison below works.
            Dim campoViejo As String = Descripcion_Tabla("ISNULL(EMAIL,'')", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
            If campoViejo <> "" Then
                ' Clearing an address that is already stored needs a Yes answer, and Yes writes an
                ' empty string to the column. On No, nothing is written.
                If MsgBox("Esta seguro que desea borrar el campo de Email? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    UpdateEmail(txtCliente.Tag, "EMAIL", txtEmail.Text)
                End If
            Else
                ' With nothing stored, the box is set to the empty stored value, which clears any
                ' whitespace the user left in it.
                txtEmail.Text = campoViejo
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same save, confirm-on-clear and whitespace rules as txtEmail, applied to the EMAIL2 column.
    ''' </summary>
    Private Sub txtEmail2_Validated(sender As Object, e As EventArgs) Handles txtEmail2.Validated
        If txtEmail2.Text.Trim <> "" Then
            If funcion.IsValidEmail(txtEmail2.Text.Trim) Then
                UpdateEmail(txtCliente.Tag, "EMAIL2", txtEmail2.Text)
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                txtEmail2.Focus()
            End If
        Else
            Dim campoViejo As String = Descripcion_Tabla("ISNULL(EMAIL2,'')", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
            If campoViejo <> "" Then
                If MsgBox("Esta seguro que desea borrar el campo de Email? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    UpdateEmail(txtCliente.Tag, "EMAIL2", txtEmail2.Text)
                End If
            Else
                txtEmail2.Text = campoViejo
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules again for the EMAILSET column. Example: a box holding only "  " with EMAILSET
    ''' NULL in the table ends up empty, and nothing is written.
    ''' </summary>
    Private Sub txtEmailSet_Validated(sender As Object, e As EventArgs) Handles txtEmailSet.Validated
        If txtEmailSet.Text.Trim <> "" Then
            If funcion.IsValidEmail(txtEmailSet.Text.Trim) Then
                UpdateEmail(txtCliente.Tag, "EMAILSET", txtEmailSet.Text)
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                txtEmailSet.Focus()
            End If
        Else
            Dim campoViejo As String = Descripcion_Tabla("ISNULL(EMAILSET,'')", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
            If campoViejo <> "" Then
                If MsgBox("Esta seguro que desea borrar el campo de Email? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    UpdateEmail(txtCliente.Tag, "EMAILSET", txtEmailSet.Text)
                End If
            Else
                txtEmailSet.Text = campoViejo
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter follows the e-mail order txtEmailSet, txtEmail, txtEmail2, TextBox7, which is the same
    ''' order the arrow keys use.
    ''' </summary>
    Private Sub txtEmailSet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmailSet.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            txtEmail.Focus()
            ' Marking Enter as handled keeps the single-line text box from processing the key any
            ' further after focus has moved.
            e.Handled = True
        End If
    End Sub

    Private Sub txtEmail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmail.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            txtEmail2.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtEmail2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmail2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox7.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up from the first e-mail box returns to txtCliente, and Down goes on to txtEmail.
    ''' </summary>
    Private Sub txtEmailSet_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEmailSet.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'FLECHA ARRIBA
                txtCliente.Focus()
            Case Keys.Down 'FLECHA ABAJO
                txtEmail.Focus()
        End Select
    End Sub

    Private Sub txtEmail_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEmail.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'FLECHA ARRIBA
                txtEmailSet.Focus()
            Case Keys.Down 'FLECHA ABAJO
                txtEmail2.Focus()
        End Select
    End Sub

    Private Sub txtEmail2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEmail2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'FLECHA ARRIBA
                txtEmail.Focus()
            Case Keys.Down 'FLECHA ABAJO
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in correoCliente moves to TextBox7 only while Agrandado is False. Otherwise the key is
    ''' left to the control itself.
    ''' </summary>
    Private Sub correoCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles correoCliente.Keypress
        If Asc(e.KeyChar) = 13 Then
            If Not correoCliente.Agrandado Then TextBox7.Focus()
        End If
    End Sub

End Class
End Namespace
