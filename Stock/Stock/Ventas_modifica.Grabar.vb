' Logic for a sales-modification form. It resets the form, loads the default currency, decides
' whether an existing sale may be edited, saves the edited header and payment data, computes a
' first due date, and cancels editing. Modificar checks the receipt's validity date, the
' accounting period and the sale's status before it unlocks editing. Grabar repeats the date and
' period checks against active ranges, calls sentVentas.MODIFICAR_CABECERA, rebinds the sale and
' then prints it or shows a confirmation. The button caption "&GrabarMod." acts as a mode marker:
' Nuevo and Modificar set it, and Grabar tests it before saving.
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws six thin lines around control a, which is late-bound, so it must expose Location,
    ''' Width and Height. BringToFront runs first so the lines paint over sibling controls. Example:
    ''' a at (100,50), 80 wide and 20 high gives a left edge at x=98 from y=25 to 70, a bottom line
    ''' at y=69 that is 84 wide, a right edge at x=179 from y=48, and a tab outline rising 25 pixels
    ''' above the control.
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

    ''' <summary>
    ''' Resets the form for a fresh entry. It fills branch and user captions from lookups, applies
    ''' the sales settings that control whether price and discount fields are editable, and puts the
    ''' form into the mode that Grabar checks.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        DesHabilitarShow()
        HabilitarPaneles()
        CmdImprimir.Enabled = False
        TextBox17.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                             Principal.SucCodigo, Principal.EmpCodigo)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo,
                                                           Principal.EmpCodigo)
        Dim NivLet As String
        ' Level 1 maps to administrator and 2 to supervisor. Every other level, including 0 or
        ' unknown values, is shown as operator.
        If Principal.UsuNivel = 1 Then NivLet = "Administrador" Else If Principal.UsuNivel = 2 Then NivLet = "Supervisor" Else NivLet = "Operador"
        TextBox41.Text = Principal.funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo,
                                                             Principal.EmpCodigo) & " - " & New String(NivLet.ToCharArray)
        ' Runs before the MODIFICAPRECIO, CALCIVA and CALCDESC checks below, which read Principal
        ' settings.
        Call Principal.CargarVentasConfig()

        If Principal.MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' Only a blank date is replaced with the current one, so a date already entered survives a
        ' reset.
        If Fecha1.FechaCadena = "" Then Fecha1.Text = funFecha()
        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        MonedaPredeterminada()

        TxtMoneda17.Text = 0
        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        ' These text boxes hold method names as plain strings. They are not called here.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"

        TextBox8.Text = 0
        Estado = 0
        TextBox13.Text = 0
        DeshabilitarBotones()
        ' Grabar compares against this exact caption, so it has to match character for character.
        cmdGrabar.Text = "&GrabarMod."
        CheckBox1.Enabled = False
        TextBox3.Focus()
        TextBox3.SelectionStart = 0
        TextBox3.SelectionLength = TextBox3.Text.Trim.Length()
    End Sub

    ''' <summary>
    ''' Binds the currency controls to the "Table" rows returned for the default currency. The
    ''' currency code is read from TextBox6.Tag after binding, then the exchange rate is refreshed.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New DataSet
            dsMoneda = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            Call MonedaCotizacion()
        Catch ex As Exception
            If TextBox6.Text <> "" Then
                Principal.Mensaje("Error al cargar la moneda predeterminada: " & ex.Message, WinPopup1)
            End If
        Finally
            If TextBox6.Text = "" Then
                Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

#Region "Modificar"

    ''' <summary>
    ''' Guards entry into edit mode. Each failed check shows a message and exits, leaving the form
    ''' unchanged.
    ''' </summary>
    Private Sub Modificar()
        ' The WHERE fragment is built by concatenation: the receipt type from TextBox3.Tag and the
        ' number from TextBox4 must fall inside RANGO1..RANGO2 for the seller in TextBox7.Tag. A
        ' result of "0" means no matching range.
        validez = Principal.funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR",
                                                      " CODCOMPROBANTE = " & Val(TextBox3.Tag) &
                                                      " AND " & Val(TextBox4.Text) &
                                                      " BETWEEN RANGO1 AND RANGO2 AND CODVENDEDOR ", TextBox7.Tag,
                                                      Principal.EmpCodigo)
        If validez <> "0" Then
            Principal.FechaValidez = CDate(validez)
            HOY = Fecha1.Text
            ' HOY is taken from the form's date, not the clock. A sale dated after the validity
            ' date is rejected even when the validity date is still ahead of today.
            If CDate(Principal.FechaValidez) < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("El comprobante no tiene fecha de validez")
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        ' Both period bounds must be set, meaning not "0". The range check is inclusive, so dates
        ' equal to either bound pass.
        If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(Principal.PERIODO1)
            FechaPeriodo2 = CDate(Principal.PERIODO2)
            FECHA_temp = Fecha1.Text

            If (FECHA_temp < FechaPeriodo1) Or (FECHA_temp > FechaPeriodo2) Then
                Principal.Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Principal.Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        ' The checks below run only when a sale is loaded. They stop at the first blocking
        ' condition: cancelled status (ESTADO=1), payments applied, an accounting entry, a credit
        ' sale (MODALIDADPAGO=1), or inclusion in the sales ledger.
        If TextBox1.Text.Length > 0 Then
            Dim venta As Long = TextBox1.Text
            If Principal.funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA",
                                               Val(TextBox1.Text), Principal.EmpCodigo) = 1 Then
                Principal.Mensaje("Esta factura está anulada y no se puede modificar", WinPopup1)
                Exit Sub
            End If
            If Principal.funcion.Maximo("CODVENTA", "FACTURAAFECTADA" & " WHERE CODVENTA = " & venta & " ") > 0 Then
                Principal.Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados", WinPopup1)
                Exit Sub
            End If

            If Principal.funcion.Maximo("CODVENTA",
                                        "MOVIASIENTOMOVI" & " WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Principal.Mensaje("Esta venta no se puede modificar porque ya fue generado el asiento correspondiente",
                           WinPopup1)
                Exit Sub
            End If
            If Principal.funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA",
                                               venta,
                                               Principal.EmpCodigo) = 1 Then
                Principal.Mensaje("Solo se pueden modificar la forma de cobro de ventas al contado", WinPopup1)
                Exit Sub
            End If

            If Principal.funcion.Maximo("CODVENTA",
                                        "VENTAS" & " WHERE CODVENTA = " & Val(TextBox1.Text) & "" &
                                        " And CODCONVENTAS Is NOT NULL ") > 0 Then
                Principal.Mensaje("Esta venta no se puede modificar porque ya fue generado en el Libro de Ventas",
                           WinPopup1)
                Exit Sub
            End If

            Dim question As Integer
            question = MsgBox("¿Desea modificar el Comprobante?", _
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                               "Ventas")
            ' On Yes, the editable receipt number box TextBox42 replaces TextBox4 and starts with
            ' Label61's text. Grabar later sends Label61.Text as the number.
            If question = MsgBoxResult.Yes Then
                DeshabilitarBotones()
                cmdCobro.Enabled = True
                cmdGrabar.Enabled = True
                cmdModificar.Enabled = False
                cmdEliminar.Enabled = False
                cmdCancelar.Enabled = True
                cmdGrabar.Text = "&GrabarMod."
                TextBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Text = Label61.Text
                DesHabilitarShow()
                HabilitarPaneles()
                cmdMostrarTPY.Enabled = True
                CmdMostrarESN.Enabled = True
                cmdMostrarSimcard.Enabled = True
            End If
        End If
    End Sub
#End Region

#Region "Grabar"
    ''' <summary>
    ''' Saves the modification. It uses the same date and period rules as Modificar, but the range
    ''' must be flagged ACTIVO = 1 instead of being tied to a seller.
    ''' </summary>
    Private Sub Grabar()
        validez = Principal.funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS",
                                                      " CODCOMPROBANTE = " & Val(TextBox3.Tag) &
                                                      " AND " & Val(TextBox4.Text) &
                                                      " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, Principal.EmpCodigo)
        If validez <> "0" Then
            Principal.FechaValidez = CDate(validez)
            HOY = Fecha1.Text
            If CDate(Principal.FechaValidez) < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensajes("El comprobante no tiene fecha de validez")
            TextBox3.Focus()
            Exit Sub
        End If
        If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(Principal.PERIODO1)
            FechaPeriodo2 = CDate(Principal.PERIODO2)
            FECHA_temp = Fecha1.Text

            If (FECHA_temp < FechaPeriodo1) Or (FECHA_temp > FechaPeriodo2) Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                ' An out-of-period date is replaced with today before focus returns, so the user
                ' sees a suggested valid value.
                Fecha1.Text = Now.ToShortDateString
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            TextBox17.Focus()
            Exit Sub
        End If
        Dim credito As Integer

        ' RadioButton1 marks a cash sale. Any other choice is treated as credit.
        If RadioButton1.Checked = True Then
            credito = 0
        Else
            credito = 1
            ' Credit is refused for the general walk-in client, and the client fields are cleared
            ' so another client has to be chosen.
            If TextBox2.Tag = Principal.CLIENTESGENERALES Then
                Principal.Mensaje("No puede hacer una venta crédito al Cliente Salón", WinPopup1)
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If
        ' The header is saved only in modification mode. On failure the method exits here and the
        ' form stays in editing state.
        If cmdGrabar.Text = "&GrabarMod." Then
            If sentVentas.MODIFICAR_CABECERA(TextBox1.Text, _
                                              Principal.UsuCodigo, _
                                              Principal.EmpCodigo, _
                                              TextBox17.Tag, _
                                              detCobranza, _
                                              dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, _
                                              TextBox13.Text, _
                                              TextBox3.Tag, Label61.Text, Fecha1.FechaCadena,
                                              TxtMoneda1.TxtMonedaBase,
                                              TxtMoneda2.TxtMonedaBase,
                                              TextBox6.Tag, vuelto, Principal.NumCaja, TextBox2.Tag) = True Then
                TextBox4.Visible = True
                Principal.Mensaje("Registro Modificado", WinPopup1)
            Else
                Principal.Mensaje("Registro No se Modifico", WinPopup1)
                Exit Sub
            End If
        End If
        CheckBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        HabilitarBotones()
        cmdModificar.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&GrabarMod." Then
            actualizaDetalle = False
            actualizaDetalle = True
            HabilitarShow()
            ' Reloads the saved sale by its code so the controls show what the database now holds.
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        ' The form's Tag chooses what follows a save: 0 prints the receipt, and 10 shows a panel
        ' with the stamped sale number.
        If Me.Tag = 0 Then
            ImprimirComprobante()
        End If
        If Me.Tag = 10 Then
            Label86.Text = Principal.funcion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODVENTA", TextBox1.Text,
                                                               Principal.EmpCodigo)
            Panel12.Visible = True
            cmdAceptarGrabacion.Focus()
        End If
        CmdImprimir.Enabled = True
    End Sub
#End Region

    ''' <summary>
    ''' Turns diasVencimiento into an instalment count and an interval, then sets the first due
    ''' date. An exact multiple of 30 over 30 days becomes monthly instalments. For example, 90 days
    ''' gives 3 instalments every 30 days, while 45 days gives 0 instalments and a single 45-day
    ''' term.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0

        ' Terms of 30 days or fewer always give a single period with no instalment count. For
        ' example, 20 days gives frecuencia 20 and cantidadcuotas 0.
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas
        ' The first due date is the invoice date plus frecuencia. For example, an invoice dated on
        ' the 1st with a 45-day term falls due on the 46th.
        TextBox22.Text = CDate(Fecha1.FechaCadena).AddDays(frecuencia)


    End Sub

    ''' <summary>
    ''' Asks for confirmation before discarding the edit. Answering No only moves focus back to the
    ''' modify button.
    ''' </summary>
    Private Sub Cancelar()
        Dim question As Integer
        question = MsgBox("¿Realmente desea Cancelar la carga de este Comprobante?", _
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                           "Modificación de Ventas")
        ' Restores browsing mode: it clears inputs, re-enables the groups and buttons, and swaps
        ' TextBox42 back for TextBox4.
        If question = MsgBoxResult.Yes Then
            limpiar()
            CmdImprimir.Enabled = True
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdModificar.Focus()
            HabilitarShow()
            TextBox4.Visible = True
            TextBox42.Visible = False
        End If
        cmdModificar.Focus()
    End Sub


End Class
End Namespace
