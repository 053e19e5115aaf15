' Keyboard, mouse-hover and validation handlers for the production transfer form. KeyPress
' handlers filter characters against StringCadena, move focus on Enter, and on '*' open a lookup
' through Buscar_Tabla. After each lookup they copy the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas values into a field's Tag (key), Text (number)
' and a label (description). KeyDown handlers move focus between the same fields with the Up and
' Down arrows. The two Validated handlers check the origin and destination deposits, and work
' together through the actualizarProduccionProducto and actualizarProduccionBalanceado flags to
' decide when the production checkbox is cleared.
Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Swaps back to VolcarEnvase1 once the pointer leaves VolcarEnvase2, so one of the pair is
    ''' visible at a time.
    ''' </summary>
    Private Sub VolcarEnvase2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles VolcarEnvase2.MouseLeave
        VolcarEnvase1.Visible = True
        VolcarEnvase2.Visible = False
    End Sub

    ''' <summary>
    ''' Hovering over BorrarEnvase1 shows its alternate BorrarEnvase2, and the MouseLeave handler
    ''' below reverses the swap.
    ''' </summary>
    Private Sub BorrarEnvase1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles BorrarEnvase1.MouseMove
        BorrarEnvase1.Visible = False
        BorrarEnvase2.Visible = True
    End Sub

    Private Sub BorrarEnvase2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles BorrarEnvase2.MouseLeave
        BorrarEnvase1.Visible = True
        BorrarEnvase2.Visible = False
    End Sub

    ''' <summary>
    ''' Origin deposit field. Characters not found in StringCadena are marked with KeyAscii = 0 and
    ''' swallowed at the end. Enter moves on to TextBox10, and '*' opens a deposit lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character does not occur in StringCadena, which marks the
        ' key as not allowed here.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            ' Zeroing KeyAscii leaves e.KeyChar unchanged; it only flags the key so the final
            ' check sets e.Handled.
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'enter
                Me.TextBox10.Focus()
            End If
            If KeyAscii = 42 Then ' *
                ' Level 1 users may pick any TIPO = 1 deposit of the company. Other users only see
                ' deposits whose CODSUCURSALPERTENECE equals SucCodigo.
                If UsuNivel = 1 Then
                    Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Depósito", "TIPO = 1 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
                Else
                    Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Depósito", "TIPO = 1 AND CODSUCURSALPERTENECE = " & SucCodigo & " AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
                End If
                ' A key of 0 means the lookup returned no selection, so the field keeps its
                ' previous code and description.
                If Not Campo_clave_tablas = 0 Then
                    Me.TextBox1.Tag = Campo_clave_tablas
                    Me.TextBox1.Text = Campo_numero_tablas
                    Me.Label2.Text = Campo_descripcion_tablas
                End If
                ' The asterisk is always consumed so it never ends up in the box, whether or not a
                ' row was chosen.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Destination deposit field. It uses the same filter and lookup pattern as TextBox1, but the
    ''' lookup is not narrowed by user level or SucCodigo. Enter moves on to TextBox9.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'enter
                Me.TextBox9.Focus()
            End If
            If KeyAscii = 42 Then ' *
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "TIPO = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    Me.TextBox2.Tag = Campo_clave_tablas
                    Me.TextBox2.Text = Campo_numero_tablas
                    Me.Label3.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike TextBox1 and TextBox2, no StringCadena filter applies here. KeyAscii can only be 0
    ''' when a NUL character itself is typed, so the check at the end rarely fires.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then 'enter
            Me.TextBox4.Focus()
        End If
        If KeyAscii = 42 Then ' *
            ' The voucher-type lookup passes an empty filter, so no extra condition is given to
            ' Buscar_Tabla.
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from TextBox4 to the date field Fecha1.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then 'enter
            Me.Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then 'enter
            ' Enter on the date field jumps to TextBox14, outside the arrow-key chain, where Down
            ' goes to TextBox5.
            Me.TextBox14.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The empty handler leaves TextBox5 accepting every key, and Enter there does not move focus.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
    End Sub

    ''' <summary>
    ''' TxtMoneda1 and TxtMoneda2 both send Enter straight to the product field TextBox6.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then 'enter
            Me.TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then 'enter
            Me.TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Product field. '*' runs the product lookup only while cmdGrabar is enabled, yet the asterisk
    ''' is swallowed in either state. The lookup puts the barcode in TextBox6 and the description in
    ''' TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then ' *
            If Me.cmdGrabar.Enabled Then
                ' The extra columns show CODIGOORIGINAL and the entry date, formatted with SQL
                ' Server style 103 (dd/mm/yyyy).
                Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    Me.TextBox6.Tag = Campo_clave_tablas
                    Me.TextBox6.Text = Campo_numero_tablas
                    Me.TextBox7.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        ' The '*' and Enter tests are independent, so each key takes only its own branch.
        If KeyAscii = 13 Then 'enter
            Me.TxtMoneda33.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter chain for a detail line: TextBox6, then TxtMoneda33, then TxtMoneda3, then TxtMoneda8.
    ''' </summary>
    Private Sub txtmoneda33_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then 'enter
            Me.TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then 'enter
            Me.TxtMoneda8.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub txtmoneda8_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then 'enter
            ' Leaves the text "linea" in txtFocus before moving focus there, which ends the Enter
            ' chain of the line.
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Enter from the description box skips TxtMoneda33 and lands on TxtMoneda3.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then 'enter
            Me.TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Container field. It uses the same StringCadena filter as the deposit fields. Enter on an
    ''' empty box goes to cmdAceptarEnvase, and with a value it goes to TxtMoneda28.
    ''' </summary>
    Private Sub TextBox19_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'enter
                If TextBox19.Text = "" Then
                    Me.cmdAceptarEnvase.Focus()
                Else
                    Me.TxtMoneda28.Focus()
                End If

            End If
            If KeyAscii = 42 Then ' *
                Call Buscar_Tabla("ENVASE", "DESENVASE", "CODENVASE", "NUMENVASE", "Buscar Envase", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Unlike the other lookups, a cancelled container lookup clears the Tag to 0, the
                ' text and Label39, so no stale container stays selected.
                If Campo_clave_tablas = 0 Then
                    Me.TextBox19.Tag = 0
                    Me.TextBox19.Text = ""
                    Me.Label39.Text = ""
                Else
                    Me.TextBox19.Tag = Campo_clave_tablas
                    Me.TextBox19.Text = Campo_numero_tablas
                    Me.Label39.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Container Enter chain: TextBox19, then TxtMoneda28, then TxtMoneda30, then TxtMoneda7.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then 'enter
            Me.TxtMoneda30.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then 'enter
            Me.TxtMoneda7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys cycle the line fields: Down goes TextBox6, TxtMoneda33, TxtMoneda3,
    ''' TxtMoneda8 and back to TextBox6. e.Handled is not set, so the text box still receives the
    ''' key.
    ''' </summary>
    Private Sub txtmoneda33_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda33.Focus()
            Case Keys.Down
                Me.TxtMoneda8.Focus()
        End Select
    End Sub

    Private Sub txtmoneda8_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda3.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Header arrow order, top to bottom: TxtMoneda2, TextBox1, TextBox10, TextBox2, TextBox9,
    ''' TextBox3, TextBox4, Fecha1, TextBox5, TxtMoneda1, TxtMoneda2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()
            Case Keys.Down
                Me.TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox6 goes to the description TextBox7, which is not part of the Down cycle.
    ''' </summary>
    Private Sub TextBox6_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TxtMoneda33.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda8.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down both go to TxtMoneda28, and TxtMoneda28 sends both back here, so the arrows
    ''' toggle between the two fields.
    ''' </summary>
    Private Sub TextBox19_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda28.Focus()
            Case Keys.Down
                Me.TxtMoneda28.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda28_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox19.Focus()
            Case Keys.Down
                Me.TextBox19.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' TxtMoneda30 closes the container cycle: Up returns to TxtMoneda28 and Down wraps to
    ''' TextBox19.
    ''' </summary>
    Private Sub TxtMoneda30_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda28.Focus()
            Case Keys.Down
                Me.TextBox19.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs after the origin deposit loses focus. The message returned by
    ''' validacion_codigo_tabla_dependiente is shown first, then the owning branch is stored, and
    ''' then the save-mode checks run.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        Dim Texto1 As String
        Texto1 = funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox1, Me.Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)

        Mensaje(Texto1, Me.WinPopup1)
        If TextBox1.Text <> "" Then

            ' ISNULL turns a missing parent into 0, which the next lines replace with the
            ' deposit's own key. Example: deposit 7 with no parent gives 7, and deposit 7 with
            ' parent 3 gives 3.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox1.Tag), EmpCodigo)

            If codSucursalPertenece = 0 Then
                codSucursalPertenece = CLng(TextBox1.Tag)
            End If
        End If
        ' These checks run only while cmdGrabar is enabled. Each failing check clears the field,
        ' refocuses it and exits, so the later checks are skipped.
        If Me.cmdGrabar.Enabled Then
            If Not TextBox1.Text.Equals("") And Not TextBox2.Text.Equals("") Then
                ' The Tags are compared as objects. On a clash the destination TextBox2 is
                ' cleared, even though the origin field is the one being validated.
                If TextBox2.Tag = TextBox1.Tag Then
                    Mensaje("Sucursal Destino tiene que ser diferente a la Sucursal Origen", WinPopup1)
                    TextBox2.Text = ""
                    TextBox2.Tag = ""
                    Label3.Text = ""
                    TextBox2.Focus()
                    Exit Sub
                End If
            End If

            ' A deposit must have TIPO = 1; any other value rejects the code.
            If TextBox1.Text <> "" And funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo) <> 1 Then
                Mensaje("Código incorrecto. Se necesita depósito", WinPopup1)
                TextBox1.Text = ""
                Label2.Text = ""
                TextBox1.Focus()
                Exit Sub
            End If

            ' And and AndAlso share precedence and evaluate left to right, so the test is (filled
            ' AndAlso other owner) And UsuNivel <> 1. Level 1 users therefore pass any deposit.
            If TextBox1.Text <> "" AndAlso funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo) <> SucCodigo And UsuNivel <> 1 Then
                Mensaje("Este depósito no pertenece a esta sucursal.", WinPopup1)
                TextBox1.Text = ""
                Label2.Text = ""
                TextBox1.Focus()
                Exit Sub
            End If

            If TextBox1.Text <> "" Then
                ' A non-zero result means the deposit's description contains GRANJA. The user is
                ' prompted for a lot and sent to TextBox10 without exiting, so the production
                ' check below still runs.
                If funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL LIKE '%GRANJA%' AND CODSUCURSAL", TextBox1.Tag, EmpCodigo) <> 0 Then
                    Mensaje("Ingrese Lote", WinPopup1)
                    TextBox10.Focus()
                End If
            End If

            If Not TextBox1.Text.Equals("") Then
                ' Looks for positive stock of product CODPOLLO in this deposit, where at least one
                ' PRODUCCIONPOLLO row exists for it. The trailing '---' starts an SQL comment, so
                ' anything appended after the condition on that line is ignored.
                If funcion.Validar_Tabla("PS.CODSUCURSAL", "PRODUCTOSUCURSAL PS", "PS.CODPRODUCTO = " & CODPOLLO & " AND PS.CANTIDAD > 0 AND PS.CODSUCURSAL = " & TextBox1.Tag & " AND (SELECT COUNT(*) FROM PRODUCCIONPOLLO PL WHERE PL.CODSUCURSAL = PS.CODSUCURSAL) > 0 ---", TextBox1.Tag, EmpCodigo) = 0 Then
                    ' The checkbox is reset only when the destination flag is already False,
                    ' meaning neither side has production. For example, if there is no stock at
                    ' the origin but the destination still has actualizarProduccionBalanceado
                    ' True, only the product flag changes.
                    If actualizarProduccionBalanceado = False Then
                        FlatCheckBox1.Checked = False
                        FlatCheckBox1.Text = "Sin Producción"
                    End If
                    actualizarProduccionProducto = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Destination deposit counterpart of TextBox1_Validated. It stores codSucursalPerteneceDestino
    ''' with the same fallback to the deposit's own key.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Dim Texto1 As String
        Texto1 = funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)
        Mensaje(Texto1, Me.WinPopup1)
        If TextBox2.Text <> "" Then

            codSucursalPerteneceDestino = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            If codSucursalPerteneceDestino = 0 Then
                codSucursalPerteneceDestino = CLng(TextBox2.Tag)
            End If
        End If


        If Me.cmdGrabar.Enabled Then
            If Not TextBox1.Text.Equals("") And Not TextBox2.Text.Equals("") Then
                ' Same clash rule as the origin handler: TextBox2 is cleared whichever side was
                ' edited last.
                If TextBox2.Tag = TextBox1.Tag Then
                    Mensaje("Sucursal Destino tiene que ser diferente a la Sucursal Origen", WinPopup1)
                    TextBox2.Text = ""
                    TextBox2.Tag = ""
                    Label3.Text = ""
                    TextBox2.Focus()
                    Exit Sub
                End If
            End If
            If TextBox2.Text <> "" And funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo) <> 1 Then
                Mensaje("Código incorrecto. Se necesita depósito", WinPopup1)
                TextBox2.Text = ""
                Label3.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
            Dim SUCURSALPOLLOS As String
            ' This GRANJA test matches by NUMSUCURSAL using the typed number and a 'GRANJA%'
            ' prefix, and compares the result as the string "0". A granja destination jumps to
            ' TextBox9 and skips the production check.
            SUCURSALPOLLOS = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL LIKE 'GRANJA%' AND NUMSUCURSAL", Val(TextBox2.Text), EmpCodigo)
            If SUCURSALPOLLOS <> "0" Then
                TextBox9.Focus()
                Exit Sub
            End If

            If Not TextBox2.Text.Equals("") Then
                ' Checks for an open production (FECHAFIN IS NULL) with detail rows at the
                ' destination. If none exists, the balanceado flag drops, and the checkbox is
                ' cleared only when the product flag is already False.
                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                    If actualizarProduccionProducto = False Then
                        FlatCheckBox1.Checked = False
                        FlatCheckBox1.Text = "Sin Producción"
                    End If
                    actualizarProduccionBalanceado = False
                End If
            End If
        End If

    End Sub

End Class
End Namespace
