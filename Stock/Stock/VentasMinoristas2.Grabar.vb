' Saves, cancels, deletes, navigates and searches retail sales records on the sales form. Grabar
' checks the header, the server date, the detail line limits, the credit limit and whether the
' ticket is already used, in that order. It then inserts through sentVentas, reloads the record,
' prints it and resets the form. The navigation methods, Buscar, Eliminar and Cancelar share the
' CargarDatos flag and the dtCodigo table. Setting CargarDatos to True makes the next
' VerificarDatos call refetch the list of sale codes that BindingContext(dtCodigo) moves through.
Imports System.Security.Cryptography
Imports System.Windows.Forms.CheckState

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each check exits on the first failure and puts focus on the field to fix, so nothing is
    ''' saved until every check passes.
    ''' </summary>
    Private Sub Grabar()

        Dim msgError As String
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        ElseIf Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        ElseIf Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub

        End If

        'JUSTIFICACION 1/3                       
        'no tiene sentido bancar que venga la fehca mayor que la del sis, de echo es lo unico que hace es joder las fechas en los reportes.

        'JUSTIFICACION 2/3
        Dim fechaDeSistema As String = funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)
        ' The server date comes back as text built from GETDATE with SQL Server style 103
        ' (dd/mm/yyyy), so it has no time part and a sale dated today passes both checks. A user
        ' with UsuNivel 1 only gets a warning and goes on. Any other level has the date cleared
        ' and the save stops.
        If Fecha1.FechaDate > CDate(fechaDeSistema) Then
            If UsuNivel = 1 Then
                MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Else
                MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Fecha1.ResetText()
                Fecha1.Focus()
                Exit Sub
            End If
        End If

        'JUSTIFICACION 3/3 indico fecha menor a la de ahora 
        If Fecha1.FechaDate < CDate(fechaDeSistema) Then
            If UsuNivel = 1 Then
                MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Else
                MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Fecha1.ResetText()
                Fecha1.Focus()
                Exit Sub
            End If
        End If

        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente",)
            TextBox2.Focus()
            Exit Sub
        ElseIf TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf TextBox7.Text.Length = 0 Then
            Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        ElseIf detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub


        ElseIf TextBox3.Tag = RANGOTICKET Then
            ' Ticket limit. A sixth detail line blocks the save and clears the detail, but only
            ' when there are no budget rows, EstadoDetalle is 0 and a printer name is set.
            If detVentas.Rows.Count > 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And nomImpresora.Equals("") = False Then
                MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        Else

            ' Invoice print limits depend on whether envase rows exist and whether Label42 is
            ' empty. The limits are 11, 10, 4 or 3 lines. For example, with no envase rows and a
            ' filled Label42, an 11-line detail is rejected. Any budget row in dtPresupuestoVenta
            ' skips these limits.
            If dtEnvase.Rows.Count = 0 Then 'envase

                If Label42.Text = "" Then 'precio en guaranies
                    If detVentas.Rows.Count > 11 And dtPresupuestoVenta.Rows.Count = 0 Then
                        MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    If detVentas.Rows.Count > 10 And dtPresupuestoVenta.Rows.Count = 0 Then
                        MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

            Else 'envase

                If Label42.Text = "" Then 'precio en guaranies
                    If detVentas.Rows.Count > 4 And dtPresupuestoVenta.Rows.Count = 0 Then
                        MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    If detVentas.Rows.Count > 3 And dtPresupuestoVenta.Rows.Count = 0 Then
                        MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If


        ' The limit check runs only when CONTROLLIMITE is 1 and RadioButton2 is selected. A
        ' negative TxtMoneda39 counts as over the limit. Level 1 users may confirm, with No as the
        ' default button. Others get an OK-only box whose OK answer resets the form through Nuevo.
        If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then
            If CDec(TxtMoneda39.Text) < 0 Then
                If UsuNivel = 1 Then
                    Select Case MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "" & "¿Desea continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta Salón")
                        Case MsgBoxResult.No
                            cmdGrabar.Focus()
                            Exit Sub
                    End Select
                Else
                    Select Case MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "" & "No Puede Continuar...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta")
                        Case MsgBoxResult.Ok
                            Nuevo()
                            Exit Sub
                    End Select
                End If
            End If
        End If

        Dim TipoPrecio As Integer
        ' With RadioButton1 the collection rows and the instalment grid are emptied so no
        ' instalments go to the insert, and TipoPrecio is 0. Otherwise TipoPrecio is 1, and the
        ' generic client in CLIENTESGENERALES is refused and cleared.
        If RadioButton1.Checked = True Then
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
            TipoPrecio = 0
        Else
            TipoPrecio = 1
            If TextBox2.Tag = CLIENTESGENERALES Then
                Mensaje("No puede hacer una venta crédito al Cliente Salón", WinPopup1)
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        Dim PuntoExp As String, codRefSucTimbrado As Integer


        ' Only the expedition point differs between the AUI voucher and the others.
        ' codRefSucTimbrado is 7 in both branches.
        If TextBox3.Text = "AUI" Then
            PuntoExp = PuntoExpedicion2
            codRefSucTimbrado = 7
        Else
            PuntoExp = PuntoExpedicion
            codRefSucTimbrado = 7
        End If


        ' A row in VENTAS with the same CodTicket means the ticket was already saved. The message
        ' quotes the highest NUMTICKET for that code in VENTASBALANZA, and nothing is inserted,
        ' printed or reset.
        If CDbl(funcion.Descripcion_Tabla("CODTICKET", "VENTAS", "CODTICKET", CodTicket, EmpCodigo)) > 0 Then
            Dim numTicket As String = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", CodTicket, EmpCodigo)
            Dim textoMensaje As String = "Este ticket Nro: " & numTicket & " ya fue ingresado. Verifique!!!"
            Principal.Mensaje(textoMensaje, WinPopup1)
        Else

            ParametrosContables()


            msgError = ""
            ' The insert runs only in "&Grabar" mode. In "&Grabar Mod." mode it is skipped, but
            ' the steps after it still run and set the caption back to "&Grabar".
            If cmdGrabar.Text = "&Grabar" Then
                TextBox1.Text = sentVentas.Insertar(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Me.Sucursal, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, TextBox11.Text, detVentas, detCobranza, TipoPrecio, TextBox18.Text, IpMaquina, dtPresupuestoVenta, dtEnvase, 1, PuntoExp, CodSucursalTimbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, 0, msgError, Nothing, Nothing, Nothing, Nothing, Nothing, codRefSucTimbrado, CodTicket, 7, 0, "0", Nothing)
                ' Insertar returns the new sale code into TextBox1, and "0" is taken as failure.
                ' msgError is read after the call and shown when it is not empty, and the form
                ' stays as it is so the user can retry.
                If TextBox1.Text = "0" Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    If msgError <> "" Then
                        MsgBox(msgError, MsgBoxStyle.Information)
                    End If
                    Exit Sub
                Else
                    Mensaje("Registro grabado correctamente", WinPopup1)
                End If
            End If

            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                ' After a new insert, the stored record is reloaded by its returned code. Then
                ' Imprimir runs and Nuevo prepares the form for the next sale.
                AsignarDataBindsBuscar(TextBox1.Text)
            End If
            Imprimir()


            Nuevo()
        End If
    End Sub
    Private Sub Cancelar()
        Dim Msg As MsgBoxResult = MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas")
        If Msg = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False
            ' In modification mode only the line-editing state is reset and the current grid row
            ' unselected, and any error from UnSelect is ignored. A new, unsaved sale instead has
            ' its header and detail cleared and the code list refetched, because CargarDatos was
            ' set just above.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception
                End Try
            Else
                limpiar()
                limpiarDetalle()
                VerificarDatos()
            End If

        Else
            TextBox9.Focus()
        End If
    End Sub
    Private Sub Eliminar()
        ' The closing-date check uses the stored FECHAVENTA, not the date on screen. An empty date
        ' becomes '' through ISNULL before ControlFechaCierre sees it.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        Dim valido As Integer
        Dim res As Object = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHAVENTA,103),'')", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo)
        If Not ControlFechaCierre(res) Then
            Principal.Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If

        ' An annulled sale (ESTADO 1) only raises a notice and may still be deleted. valido is
        ' passed to sentVentas.Eliminar.
        valido = funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo)
        If valido = 1 Then
            Principal.Mensaje("Esta factura está anulada", WinPopup1)
        End If
        ' Each Maximo call is greater than 0 when a row for this sale exists. Applied payments,
        ' RRHH, an accounting entry or a sales-book link (CODCONVENTAS not null) each block the
        ' delete, and they are checked in that order before the user is asked.
        If funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", WinPopup1)
            Exit Sub
        End If


        If funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque fue generado en RRHH", WinPopup1)
            Exit Sub
        End If

        If funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)
            Exit Sub

        End If

        If funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", WinPopup1)
            Exit Sub
        End If

        Dim Msg As MsgBoxResult = MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta")
        If Msg = MsgBoxResult.Yes Then
            ' On success the form is cleared and CargarDatos is set before VerificarDatos, so the
            ' code list is refetched without the deleted sale.
            If sentVentas.Eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentas, detCobranza, EmpCodigo, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox2.Tag, valido, Nothing) Then
                Principal.Mensaje("Registro eliminado correctamente", WinPopup1)
                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Principal.Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            cmdNuevo.Focus()


        End If
    End Sub
    Sub Primero()
        ' Each navigation method refreshes dtCodigo first if it is flagged, then moves the binding
        ' position, then shows the record with AsignarDataBinds. The WinForms CurrencyManager
        ' keeps Position within 0 to Count - 1, so Siguiente at the last row or Anterior at the
        ' first stays put.
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Sub Ultimo()
        VerificarDatos()
        ' With 10 codes loaded, Count - 1 gives position 9.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()


    End Sub
    Sub Buscar()
        ' The search lists only sales whose ESTADO is not 5 and whose TIPOPRECIO is 1. Each entry
        ' shows voucher type, number and client name, with the date as an extra column.
        MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                        "INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", _
                        "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", _
                         "V.CODVENTA", "RTRIM(V.NUMVENTATIMBRADO)", "Buscar Venta", "V.ESTADO <> 5 AND TIPOPRECIO = 1 AND V.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA,103)", "Fecha", "", "", "", "", "", "", "", "", 0, "100")
        ' A key of 0 means nothing was chosen. Otherwise the sale is loaded by code, and
        ' CargarDatos is set so the next navigation reloads the code list.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
    Public Sub VerificarDatos()

        ' The refetch happens only while CargarDatos is True, and the flag is cleared right after.
        ' Repeated navigation reuses dtCodigo until a save, delete, cancel or search sets it
        ' again. The old table's rows are cleared before dtCodigo is pointed at the new table.
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentVentas.DsRecorrerCodigo(EmpCodigo, 1).Tables(0)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub


End Class
End Namespace
