Imports System.Data.SqlClient

Partial Public Class Ventas
    Public Function insertar(ByVal codMoneda As Long, _
                             ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long, _
                             ByVal codSucursal As Integer, _
                             ByVal codCliente As Long, _
                             ByVal codComprobante As Integer, _
                             ByVal numVenta As String, _
                             ByVal fechaVenta As Date, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal total_exenta As String, _
                             ByVal total_gravada As String, _
                             ByVal total_iva As String, _
                             ByVal total_descuento As String, _
                             ByVal porcendescuento As String, _
                             ByVal codvendedor As Integer, _
                             ByVal estado As Integer, _
                             ByVal tipoVenta As String, _
                             ByVal detalles As DataTable, _
                             ByVal detcobranza As DataTable, _
                             ByVal modalidad As String, _
                             ByVal codigo_ip As String, _
                             ByVal tipoprecio As Integer, _
                             ByVal direnvio As String, _
                             ByVal codigo_ip2 As String, _
                             ByVal codCompro As Integer, _
                             ByVal comisionprofesional As String, _
                             ByVal codClienteprofesional As String, _
                             ByVal codruta As Long, _
                             ByVal codcondicion As Long, _
                             ByVal codlista As Long, _
                             ByVal codchofer As Long, _
                             ByVal numSucursal As String, _
                             ByVal promedioComision As String, _
                             ByVal numSucursalPertenece As String, _
                             ByVal NroTimbrado As String, _
                             ByVal numCaja As Long, _
                             ByVal vuelto As String, _
                             ByRef dtFormaCobro As DataTable, _
                             ByRef dtCheque As DataTable, _
                             ByVal dtTarjeta As DataTable, _
                             ByVal dtNotaCredito As DataTable, _
                             ByVal codCobrador As String, _
                             ByVal StockNegativo As String, _
                             ByVal _NroTimbrado As String, _
                             ByVal IVA_VENTAS As String, _
                             ByVal IRE_VENTAS As String, _
                             ByVal IRP_RSP_VENTAS As String, _
                             ByVal NOIMPUTA_VENTAS As String, _
                             ByVal serie As String, _
                             ByVal iniciovalideztimbrado As String, _
                             ByVal CDC As String, _
                             Optional ByVal codPedido As String = "0", _
                             Optional ByVal codpresupuesto As Long = 0, _
                             Optional ByVal entregado As Long = 0, _
                             Optional ByVal cuotas As String = "0") As Long

        Dim codVenta As Long
        Dim codIngreso As Long
        Dim numeroVenta As String
        Dim importe_cobrar As String

        If codPedido = "0" Then
            codPedido = "NULL"
        End If

        Dim cmd As New SqlCommand
        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        costo_promedio = 0

        Dim fechahoraSistema As Date
        fechahoraSistema = Date.Parse(Now, formato)
        strFecha = fechahoraSistema


        Dim ta As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = ta

        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")

        Try
            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), " + vbCrLf + _
                  "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " + vbCrLf + _
                  "@NUMEROCOMPROBANTE VARCHAR(20), " + vbCrLf + _
                  "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " + vbCrLf + _
                  "@NUMORDEN NUMERIC(18), " + vbCrLf + _
                  "@NUMSUCURSAL AS CHAR(3), " + vbCrLf + _
                  "@NROTIMBRADO AS CHAR(3) " + vbCrLf + _
                  "SET @NUMSUCURSAL = @pNumSucursal" + vbCrLf + _
                  "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) SET @CONDICION = 10 " + vbCrLf + _
                  "SET @NROTIMBRADO = @pNroTimbrado " + vbCrLf + _
                  "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " + vbCrLf + _
                  "WHERE D.CODEMPRESA = " & codEmpresa & " " + vbCrLf + _
                  "AND D.CODSUCURSAL = " & codSucursal & " " + vbCrLf + _
                  "AND D.IP = @pIp " + vbCrLf + _
                  "AND D.CODCOMPROBANTE = " & codCompro & "), 1) " + vbCrLf + _
                  "WHILE @CONDICION = 10 " + vbCrLf + _
                  vbTab & "BEGIN " + vbCrLf + _
                  "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " + vbCrLf + _
                  vbTab & vbTab & "SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " + vbCrLf & _
                  "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " + vbCrLf + _
                  "       AND CODSUCURSAL = " & codSucursal & " " + vbCrLf + _
                  "       AND CODCOMPROBANTE = " & codComprobante & " " + vbCrLf + _
                  vbTab & vbTab & "IF @EXISTE = 0 " + vbCrLf + _
                  vbTab & vbTab & vbTab & "BEGIN " + vbCrLf + _
                  vbTab & vbTab & vbTab & vbTab & "SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " + vbCrLf + _
                  vbTab & vbTab & vbTab & vbTab & "SET @CONDICION = 20 " + vbCrLf + _
                  vbTab & vbTab & vbTab & "END " + vbCrLf + _
                  vbTab & vbTab & "ELSE " + vbCrLf + _
                  vbTab & vbTab & vbTab & "BEGIN " + vbCrLf + _
                  vbTab & vbTab & vbTab & vbTab & "SET @NUMORDEN = @NUMORDEN + 1 " + vbCrLf + _
                  vbTab & vbTab & vbTab & "END " + vbCrLf + _
                  vbTab & "END " + vbCrLf + _
                  "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " + _
                                    "CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, " + _
                                    "FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " + _
                                    "COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, " + _
                                    "TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER," + vbCrLf + _
                                    "PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, NROTIMBRADO ," + vbCrLf + _
                                    "IMPUTAIVA," + vbTab + "IMPUTAIRE," + vbTab + "IMPUTAIRP_RSP," + vbTab + "NOIMPUTA, N_ALEATORIO,SERIE,INICIOVALIDEZTIMBRADO,CDC)  " + _
                                    "VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & ", " + _
                                    "@NUMEROCOMPROBANTE1, @NUMORDEN, " + _
                                    "'" & fechaVenta & "', @pPorcDescuento, " & codvendedor & ", @pTipoVenta, " + _
                                    "@pCotizacion1, @pCotizacion2, @pModalidad, @pTotalExenta, " & _
                                    "@pTotalGravada, @pTotalIva, @pTotalDescuento, " & estado & ", " + _
                                    "GETDATE(), " & tipoprecio & ", @pDirEnvio, @pComisionProfesional, @pCodClienteProfesional, " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer & ", @pPromedioComision, @pCodPedido, " & entregado & ", @pCuotas, @pNroTimbradoVenta ,@pImputaIva, @pImputaIre, @pImputaIrp, @pNoImputa, RIGHT('000000000' + CAST(ABS(CHECKSUM(NEWID())) % 1000000000 AS VARCHAR), 9) , @pSerie, @pInicioValidez,@pCDC) " + vbCrLf + _
                  "UPDATE DETPC SET ULTIMO =  @NUMORDEN" + _
                  " WHERE IP = @pIp" + _
                  " AND CODEMPRESA = " & codEmpresa & _
                  " AND CODSUCURSAL = " & codSucursal & _
                  " AND CODCOMPROBANTE = " & codCompro & _
                  " SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pNumSucursal", If(numSucursalPertenece, ""))
            cmd.Parameters.AddWithValue("@pNroTimbrado", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@pIp", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@pModalidad", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@pDirEnvio", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@pNroTimbradoVenta", If(_NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@pSerie", If(serie, ""))
            cmd.Parameters.AddWithValue("@pInicioValidez", If(iniciovalideztimbrado, ""))
            cmd.Parameters.AddWithValue("@pCDC", If(CDC, ""))
            cmd.Parameters.AddWithValue("@pPorcDescuento", ValorOpcional(porcendescuento))
            cmd.Parameters.AddWithValue("@pTipoVenta", ValorOpcional(tipoVenta))
            cmd.Parameters.AddWithValue("@pCotizacion1", ValorOpcional(cotizacion1))
            cmd.Parameters.AddWithValue("@pCotizacion2", ValorOpcional(cotizacion2))
            cmd.Parameters.AddWithValue("@pTotalExenta", ValorOpcional(total_exenta))
            cmd.Parameters.AddWithValue("@pTotalGravada", ValorOpcional(total_gravada))
            cmd.Parameters.AddWithValue("@pTotalIva", ValorOpcional(total_iva))
            cmd.Parameters.AddWithValue("@pTotalDescuento", ValorOpcional(total_descuento))
            cmd.Parameters.AddWithValue("@pComisionProfesional", ValorOpcional(comisionprofesional))
            cmd.Parameters.AddWithValue("@pCodClienteProfesional", ValorOpcional(codClienteprofesional))
            cmd.Parameters.AddWithValue("@pPromedioComision", ValorOpcional(promedioComision))
            cmd.Parameters.AddWithValue("@pCodPedido", ValorOpcional(codPedido))
            cmd.Parameters.AddWithValue("@pCuotas", ValorOpcional(cuotas))
            cmd.Parameters.AddWithValue("@pImputaIva", ValorOpcional(IVA_VENTAS))
            cmd.Parameters.AddWithValue("@pImputaIre", ValorOpcional(IRE_VENTAS))
            cmd.Parameters.AddWithValue("@pImputaIrp", ValorOpcional(IRP_RSP_VENTAS))
            cmd.Parameters.AddWithValue("@pNoImputa", ValorOpcional(NOIMPUTA_VENTAS))
            cmd.CommandTimeout = 999999999
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codVenta = dr("CODIGO")
                numeroVenta = dr("NUMERO")
                dr.Close()
            End If

            Dim pre As String
            Dim cant As String
            Dim pre_neto As String
            Dim pre_lista As String
            Dim costoP As String
            Dim costoU As String
            Dim iva As String
            Dim descuento As String
            Dim CporciComision As String
            Dim importe As String
            Dim SerialProducto As String
            Dim detalle As String
            Dim codpromocion As String

            For i As Integer = 0 To detalles.Rows.Count - 1
                cant = detalles.Rows(i)("cantidad")
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")

                pre = detalles.Rows(i)("precioventabruto")
                pre = pre.Replace(".", "")
                pre = pre.Replace(",", ".")

                pre_neto = detalles.Rows(i)("precioventaneto")
                pre_neto = pre_neto.Replace(".", "")
                pre_neto = pre_neto.Replace(",", ".")

                pre_lista = detalles.Rows(i)("precioventalista")
                pre_lista = pre_lista.Replace(".", "")
                pre_lista = pre_lista.Replace(",", ".")

                costoP = detalles.Rows(i)("costopromedio")
                costoP = costoP.Replace(".", "")
                costoP = costoP.Replace(",", ".")

                costoU = detalles.Rows(i)("ultimocosto")
                costoU = costoU.Replace(".", "")
                costoU = costoU.Replace(",", ".")

                iva = detalles.Rows(i)("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                descuento = detalles.Rows(i)("pordesc")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")

                CporciComision = detalles.Rows(i)("porcencomi")
                CporciComision = CporciComision.Replace(".", "")
                CporciComision = CporciComision.Replace(",", ".")

                SerialProducto = detalles.Rows(i)("Codigo")
                codpromocion = detalles.Rows(i)("CODPROMOCION")

                importe = detalles.Rows(i)("IMPORTE")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                detalle = detalles.Rows(i)("Descripcion")

                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, " + _
                     "CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, " + _
                     "COSTOPROMEDIO, COSTOULTIMO, " + _
                     "IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO,CODPROMOCION,IMPORTE_DESC) " + _
                     "VALUES (@pCodProducto, " & codVenta & ", @pCodMoneda, " + _
                     "@pCantidad, @pPrecioBruto, @pPrecioNeto, @pPrecioLista, " + _
                     "@pCostoPromedio, @pCostoUltimo, " + _
                     "@pIva, @pDescuento, @pPorcenComi, " & i & " + 1, @pLineaPedido, " & "@pDetalle,@pCodPromocion,@pImporte) "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@pCodMoneda", detalles.Rows(i)("codmoneda"))
                cmd.Parameters.AddWithValue("@pCantidad", cant)
                cmd.Parameters.AddWithValue("@pPrecioBruto", pre)
                cmd.Parameters.AddWithValue("@pPrecioNeto", pre_neto)
                cmd.Parameters.AddWithValue("@pPrecioLista", pre_lista)
                cmd.Parameters.AddWithValue("@pCostoPromedio", costoP)
                cmd.Parameters.AddWithValue("@pCostoUltimo", costoU)
                cmd.Parameters.AddWithValue("@pIva", iva)
                cmd.Parameters.AddWithValue("@pDescuento", descuento)
                cmd.Parameters.AddWithValue("@pPorcenComi", CporciComision)
                cmd.Parameters.AddWithValue("@pLineaPedido", detalles.Rows(i)("LINEAPEDIDO"))
                cmd.Parameters.AddWithValue("@pDetalle", If(detalle, ""))
                cmd.Parameters.AddWithValue("@pCodPromocion", ValorOpcional(codpromocion))
                cmd.Parameters.AddWithValue("@pImporte", ValorOpcional(importe))
                cmd.CommandTimeout = 999999999
                cmd.ExecuteNonQuery()

                If detalles.Rows(i)("IMPORTE") > 0 And detalles.Rows(i)("CODPROMOCION") <> 0 Then
                    '============ registrar el detalle de la promocion ========
                    sql = ""
                    sql = "INSERT INTO DETALLE_PROMOCION(CODPROMOCION, CODVENTA, MONTO_DESCUENTO, ESTADO) " + _
                        "VALUES (@pCodPromocion, " & codVenta & ", @pImporte," & estado & ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    '============ registrar el detalle de la promocion ========

                    ' === restar el disponible en la promocion ======
                    sql = ""
                    sql = "EXEC P_RESTAR_DISPONIBLE_EN_PROMOCION @pCodPromocion, @pImporte "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    ' === restar el disponible en la promocion ======
                End If

            Next

            Dim existeSerie As Integer
            Dim cantSerie As Decimal
            Dim cantidadNueva As Decimal

            For i As Integer = 0 To detalles.Rows.Count - 1

                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @pCodProducto"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i)("CODPRODUCTO"))
                dr = cmd.ExecuteReader

                existeSerie = 0
                cantSerie = 0.0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        existeSerie = 0
                    Else
                        existeSerie = 1
                        cantSerie = dr("EXISTENCIA")
                    End If
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try

                cantidadNueva = detalles.Rows(i)("cantidad")
                If cantidadNueva > cantSerie And StockNegativo = 0 Then
                    codVenta = 0
                    MsgBox("El producto: " + detalles.Rows(i)("CODIGO") + " " + detalles.Rows(i)("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Function
                End If

                cant = detalles.Rows(i)("cantidad")
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")

                If existeSerie = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                                                       "VALUES (@pCodProducto, " & codSucursal & ", @pCantidad, 0, '" & fechaVenta & "', GETDATE())"
                    cmd.Parameters.AddWithValue("@pCantidad", If(cant.StartsWith("-"), cant.Substring(1), "-" & cant))
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET " + _
                            "CANTIDAD = CANTIDAD - @pCantidad " + _
                            "WHERE CODSUCURSAL = " & codSucursal & " " + _
                            "AND CODPRODUCTO = @pCodProducto"
                    cmd.Parameters.AddWithValue("@pCantidad", cant)
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            If estado = 0 And Val(modalidad) = 1 Then

                For i As Integer = 0 To detcobranza.Rows.Count - 1

                    importe_cobrar = detcobranza.Rows(i)("importe")
                    importe_cobrar = importe_cobrar.Replace(".", "")
                    importe_cobrar = importe_cobrar.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, " + _
                                                    "CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                              "VALUES (" & codVenta & ", @pCuota, " & codUsuario & ", " + _
                                      "" & codEmpresa & ", @pVencimiento, @pImporteCuota, " + _
                                        "@pImporteCuota, " & "GETDATE())"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCuota", detcobranza.Rows(i)("cuota"))
                    cmd.Parameters.AddWithValue("@pVencimiento", detcobranza.Rows(i)("vencimiento"))
                    cmd.Parameters.AddWithValue("@pImporteCuota", importe_cobrar)
                    cmd.ExecuteNonQuery()
                Next

            End If

            'PRESUPUESTOS DE VENTAS
            If codpresupuesto > 0 Then

                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codVenta & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            End If

            If dtFormaCobro.Rows.Count > 0 Then

                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")

                sql = ""
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbCrLf & _
                      "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, " & _
                                              "CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) " & _
                      "VALUES(@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " & _
                      "" & codMoneda & ", @pCotizacion1, @pCotizacion2, @pVuelto, '" & fechaVenta & "', GETDATE(), '', @pCodCobrador) " & vbCrLf & _
                      "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codVenta & ") SELECT @CODIGO AS CODIGO "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCotizacion1", ValorOpcional(cotizacion1))
                cmd.Parameters.AddWithValue("@pCotizacion2", ValorOpcional(cotizacion2))
                cmd.Parameters.AddWithValue("@pVuelto", ValorOpcional(vuelto))
                cmd.Parameters.AddWithValue("@pCodCobrador", ValorOpcional(codCobrador))
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    codIngreso = dr("CODIGO")
                    dr.Close()
                End If

                sql = ""
                Dim c1, c2, impor As String
                Dim linea As Integer

                For i As Integer = 0 To dtFormaCobro.Rows.Count - 1

                    c1 = dtFormaCobro.Rows(i)("Cotizacion1")
                    c2 = dtFormaCobro.Rows(i)("Cotizacion2")
                    impor = dtFormaCobro.Rows(i)("Importe")

                    c1 = c1.Replace(".", "")
                    c1 = c1.Replace(",", ".")

                    c2 = c2.Replace(".", "")
                    c2 = c2.Replace(",", ".")

                    impor = impor.Replace(".", "")
                    impor = impor.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, " & _
                                                "COTIZACION2, IMPORTE) " & _
                          "VALUES(@pLinea, " & codIngreso & ", @pCodForCobro, " & _
                          "@pCodMoneda, @pCotizacion1, @pCotizacion2, @pImporte)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pLinea", dtFormaCobro.Rows(i)("Linea"))
                    cmd.Parameters.AddWithValue("@pCodForCobro", dtFormaCobro.Rows(i)("CodForCobro"))
                    cmd.Parameters.AddWithValue("@pCodMoneda", dtFormaCobro.Rows(i)("CodMoneda"))
                    cmd.Parameters.AddWithValue("@pCotizacion1", c1)
                    cmd.Parameters.AddWithValue("@pCotizacion2", c2)
                    cmd.Parameters.AddWithValue("@pImporte", impor)
                    cmd.ExecuteNonQuery()

                Next

                Dim rowFila As DataRow

                sql = ""
                For i As Integer = 0 To dtCheque.Rows.Count - 1
                    linea = dtCheque.Rows(i)("Linea")
                    rowFila = dtFormaCobro.Rows.Find(linea)
                    c1 = rowFila("Cotizacion1")
                    c2 = rowFila("Cotizacion2")
                    impor = rowFila("Importe")

                    c1 = c1.Replace(".", "")
                    c1 = c1.Replace(",", ".")

                    c2 = c2.Replace(".", "")
                    c2 = c2.Replace(",", ".")

                    impor = impor.Replace(".", "")
                    impor = impor.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, " & _
                                                  "CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, " & _
                                                  "COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " & _
                          "VALUES(" & linea & ", " & codIngreso & ", @pCodBanco, @pNumCheque, " & _
                                "@pCodMoneda, " & codSucursal & ", @pCodEstado, " & _
                                "" & codUsuario & ", " & codEmpresa & ", @pVencimiento, " & _
                                "@pImporte, @pCotizacion1, @pCotizacion2, GETDATE(), @pLibrador)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCodBanco", dtCheque.Rows(i)("CodBanco"))
                    cmd.Parameters.AddWithValue("@pCodMoneda", rowFila("CodMoneda"))
                    cmd.Parameters.AddWithValue("@pCodEstado", dtCheque.Rows(i)("CodEstado"))
                    cmd.Parameters.AddWithValue("@pVencimiento", dtCheque.Rows(i)("Vencimiento"))
                    cmd.Parameters.AddWithValue("@pImporte", impor)
                    cmd.Parameters.AddWithValue("@pCotizacion1", c1)
                    cmd.Parameters.AddWithValue("@pCotizacion2", c2)
                    cmd.Parameters.AddWithValue("@pNumCheque", "" & dtCheque.Rows(i)("Numero"))
                    cmd.Parameters.AddWithValue("@pLibrador", "" & dtCheque.Rows(i)("Librador"))
                    cmd.ExecuteNonQuery()
                Next

                sql = ""
                For i As Integer = 0 To dtTarjeta.Rows.Count - 1
                    linea = dtTarjeta.Rows(i)("Linea")
                    rowFila = dtFormaCobro.Rows.Find(linea)
                    c1 = rowFila("Cotizacion1")
                    c2 = rowFila("Cotizacion2")
                    impor = rowFila("Importe")

                    c1 = c1.Replace(".", "")
                    c1 = c1.Replace(",", ".")

                    c2 = c2.Replace(".", "")
                    c2 = c2.Replace(",", ".")

                    impor = impor.Replace(".", "")
                    impor = impor.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, " & _
                                              "CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & linea & ", " & codIngreso & ", @pCodTarjeta, " & _
                                "@pNumero, @pImporte, 0, @pCodMoneda, " & _
                                "@pCotizacion1, @pCotizacion2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCodTarjeta", dtTarjeta.Rows(i)("CodTarjeta"))
                    cmd.Parameters.AddWithValue("@pNumero", dtTarjeta.Rows(i)("Numero"))
                    cmd.Parameters.AddWithValue("@pImporte", impor)
                    cmd.Parameters.AddWithValue("@pCodMoneda", rowFila("CodMoneda"))
                    cmd.Parameters.AddWithValue("@pCotizacion1", c1)
                    cmd.Parameters.AddWithValue("@pCotizacion2", c2)
                    cmd.ExecuteNonQuery()
                Next

                Dim codFormaCobro As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)
                For i As Integer = 0 To dtNotaCredito.Rows.Count - 1
                    linea = dtNotaCredito.Rows(i)("Linea")
                    rowFila = dtFormaCobro.Rows.Find(linea)

                    If codFormaCobro = 0 Then
                        codFormaCobro = rowFila("CODFORCOBRO")
                    End If

                    c1 = rowFila("Cotizacion1")
                    c2 = rowFila("Cotizacion2")
                    impor = rowFila("Importe")

                    c1 = c1.Replace(".", "")
                    c1 = c1.Replace(",", ".")

                    c2 = c2.Replace(".", "")
                    c2 = c2.Replace(",", ".")

                    impor = impor.Replace(".", "")
                    impor = impor.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, " & _
                                                 "CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & linea & ", " & codIngreso & ", " & codFormaCobro & ", " & _
                                "@pNumero, @pImporte, 0, @pCodMoneda, " & _
                                "@pCotizacion1, @pCotizacion2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pNumero", dtNotaCredito.Rows(i)("Numero"))
                    cmd.Parameters.AddWithValue("@pImporte", impor)
                    cmd.Parameters.AddWithValue("@pCodMoneda", rowFila("CodMoneda"))
                    cmd.Parameters.AddWithValue("@pCotizacion1", c1)
                    cmd.Parameters.AddWithValue("@pCotizacion2", c2)
                    cmd.ExecuteNonQuery()
                Next

            End If

            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Ventas", _
                               sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                               sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) + "  ", _
                               numeroVenta, _
                               sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
                               cotizacion1, cotizacion2, _
                               fechaVenta, Now.ToShortDateString, _
                               "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), _
                               importe_cobrar, _
                               detalles.Rows.Count, _
                               1, _
                               0, _
                               0, codUsuario, codEmpresa, cmd)

            ta.Commit()

            Return codVenta

        Catch ex As SqlException
            MsgBox("Error" & vbCrLf & ex.Message)
            Try
                ta.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                If ta.Connection IsNot Nothing Then
                    MsgBox("Error" + vbCrLf + ex2.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" + vbCrLf + ex.Message)
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Private Shared Function ValorOpcional(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor.Trim().ToUpperInvariant() = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

End Class
