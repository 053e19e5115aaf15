Imports System.Data.SqlClient

Partial Public Class Inventario


    Public Function CierreInventarioGeneralConAjustes(ByVal Sucursal As Integer, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String, ByVal codigo_ip As Integer, ByVal codigo_comprobante As Long, ByVal conceptomas As Long, ByVal conceptomenos As Long, ByVal pendientes As Boolean, Optional ByVal codmoneda As Long = 1) As Long
        Dim fechaLiteral As String = If(fecha, "").Replace("'", "''")
        Dim cotizacion As String = sentFuncion.Descripcion_Tabla("factorventa", "cotizacion", " fechamovimiento = " & vbCrLf & _
                                 " (select max(fechamovimiento) as Maximo from cotizacion where codempresa = " & codigo_empresa & " and codmoneda =  " & codmoneda & " and fechamovimiento <= '" & fechaLiteral & "') " & vbCrLf & _
                                 " AND CODEMPRESA =  " & codigo_empresa & " and codmoneda = " & codmoneda & " --", "", codigo_empresa, True)
        Dim cotizacion2 As String = sentFuncion.Descripcion_Tabla("factorventa", "cotizacion", "fechamovimiento = " & vbCrLf & _
                                 " (select max(fechamovimiento) as Maximo from cotizacion where codempresa = " & codigo_empresa & " and codmoneda =  9 and fechamovimiento <= '" & fechaLiteral & "') " & vbCrLf & _
                                 "AND CODEMPRESA =  " & codigo_empresa & " and codmoneda = 9 --", "9", codigo_empresa, True)
        Dim resultado As Long
        Dim codigo_ajuste As Long
        ser = New BD.ABD
        cnn = New SqlConnection
        cmd2 = New SqlCommand
        cnn = ser.Abrir()
        Dim cnnTran As SqlConnection = cnn

        'transaccion
        Dim trans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreInventario")
        cmd2.Connection = cnn
        cmd2.Transaction = trans
        cmd2.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        b = DateTime.Parse(Now, formato)
        strFecha = b
        Try
            'CONSULTA PARA OBTENER EL CALCULO DE DIFERENCIA DE EXISTENCIAS ENCONTRADAS EN INVENTARIO Y STOCK DADO POR EL SISTEMA
            ser1 = New BD.ABD
            cnn1 = New SqlConnection
            cmd1 = New SqlCommand
            cnn1 = ser1.Abrir()
            cmd1.Connection = cnn1
            sql = ""
            sql = " SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf &
                    " SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, " & vbCrLf &
                    " ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & vbCrLf &
                    " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO  AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS STOCKACTUAL, " & vbCrLf &
                    " ISNULL((SELECT PS.STOCKINICIAL FROM PRODUCTOSUCURSAL PS " & vbCrLf &
                    " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO  AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS STOCKINICIAL, " & vbCrLf &
                    " ISNULL((SELECT PS.ULTIMOINVENTARIO FROM PRODUCTOSUCURSAL PS " & vbCrLf &
                    " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO  AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), '') AS ULTIMOINVENTARIO, " & vbCrLf &
                    " ISNULL((SELECT PS.COSTOPPALCIERRE FROM PRODUCTOSUCURSAL PS " & vbCrLf &
                    " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS COSTOPPULTIMOINV, " & _
                    " ISNULL((SELECT SUM (VD.CANTIDADVENTA) FROM VENTASDETALLE VD, ventas v " & _
                    " WHERE(VD.CODPRODUCTO = ID.CODPRODUCTO And V.CODEMPRESA = " & codigo_empresa & ") " & _
                    " AND VD.CODVENTA = V.CODVENTA " & _
                    " AND V.ESTADO = 0 AND V.CODSUCURSAL = " & codigo_sucursal & "), 0) " & _
                    " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL FROM VENTASENTREGA VD, ventas V" & _
                    " WHERE VD.CODPRODUCTO =  ID.CODPRODUCTO " & _
                    " AND V.CODVENTA=VD.CODVENTA AND V.ESTADO = 0 AND V.CODEMPRESA = " & codigo_empresa & _
                    " AND V.CODSUCURSAL = " & codigo_sucursal & "),0) " & _
                    " AS PENDIENTE, " & _
                    " max(p.costopp)  AS COSTOPPALCIERRE " & _
                    " FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID " & _
                    " ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
                    " INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO " & _
                    " WHERE I.ESTADO <> 1 " & _
                    " AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & " " & _
                    " AND I.CODEMPRESA = " & codigo_empresa & " " & _
                    " GROUP BY ID.CODPRODUCTO " & _
                    " UNION " & _
                    " SELECT PS.CODPRODUCTO AS CODPRODUCTO, " & _
                    " 0 AS CANTIDADENCONTRADA, " & _
                    " ISNULL(PS.CANTIDAD, 0) AS STOCKACTUAL, " & _
                    " 0 AS STOCKINICIAL, " & _
                    " '' AS ULTIMOINVENTARIO, " & _
                    " 0 AS COSTOPPULTIMOINV, " & _
                    " 0 AS PENDIENTE, " & _
                    " CASE ISNULL(P.COSTOPP, 0) " & _
                    " WHEN 0 THEN P.ULTIMOCOSTO " & _
                    " ELSE P.COSTOPP END " & _
                    " AS COSTOPPALCIERRE " & _
                    " FROM PRODUCTOSUCURSAL PS " & _
                    " INNER JOIN PRODUCTOS P" & _
                    " ON PS.CODPRODUCTO = P.CODPRODUCTO " & _
                    " AND PS.CODSUCURSAL = " & codigo_sucursal & " and PS.CANTIDAD<0 " & _
                    " and ps.codproducto not in (select codproducto from INVENTARIODETALLE ID, " & _
                    " INVENTARIO I " & _
                    " WHERE  I.CODINVENTARIO = ID.CODINVENTARIO and I.ESTADO <> 1 " & _
                    " AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & " " & _
                    " AND I.CODEMPRESA = " & codigo_empresa & ") "

            Try
                codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)
                If codDiferencia = 0 Then
                    codDiferencia = 1
                End If
                cmd1.CommandText = sql
                dr = cmd1.ExecuteReader

                Dim dt As Decimal, dt2 As Decimal = 1, costoAjuste As Decimal = 0
                Dim costoTotal As String = ""


                Dim cantidadEncontrada As String = "", stockActual As String = "",
                pendiente As String = "", Precio As String = "",
                stockInicial As String = "", costoPPULTIMO As String = ""
                While dr.Read


                    cantidadEncontrada = dr.Item("CANTIDADENCONTRADA")
                    cantidadEncontrada = cantidadEncontrada.Replace(".", "")
                    cantidadEncontrada = cantidadEncontrada.Replace(",", ".")

                    stockActual = dr.Item("STOCKACTUAL")
                    stockActual = stockActual.Replace(".", "")
                    stockActual = stockActual.Replace(",", ".")

                    pendiente = dr.Item("PENDIENTE")
                    pendiente = pendiente.Replace(".", "")
                    pendiente = pendiente.Replace(",", ".")

                    Precio = dr.Item("COSTOPPALCIERRE")
                    Precio = Precio.Replace(".", "")
                    Precio = Precio.Replace(",", ".")

                    stockInicial = dr.Item("STOCKINICIAL")
                    stockInicial = stockInicial.Replace(".", "")
                    stockInicial = stockInicial.Replace(",", ".")

                    costoPPULTIMO = dr.Item("COSTOPPULTIMOINV")
                    costoPPULTIMO = costoPPULTIMO.Replace(".", "")
                    costoPPULTIMO = costoPPULTIMO.Replace(",", ".")


                    dt = dr.Item("CANTIDADENCONTRADA") - dr.Item("STOCKACTUAL")
                    Dim dtaux As String = dt.ToString
                    dtaux = dtaux.Replace(".", "")
                    dtaux = dtaux.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, " & _
                          "FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, PENDIENTE, COSTOPPALCIERRE, " & _
                          "STOCKINICIAL, ULTIMOINVENTARIO, COSTOPPULTIMOINV, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                          "VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & dr.Item("CODPRODUCTO") & ", " & _
                            "@FECHA, " & cantidadEncontrada & ", " & stockActual & ", " & pendiente & ", " & _
                            "" & Precio & ",  " & stockInicial & ", '" & dr.Item("ULTIMOINVENTARIO") & "', " & _
                            "" & costoPPULTIMO & ", 1, " & codigo_usuario & ", " & codigo_empresa & _
                            ", GETDATE())"
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()
                    codDiferencia += 1 'INCREMENTADO PARA INSERTAR EN INVENTARIODIFERENCIA

                    If dt > 0 Then
                        If dt2 = 20 Then

                            costoTotal = costoAjuste.ToString
                            costoTotal = costoTotal.Replace(".", "")
                            costoTotal = costoTotal.Replace(",", ".")
                            'ACTUALIZO EL TOTAL DEL COSTO DEL AJUSTE
                            sql = ""
                            sql = " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = " & costoTotal & " " & vbTab & _
                                    "WHERE CODAJUSTE = " & codigo_ajuste & " "

                            cmd2.CommandText = sql
                            cmd2.ExecuteNonQuery()
                            cmd2.CommandTimeout = 30000
                            costoAjuste = 0
                            dt2 = 1
                        End If

                        If dt2 = 1 Then
                            sql = ""
                            sql = "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & _
                                    "@codAjuste NUMERIC(9) " & vbCrLf & _
                                    "SET @codAjuste = (SELECT ISNULL(MAX(codAjuste),0)+1 FROM ajuste) " & vbCrLf & _
                                    " SET @NUMERO = (SELECT  ISNULL(D.ULTIMO+1,1) AS ULTIMO " & _
                                    " FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " " & _
                                    " AND D.CODSUCURSAL = " & Sucursal & " " & _
                                    " AND D.IP = '" & codigo_ip & "' AND D.CODCOMPROBANTE = " & codigo_comprobante & ") " & vbCrLf & _
                                    " INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & _
                                    " CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, " & _
                                    " COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & _
                                    " VALUES (@codAjuste, " & codmoneda & ", " & codigo_usuario & ", " & _
                                    "" & codigo_empresa & ", " & codigo_sucursal & ", " & _
                                    "" & codigo_comprobante & ", @numero, @FECHA, " & _
                                    "" & conceptomas & ", 1, " & _
                                    "" & cotizacion & ", " & cotizacion2 & ", " & _
                                    " 0, '" & strFecha & "') " & vbCrLf & _
                                    "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = '" & codigo_ip & "' AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & Sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante

                            sql = sql & "SELECT @codajuste AS CODIGO "
                            cmd2.CommandText = sql
                            cmd2.CommandTimeout = 30000
                            dr2 = cmd2.ExecuteReader
                            If dr2.HasRows Then
                                dr2.Read()
                                codigo_ajuste = dr2.Item("CODIGO")
                                dr2.Close()
                            End If

                        End If
                        sql = ""
                        sql = "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO) " & _
                              "VALUES (" & dr.Item("CODPRODUCTO") & ", " & codigo_ajuste & ", " & _
                              "" & dtaux & ", " & _
                              "" & Precio & ", " & _
                              "" & Precio & ") "
                        cmd2.CommandText = sql
                        cmd2.ExecuteNonQuery()
                        cmd2.CommandTimeout = 30000
                        costoAjuste = costoAjuste + (dt * CDec(dr.Item("COSTOPPALCIERRE")))
                        dt2 = dt2 + 1
                    End If

                End While
                If dt2 > 1 Then
                    costoTotal = costoAjuste.ToString
                    costoTotal = costoTotal.Replace(".", "")
                    costoTotal = costoTotal.Replace(",", ".")
                    cmd2.CommandText = " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = " & costoTotal & " WHERE CODAJUSTE = " & codigo_ajuste & " "
                    cmd2.ExecuteNonQuery()
                End If
            Catch t As Exception
                MsgBox(t.ToString)
                Throw
            Finally
                dr.Close()
                ser1.Cerrar(cnn1)
            End Try

            cnn1 = ser1.Abrir()
            cmd1.Connection = cnn1
            sql = ""
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, " & _
                    "ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, CASE ISNULL(MAX(P.COSTOPP), 0) " & _
                    "WHEN 0 THEN MAX(P.ULTIMOCOSTO) " & _
                    "ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE " & _
                    "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID " & _
                    "ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
                    "INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO " & _
                    "LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO  " & _
                    "AND PS.CODSUCURSAL = " & codigo_sucursal & " " & _
                    "WHERE I.ESTADO <> 1 " & _
                    "AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & " " & _
                    "AND I.CODEMPRESA = " & codigo_empresa & " " & _
                    "GROUP BY ID.CODPRODUCTO " & _
                    "UNION " & _
                    "SELECT PS.CODPRODUCTO AS CODPRODUCTO, 0 AS CANTIDADENCONTRADA, " & _
                    "ISNULL(PS.CANTIDAD, 0) AS STOCKACTUAL, CASE ISNULL(P.COSTOPP, 0) WHEN 0 " & _
                    "THEN P.ULTIMOCOSTO ELSE P.COSTOPP END  AS COSTOPPALCIERRE FROM PRODUCTOSUCURSAL PS " & _
                    "INNER JOIN PRODUCTOS P " & _
                    "ON PS.CODPRODUCTO = P.CODPRODUCTO " & _
                    "AND PS.CODSUCURSAL = " & codigo_sucursal & " and PS.CANTIDAD>0  " & _
                    "and ps.codproducto not in (select codproducto from INVENTARIODETALLE ID, " & _
                    "INVENTARIO I " & _
                    "WHERE  I.CODINVENTARIO = ID.CODINVENTARIO and I.ESTADO <> 1 " & _
                    "AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & " " & _
                    "AND I.CODEMPRESA = " & codigo_empresa & ") "

            Try
                Dim dt As Decimal, dt2 As Decimal = 1, costoAjuste As Decimal = 0
                Dim costoTotal As String = ""
                cmd1.CommandText = sql
                dr = cmd1.ExecuteReader
                Dim Precio As String = ""
                Dim cantActual As Decimal, cantEncontrada As Decimal
                Dim costo As Decimal

                While dr.Read
                    Precio = dr.Item("COSTOPPALCIERRE")
                    Precio = Precio.Replace(".", "")
                    Precio = Precio.Replace(",", ".")
                    cantEncontrada = dr.Item("CANTIDADENCONTRADA")
                    cantActual = dr.Item("STOCKACTUAL")
                    costo = dr.Item("COSTOPPALCIERRE")
                    dt = cantEncontrada - cantActual

                    If dt < 0 Then  'DEBIDO A ESO EN POSITIVOS ("dt < 0 ")
                        dt = dt * -1

                        Dim dtaux As String = dt.ToString
                        dtaux = dtaux.Replace(".", "")
                        dtaux = dtaux.Replace(",", ".")

                        If dt2 = 20 Then
                            costoTotal = costoAjuste.ToString
                            costoTotal = costoTotal.Replace(".", "")
                            costoTotal = costoTotal.Replace(",", ".")
                            'ACTUALIZO EL TOTAL DEL COSTO DEL AJUSTE
                            sql = ""
                            sql = " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = " & costoTotal & " " & vbTab & _
                                    "WHERE CODAJUSTE = " & codigo_ajuste & " "

                            cmd2.CommandText = sql
                            cmd2.ExecuteNonQuery()

                            costoAjuste = 0
                            dt2 = 1

                        End If

                        If dt2 = 1 Then
                            sql = ""
                            sql = "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & _
                                    "@codAjuste NUMERIC(9) " & vbCrLf & _
                                    "SET @codAjuste = (SELECT ISNULL(MAX(codAjuste),0)+1 FROM ajuste) " & vbCrLf & _
                                    " SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO" & _
                                    " FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & _
                                    " AND D.CODSUCURSAL = " & Sucursal & _
                                    " AND D.IP = '" & codigo_ip & "' AND D.CODCOMPROBANTE = " & codigo_comprobante & ") " & vbCrLf & _
                                    " INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL," & _
                                    " CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE," & _
                                    " COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & _
                                    " VALUES (@codAjuste, " & codmoneda & ", " & codigo_usuario & ", " & _
                                    "" & codigo_empresa & ", " & codigo_sucursal & ", " & _
                                    "" & codigo_comprobante & ", @numero, @FECHA, " & _
                                    "" & conceptomenos & ", 0, " & _
                                    "" & cotizacion & ", " & cotizacion2 & ", " & _
                                    " 0, '" & strFecha & "') " & vbCrLf & _
                                    "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = '" & codigo_ip & "' AND CODEMPRESA = " & codigo_empresa & "  AND CODSUCURSAL = " & Sucursal & "  And CODCOMPROBANTE = " & codigo_comprobante
                            sql = sql & "SELECT @codajuste AS CODIGO "
                            cmd2.CommandText = sql
                            dr2 = cmd2.ExecuteReader
                            If dr2.HasRows Then
                                dr2.Read()
                                codigo_ajuste = dr2.Item("CODIGO")
                                dr2.Close()
                            End If

                        End If
                        sql = ""
                        sql = "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO) " & _
                                    "VALUES (" & dr.Item("CODPRODUCTO") & ", " & codigo_ajuste & ", " & _
                                    "" & dtaux & ", " & _
                                    "" & Precio & ", " & _
                                    "" & Precio & ") "
                        cmd2.CommandText = sql
                        cmd2.ExecuteNonQuery()
                        costoAjuste = costoAjuste + (dt * costo)
                        dt2 = dt2 + 1
                    End If
                End While
                If dt2 > 1 Then
                    costoTotal = costoAjuste.ToString
                    costoTotal = costoTotal.Replace(".", "")
                    costoTotal = costoTotal.Replace(",", ".")
                    cmd2.CommandText = " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = " & costoTotal & " WHERE CODAJUSTE = " & codigo_ajuste & " "
                    cmd2.ExecuteNonQuery()
                End If

            Catch t As Exception
                MsgBox(t.ToString)
                Throw
            Finally
                dr.Close()
                ser1.Cerrar(cnn1)
            End Try

            Dim dr1 As SqlDataReader = LeerInventarioGeneral(codigo_empresa, codigo_sucursal, fecha)
            If dr1.HasRows Then
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0, STOCKINICIAL = 0, ULTIMOINVENTARIO = @FECHA " & _
                "WHERE CODSUCURSAL = " & codigo_sucursal & " "
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()

                Dim codinventario As Long = 0
                Dim flag1 As Integer = 0
                Dim existe As Integer = 0
                Dim cantidad As String = ""
                Dim precio As String = ""

                While dr1.Read

                    If flag1 = 0 Then
                        codinventario = dr1.Item("codinventario")
                        flag1 = 1
                    End If

                    sql = ""
                    sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL " & _
                                        "WHERE CODSUCURSAL = " & codigo_sucursal & " " & _
                                        "AND CODPRODUCTO = " & dr1.Item("CODPRODUCTO") & ""
                    cmd2.CommandText = sql
                    dr = cmd2.ExecuteReader
                    existe = 0
                    Try
                        While dr.Read
                            If dr.Item("existe") = 0 Then
                                existe = 0
                            Else
                                existe = 1
                            End If
                        End While
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                    Finally
                        dr.Close()
                    End Try

                    If pendientes = True Then
                        cantidad = dr1.Item("CANTIDADMENOSPENDIENTE")
                    Else
                        cantidad = dr1.Item("cantidad")
                    End If
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    precio = dr1.Item("costoppalcierre")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")


                    If existe = 0 Then
                        sql = ""
                        sql = "INSERT INTO  PRODUCTOSUCURSAL" & _
                              "(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, " & _
                              "ULTIMOINVENTARIO, FECGRA, COSTOPPALCIERRE) " & _
                              "VALUES (" & dr1.Item("Codproducto") & ", " & _
                              "" & codigo_sucursal & ", " & _
                              "" & cantidad & ", " & _
                              "" & cantidad & ", " & _
                              "@FECHA, " & _
                              "'" & strFecha & "', " & _
                              "" & precio & ")"
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & ", " & _
                              "STOCKINICIAL = STOCKINICIAL + " & cantidad & ", " & _
                              "ULTIMOINVENTARIO = @FECHA, " & _
                              "FECGRA = GETDATE(), " & _
                            "COSTOPPALCIERRE =  " & precio & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dr1.Item("Codproducto") & ""
                    End If
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()


                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE =  " & precio & " WHERE CODPRODUCTO = " & dr1.Item("Codproducto") & " "
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()

                    sql = ""
                    sql = "UPDATE PRODUCTOS SET COSTOPP =  " & precio & ", FECHAPP = @FECHA, " & _
                      "USUPP = " & codigo_usuario & " WHERE CODPRODUCTO = " & dr1.Item("Codproducto") & " "
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()


                End While
                dr1.Close()
                ser.Cerrar(cnn)

                Dim dr3 As SqlDataReader = LeerInventarioGeneralCabecera(codigo_empresa, codigo_sucursal)
                While dr3.Read

                    sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & dr3.Item("codinventario") & " "
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()

                End While
                dr3.Close()

                trans.Commit()
                resultado = 0

            Else
                Return 2
            End If
        Catch t As Exception
            MsgBox(t.ToString)
            Try
                trans.Rollback("CierreInventario")
            Catch ex As SqlException
                If trans.Connection IsNot Nothing Then
                    Return 1
                Else
                    MsgBox(ex.ToString())
                End If
            End Try
            resultado = 1
        Finally
            ser.Cerrar(cnn)
            If cnnTran IsNot cnn Then ser.Cerrar(cnnTran)
        End Try
        Return resultado
    End Function


End Class
