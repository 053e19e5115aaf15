' Closes a branch's open general inventory counts in one transaction. It logs counted versus
' system stock for each product, posts surplus and shortage adjustments with their detail lines
' and cost totals, then rebuilds branch stock from the counts and marks the counts closed. Reads
' run on a second connection through cmd1, while every write goes through cmd2 on the
' transactional connection, so inserts can run while a reader is open. Both adjustment passes
' share the parameters bound once on cmd2, the strFecha timestamp and the codajuste header code.
' Both passes must run before stock is reset, because their queries read the PRODUCTOSUCURSAL
' quantities that the last step overwrites.
Imports BD
Imports System.Data.SqlClient


Partial Public Class Inventario_Cierre

#Region "VARIABLES"
    ''' <summary>
    ''' CierreInventarioGeneralConAjuste declares its own local Tran and costoultimo, so it neither
    ''' reads nor changes these two fields.
    ''' </summary>
    Dim Tran As SqlTransaction
    Dim max2 As Funcion.numerador
    Dim max3 As Funcion.numerador
    Dim max4 As Funcion.numerador
    Dim maxmov As Funcion.numerador
    Dim maxinv As Funcion.numerador
    Dim maxdevo As Funcion.numerador
    Dim maxrecep As Funcion.numerador
    Dim maxtrans As Funcion.numerador
    Dim maxcompra As Funcion.numerador
    Dim maxsoliaut As Funcion.numerador
    Dim Aud As SentAuditoria.TAuditoria
    Dim existe As Integer
    Dim CodDetalle As Long
    Dim cantproducto As Decimal
    Dim costoultimo As Decimal
    Dim codinventariodefectuoso As Long
    Dim Existedf As Integer
    Dim dia As Integer
    Dim mes As Integer
    Dim ano As Integer
    Dim hora As Integer
    Dim minuto As Integer
    Dim segundo As Integer
    Dim bus As Funcion.Busq
    Dim a As DateTime
    Dim t1 As Decimal
    Dim t2 As Decimal
    Dim t3 As Decimal
    Dim sql2 As String
