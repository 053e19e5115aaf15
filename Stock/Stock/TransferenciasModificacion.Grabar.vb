' Runs the new, modify, save and cancel workflow of a stock transfer form. Nuevo resets the form
' for a fresh entry. Modificar checks the voucher's validity date and period before unlocking an
' existing transfer, and Grabar validates the header and the per-line detail tables before
' inserting or modifying through SentTransferencias. The caption of cmdGrabar serves as the mode
' flag: "&Grabar" means insert and "&Grabar Mod." means modify. Grabar and Cancelar both set it
' back to "&Grabar" and return the form to browsing, and MoverLinea places six line controls
' around a given control.
Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The parameter a is late-bound, so any object with Location, Width and Height works. For a at
    ''' (100,50) with width 80, Linea1 goes to (98,25) sized 3x45, Linea2 to (98,69) sized 84x3 and
    ''' Linea6 to (98,25) sized 64x3.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Lines are brought to the front first so they draw above overlapping controls.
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

        ' Every offset is relative to a's location and size, so the frame follows the control it
        ' is given.
        Linea1.SetBounds((a.Location.X) - 2, (a.Location.Y) - 25, 3, 45)
        Linea2.SetBounds((a.Location.X) - 2, (a.Location.Y) + 19, (a.Width) + 4, 3)
        Linea3.SetBounds((a.Location.X) + (a.Width) - 1, (a.Location.Y) - 2, 3, (a.Height) + 2)
        Linea4.SetBounds((a.Location.X) + (a.Width) - 16, (a.Location.Y) - 2, 15, 3)
        Linea5.SetBounds((a.Location.X) + (a.Width) - 18, (a.Location.Y) - 25, 3, 25)
        Linea6.SetBounds((a.Location.X) - 2, (a.Location.Y) - 25, (a.Width) - 16, 3)
    End Sub
