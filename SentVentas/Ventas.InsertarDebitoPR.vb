Imports System.Data.SqlClient
Imports BD
Imports SentFuncion
Imports SentRangoComprobanteDetalle
Imports SentAuditoria
Partial Public Class Ventas
    '#############################################################################################################
    '################ FUNCION PARA INSERTAR DATOS DE NOTA DE DEBITO PENDIENTE DE RECIBIR #########################
    '#############################################################################################################
    Function insertar_DebitoPR(ByVal codMoneda As Long, ByVal codUsuario As Long, _
                        ByVal codEmpresa As Long, ByVal codSucursal As Integer, _
                        ByVal codCliente As Long, ByVal codComprobante As Integer, _
                        ByVal numVenta As String, ByVal fechaVenta As Date, _
                        ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                        ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, _
                        ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, _
                        ByVal comisionprofesional As String, ByVal codClienteprofesional As String, _
                        ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, _
                        ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal PuntoExpedicion2 As String, ByVal numCaja As Long, ByVal vuelto As String, _
                        ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal codCobrador As String, ByVal stocknegativo As String, ByVal _importe As String, ByVal _iva As String, _
                        ByVal dtMaq As DataTable, ByVal BOLETA As String, ByVal ForPago As String, ByVal _exento As String, ByVal horario As String, ByVal _llamar As String, _
                        ByVal _llamardesde As String, ByVal _llamarhasta As String, ByVal cobrodesde As String, ByVal cobrohasta As String, ByVal ModPago As String, ByVal FecVcto As String, ByVal SucCob As String, ByVal TimbradoVenta As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0", Optional ByVal whatsapp As String = "", Optional ByVal ruc As String = "", Optional ByVal detmora As DataTable = Nothing) As Long

        Dim codVenta As Long
        Dim comando As New SqlCommand
        Dim numero As String
        Dim cotizacionReferenciaDev As String
        Dim cotizacion As String
        Dim cantidad As String
        Dim precVenta As String
        Dim transacionSQL As SqlTransaction
        Dim precVentaNeto As String
        Dim precVentaLista As String
        Dim codBarra As String
        Dim codProducto As String
        Dim descripcion As String
        Dim precioCosto As String
        Dim iva As String
        Dim desc As String
        Dim porcencomi As String
        Dim cotizacionDevolucion As String
        Dim codCobrado As Long
        Dim importeGs As String
        Dim cantidadMoneda1 As String
        Dim CORTOAC, LARGOAC, CORTADOAC, CLECHEAC, CAPUAC, CHOCOAC, SOLAAC, COCIDOAC As String
        Dim CORTOAN, LARGOAN, CORTADOAN, CLECHEAN, CAPUAN, CHOCOAN, SOLAAN, COCIDOAN As String
        Dim CORTOC, LARGOC, CORTADOC, CLECHEC, CAPUC, CHOCOC, SOLAC, COCIDOC As String

        'AUDITORIA
        Dim fecha As New DateTime

        Dim codVentaNotaCredito As Long
        Dim codFOrmaCobroCheque As Integer

        Dim rowFPCobro As DataRow
        Dim i As Integer

        If codPedido = "0" Then
            codPedido = "NULL"

        End If

        ser = New ABD 'se agrego para el Abrir y cerrar
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir() 'nueva conexion

        costo_promedio = 0
        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If

        'AUDITORIA
        fecha = Date.Parse(Now, formato)
        strFecha = fecha
        transacionSQL = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        comando.Connection = cnn
        comando.Transaction = transacionSQL
        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")


        Try
            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbNewLine &
                      "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbNewLine &
                      "@NUMEROCOMPROBANTE VARCHAR(20), " & vbNewLine &
                      "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbNewLine &
                      "@NUMORDEN NUMERIC(18), " & vbNewLine &
                      "@NUMSUCURSAL AS CHAR(3), " & vbNewLine &
                      "@NROTIMBRADO AS CHAR(3), " & vbNewLine &
                      "@TIMBRADO AS VARCHAR(18) " & vbNewLine &
                      "SET @NUMSUCURSAL = '" & numSucursalPertenece & "'" & vbNewLine &
                      "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) SET @CONDICION = 10 " & vbNewLine &
                      "SET @NROTIMBRADO = '" & PuntoExpedicion2 & "' " & vbNewLine &
                      "SET @TIMBRADO = (SELECT NROTIMBRADO FROM DETPC WHERE CODSUCURSAL = " & codSucursal & " AND CODEMPRESA = " & codEmpresa & "AND CODCOMPROBANTE = " & codComprobante & " AND IP = " & codigo_ip & ") " & vbNewLine &
                      "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbNewLine &
                      "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbNewLine &
                      "AND D.CODSUCURSAL = " & codSucursal & " " & vbNewLine &
                      "AND D.IP = '" & codigo_ip & "' " & vbNewLine &
                      "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbNewLine &
                      "WHILE @CONDICION = 10 " & vbNewLine &
                      "	BEGIN " & vbNewLine &
                      "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbNewLine &
                      "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbNewLine &
                      "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbNewLine &
                      "       AND CODSUCURSAL = " & codSucursal & " " & vbNewLine &
                      "       AND CODCOMPROBANTE = " & codComprobante & " " & vbNewLine &
                      "		IF @EXISTE = 0 " & vbNewLine &
                      "			BEGIN " & vbNewLine &
                      "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbNewLine &
                      "				SET @CONDICION = 20 " & vbNewLine &
                      "			END " & vbNewLine &
                      "		ELSE " & vbNewLine &
                      "			BEGIN " & vbNewLine &
                      "				SET @NUMORDEN = @NUMORDEN + 1 " & vbNewLine &
                      "			END " & vbNewLine &
                      "	END " & vbNewLine &
            "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, BOLETA, NROTIMBRADO, HORARIO, LLAMAR, LLAMARDESDE, LLAMARHASTA, COBRARDESDE, COBRARHASTA, CODSUCCOBRADOR, CODCOBRADOR, " & vbNewLine &
                      "                    IMPUTAIVA,	IMPUTAIRE,	IMPUTAIRP_RSP,	NOIMPUTA, WHATSAPP)" & vbNewLine &
            " VALUES (@CODVENTA, 1, " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & ", " & "/*@NUMEROCOMPROBANTE1*/@NUMVENTA, @NUMORDEN, " & "'" & fechaVenta & "', " & porcendescuento & ", " & codvendedor & ", " & tipoVenta & ", 1, 1, " & "@MODALIDAD, "
            If _exento = 0 Then
                sql = sql & "0, " & (Decimal.Parse(_importe, Globalization.CultureInfo.InvariantCulture) - Decimal.Parse(_iva, Globalization.CultureInfo.InvariantCulture)).ToString(Globalization.CultureInfo.InvariantCulture) & ", " & _iva & ", " & total_descuento & ", " & estado & ", GETDATE(), " & tipoprecio & ", @DIRENVIO, " & comisionprofesional & ", " & codClienteprofesional & ", NULL, " & codcondicion & ", " & codlista & ", NULL, " & promedioComision & ", " & codPedido & ", " & entregado & ", " & cuotas & ", @BOLETA, " & "/*@TIMBRADO*/" & TimbradoVenta & ", " & "@HORARIO, @LLAMAR, @LLAMARDESDE, @LLAMARHASTA, @COBRARDESDE, @COBRARHASTA, " & SucCob & ", " & codCobrador & "," & IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ", @WHATSAPP) " & vbNewLine &
                "SELECT @CODVENTA AS CODIGO, /*@NUMEROCOMPROBANTE*/@NUMVENTA AS NUMERO "
            Else
                sql = sql & _importe & ", 0, 0, " & total_descuento & ", " & estado & ", GETDATE(), " & tipoprecio & ", @DIRENVIO, " & comisionprofesional & ", " & codClienteprofesional & ", NULL, " & codcondicion & ", " & codlista & ", NULL, " & promedioComision & ", " & codPedido & ", " & entregado & ", " & cuotas & ", @BOLETA, " & "/*@TIMBRADO*/" & TimbradoVenta & ", " & "@HORARIO, @LLAMAR, @LLAMARDESDE, @LLAMARHASTA, @COBRARDESDE, @COBRARHASTA, " & SucCob & ", " & codCobrador & "," & IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ", @WHATSAPP) " & vbNewLine &
                "SELECT @CODVENTA AS CODIGO, /*@NUMEROCOMPROBANTE*/@NUMVENTA AS NUMERO "
            End If

            comando.CommandText = sql
            comando.Parameters.Clear()
            comando.Parameters.AddWithValue("@NUMVENTA", If(numVenta, ""))
            comando.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            comando.Parameters.AddWithValue("@DIRENVIO", If(direnvio, ""))
            comando.Parameters.AddWithValue("@BOLETA", If(BOLETA, ""))
            comando.Parameters.AddWithValue("@HORARIO", If(horario, ""))
            comando.Parameters.AddWithValue("@LLAMAR", If(_llamar, ""))
            comando.Parameters.AddWithValue("@LLAMARDESDE", If(_llamardesde, ""))
            comando.Parameters.AddWithValue("@LLAMARHASTA", If(_llamarhasta, ""))
            comando.Parameters.AddWithValue("@COBRARDESDE", If(cobrodesde, ""))
            comando.Parameters.AddWithValue("@COBRARHASTA", If(cobrohasta, ""))
            comando.Parameters.AddWithValue("@WHATSAPP", If(whatsapp, ""))
            dr = comando.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                codVenta = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If


            '#####################################################################################################################################################################################################################################################
            '############################################################################  PARA INSERTAR DETALLES ################################################################################################################################################
            '#####################################################################################################################################################################################################################################################
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precVenta = detalles.Rows(i).Item("precioventabruto")
                precVenta = precVenta.Replace(".", "")
                precVenta = precVenta.Replace(",", ".")
                precVentaNeto = detalles.Rows(i).Item("precioventaneto")
                precVentaNeto = precVentaNeto.Replace(".", "")
                precVentaNeto = precVentaNeto.Replace(",", ".")
                precVentaLista = detalles.Rows(i).Item("precioventalista")
                precVentaLista = precVentaLista.Replace(".", "")
                precVentaLista = precVentaLista.Replace(",", ".")
                precioCosto = detalles.Rows(i).Item("costopromedio")
                precioCosto = precioCosto.Replace(".", "")
                precioCosto = precioCosto.Replace(",", ".")
                cotizacionDevolucion = detalles.Rows(i).Item("ultimocosto")
                cotizacionDevolucion = cotizacionDevolucion.Replace(".", "")
                cotizacionDevolucion = cotizacionDevolucion.Replace(",", ".")
                iva = detalles.Rows(i).Item("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")
                desc = detalles.Rows(i).Item("pordesc")
                desc = desc.Replace(".", "")
                desc = desc.Replace(",", ".")
                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                codProducto = detalles.Rows(i).Item("Codigo")
                descripcion = detalles.Rows(i).Item("Descripcion")

                comando.Parameters.Clear()
                If detalles.Rows(i).Item("CODPRODUCTO") = 7 Or detalles.Rows(i).Item("CODPRODUCTO") = 8 Or detalles.Rows(i).Item("CODPRODUCTO") = 9 Then
                    sql = " "
                Else

                    sql = ""
                    sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO) VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codVenta & ", " & "" & detalles.Rows(i).Item("codmoneda") & ", " & "" & cantidad & ", " & "" & precVenta & ", " & "" & precVentaNeto & ", " & "" & precVentaLista & ", " & "" & precioCosto & ", " & "" & cotizacionDevolucion & ", " & "" & iva & ", " & "" & desc & ", " & "" & porcencomi & ", " & "" & i & " + 1, " & detalles.Rows(i).Item("LINEAPEDIDO") & ", " & "@DESCRIPCION) "
                    comando.Parameters.AddWithValue("@DESCRIPCION", If(descripcion, ""))
                End If
                comando.CommandText = sql
                comando.ExecuteNonQuery()
            Next

            If Not detmora Is Nothing Then
                If detmora.Rows.Count > 0 Then
                    For x = 0 To detmora.Rows.Count - 1
                        Dim v_codProducto As String = detmora.Rows(x).Item("CODPRODUCTO")
                        Dim v_codVenta As String = codVenta
                        Dim v_codMoneda As String = codMoneda
                        Dim v_precVenta As Decimal = detmora.Rows(x).Item("PRECIO")
                        Dim v_precVentaNeto As Decimal = Math.Round(Double.Parse(detmora.Rows(x).Item("GRAVADA")), 2)
                        Dim v_iva As Decimal = detmora.Rows(x).Item("PORCENTAJEIVA")
                        Dim v_descripcion As String = detmora.Rows(x).Item("DESCRIPCION")
                        Dim v_precioCosto2 As Decimal = Nothing
                        Dim v_cotizacionDevolucion2 As Decimal = Nothing
                        Dim v_precVentaLista2 As Decimal = Nothing


                        ' PARA INSERTAR EL COSTO PROMEDIO


                        Dim v_sql As String = "INSERT INTO VENTASDETALLE (CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, IVA, LINEANUMERO, DESCRIPCIONPRODUCTO, LINEAPEDIDO, PORCENCOMI, [DESC], COSTOULTIMO, COSTOPROMEDIO, PRECIOVENTALISTA) VALUES (" & v_codProducto & ", " & v_codVenta & ", " & v_codMoneda & ", 1, " & v_precVenta.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & v_precVentaNeto.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & v_iva.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 1, " & "@DESCRIPCION, " & "0, 0, 0, " & v_cotizacionDevolucion2.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & v_precioCosto2.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & v_precVentaLista2.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"

                        Dim det As New SqlClient.SqlCommand
                        det.Connection = cnn
                        det.CommandText = v_sql
                        det.Parameters.AddWithValue("@DESCRIPCION", If(v_descripcion, ""))
                        det.Transaction = transacionSQL
                        det.ExecuteNonQuery()
                    Next
                End If
            End If
            For i = 0 To dtMaq.Rows.Count - 1
                codBarra = dtMaq.Rows(i).Item("Cod")
                codBarra = codBarra.Replace(".", "")
                codBarra = codBarra.Replace(",", ".")
                numero = dtMaq.Rows(i).Item("Nro")
                numero = numero.Replace(".", "")
                numero = numero.Replace(",", ".")
                CORTOAC = dtMaq.Rows(i).Item("ACT")
                CORTOAC = CORTOAC.Replace(".", "")
                CORTOAC = CORTOAC.Replace(",", ".")
                LARGOAC = dtMaq.Rows(i).Item("ACT" & StrDup(1, ChrW(160)))
                LARGOAC = LARGOAC.Replace(".", "")
                LARGOAC = LARGOAC.Replace(",", ".")
                CORTADOAC = dtMaq.Rows(i).Item("ACT" & StrDup(2, ChrW(160)))
                CORTADOAC = CORTADOAC.Replace(".", "")
                CORTADOAC = CORTADOAC.Replace(",", ".")
                CLECHEAC = dtMaq.Rows(i).Item("ACT" & StrDup(3, ChrW(160)))
                CLECHEAC = CLECHEAC.Replace(".", "")
                CLECHEAC = CLECHEAC.Replace(",", ".")
                CAPUAC = dtMaq.Rows(i).Item("ACT" & StrDup(4, ChrW(160)))
                CAPUAC = CAPUAC.Replace(".", "")
                CAPUAC = CAPUAC.Replace(",", ".")
                CHOCOAC = dtMaq.Rows(i).Item("ACT" & StrDup(5, ChrW(160)))
                CHOCOAC = CHOCOAC.Replace(".", "")
                CHOCOAC = CHOCOAC.Replace(",", ".")
                SOLAAC = dtMaq.Rows(i).Item("ACT" & StrDup(6, ChrW(160)))
                SOLAAC = SOLAAC.Replace(".", "")
                SOLAAC = SOLAAC.Replace(",", ".")
                COCIDOAC = dtMaq.Rows(i).Item("ACT" & StrDup(7, ChrW(160)))
                COCIDOAC = COCIDOAC.Replace(".", "")
                COCIDOAC = COCIDOAC.Replace(",", ".")

                CORTOAN = dtMaq.Rows(i).Item("ANT")
                CORTOAN = CORTOAN.Replace(".", "")
                CORTOAN = CORTOAN.Replace(",", ".")
                LARGOAN = dtMaq.Rows(i).Item("ANT" & StrDup(1, ChrW(160)))
                LARGOAN = LARGOAN.Replace(".", "")
                LARGOAN = LARGOAN.Replace(",", ".")
                CORTADOAN = dtMaq.Rows(i).Item("ANT" & StrDup(2, ChrW(160)))
                CORTADOAN = CORTADOAN.Replace(".", "")
                CORTADOAN = CORTADOAN.Replace(",", ".")
                CLECHEAN = dtMaq.Rows(i).Item("ANT" & StrDup(3, ChrW(160)))
                CLECHEAN = CLECHEAN.Replace(".", "")
                CLECHEAN = CLECHEAN.Replace(",", ".")
                CAPUAN = dtMaq.Rows(i).Item("ANT" & StrDup(4, ChrW(160)))
                CAPUAN = CAPUAN.Replace(".", "")
                CAPUAN = CAPUAN.Replace(",", ".")
                CHOCOAN = dtMaq.Rows(i).Item("ANT" & StrDup(5, ChrW(160)))
                CHOCOAN = CHOCOAN.Replace(".", "")
                CHOCOAN = CHOCOAN.Replace(",", ".")
                SOLAAN = dtMaq.Rows(i).Item("ANT" & StrDup(6, ChrW(160)))
                SOLAAN = SOLAAN.Replace(".", "")
                SOLAAN = SOLAAN.Replace(",", ".")
                COCIDOAN = dtMaq.Rows(i).Item("ANT" & StrDup(7, ChrW(160)))
                COCIDOAN = COCIDOAN.Replace(".", "")
                COCIDOAN = COCIDOAN.Replace(",", ".")

                If CORTOAC = 0 Then
                    CORTOAC = CORTOAN
                End If
                If LARGOAC = 0 Then
                    LARGOAC = LARGOAN
                End If
                If CORTADOAC = 0 Then
                    CORTADOAC = CORTADOAN
                End If
                If CLECHEAC = 0 Then
                    CLECHEAC = CLECHEAN
                End If
                If CAPUAC = 0 Then
                    CAPUAC = CAPUAN
                End If
                If CHOCOAC = 0 Then
                    CHOCOAC = CHOCOAN
                End If
                If SOLAAC = 0 Then
                    SOLAAC = SOLAAN
                End If
                If COCIDOAC = 0 Then
                    COCIDOAC = COCIDOAN
                End If

                CORTOC = CORTOAC - CORTOAN
                LARGOC = LARGOAC - LARGOAN
                CORTADOC = CORTADOAC - CORTADOAN
                CLECHEC = CLECHEAC - CLECHEAN
                CAPUC = CAPUAC - CAPUAN
                CHOCOC = CHOCOAC - CHOCOAN
                SOLAC = SOLAAC - SOLAAN
                COCIDOC = COCIDOAC - COCIDOAN

                sql = ""
                sql = "DECLARE @CORTO AS VARCHAR(10), @LARGO AS VARCHAR(10), @CORTADO AS VARCHAR(10), @CLECHE AS VARCHAR(10), @CAPU AS VARCHAR(10), " &
                    "@CHOCO AS VARCHAR(10), @SOLA AS VARCHAR(10), @COCIDO AS VARCHAR(10), @NRO AS VARCHAR(10) " &
                    "SET @NRO = (SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @CODBARRA) " &
                    "UPDATE MAQUINACLIENTE SET BOLETA = @BOLETA, CORTOAN = '" & CORTOAN & "', LARGOAN = '" & LARGOAN & "', " &
                    "CORTADOAN = '" & CORTADOAN & "', CLECHEAN = '" & CLECHEAN & "', CAPUAN = '" & CAPUAN & "', CHOCOAN = '" & CHOCOAN & "', SOLAAN = '" & SOLAAN & "', " &
                    "COCIDOAN = '" & COCIDOAN & "', CORTOAC = '" & CORTOAC & "', LARGOAC = '" & LARGOAC & "', CORTADOAC = '" & CORTADOAC & "', " &
                    "CLECHEAC = '" & CLECHEAC & "', CAPUAC = '" & CAPUAC & "', CHOCOAC = '" & CHOCOAC & "', SOLAAC = '" & SOLAAC & "', " &
                    "COCIDOAC = '" & COCIDOAC & "', FECGRA = GETDATE() " &
                    "WHERE CODCLIENTE = " & codCliente & " " &
                    "AND CODMAQUINA = @NRO " &
                    "AND NUMMAQUINA = @NUMERO "
                comando.CommandText = sql
                comando.Parameters.Clear()
                comando.Parameters.AddWithValue("@BOLETA", If(BOLETA, ""))
                comando.Parameters.AddWithValue("@CODBARRA", If(codBarra, ""))
                comando.Parameters.AddWithValue("@NUMERO", If(numero, ""))
                comando.ExecuteNonQuery()

                sql = ""
                sql = "INSERT INTO MAQUINACONSUMO(CODMAQUINA, NUMMAQUINA, CODCLIENTE, CODVENTA, CORTO, LARGO, CORTADO, CLECHE, CAPU, CHOCO, SOLA, COCIDO) " &
                    "VALUES((SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @CODBARRA), @NUMERO, " & codCliente & ", " & codVenta & ", '" & CORTOC & "', " &
                    "'" & LARGOC & "', '" & CORTADOC & "', '" & CLECHEC & "', '" & CAPUC & "', " &
                    "'" & CHOCOC & "', '" & SOLAC & "', '" & COCIDOC & "')"
                comando.CommandText = sql
                comando.ExecuteNonQuery()
            Next

            sql = ""
            sql = "UPDATE CLIENTES SET BOLETA = @BOLETA WHERE CODCLIENTE = " & codCliente
            comando.CommandText = sql
            comando.Parameters.Clear()
            comando.Parameters.AddWithValue("@BOLETA", If(BOLETA, ""))
            comando.ExecuteNonQuery()

            '####################################################################################################################################################################################
            '###################### ACTUALIZADO EL STOCK #####################
            '#####################################################################################################################################################################################
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL " &
                      "WHERE CODSUCURSAL = " & codSucursal & " " &
                      "AND CODPRODUCTO = " & detalles.Rows(i).Item("CODPRODUCTO") & ""
                comando.CommandText = sql
                dr = comando.ExecuteReader
                Dim existencia As Integer = 0
                Dim stock As Decimal = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        existencia = 0
                    Else
                        existencia = 1
                        stock = dr("EXISTENCIA")
                    End If
                Catch ex As Exception

                Finally
                    dr.Close()

                End Try

                If detalles.Rows(i).Item("CODPRODUCTO") = 7 Or detalles.Rows(i).Item("CODPRODUCTO") = 8 Or detalles.Rows(i).Item("CODPRODUCTO") = 9 Then
                    Continue For
                End If
                Dim cantidadVentaStock As Decimal = detalles.Rows(i).Item("cantidad")
                If cantidadVentaStock > stock And stocknegativo = "0" Then
                    codVenta = "0"
                    MsgBox("El producto: " + detalles.Rows(i).Item("CODIGO") + " " + detalles.Rows(i).Item("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Function
                End If

                cantidadMoneda1 = detalles.Rows(i).Item("cantidad")
                cantidadMoneda1 = cantidadMoneda1.Replace(".", "")
                cantidadMoneda1 = cantidadMoneda1.Replace(",", ".")


                If existencia = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & "" & codSucursal & ", " & "" & cantidadMoneda1 & " *-1, 0, '" & fechaVenta & "', GETDATE())"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidadMoneda1 & " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                End If
                comando.CommandText = sql
                comando.ExecuteNonQuery()

            Next

            If estado = 0 And Val(ModPago) = 1 Then
                importeGs = _importe
                sql = ""
                sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " &
                      "VALUES (" & codVenta & ", '1', " & codUsuario & ", " & codEmpresa & ", '" & FecVcto & "', " & importeGs & ", " & importeGs & ", GETDATE())"
                comando.CommandText = sql
                comando.ExecuteNonQuery()
            End If

            If codpresupuesto > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET " &
                  "CODVENTAS = " & codVenta & " " &
                  "WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                comando.CommandText = sql
                comando.ExecuteNonQuery()
            End If

            '###############################################################################################################################################
            '############################# PARA INSERTAR EN CAJA CON CODFORPAGO IGUAL A 2 - 3 - 4 - 6 Y SI TIENE ALGUNA NOTA DE CREDITO APLICADO #############################
            '##################### INSERTAR DETALLES DEL COBRO #############################################################################################################
            '###############################################################################################################################################
            If dtFormaCobro.Rows.Count > 0 And Val(ModPago) <> 1 Then

                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")

                sql = ""
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK))" & vbNewLine &
                      "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) " &
                      "VALUES(@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " & codMoneda & ", " & cotizacion1 & ", " & cotizacion2 & ", " & vuelto & ", '" & fechaVenta & "', GETDATE(), '', " & codCobrador & ") " & vbNewLine &
                      "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codVenta & ") SELECT @CODIGO AS CODIGO "
                comando.CommandText = sql
                dr = comando.ExecuteReader
                If dr.HasRows = True Then
                    dr.Read()
                    codCobrado = dr("CODIGO")
                    dr.Close()
                End If

                '################ PARA INSERTAR CAJAFORMACOBRO ################################################################################################################################
                sql = ""
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacionReferenciaDev = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    cotizacion = dtFormaCobro.Rows(i).Item("Cotizacion2")
                    importeGs = dtFormaCobro.Rows(i).Item("Importe")
                    cotizacionReferenciaDev = cotizacionReferenciaDev.Replace(".", "")
                    cotizacionReferenciaDev = cotizacionReferenciaDev.Replace(",", ".")
                    cotizacion = cotizacion.Replace(".", "")
                    cotizacion = cotizacion.Replace(",", ".")
                    importeGs = importeGs.Replace(".", "")
                    importeGs = importeGs.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " &
                          "VALUES(" & dtFormaCobro.Rows(i).Item("Linea") & ", " & "" & codCobrado & ", " &
                                      "" & dtFormaCobro.Rows(i).Item("CodForCobro") & ", " & "" & "" & dtFormaCobro.Rows(i).Item("CodMoneda") & ", " &
                                  "" & cotizacionReferenciaDev & ", " & "" & cotizacion & ", " & "" & "" & importeGs & ")"
                    comando.CommandText = sql
                    comando.ExecuteNonQuery()
                Next

                '############## PARA INSERTAR CAJACHEQUERECIBIDOS #############################################################################################################################
                sql = ""
                For i = 0 To dtCheque.Rows.Count - 1
                    codFOrmaCobroCheque = dtCheque.Rows(i).Item("Linea")
                    rowFPCobro = dtFormaCobro.Rows.Find(codFOrmaCobroCheque)
                    cotizacionReferenciaDev = rowFPCobro.Item("Cotizacion1")
                    cotizacion = rowFPCobro.Item("Cotizacion2")
                    importeGs = rowFPCobro.Item("Importe")
                    cotizacionReferenciaDev = cotizacionReferenciaDev.Replace(".", "")
                    cotizacionReferenciaDev = cotizacionReferenciaDev.Replace(",", ".")
                    cotizacion = cotizacion.Replace(".", "")
                    cotizacion = cotizacion.Replace(",", ".")
                    importeGs = importeGs.Replace(".", "")
                    importeGs = importeGs.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " &
                          "VALUES(" & codFOrmaCobroCheque & ", " & "" & codCobrado & ", " &
                          dtCheque.Rows(i).Item("CodBanco") & ", " &
                          "@NUMCHEQUE, " &
                          "" & "" & rowFPCobro.Item("CodMoneda") & ", " & codSucursal & ", " & dtCheque.Rows(i).Item("CodEstado") & ", " & codUsuario & ", " & codEmpresa & ", " &
                          "'" & dtCheque.Rows(i).Item("Vencimiento") & "', " & importeGs & ", " & cotizacionReferenciaDev & ", " & "" & "" & cotizacion & ", " &
                          "GETDATE(), @LIBRADOR)"
                    comando.CommandText = sql
                    comando.Parameters.Clear()
                    comando.Parameters.AddWithValue("@NUMCHEQUE", dtCheque.Rows(i).Item("Numero").ToString())
                    comando.Parameters.AddWithValue("@LIBRADOR", dtCheque.Rows(i).Item("Librador").ToString())
                    comando.ExecuteNonQuery()
                Next

                '############## PARA INSERTAR EN CAJATARJETAS #################################################################################################################################
                sql = ""
                For i = 0 To dtTarjeta.Rows.Count - 1
                    codFOrmaCobroCheque = dtTarjeta.Rows(i).Item("Linea")
                    rowFPCobro = dtFormaCobro.Rows.Find(codFOrmaCobroCheque)
                    cotizacionReferenciaDev = rowFPCobro.Item("Cotizacion1")
                    cotizacion = rowFPCobro.Item("Cotizacion2")
                    importeGs = rowFPCobro.Item("Importe")
                    cotizacionReferenciaDev = cotizacionReferenciaDev.Replace(".", "")
                    cotizacionReferenciaDev = cotizacionReferenciaDev.Replace(",", ".")
                    cotizacion = cotizacion.Replace(".", "")
                    cotizacion = cotizacion.Replace(",", ".")
                    importeGs = importeGs.Replace(".", "")
                    importeGs = importeGs.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                          "VALUES(" & codFOrmaCobroCheque & ", " & codCobrado & ", " & dtTarjeta.Rows(i).Item("CodTarjeta") & ", @NUMTARJETA, " &
                                      importeGs & ", 0, " & rowFPCobro.Item("CodMoneda") & ", " & "" & cotizacionReferenciaDev & ", " & "" & cotizacion & ")"
                    comando.CommandText = sql
                    comando.Parameters.Clear()
                    comando.Parameters.AddWithValue("@NUMTARJETA", "" & dtTarjeta.Rows(i).Item("Numero"))
                    comando.ExecuteNonQuery()
                Next

                codVentaNotaCredito = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)

                For i = 0 To dtNotaCredito.Rows.Count - 1
                    codFOrmaCobroCheque = dtNotaCredito.Rows(i).Item("Linea")
                    rowFPCobro = dtFormaCobro.Rows.Find(codFOrmaCobroCheque)
                    If codVentaNotaCredito = 0 Then
                        codVentaNotaCredito = rowFPCobro.Item("CODFORCOBRO")
                    End If
                    cotizacionReferenciaDev = rowFPCobro.Item("Cotizacion1")
                    cotizacion = rowFPCobro.Item("Cotizacion2")
                    importeGs = rowFPCobro.Item("Importe")
                    cotizacionReferenciaDev = cotizacionReferenciaDev.Replace(".", "")
                    cotizacionReferenciaDev = cotizacionReferenciaDev.Replace(",", ".")
                    cotizacion = cotizacion.Replace(".", "")
                    cotizacion = cotizacion.Replace(",", ".")
                    importeGs = importeGs.Replace(".", "")
                    importeGs = importeGs.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                          "VALUES(" & codFOrmaCobroCheque & ", " & codCobrado & ", " & codVentaNotaCredito & ", @NUMNOTACREDITO, " &
                                      importeGs & ", 0, " & rowFPCobro.Item("CodMoneda") & ", " & "" & cotizacionReferenciaDev & ", " & "" & cotizacion & ")"
                    comando.CommandText = sql
                    comando.Parameters.Clear()
                    comando.Parameters.AddWithValue("@NUMNOTACREDITO", "" & dtNotaCredito.Rows(i).Item("Numero"))
                    comando.ExecuteNonQuery()
                Next
            End If
            comando.Parameters.Clear()
            auditoria.InsertarMovimiento("Ventas", "001 - Central", "", numVenta, "GS", "1", "1", fechaVenta, Now.ToShortDateString, "Cliente : " & codCliente, _importe, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, comando)

            transacionSQL.Commit()
            Return codVenta

        Catch ex As SqlClient.SqlException
            MsgBox("Error" & vbCrLf & ex.Message)
            Try
                transacionSQL.Rollback("Comprobanteventas")
            Catch ex2 As SqlClient.SqlException
                If Not transacionSQL.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0

        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
