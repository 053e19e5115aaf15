Namespace Stock
Partial Public Class CompraPorRubro
    Inherits System.Windows.Forms.Form

    Private Function GuardarModificacionCompraPorRubro() As Boolean
        Try
            _codcompra = Convert.ToInt32(funcion.ConsultarDatoRapido("select codcompra from COMPRAS where NUMCOMPRA = '" & txtNroComprobante.Text.Trim.Replace("-", "").Replace("'", "''") & "' "))
            Dim tipoImpuesto As String

            If rdbExentas.Checked = True Then
                tipoImpuesto = "0"
            ElseIf rdbDesglozado.Checked = True Then
                tipoImpuesto = "1"
            ElseIf rdbIncluido.Checked = True Then
                tipoImpuesto = "2"
            End If

            Dim _totalExenta As Integer = Val(txtEfeExenta.Text.Replace(".", "")) + Val(txtCheExenta.Text.Replace(".", ""))
            Dim _totalGravada As Long = Val(txtEfeGravada5.Text.Replace(".", "")) + Val(txtEfeGravada10.Text.Replace(".", "")) + Val(txtCheGravada5.Text.Replace(".", "")) + Val(txtCheGravada10.Text.Replace(".", ""))
            Dim _totalIva As Integer = Val(txtEfeIVA5.Text.Replace(".", "")) + Val(txtEfeIVA10.Text.Replace(".", "")) + Val(txtCheIVA5.Text.Replace(".", "")) + Val(txtCheIVA10.Text.Replace(".", ""))
            If tipoImpuesto = "2" Then 'cuando es incluido ya se suma totalIVA al total gravada, entonces tengo que restarlo.
                _totalGravada = _totalGravada - _totalIva
            End If
            Dim _totalCompra As Long = _totalExenta + _totalGravada + _totalIva

            Dim sql As String = ""
            sql = " update compras set CODPROVEEDOR = @b, NROTIMBRADO = '@c', CODCOMPROBANTE = @d, NUMCOMPRA = '@e', FECHACOMPRA =  '@f', CODTIPOGASTODET =  @g, CODCIUDAD = @i, TIPOIMPUESTO = @j, TOTALEXENTA = @k, TOTALGRAVADA = @l, TOTALIVA = @m, TOTALCOMPRA = @n, FECGRA = getdate() WHERE CODCOMPRA = " & _codcompra

            sql = sql.Replace("@a", _codcompra) _
                    .Replace("@b", txtNumProveedor.Tag) _
                    .Replace("@c", txtTimbradoProveedor.Text.Replace("'", "''")) _
                    .Replace("@d", txtNumComprobante.Tag) _
                    .Replace("@e", txtNroComprobante.Text.Replace("-", "").Replace("'", "''")) _
                    .Replace("@f", Fecha1.Text.Replace("'", "''")) _
                    .Replace("@g", txtNumRubro.Tag) _
                    .Replace("@i", txtNumZona.Tag) _
                    .Replace("@j", tipoImpuesto) _
                    .Replace("@k", _totalExenta) _
                    .Replace("@l", _totalGravada) _
                    .Replace("@m", _totalIva) _
                    .Replace("@n", _totalCompra)
            If funcion.EjecutarConsultaRapida(sql) > 0 Then
                '******************************************************************************************
                '******************************************************************************************
                '****************************************COMIENZA******************************************
                '*****************************************FORMAS DE PAGO***********************************
                '******************************************************************************************
                '******************************************************************************************
                Dim CantidadEfectivo As Integer = Val(funcion.ConsultarDatoRapido("select COUNT(CODPAGO) from comprasformapago where CODTIPOPAGO = 1 AND codcompra = " & _codcompra))
                Dim CantidadCheque As Integer = Val(funcion.ConsultarDatoRapido("select COUNT(CODPAGO) from comprasformapago where CODTIPOPAGO = 2 AND codcompra = " & _codcompra))
                Dim cantidad As Long
                Dim chequeEmitido As Boolean = False
                Dim codpago As Integer = Convert.ToInt32(funcion.ConsultarDatoRapido("SELECT ISNULL(MAX(CODPAGO), 0) + 1 FROM COMPRASFORMAPAGO"))

                Dim insertar As String = "insert into COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, CODMONEDA, COTIZACION1, IMPORTE, CODEGRESO) values (@p, " & _codcompra & ", @a, 1, 1, @c, NULL) "

                Dim modificar As String = "update COMPRASFORMAPAGO set IMPORTE = @c where codcompra = " & _codcompra & " and codtipopago = @a "


                cantidad = Val(txtEfeExenta.Text.Replace(".", "")) + Val(txtEfeGravada5.Text.Replace(".", "")) + Val(txtEfeGravada10.Text.Replace(".", ""))
                Dim importeCheque As Long = Val(txtCheExenta.Text.Replace(".", "")) + Val(txtCheGravada5.Text.Replace(".", "")) + Val(txtCheGravada10.Text.Replace(".", ""))
                If tipoImpuesto <> "2" Then 'cuando no es incluido el IVA no esta sumado en los importes gravados
                    cantidad = cantidad + Val(txtEfeIVA5.Text.Replace(".", "")) + Val(txtEfeIVA10.Text.Replace(".", ""))
                    importeCheque = importeCheque + Val(txtCheIVA5.Text.Replace(".", "")) + Val(txtCheIVA10.Text.Replace(".", ""))
                End If
                'se guarda solo efectivo
                If rdbAmbos.Checked = True Then
                    chequeEmitido = True
                    If CantidadEfectivo = 0 Then
                        Dim _sql = insertar
                        _sql = _sql.Replace("@a", "1").Replace("@c", cantidad).Replace("@p", codpago)
                        If funcion.EjecutarConsultaRapida(_sql) = 0 Then
                            Mensaje("No se pudo insertar la forma de pago EFECTIVO!")
                            Return False
                        End If
                    Else
                        Dim _sql = modificar
                        _sql = _sql.Replace("@a", "1").Replace("@c", cantidad)
                        If funcion.EjecutarConsultaRapida(_sql) = 0 Then
                            Mensaje("No se pudo modificar la forma de pago EFECTIVO!")
                            Return False
                        End If
                    End If
                    codpago = Convert.ToInt32(funcion.ConsultarDatoRapido("SELECT ISNULL(MAX(CODPAGO), 0) + 1 FROM COMPRASFORMAPAGO"))
                    'se guarda solo cheques
                    If CantidadCheque = 0 Then
                        Dim _sql = insertar
                        _sql = _sql.Replace("@a", "2").Replace("@c", importeCheque).Replace("@p", codpago)
                        If funcion.EjecutarConsultaRapida(_sql) = 0 Then
                            Mensaje("No se pudo insertar la forma de pago CHEQUE!")
                            Return False
                        End If
                    Else
                        Dim _sql = modificar
                        _sql = _sql.Replace("@a", "2").Replace("@c", importeCheque)
                        If funcion.EjecutarConsultaRapida(_sql) = 0 Then
                            Mensaje("No se pudo modificar la forma de pago CHEQUE!")
                            Return False
                        End If
                    End If
                ElseIf rdbEfectivo.Checked = True Then
                    'se guarda solo efectivo
                    If CantidadEfectivo = 0 Then
                        Dim _sql = insertar
                        _sql = _sql.Replace("@a", "1").Replace("@c", cantidad).Replace("@p", codpago)
                        If funcion.EjecutarConsultaRapida(_sql) = 0 Then
                            Mensaje("No se pudo insertar la forma de pago EFECTIVO!")
                            Return False
                        End If
                    Else
                        Dim _sql = modificar
                        _sql = _sql.Replace("@a", "1").Replace("@c", cantidad)
                        If funcion.EjecutarConsultaRapida(_sql) = 0 Then
                            Mensaje("No se pudo modificar la forma de pago EFECTIVO!")
                            Return False
                        End If
                    End If
                    'si antes tenia cheque, se deja en cero
                    If CantidadCheque <> 0 Then
                        Dim _sqlChe = modificar
                        _sqlChe = _sqlChe.Replace("@a", "2").Replace("@c", "0")
                        If funcion.EjecutarConsultaRapida(_sqlChe) = 0 Then
                            Mensaje("No se pudo modificar la forma de pago CHEQUE!")
                            Return False
                        End If
                        funcion.Tabla_Parametros("update DEBITOS set IMPORTE = 0, FECGRA = getdate() where CODDEBITO IN (select CODDEBITO from COMPRASCHEQUESEMITIDOS where CODCOMPRA = @codcompra); update COMPRASCHEQUESEMITIDOS set IMPORTE = 0 where codcompra = @codcompra", "@codcompra", _codcompra)
                    End If
                ElseIf rdbCheques.Checked = True Then
                    chequeEmitido = True
                    'se guarda solo cheques
                    If CantidadCheque = 0 Then
                        Dim _sql = insertar
                        _sql = _sql.Replace("@a", "2").Replace("@c", importeCheque).Replace("@p", codpago)
                        If funcion.EjecutarConsultaRapida(_sql) = 0 Then
                            Mensaje("No se pudo insertar la forma de pago CHEQUE!")
                            Return False
                        End If
                    Else
                        Dim _sql = modificar
                        _sql = _sql.Replace("@a", "2").Replace("@c", importeCheque)
                        If funcion.EjecutarConsultaRapida(_sql) = 0 Then
                            Mensaje("No se pudo modificar la forma de pago CHEQUE!")
                            Return False
                        End If
                    End If
                End If
                '******************************************************************************************
                '******************************************************************************************
                '****************************************FINALIZA******************************************
                '*****************************************FORMAS DE PAGO***********************************
                '******************************************************************************************
                '******************************************************************************************

                If chequeEmitido = True Then
                    Dim numcuenta As String = funcion.ConsultarDatoRapido("SELECT TOP(1) ISNULL(RTRIM(NUMCUENTA), '') FROM CUENTABANCARIA WHERE CODBANCO = " & txtNumBanco.Tag)
                    Dim coddebito As Int32 = Convert.ToInt32(funcion.ConsultarDatoRapido("SELECT ISNULL(CODDEBITO, 0) FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & _codcompra))


                    Dim cheque As String = "update DEBITOS set CODBANCO = @b, NOMBREBENE = '@c', NUMBOLETA = '@d', IMPORTE = @f, FECGRA = getdate(), numcuenta = '@g' where CODDEBITO = @a "
                    cheque = cheque.Replace("@a", coddebito) _
                                    .Replace("@b", txtNumBanco.Tag) _
                                    .Replace("@c", txtDesproveedor.Text.Replace("'", "''")) _
                                    .Replace("@d", txtNroCheque.Text.Replace("'", "''")) _
                                    .Replace("@e", Fecha1.Text) _
                                    .Replace("@f", importeCheque) _
                                    .Replace("@g", numcuenta.Replace("'", "''"))
                    If funcion.EjecutarConsultaRapida(cheque) = 0 Then
                        Mensaje("No se pudo modificar el registro del CHEQUE!")
                        Return False
                    End If


                    cheque = "update COMPRASCHEQUESEMITIDOS set IMPORTE = @i where coddebito = @d and codcompra = @c "

                    cheque = cheque.Replace("@c", _codcompra) _
                                    .Replace("@d", coddebito) _
                                    .Replace("@i", importeCheque)
                    If funcion.EjecutarConsultaRapida(cheque) = 0 Then
                        Mensaje("No se pudo modificar el registro del CHEQUE!")
                        Return False
                    End If
                End If

                Dim CantidadDetalleExenta As Integer = Val(funcion.ConsultarDatoRapido("select COUNT(CODCOMPRA) from comprasdetalle where codcompra = " & _codcompra & " and codproducto = 39"))
                Dim CantidadDetalleGravada5 As Integer = Val(funcion.ConsultarDatoRapido("select COUNT(CODCOMPRA) from comprasdetalle where codcompra = " & _codcompra & " and codproducto = 40"))
                Dim CantidadDetalleGravada10 As Integer = Val(funcion.ConsultarDatoRapido("select COUNT(CODCOMPRA) from comprasdetalle where codcompra = " & _codcompra & " and codproducto = 41"))
                Dim CantidadDetalleCheExenta As Integer = Val(funcion.ConsultarDatoRapido("select COUNT(CODCOMPRA) from comprasdetalle where codcompra = " & _codcompra & " and codproducto = 42"))
                Dim CantidadDetalleCheGravada5 As Integer = Val(funcion.ConsultarDatoRapido("select COUNT(CODCOMPRA) from comprasdetalle where codcompra = " & _codcompra & " and codproducto = 43"))
                Dim CantidadDetalleCheGravada10 As Integer = Val(funcion.ConsultarDatoRapido("select COUNT(CODCOMPRA) from comprasdetalle where codcompra = " & _codcompra & " and codproducto = 44"))
                Dim itemCompraDetalle As String = "insert into comprasdetalle(CODCOMPRA, CODPRODUCTO, CANTIDADCOMPRA, IVA, FECGRA, ACTUALIZARSTOCK, lineanumero, fechavcto, COSTOUNITARIO, COSTOPROMEDIO, COSTOBRUTO, COSTOPROMEDIOMAESTRO) values(" & _codcompra & ", @p, 1, @i, getdate(), 0, 0, '01/01/1999', @c, @c, @c, @c) "

                Dim modCompraDetalle As String = "update comprasdetalle set IVA = @i, FECGRA = getdate(), COSTOUNITARIO = @c , COSTOPROMEDIO = @c, COSTOBRUTO = @c, COSTOPROMEDIOMAESTRO = @c where CODCOMPRA = " & _codcompra & " and codproducto = @p "
                Dim insertarDetalleItem As Boolean = False

                '******************************************************************************
                '******************************INSERT O UPDATE EXENTA EFE**********************************
                '******************************************************************************
                Dim logExenta As String = itemCompraDetalle
                If CantidadDetalleExenta <> 0 Then
                    logExenta = modCompraDetalle
                    insertarDetalleItem = True
                Else
                    If Val(txtEfeExenta.Text.Replace(".", "")) > 0 Then
                        insertarDetalleItem = True
                    Else
                        insertarDetalleItem = False
                    End If
                End If

                If insertarDetalleItem = True Then
                    logExenta = logExenta.Replace("@p", 39) _
                    .Replace("@i", "0") _
                    .Replace("@c", Val(txtEfeExenta.Text.Replace(".", "")))
                    If funcion.EjecutarConsultaRapida(logExenta) = 0 Then
                        Mensaje("No se pudo insertar/modificar el importe exento!")
                        Return False
                    End If
                End If
                '******************************************************************************
                '******************************INSERT O UPDATE GRAVADO 5% EFE**********************************
                '******************************************************************************
                Dim logGravada5 As String = itemCompraDetalle
                If CantidadDetalleGravada5 <> 0 Then
                    logGravada5 = modCompraDetalle
                    insertarDetalleItem = True
                Else
                    If Val(txtEfeGravada5.Text.Replace(".", "")) > 0 Then
                        insertarDetalleItem = True
                    Else
                        insertarDetalleItem = False
                    End If
                End If
                If insertarDetalleItem = True Then
                    'verficar si es incluido el precio
                    If tipoImpuesto = "2" Then 'ES INCLUIDO, se lo saco al precio el IVA
                        logGravada5 = logGravada5.Replace("@p", 40) _
                        .Replace("@i", "5") _
                        .Replace("@c", (Val(txtEfeGravada5.Text.Replace(".", "")) - Val(txtEfeIVA5.Text.Replace(".", ""))))
                    Else
                        logGravada5 = logGravada5.Replace("@p", 40) _
                        .Replace("@i", "5") _
                        .Replace("@c", Val(txtEfeGravada5.Text.Replace(".", "")))
                    End If
                    If funcion.EjecutarConsultaRapida(logGravada5) = 0 Then
                        Mensaje("No se pudo insertar/modificar el importe GRAVADO 5!")
                        Return False
                    End If
                End If

                '******************************************************************************
                '******************************INSERT O UPDATE GRAVADO 10%**********************************
                '******************************************************************************
                Dim logGravada10 As String = itemCompraDetalle

                'verificando si ya este registro en la base de datos para poder actualizarlo
                If CantidadDetalleGravada10 <> 0 Then
                    logGravada10 = modCompraDetalle
                    insertarDetalleItem = True
                Else
                    If Val(txtEfeGravada10.Text.Replace(".", "")) > 0 Then
                        insertarDetalleItem = True
                    Else
                        insertarDetalleItem = False
                    End If
                End If
                If insertarDetalleItem = True Then
                    If tipoImpuesto = "2" Then 'ES INCLUIDO, se lo saco al precio el IVA
                        logGravada10 = logGravada10.Replace("@p", 41) _
                            .Replace("@i", "10") _
                            .Replace("@c", (Val(txtEfeGravada10.Text.Replace(".", "")) - Val(txtEfeIVA10.Text.Replace(".", ""))))
                    Else
                        logGravada10 = logGravada10.Replace("@p", 41) _
                            .Replace("@i", "10") _
                            .Replace("@c", Val(txtEfeGravada10.Text.Replace(".", "")))
                    End If
                    If funcion.EjecutarConsultaRapida(logGravada10) = 0 Then
                        Mensaje("No se pudo insertar/modificar el importe GRAVADO 10!")
                        Return False
                    End If
                End If

                '******************************************************************************
                '******************************INSERT O UPDATE EXENTA CHEQUE**********************************
                '******************************************************************************
                Dim logCheExenta As String = itemCompraDetalle

                'verificando si ya este registro en la base de datos para poder actualizarlo
                If CantidadDetalleCheExenta <> 0 Then
                    logCheExenta = modCompraDetalle
                    insertarDetalleItem = True
                Else
                    If Val(txtCheExenta.Text.Replace(".", "")) > 0 Then
                        insertarDetalleItem = True
                    Else
                        insertarDetalleItem = False
                    End If
                End If
                If insertarDetalleItem = True Then
                    logCheExenta = logCheExenta.Replace("@p", 42) _
                    .Replace("@i", "0") _
                    .Replace("@c", Val(txtCheExenta.Text.Replace(".", "")))
                    If funcion.EjecutarConsultaRapida(logCheExenta) = 0 Then
                        Mensaje("No se pudo insertar/modificar el importe exento!")
                        Return False
                    End If
                End If

                '******************************************************************************
                '******************************INSERT O UPDATE GRAVADO 5% CHEQUE**********************************
                '******************************************************************************
                Dim logCheGrava5 As String = itemCompraDetalle

                'verificando si ya este registro en la base de datos para poder actualizarlo
                If CantidadDetalleCheGravada5 <> 0 Then
                    logCheGrava5 = modCompraDetalle
                    insertarDetalleItem = True
                Else
                    If Val(txtCheGravada5.Text.Replace(".", "")) > 0 Then
                        insertarDetalleItem = True
                    Else
                        insertarDetalleItem = False
                    End If
                End If

                If insertarDetalleItem = True Then
                    'verficar si es incluido el precio
                    If tipoImpuesto = "2" Then 'ES INCLUIDO, se lo saco al precio el IVA
                        logCheGrava5 = logCheGrava5.Replace("@p", 43) _
                        .Replace("@i", "5") _
                        .Replace("@c", (Val(txtCheGravada5.Text.Replace(".", "")) - Val(txtCheIVA5.Text.Replace(".", ""))))
                    Else
                        logCheGrava5 = logCheGrava5.Replace("@p", 43) _
                        .Replace("@i", "5") _
                        .Replace("@c", Val(txtCheGravada5.Text.Replace(".", "")))
                    End If

                    If funcion.EjecutarConsultaRapida(logCheGrava5) = 0 Then
                        Mensaje("No se pudo insertar/modificar el importe GRAVADO 5!")
                        Return False
                    End If
                End If

                '******************************************************************************
                '******************************INSERT O UPDATE GRAVADO 10% CHEQUE**********************************
                '******************************************************************************
                Dim logCheGrava10 As String = itemCompraDetalle

                'verificando si ya este registro en la base de datos para poder actualizarlo
                If CantidadDetalleCheGravada10 <> 0 Then
                    logCheGrava10 = modCompraDetalle
                    insertarDetalleItem = True
                Else
                    If Val(txtCheGravada10.Text.Replace(".", "")) > 0 Then
                        insertarDetalleItem = True
                    Else
                        insertarDetalleItem = False
                    End If
                End If
                If insertarDetalleItem = True Then
                    If tipoImpuesto = "2" Then 'ES INCLUIDO, se lo saco al precio el IVA
                        logCheGrava10 = logCheGrava10.Replace("@p", 44) _
                            .Replace("@i", "10") _
                            .Replace("@c", (Val(txtCheGravada10.Text.Replace(".", "")) - Val(txtCheIVA10.Text.Replace(".", ""))))
                    Else
                        logCheGrava10 = logCheGrava10.Replace("@p", 44) _
                            .Replace("@i", "10") _
                            .Replace("@c", Val(txtCheGravada10.Text.Replace(".", "")))
                    End If
                    If funcion.EjecutarConsultaRapida(logCheGrava10) = 0 Then
                        Mensaje("No se pudo insertar/modificar el importe GRAVADO 10!")
                        Return False
                    End If
                End If
            Else
                Mensaje("No se pudo guardar la compra!")
                Return False
            End If
        Catch ex As Exception
            Mensaje("No se pudo guardar la compra!")
            Return False
        End Try
        Return True
    End Function
    
    Private Sub HabilitarTodoModificacion(ByVal _estado As Boolean)
        txtNumRubro.Enabled = _estado
        txtNumRubro.Focus()

        txtNumZona.Enabled = _estado
        txtEfeExenta.Enabled = _estado
        txtEfeGravada5.Enabled = _estado
        txtEfeIVA5.Enabled = _estado
        txtEfeGravada10.Enabled = _estado
        txtEfeIVA10.Enabled = _estado

        txtNroCheque.Enabled = _estado
        txtNumBanco.Enabled = _estado
        txtCheExenta.Enabled = _estado
        txtCheGravada5.Enabled = _estado
        txtCheIVA5.Enabled = _estado
        txtCheGravada10.Enabled = _estado
        txtCheIVA10.Enabled = _estado

        If _estado = False Then
            mNuevo.BackColor = Color.Yellow
        Else
            mNuevo.BackColor = Color.Transparent
        End If
    End Sub
 
    Private Sub txtBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRucProveedor.Enter, txtNumZona.Enter, txtEfeGravada10.Enter, txtEfeGravada5.Enter, txtEfeExenta.Enter, txtCheGravada10.Enter, txtCheGravada5.Enter, txtNroCheque.Enter, txtCheExenta.Enter, txtNumRubro.Enter, txtNumProveedor.Enter, txtNumComprobante.Enter, Fecha1.Enter, txtNumBanco.Enter, txtTimbradoProveedor.Enter, Fecha2.Enter, txtNroComprobante.Enter, Fecha3.Enter
        Dim txt As TextBox = sender
        If txt.Text.Length > 0 Then txt.SelectAll()
    End Sub

    Private Sub rdbExentas_KeyDown(sender As Object, e As KeyEventArgs) Handles rdbIncluido.KeyDown, rdbDesglozado.KeyDown, rdbExentas.KeyDown, rdbAmbos.KeyDown, rdbCheques.KeyDown, rdbEfectivo.KeyDown
        If e.KeyValue = Keys.F1 Then
            mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            mSalir_Click(Nothing, Nothing)
        End If
    End Sub

End Class
End Namespace
