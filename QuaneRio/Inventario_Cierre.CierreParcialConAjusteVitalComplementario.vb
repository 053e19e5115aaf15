' Closes the open partial inventory counts for one branch and company in a single SQL Server
' transaction. A second connection reads the counted detail rows, grouped by product, expiry and
' lot. Three loops then work through those rows on one command bound to the transaction. The first
' adds found quantities to the difference records, the second writes one adjustment per row, and
' the third adds the counted quantity into branch stock and, for expiry-controlled products, into
' per-lot stock. The open inventory headers are then marked closed and the transaction commits; a
' caught error rolls back, shows the message and returns 1 instead of 0.
Imports System.Data.SqlClient

Partial Public Class Inventario_Cierre

    Public Function CierreInventarioParcialConAjuste_vital_Complementario(ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
ByVal codigo_sucursal As Integer, ByVal fecha As String, ByVal IpMaquina As String, ByVal CodComprobante As String, ByVal Mas As String, _
ByVal Menos As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
ByVal DesdeFlia As String, ByVal HastaFlia As String, ByVal DesdeLinea As String, ByVal HastaLinea As String, _
ByVal DesdeTipo As String, ByVal HastaTipo As String, ByVal _Apertura As Long) As Long
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cnnTrans As SqlConnection = cnn
        Dim cmd As SqlCommand = cnn.CreateCommand()
        ' The transaction name must match the one passed to Rollback in the handler below.
        Dim trans As SqlTransaction = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "CierreInventario")
        cmd.Connection = cnn
        cmd.Transaction = trans
        ' These parameters are added once and stay on cmd for every batch run later; only @LOTE is
        ' rewritten per row. Null strings become empty strings, so AddWithValue never receives
        ' Nothing.
        cmd.Parameters.AddWithValue("@IPMAQUINA", If(IpMaquina, ""))
        cmd.Parameters.AddWithValue("@CODCOMPROBANTE", If(CodComprobante, ""))
        cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        cmd.Parameters.AddWithValue("@CONCEPTO", If(Mas, ""))
        cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
        cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
        ' @LOTE starts empty and is overwritten before each batch that uses it.
        cmd.Parameters.AddWithValue("@LOTE", "")

        Dim fechaHora As Date
        ' strFecha is this moment as text in the current culture and is pasted as a quoted literal
        ' into FECGRA, so SQL Server's date format must accept that text.
        fechaHora = Now
        strFecha = fechaHora

        Try
            ' The detail rows are read through a second connection object from a fresh BD.ABD; the
            ' Finally of the inner Try closes it.
            ser1 = New BD.ABD
            cnn1 = New SqlConnection
            cmd1 = New SqlCommand
            cnn1 = ser1.Abrir
            cmd1.Connection = cnn1

            Dim insertTempCabecera As String = ""
            Dim updateDetPC As String = ""

            sql = ""


            Dim precio As String = ""
            Dim cantidad As String = ""

            Dim linea As Decimal
            Dim stockDecimal As Decimal
            Dim diferencia As Decimal
            Dim costoDecimal As Decimal
            Dim stockactual As String
            Dim cantProd As String
            Dim costovital As String

            Dim lineaEncontrada As Decimal
            Dim stockLinea As Decimal
            Dim diferenciaLinea As Decimal
            Dim costoLinea As Decimal
            Dim costoAjuste As String

            Dim manejavenc As String
            Dim dataAdapter As SqlDataAdapter
            Dim dataTable As Data.DataTable

            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " & _
                  "SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, " & _
                  "ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, CASE ISNULL(MAX(P.COSTOPP), 0) WHEN 0 THEN MAX(P.ULTIMOCOSTO) ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE, ISNULL(ID.LOTE,'') AS LOTE, " & _
            "CONVERT(VARCHAR(10),ID.FECHAVCTO,103) AS FECHAVCTO, I.CODINVENTARIOAPERTURA FROM " & _
                  "INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO INNER JOIN " & _
                  "PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO " & _
                                "LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO " & _
                                " AND PS.CODSUCURSAL = " & codigo_sucursal & _
                  " WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & _
