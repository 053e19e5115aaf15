Partial Public Class Form1
    Inherits Form

    Public Function insertar(ByVal nroTimbradoDetpc As String, _
                             ByVal codMoneda As Long, ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long, ByVal codSucursal As Integer, _
                             ByVal codCliente As Long, ByVal codComprobante As Integer, _
                             ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, ByVal total_exenta As String, _
                             ByVal total_gravada As String, ByVal total_iva As String, _
                             ByVal total_descuento As String, ByVal porcendescuento As String, _
                             ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, _
                             ByVal detalles As DataTable, ByVal detcobranza As DataTable, _
                             ByVal modalidad As String, ByVal codigo_ip As String, _
                             ByVal tipoprecio As Integer, ByVal direnvio As String, _
                             ByVal codigo_ip2 As String, ByVal codCompro As Integer, _
                             ByVal comisionprofesional As String, ByVal codClienteprofesional As String, _
                             ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, _
                             ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, _
                             ByVal NroTimbrado As String, ByVal Timbrado As String, ByVal DetallePedido As DataTable, ByVal todoentregado As Boolean, _
                             ByVal codremision As Long, ByVal codtransferencia As Long, ByVal codforcobro As String, ByVal serie As String, ByVal iniciovalideztimbrado As String, ByVal CODINDICADORPRESENCIA As String, ByVal CODTIPOTRANSACCION As String, Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long

        If codPedido = "0" Then codPedido = "NULL"
        If codforcobro = "0" Or codforcobro = "" Then codforcobro = "NULL"
        Dim cmd As New SqlClient.SqlCommand
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        costo_promedio = 0

        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If

        b = DateTime.Parse(Now, formato)
        strFecha = b
        Dim tranVenta As SqlClient.SqlTransaction
        tranVenta = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = tranVenta
        Dim codVentaExistente As Long
        Dim codVenta As Long
        Dim numero As String
        codVentaExistente = 0
        codVentaExistente = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", " NUMVENTA ", _
                                        numVenta, codEmpresa & " and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) AND NROTIMBRADO=" & Timbrado & "and CODSUCURSAL = " & Val(codSucursal) & " and CODCOMPROBANTE = " & codComprobante & " ", "")

        If codVentaExistente > 0 Then
            insertar = 0
            tranVenta.Rollback("Comprobanteventas")
            ser.Cerrar(cnn)
            Exit Function

        End If
        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")
        Try
            Dim i As Integer
            Dim montoexenta As String
            Dim iva10 As String
            Dim iva5 As String
            Dim codigoCobrar As String
            Dim precioNeto As String
            Dim fechavencimiento As String
            Dim costo As String
            Dim ultimoCosto As String
            Dim montoCobrar As String
            Dim idAutorizado As String
            Dim Autorizacion As String
            Dim cantApautorizar As String
            Dim ip As Integer
            Dim porcencomi As String
            sql = ""
            sql = "declare @EXISTE numeric(18), " & vbCrLf & _
                 "@CODVENTA numeric(9), @CONDICION integer, " & vbCrLf & _
                 "@NUMEROCOMPROBANTE varchar(20), " & vbCrLf & _
                 "@NUMEROCOMPROBANTE1 varchar(20), " & vbCrLf & _
                 "@NUMORDEN numeric(18), " & vbCrLf & _
                 "@NUMSUCURSAL char(3), " & vbCrLf & _
                 "@NROTIMBRADO char(3), " & vbCrLf & _
                 "@TIMBRADO char(20) " & vbCrLf & _
                 "set @NUMSUCURSAL = @pNumSucursal" & vbCrLf & _
                 "set @CODVENTA = (select isnull(max(CODVENTA),0)+1 from VENTAS with (updlock, holdlock)) set @CONDICION = 10 " & vbCrLf & _
                 "set @NROTIMBRADO = @pNroTimbrado " & vbCrLf & _
                 "set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D " & vbCrLf & _
                 "where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                 "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                 "and D.IP = @pIp " & vbCrLf & _
                 "and D.CODCOMPROBANTE = " & codCompro & "), 1)) " & vbCrLf & _
                 "set @TIMBRADO = (select isnull(NROTIMBRADO,'') as TIMBRADO from EMPRESA) " & vbCrLf & _
                 "while @CONDICION = 10 " & vbCrLf & _
                 vbTab & "begin" & vbCrLf & _
                 "       set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN) " & vbCrLf & _
                 vbTab & vbTab & "select @EXISTE= isnull(max(CODVENTA),0) from VENTAS " & vbCrLf & _
                 "       where NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                 "       and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime)" & vbCrLf & _
                 "       and CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                 "       and CODCOMPROBANTE = " & codComprobante & " AND NROTIMBRADO= @TIMBRADO" & vbCrLf & _
                 vbTab & vbTab & "if @EXISTE = 0 " & vbCrLf & _
                 vbTab & vbTab & vbTab & "begin" & vbCrLf & _
                 vbTab & vbTab & vbTab & vbTab & "set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                 vbTab & vbTab & vbTab & vbTab & "set @CONDICION = 20 " & vbCrLf & _
                 vbTab & vbTab & vbTab & "end" & vbCrLf & _
                 vbTab & vbTab & "else" & vbCrLf & _
                 vbTab & vbTab & vbTab & "begin" & vbCrLf & _
                 vbTab & vbTab & vbTab & vbTab & "set @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                 vbTab & vbTab & vbTab & "end" & vbCrLf & _
                 vbTab & "end" & vbCrLf & _
                 "insert into VENTAS(CODVENTA,NROTIMBRADO, CODMONEDA, CODUSUARIO, " & _
                  "CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, " & _
                  "NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, " & _
                  "TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, " & _
                  "TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, " & _
                  "CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS,CODTRANSFERENCIA,CODFORCOBRO, SERIE, INICIOVALIDEZTIMBRADO, CODINDICADORPRESENCIA,CODTIPOTRANSACCION) values " & _
                  "(@CODVENTA,@pNroTimbradoDetpc, " & _
                  codMoneda & ", " & _
                  codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & _
                  codComprobante & ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & _
                  fechaVenta & "', @pPorcDescuento, " & _
                  codvendedor & ", @pTipoVenta, @pCotizacion1, " & _
                  "@pCotizacion2, @pModalidad, @pTotalExenta, @pTotalGravada" & _
                  ", @pTotalIva, @pTotalDescuento, " & estado & ", " & _
                  "getdate(), " & tipoprecio & ", @pDirEnvio, @pComisionProfesional, @pCodClienteProfesional, " & codruta & ", " & _
                  codcondicion & ", " & codlista & ", " & codchofer & ", @pPromedioComision, NULL, " & entregado & ", @pCuotas, " & codtransferencia & ", @pCodForCobro, @pSerie,@pInicioValidez,@pCodIndicadorPresencia,@pCodTipoTransaccion)" & _
                  " update DETPC set ULTIMO = @NUMORDEN where IP = @pIp" & _
                  " and CODEMPRESA = " & codEmpresa & _
                  " and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = " & _
                  codCompro & " select @CODVENTA as CODIGO, " & _
                  "@NUMEROCOMPROBANTE as NUMERO "
            cmd.Parameters.AddWithValue("@pNumSucursal", If(numSucursalPertenece, ""))
            cmd.Parameters.AddWithValue("@pNroTimbrado", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@pIp", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@pNroTimbradoDetpc", If(nroTimbradoDetpc, ""))
            cmd.Parameters.AddWithValue("@pModalidad", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@pDirEnvio", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@pSerie", If(serie, ""))
            cmd.Parameters.AddWithValue("@pInicioValidez", If(iniciovalideztimbrado, ""))
            cmd.Parameters.AddWithValue("@pPorcDescuento", ValorParametro(porcendescuento))
            cmd.Parameters.AddWithValue("@pTipoVenta", ValorParametro(tipoVenta))
            cmd.Parameters.AddWithValue("@pCotizacion1", ValorParametro(cotizacion1))
            cmd.Parameters.AddWithValue("@pCotizacion2", ValorParametro(cotizacion2))
            cmd.Parameters.AddWithValue("@pTotalExenta", ValorParametro(total_exenta))
            cmd.Parameters.AddWithValue("@pTotalGravada", ValorParametro(total_gravada))
            cmd.Parameters.AddWithValue("@pTotalIva", ValorParametro(total_iva))
            cmd.Parameters.AddWithValue("@pTotalDescuento", ValorParametro(total_descuento))
            cmd.Parameters.AddWithValue("@pComisionProfesional", ValorParametro(comisionprofesional))
            cmd.Parameters.AddWithValue("@pCodClienteProfesional", ValorParametro(codClienteprofesional))
            cmd.Parameters.AddWithValue("@pPromedioComision", ValorParametro(promedioComision))
            cmd.Parameters.AddWithValue("@pCuotas", ValorParametro(cuotas))
            cmd.Parameters.AddWithValue("@pCodForCobro", ValorParametro(codforcobro))
            cmd.Parameters.AddWithValue("@pCodIndicadorPresencia", ValorParametro(CODINDICADORPRESENCIA))
            cmd.Parameters.AddWithValue("@pCodTipoTransaccion", ValorParametro(CODTIPOTRANSACCION))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codVenta = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()

            End If
            For i = 0 To detalles.Rows.Count - 1
                montoexenta = detalles.Rows(i).Item("cantidad")
                montoexenta = montoexenta.Replace(".", "")
                montoexenta = montoexenta.Replace(",", ".")
                cantApautorizar = detalles.Rows(i).Item("CantidadPendiente")
                cantApautorizar = cantApautorizar.Replace(".", "")
                cantApautorizar = cantApautorizar.Replace(",", ".")
                codigoCobrar = detalles.Rows(i).Item("precioventabruto")
                codigoCobrar = codigoCobrar.Replace(".", "")
                codigoCobrar = codigoCobrar.Replace(",", ".")
                precioNeto = detalles.Rows(i).Item("precioventaneto")
                precioNeto = precioNeto.Replace(".", "")
                precioNeto = precioNeto.Replace(",", ".")
                fechavencimiento = detalles.Rows(i).Item("precioventalista")
                fechavencimiento = fechavencimiento.Replace(".", "")
                fechavencimiento = fechavencimiento.Replace(",", ".")
                costo = detalles.Rows(i).Item("costopromedio")
                If costo > 0 Then
                    costo = detalles.Rows(i).Item("costopromedio")
                Else
                    costo = detalles.Rows(i).Item("ultimocosto")
                End If
                If detalles.Rows(i).Item("suc") = "001" Then
                    ip = 17
                ElseIf detalles.Rows(i).Item("suc") = "002" Then
                    ip = 18
                End If
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                ultimoCosto = detalles.Rows(i).Item("ultimocosto")
                ultimoCosto = ultimoCosto.Replace(".", "")
                ultimoCosto = ultimoCosto.Replace(",", ".")
                iva10 = detalles.Rows(i).Item("poriva")
                iva10 = iva10.Replace(".", "")
                iva10 = iva10.Replace(",", ".")
                iva5 = detalles.Rows(i).Item("pordesc")
                iva5 = iva5.Replace(".", "")
                iva5 = iva5.Replace(",", ".")
                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                Autorizacion = detalles.Rows(i).Item("CantAuto")
                Autorizacion = Autorizacion.Replace(".", "")
                Autorizacion = Autorizacion.Replace(",", ".")
                If detalles.Rows(i).Item("AutoPor") = "" Then
                    idAutorizado = Nothing
                Else
                    idAutorizado = detalles.Rows(i).Item("AutoPor")
                End If
                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, " & _
                "CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, " & _
                "COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI,RETIRO, LINEANUMERO, LINEAPEDIDO, CANTIDADAUTORIZADA, AUTORIZADOPOR) VALUES (" & _
                "@dCodProducto, " & _
                codVenta & ", " & _
                "@dCodMoneda, " & _
                "@dCantidad, " & _
                "@dPrecioBruto, " & _
                "@dPrecioNeto, " & _
                "@dPrecioLista, " & _
                "@dCostoPromedio, " & _
                "@dCostoUltimo, " & _
                "@dIva, " & _
                "@dDesc, " & _
                "@dPorcenComi," & "" & ip & ", " & _
                "" & " " & i & " + 1, " & _
                "@dLineaPedido," & _
                "@dCantidadAutorizada, " & _
                "@dAutorizadoPor ) "
                FijarParametro(cmd, "@dCodProducto", detalles.Rows(i).Item("Codproducto"))
                FijarParametro(cmd, "@dCodMoneda", detalles.Rows(i).Item("codmoneda"))
                FijarParametro(cmd, "@dCantidad", ValorParametro(montoexenta))
                FijarParametro(cmd, "@dPrecioBruto", ValorParametro(codigoCobrar))
                FijarParametro(cmd, "@dPrecioNeto", ValorParametro(precioNeto))
                FijarParametro(cmd, "@dPrecioLista", ValorParametro(fechavencimiento))
                FijarParametro(cmd, "@dCostoPromedio", ValorParametro(costo))
                FijarParametro(cmd, "@dCostoUltimo", ValorParametro(ultimoCosto))
                FijarParametro(cmd, "@dIva", ValorParametro(iva10))
                FijarParametro(cmd, "@dDesc", ValorParametro(iva5))
                FijarParametro(cmd, "@dPorcenComi", ValorParametro(porcencomi))
                FijarParametro(cmd, "@dLineaPedido", detalles.Rows(i).Item("LINEAPEDIDO"))
                FijarParametro(cmd, "@dCantidadAutorizada", ValorParametro(Autorizacion))
                FijarParametro(cmd, "@dAutorizadoPor", If(idAutorizado Is Nothing, CObj(DBNull.Value), CObj(idAutorizado)))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next i
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("CODPRODUCTO") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Dim existeProd As Integer = 0
                Dim existencia As Decimal = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existeProd = 0
                    Else
                        existeProd = 1
                        existencia = dr.Item("EXISTENCIA")
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                If codremision = 0 Then
                    Dim cantidad As Decimal = detalles.Rows(i).Item("cantidad")

                    If CDec(cantidad) > CDec(existencia) And ip <> 17 Then
                        codVenta = 0
                        MsgBox("El producto: " + detalles.Rows(i).Item("CODIGO") + " " + detalles.Rows(i).Item("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                        Exit Function
                    End If
                End If
                montoexenta = detalles.Rows(i).Item("cantidad")
                montoexenta = montoexenta.Replace(".", "")
                montoexenta = montoexenta.Replace(",", ".")
                cantApautorizar = detalles.Rows(i).Item("CantidadPendiente")
                cantApautorizar = cantApautorizar.Replace(".", "")
                cantApautorizar = cantApautorizar.Replace(",", ".")
                If existeProd = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                         "STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & _
                          detalles.Rows(i).Item("Codproducto") & ", " & _
                          codSucursal & ", " & montoexenta & " *-1, 0, '" & _
                          fechaVenta & "', GETDATE())"
                Else
                    If codremision <> 0 Then
                        If Not todoentregado Then
                            If cantApautorizar <> 0 Then 'validamos q al menos haya entregado 1 producto sino no hace esta actualizacion de stock..
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD" & _
                                      " - " & cantApautorizar & " WHERE" & _
                                      " CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & _
                                      detalles.Rows(i).Item("Codproducto") & ""
                            End If
                        End If
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD" & _
                              " - " & montoexenta & " WHERE" & _
                              " CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & _
                              detalles.Rows(i).Item("Codproducto") & ""
                    End If
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next i
            Dim diaISVal As String = Val(sentFuncion.ExecuteScalar("SELECT CASE WHEN DIASVENCIMIENTO IS NOT NULL AND DIASVENCIMIENTO <> 0 THEN DIASVENCIMIENTO ELSE 30 END FROM CLIENTES WHERE CODCLIENTE = " & codCliente & ""))
            Dim diaDate As String = fechaVenta.AddDays(diaISVal).ToShortDateString
            If estado = 0 And Val(modalidad) = 1 Then
                For i = 0 To detcobranza.Rows.Count - 1
                    montoCobrar = detcobranza.Rows(i).Item("importe")
                    montoCobrar = montoCobrar.Replace(".", "")
                    montoCobrar = montoCobrar.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, " & _
                          "CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, " & _
                          "SALDOCUOTA, FECGRA) VALUES (" & codVenta & ", " & _
                          "" & detcobranza.Rows(i).Item("cuota") & ", " & _
                          "" & codUsuario & ", " & _
                          "" & codEmpresa & ", '" & _
                          diaDate & "', " & _
                          "" & montoCobrar & ", " & montoCobrar & ", " & _
                          "GETDATE())"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next i
            End If
            If codpresupuesto > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codVenta & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            If codPedido = "NULL" Then codPedido = 0
            If codPedido > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET ESTADO = 1, CODVENTAS = " & codVenta & " WHERE CODPRESUPUESTO = " & codPedido & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            If codremision > 0 Then
                sql = ""
                sql = "UPDATE REMISION SET CODVENTA =  " & codVenta & " WHERE CODREMISION = " & codremision & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            auditoria.InsertarMovimiento("Ventas", _
                    sentFuncion.Descripcion_Tabla("DESSUCURSAL", _
                                  "SUCURSAL", "CODSUCURSAL", codSucursal, _
                                  codEmpresa), sentFuncion.Descripcion_Tabla( _
                                  "DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", _
                                  codComprobante, codEmpresa) & _
                                  "  ", numero, sentFuncion.Descripcion_Tabla( _
                                  "DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
                                  cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, _
                                  "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), _
                                  montoCobrar, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)


            tranVenta.Commit()
            insertar = codVenta
        Catch ex As SqlClient.SqlException
            Try
                tranVenta.Rollback("Comprobanteventas")
            Catch ex2 As SqlClient.SqlException
                If tranVenta.Connection IsNot Nothing Then
                    MsgBox("Error de Conexion")
                    insertar = 0
                    Exit Function
                End If
            End Try
            MsgBox("No se pudo grabar la venta" & vbCrLf & ex.Message)
            MsgBox("Error General al Grabar la Venta")
            insertar = 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Private Shared Function ValorParametro(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor = "NULL" Then Return DBNull.Value
        Return valor
    End Function

    Private Shared Sub FijarParametro(ByVal comando As SqlClient.SqlCommand, ByVal nombre As String, ByVal valor As Object)
        If comando.Parameters.Contains(nombre) Then
            comando.Parameters(nombre).Value = valor
        Else
            comando.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub

End Class