#End Region

    ''' <summary>
    ''' Sucursal is used only for the DETPC numbering lookup and update. codigo_sucursal selects
    ''' inventories and stock and is stored on every row written. Returns 0 after commit, 1 when any
    ''' step throws, and 2 when LeerInventarioGeneral yields no rows.
    ''' </summary>
    Public Function CierreInventarioGeneralConAjuste(ByVal Sucursal As Integer, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String, ByVal codigo_ip As Integer, ByVal codigo_comprobante As Long, ByVal conceptomas As Long, ByVal conceptomenos As Long, ByVal codmoneda As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Long
        Dim codajuste As Long
        ser = New BD.ABD
        cnn = New SqlConnection
        cmd2 = New SqlCommand
        cnn = ser.Abrir()
        Dim cnnTrans As SqlConnection = cnn
        ' The transaction name is repeated in the Rollback call in the outer Catch.
        Dim Tran As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreInventario")
        cmd2.Connection = cnn
        cmd2.Transaction = Tran
        ' These parameters stay on cmd2 for the whole run, so every later CommandText can refer to
        ' @FECHA, @CODMONEDA and the quotes; statements that don't mention them still carry them.
        cmd2.Parameters.AddWithValue("@FECHA", fecha)
        cmd2.Parameters.AddWithValue("@CODMONEDA", codmoneda)
        cmd2.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
        cmd2.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
        ' Captured once, so every AJUSTE header and every new PRODUCTOSUCURSAL row from this run
        ' gets the same FECGRA text, while difference rows and stock updates use GETDATE().
        b = Now
        strFecha = b
        '-------PRODUCTOS QUE ESTAN EN EL SISTEMA E INVENTARIO
        '------------USADO PARA DIFERENCIA Y AJUSTE
        Try
            ' The reader lives on this separate connection, which is not part of Tran, so it stays
            ' open while cmd2 executes on cnn, and it does not see rows the transaction has
            ' written.
            ser1 = New BD.ABD
            cnn1 = New SqlConnection
            cmd1 = New SqlCommand
            cnn1 = ser1.Abrir
            'Abre la conex del datareader
            cmd1.Connection = cnn1
            sql = ""
            ' The first half gives each product counted in open general inventories (ESTADO <> 1,
            ' TIPOINVENTARIO = 1): the summed count, current stock (0 without a PRODUCTOSUCURSAL
            ' row), and COSTOPP as closing cost, or ULTIMOCOSTO when COSTOPP is null or 0. The
            ' second half adds uncounted products with negative stock, with a count of 0.
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & _
                  "CASE ISNULL(MAX(P.COSTOPP), 0) WHEN 0 THEN MAX(P.ULTIMOCOSTO) ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE " & _
                  "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO INNER JOIN " & _
                  "PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO " & _
                  " AND PS.CODSUCURSAL = " & codigo_sucursal & " WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & _
                  " AND I.CODEMPRESA = " & codigo_empresa & _
                  " GROUP BY ID.CODPRODUCTO " & _
                  "UNION " & _
                  "SELECT PS.CODPRODUCTO AS CODPRODUCTO, 0 AS CANTIDADENCONTRADA, ISNULL(PS.CANTIDAD, 0) AS STOCKACTUAL, " & _
                  "CASE ISNULL(P.COSTOPP, 0) WHEN 0 THEN P.ULTIMOCOSTO ELSE P.COSTOPP END  AS COSTOPPALCIERRE " & _
                  "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & codigo_sucursal & _
                  " and PS.CANTIDAD<0 " & _
                  " and ps.codproducto not in (select codproducto from INVENTARIODETALLE ID, INVENTARIO I WHERE " & _
                  " I.CODINVENTARIO = ID.CODINVENTARIO and I.ESTADO <> 1 AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " + CStr(codigo_empresa) + ") "
            Dim total As Decimal
            Dim cantrs As Decimal
            Dim costorsmostrar As String
            Dim stocktmp As Decimal
            Dim costoultimo As Decimal
            Try
                ' Difference codes start at the helper's result, or at 1 when it returns 0, and
                ' rise by one per inserted row.
                codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)
                If codDiferencia = 0 Then
                    codDiferencia = 1
                End If
                cmd1.CommandText = sql
                dr = cmd1.ExecuteReader()
                Dim cantreg As Decimal = 1
                Dim costo As String
                Dim stock As String
                Dim costocierre As String
                Dim totalajuste As Decimal = 0
                While dr.Read
                    ' Converts each value to a SQL numeric literal. It drops '.' and turns ','
                    ' into '.', so a culture-formatted "12,5" becomes "12.5"; this relies on the
                    ' current culture using a comma as decimal separator. Here costo holds the
                    ' counted quantity.
                    costo = CStr(dr("CANTIDADENCONTRADA"))
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    stock = CStr(dr("STOCKACTUAL"))
                    stock = stock.Replace(".", "")
                    stock = stock.Replace(",", ".")

                    costocierre = CStr(dr("COSTOPPALCIERRE"))
                    costocierre = costocierre.Replace(".", "")
                    costocierre = costocierre.Replace(",", ".")

                    'hay que insertarlo en inventariodiferencia
                    sql = ""
                    ' Every row of this first query is logged, whether it ends in a surplus, a
                    ' shortage or no difference. Uncounted products with positive stock come only
                    ' from the second query and get no difference row.
                    sql = "INSERT INTO INVENTARIODIFERENCIA" & _
                               "(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA," & _
                               " STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                               "VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & dr("CODPRODUCTO") & ", @FECHA, " & costo & "," & _
                               " " & stock & ", " & costocierre & ", 1, " & codigo_usuario & ", " & _
                               codigo_empresa & ", GETDATE())"
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()

                    codDiferencia = codDiferencia + 1

                    cantrs = CDec(dr("CANTIDADENCONTRADA"))
                    stocktmp = dr("STOCKACTUAL")
                    costoultimo = dr("COSTOPPALCIERRE")

                    ' Positive means surplus. Counted 12 against stock 9 gives 3; an uncounted
                    ' product with stock -4 gives 0 - (-4) = 4.
                    total = cantrs - stocktmp
                    costorsmostrar = total.ToString
                    costorsmostrar = costorsmostrar.Replace(".", "")
                    costorsmostrar = costorsmostrar.Replace(",", ".")

                    If total > CDec(0) Then
                        'AQUI ME TENGO QUE FIJAR SI HAY UN AJUSTE DE DIFERENCIA 
                        'AL CIERRE DE INVENTARIO
                        If cantreg = 20 Then
                            Dim costoajuste As String
                            costoajuste = totalajuste.ToString
                            costoajuste = costoajuste.Replace(".", "")
                            costoajuste = costoajuste.Replace(",", ".")

                            sql = ""
                            sql = " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = " & costoajuste & " " & vbTab & "WHERE CODAJUSTE = " & codajuste & " "
                            cmd2.CommandText = sql
                            cmd2.ExecuteNonQuery()
                            totalajuste = 0
                            cantreg = 1
                        End If

                        If cantreg = 1 Then
                            sql = ""
                            ' Takes the next AJUSTE code as table-wide MAX+1 and the next document
                            ' number as DETPC.ULTIMO+1 for this company, Sucursal, IP and voucher,
                            ' or 1 when no DETPC row exists. It inserts the header with total 0
                            ' and type 1 under conceptomas, stores the number back in DETPC and
                            ' returns the new code.
                            sql = "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & _
                                    "@codAjuste NUMERIC(9) " & vbCrLf & _
                                    "SET @codAjuste = (SELECT ISNULL(MAX(codAjuste),0)+1 FROM ajuste) " & vbCrLf & _
                                    " SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & _
                                    "WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & Sucursal & " AND D.IP = '" & codigo_ip & "' AND D.CODCOMPROBANTE = " & codigo_comprobante & "), 1) " & vbCrLf & _
                                    " INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & _
                                    " VALUES (@codAjuste, @CODMONEDA, " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_comprobante & ", @numero, @FECHA, " & conceptomas & ", 1, @COTIZACION1, @COTIZACION2,  0, '" & strFecha & "') " & vbCrLf & _
                                    "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = '" & codigo_ip & "' AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & Sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & "SELECT @codajuste AS CODIGO "
                            cmd2.CommandText = sql
                            dr2 = cmd2.ExecuteReader()
                            If dr2.HasRows = True Then
                                dr2.Read()
                                codajuste = CLng(dr2.Item("CODIGO"))
                                dr2.Close()
                            End If
                        End If
                        sql = ""
                        ' Both the average-cost and last-cost columns receive the same closing
                        ' cost.
                        sql = "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO) " & _
                    "VALUES (" & dr("CODPRODUCTO") & ", " & codajuste & ", " & costorsmostrar & ", " & costocierre & ", " & costocierre & ") "
                        cmd2.CommandText = sql
                        cmd2.ExecuteNonQuery()
                        ' The header total accumulates quantity times closing cost, so 3 units at
                        ' 5.5 add 16.5.
                        totalajuste = totalajuste + (total * costoultimo)
                        cantreg = cantreg + 1
                    End If
                End While
                ' cantreg is above 1 only when a header was opened and got at least one line, so
                ' this writes the last open header's total.
                If cantreg > 1 Then
                    Dim costoajuste As String
                    costoajuste = totalajuste.ToString
                    costoajuste = costoajuste.Replace(".", "")
                    costoajuste = costoajuste.Replace(",", ".")

                    sql = " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = " & costoajuste & " " & vbTab & "WHERE CODAJUSTE = " & codajuste & " "
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()
                End If
            Catch ex As Exception
                Throw
            Finally
                ' Only the reader is closed here; cnn1 stays open for the shortage pass.
                dr.Close()
            End Try
            sql = ""
            ' Same as the first query, except that the second half takes uncounted products with
            ' positive stock, so their whole stock becomes a shortage.
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & _
                  "CASE ISNULL(MAX(P.COSTOPP), 0) WHEN 0 THEN MAX(P.ULTIMOCOSTO) ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE " & _
                  "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO INNER JOIN " & _
                  "PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO " & _
                  " AND PS.CODSUCURSAL = " & codigo_sucursal & " WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & _
                  " AND I.CODEMPRESA = " & codigo_empresa & _
                  " GROUP BY ID.CODPRODUCTO " & _
                  "UNION " & _
                   "SELECT PS.CODPRODUCTO AS CODPRODUCTO, 0 AS CANTIDADENCONTRADA, ISNULL(PS.CANTIDAD, 0) AS STOCKACTUAL, " & _
                  "CASE ISNULL(P.COSTOPP, 0) WHEN 0 THEN P.ULTIMOCOSTO ELSE P.COSTOPP END  AS COSTOPPALCIERRE " & _
                  "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & codigo_sucursal & _
                  " and PS.CANTIDAD>0 " & _
                  " and ps.codproducto not in (select codproducto from INVENTARIODETALLE ID, INVENTARIO I WHERE " & _
                  " I.CODINVENTARIO = ID.CODINVENTARIO and I.ESTADO <> 1 AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " + CStr(codigo_empresa) + ") "

            Try
                cmd1.CommandText = sql
                dr = cmd1.ExecuteReader()
                Dim cantreg As Decimal = 1
                Dim costo As String
                Dim totalajuste As Decimal = 0
                Dim costototalproductoencontrado As Decimal
                While dr.Read
                    costo = CStr(dr("COSTOPPALCIERRE"))
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    cantrs = CDec(dr("CANTIDADENCONTRADA"))
                    stocktmp = dr("STOCKACTUAL")
                    costototalproductoencontrado = CDec(dr("COSTOPPALCIERRE"))

                    total = cantrs - stocktmp

                    ' Shortages are stored as positive quantities: counted 2 against stock 7 gives
                    ' -5, written as 5.
                    If total < CDec(0) Then
                        total = total * -1
                        costorsmostrar = total.ToString
                        costorsmostrar = costorsmostrar.Replace(".", "")
                        costorsmostrar = costorsmostrar.Replace(",", ".")
                        'AQUI ME TENGO QUE FIJAR SI HAY UN AJUSTE DE FALTANTE AL CIERRE DE INVENTARIO
                        If cantreg = 20 Then
                            Dim costoajuste As String
                            costoajuste = totalajuste.ToString
                            costoajuste = costoajuste.Replace(".", "")
                            costoajuste = costoajuste.Replace(",", ".")

                            sql = ""
                            sql = " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = " & costoajuste & " " & vbTab & "WHERE CODAJUSTE = " & codajuste & " "
                            cmd2.CommandText = sql
                            cmd2.ExecuteNonQuery()

                            totalajuste = 0
                            cantreg = 1
                        End If

                        ' Same header creation as in the surplus pass, but with conceptomenos and
                        ' TIPOAJUSTE 0. The 19-line batching is restarted, since cantreg and
                        ' totalajuste are fresh for this pass.
                        If cantreg = 1 Then
                            sql = ""
                            sql = "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & _
                            "@codAjuste NUMERIC(9) " & vbCrLf & _
                            "SET @codAjuste = (SELECT ISNULL(MAX(codAjuste),0)+1 FROM ajuste) " & vbCrLf & _
                            " SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & _
                            "WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & Sucursal & " AND D.IP = '" & codigo_ip & "' AND D.CODCOMPROBANTE = " & codigo_comprobante & "), 1) " & vbCrLf & _
                            " INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & _
                            " VALUES (@codAjuste, @CODMONEDA, " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_comprobante & ", @numero, @FECHA, " & conceptomenos & ", 0, @COTIZACION1, @COTIZACION2,  0, '" & strFecha & "') " & vbCrLf & _
                            "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = '" & codigo_ip & "' AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & Sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & "SELECT @codajuste AS CODIGO "

                            cmd2.CommandText = sql
                            dr2 = cmd2.ExecuteReader()
                            If dr2.HasRows = True Then
                                dr2.Read()
                                codajuste = CLng(dr2.Item("CODIGO"))
                                dr2.Close()
                            End If
                        End If
                        sql = ""
                        sql = "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO) " & _
                    "VALUES (" & dr("CODPRODUCTO") & ", " & codajuste & ", " & costorsmostrar & ", " & costo & ", " & costo & ") "
                        cmd2.CommandText = sql
                        cmd2.ExecuteNonQuery()
                        ' costototalproductoencontrado is the closing cost read as a number, so 5
                        ' units at 2.0 add 10.0 to the header total.
                        totalajuste = totalajuste + (total * costototalproductoencontrado)
                        cantreg = cantreg + 1
                    End If
                End While
                If cantreg > 1 Then
                    Dim costoajuste As String
                    costoajuste = totalajuste.ToString
                    costoajuste = costoajuste.Replace(".", "")
                    costoajuste = costoajuste.Replace(",", ".")

                    sql = " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = " & costoajuste & " " & vbTab & "WHERE CODAJUSTE = " & codajuste & " "
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()
                End If

            Catch ex As Exception
                Throw
            Finally
                dr.Close()
                ' Both reading passes are done, so the reader connection is released. Later reads
                ' go through cmd2 on the transactional connection.
                ser1.Cerrar(cnn1)
            End Try

            ' Each row read here must carry codinventario, CODPRODUCTO and cantidad.
            Dim drinventario As SqlDataReader = LeerInventarioGeneral(codigo_empresa, codigo_sucursal)
            If drinventario.HasRows Then
                ' Every product of the branch is reset to 0 before the counts are added back, so
                ' products absent from the counts end at 0, matching the shortages posted above.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0 WHERE CODSUCURSAL = " & codigo_sucursal & " "
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()
                Dim tominventario As Long = 0
                Dim existeprod As Integer
                Dim cant As String
                Dim cont As Integer = 0
                While drinventario.Read
                    If cont = 0 Then
                        tominventario = drinventario("codinventario")
                        cont = 1
                    End If

                    sql = ""
                    ' With no matching row the reader is empty and existeprod stays 0. A row with
                    ' a nonzero code sets it to 1.
                    sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & drinventario("CODPRODUCTO") & ""
                    cmd2.CommandText = sql
                    dr = cmd2.ExecuteReader()
                    existeprod = 0
                    Try
                        While dr.Read
                            If dr("existe") = 0 Then
                                existeprod = 0
                            Else
                                existeprod = 1
                            End If
                        End While
                    Catch ex As Exception
                        ' A failure here is only shown and does not stop the closing; existeprod
                        ' then stays 0 and the product takes the insert path.
                        MsgBox(ex.ToString)
                    Finally
                        dr.Close()
                    End Try
                    '---------------------------------------------------

                    cant = CStr(drinventario("cantidad"))
                    ' Same comma-to-period conversion as above, so the count can be embedded as a
                    ' literal.
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")


                    If existeprod = 0 Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                            "VALUES (" & drinventario("Codproducto") & ", " & codigo_sucursal & ", " & cant & ", 0, @FECHA, '" & strFecha & "')"
                    Else
                        sql = ""
                        ' SQL Server evaluates every SET expression against the values before the
                        ' update, so STOCKINICIAL gets the quantity before this row's count is
                        ' added; that is 0 for a product's first inventory row after the reset.
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cant & ", STOCKINICIAL = CANTIDAD, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & drinventario("Codproducto") & ""
                    End If
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()
                    ' Marks an inventory as closed when the rows move on to another codinventario.
                    ' Rows from inventories 4, 4, 7 close 4 on reaching 7, and 7 is closed after
                    ' the loop. ESTADO 1 keeps these inventories out of the next closing's
                    ' queries.
                    If tominventario <> drinventario("codinventario") Then
                        sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & tominventario & ""
                        cmd2.CommandText = sql
                        cmd2.ExecuteNonQuery()
                        tominventario = CLng(drinventario("codinventario"))
                    End If
                End While
                drinventario.Close()
                sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & tominventario & ""
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()
                ' Commit happens only here, after stock has been rebuilt and the inventories
                ' closed.
                Tran.Commit()
                Return 0
            Else
                ' This path never calls Commit, so the difference and adjustment rows written
                ' above are not committed by this method.
                Return 2
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                ' If the rollback itself throws while the transaction still has a connection, the
                ' method returns 1 directly. Otherwise the rollback error is also shown.
                Tran.Rollback("CierreInventario")
            Catch ex2 As SqlException
                If Tran.Connection Is Nothing = False Then
                    Return 1
                Else
                    MsgBox(ex2.ToString)
                End If

            End Try
            Return 1
        Finally
            ser.Cerrar(cnn)
            ' cnnTrans is set from cnn at the start, so it is closed separately only when the cnn
            ' field refers to another connection by the time Finally runs.
            If Not cnnTrans Is cnn Then ser.Cerrar(cnnTrans)
        End Try
    End Function

End Class
