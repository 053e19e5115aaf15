Imports JalreNix

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        Try

            If CDate(funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", "CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursalPertenece, EmpCodigo)) < CDate(Me.Fecha1.Text) Then
                Mensaje("El timbrado ha vencido. Por favor cambielo", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If

            If CDate(funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),INICIOVALIDEZ,103)", "DETPC", "CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursalPertenece, EmpCodigo)) > CDate(Me.Fecha1.Text) Then
                Mensaje("La fecha del comprobante no esta en el rango de validez del timbrado", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            Mensaje("El comprobante no posee Fecha de Validez. Favor verifiquelo en la pantalla Rango comprobantes", WinPopup1)
            Exit Sub
        End Try


        If funcion.Descripcion_Tabla("NUMCAJA", "CAJA", "CODCOBRADOR", CodCobrador, EmpCodigo) <> NumCaja Then
            MessageBox.Show("ERROR: Esta CAJA Nº " & NumCaja & " no corresponde con el cobrador - " & funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", CodCobrador, EmpCodigo), "ERROR en nro de caja/cobrador ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            TextBox1.Focus()
            Exit Sub
        End If
        Dim numCajaParametro As String
        numCajaParametro = NumCaja
        Dim nroCaja As String = funcion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", numCajaParametro, EmpCodigo)
        Dim codSucursalCaja As String = funcion.Descripcion_Tabla("CODSUCURSAL", "CAJA", "NUMCAJA", numCajaParametro, EmpCodigo)
        If codSucursalCaja <> SucCodigo Then
            If UsuNivel = 1 Then
                MessageBox.Show("ADVERTENCIA: Esta CAJA Nº " & nroCaja & " no corresponde a la Sucursal con que se logueo ", "ADVERTENCIA: CAJA no corresponde a Sucursal ", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                MessageBox.Show("Esta intentando ingresar en una CAJA que no corresponde a la Sucursal con que se logueo ", "ADVERTENCIA: CAJA no corresponde a Sucursal ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TextBox1.Focus()
                Exit Sub
            End If
        End If
        If codSucursalCaja <> Me.codSucursalPertenece Then
            If UsuNivel = 1 Then
                MessageBox.Show("ERROR: Esta CAJA Nº " & nroCaja & " no corresponde a la Sucursal de la VENTA - " & Me.Label31.Text, "ERROR en nro de caja EN LA VENTA ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                TextBox1.Focus()
            Else
                MessageBox.Show("Esta intentando ingresar en una CAJA que no corresponde a la Sucursal - " & Me.Label31.Text, "ERROR EN NRO DE CAJA ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TextBox1.Focus()
            End If
        Else

            If TextBox4.Text = "" Then
                Mensaje("Ingrese un Número", WinPopup1)
                TextBox4.Focus()
                Exit Sub
            End If

            If Not IsDate(Me.Fecha1.FechaCadena) Then
                Mensaje("Ingrese una fecha", WinPopup1)
                Me.Fecha1.Focus()
                Exit Sub
            End If
            If ControlFechaCierre(Me.Fecha1.FechaCadena) = False Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                Me.Fecha1.Text = ""
                Me.Fecha1.Focus()
                Exit Sub
            End If
            If Me.Fecha1.FechaDate > CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)) Then
                If UsuNivel = 1 Then
                    MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Else
                    MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Me.Fecha1.ResetText()
                    Me.Fecha1.Focus()
                    Exit Sub

                End If

            ElseIf Me.Fecha1.FechaDate < CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)) Then
                If UsuNivel = 1 Then
                    MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Else

                    MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")

                    Me.Fecha1.ResetText()
                    Me.Fecha1.Focus()
                    Exit Sub

                End If
            End If
            If TextBox2.Text = "" Then
                Mensaje("Ingrese un Cliente")
                TextBox2.Focus()
                Exit Sub
            End If

            If TextBox6.Text = "" Then
                Mensaje("Ingrese una Moneda", WinPopup1)
                TextBox6.Focus()
                Exit Sub
            End If

            If Me.TxtMoneda1.Text = "" Then
                Mensaje("Ingrese una Cotizacion", WinPopup1)
                Me.TxtMoneda1.Focus()
                Exit Sub
            End If

            If Val(Me.TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                Me.TxtMoneda1.Focus()
                Exit Sub
            End If

            If Me.TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una Cotizacion", WinPopup1)
                Me.TxtMoneda2.Focus()
                Exit Sub
            End If

            If Val(Me.TxtMoneda2.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                Me.TxtMoneda2.Focus()
                Exit Sub
            End If

            If TextBox7.Text.Length = 0 Then
                Mensaje("Ingrese un Vendedor", WinPopup1)
                TextBox7.Focus()
                Exit Sub
            End If
            If Me.TextBox7.Text.Trim = "" Then
                Mensaje("Ingrese un Vendedor")
                TextBox7.Focus()
                Exit Sub
            End If
            If TextBox7.Tag = 0 Then
                Mensaje("Ingrese un Vendedor Valido")
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            End If

            If Me.detVentas.Rows.Count = 0 Then
                Mensaje("El comprobante número " & Me.TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
                Me.TextBox9.Focus()
                Exit Sub
            End If
            If TextBox4.Text <> "" Then
                Dim VetificarRango As Long = funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND (FECHAVENTA = '" & Me.Fecha1.Text & _
                                                                   "' OR ( MONTH(FECHAVENTA) = " & CDate(Me.Fecha1.Text).Month & " AND YEAR(FECHAVENTA) = " & CDate(Me.Fecha1.Text).Year & " ) ) AND NUMVENTA", TextBox4.Text, EmpCodigo)
                If VetificarRango > 0 Then
                    MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information, "Ventas de Salón")
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()
                    Exit Sub

                End If
            End If

            If Me.TextBox3.Tag = RANGOTICKET Then
                If detVentas.Rows.Count > 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And nomImpresora.Equals("") = False Then
                    MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                    limpiarDetalle()

                    Me.TextBox9.Focus()
                    Exit Sub

                End If
            Else
                If Me.TextBox3.Text <> "AUI" And Me.TextBox3.Text <> "310" Then
                    If dtEnvase.Rows.Count = 0 Then
                        If Me.Label42.Text = "" Then
                            If detVentas.Rows.Count > 11 And dtPresupuestoVenta.Rows.Count = 0 Then
                                MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                                Me.TextBox9.Focus()
                                Exit Sub
                            End If
                        Else
                            If detVentas.Rows.Count > 10 And dtPresupuestoVenta.Rows.Count = 0 Then
                                MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                                Me.TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    Else
                        If Me.Label42.Text = "" Then
                            If detVentas.Rows.Count > 4 And dtPresupuestoVenta.Rows.Count = 0 Then
                                MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                                Me.TextBox9.Focus()
                                Exit Sub
                            End If
                        Else
                            If detVentas.Rows.Count > 4 And dtPresupuestoVenta.Rows.Count = 0 Then
                                MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                                Me.TextBox9.Focus()
                                Exit Sub
                            End If
                        End If

                    End If
                Else
                    If detVentas.Rows.Count > 3000 And dtPresupuestoVenta.Rows.Count = 0 Then
                        MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                        Me.TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If

            If CONTROLLIMITE = 1 And RadioButton2.Checked Then
                If CDec(TxtMoneda39.Text) < 0 Then
                    If UsuNivel = 1 Then
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta Salón") = MsgBoxResult.No Then
                            cmdGrabar.Focus()
                            Exit Sub
                        End If
                    Else
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "No Puede Continuar...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.Ok Then
                            Nuevo()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            If RadioButton1.Checked = True Then
                detCobranza.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            Else
                If detCobranza.Rows.Count = 0 Then
                    VerificaContadoCredito()
                End If
            End If


            'FACTURA AL CONTADO
            Dim FormaPago As Int32
            If RadioButton1.Checked = True Then
                FormaPago = 0
                If dtFormaPago.Rows.Count = 0 Then
                    cmdCobro.Focus()
                    Mensaje("Ingrese una forma de Cobro", WinPopup1)
                    Exit Sub
                End If
            Else
                FormaPago = 1
                dtFormaPago.Rows.Clear()
                If TextBox2.Tag = CLIENTESGENERALES Then
                    Mensaje("No puede hacer una venta crédito al Cliente Salón", WinPopup1)
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                    TextBox2.Focus()
                    Exit Sub
                End If
            End If
            Dim PuntoExpe As String
            Dim CodSucur2 As Integer
            If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then
                PuntoExpe = PuntoExpedicion2
                CodSucur2 = 7
            Else
                PuntoExpe = PuntoExpedicion
                CodSucur2 = 7
            End If

            If funcion.Descripcion_Tabla("CODTICKET", "VENTAS", "CODTICKET", CodTicket, EmpCodigo) > 0 Then
                Dim NuMTickeVenta As String = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", CodTicket, EmpCodigo)
                Mensaje("Este ticket Nro: " & NuMTickeVenta & " ya fue ingresado. Verifique!!!", WinPopup1)
            Else
                If RadioButton1.Checked = True And TxtMoneda25.Text < Convert.ToDouble(CDec(TxtMoneda12.Text)) Then
                    Mensaje("El total cobrado no puede ser menor al total de la factura. Verifique!", WinPopup1)
                Else
                    Dim IVACIUsado As Int32
                    If CIUsa_chk = True Then
                        IVACIUsado = 1
                    Else
                        IVACIUsado = 0
                    End If
                    Dim mensajeRespuesta As String = ""

                    If Me.cmdGrabar.Text = "&Grabar" Then

                        Dim CodDescuento As Object = Nothing

                        If TextBox6.Text.Trim = "GS" Then ' Si la factura es en guaranies
                            revertirDescuentoSedeco()

                            CodDescuento = sentVentas.AgregarDescuentoSedeco(CDec(TxtMoneda12.Text.Trim), Me.detVentas, Name, EmpCodigo)
                            MakeTotales()

                            If RadioButton1.Checked = True And TxtMoneda25.Text < Convert.ToDouble(CDec(TxtMoneda12.Text)) Then
                                Mensaje("El total cobrado no puede ser menor al total de la factura. Verifique!", WinPopup1)
                                Exit Sub

                            End If

                            ReCalcularVuelto()

                        End If

                        ParametrosContables()

                        TextBox1.Text = sentVentas.Insertar(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Me.Sucursal, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox4.Text,
                                                         CDate(Fecha1.FechaCadena), Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda7.TxtMonedaBase,
                                                     TxtMoneda8.Tag, TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase,
                                                     Me.TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, TextBox11.Text, detVentas, detCobranza, FormaPago, TextBox18.Text, IpMaquina, dtPresupuestoVenta, dtEnvase, 1, PuntoExpe, CodSucursalTimbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, IVACIUsado, mensajeRespuesta, dtFormaPago, dtTarjeta, dtCheque, dtNotaCredito, dtRetencion, TxtMoneda27.TxtMonedaBase, NumCaja, CodSucur2, CodTicket, "0", dtTDJRegalo)

                        If TextBox1.Text = "0" Then
                            Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                            If CodDescuento IsNot Nothing Then
                                sentVentas.revertirDescuentoSedeco(CodDescuento, canDecimales, Me.detVentas, Me.Name, EmpCodigo)
                                MakeTotales()

                                If RadioButton1.Checked = True And TxtMoneda25.Text < Convert.ToDouble(CDec(TxtMoneda12.Text)) Then
                                    Mensaje("El total cobrado no puede ser menor al total de la factura. Verifique!", WinPopup1)
                                    Exit Sub

                                End If

                                ReCalcularVuelto()
                            End If
                            If mensajeRespuesta <> "" Then
                                MsgBox(mensajeRespuesta, MsgBoxStyle.Information)
                            End If
                            Exit Sub
                        Else
                            Mensaje("Registro grabado correctamente", WinPopup1)
                        End If


                        '******************************************************
                        '------------------Datos de la Caja Registradora ----------------
                        '******************************************************
                        Dim CodCaja As Long
                        CodCaja = CLng(funcion.consultaEscalar(" SELECT " & vbCrLf & _
                                                              " ISNULL(CODPOS,0) " & vbCrLf & _
                                                              " FROM CAJA " & vbCrLf & _
                                                              " WHERE NUMCAJA = " & NumCaja & " "))

                        If CodCaja > 0 Then
                            Dim InsertarTarjeta As Object
                            InsertarTarjeta = funcion.consultaEscalar(" EXEC DBO.SP_INSERTAR_COBROTARJETAS_PruebaLog " & UsuCodigo & ", " & EmpCodigo & ", " & vbCrLf & _
                                                                       "                                              " & TextBox1.Text & ", " & TextBox17.Tag & "  ")
                        End If

                        'Facturacion electronica
                        Try
                            Dim elec As Short = funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
                            If elec = 1 Then 'verifica si el punto de exp. esta configurado como electronico
                                FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                                FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)

                                Dim kude As String

                                kude = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                                If FacturacionElectronicaServices.ProcesarLotePorFactura(CLng(TextBox1.Text), kude, EmpCodigo, 2).Result = False Then

                                    HabilitarBotones()
                                    btn_ReenvioVenta.Focus()
                                    DecimalMoneda()

                                    Dim VerificarConfiguracionNVR As Integer = funcion.ExecuteScalar("SELECT COUNT(*) FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & IpMaquina & "' ")

                                    If VerificarConfiguracionNVR > 0 Then

                                        Dim cobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)

                                        Dim ipDvr As String = funcion.ExecuteScalar("SELECT IP_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & IpMaquina & "'")
                                        Dim puertoDvr As Integer = funcion.ExecuteScalar("SELECT PUERTO_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & IpMaquina & "'")

                                        If RadioButton2.Checked Then
                                            informe.ComprobanteImpTkt_ELECTRONICOMCREDITO_NVR(nomImpresora, Val(TextBox1.Text), SucCodigo, cobrador, canDecimales, EmpCodigo, UsuCodigo, Me.TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, diferencia, NumeroCaja, ipDvr, puertoDvr, IpMaquina, TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim)
                                        Else
                                            informe.ComprobanteImpTkt_ELECTRONICOCONTADO_NVR(nomImpresora, Val(TextBox1.Text), SucCodigo, cobrador, canDecimales, EmpCodigo, UsuCodigo, Me.TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, NumeroCaja, ipDvr, puertoDvr, IpMaquina, TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim)
                                        End If

                                    End If

                                    Exit Sub
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                    End If

                    HabilitarBotones()

                    Me.cmdNuevo.Focus()
                    CargarDatos = True
                    TextBox6.ReadOnly = False
                    TxtMoneda1.ReadOnly = False
                    TextBox2.ReadOnly = False
                    If Me.cmdGrabar.Text = "&Grabar Mod." Then Me.cmdGrabar.Text = "&Grabar" Else AsignarDataBindsBuscar(Me.TextBox1.Text)


                    Imprimir(False)

                    Nuevo()

                End If
            End If


        End If

    End Sub

End Class
End Namespace
