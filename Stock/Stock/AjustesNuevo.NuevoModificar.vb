' Handles detail entry and header setup on a stock adjustment form. agregarDetalle validates the
' product, quantity, cost and, for expiry-tracked products, the expiry date. It then merges the
' quantity into a matching existing row, rebinds detAjustes to dgDetalle and opens a data-entry
' panel for certain product lines. txtFocus works as a command channel: its text holds a marker
' ("linea", "agregarNuevoDetalle()" or "nolimpia"), and its GotFocus handler acts on it, so
' callers set the text first and then focus the box. Nuevo prepares a blank adjustment, Modificar
' allows editing only within the validity period, and MoverLinea draws a highlight frame around a
' control.
Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form


    Public Sub agregarDetalle()
        Dim MANEJAVENCIMI As Integer
        ' A value of 1 means the product tracks expiry, which makes the expiry date mandatory and
        ' adds expiry date and lot to duplicate detection.
        MANEJAVENCIMI = funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

        Dim Fila As Integer
        Dim Col As DataGridCell
        Dim i As Long


        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        ' An empty quantity or cost exits silently, with no message and without setting the
        ' nolimpia marker.
        If TxtMoneda3.Text = "" Then
            Exit Sub
        End If
        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If
        If MANEJAVENCIMI = 1 Then
            If Fecha3.Text = "" Or Fecha2.Text = "  /  /    " Then
                Mensaje("Ingrese la Fecha de Vencimiento", WinPopup1)
                ' nolimpia tells txtFocus_GotFocus that the add failed, so it stops before moving
                ' focus back to the code box.
                txtFocus.Text = "nolimpia"
                Fecha3.Focus()
                Exit Sub
            End If
        End If
        ' The text is compared numerically through late-bound conversion, so any zero value such
        ' as 0.00 is rejected.
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Costo del Producto ", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Looks for an existing row for the same product. Setting EstadoDetalle to 2 stops further
        ' matches, so only the first match merges. Example: a row holding 5 and an entry of 3
        ' leave 8 in TxtMoneda3, and Linea takes that row's first-column value.
        For i = 1 To detAjustes.Rows.Count
            If EstadoDetalle = 0 Then

                ''''''''''''''''' Verificacion Para Producto que maneja Vencimiento
                If MANEJAVENCIMI = 1 Then

                    ' For expiry-tracked products a row matches only when code, expiry date
                    ' (Fecha2) and lot (TextBox5) all agree; otherwise the code alone decides.
                    If detAjustes.Rows(i - 1).Item("CODIGO") = TextBox9.Text And detAjustes.Rows(i - 1).Item("FECHAVCTO") = Fecha2.Text And detAjustes.Rows(i - 1).Item("LOTE") = TextBox5.Text Then
                        EstadoDetalle = 2

                        _Cantidad = Val(detAjustes.Rows(i - 1).Item("CANTIDAD")) + Val(TxtMoneda3.Text)
                        TxtMoneda3.Text = _Cantidad
                        Linea = dgDetalle.Item(i - 1, 0)

                    End If

                Else
                    If detAjustes.Rows(i - 1).Item("CODIGO") = TextBox9.Text Then
                        EstadoDetalle = 2
                        _Cantidad = Val(detAjustes.Rows(i - 1).Item("CANTIDAD")) + Val(TxtMoneda3.Text)
                        TxtMoneda3.Text = _Cantidad

                        Linea = dgDetalle.Item(i - 1, 0)

                    End If

                End If
            End If
        Next
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detAjustes
        ' Once rows exist the radio-button choice is locked; with no rows the grid is unbound and
        ' the choice reopens.
        If detAjustes.Rows.Count > 0 Then
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If

        ' Captured before limpiarDetalle runs, so CantidadAux keeps the merged quantity.
        CantidadAux = TxtMoneda3.Text

        limpiarDetalle()

        ' Moves the grid cursor to the last row of detAjustes.
        Fila = detAjustes.Rows.Count - 1
        Col = New DataGridCell(Fila, 0)
        dgDetalle.CurrentCell = Col
        ' Products of the TARJETAS line (other than CARGAEXPRES), the ESN line and the SIMCARD
        ' line each open their own panel for extra entry after the other panels are disabled. The
        ' three checks are independent of each other.
        If Val(CodigoLinea.Text.Trim) = Val(TARJETAS) And TextBox9.Tag <> CARGAEXPRES Then
            Mensaje("Estas Ingresando la Linea Tarjetas", WinPopup1)
            DeshabilitarPaneles()
            Panel1.Visible = True
            TextBox5.Text = "" : TextBox20.Text = ""
            TextBox5.Enabled = True : TextBox20.Enabled = True
            TextBox5.Focus()
        End If
        If Val(CodigoLinea.Text.Trim) = Val(ESN) Then
            Mensaje("Estas Ingresando la Linea Aparatos", WinPopup1)
            DeshabilitarPaneles()
            Panel8.Visible = True
            TextBox21.Text = ""
            TextBox21.Enabled = True : TextBox21.Focus()
        End If
        If Val(CodigoLinea.Text.Trim) = Val(SIMCARD) Then
            Mensaje("Estas Ingresando la Linea SIMCARD", WinPopup1)
            DeshabilitarPaneles()
            Panel9.Visible = True
            TextBox19.Text = ""
            TextBox19.Enabled = True : TextBox19.Focus()
        End If

    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Requests a new detail indirectly: the marker is set first, and focusing txtFocus then
        ' fires its GotFocus dispatcher.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' linea first re-arms the marker and then adds the row; if agregarDetalle set nolimpia the
        ' handler exits. If the marker still reads agregarNuevoDetalle(), the next If also starts
        ' a new detail, so the order of these checks matters.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Draws six thin controls as a frame around control a. Because a is late-bound, it must expose
    ''' Location, Width and Height. For a at (100,50) sized 80x20, the top edge runs from x 98 to
    ''' 162 at y 25. Linea5 then drops to y 50, Linea4 steps right to x 179 at y 48, Linea3 runs
    ''' down the right side, and Linea2 closes the bottom at y 69. BringToFront keeps the frame
    ''' above other controls.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()


        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)

        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)

        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)


    End Sub

    Private Sub Nuevo()
        Limpiar()
        DesHabilitarShow()
        ' Header defaults come from the logged-in branch (SucCodigo). The branch code is kept in
        ' Tag while the text shows the branch number.
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo
        Label1.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ConceptoPredeterminado()
        MonedaPredeterminada()
        Dim Nivel As String

        ' Level 1 maps to Administrador, 2 to Supervisor, and any other value to Operador.
        If UsuNivel = 1 Then
            Nivel = "Administrador"
        ElseIf UsuNivel = 2 Then
            Nivel = "Supervisor"
        Else
            Nivel = "Operador"
        End If
        TextBox41.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo) & " - " & New String(Nivel.ToCharArray)
        ' Primes the marker so the next focus of txtFocus starts a new detail line.
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()

    End Sub

    Private Sub Modificar()
        Dim Mensajes As frmMensaje
        ' Editing requires both period bounds (a "0" value means unset) and a Fecha1 that falls
        ' within them, inclusive. CDate raises an error if a stored bound or Fecha1 doesn't parse
        ' as a date. On failure only cmdCancelar is re-enabled, so the user can leave.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then

            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)

            FECHA = CDate(Fecha1.Text)
            If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido")
                cmdCancelar.Enabled = True ' Modificado para habilitar menu en Modo Edicion
                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes")
            cmdCancelar.Enabled = True ' Modificado para habilitar menu en Modo Edicion
            Exit Sub

        End If
        Mensajes = New frmMensaje
        Mensajes.lblMensaje.Text = "Desea modificar el Comprobante"
        Mensajes.ShowDialog()
        ' Only Yes enters edit mode, which locks the radio-button choice the same way
        ' agregarDetalle does once rows exist. The dialog is disposed whatever the answer.
        If Mensajes.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            TextBox3.Focus()
        End If
        Mensajes.Dispose()

    End Sub

End Class
End Namespace
