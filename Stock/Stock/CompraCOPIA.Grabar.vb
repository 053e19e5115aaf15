Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form


#Region "Accion del Boton Grabar"
    Private Sub Grabar()
        Dim sender As Object = Nothing
        Dim e As EventArgs = Nothing
        If Not IsDate(Fecha1.Text) Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "AUC" Then
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
            If Not validez = "0" Then
                FechaValidez = CDate(validez)
                hoy = CDate(Fecha1.Text)
                If FechaValidez < hoy Then
                    Mensaje("El timbrado del comprobante ya vencio", WinPopup1)
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("El comprobante no tiene fecha de validez", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHAVAL = CDate(Fecha1.Text)
            If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                Fecha1.Text = Now.ToShortDateString()
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            Exit Sub
        End If

        If TextBox8.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox8.Focus()
        ElseIf TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Proveedor", WinPopup1)
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número de Comprobante", WinPopup1)
            TextBox4.Focus()
        ElseIf Len(TextBox4.Text.Trim) < 13 And TextBox3.Text.Trim <> "EX" Then
            Mensaje("Cantidad de Digitos del Nro de Factura debe ser igual a 13..", WinPopup1)
            TextBox4.Focus()
        ElseIf Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotización", WinPopup1)
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
        ElseIf TextBox7.Text = "" Then
            Mensaje("Ingrese un Responsable", WinPopup1)
            TextBox7.Focus()
        Else
            Dim terminos As Integer
            If RadioButton1.Checked = True Then
                terminos = 0
                If detFormaPago.Rows.Count = 0 Then
                    Mensajes("Debe indicar la forma de pago antes de grabar")
                    Call cmdFormaPago_Click(sender, e)
                    Exit Sub
                Else
                    If Not TotalFormaPago() Then
                        Mensaje("El total de Forma de Pago ingresado no coincide con el total de la Factura", WinPopup1)
                        cmdFormaPago.Focus()
                        Exit Sub
                    End If
                End If
            Else
                terminos = 1
                detFormaPago.Rows.Clear()
                dtTarjeta.Rows.Clear()
                dtNotaCredito.Rows.Clear()
                dtCheque.Rows.Clear()
                dtRetencion.Rows.Clear()
                If detPaganza.Rows.Count = 0 Then
                    Mensajes("Debe indicar la cantidad de cuotas antes de grabar")
                    Exit Sub
                Else
                    Call MakeTotalesCobranza2()
                    Dim mMonto1, mMonto2 As Decimal
                    mMonto1 = CDec(TxtMoneda14.Text)
                    mMonto2 = CDec(TxtMoneda12.Text)
                    If mMonto1 <> mMonto2 Then
                        Mensajes("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                        RadioButton2.Focus()
                        Exit Sub
                    End If
                End If
            End If
            If detCompra.Rows.Count = 0 Then
                Mensaje("El comprobante número " & TextBox4.Text.Trim & " no contiene lineas de Detalle ", WinPopup1)
                TextBox9.Focus()
            Else
                Dim i As Long
                For i = 0 To detCompra.Rows.Count - 1
                    If ((detCompra.Rows(i)("CodLinea") = CodLinea) And (detCompra.Rows(i)("CodProducto") <> CARGAEXPRES)) Then
                        detTarjeta.DefaultView.RowFilter = "CodProducto = " & detCompra.Rows(i)("CodProducto")
                        If detTarjeta.DefaultView.Count = 0 Then
                            Mensaje("El Producto " & detCompra.Rows(i)("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY generado..", WinPopup1)
                            detTarjeta.DefaultView.RowFilter = ""
                            dgDetalle.Select(i)
                            Exit Sub
                        Else
                            detTarjeta.DefaultView.RowFilter = ""
                        End If
                    End If
                Next
                For i = 0 To detCompra.Rows.Count - 1
                    If detCompra.Rows(i)("CodLinea") = CodLineaDsn Then
                        detDsn.DefaultView.RowFilter = "CodProducto = " & detCompra.Rows(i)("CodProducto")
                        If detDsn.DefaultView.Count = 0 Then
                            Mensaje("El Producto " & detCompra.Rows(i)("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN generado..", WinPopup1)
                            detDsn.DefaultView.RowFilter = ""
                            dgDetalle.Select(i)
                            Exit Sub
                        Else
                            detDsn.DefaultView.RowFilter = ""
                        End If
                    End If
                Next
                For i = 0 To detCompra.Rows.Count - 1
                    If detCompra.Rows(i)("CodLinea") = CodLineaSimCard Then
                        detSimcard.DefaultView.RowFilter = "CodProducto = " & detCompra.Rows(i)("CodProducto")
                        If detSimcard.DefaultView.Count = 0 Then
                            Mensaje("El Producto " & detCompra.Rows(i)("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números", WinPopup1)
                            dgDetalle.Select(i)
                            detSimcard.DefaultView.RowFilter = ""
                            Exit Sub
                        Else
                            detSimcard.DefaultView.RowFilter = ""
                        End If
                    End If
                Next
                Dim contadorSimcard As Decimal
                Dim contadorTarjeta As Decimal
                contadorTarjeta = 0
                For i = 0 To detCompra.Rows.Count - 1
                    contadorTarjeta = 0
                    If detCompra.Rows(i)("CodLinea") = CodLinea And detCompra.Rows(i)("CodProducto") <> CARGAEXPRES Then
                        Dim j As Long
                        For j = 0 To detTarjeta.Rows.Count - 1
                            If detTarjeta.Rows(j)("CodProducto") = detCompra.Rows(i)("CodProducto") Then
                                contadorTarjeta = contadorTarjeta + detTarjeta.Rows(j)("Cantidad")
                            End If
                        Next
                        If IsDBNull(contadorTarjeta) Then
                            contadorTarjeta = 0
                        End If
                        If contadorTarjeta <> detCompra.Rows(i)("Cantidad") Then
                            Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Compra...", WinPopup1)
                            dgDetalle.Select(i)
                            Exit Sub
                        End If
                    End If
                Next
                For i = 0 To detCompra.Rows.Count - 1
                    contadorSimcard = 0
                    If detCompra.Rows(i)("CodLinea") = CodLineaDsn Then
                        detDsn.DefaultView.RowFilter = " CodProducto = " & detCompra.Rows(i)("CodProducto")
                        If Not (detDsn.DefaultView.Count = detCompra.Rows(i)("Cantidad")) Then
                            Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Compra...", WinPopup1)
                            dgDetalle.Select(i)
                            detDsn.DefaultView.RowFilter = ""
                            Exit Sub
                        End If
                        detDsn.DefaultView.RowFilter = ""
                    End If
                Next
                For i = 0 To detCompra.Rows.Count - 1
                    contadorSimcard = 0
                    If detCompra.Rows(i)("CodLinea") = CodLineaSimCard Then
                        detSimcard.DefaultView.RowFilter = " CodProducto = " & detCompra.Rows(i)("CodProducto")
                        If Not (detSimcard.DefaultView.Count = detCompra.Rows(i)("Cantidad")) Then
                            Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Compra...", WinPopup1)
                            dgDetalle.Select(i)
                            detSimcard.DefaultView.RowFilter = ""
                            Exit Sub
                        End If
                        detSimcard.DefaultView.RowFilter = ""
                    End If
                Next
                For i = 0 To detFormaPago.Rows.Count - 1
                    If detFormaPago.Rows(i)("NUMTIPOPAGO") = "EFE" Or detFormaPago.Rows(i)("NUMTIPOPAGO") = "AVxxx" Then
                        If CDate(cmdFormaPago.Tag) = CDate(Now.ToShortDateString) Then
                            If sentCierreCaja.VerificarCierre(detFormaPago.Rows(i)("NUMCAJA"), EmpCodigo, cmdFormaPago.Tag, "=") Then
                                Mensaje("Atención.!!! La Caja " & detFormaPago.Rows(i)("NUMEROCAJA") & " ya está cerrada.!", WinPopup1)
                                If Not UsuNivel = 1 Then
                                    Exit Sub
                                End If
                            End If
                        ElseIf CDate(cmdFormaPago.Tag) > CDate(Now.ToShortDateString) Then
                            Dim codCaja As Long
                            Dim nomCaja As String
                            codCaja = funcion.Validar_Tabla("CODCOBRADOR", "CAJA", "NUMEROCAJA ", detFormaPago.Rows(i)("NUMEROCAJA"), EmpCodigo)
                            nomCaja = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR ", codCaja, EmpCodigo)
                            If Not nomCaja.StartsWith("CAJA CHICA", StringComparison.Ordinal) Then
                                Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!", WinPopup1)
                                Exit Sub
                            End If
                        Else
                            If sentCierreCaja.VerificarCierre(detFormaPago.Rows(i)("NUMCAJA"), EmpCodigo, cmdFormaPago.Tag, "<=") Then
                                If Not UsuNivel = 1 Then
                                    Mensaje("Atención.!!! No puede ingresar movimientos " & ControlChars.NewLine & "porque existe un cierre con fecha mayor a la ingresada", WinPopup1)
                                    Exit Sub
                                Else
                                    Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada", WinPopup1)
                                End If
                            End If
                        End If
                    End If

                Next
                Dim Ck As Boolean = False
                Dim ctrl As String
                Dim C As Long
                If cmdGrabar.Text = "&Grabar" Then
                    ctrl = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)
                    If CDbl(ctrl) = 1 Then
                        C = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " AND NROTIMBRADO = " & Val(TextBox24.Text) & "")
                    Else
                        C = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " ")
                    End If
                    If C Then
                        Mensaje("Comprobante ya Existe", WinPopup1)
                        Exit Sub
                    End If
                End If
                If cmdGrabar.Text = "&Grabar" Then
                    If TextBox23.Text.Trim.Length <> 0 Then


                        TextBox23.Text = funcion.Descripcion_Tabla("NROORDEN", "ORDENPAGO", "NROORDEN = " & Val(TextBox23.Text) & " AND CODEMPRESA = " & EmpCodigo & " AND CODCOMPRA IS NULL ----", "", EmpCodigo)
                        If TextBox23.Text = "0" Then
                            Mensaje("Número Orden Pago no Existe...", WinPopup1)
                            TextBox23.Text = ""
                            TextBox23.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                If dtTipoGasto.Rows.Count = 0 Then
                    Dim res As MsgBoxResult = MsgBox("No se ingreso ningun detalle de gasto." & ControlChars.NewLine & " ¿Desea ingresar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Tipos de Gastos")
                    If res = MsgBoxResult.Yes Then
                        Call cmdCargarGastosCompras_Click(sender, e)
                        Exit Sub
                    End If
                Else
                    If Not TotalTipoGasto() Then
                        Mensaje("El total de Gastos ingresados no coincide con el total de la Factura", WinPopup1)
                        Call cmdCargarGastosCompras_Click(sender, e)
                        Exit Sub
                    End If
                End If
                If CheckBox1.Checked Then
                    TextBox28.Text = "1"
                Else
                    TextBox28.Text = "0"
                End If
                If cmdGrabar.Text = "&Grabar" Then
                    TextBox1.Text = sentCompras.insertarCOPIA(TextBox6.Tag, UsuCodigo, EmpCodigo, CInt(TextBox8.Tag), CLng(TextBox2.Tag), CLng(TextBox3.Tag), TextBox4.Text, timbradoRetencion, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TxtMoneda23.TxtMonedaBase, TextBox7.Text, detCompra, detPaganza, IpMaquina, TextBox11.Tag, TextBox12.Tag, terminos, detOrdenCompra, detGastoCompra, detPorcentajePrecio, candecimales, detTarjeta, detDsn, detSimcard, detFormaPago, dtTarjeta, dtTipoGasto, dtNotaCredito, dtCheque, dtRetencion, Label29.Text.Trim, UsuDescripcion, TxtMoneda30.TxtMonedaBase, TxtMoneda33.TxtMonedaBase, TextBox24.Text.Trim, TextBox26.Text, cmdFormaPago.Tag, SucCodigo, IpMaquina, TextBox3.Text, TextBox27.Text.Trim, TextBox28.Text.Trim, IVA_COMPRAS, IRE_COMPRAS, IRP_RSP_COMPRAS, NOIMPUTA_COMPRAS, TextBox23.Text.Trim)
                    If TextBox1.Text = 0 Then
                        Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                        Exit Sub
                    Else
                        Mensaje("Registro grabado correctamente", WinPopup1)
                        If TextBox3.Text <> "EX" Then
                            ImprimirOrden()
                        End If
                    End If
                Else
                    If Not sentCompras.ModificarFormaPagoCOPIA(Val(TextBox1.Text), TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox8.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TxtMoneda23.TxtMonedaBase, TextBox7.Text, detCompra, detPaganza, IpMaquina, TextBox11.Tag, TextBox12.Tag, terminos, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detFormaPago, dtCheque, dtTarjeta, dtNotaCredito, dtRetencion, CStr(Label29.Text.Trim()), UsuDescripcion, TxtMoneda30.TxtMonedaBase, TxtMoneda33.TxtMonedaBase, candecimales, TextBox24.Text.Trim, cmdFormaPago.Tag, Label19.Text, SucCodigo, IpMaquina, TextBox26.Text.Trim, Ck, detTarjeta, detDsn, detSimcard, dtTipoGasto, TextBox28.Text.Trim, TextBox27.Text.Trim, TextBox23.Text.Trim) Then
                        Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                        Exit Sub
                    Else
                        Mensaje("Registro modificado correctamente", WinPopup1)
                        If TextBox3.Text <> "EX" Then
                            ImprimirOrden()
                        End If
                    End If
                End If
                GroupBox2.Enabled = True
                Call HabilitarBotones()
                Call HabilitarShow()
                Me.cmdNuevo.Focus()
                CargarDatos = True
                Me.cmdGrabar.Text = ""
                actualizaDetalle = False
                actualizaDetalle = True
                Call AsignarDataBindsBuscar(TextBox1.Text)

                If TextBox3.Text <> "EX" Then
                    Call ImprimirComprobante()
                End If

                Call GIROSTIGO()
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
