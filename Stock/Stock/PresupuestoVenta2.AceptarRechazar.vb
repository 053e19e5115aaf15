' Handles keyboard movement between the order form's fields, checks the route and amount fields
' while editing, and approves or rejects a pending order. Approval checks the order state, the
' client and the client's route, and the branch stock for every detail line. It then asks for
' authorized access and menu permission before writing the new status and reloading the form.
' Rejection checks only the state and the permission. The handlers share class state such as
' ClienteActi, dr, sino, Campo_clave_tablas and the Principal settings.
Imports FE.Negocio

Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Arrow keys move focus: 38 (up) goes to TextBox9, 40 (down) to TxtMoneda4, and 37 (left) to
    ''' TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
            Case 40
                TxtMoneda4.Focus()
            Case 37
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Only digits, '/', backspace, Enter and '*' get through. For any other character KeyAscii is
    ''' set to 0, so e.Handled suppresses it; for example, 'a' gives InStr 0 and is dropped. Enter
    ''' is not suppressed, but it also moves focus to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim permitidos As Object
        permitidos = "0123456789/" & ControlChars.Back & ControlChars.Cr & "*"
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        ' TextBox8 holds the order's state code, and only state 1 may be approved. Label22
        ' supplies the state's text for the message.
        If CDbl(TextBox8.Text) <> 1 Then
            Mensaje("No puede autorizar el Pedido porque se encuentra en estado " & Label22.Text)
            Exit Sub
        End If

        ' All three lookups run before either check. The route state is found through the route
        ' code read from the client record.
        ClienteActi = sentFuncion.Validar_Tabla("CLIENTEACTIVO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
        Dim codrutacliente As Int64 = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
        Dim estadorutacliente As Int64 = sentFuncion.Validar_Tabla("ESTADO", "RUTAS", "CODRUTA", codrutacliente, Principal.EmpCodigo)
        If ClienteActi <> 1 Then
            Mensaje("Cliente inactivo, no le puede autorizar para facturar...")
            Exit Sub
        End If

        If estadorutacliente <> 1 Then
            Mensaje("La ruta del cliente esta inactiva, no le puede autorizar para facturar...")
            Exit Sub
        End If


        Dim i As Integer
        Dim Resp2 As Boolean = False
        Dim codigo As String = ""


        'PRIMER RECORRIDO DEL DATATABLE TEMPORAL DETALLADO, VERIFICA SI LOS PRODUCTOS TIENEN SUFICIENTES EXISTENCIAS PARA COBERTURAR EL PEDIDO
        For i = 0 To detPresupuestoVentas.Rows.Count - 1
            ' For each detail row, dr reads the branch stock for that product. Every stock row
            ' with a smaller cantidad marks a shortage and adds the row's codigo plus " / " to the
            ' list. Example: ordered 10 against stock 7 gives codigo "ABC / ". dr is closed before
            ' the next row reassigns it.
            dr = sentPresupuestoVenta.Producto_Sucursal(detPresupuestoVentas.Rows(i).Item("codproducto"), Principal.SucCodigo)
            Dim CantDet2, Cant2 As Decimal
            CantDet2 = detPresupuestoVentas.Rows(i).Item("cantidad")
            While dr.Read
                Cant2 = dr.Item("cantidad")
                If CantDet2 > Cant2 Then
                    Resp2 = True
                    codigo = codigo + detPresupuestoVentas.Rows(i).Item("codigo") + " / "
                End If
            End While
            dr.Close()
        Next

        If Resp2 = True Then
            ' sino is read after the confirmation call. "NO" or an empty value stops the approval,
            ' so a shortage goes ahead only on an explicit other answer.
            confirmarVentaMercaderiaSinStockPedidos(codigo)

            If sino = "NO" Or sino = "" Then
                Exit Sub
            End If
        End If

        ' A Tag of True means the access dialog was accepted. TextBox1.Tag on the dialog
        ' identifies the user for both the permission check and the status update.
        Using AccesoAutorizado As New AccesoAutorizado
        AccesoAutorizado.ShowDialog()
        If AccesoAutorizado.Tag = True Then

            ' Principal.ModuloCodigo is shared state. It is set here before the permission check
            ' and stays set after this handler ends.
            Principal.ModuloCodigo = "AutorizaPresupuesto"

            If sentFuncion.Entrar_OpciondeMenu(AccesoAutorizado.TextBox1.Tag, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
                MsgBox("Acceso Denegado para Rechazar o Autorizar un Pedido", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If

            ' Status 2 marks the order approved. On success the form is reloaded by the numeric
            ' order number, so TextBox8 and Label22 show the new state.
            If sentAutorizacionPresupuesto.actualizar(TextBox1.Text, 2, AccesoAutorizado.TextBox1.Tag, funFecha()) Then
                Call AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                Call Mensaje("El Pedido ha sido autorizado con éxito")
            Else
                Call Mensaje("ERROR: No se ha podido autorizar el Pedido")
            End If
        End If
        End Using
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub cmdRechazar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRechazar.Click
        ' This mirrors approval but skips the client, route and stock checks, and it writes status
        ' 3.
        If CDbl(TextBox8.Text) <> 1 Then
            Mensaje("No puede rechazar el Pedido porque se encuentra en estado " & Label22.Text)
            Exit Sub
        End If
        Using AccesoAutorizado As New AccesoAutorizado
        AccesoAutorizado.ShowDialog()
        If AccesoAutorizado.Tag = True Then

            Principal.ModuloCodigo = "AutorizaPresupuesto"

            If sentFuncion.Entrar_OpciondeMenu(AccesoAutorizado.TextBox1.Tag, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
                MsgBox("Acceso Denegado para Rechazar o Autorizar un Pedido", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If

            If sentAutorizacionPresupuesto.actualizar(TextBox1.Text, 3, AccesoAutorizado.TextBox1.Tag, funFecha()) Then
                Call AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                Call Mensaje("El Pedido ha sido rechazado con éxito")
            Else
                Call Mensaje("ERROR: No se ha podido rechazar el Pedido")
            End If
        End If
        End Using
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub GroupBox8_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox8.Enter

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        ' This runs only while cmdGrabar is enabled. The route code goes into TextBox18.Tag, and a
        ' route whose ESTADO is not 1 is refused and gets focus back. For an active route in save
        ' or save-modification mode, the text is upper-cased and Label25 cleared before the
        ' dependent validation fills it.
        If cmdGrabar.Enabled Then
            TextBox18.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox18.Text, Principal.EmpCodigo)
            Dim estadorutapresup As Int64 = sentFuncion.Validar_Tabla("ESTADO", "RUTAS", "NUMRUTA", TextBox18.Text, Principal.EmpCodigo)
            If estadorutapresup = 1 Then
                If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                    TextBox18.Text = TextBox18.Text.ToUpper()
                    Label25.Text = ""
                    Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label25, "CODRUTA", "RUTAS", "DESRUTA", "NUMRUTA", Principal.EmpCodigo))
                End If
            Else
                Mensaje("Ruta inactiva...Verifique!!!")
                TextBox18.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = 0

        KeyAscii = CShort(Asc(e.KeyChar))

        ' Enter moves focus to TextBox7, but the keystroke itself is not suppressed.
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If

        ' '*' opens a route search, and the key is swallowed. The chosen key in Campo_clave_tablas
        ' then fills both the route number and the description label.
        If KeyAscii = 42 Then
            KeyAscii = 0
            buscar_tabla("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA")
            TextBox18.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", Campo_clave_tablas, Principal.EmpCodigo)
            Label25.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "CODRUTA", Campo_clave_tablas, Principal.EmpCodigo)
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            ' Up returns focus to TextBox2, down goes on to TextBox7.
            Case 38 'boton arriba
                TextBox2.Focus()
            Case 40 'boton abajo
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    Private Sub TxtMoneda13_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.Validated
        If cmdGrabar.Enabled Then

            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then

                ' An empty amount becomes 0 so the CDbl below has a number to convert. Any amount
                ' above 0 then sets TextBox13 to "1"; zero leaves TextBox13 unchanged.
                If TxtMoneda13.Text.Length = 0 Then
                    TxtMoneda13.Text = 0
                End If

                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                If CDbl(TxtMoneda13.Text) > 0 Then

                    TextBox13.Text = "1"

                End If

            End If

        End If

    End Sub

    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress

        Dim KeyAscii As Short = 0

        KeyAscii = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            ' On Enter, the text "linea" is put into txtFocus before focus moves there.
            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda13.KeyDown

        Select Case e.KeyCode

            ' Up goes to TxtMoneda17, down to TextBox9.
            Case 38

                TxtMoneda17.Focus()

            Case 40

                TextBox9.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda29.TextChanged

    End Sub
End Class

End Namespace
