' Validates a retail sale form and, when every check passes, stores the sale, its detail,
' installment, packaging and related tables through sentVentas.Insertar. Grabar runs its checks in
' a fixed order: voucher and stamp validity, number, date, customer, seller, currency and rates,
' detail size, duplicate number, credit limit and ticket reuse. It exits at the first failure
' after focusing the field concerned. After a successful insert, vouchers flagged as electronic
' are sent to a web service, and the form is then printed and reset through Nuevo.
Imports Funcion
Imports LaMarvin.Windows.Forms
Imports System.Data.SqlClient
Imports System.Environment
Imports JalreNix


Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

#Region "Metodos Generales"

#Region "Crud Basico"


    ''' <summary>
    ''' Every failed check leaves the form as it is so the user can correct it; only the path where
    ''' all checks pass reaches HabilitarBotones, Imprimir and Nuevo at the end.
    ''' </summary>
    Private Sub Grabar()
        Dim CadenaDetalle As String
        Dim Sucursal As Integer
        Dim detcodigos As String
        Dim Facturar As Integer
        Dim CIUsa As Integer

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        Else
            ' The stamp's start and end dates come from DETPC for this voucher, this machine's IP
            ' and the branch, and are read as dd/mm/yyyy text before CDate. Example: an end date
            ' of 31/12 with a sale dated 02/01 of the next year counts as expired. Any exception,
            ' such as a missing row or unconvertible text, is reported as a missing validity date.
            Try
                If CDate(funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursalPertenece, EmpCodigo)) < CDate(Fecha1.Text) Then
                    Mensaje("El timbrado ha vencido. Por favor cambielo", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                ElseIf CDate(funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),INICIOVALIDEZ,103)", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursalPertenece, EmpCodigo)) > CDate(Fecha1.Text) Then
                    Mensaje("La fecha del comprobante no esta en el rango de validez del timbrado", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If

            Catch ex As Exception
                Mensaje("El comprobante no posee Fecha de Validez. Favor verifiquelo en la pantalla Rango comprobantes", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End Try
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        ' FechaCadena must parse as a date before ControlFechaCierre and the server-date
        ' comparisons use it.
        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()

            Exit Sub
        End If

        ' A date rejected by ControlFechaCierre is also cleared, so the user has to enter it
        ' again.
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If

        ' The expression passed here embeds GETDATE() in style 103, so the entered date is
        ' compared with the database server's date. Users with UsuNivel 1 only get a warning and
        ' go on. Anyone else has the date reset and stops, which means they can save only with the
        ' server's current date.
        If Fecha1.FechaDate > funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo) Then
            If UsuNivel = 1 Then
                MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Else
                MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Fecha1.ResetText()
                Fecha1.Focus()

                Exit Sub

            End If
        ElseIf Fecha1.FechaDate < funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo) Then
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
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox7.Text = "" Then
            Mensaje("Ingrese un Vendedor")
            TextBox7.Focus()
            Exit Sub
        End If

        ' A Tag of 0 means seller text was typed without a valid seller being selected.
        If TextBox7.Tag = 0 Then
            Mensaje("Ingrese un Vendedor Valido")
            TextBox7.Text = ""
            TextBox7.Focus()
            Exit Sub
        End If


        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        ' Val returns 0 for non-numeric text, so text like "abc" is rejected here as well as a
        ' real zero.
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If TextBox7.Text.Length = 0 Then
            Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        ' A sale with no detail rows is never saved; focus goes back to the product entry box.
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If TextBox4.Text <> "" Then
            ' Counts sales that have the same voucher type and number and whose date equals the
            ' entered date or falls in the same month and year. Example: number 150 used on 03/05
            ' blocks 150 dated 20/05, but not 150 dated in June. Both voucher fields are cleared
            ' so a new range must be chosen.
            If funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox3.Tag & " AND (FECHAVENTA = '" & Fecha1.Text & "' OR ( MONTH(FECHAVENTA) = " & CDate(Fecha1.Text).Month & " AND YEAR(FECHAVENTA) = " & CDate(Fecha1.Text).Year & " ) ) AND NUMVENTA", TextBox4.Text, EmpCodigo) > 0 Then
                MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information, "Ventas de Salón")
                TextBox3.Text = ""
                TextBox4.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        ' For the ticket range, more than 5 rows is rejected only when there are no budget rows,
        ' EstadoDetalle is 0 and a printer name is set. Unlike the invoice limits below, this case
        ' also clears the detail with limpiarDetalle.
        If TextBox3.Tag = RANGOTICKET Then
            If detVentas.Rows.Count > 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And Not nomImpresora.Equals("") Then
                MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        Else
            ' Invoice print limits for "AUI" and "310": with no packaging rows, up to 11 lines are
            ' allowed when Label42 is empty and 10 when it is not. With packaging rows, the limit
            ' is 4 either way. No limit applies when dtPresupuestoVenta has rows.
            If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then
                If dtEnvase.Rows.Count = 0 Then
                    If Label42.Text = "" Then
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
                Else
                    If Label42.Text = "" Then
                        If detVentas.Rows.Count > 4 And dtPresupuestoVenta.Rows.Count = 0 Then
                            MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If detVentas.Rows.Count > 4 And dtPresupuestoVenta.Rows.Count = 0 Then
                            MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

        End If

        ' The credit check applies only when CONTROLLIMITE is 1 and RadioButton2 is checked. A
        ' negative TxtMoneda39 means the limit is exceeded. Level 1 users may continue, with No as
        ' the default button. Others get an OK-only box, so Nuevo resets the whole form.
        If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then
            If CDec(TxtMoneda39.Text) < 0 Then
                If UsuNivel = 1 Then
                    If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "¿Desea continuar?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Venta Salón") = MsgBoxResult.No Then
                        cmdGrabar.Focus()
                        Exit Sub
                    End If
                Else
                    If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "No Puede Continuar...", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "Venta") = MsgBoxResult.Ok Then
                        Nuevo()
                        Exit Sub
                    End If
                End If

            End If
        End If

        ' With RadioButton1 checked, installment rows and their grid are emptied so no stale
        ' payment plan is saved. Otherwise VerificaContadoCredito is called only when no
        ' installment rows exist yet.
        If RadioButton1.Checked Then

            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing

        ElseIf detCobranza.Rows.Count = 0 Then

            VerificaContadoCredito()

        End If

        ' Facturar is 0 with RadioButton1 and 1 otherwise. A non-cash sale to CLIENTESGENERALES is
        ' refused, and the customer fields are cleared.
        If RadioButton1.Checked = True Then
            Facturar = 0
        Else
            Facturar = 1
            If TextBox2.Tag = CLIENTESGENERALES Then
                Mensaje("No puede hacer una venta crédito al Cliente Salón", WinPopup1)
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        ' Only the expedition point depends on the voucher; the local Sucursal is 7 in both
        ' branches and is passed separately from Me.Sucursal.
        If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then
            detcodigos = PuntoExpedicion2
            Sucursal = 7
        Else
            detcodigos = PuntoExpedicion
            Sucursal = 7
        End If

        If CIUsa_chk = True Then
            CIUsa = 1
        Else
            CIUsa = 0
        End If
        ' A CodTicket that already appears in VENTAS stops the save; the message shows the highest
        ' NUMTICKET recorded for it in VENTASBALANZA.
        If CDbl(funcion.Descripcion_Tabla("CODTICKET", "VENTAS", "CODTICKET", CodTicket, EmpCodigo)) > 0 Then
            Dim venta As String
            venta = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", CodTicket, EmpCodigo)
            Mensaje("Este ticket Nro: " & venta & " ya fue ingresado. Verifique!!!", WinPopup1)
            Exit Sub
        Else
            ' ParametrosContables runs only after every check has passed and before either
            ' Insertar call.
            ParametrosContables()
            ' Only the "&Grabar" caption inserts; with "&Grabar Mod." nothing is inserted, and the
            ' final block just restores the caption.
            If cmdGrabar.Text = "&Grabar" Then
                Dim ResultadoErrorVentas As String = ""
                ' The "DL" path inserts the detail as it stands; the other path first applies the
                ' Sedeco discount.
                If TextBox6.Text.Trim = "DL" Then 'Ventas en moneda extrangera PYG.
                    ' Insertar's result goes into TextBox1, where "0" means nothing was stored;
                    ' any other value is used below as the sale key for the web service and the
                    ' data bindings.
                    TextBox1.Text = sentVentas.Insertar(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Me.Sucursal, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, TextBox11.Text, detVentas, detCobranza, Facturar, TextBox18.Text, IpMaquina, dtPresupuestoVenta, dtEnvase, 1, detcodigos, CodSucursalTimbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, CIUsa, ResultadoErrorVentas, Nothing, Nothing, Nothing, Nothing, Nothing, "0", "0", Sucursal, CodTicket, "0", dtTDJRegalo)
                    If TextBox1.Text = "0" Then
                        Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                        If ResultadoErrorVentas <> "" Then
                            MsgBox(ResultadoErrorVentas, MsgBoxStyle.Information)
                        End If
                        Exit Sub
                    Else
                        Mensaje("Registro grabado correctamente", WinPopup1)
                        ' The voucher type's ELECTRONICO flag decides whether the saved sale is
                        ' sent; only 1 triggers sending.
                        Dim ele As Short = CShort(funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo))
                        If ele = 1 Then
                            'Agregar ws
                            FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                            ' The service client is built on each save from the URL stored in
                            ' VENTASCONFIG for this company.
                            FacturacionElectronicaServices = New Ws(FAC_URL)

                            'Envio Lote KUDE
                            Dim FORMATO_KUDE As String = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                                                    , IpMaquina, EmpCodigo)
                            Dim FACTOR As Boolean
                            ' .Result blocks the form's thread until the send finishes. If it
                            ' reports False, the sale is already stored, so saving is disabled and
                            ' the resend button is enabled instead, skipping printing and reset.
                            FACTOR = FacturacionElectronicaServices.ProcesarLotePorFactura(TextBox1.Text, FORMATO_KUDE, EmpCodigo, 2).Result

                            If FACTOR = False Then
                                btn_ReenvioVenta.Enabled = True
                                cmdGrabar.Enabled = False
                                cmdNuevo.Enabled = True
                                btn_ReenvioVenta.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    Dim mResult As Object
                    ' The discount result is kept so the detail can be restored if the insert
                    ' fails; totals are recomputed so Insertar receives discounted amounts.
                    mResult = sentVentas.AgregarDescuentoSedeco(CDec(TxtMoneda12.Text.Trim), detVentas, Name, EmpCodigo)
                    MakeTotales()

                    TextBox1.Text = sentVentas.Insertar(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Me.Sucursal, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, TextBox11.Text, detVentas, detCobranza, Facturar, TextBox18.Text, IpMaquina, dtPresupuestoVenta, dtEnvase, 1, detcodigos, CodSucursalTimbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, CIUsa, ResultadoErrorVentas, Nothing, Nothing, Nothing, Nothing, Nothing, "0", "0", Sucursal, CodTicket, "0", dtTDJRegalo)

                    If TextBox1.Text = "0" Then
                        Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                        If Not IsNothing(mResult) Then
                            ' Reverting the discount and recomputing totals lets a retry start
                            ' again from the undiscounted lines instead of applying the discount
                            ' twice.
                            sentVentas.revertirDescuentoSedeco(mResult, CanDecimales, detVentas, Name, EmpCodigo)
                            MakeTotales()
                        End If
                        If ResultadoErrorVentas <> "" Then
                            MsgBox(ResultadoErrorVentas, MsgBoxStyle.Information)
                        End If
                        Exit Sub
                    Else
                        Mensaje("Registro grabado correctamente", WinPopup1)
                        Dim ele As Short = CShort(funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo))
                        If ele = 1 Then
                            'Agregar ws
                            FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                            FacturacionElectronicaServices = New Ws(FAC_URL)

                            'Envio Lote KUDE
                            Dim FORMATO_KUDE As String = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                                                    , IpMaquina, EmpCodigo)
                            Dim FACTOR As Boolean
                            FACTOR = FacturacionElectronicaServices.ProcesarLotePorFactura(TextBox1.Text, FORMATO_KUDE, EmpCodigo, 2).Result

                            If FACTOR = False Then
                                btn_ReenvioVenta.Enabled = True
                                cmdGrabar.Enabled = False
                                cmdNuevo.Enabled = True
                                btn_ReenvioVenta.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Reached after a successful insert, after a successful or skipped electronic send, or in
        ' modification mode. It unlocks currency, rate and customer for the next sale.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TextBox2.ReadOnly = False

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            ' Binding the new sale key loads the saved record, presumably so Imprimir prints it
            ' before Nuevo clears the form.
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        Imprimir(False)
        Nuevo()

    End Sub

#End Region

#End Region

End Class
End Namespace