#End Region

    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        DesHabilitarShow()
        txtFocus.Text = "agregarNuevoDetalle()"
        ' Estado 0 together with the "&Grabar" caption puts the form in insert mode, which Grabar
        ' checks before choosing Insertar.
        Estado = 0
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        MakeTable()
        ' The origin branch defaults to the current branch: its code goes in the Tag, which Grabar
        ' sends to Insertar, and its number and name are looked up for display.
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox1.Focus()
    End Sub

    Private Sub Modificar()
        ' Looks up the validity date of the active range whose RANGO1..RANGO2 contains the voucher
        ' number, for the voucher type held in TextBox3.Tag; a result of "0" is treated as no
        ' date.
        validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
        If validez <> "0" Then
            FechaValidez = CDate(validez)
            HOY = CDate(Fecha1.Text)
            ' Only a validity date earlier than the form date fails. With validity 10/05 and form
            ' date 11/05 the change is refused; the same day passes.
            If CDate(FechaValidez) < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("El comprobante no tiene fecha de validez")
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        ' Both period bounds must be known; otherwise modification is refused outright.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHA_temp = CDate(Fecha1.Text)
            ' The period check is inclusive, so dates equal to either bound are accepted.
            If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            cmdCancelar.Enabled = True
            Exit Sub
        End If

        ' ISNULL maps a missing state to 0, and a state of 1 marks the transfer as annulled, which
        ' blocks modification.
        If funcion.Validar_Tabla("ISNULL(ESTADO,0)", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo) = 1 Then
            Mensajes("Esta transferencia no se puede Modificar porque esta Anulada")
            TextBox1.Focus()
        Else
            If MsgBox("¿Desea Modificar el Comprobante? ", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
                DeshabilitarBotones()
                ObjetosEstado(False)
                ' When detail rows exist, the currency and both exchange rates are locked; with no
                ' detail, the grid is unbound and its styles cleared.
                If detTransferencias.Rows.Count > 0 Then
                    TextBox5.ReadOnly = True
                    TxtMoneda1.ReadOnly = True
                    TxtMoneda2.ReadOnly = True
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                ' This caption is what sends Grabar down the ModificarOtro path.
                cmdGrabar.Text = "&Grabar Mod."
                TextBox2.Focus()
            End If
        End If
    End Sub

    Private Sub Grabar()
        ' Checks run in order and stop at the first failure, focusing the field to correct, so at
        ' most one message appears per attempt.
        If TextBox1.Text.Trim.Length = 0 Then
            Mensajes("Ingrese Sucursal de Origen..")
            TextBox1.Focus()
        ElseIf TextBox2.Text = "" Then
            Mensajes("Ingrese Sucursal Destino...")
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Mensajes("Ingrese un Comprobante")
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Mensajes("Ingrese un Número")
            TextBox4.Focus()
        ElseIf Fecha1.FechaCadena = "" Then
            Mensajes("Ingrese una Fecha")
            Fecha1.Focus()
        ElseIf TextBox5.Text = "" Then
            Mensajes("Ingrese una Moneda")
            TextBox5.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf detTransferencias.Rows.Count = 0 Then
            Mensajes("Ingrese el detalle de Transferencias...")
            TextBox6.Focus()
        Else
            Dim i, j As Long
            ' Card lines other than CARGAEXPRES trigger a load of card detail, but only while
            ' detTarjeta is still empty.
            For i = 0 To detTransferencias.Rows.Count - 1
                If detTransferencias.Rows(i).Item("CodLinea") = CodLineaTarjeta And detTransferencias.Rows(i).Item("CodProducto") <> CARGAEXPRES Then
                    If detTarjeta.Rows.Count = 0 Then
                        CargarTarjetasTpyModificacion(0)
                    End If
                End If
            Next
            ' DSN lines likewise load DSN detail only while detDsn is empty.
            For i = 0 To detTransferencias.Rows.Count - 1
                If detTransferencias.Rows(i).Item("CodLinea") = CodLineaDsn Then
                    If detDsn.Rows.Count = 0 Then
                        CargarDsnBinds(0)
                    End If
                End If
            Next
            For i = 0 To detTransferencias.Rows.Count - 1
                If detTransferencias.Rows(i).Item("CodLinea") = CodLineaSimCard Then
                    ' The DefaultView filter is cleared on every branch, so later loops and the
                    ' save start from the full SIM card table.
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & detTransferencias.Rows(i).Item("CodProducto")
                    If detSimcard.DefaultView.Count = 0 Then
                        Mensajes("El Producto " & detTransferencias.Rows(i).Item("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números")
                        dgDetalle.Select(i)
                        detSimcard.DefaultView.RowFilter = ""
                        Exit Sub
                    Else
                        detSimcard.DefaultView.RowFilter = ""
                    End If
                End If
            Next
            Dim cc As Decimal
            ' For card lines, the detTpy quantities for the same product must add up to at least
            ' the line quantity. Lines of 4 and 5 against a quantity of 10 give 9 and are refused;
            ' a surplus is allowed.
            For i = 0 To detTransferencias.Rows.Count - 1
                cc = 0
                If detTransferencias.Rows(i).Item("CodLinea") = CodLineaTarjeta And detTransferencias.Rows(i).Item("CodProducto") <> CARGAEXPRES Then
                    For j = 0 To detTpy.Rows.Count - 1
                        If detTpy.Rows(j).Item("CodProducto") = detTransferencias.Rows(i).Item("CodProducto") Then
                            cc += detTpy.Rows(j).Item("Cantidad")
                        End If
                    Next
                    If IsDBNull(cc) Then cc = 0
                    If cc < detTransferencias.Rows(i).Item("Cantidad") Then
                        Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Transferencia...")
                        dgDetalle.Select(i)
                        Exit Sub
                    End If
                End If
            Next
            For i = 0 To detTransferencias.Rows.Count - 1
                cc = 0
                If detTransferencias.Rows(i).Item("CodLinea") = CodLineaSimCard Then
                    detSimcard.DefaultView.RowFilter = " CodProducto = " & detTransferencias.Rows(i).Item("CodProducto")
                    ' SIM card lines need an exact match: a quantity of 3 with only 2 filtered
                    ' number rows is refused, and so is one with 4.
                    If detSimcard.DefaultView.Count <> detTransferencias.Rows(i).Item("Cantidad") Then
                        Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Transferencia...")
                        dgDetalle.Select(i)
                        detSimcard.DefaultView.RowFilter = ""
                        Exit Sub
                    End If
                    detSimcard.DefaultView.RowFilter = ""
                End If
            Next
            ' The validity and period checks repeat only when inserting; the modify path relies on
            ' the checks Modificar already made.
            If cmdGrabar.Text = "&Grabar" Then
                validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
                If validez <> "0" Then
                    FechaValidez = CDate(validez)
                    HOY = CDate(Fecha1.Text)
                    If CDate(FechaValidez) < HOY Then
                        Mensajes("El timbrado del comprobante ya vencio")
                        Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    Mensajes("El comprobante no tiene fecha de validez")
                    TextBox3.Focus()
                    Exit Sub
                End If
                If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                    FechaPeriodo1 = CDate(PERIODO1)
                    FechaPeriodo2 = CDate(PERIODO2)
                    FECHA_temp = CDate(Fecha1.Text)
                    If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                        Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                        Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    Mensajes("No se cuenta con el periodo de validez de comprobantes")
                    TextBox1.Focus()
                    Exit Sub
                End If
                ' Insertar returns the new transfer code into TextBox8; a return of 0 means
                ' nothing was saved and the form stays as it is.
                TextBox8.Text = SentTransferencias.Insertar(TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TextBox5.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, detTransferencias, IpMaquina, detTarjeta, detDsn, detSimcard, NumeroSugerido, TxtMoneda6.TxtMonedaBase, CheckBox1.Checked, TextBox11.Text.Trim)
                If TextBox8.Text = 0 Then
                    Mensajes("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                Else
                    Mensajes("Registro grabado correctamente")
                    ImprimirComprobante()
                End If
            Else
                ' The form is disabled while ModificarOtro runs and re-enabled whether it succeeds
                ' or fails.
                Me.Enabled = False
                If Not SentTransferencias.ModificarOtro(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, detTransferencias, detTarjeta, detDsn, detSimcard, detTarjetaModificacion, detEquipoModificacion, detTpy, CARGAEXPRES, CodLineaTarjeta, CodLineaSimCard, CodLineaDsn, TextBox11.Text.Trim) Then
                    Mensajes("El registro no se ha modificado, vuelva a intentarlo")
                    Me.Enabled = True
                    Exit Sub
                Else
                    Mensajes("Registro modificado correctamente")
                    Me.Enabled = True
                End If
            End If
            TextBox5.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TxtMoneda2.ReadOnly = False
            MoverLinea(Me, False)
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            If cmdGrabar.Text = "&Grabar Mod." Then cmdGrabar.Text = "&Grabar"
            ' The code is captured before limpiar clears the fields, then AsignarDataBindsBuscar
            ' reloads the saved transfer for viewing.
            Dim Codigo As Long = Val(TextBox8.Text)
            limpiar()
            limpiarDetalle()
            HabilitarShow()
            actualizaDetalle = False
            actualizaDetalle = True
            AsignarDataBindsBuscar(Codigo)

        End If
    End Sub

    Private Sub Cancelar()
        TextBox5.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        MoverLinea(Me, False)
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        HabilitarShow()
        ' Only modify mode needs its detail cursor (Linea, EstadoDetalle) and grid selection
        ' reset.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            Linea = 0
            EstadoDetalle = 0
            ' UnSelect can throw, for example when the grid has no valid current row, and any such
            ' exception is ignored.
            Try
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            Catch ex As Exception
            End Try
        End If
        limpiar()
        limpiarDetalle()
        ' VerificarDatos runs after clearing, so it sees the form in its emptied state.
        VerificarDatos()
    End Sub


End Class
End Namespace