" /*AND P.CODFAMILIA BETWEEN " & TextoComentario(DesdeFlia) & " AND " & TextoComentario(HastaFlia) & " AND P.CODLINEA BETWEEN " & TextoComentario(DesdeLinea) & " AND " & TextoComentario(HastaLinea) & _
  "  AND P.CODRUBRO BETWEEN " & TextoComentario(DesdeTipo) & " AND " & TextoComentario(HastaTipo) & "*/ GROUP BY " & _
                  "ID.CODPRODUCTO, ID.FECHAVCTO, ID.LOTE, I.CODINVENTARIOAPERTURA /*UNION  /*ACA ENTRAN LOS NEGATIVOS Y POSITIVOS QUE NO ESTAN EN EL " & _
                  "INVENTARIO*/ " & _
                  "SELECT PS.CODPRODUCTO AS CODPRODUCTO, 0 AS CANTIDADENCONTRADA, ISNULL(PS.CANTIDAD, 0) AS STOCKACTUAL, Case ISNULL(P.COSTOPP, 0) WHEN 0 THEN P.ULTIMOCOSTO ELSE P.COSTOPP END  AS COSTOPPALCIERRE, ISNULL(PS.LOTE,'') AS LOTE, " & _
                  "CONVERT(VARCHAR(10),PS.FECHAVCTO,103) AS FECHAVCTO " & _
                  "FROM PRODUCTOSUCURSALVENCIMIENTO PS  INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO " & _
                                " AND PS.CODSUCURSAL = " & codigo_sucursal & " /*AND P.CODFAMILIA BETWEEN " & TextoComentario(DesdeFlia) & " AND " & TextoComentario(HastaFlia) & " AND P.CODLINEA BETWEEN " & TextoComentario(DesdeLinea) & " AND " & TextoComentario(HastaLinea) & _
  " AND P.CODRUBRO BETWEEN " & TextoComentario(DesdeTipo) & " AND " & TextoComentario(HastaTipo) & "*/" & _
                  " and ps.codproducto not in (select codproducto from INVENTARIODETALLE ID, Inventario I  " & _
              " WHERE(i.CODINVENTARIO = ID.CODINVENTARIO And i.ESTADO <> 1)  AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " " & _
                   " AND I.CODEMPRESA = " & codigo_empresa & " ) */ ORDER BY CODPRODUCTO"

            Try

                Dim sentFFF As Long = 0


                ' Fill loads every row into memory before any write, and leaves cnn1 open because
                ' it was already open.
                dataTable = New DataTable("DETALLE")
                dataAdapter = New SqlDataAdapter(sql, cnn1)
                dataAdapter.Fill(dataTable)

                Dim nrolinea As Integer = 0
                Dim linea_a_ajustar_faltante As Long = 0
                Dim linea_a_ajustar_sobrante As Long = 0

                'ACA VOY A ACTUALIZAR LAS DIFERENCIAS
                'si encontro algo para actualizar en la variable coddiferencia queda cargado con el codigo del registro
                codDiferencia = max.ExecuteScalar("SELECT CODDIFERENCIA FROM INVENTARIODIFERENCIA WHERE CODPRODUCTO = " & dataTable.Rows(0).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODINVENTARIOAPERTURA = " & dataTable.Rows(0).Item("CODINVENTARIOAPERTURA") & " ")

                For i As Integer = 0 To dataTable.Rows.Count - 1

                    manejavenc = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & dataTable.Rows(i).Item("CODPRODUCTO"))

                    nrolinea = nrolinea + 1
                    ' Quantities become SQL literals by converting to text in the current culture,
                    ' removing "." and turning "," into ".". For example, "1.234,5" becomes
                    ' "1234.5". This presumes comma decimals; with dot decimals "2.5" would turn
                    ' into "25".
                    cantidad = dataTable.Rows(i).Item("CANTIDADENCONTRADA")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    stockactual = dataTable.Rows(i).Item("STOCKACTUAL")
                    stockactual = stockactual.Replace(".", "")
                    stockactual = stockactual.Replace(",", ".")

                    precio = dataTable.Rows(i).Item("COSTOPPALCIERRE")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")

                    linea = dataTable.Rows(i).Item("CANTIDADENCONTRADA")
                    stockDecimal = dataTable.Rows(i).Item("STOCKACTUAL")
                    ' Found minus system stock: found 10 and stock 4 give 6, while found 2 and
                    ' stock 5 give -3.
                    diferencia = linea - stockDecimal

                    If sentFFF = 0 Then
                        sentFFF = 1
                    End If
                    sql = ""
                    ' The difference row is matched by product, branch and the row's opening
                    ' inventory. Because the counted quantity is added, a product spread over
                    ' several expiry or lot rows accumulates all of them.
                    codDiferencia = max.ExecuteScalar("SELECT CODDIFERENCIA FROM INVENTARIODIFERENCIA WHERE CODPRODUCTO = " & dataTable.Rows(i).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODINVENTARIOAPERTURA = " & dataTable.Rows(i).Item("CODINVENTARIOAPERTURA") & " ")
                    sql = "UPDATE INVENTARIODIFERENCIA SET CANTIDADENCONTRADA = (CANTIDADENCONTRADA + " & cantidad & ") WHERE CODDIFERENCIA = " & codDiferencia
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    ' The absolute cost of the difference is derived here as well; difference 6 at
                    ' cost 2.5 gives 15.
                    costoDecimal = dataTable.Rows(i).Item("COSTOPPALCIERRE")
                    costoDecimal = diferencia * costoDecimal
                    costovital = Math.Abs(costoDecimal)
                    costovital = costovital.Replace(".", "")
                    costovital = costovital.Replace(",", ".")

                Next

                'actualizando los ajustes positivos
                nrolinea = 0
                ' Second pass: each row gets its own adjustment document, so N rows produce N
                ' AJUSTE headers. Each header has one detail line whose LINEANUMERO is the row's
                ' position (1, 2, 3...).
                For i As Integer = 0 To dataTable.Rows.Count - 1
                    nrolinea = nrolinea + 1
                    cantidad = dataTable.Rows(i).Item("CANTIDADENCONTRADA")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    stockactual = dataTable.Rows(i).Item("STOCKACTUAL")
                    stockactual = stockactual.Replace(".", "")
                    stockactual = stockactual.Replace(",", ".")

                    precio = dataTable.Rows(i).Item("COSTOPPALCIERRE")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")


                    manejavenc = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & dataTable.Rows(i).Item("CODPRODUCTO"))

                    lineaEncontrada = dataTable.Rows(i).Item("CANTIDADENCONTRADA")
                    stockLinea = dataTable.Rows(i).Item("STOCKACTUAL")
                    ' Found 10, stock 4 and cost 2.5 give a difference of 6 and a costoLinea of
                    ' 15. Abs makes shortages count positively, so found 2, stock 5 and cost 3
                    ' also add 9 to the header total.
                    diferenciaLinea = lineaEncontrada - stockLinea
                    costoLinea = dataTable.Rows(i).Item("COSTOPPALCIERRE")
                    costoLinea = diferenciaLinea * costoLinea
                    costoAjuste = Math.Abs(costoLinea)
                    costoAjuste = costoAjuste.Replace(".", "")
                    costoAjuste = costoAjuste.Replace(",", ".")

                    ' The detail's CANTIDADAJUSTE is the counted quantity, not the difference; the
                    ' difference only drives the cost total.
                    cantProd = lineaEncontrada.ToString
                    cantProd = cantProd.Replace(".", "").Replace(",", ".")
                    ' @LOTE is set per row before the batch runs. The expiry branch stores it; the
                    ' other branch does not reference it.
                    cmd.Parameters("@LOTE").Value = dataTable.Rows(i).Item("LOTE").ToString()

                    Try
                        If manejavenc = 1 Then

                            ' The batch takes the next CODAJUSTE as MAX+1. It takes the next
                            ' document number as DETPC.ULTIMO+1 for this company, branch, IP and
                            ' voucher, or 1 when no DETPC row exists. In that case the DETPC
                            ' update touches nothing, so every row again gets number 1. The header
                            ' starts with TIPOAJUSTE 1 and TOTALCOSTOAJUSTE 0, and the last UPDATE
                            ' adds this row's cost.
                            insertTempCabecera = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTE NUMERIC(9) " & vbCrLf & _
                                "SET @CODAJUSTE = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf & _
                                "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & _
                                " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IPMAQUINA AND D.CODCOMPROBANTE = @CODCOMPROBANTE" & _
                                "), 1) " & vbCrLf & _
                                "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, " & _
                                "CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) VALUES (@CODAJUSTE, " & codmoneda & ", " & _
                                codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @CODCOMPROBANTE, " & "@numero" & ", @FECHA, " & _
                                "@CONCEPTO, 1, @COTIZACION1, @COTIZACION2, 0, '" & strFecha & "') " & vbCrLf

                            insertTempCabecera = insertTempCabecera & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IPMAQUINA" & _
                                      " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & _
                                      " AND CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                            ' Expiry-controlled products also store FECHAVCTO, the dd/mm/yyyy text
                            ' from the query, so the server must read that literal day first.
                            insertTempCabecera = insertTempCabecera & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, FECHAVCTO, LOTE, LINEANUMERO) VALUES (" & dataTable.Rows(i).Item("CODPRODUCTO") & ", @CODAJUSTE, " & cantProd & ", " & precio & ", " & precio & ", '" & dataTable.Rows(i).Item("FECHAVCTO") & "', @LOTE, " & nrolinea & ") "

                            insertTempCabecera = insertTempCabecera & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & costoAjuste & _
                                  " WHERE CODAJUSTE = @CODAJUSTE " & vbCrLf
                            If insertTempCabecera <> "" Then
                                cmd.CommandText = insertTempCabecera
                                cmd.ExecuteNonQuery()
                            End If

                        Else

                            insertTempCabecera = ""

                            ' Same batch as above, except that the detail insert omits FECHAVCTO
                            ' and LOTE.
                            insertTempCabecera = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTE NUMERIC(9) " & vbCrLf & _
                                "SET @CODAJUSTE = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf & _
                                "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & _
                                " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IPMAQUINA AND D.CODCOMPROBANTE = @CODCOMPROBANTE" & _
                                "), 1) " & vbCrLf & _
                                "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, " & _
                                "CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) VALUES (@CODAJUSTE, " & codmoneda & ", " & _
                                codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @CODCOMPROBANTE, " & "@numero" & ", @FECHA, " & _
                                "@CONCEPTO, 1, @COTIZACION1, @COTIZACION2, 0, '" & strFecha & "') " & vbCrLf

                            insertTempCabecera = insertTempCabecera & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IPMAQUINA" & _
                                      " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & _
                                      " AND CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                            insertTempCabecera = insertTempCabecera & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) VALUES (" & dataTable.Rows(i).Item("CODPRODUCTO") & ", @CODAJUSTE, " & cantProd & ", " & precio & ", " & precio & ", " & nrolinea & ") "

                            insertTempCabecera = insertTempCabecera & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & costoAjuste & _
                                  " WHERE CODAJUSTE = @CODAJUSTE " & vbCrLf
                            If insertTempCabecera <> "" Then
                                cmd.CommandText = insertTempCabecera
                                cmd.ExecuteNonQuery()
                            End If

                        End If

                    Catch ex As Exception
                        ' Rethrowing keeps a failed batch on its way to the rollback in the outer
                        ' handler.
                        Throw
                    End Try

                Next

                'actualizando dets del inventario y el stock
                Dim primera_dife_vez As Long = 0
                Dim cantidadProducto As String = CStr(0)

                ' Third pass: the counted quantity is added to CANTIDAD, not assigned, so existing
                ' stock plus the count is what gets stored.
                For i As Long = 0 To dataTable.Rows.Count - 1

                    manejavenc = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & dataTable.Rows(i).Item("CODPRODUCTO"))
                    If manejavenc = 1 Then

                        cmd.Parameters("@LOTE").Value = dataTable.Rows(i).Item("LOTE").ToString()
                        sql = ""
                        ' Checks for an existing per-lot row; existeproducto stays 0 when no row
                        ' comes back, which leads to an INSERT.
                        sql = "select isnull(codproducto,0) as existe from productosucursalVENCIMIENTO where codsucursal = " & codigo_sucursal & _
                            " and codproducto = " & dataTable.Rows(i).Item("Codproducto") & " AND FECHAVCTO = '" & dataTable.Rows(i).Item("FECHAVCTO") & "' AND LOTE = @LOTE "
                        cmd.CommandText = sql
                        dr = cmd.ExecuteReader
                        Dim existeproducto As Integer = 0
                        Try
                            While dr.Read
                                If dr("existe") = 0 Then
                                    existeproducto = 0
                                Else
                                    existeproducto = 1
                                End If
                            End While
                        Catch
                        Finally
                            ' Closing in Finally frees cmd for the next statement even when
                            ' reading fails.
                            dr.Close()
                        End Try

                        cantidadProducto = dataTable.Rows(i).Item("CANTIDADENCONTRADA")
                        cantidadProducto = cantidadProducto.Replace(".", "").Replace(",", ".")
                        If existeproducto = 0 Then
                            sql = ""
                            ' A new per-lot row starts at the counted quantity, with STOCKINICIAL
                            ' 0 and ULTIMOINVENTARIO set to the closing date.
                            sql = "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, FECHAVCTO, LOTE) VALUES (" & dataTable.Rows(i).Item("Codproducto") & ", " & codigo_sucursal & ", " & cantidadProducto & ", 0, @FECHA, '" & strFecha & "', '" & dataTable.Rows(i).Item("FECHAVCTO") & "', @LOTE)"
                        Else
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD + " & cantidadProducto & " WHERE CODSUCURSAL = " & codigo_sucursal & _
                                  " AND CODPRODUCTO = " & dataTable.Rows(i).Item("Codproducto") & " AND FECHAVCTO = '" & _
                                  dataTable.Rows(i).Item("FECHAVCTO") & "' AND LOTE = @LOTE "
                        End If
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

                    'actualiza PRODUCTOSUCURSAL
                    sql = ""
                    ' Runs for every row, with or without expiry control, so branch stock receives
                    ' the count of each product, expiry and lot row.
                    sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & dataTable.Rows(i).Item("Codproducto") & " "
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Dim existeproducto1 As Integer = 0
                    Try
                        While dr.Read
                            If dr("existe") = 0 Then
                                existeproducto1 = 0
                            Else
                                existeproducto1 = 1
                            End If
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try

                    cantidadProducto = dataTable.Rows(i).Item("CANTIDADENCONTRADA")
                    cantidadProducto = cantidadProducto.Replace(".", "").Replace(",", ".")
                    ' Same insert-or-add rule as for the per-lot table.
                    If existeproducto1 = 0 Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & _
                            dataTable.Rows(i).Item("Codproducto") & ", " & codigo_sucursal & ", " & cantidadProducto & ", 0, @FECHA, '" & strFecha & "')"

                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidadProducto & " WHERE CODSUCURSAL = " & codigo_sucursal & _
                              " AND CODPRODUCTO = " & dataTable.Rows(i).Item("Codproducto") & " "
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

            Catch ex As Exception
                ' The error goes on to the outer handler, which rolls back whatever cmd
                ' already ran inside trans and shows it.
                Throw

            Finally
                ' Closes the read connection whether the passes finished or threw.
                ser1.Cerrar(cnn1)
            End Try

            'cierro las inventariosapertura abiertos
            Dim dt75 As SqlDataReader = LeerInventarioParcialCabecera(codigo_empresa, codigo_sucursal)
            While dt75.Read
                sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & dt75("codinventario") & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End While
            dt75.Close()

            ' Commit happens only after all three passes and the header updates have succeeded.
            trans.Commit()
            Return 0
        Catch ex As Exception
            Try
                ' Rolling back by the same name undoes every statement cmd ran in trans; the
                ' message box then shows the full exception.
                trans.Rollback("CierreInventario")
                MsgBox(ex.ToString)
            Catch exRollback As SqlException
                ' A SqlException from Rollback still ends in 1; other exception types from
                ' Rollback leave the method.
                If trans.Connection IsNot Nothing Then
                    Return 1
                End If
            End Try
            Return 1

        Finally
            ' Runs on every exit path, after commit or rollback, handing the connection back to
            ' ser.
            ser.Cerrar(cnn)
            If Not cnnTrans Is cnn Then ser.Cerrar(cnnTrans)
        End Try

    End Function

    Private Function TextoComentario(ByVal valor As String) As String
        Return If(valor, "").Replace("*", "").Replace("/", "")
    End Function
End Class
