Namespace Stock
Partial Public Class CompraPorRubro
    Inherits System.Windows.Forms.Form

    Private Function GuardarCompraPorRubro() As Boolean

        Try

            Me._codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select ISNULL(MAX(CODCOMPRA), 0) +1 from compras "))

            Dim tipoIvaCompra As String
            If Me.rdbExentas.Checked = True Then
                tipoIvaCompra = "0"
            ElseIf Me.rdbDesglozado.Checked = True Then
                tipoIvaCompra = "1"
            ElseIf Me.rdbIncluido.Checked = True Then
                tipoIvaCompra = "2"
            End If

            Dim totalExenta As Integer = CInt(Val(Me.txtEfeExenta.Text.Replace(".", "")) + Val(Me.txtCheExenta.Text.Replace(".", "")))
            Dim totalGravada As Integer = CInt(Val(Me.txtEfeGravada5.Text.Replace(".", "")) + Val(Me.txtEfeGravada10.Text.Replace(".", "")) +
                                          Val(Me.txtCheGravada5.Text.Replace(".", "")) + Val(Me.txtCheGravada10.Text.Replace(".", "")))
            Dim totalIva As Integer = CInt(Val(Me.txtEfeIVA5.Text.Replace(".", "")) + Val(Me.txtEfeIVA10.Text.Replace(".", "")) +
                                          Val(Me.txtCheIVA5.Text.Replace(".", "")) + Val(Me.txtCheIVA10.Text.Replace(".", "")))

            If tipoIvaCompra = "2" Then
                totalGravada = totalGravada - totalIva
            End If

            Dim TotalCompra As Integer = totalExenta + totalGravada + totalIva
            Dim Cotizacion As Integer = Convert.ToInt32(funcion.ConsultarDatoRapido("select top(1) cast(FACTORVENTA as numeric) from cotizacion where CODMONEDA = 2 order by FECGRA desc "))


            Dim consulta As String = ""
            consulta = " insert into compras(CODCOMPRA, CODPROVEEDOR, NROTIMBRADO, " & _
                  "CODCOMPROBANTE, NUMCOMPRA, FECHACOMPRA, " & _
                  "CODTIPOGASTODET, CODCIUDAD, TIPOIMPUESTO, TOTALEXENTA, " & _
                  "TOTALGRAVADA, TOTALIVA, TOTALCOMPRA, TOTALDESCUENTO, " & _
                  "FECGRA, codmoneda, codsucursal, codusuario, " & _
                  "codempresa, numresponsable, res_codempresa, cotizacion1, " & _
                  "cotizacion2, modalidadpago, codcentro, baseimponible, importacion) " & _
                  " values(@a, @b, '@c', @d, '@e', '@f', @g, @i, @j, @k, @l, @m, @n, 0, GETDATE(), 1, " & SucCodigo & ", " & UsuCodigo & ", " & EmpCodigo & ", 1, 1, 1, @o, 0, 1, 0, 0 ) "

            consulta = consulta.Replace("@a", Me._codcompra). _
                          Replace("@b", Me.txtNumProveedor.Tag). _
                          Replace("@c", Me.txtTimbradoProveedor.Text.Replace("'", "''")). _
                          Replace("@d", Me.txtNumComprobante.Tag). _
                          Replace("@e", Me.txtNroComprobante.Text.Replace("-", "").Replace("'", "''")). _
                          Replace("@f", Me.Fecha1.Text.Replace("'", "''")). _
                          Replace("@g", Me.txtNumRubro.Tag). _
                          Replace("@i", Me.txtNumZona.Tag). _
                          Replace("@j", tipoIvaCompra). _
                          Replace("@k", totalExenta). _
                          Replace("@l", totalGravada). _
                          Replace("@m", totalIva). _
                          Replace("@n", TotalCompra). _
                          Replace("@o", Cotizacion)

            If funcion.EjecutarConsultaRapida(consulta) > 0 Then

                Dim inserto As Boolean = False
                Dim codpago As Integer = Convert.ToInt32(funcion.ConsultarDatoRapido("SELECT ISNULL(MAX(CODPAGO), 0) + 1 FROM COMPRASFORMAPAGO"))

                Dim consultaPago As String = "insert into COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, CODMONEDA, " & _
                                             "COTIZACION1, COTIZACION2, IMPORTE, CODEGRESO) " & _
                                             "values (@p, " & Me._codcompra & ", @a, 1, 1, @b, @c, NULL) "

                Dim pagoEfe As Integer = CInt(Val(Me.txtEfeExenta.Text.Replace(".", "")) + Val(Me.txtEfeGravada5.Text.Replace(".", "")) +
                                              Val(Me.txtEfeGravada10.Text.Replace(".", "")))
                Dim pagoChe As Integer = CInt(Val(Me.txtCheExenta.Text.Replace(".", "")) + Val(Me.txtCheGravada5.Text.Replace(".", "")) +
                                              Val(Me.txtCheGravada10.Text.Replace(".", "")))

                If Me.rdbAmbos.Checked = True Then

                    Dim consultaEfe As String = consultaPago
                    consultaEfe = consultaEfe.Replace("@a", "1"). _
                                              Replace("@b", Cotizacion). _
                                              Replace("@c", pagoEfe). _
                                              Replace("@p", codpago)

                    If funcion.EjecutarConsultaRapida(consultaEfe) = 0 Then
                        Mensaje("No se pudo insertar la forma de pago EFECTIVO!", Nothing)
                        Return False
                    End If

                    codpago = Convert.ToInt32(funcion.ConsultarDatoRapido("SELECT ISNULL(MAX(CODPAGO), 0) + 1 FROM COMPRASFORMAPAGO"))
                    inserto = True
                    Dim consultaChe As String = consultaPago
                    consultaChe = consultaChe.Replace("@a", "2"). _
                                              Replace("@b", Cotizacion). _
                                              Replace("@c", pagoChe). _
                                              Replace("@p", codpago)

                    If funcion.EjecutarConsultaRapida(consultaChe) = 0 Then
                        Mensaje("No se pudo insertar la forma de pago CHEQUE!", Nothing)
                        Return False
                    End If

                ElseIf Me.rdbEfectivo.Checked = True Then

                    Dim consultaEfe As String = consultaPago
                    consultaEfe = consultaEfe.Replace("@a", "1"). _
                                              Replace("@b", Cotizacion). _
                                              Replace("@c", pagoEfe). _
                                              Replace("@p", codpago)

                    If funcion.EjecutarConsultaRapida(consultaEfe) = 0 Then
                        Mensaje("No se pudo insertar la forma de pago EFECTIVO!", Nothing)
                        Return False
                    End If

                ElseIf Me.rdbCheques.Checked = True Then
                    inserto = True
                    Dim consultaChe As String = consultaPago
                    consultaChe = consultaChe.Replace("@a", "2"). _
                                              Replace("@b", Cotizacion). _
                                              Replace("@c", pagoChe). _
                                              Replace("@p", codpago)

                    If funcion.EjecutarConsultaRapida(consultaChe) = 0 Then
                        Mensaje("No se pudo insertar la forma de pago CHEQUE!", Nothing)
                        Return False
                    End If

                End If

                If inserto = True Then

                    Dim codcuentaBancaria As String = funcion.ConsultarDatoRapido("SELECT TOP(1) ISNULL(RTRIM(NUMCUENTA), '') FROM CUENTABANCARIA WHERE CODBANCO = " & Me.txtNumBanco.Tag)
                    Dim coddebito As Integer = Convert.ToInt32(funcion.ConsultarDatoRapido("select isnull(MAX(coddebito), 0)+1 from debitos"))
                    Dim consultaCheque As String = "insert into DEBITOS(CODDEBITO, CODBANCO, " & _
                                 "NOMBREBENE, NUMBOLETA, FECHA, IMPORTE, " & _
                                 "FECGRA, codusuario, codempresa, numcuenta, " & _
                                 "codtipodebito, cotizacion1, cotizacion2, codtipocheque, " & _
                                 "anulado, debitado, FECHAVENCIMIENTO, NUMCEDULA, " & _
                                 "NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO) values(@a, @b, " & _
                                 "'@c', '@d', '@e', @f, getdate(), " & UsuCodigo & ", " & EmpCodigo & ", '@g', 1, 1, 1, 1, 1, 1, '@h', '', '', '', '', '' ) "

                    consultaCheque = consultaCheque.Replace("@a", CStr(coddebito)).Replace("@b", CStr(Me.txtNumBanco.Tag)). _
                        Replace("@c", Me.txtDesproveedor.Text.Replace("'", "''")).Replace("@d", Me.txtNroCheque.Text.Replace("'", "''")). _
                        Replace("@e", Me.Fecha1.Text.Replace("'", "''")).Replace("@f", pagoChe).Replace("@g", codcuentaBancaria.Replace("'", "''")).Replace("@h", Me.Fecha1.Text.Replace("'", "''"))

                    If funcion.EjecutarConsultaRapida(consultaCheque) = 0 Then
                        Mensaje("No se pudo insertar el registro del CHEQUE!", Nothing)
                        Return False
                    End If

                    Dim consultaChequeEmitido As String = "INSERT INTO COMPRASCHEQUESEMITIDOS(CODPAGO, CODCOMPRA, CODDEBITO, CODMONEDA, " & _
                                                          "COTIZACION1, COTIZACION2, IMPORTE) VALUES(" & codpago & ", @c, @d, 1, 1, 1, @i) "

                    consultaChequeEmitido = consultaChequeEmitido.Replace("@c", Me._codcompra). _
                                                                  Replace("@d", CStr(coddebito)). _
                                                                  Replace("@i", pagoChe)

                    If funcion.EjecutarConsultaRapida(consultaChequeEmitido) = 0 Then
                        Mensaje("No se pudo insertar el registro del CHEQUE!", Nothing)
                        Return False
                    End If

                End If

                Dim consultaDetalle As String = "insert into comprasdetalle(CODCOMPRA, CODPRODUCTO, CANTIDADCOMPRA, IVA, " & _
                                     "FECGRA, ACTUALIZARSTOCK, lineanumero, fechavcto, COSTOUNITARIO, COSTOPROMEDIO, " & _
                                     "COSTOBRUTO, COSTOPROMEDIOMAESTRO, PRECIOMAY, PRECIOMIN) " & _
                                     "values(" & Me._codcompra & ", @p, 1, @i, getdate(), 0, 0, '01/01/1999', @c, @c, @c, @c, 0, 0) "

                If Val(Me.txtEfeExenta.Text.Replace(".", "")) > 0 Then

                    Dim consultaExenta As String = consultaDetalle
                    consultaExenta = consultaExenta.Replace("@p", 39). _
                                                   Replace("@i", "0"). _
                                                   Replace("@c", Val(Me.txtEfeExenta.Text.Replace(".", "")))

                    If funcion.EjecutarConsultaRapida(consultaExenta) = 0 Then
                        Mensaje("No se pudo insertar el importe exento!", Nothing)
                        Return False
                    End If

                End If

                If Val(Me.txtEfeGravada5.Text.Replace(".", "")) > 0 Then

                    Dim consultaGravada5 As String = consultaDetalle

                    If tipoIvaCompra = "2" Then

                        consultaGravada5 = consultaGravada5.Replace("@p", 40). _
                                                            Replace("@i", "5"). _
                                                            Replace("@c", Val(Me.txtEfeGravada5.Text.Replace(".", "")) - Val(Me.txtEfeIVA5.Text.Replace(".", "")))
                    Else

                        consultaGravada5 = consultaGravada5.Replace("@p", 40). _
                                                            Replace("@i", "5"). _
                                                            Replace("@c", Val(Me.txtEfeGravada5.Text.Replace(".", "")))

                    End If

                    If funcion.EjecutarConsultaRapida(consultaGravada5) = 0 Then
                        Mensaje("No se pudo insertar el importe GRAVADO 5!", Nothing)
                        Return False
                    End If

                End If


                If Val(Me.txtEfeGravada10.Text.Replace(".", "")) > 0 Then

                    Dim consultaGravada10 As String = consultaDetalle

                    If tipoIvaCompra = "2" Then

                        consultaGravada10 = consultaGravada10.Replace("@p", 41). _
                                                              Replace("@i", "10"). _
                                                              Replace("@c", Me.txtEfeGravada10.Text.Replace(".", "") - Val(Me.txtEfeIVA10.Text.Replace(".", "")))

                    Else

                        consultaGravada10 = consultaGravada10.Replace("@p", 41). _
                                                              Replace("@i", "10"). _
                                                              Replace("@c", Val(Me.txtEfeGravada10.Text.Replace(".", "")))

                    End If

                    If funcion.EjecutarConsultaRapida(consultaGravada10) = 0 Then
                        Mensaje("No se pudo insertar el importe GRAVADO 10!", Nothing)
                        Return False
                    End If

                End If

                If Val(Me.txtCheExenta.Text.Replace(".", "")) > 0 Then

                    Dim consultaExenta As String = consultaDetalle
                    consultaExenta = consultaExenta.Replace("@p", 42). _
                                                    Replace("@i", "0"). _
                                                    Replace("@c", Val(Me.txtCheExenta.Text.Replace(".", "")))

                    If funcion.EjecutarConsultaRapida(consultaExenta) = 0 Then
                        Mensaje("No se pudo insertar el importe exento!", Nothing)
                        Return False
                    End If

                End If

                If Val(Me.txtCheGravada5.Text.Replace(".", "")) > 0 Then

                    Dim consultaGravada5 As String = consultaDetalle

                    If tipoIvaCompra = "2" Then

                        consultaGravada5 = consultaGravada5.Replace("@p", 43). _
                                                            Replace("@i", "5"). _
                                                            Replace("@c", Me.txtCheGravada5.Text.Replace(".", "") - Val(Me.txtCheIVA5.Text.Replace(".", "")))

                    Else

                        consultaGravada5 = consultaGravada5.Replace("@p", 43). _
                                                            Replace("@i", "5"). _
                                                            Replace("@c", Val(Me.txtCheGravada5.Text.Replace(".", "")))

                    End If

                    If funcion.EjecutarConsultaRapida(consultaGravada5) = 0 Then
                        Mensaje("No se pudo insertar el importe GRAVADO 5!", Nothing)
                        Return False
                    End If

                End If

                If Val(Me.txtCheGravada10.Text.Replace(".", "")) > 0 Then

                    Dim consultaGravada10 As String = consultaDetalle

                    If tipoIvaCompra = "2" Then

                        consultaGravada10 = consultaGravada10.Replace("@p", 44). _
                                                              Replace("@i", "10"). _
                                                              Replace("@c", Me.txtCheGravada10.Text.Replace(".", "") - Val(Me.txtCheIVA10.Text.Replace(".", "")))

                    Else

                        consultaGravada10 = consultaGravada10.Replace("@p", 44). _
                                                              Replace("@i", "10"). _
                                                              Replace("@c", Val(Me.txtCheGravada10.Text.Replace(".", "")))

                    End If

                    If funcion.EjecutarConsultaRapida(consultaGravada10) = 0 Then
                        Mensaje("No se pudo insertar el importe GRAVADO 10!", Nothing)
                        Return False
                    End If

                End If

            Else
                Mensaje("No se pudo guardar la compra!", Nothing)
                Return False
            End If

        Catch ex As Exception

            Mensaje("No se pudo guardar la compra!", Nothing)
            Return False

        End Try

        Return True

    End Function

    Private Sub TraerDatosDeCompra(ByVal codcompra As String)

        Me.txtNumProveedor.Text = funcion.ConsultarDatoRapido("select rtrim(p.numproveedor) from COMPRAS c join PROVEEDOR p on p.codproveedor = c.codproveedor where c.CODCOMPRA = " & Me._codcompra & " ")
        Me.txtNumProveedor_Validated(Nothing, Nothing)

        Me.txtNumComprobante.Text = funcion.ConsultarDatoRapido("select rtrim(p.numtipocompro) from COMPRAS c join TIPOCOMPROBANTE p on p.codcomprobante = c.codcomprobante where c.CODCOMPRA = " & Me._codcompra & " ")
        Me.txtNumComprobante_Validated(Nothing, Nothing)

        Me.Fecha1.Text = funcion.ConsultarDatoRapido("select fechacompra from COMPRAS where CODCOMPRA = " & Me._codcompra & " ")

        Me.txtNumRubro.Text = funcion.ConsultarDatoRapido("select rtrim(p.NUMTIPOGASTODET) from COMPRAS c join TIPOGASTODET p on p.codTIPOGASTODET = c.CODTIPOGASTODET where c.CODCOMPRA = " & Me._codcompra & " ")
        Me.txtNumRubro_Validated(Nothing, Nothing)

        Me.txtNumZona.Text = funcion.ConsultarDatoRapido("select rtrim(p.numciudad) from COMPRAS c join CIUDAD p on p.codCIUDAD = c.codCIUDAD where c.CODCOMPRA = " & Me._codcompra & " ")
        Me.txtNumZona_Validated(Nothing, Nothing)

        Dim tipoIvaCompra As String = funcion.ConsultarDatoRapido("select tipoimpuesto from COMPRAS where CODCOMPRA = " & Me._codcompra & " ")

        Select Case tipoIvaCompra

            Case "0"

                Me.rdbExentas.Checked = True

            Case "1"

                Me.rdbDesglozado.Checked = True

            Case "2"

                Me.rdbIncluido.Checked = True

        End Select

        Dim cuentaFP As String = funcion.ConsultarDatoRapido("select count(codtipopago) from COMPRASFORMAPAGO where CODCOMPRA = " & Me._codcompra & " ")

        If cuentaFP = "2" Then

            Me.rdbAmbos.Checked = True

        Else

            Dim codTipoPago As String = funcion.ConsultarDatoRapido("select codtipopago from COMPRASFORMAPAGO where CODCOMPRA = " & Me._codcompra & " ")

            If codTipoPago = "1" Then

                Me.rdbEfectivo.Checked = True

            ElseIf codTipoPago = "2" Then

                Me.rdbCheques.Checked = True

            End If

        End If

        If Me.pEfectivo.Visible = True Then
            Me.txtEfeExenta.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & Me._codcompra & " AND CD.CODPRODUCTO = 39")).ToString)
            Me.txtEfeGravada5.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & Me._codcompra & " AND CD.CODPRODUCTO = 40")).ToString)
            Me.txtEfeGravada10.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & Me._codcompra & " AND CD.CODPRODUCTO = 41")).ToString)

            If tipoIvaCompra = "2" Then
                Me.txtEfeGravada5.Text = Math.Round(CDbl(Me.txtEfeGravada5.Text) * 1.05, 0)
                Me.txtEfeGravada10.Text = Math.Round(CDbl(Me.txtEfeGravada10.Text) * 1.1, 0)
            End If

            Me.txtEfeGravada5_Validated(Nothing, Nothing)
            Me.txtEfeGravada10_Validated(Nothing, Nothing)
        End If

        If Me.pCheque.Visible = True Then
            Me.txtNroCheque.Text = funcion.ConsultarDatoRapido("SELECT ISNULL(RTRIM(NUMBOLETA), '') FROM DEBITOS D " & _
                                                               " JOIN COMPRASCHEQUESEMITIDOS C ON C.CODDEBITO = D.CODDEBITO " & _
                                                               " WHERE C.CODCOMPRA = " & Me._codcompra)
            Me.txtNumBanco.Text = funcion.ConsultarDatoRapido("SELECT ISNULL(RTRIM(B.NUMBANCO), '') FROM DEBITOS D " & _
                                                              " JOIN COMPRASCHEQUESEMITIDOS C ON C.CODDEBITO = D.CODDEBITO " & _
                                                              " JOIN BANCO B ON B.CODBANCO = D.CODBANCO" & _
                                                              " WHERE C.CODCOMPRA = " & Me._codcompra)
            Me.txtCheExenta.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & Me._codcompra & " AND CD.CODPRODUCTO = 42")).ToString)
            Me.txtCheGravada5.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & Me._codcompra & " AND CD.CODPRODUCTO = 43")).ToString)
            Me.txtCheGravada10.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & Me._codcompra & " AND CD.CODPRODUCTO = 44")).ToString)

            If tipoIvaCompra = "2" Then
                Me.txtCheGravada5.Text = Math.Round(CDbl(Me.txtCheGravada5.Text) * 1.05, 0)
                Me.txtCheGravada10.Text = Math.Round(CDbl(Me.txtCheGravada10.Text) * 1.1, 0)
            End If


            Me.txtNumBanco_Validated(Nothing, Nothing)
            Me.txtCheGravada5_Validated(Nothing, Nothing)
            Me.txtCheGravada10_Validated(Nothing, Nothing)

        End If

    End Sub

    Private Sub txtNumBanco_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumBanco.KeyPress
        Dim bKey As Short = Asc(e.KeyChar)
        If bKey = System.Windows.Forms.Keys.Enter Or bKey = 42 Then

            If Me.txtNumBanco.Text.Trim = "0" Or Me.txtNumBanco.Text.Trim = "" Then
                Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    Me.txtNumBanco.Tag = Campo_clave_tablas.Trim
                    Me.txtNumBanco.Text = Campo_numero_tablas.Trim
                    Me.lblDesBanco.Text = Campo_descripcion_tablas.Trim
                End If

                e.Handled = True
            Else

                If Me.txtCheExenta.Visible = True Then
                    Me.txtCheExenta.Focus()
                Else
                    Me.txtCheGravada5.Focus()
                End If
            End If

        End If
        If bKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumBanco_Validated(sender As Object, e As System.EventArgs) Handles txtNumBanco.Validated
        If Not Me.txtNumBanco.Text.Trim = "" Then

            Me.txtNumBanco.Tag = funcion.ConsultarDatoRapido("select CODBANCO from BANCO where NUMBANCO = '" & Me.txtNumBanco.Text.Replace("'", "''") & "' ")
            Me.lblDesBanco.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(DESBANCO), '') from BANCO where NUMBANCO = '" & Me.txtNumBanco.Text.Replace("'", "''") & "' ")

        End If
    End Sub

End Class
End Namespace
