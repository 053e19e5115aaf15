Imports System.Data.SqlClient
Imports BD

Partial Public Class Ventas
#Region "Bloque-6"

    Public Function insertar_Debito_Electronico(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                                ByVal codSucursal As Integer, ByVal codCliente As Long, _
                                ByVal codComprobante As Integer, ByVal numVenta As String, _
                                ByVal fechaVenta As Date, ByVal cotizacion1 As String, _
                                ByVal cotizacion2 As String, _
                                ByVal total_exenta As String, _
                                ByVal total_gravada As String, ByVal total_iva As String, _
                                ByVal total_descuento As String, ByVal porcendescuento As String, _
                                ByVal codvendedor As Integer, ByVal estado As Integer, _
                                ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, _
                                ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, _
                                ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, _
                                ByVal comisionprofesional As String, ByVal codClienteprofesional As String, _
                                ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, _
                                ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal PuntoExpedicion2 As String, _
                                ByVal numCaja As Long, ByVal vuelto As String, _
                                ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, _
                                ByVal dtNotaCredito As DataTable, ByVal codCobrador As String, ByVal stocknegativo As String, _
                                ByVal _importe As String, ByVal _iva As String, ByVal dtMaq As DataTable, ByVal BOLETA As String, ByVal ForPago As String, _
                                ByVal _exento As String, ByVal horario As String, ByVal _llamar As String, _
                                ByVal _llamardesde As String, ByVal _llamarhasta As String, ByVal cobrodesde As String, _
                                ByVal cobrohasta As String, ByVal ModPago As String, _
                                ByVal FecVcto As String, ByVal SucCob As String, ByVal TimbradoVenta As String, _
                                ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, ByVal ordencompra As String, Optional ByVal codPedido As String = "0", _
                                Optional ByVal codpresupuesto As Long = 0L, Optional ByVal entregado As Long = 0L, _
                                Optional ByVal cuotas As String = "0", Optional ByVal whatsapp As String = "", Optional ByVal serie As String = "", _
                                Optional ByVal InicioValidezTimbrado As String = "", Optional ByVal IpMaquinaCob As String = "", _
                                Optional ByVal SucursalCob As String = "", Optional ByVal ruc As String = "", Optional ByVal detmora As DataTable = Nothing) As Long

        Dim codVenta As Long
        Dim codFacRe As Long
        Dim clave As Integer
        Dim codComproNC As Long
        If codPedido = "0" Then
            codPedido = "NULL"
        End If


        codigo_ip = IpMaquinaCob

        Dim cmd As New SqlCommand
        ser = New ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        costo_promedio = 0
        Dim i As Integer
        Dim row As DataRow
        Dim numero As String
        Dim tot As String
        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If
        fecha = Now
        strFecha = fecha.ToString(Formato)
        Dim oTrans As SqlClient.SqlTransaction
        oTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = oTrans
        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")
        _iva = _iva.Replace(".", "")
        _iva = _iva.Replace(",", ".")
        Dim _largo As String = Left(numVenta, 6)
        Dim _largo1 As String = Left(_largo, 3)
        Dim _largo2 As String = Right(_largo, 3)
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pNumSucursal", _largo1)
            cmd.Parameters.AddWithValue("@pNroTimbrado", _largo2)
            cmd.Parameters.AddWithValue("@pSerie", serie)
            cmd.Parameters.AddWithValue("@pModalidad", modalidad)
            cmd.Parameters.AddWithValue("@pDirEnvio", direnvio)
            cmd.Parameters.AddWithValue("@pBoleta", BOLETA)
            cmd.Parameters.AddWithValue("@pHorario", horario)
            cmd.Parameters.AddWithValue("@pLlamar", _llamar)
            cmd.Parameters.AddWithValue("@pLlamarDesde", _llamardesde)
            cmd.Parameters.AddWithValue("@pLlamarHasta", _llamarhasta)
            cmd.Parameters.AddWithValue("@pCobrarDesde", cobrodesde)
            cmd.Parameters.AddWithValue("@pCobrarHasta", cobrohasta)
            cmd.Parameters.AddWithValue("@pWhatsapp", whatsapp)
            cmd.Parameters.AddWithValue("@pInicioValidez", InicioValidezTimbrado)
            cmd.Parameters.Add("@pOrdenCompra", SqlDbType.NVarChar).Value = If(ordencompra = "", CObj(DBNull.Value), CObj(ordencompra))
            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf & "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf & _
                  "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf & "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf & _
                   "@NUMORDEN NUMERIC(18), " & vbCrLf & _
                  "@NUMSUCURSAL AS CHAR(3), " & vbCrLf & _
                  "@NROTIMBRADO AS CHAR(3), " & vbCrLf & _
                  "@TIMBRADO AS VARCHAR(18) " & vbCrLf & _
                  "SET @NUMSUCURSAL = @pNumSucursal" & vbCrLf & _
                  "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) " & _
                  "SET @CONDICION = 10 " & vbCrLf & _
                  "SET @NROTIMBRADO = @pNroTimbrado " & vbCrLf & _
                  "SET @TIMBRADO = (SELECT NROTIMBRADO FROM DETPC D WHERE EXISTS (SELECT 1 FROM PC WHERE PC.IP = D.IP AND PC.CODSUCURSAL = D.CODSUCURSAL AND PC.CODSUCURSALCOB = " & SucCob & ") AND CODCOMPROBANTE = " & codComprobante & " ) " & vbCrLf & _
                  "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "AND D.CODCOMPROBANTE = " & codComprobante & " AND  EXISTS (SELECT NROTIMBRADO FROM DETPC WHERE EXISTS (SELECT 1 FROM PC WHERE PC.IP = D.IP AND PC.CODSUCURSAL = D.CODSUCURSAL AND PC.CODSUCURSALCOB = " & SucCob & "))  ) " & vbCrLf & _
                  "WHILE @CONDICION = 10 " & vbCrLf & _
                  "	BEGIN " & vbCrLf & _
                  "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf & _
                   "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf & _
                  "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1 AND NROTIMBRADO = @TIMBRADO AND SERIE = @pSerie " & vbCrLf & _
                  "       --AND CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                  "       --AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                  "		IF @EXISTE = 0 " & vbCrLf & _
                  "			BEGIN " & vbCrLf & _
                  "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                  "				SET @CONDICION = 20 " & vbCrLf & _
                  "			END " & vbCrLf & _
                  "		ELSE " & vbCrLf & _
                  "			BEGIN " & vbCrLf & _
                  "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                  "			END " & vbCrLf & _
                  "	END " & vbCrLf & _
                  "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, BOLETA, NROTIMBRADO, HORARIO, LLAMAR, LLAMARDESDE, LLAMARHASTA, COBRARDESDE, COBRARHASTA, CODSUCCOBRADOR, CODCOBRADOR, " & vbCrLf & _
                      "                    IMPUTAIVA,	IMPUTAIRE,	IMPUTAIRP_RSP,	NOIMPUTA, WHATSAPP,SERIE,INICIOVALIDEZTIMBRADO,OC)" & vbCrLf & _
                      " VALUES (@CODVENTA, 1, " & codUsuario & ", " & _
                      codEmpresa & ",  " & _
                     codSucursal & ", " & codCliente & ", " & codComprobante & ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & fechaVenta & "', " & porcendescuento & ", " & codvendedor & ", " & tipoVenta & ", 1, 1, @pModalidad, "
            If _exento = 0 Then
                sql = sql & "0, " & _importe - _iva & ", " & _iva & ", " & total_descuento & ", " & estado & ", GETDATE(), " & tipoprecio & ", @pDirEnvio, " & comisionprofesional & ", " & codClienteprofesional & ", NULL, " & codcondicion & ", " & codlista & ", NULL, " & promedioComision & ", " & codPedido & ", " & entregado & ", " & cuotas & ", @pBoleta, @TIMBRADO, @pHorario, @pLlamar, @pLlamarDesde, @pLlamarHasta, @pCobrarDesde, @pCobrarHasta, " & _
                       SucCob & ", " & codCobrador & "," & IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ", @pWhatsapp, @pSerie, @pInicioValidez, @pOrdenCompra) " & vbCrLf & _
                       "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE1 AS NUMERO " & vbCrLf & _
                       "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE  EXISTS (SELECT 1 FROM PC WHERE PC.IP = DETPC.IP AND PC.CODSUCURSAL = DETPC.CODSUCURSAL AND PC.CODSUCURSALCOB = " & SucCob & ")  AND CODCOMPROBANTE = " & codComprobante & " "
            Else
                sql = sql & _importe & ", 0, 0, " & total_descuento & ", " & estado & ", GETDATE(), " & tipoprecio & ", @pDirEnvio, " & comisionprofesional & ", " & codClienteprofesional & ", NULL, " & codcondicion & ", " & codlista & ", NULL, " & promedioComision & ", " & codPedido & ", " & entregado & ", " & cuotas & ", @pBoleta, @TIMBRADO, @pHorario, @pLlamar, @pLlamarDesde, @pLlamarHasta, @pCobrarDesde, @pCobrarHasta, " & _
                      SucCob & ", " & codCobrador & "," & IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ", @pWhatsapp, @pSerie, @pInicioValidez, @pOrdenCompra) " & vbCrLf & _
                  "SELECT @CODVENTA AS CODIGO,@NUMEROCOMPROBANTE1 AS NUMERO " & vbCrLf & _
                  "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE EXISTS (SELECT 1 FROM PC WHERE PC.IP = DETPC.IP AND PC.CODSUCURSAL = DETPC.CODSUCURSAL AND PC.CODSUCURSALCOB = " & SucCob & ")  AND CODCOMPROBANTE = " & codComprobante & " "
            End If
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codVenta = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pRuc", ruc)
            sql = "UPDATE CLIENTES SET RUC = @pRuc, FECGRA = GETDATE() WHERE CODCLIENTE = " & codCliente
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim Detalles1 As String
            Dim Detalles2 As String
            Dim Detalles3 As String
            Dim Detalles4 As String
            Dim Detalles5 As String
            Dim Detalles6 As String
            Dim Detalles7 As String
            Dim Detalles8 As String
            Dim Detalles9 As String
            Dim Detalles10 As String
            Dim Detalles11 As String

            For i = 0 To detalles.Rows.Count - 1
                Detalles3 = detalles.Rows(i)("cantidad")
                Detalles3 = Detalles3.Replace(".", "")
                Detalles3 = Detalles3.Replace(",", ".")
                Detalles1 = detalles.Rows(i)("precioventabruto")
                Detalles1 = Detalles1.Replace(".", "")
                Detalles1 = Detalles1.Replace(",", ".")
                Detalles2 = detalles.Rows(i)("precioventaneto")
                Detalles2 = Detalles2.Replace(".", "")
                Detalles2 = Detalles2.Replace(",", ".")
                Detalles4 = detalles.Rows(i)("precioventalista")
                Detalles4 = Detalles4.Replace(".", "")
                Detalles4 = Detalles4.Replace(",", ".")
                Detalles5 = detalles.Rows(i)("costopromedio")
                Detalles5 = Detalles5.Replace(".", "")
                Detalles5 = Detalles5.Replace(",", ".")
                Detalles6 = detalles.Rows(i)("ultimocosto")
                Detalles6 = Detalles6.Replace(".", "")
                Detalles6 = Detalles6.Replace(",", ".")
                Detalles7 = detalles.Rows(i)("poriva")
                Detalles7 = Detalles7.Replace(".", "")
                Detalles7 = Detalles7.Replace(",", ".")
                Detalles8 = detalles.Rows(i)("pordesc")
                Detalles8 = Detalles8.Replace(".", "")
                Detalles8 = Detalles8.Replace(",", ".")
                Detalles9 = detalles.Rows(i)("porcencomi")
                Detalles9 = Detalles9.Replace(".", "")
                Detalles9 = Detalles9.Replace(",", ".")
                Detalles10 = detalles.Rows(i)("Codigo")
                Detalles11 = detalles.Rows(i)("Descripcion")
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pDescripcion", Detalles11)

                If detalles.Rows(i)("CODPRODUCTO") = 7 _
                Or detalles.Rows(i)("CODPRODUCTO") = 8 _
                Or detalles.Rows(i)("CODPRODUCTO") = 9 Then
                    sql = " "
                Else
                    sql = ""
                    sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO) VALUES (" & detalles.Rows(i)("Codproducto") & ", " & codVenta & ", " & "" & detalles.Rows(i)("codmoneda") & ", " & "" & Detalles3 & ", " & "" & Detalles1 & ", " & "" & Detalles2 & ", " & "" & Detalles4 & ", " & "" & Detalles5 & ", " & "" & Detalles6 & ", " & "" & Detalles7 & ", " & "" & Detalles8 & ", " & "" & Detalles9 & ", " & i & " + 1, " & detalles.Rows(i)("LINEAPEDIDO") & ", @pDescripcion) "
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            If Not detmora Is Nothing Then
                If detmora.Rows.Count > 0 Then
                    For D = 0 To detmora.Rows.Count - 1
                        Dim PROD As String
                        Dim VENT As String
                        Dim MONEDA As String
                        Dim PRECIO As Decimal
                        Dim gravi As Decimal
                        Dim porciva As Decimal
                        Dim desc As String
                        Dim COSTO1 As Decimal
                        Dim COSTO2 As Decimal
                        Dim COSTO3 As Decimal
                        PROD = detmora.Rows(D)("CODPRODUCTO")
                        VENT = codVenta
                        MONEDA = codMoneda
                        PRECIO = detmora.Rows(D)("PRECIO")
                        gravi = Math.Round(Double.Parse(detmora.Rows(D)("GRAVADA")), 2)
                        porciva = detmora.Rows(D)("PORCENTAJEIVA")
                        desc = detmora.Rows(D)("DESCRIPCION")
                        COSTO1 = 0
                        COSTO2 = 0
                        COSTO3 = 0
                        Dim sqlDet As String = "INSERT INTO VENTASDETALLE " & _
                                                "(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " & _
                                                "PRECIOVENTABRUTO, PRECIOVENTANETO, IVA, LINEANUMERO, " & _
                                                "DESCRIPCIONPRODUCTO, LINEAPEDIDO, PORCENCOMI, [DESC], " & _
                                                "COSTOULTIMO, COSTOPROMEDIO, PRECIOVENTALISTA) VALUES (" & _
                                                PROD & ", " & _
                                                VENT & ", " & _
                                                MONEDA & ", " & _
                                                "1, " & _
                                                PRECIO.ToString(Globalization.CultureInfo.InvariantCulture) & ", " & _
                                                gravi.ToString(Globalization.CultureInfo.InvariantCulture) & ", " & _
                                                porciva.ToString(Globalization.CultureInfo.InvariantCulture) & ", 1, " & _
                                                "@pDescripcion, " & _
                                                "0, 0, 0, " & _
                                                COSTO1 & ", " & _
                                                COSTO2 & ", " & _
                                                COSTO3 & ")"

                        Dim cmdDet As New SqlCommand
                        cmdDet.Connection = cnn
                        cmdDet.CommandText = sqlDet
                        cmdDet.Transaction = oTrans
                        cmdDet.Parameters.AddWithValue("@pDescripcion", desc)
                        cmdDet.ExecuteNonQuery()

                    Next
                End If
            End If

            Dim Cod As String
            Dim Nro As String
            Dim Act1 As String
            Dim Act2 As String
            Dim Act3 As String
            Dim Act4 As String
            Dim Act5 As String
            Dim Act6 As String
            Dim Act7 As String
            Dim Act8 As String
            Dim Cort As String
            Dim Larg As String
            Dim Corta As String
            Dim Cler As String
            Dim Capt As String
            Dim Chocol As String
            Dim Solo As String
            Dim Cocid As String

            Dim ANT1 As String
            Dim ANT2 As String
            Dim ANT3 As String
            Dim ANT4 As String
            Dim ANT5 As String
            Dim ANT6 As String
            Dim ANT7 As String
            Dim ANT8 As String

            For i = 0 To dtMaq.Rows.Count - 1
                Cod = dtMaq.Rows(i)("Cod")
                Cod = Cod.Replace(".", "")
                Cod = Cod.Replace(",", ".")
                Nro = dtMaq.Rows(i)("Nro")
                Nro = Nro.Replace(".", "")
                Nro = Nro.Replace(",", ".")
                Act1 = dtMaq.Rows(i)("ACT")
                Act1 = Act1.Replace(".", "")
                Act1 = Act1.Replace(",", ".")
                Act2 = dtMaq.Rows(i)("ACT" & ChrW(160))
                Act2 = Act2.Replace(".", "")
                Act2 = Act2.Replace(",", ".")
                Act3 = dtMaq.Rows(i)("ACT" & ChrW(160) & ChrW(160))
                Act3 = Act3.Replace(".", "")
                Act3 = Act3.Replace(",", ".")
                Act4 = dtMaq.Rows(i)("ACT" & ChrW(160) & ChrW(160) & ChrW(160))
                Act4 = Act4.Replace(".", "")
                Act4 = Act4.Replace(",", ".")
                Act5 = dtMaq.Rows(i)("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                Act5 = Act5.Replace(".", "")
                Act5 = Act5.Replace(",", ".")
                Act6 = dtMaq.Rows(i)("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                Act6 = Act6.Replace(".", "")
                Act6 = Act6.Replace(",", ".")
                Act7 = dtMaq.Rows(i)("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                Act7 = Act7.Replace(".", "")
                Act7 = Act7.Replace(",", ".")
                Act8 = dtMaq.Rows(i)("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                Act8 = Act8.Replace(".", "")
                Act8 = Act8.Replace(",", ".")

                ANT1 = dtMaq.Rows(i)("ANT")
                ANT1 = ANT1.Replace(".", "")
                ANT1 = ANT1.Replace(",", ".")
                ANT2 = dtMaq.Rows(i)("ANT" & ChrW(160))
                ANT2 = ANT2.Replace(".", "")
                ANT2 = ANT2.Replace(",", ".")
                ANT3 = dtMaq.Rows(i)("ANT" & ChrW(160) & ChrW(160))
                ANT3 = ANT3.Replace(".", "")
                ANT3 = ANT3.Replace(",", ".")
                ANT4 = dtMaq.Rows(i)("ANT" & ChrW(160) & ChrW(160) & ChrW(160))
                ANT4 = ANT4.Replace(".", "")
                ANT4 = ANT4.Replace(",", ".")
                ANT5 = dtMaq.Rows(i)("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                ANT5 = ANT5.Replace(".", "")
                ANT5 = ANT5.Replace(",", ".")
                ANT6 = dtMaq.Rows(i)("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                ANT6 = ANT6.Replace(".", "")
                ANT6 = ANT6.Replace(",", ".")
                ANT7 = dtMaq.Rows(i)("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                ANT7 = ANT7.Replace(".", "")
                ANT7 = ANT7.Replace(",", ".")
                ANT8 = dtMaq.Rows(i)("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                ANT8 = ANT8.Replace(".", "")
                ANT8 = ANT8.Replace(",", ".")

                If Act1 = 0 Then
                    Act1 = ANT1
                End If
                If Act2 = 0 Then
                    Act2 = ANT2
                End If
                If Act3 = 0 Then
                    Act3 = ANT3
                End If
                If Act4 = 0 Then
                    Act4 = ANT4
                End If
                If Act5 = 0 Then
                    Act5 = ANT5
                End If
                If Act6 = 0 Then
                    Act6 = ANT6
                End If
                If Act7 = 0 Then
                    Act7 = ANT7
                End If
                If Act8 = 0 Then
                    Act8 = ANT8
                End If

                Cort = Act1 - ANT1
                Larg = Act2 - ANT2
                Corta = Act3 - ANT3
                Cler = Act4 - ANT4
                Capt = Act5 - ANT5
                Chocol = Act6 - ANT6
                Solo = Act7 - ANT7
                Cocid = Act8 - ANT8

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCod", Cod)
                cmd.Parameters.AddWithValue("@pNro", Nro)
                cmd.Parameters.AddWithValue("@pBoleta", BOLETA)
                cmd.Parameters.AddWithValue("@pAnt1", ANT1)
                cmd.Parameters.AddWithValue("@pAnt2", ANT2)
                cmd.Parameters.AddWithValue("@pAnt3", ANT3)
                cmd.Parameters.AddWithValue("@pAnt4", ANT4)
                cmd.Parameters.AddWithValue("@pAnt5", ANT5)
                cmd.Parameters.AddWithValue("@pAnt6", ANT6)
                cmd.Parameters.AddWithValue("@pAnt7", ANT7)
                cmd.Parameters.AddWithValue("@pAnt8", ANT8)
                cmd.Parameters.AddWithValue("@pAct1", Act1)
                cmd.Parameters.AddWithValue("@pAct2", Act2)
                cmd.Parameters.AddWithValue("@pAct3", Act3)
                cmd.Parameters.AddWithValue("@pAct4", Act4)
                cmd.Parameters.AddWithValue("@pAct5", Act5)
                cmd.Parameters.AddWithValue("@pAct6", Act6)
                cmd.Parameters.AddWithValue("@pAct7", Act7)
                cmd.Parameters.AddWithValue("@pAct8", Act8)
                cmd.Parameters.AddWithValue("@pCons1", Cort)
                cmd.Parameters.AddWithValue("@pCons2", Larg)
                cmd.Parameters.AddWithValue("@pCons3", Corta)
                cmd.Parameters.AddWithValue("@pCons4", Cler)
                cmd.Parameters.AddWithValue("@pCons5", Capt)
                cmd.Parameters.AddWithValue("@pCons6", Chocol)
                cmd.Parameters.AddWithValue("@pCons7", Solo)
                cmd.Parameters.AddWithValue("@pCons8", Cocid)
                sql = ""
                sql = "DECLARE @CORTO AS VARCHAR(10), @LARGO AS VARCHAR(10), @CORTADO AS VARCHAR(10), @CLECHE AS VARCHAR(10), @CAPU AS VARCHAR(10), @CHOCO AS VARCHAR(10), @SOLA AS VARCHAR(10), @COCIDO AS VARCHAR(10), @NRO AS VARCHAR(10) " & _
                       "SET @NRO = (SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @pCod) " & _
                       "UPDATE MAQUINACLIENTE SET BOLETA = @pBoleta, CORTOAN = @pAnt1, LARGOAN = @pAnt2, CORTADOAN = @pAnt3, CLECHEAN = @pAnt4, CAPUAN = @pAnt5, CHOCOAN = @pAnt6, SOLAAN = @pAnt7, COCIDOAN = @pAnt8, CORTOAC = @pAct1, LARGOAC = @pAct2, CORTADOAC = @pAct3, CLECHEAC = @pAct4, CAPUAC = @pAct5, CHOCOAC = @pAct6, SOLAAC = @pAct7, COCIDOAC = @pAct8, FECGRA = GETDATE() WHERE CODCLIENTE = " & codCliente & " AND CODMAQUINA = @NRO AND NUMMAQUINA = @pNro "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                sql = ""
                sql = "INSERT INTO MAQUINACONSUMO(CODMAQUINA, NUMMAQUINA, CODCLIENTE, CODVENTA, CORTO, LARGO, CORTADO, CLECHE, CAPU, CHOCO, SOLA, COCIDO) VALUES((SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @pCod), @pNro, " & codCliente & ", " & codVenta & ", @pCons1, @pCons2, @pCons3, @pCons4, @pCons5, @pCons6, @pCons7, @pCons8)"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pBoleta", BOLETA)
            sql = "UPDATE CLIENTES SET BOLETA = @pBoleta WHERE CODCLIENTE = " & codCliente
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i)("CODPRODUCTO") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Dim existe As Integer = 0
                Dim stock As Decimal = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existe = 0
                    Else
                        existe = 1
                        stock = dr.Item("EXISTENCIA")
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                If CDec(detalles.Rows(i)("cantidad")) > stock And stocknegativo = "0" Then
                    codVenta = 0
                    MsgBox("El producto: " + detalles.Rows(i)("CODIGO") + " " + detalles.Rows(i)("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Function
                Else
                    Detalles3 = detalles.Rows(i)("cantidad")
                    Detalles3 = Detalles3.Replace(".", "")
                    Detalles3 = Detalles3.Replace(",", ".")
                    If existe = 0 Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & detalles.Rows(i)("Codproducto") & ", " & codSucursal & ", " & Detalles3 & " *-1, 0, '" & fechaVenta & "', GETDATE())"
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & Detalles3 & " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & ""
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            Next

            If estado = 0 And Val(ModPago) = 1 Then
                tot = _importe
                tot = tot.Replace(".", "")
                tot = tot.Replace(",", ".")
                sql = ""
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pFecVcto", FecVcto)
                sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                      "VALUES (" & codVenta & ", '1', " & codUsuario & ", " & codEmpresa & ", @pFecVcto, " & tot & ", " & tot & ", GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            End If

            If codpresupuesto > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codVenta & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            If dtFormaCobro.Rows.Count > 0 And Not Val(ModPago) = 1 Then
                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")
                sql = ""
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK) )" & vbCrLf & _
                      "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) " & _
                      "VALUES(@CODIGO, 0, " & _
                      codUsuario & ", " & _
                      codEmpresa & ", " & _
                      numCaja & ", " & _
                      codMoneda & ", " & _
                      cotizacion1 & ", " & _
                      cotizacion2 & ", " & _
                      vuelto & ", " & _
                      "'" & fechaVenta & "', GETDATE(), '', " & codCobrador & ") " & vbCrLf & _
                      "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codVenta & ") " & _
                      "SELECT @CODIGO AS CODIGO "
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    codFacRe = dr.Item("CODIGO")
                    dr.Close()
                End If
                sql = ""

                Dim Det1 As String
                Dim Det2 As String
                Dim Det3 As String
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    Det1 = dtFormaCobro.Rows(i)("Cotizacion1")
                    Det2 = dtFormaCobro.Rows(i)("Cotizacion2")
                    Det3 = dtFormaCobro.Rows(i)("Importe")
                    Det1 = Det1.Replace(".", "")
                    Det1 = Det1.Replace(",", ".")
                    Det2 = Det2.Replace(".", "")
                    Det2 = Det2.Replace(",", ".")
                    Det3 = Det3.Replace(".", "")
                    Det3 = Det3.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                          "VALUES(" & dtFormaCobro.Rows(i)("Linea") & ", " & codFacRe & ", " & dtFormaCobro.Rows(i)("CodForCobro") & ", " & "" & dtFormaCobro.Rows(i)("CodMoneda") & ", " & Det1 & ", " & Det2 & ", " & "" & Det3 & ")"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next

                sql = ""
                For i = 0 To dtCheque.Rows.Count - 1
                    clave = dtCheque.Rows(i)("Linea")
                    row = dtFormaCobro.Rows.Find(clave)
                    Det1 = row("Cotizacion1")
                    Det2 = row("Cotizacion2")
                    Det3 = row("Importe")
                    Det1 = Det1.Replace(".", "")
                    Det1 = Det1.Replace(",", ".")
                    Det2 = Det2.Replace(".", "")
                    Det2 = Det2.Replace(",", ".")
                    Det3 = Det3.Replace(".", "")
                    Det3 = Det3.Replace(",", ".")
                    sql = ""
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pNumCheque", "" & dtCheque.Rows(i)("Numero"))
                    cmd.Parameters.AddWithValue("@pVencimiento", "" & dtCheque.Rows(i)("Vencimiento"))
                    cmd.Parameters.AddWithValue("@pLibrador", "" & dtCheque.Rows(i)("Librador"))
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, " & _
                          "COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " & _
                          "VALUES(" & clave & ", " & _
                          codFacRe & ", " & _
                          dtCheque.Rows(i)("CodBanco") & ", @pNumCheque, " & _
                          "" & _
                          row("CodMoneda") & ", " & _
                          codSucursal & ", " & _
                          dtCheque.Rows(i)("CodEstado") & ", " & _
                          codUsuario & ", " & _
                          codEmpresa & ", " & _
                          "@pVencimiento, " & _
                          Det3 & ", " & _
                          Det1 & ", " & _
                          Det2 & ", GETDATE(), " & _
                          "@pLibrador)"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
                sql = ""
                For i = 0 To dtTarjeta.Rows.Count - 1
                    clave = dtTarjeta.Rows(i)("Linea")
                    row = dtFormaCobro.Rows.Find(clave)
                    Det1 = row("Cotizacion1")
                    Det2 = row("Cotizacion2")
                    Det3 = row("Importe")
                    Det1 = Det1.Replace(".", "")
                    Det1 = Det1.Replace(",", ".")
                    Det2 = Det2.Replace(".", "")
                    Det2 = Det2.Replace(",", ".")
                    Det3 = Det3.Replace(".", "")
                    Det3 = Det3.Replace(",", ".")
                    sql = ""
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pNumTarjeta", "" & dtTarjeta.Rows(i)("Numero"))
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & clave & ", " & _
                          codFacRe & ", " & _
                          dtTarjeta.Rows(i)("CodTarjeta") & ", " & _
                          "" & _
                          "@pNumTarjeta, " & _
                          Det3 & ", " & _
                          "0, " & _
                          row("CodMoneda") & ", " & _
                          "" & _
                          Det1 & ", " & _
                          Det2 & ")"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
                codComproNC = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    clave = dtNotaCredito.Rows(i)("Linea")
                    row = dtFormaCobro.Rows.Find(clave)
                    If codComproNC = 0 Then codComproNC = row("CODFORCOBRO")
                    Det1 = row("Cotizacion1")
                    Det2 = row("Cotizacion2")
                    Det3 = row("Importe")
                    Det1 = Det1.Replace(".", "")
                    Det1 = Det1.Replace(",", ".")
                    Det2 = Det2.Replace(".", "")
                    Det2 = Det2.Replace(",", ".")
                    Det3 = Det3.Replace(".", "")
                    Det3 = Det3.Replace(",", ".")
                    sql = ""
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pNumNotaCredito", "" & dtNotaCredito.Rows(i)("Numero"))
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & clave & ", " & _
                          codFacRe & ", " & _
                          codComproNC & ", " & _
                          "" & _
                          "@pNumNotaCredito, " & _
                          Det3 & ", " & _
                          "0, " & _
                          row("CodMoneda") & ", " & _
                          "" & _
                          Det1 & ", " & _
                          Det2 & ")"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next

            End If

            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Ventas", "001 - Central", "", numVenta, "GS", 1, 1, fechaVenta, Now.ToShortDateString, "Cliente : " & codCliente, _importe, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            oTrans.Commit()
            Return codVenta

        Catch exc As SqlClient.SqlException
            Try
                oTrans.Rollback("Comprobanteventas")
            Catch ex As SqlClient.SqlException
                If Not oTrans.Connection Is Nothing Then
                    MsgBox("Error" + vbCrLf + ex.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" + vbCrLf + exc.Message)
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

#End Region

End Class
