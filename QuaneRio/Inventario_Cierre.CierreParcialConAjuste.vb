' Closes the open partial inventory counts of one company and branch in a single transaction,
' replacing branch stock with the counted quantities. It reads the counts grouped by product,
' expiry and lot on a second connection. It then makes three passes over the rows in product
' order. The first writes one INVENTARIODIFERENCIA row per product with its counted quantity,
' current stock and closing cost. The second books every nonzero stock row of each counted product
' as an AJUSTE voucher, numbered from DETPC, and zeroes that row; the third then writes the counts
' into PRODUCTOSUCURSALVENCIMIENTO and PRODUCTOSUCURSAL, so the second pass must run before the
' third. Finally the inventory headers are marked closed and the transaction is committed, while
' AsignarLoteVencimiento keeps the lot and expiry parameters of the shared command pointing at the
' row being written.
Imports System.Data.SqlClient
Imports BD
Partial Public Class Inventario_Cierre

    ''' <summary>
    ''' Mas and Menos are the concept codes for vouchers that book stock above and below zero.
    ''' IpMaquina and CodComprobante pick the DETPC row that numbers the vouchers, cotizacion1 and
    ''' cotizacion2 are stored on each voucher, and fecha becomes FECHACIERRE, FECHAAJUSTE and
    ''' ULTIMOINVENTARIO. The result is 0 after a successful commit and 1 after an exception has
    ''' rolled the transaction back.
    ''' </summary>
    Public Function CierreInventarioParcialConAjuste(ByVal codigo_usuario As Int64, ByVal codigo_empresa As Int64, ByVal codigo_sucursal As Integer, ByVal fecha As String, ByVal IpMaquina As String, ByVal CodComprobante As String, ByVal Mas As String, ByVal Menos As String, ByVal codmoneda As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal DesdeFlia As String, ByVal HastaFlia As String, _
     ByVal DesdeLinea As String, ByVal HastaLinea As String, ByVal DesdeTipo As String, ByVal HastaTipo As String) As Int64

        ' cnn is not declared in this method, so the open connection lives in state that outlives
        ' the call; the object created by New SqlConnection is replaced at once by the connection
        ' ser.Abrir() returns.
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cnnTrans As SqlConnection = cnn
        Dim com As SqlClient.SqlCommand = cnn.CreateCommand
        ' Every write below runs through com on this transaction. The name CierreInventario is the
        ' one the outer Catch passes to Rollback.
        Dim cnnx As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreInventario") ' Start the transaction
        com.Connection = cnn
        com.Transaction = cnnx
        ' These parameters are added once and stay on com for every statement it runs later.
        ' Appending "" turns a Nothing argument into an empty string, so each parameter always has
        ' a value.
        com.Parameters.Add(New SqlParameter("@pFecha", fecha & ""))
        com.Parameters.Add(New SqlParameter("@pIpMaquina", IpMaquina & ""))
        com.Parameters.Add(New SqlParameter("@pCodComprobante", CodComprobante & ""))
        com.Parameters.Add(New SqlParameter("@pMas", Mas & ""))
        com.Parameters.Add(New SqlParameter("@pMenos", Menos & ""))
        com.Parameters.Add(New SqlParameter("@pCotizacion1", cotizacion1 & ""))
        com.Parameters.Add(New SqlParameter("@pCotizacion2", cotizacion2 & ""))
        ' The time is taken once, so every FECGRA written below as a quoted strFecha literal
        ' carries the same text; the other FECGRA values use the server's GETDATE() instead.
        Dim fec As Date = Now
        strFecha = fec
        Try
            ' A second connection from a fresh BD.ABD serves the reads: the detail query,
            ' MaximoMas1 and the per-product stock tables. It is not enlisted in the transaction,
            ' and the inner Finally closes it before the headers are updated.
            ser1 = New BD.ABD
            cnn1 = New SqlConnection
            cmd1 = New SqlCommand
            cnn1 = ser1.Abrir()
            cmd1.Connection = cnn1
            Dim sqlAjustePositivo As String = ""
            Dim sqlAjusteNegativo As String = ""
            sql = ""
            ' Reads the open counts (ESTADO <> 1, TIPOINVENTARIO 0) of this branch and company as
            ' one row per product, expiry and lot. Each row holds the counted quantity summed
            ' across counts, the branch stock from PRODUCTOSUCURSAL or 0 when there is none, and
            ' COSTOPP as closing cost unless it is null or 0, when ULTIMOCOSTO is used. FECHAVCTO
            ' comes back as dd/mm/yyyy text and a null LOTE as empty. For example, two detail rows
            ' with 5 and 3 units of product 10, lot A, give one row with 8. ORDER BY CODPRODUCTO
            ' keeps each product's rows together, which all three passes rely on.
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, CASE ISNULL(MAX(P.COSTOPP), 0) WHEN 0 THEN MAX(P.ULTIMOCOSTO) ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE, ISNULL(ID.LOTE,'') AS LOTE, CONVERT(VARCHAR(10),ID.FECHAVCTO,103) AS FECHAVCTO " & _
                 "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID " & _
                 "ON I.CODINVENTARIO = ID.CODINVENTARIO INNER JOIN PRODUCTOS P " & _
                 "ON ID.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN PRODUCTOSUCURSAL PS " & _
                 "ON P.CODPRODUCTO = PS.CODPRODUCTO  AND PS.CODSUCURSAL = " & codigo_sucursal & _
                 " WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & _
             " /*AND P.CODFAMILIA BETWEEN @pDesdeFlia AND @pHastaFlia" & _
             " AND P.CODLINEA BETWEEN @pDesdeLinea AND @pHastaLinea" & _
             "  AND P.CODRUBRO BETWEEN @pDesdeTipo AND @pHastaTipo" & _
             "*/ GROUP BY ID.CODPRODUCTO, ID.FECHAVCTO, ID.LOTE " & _
             "/*UNION  " & _
             "/*ACA ENTRAN LOS NEGATIVOS Y POSITIVOS QUE NO ESTAN EN EL INVENTARIO*/ " & _
             "SELECT PS.CODPRODUCTO AS CODPRODUCTO, 0 AS CANTIDADENCONTRADA, ISNULL(PS.CANTIDAD, 0) AS STOCKACTUAL, Case ISNULL(P.COSTOPP, 0) WHEN 0 THEN P.ULTIMOCOSTO ELSE P.COSTOPP END  AS COSTOPPALCIERRE, ISNULL(PS.LOTE,'') AS LOTE, CONVERT(VARCHAR(10),PS.FECHAVCTO,103) AS FECHAVCTO " & _
             "FROM PRODUCTOSUCURSALVENCIMIENTO PS  INNER JOIN PRODUCTOS P " & _
             "ON PS.CODPRODUCTO = P.CODPRODUCTO  AND PS.CODSUCURSAL = " & codigo_sucursal & _
             " /*AND P.CODFAMILIA BETWEEN @pDesdeFlia AND @pHastaFlia" & _
             " AND P.CODLINEA BETWEEN @pDesdeLinea AND @pHastaLinea" & _
             " AND P.CODRUBRO BETWEEN @pDesdeTipo AND @pHastaTipo" & _
             "*/ and ps.codproducto not in (select codproducto from INVENTARIODETALLE ID, Inventario I   " & _
             "WHERE(i.CODINVENTARIO = ID.CODINVENTARIO And i.ESTADO <> 1)  AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " " & _
             " AND I.CODEMPRESA = " & codigo_empresa & " ) */ " & _
             "ORDER BY CODPRODUCTO"
            Try
                Dim codproducto As Long = 0
                Dim dt As New DataTable("DETALLE")
                Dim da As New SqlDataAdapter(sql, cnn1)
                da.SelectCommand.Parameters.Add(New SqlParameter("@pDesdeFlia", DesdeFlia & ""))
                da.SelectCommand.Parameters.Add(New SqlParameter("@pHastaFlia", HastaFlia & ""))
                da.SelectCommand.Parameters.Add(New SqlParameter("@pDesdeLinea", DesdeLinea & ""))
                da.SelectCommand.Parameters.Add(New SqlParameter("@pHastaLinea", HastaLinea & ""))
                da.SelectCommand.Parameters.Add(New SqlParameter("@pDesdeTipo", DesdeTipo & ""))
                da.SelectCommand.Parameters.Add(New SqlParameter("@pHastaTipo", HastaTipo & ""))
                da.Fill(dt)
                Dim cantidad As Integer = 0
                ' "0" means no product has been seen yet, so a product whose code is 0 would be
                ' taken for this mark.
                Dim CodProdAux As String = 0
                Dim flag As String
                ' CantContada and CantStock hold the running totals of the product being grouped
                ' until its INVENTARIODIFERENCIA row is written.
                Dim CantContada As Long = 0
                Dim CantStock As Long = 0
                Dim CantContadaStr As String
                Dim CantStockStr As String
                Dim CostoOPal As String
                Dim fechaVcto As String
                Dim Lote As String

                ' MaximoMas1 supplies the first CODDIFERENCIA, read on cnn1. Each difference row
                ' written afterwards increments it, and a value of 0 is turned into 1 before any
                ' insert.
                codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)

                ' First pass: one INVENTARIODIFERENCIA row per product. A product's row is written
                ' only when the next product starts, so the last product is written after the
                ' loop. Example: rows (10, 5), (10, 3), (12, 7) write product 10 with 8 counted
                ' while handling row 2, and product 12 with 7 after the loop.
                For i1 As Integer = 0 To dt.Rows.Count - 1
                    ' MANEJAVENC is read for each row. A value of 1 means stock is kept per lot
                    ' and expiry, which selects PRODUCTOSUCURSALVENCIMIENTO and the lot columns;
                    ' any other value uses PRODUCTOSUCURSAL alone.
                    flag = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & dt.Rows(i1).Item("CODPRODUCTO"))
                    If flag = 1 Then
                        ' Lot and expiry are kept only for products that manage expiry. The values
                        ' left from the final row feed the insert after the loop.
                        fechaVcto = dt.Rows(i1).Item("FECHAVCTO")
                        Lote = dt.Rows(i1).Item("LOTE")
                    Else
                        fechaVcto = ""
                        Lote = ""
                    End If


                    If flag = 1 Then
                        If CodProdAux = "0" Then
                            CodProdAux = dt.Rows(i1).Item("CODPRODUCTO")
                        End If
                        ' On the same product the row's count is added. The stock total is
                        ' recomputed with the same query on every row of the run, summing all lot
                        ' rows of the product in this branch.
                        If dt.Rows(i1).Item("CODPRODUCTO") = CodProdAux Then
                            CantContada = CantContada + dt.Rows(i1).Item("CANTIDADENCONTRADA")
                            CantStock = CInt(sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(i1).Item("CODPRODUCTO") & " "))
                        Else
                            ' A new product has started, so the finished run of CodProdAux is
                            ' written with its totals. CostoOPal still holds the previous row's
                            ' cost because it is reassigned only at the end of each iteration.
                            If codDiferencia = 0 Then
                                codDiferencia = 1
                            End If
                            ' TIPOINVENTARIO 0 matches the counts selected above. FECHACIERRE is
                            ' bound from @pFecha, and lot and expiry from the parameters set on
                            ' the next line.
                            Me.sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, FECHAVCTO, LOTE) VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & CodProdAux & _
                                    ", @pFecha, " & CantContada & ", " & CantStock & ", " & CostoOPal & ", 0, " & codigo_usuario & ", " & codigo_empresa & _
                                     ", GETDATE(), @pFechaVcto, @pLote)"
                            ' Lot and expiry come from row i1 - 1, the last row of the finished
                            ' run. That row always exists, because a change of product can only be
                            ' seen from the second row on.
                            AsignarLoteVencimiento(com, dt.Rows(i1 - 1).Item("FECHAVCTO") & "", dt.Rows(i1 - 1).Item("LOTE") & "")
                            com.CommandText = sql
                            com.ExecuteNonQuery()
                            ' After the insert, the totals restart from the current row, which
                            ' opens the next product's run.
                            codDiferencia = codDiferencia + 1
                            CantContada = 0
                            CantStock = 0
                            CantContada = CantContada + dt.Rows(i1).Item("CANTIDADENCONTRADA")
                            CantStock = sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(i1).Item("CODPRODUCTO") & " ")

                        End If
                        CodProdAux = dt.Rows(i1).Item("CODPRODUCTO")
                    Else
                        ' Same grouping as above for products without expiry. Stock comes from
                        ' PRODUCTOSUCURSAL, and the difference row has no lot or expiry columns.
                        If CodProdAux = "0" Then
                            CodProdAux = dt.Rows(i1).Item("CODPRODUCTO")
                        End If
                        If dt.Rows(i1).Item("CODPRODUCTO") = CodProdAux Then
                            CantContada = CantContada + dt.Rows(i1).Item("CANTIDADENCONTRADA")
                            CantStock = sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(i1).Item("CODPRODUCTO") & " ")
                        Else
                            If codDiferencia = 0 Then
                                codDiferencia = 1
                            End If
                            Me.sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & CodProdAux & _
                        ", @pFecha, " & CantContada & ", " & CantStock & ", " & CostoOPal & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE())"
                            com.CommandText = sql
                            com.ExecuteNonQuery()
                            codDiferencia = codDiferencia + 1
                            CantContada = 0
                            CantStock = 0
                            CantContada = CantContada + dt.Rows(i1).Item("CANTIDADENCONTRADA")
                            CantStock = sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(i1).Item("CODPRODUCTO") & " ")

                        End If
                        CodProdAux = dt.Rows(i1).Item("CODPRODUCTO")
                    End If
                    cantidad = cantidad + 1
                    ' Values become SQL literals by dropping '.' and then making ',' the decimal
                    ' point. This assumes the culture writes decimals with a comma: for example,
                    ' 1234,5 becomes 1234.5.
                    CantContadaStr = dt.Rows(i1).Item("CANTIDADENCONTRADA")
                    CantContadaStr = CantContadaStr.Replace(".", "")
                    CantContadaStr = CantContadaStr.Replace(",", ".")
                    CantStockStr = dt.Rows(i1).Item("STOCKACTUAL")
                    CantStockStr = CantStockStr.Replace(".", "")
                    CantStockStr = CantStockStr.Replace(",", ".")
                    ' The CostoOPal set here is what the next change of product writes as
                    ' COSTOPPALCIERRE, that is, the cost of the last row of the finished run.
                    CostoOPal = dt.Rows(i1).Item("COSTOPPALCIERRE")
                    CostoOPal = CostoOPal.Replace(".", "")
                    CostoOPal = CostoOPal.Replace(",", ".")
                    Dim CantidadEnContada As Decimal = dt.Rows(i1).Item("CANTIDADENCONTRADA")
                    Dim CantidadEnStock As Decimal = dt.Rows(i1).Item("STOCKACTUAL")
                    Dim Ajuste As Decimal = CantidadEnContada - CantidadEnStock
                    If Ajuste <> 0 Then
                        If codproducto = 0 Then
                            codproducto = 1
                        End If
                        If codDiferencia = 0 Then
                            codDiferencia = 1
                        End If
                        sql = ""
                        Dim CostoPP As Decimal = dt.Rows(i1).Item("COSTOPPALCIERRE")
                        CostoPP = Ajuste * CostoPP
                        Dim Absoluto As String = Math.Abs(CostoPP)
                        Absoluto = Absoluto.Replace(".", "")
                        Absoluto = Absoluto.Replace(",", ".")
                    End If
                Next

                ' The last product's run is still open after the loop, so it is written here with
                ' the flag, lot and expiry of the final row. CostoOpal and CostoOPal are one
                ' variable, since Visual Basic names ignore case.
                If flag = 1 Then
                    Me.sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, FECHAVCTO, LOTE) VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & CodProdAux & _
                            ", @pFecha, " & CantContada & ", " & CantStock & ", " & CostoOpal & ", 0, " & codigo_usuario & ", " & codigo_empresa & _
                             ", GETDATE(), @pFechaVcto, @pLote)"
                    AsignarLoteVencimiento(com, fechaVcto, Lote)
                Else
                    Me.sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & CodProdAux & _
                        ", @pFecha, " & CantContada & ", " & CantStock & ", " & CostoOpal & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE())"
                End If
                com.CommandText = sql
                com.ExecuteNonQuery()
                ' cantidad restarts so that in the second pass it equals the 1-based row position,
                ' written as LINEANUMERO. CodProdAux goes back to the no-product mark so grouping
                ' starts over.
                cantidad = 0
                CodProdAux = "0"
                ' Second pass: the nonzero stock rows of each product are booked as vouchers and
                ' then zeroed, so the third pass writes the counts into empty stock. This work
                ' happens only on the first row of each product's run.
                For a As Integer = 0 To dt.Rows.Count - 1
                    cantidad = cantidad + 1
                    CantContadaStr = dt.Rows(a).Item("CANTIDADENCONTRADA")
                    CantContadaStr = CantContadaStr.Replace(".", "")
                    CantContadaStr = CantContadaStr.Replace(",", ".")
                    CantStockStr = dt.Rows(a).Item("STOCKACTUAL")
                    CantStockStr = CantStockStr.Replace(".", "")
                    CantStockStr = CantStockStr.Replace(",", ".")
                    ' Because the work runs on the first row of a run, both cost columns of that
                    ' product's voucher lines get the cost of that first row.
                    CostoOPal = dt.Rows(a).Item("COSTOPPALCIERRE")
                    CostoOPal = CostoOPal.Replace(".", "")
                    CostoOPal = CostoOPal.Replace(",", ".")

                    ' The flag is read again for each row and decides between the lot table and
                    ' the plain branch table below.
                    flag = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & dt.Rows(a).Item("CODPRODUCTO"))

                    If CodProdAux = "0" Then
                        CodProdAux = dt.Rows(a).Item("CODPRODUCTO")
                    End If
                    If dt.Rows(a).Item("CODPRODUCTO") = CodProdAux Then
                        CantContada = CantContada + dt.Rows(a).Item("CANTIDADENCONTRADA")
                    End If
                    Dim CantidadEnContada2 As Decimal = dt.Rows(a).Item("CANTIDADENCONTRADA")
                    Dim CantidadEnStock2 As Decimal = dt.Rows(a).Item("STOCKACTUAL")
                    Dim Ajuste2 As Decimal = CantidadEnContada2 - CantidadEnStock2
                    Dim CostoPP2 As Decimal = dt.Rows(a).Item("COSTOPPALCIERRE")
                    CostoPP2 = Ajuste2 * CostoPP2
                    Dim Absoluto2 As String = Math.Abs(CostoPP2)
                    Absoluto2 = Absoluto2.Replace(".", "")
                    Absoluto2 = Absoluto2.Replace(",", ".")
                    Try
                        If flag = 1 Then
                            ' CodProdAux still holds the previous row's product at this point,
                            ' because it is set at the end of each iteration, so a difference
                            ' marks a product's first row. Row 0 needs the explicit a = 0 test
                            ' because CodProdAux was just set to its own product above.
                            If (dt.Rows(a).Item("CODPRODUCTO") <> CodProdAux) Or (a = 0) Then
                                Dim dt1 As New DataTable("DETALLEPSV")
                                ' Reads only the lot rows with nonzero CANTIDAD, on cnn1. For
                                ' example, lots holding 6 and -2 units produce two vouchers, one
                                ' with concept @pMas and one with @pMenos.
                                Dim sql1 As String = "SELECT CODPRODUCTO, CANTIDAD, FECHAVCTO, LOTE FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(a).Item("CODPRODUCTO") & " AND CANTIDAD <> 0 "
                                Dim da1 As SqlDataAdapter = New SqlDataAdapter(sql1, cnn1)
                                da1.Fill(dt1)
                                Dim Cantidad6 As String
                                For i5 As Integer = 0 To dt1.Rows.Count - 1

                                    ' CANTIDAD is never both above and below zero, so at most one
                                    ' of the two batches is built for each stock row.
                                    If dt1.Rows(i5).Item("CANTIDAD") > 0 Then
                                        Cantidad6 = dt1.Rows(i5).Item("CANTIDAD")
                                        Cantidad6 = Cantidad6.Replace(".", "")
                                        Cantidad6 = Cantidad6.Replace(",", ".")
                                        sqlAjustePositivo = ""
                                        ' One batch per voucher. CODAJUSTE is MAX+1 over AJUSTE.
                                        ' NUMAJUSTE is DETPC.ULTIMO+1 for this company, branch,
                                        ' machine IP and voucher type, and ULTIMO is then advanced
                                        ' so the next voucher gets the following number.
                                        ' TOTALCOSTOAJUSTE starts at 0 and then gets the cost of
                                        ' Cantidad6 added. A stock row above zero is posted with concept
                                        ' @pMas and TIPOAJUSTE 1, and its booked quantity
                                        ' Cantidad6 is the adjusted quantity.
                                        sqlAjustePositivo = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTE NUMERIC(9) " & vbCrLf & _
                                                            "SET @CODAJUSTE = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf & _
                                                            "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & _
                                                            " AND D.IP = @pIpMaquina AND D.CODCOMPROBANTE = @pCodComprobante" & _
                                                            "), 1) " & vbCrLf & _
                                                            "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) VALUES (@CODAJUSTE, " & codmoneda & ", " & _
                                                            codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @pCodComprobante, @numero, @pFecha, @pMas, 1, @pCotizacion1, @pCotizacion2, 0, '" & strFecha & "') " & vbCrLf
                                        ' Example: with ULTIMO at 41 for this IP and voucher type,
                                        ' the batch uses NUMAJUSTE 42 and leaves ULTIMO at 42.
                                        ' With no matching DETPC row, @NUMERO is 1 and this UPDATE
                                        ' matches no row.
                                        sqlAjustePositivo = sqlAjustePositivo & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @pIpMaquina AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @pCodComprobante " & vbCrLf
                                        ' LINEANUMERO is cantidad, the 1-based position of the
                                        ' product's first row in dt. Lot and expiry are bound from
                                        ' @pFechaVcto and @pLote, which are set just before the
                                        ' batch runs.
                                        sqlAjustePositivo = sqlAjustePositivo & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, FECHAVCTO, LOTE, LINEANUMERO) VALUES " & "(" & dt.Rows(a).Item("CODPRODUCTO") & ", @CODAJUSTE, " & Cantidad6 & ", " & CostoOpal & ", " & CostoOpal & ", @pFechaVcto, @pLote, " & cantidad & ") "
                                        sqlAjustePositivo = sqlAjustePositivo & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + ABS(" & Cantidad6 & " * " & CostoOpal & ") WHERE CODAJUSTE = @CODAJUSTE " & vbCrLf
                                    End If
                                    If dt1.Rows(i5).Item("CANTIDAD") < 0 Then
                                        Cantidad6 = dt1.Rows(i5).Item("CANTIDAD")
                                        Cantidad6 = Cantidad6.Replace(".", "")
                                        Cantidad6 = Cantidad6.Replace(",", ".")
                                        sqlAjusteNegativo = ""
                                        ' Same layout as the positive batch, with @CODAJUSTEM,
                                        ' concept @pMenos and TIPOAJUSTE 0. Cantidad6 keeps its
                                        ' minus sign, so the voucher line books, say, -2.
                                        sqlAjusteNegativo = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTEM NUMERIC(9) " & vbCrLf & _
                                                            "SET @CODAJUSTEM = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf & _
                                                            "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & _
                                                            " AND D.IP = @pIpMaquina AND D.CODCOMPROBANTE = @pCodComprobante" & _
                                                            "), 1) " & vbCrLf & _
                                                            "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) VALUES (@CODAJUSTEM, " & codmoneda & ", " & _
                                                            codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @pCodComprobante, @numero, @pFecha, @pMenos,0, @pCotizacion1, @pCotizacion2, 0, '" & strFecha & "') " & vbCrLf
                                        sqlAjusteNegativo = sqlAjusteNegativo & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @pIpMaquina AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @pCodComprobante " & vbCrLf
                                        sqlAjusteNegativo = sqlAjusteNegativo & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, FECHAVCTO, LOTE, LINEANUMERO) VALUES " & "(" & dt.Rows(a).Item("CODPRODUCTO") & ", @CODAJUSTEM, " & Cantidad6 & ", " & CostoOpal & ", " & CostoOpal & ", @pFechaVcto, @pLote, " & cantidad & ") "
                                        ' Example: -3 units at a cost of 12.5 add ABS(-37.5) =
                                        ' 37.5, so a negative voucher's total is still positive.
                                        sqlAjusteNegativo = sqlAjusteNegativo & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + ABS(" & Cantidad6 & " * " & CostoOpal & ") WHERE CODAJUSTE = @CODAJUSTEM " & vbCrLf
                                    End If

                                    ' The voucher detail and the zeroing below both take lot and
                                    ' expiry from stock row i5. The parameters are set again
                                    ' before the zeroing.
                                    AsignarLoteVencimiento(com, dt1.Rows(i5).Item("FECHAVCTO") & "", dt1.Rows(i5).Item("LOTE") & "")
                                    ' Each batch runs as its own command on the transaction, so
                                    ' its DECLAREd variables exist only within it; this is why
                                    ' both batches can declare @NUMERO.
                                    If sqlAjustePositivo <> "" Then
                                        com.CommandText = sqlAjustePositivo
                                        com.ExecuteNonQuery()
                                    End If
                                    If sqlAjusteNegativo <> "" Then
                                        com.CommandText = sqlAjusteNegativo
                                        com.ExecuteNonQuery()
                                    End If

                                    AsignarLoteVencimiento(com, dt1.Rows(i5).Item("FECHAVCTO") & "", dt1.Rows(i5).Item("LOTE") & "")
                                    sql = ""
                                    ' STOCKINICIAL takes the old CANTIDAD before CANTIDAD is set
                                    ' to 0; in the other order STOCKINICIAL would get 0. Both
                                    ' statements find the lot row by product, branch, lot and
                                    ' expiry.
                                    sql = sql & "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET STOCKINICIAL = CANTIDAD WHERE CODPRODUCTO = " & dt1.Rows(i5).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " AND FECHAVCTO = @pFechaVcto AND LOTE = @pLote " & vbCrLf
                                    sql = sql & "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = 0 WHERE CODPRODUCTO = " & dt1.Rows(i5).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " AND FECHAVCTO = @pFechaVcto AND LOTE = @pLote "
                                    com.CommandText = sql
                                    com.ExecuteNonQuery()
                                    ' Clearing both batches stops the next stock row, which fills
                                    ' only one of them, from running the previous row's batch
                                    ' again.
                                    sqlAjustePositivo = ""
                                    sqlAjusteNegativo = ""
                                Next
                            End If
                        Else
                            ' Products without expiry follow the same steps on PRODUCTOSUCURSAL,
                            ' whose rows are matched by product and branch only, and their voucher
                            ' lines have no lot or expiry.
                            If (dt.Rows(a).Item("CODPRODUCTO") <> CodProdAux) Or (a = 0) Then
                                Dim dt1 As New DataTable("DETALLEPSV")
                                Dim sql1 As String = "SELECT CODPRODUCTO, CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(a).Item("CODPRODUCTO") & " AND CANTIDAD <> 0 "
                                Dim da1 As SqlDataAdapter = New SqlDataAdapter(sql1, cnn1)
                                da1.Fill(dt1)
                                Dim Cantidad6 As String
                                For i5 As Integer = 0 To dt1.Rows.Count - 1

                                    If dt1.Rows(i5).Item("CANTIDAD") > 0 Then
                                        Cantidad6 = dt1.Rows(i5).Item("CANTIDAD")
                                        Cantidad6 = Cantidad6.Replace(".", "")
                                        Cantidad6 = Cantidad6.Replace(",", ".")
                                        sqlAjustePositivo = ""
                                        sqlAjustePositivo = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTE NUMERIC(9) " & vbCrLf & _
                                                            "SET @CODAJUSTE = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf & _
                                                            "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & _
                                                            " AND D.IP = @pIpMaquina AND D.CODCOMPROBANTE = @pCodComprobante" & _
                                                            "), 1) " & vbCrLf & _
                                                            "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) VALUES (@CODAJUSTE, " & codmoneda & ", " & _
                                                            codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @pCodComprobante, @numero, @pFecha, @pMas, 1, @pCotizacion1, @pCotizacion2, 0, '" & strFecha & "') " & vbCrLf
                                        sqlAjustePositivo = sqlAjustePositivo & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @pIpMaquina AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @pCodComprobante " & vbCrLf
                                        sqlAjustePositivo = sqlAjustePositivo & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) VALUES " & "(" & dt.Rows(a).Item("CODPRODUCTO") & ", @CODAJUSTE, " & Cantidad6 & ", " & CostoOpal & ", " & CostoOpal & ", " & cantidad & ") "
                                        sqlAjustePositivo = sqlAjustePositivo & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + ABS(" & Cantidad6 & " * " & CostoOpal & ") WHERE CODAJUSTE = @CODAJUSTE " & vbCrLf
                                    End If
                                    If dt1.Rows(i5).Item("CANTIDAD") < 0 Then
                                        Cantidad6 = dt1.Rows(i5).Item("CANTIDAD")
                                        Cantidad6 = Cantidad6.Replace(".", "")
                                        Cantidad6 = Cantidad6.Replace(",", ".")
                                        sqlAjusteNegativo = ""
                                        sqlAjusteNegativo = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTEM NUMERIC(9) " & vbCrLf & _
                                                            "SET @CODAJUSTEM = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf & _
                                                            "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & _
                                                            " AND D.IP = @pIpMaquina AND D.CODCOMPROBANTE = @pCodComprobante" & _
                                                            "), 1) " & vbCrLf & _
                                                            "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) VALUES (@CODAJUSTEM, " & codmoneda & ", " & _
                                                            codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @pCodComprobante, @numero, @pFecha, @pMenos,0, @pCotizacion1, @pCotizacion2, 0, '" & strFecha & "') " & vbCrLf
                                        sqlAjusteNegativo = sqlAjusteNegativo & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @pIpMaquina AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @pCodComprobante " & vbCrLf
                                        sqlAjusteNegativo = sqlAjusteNegativo & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) VALUES " & "(" & dt.Rows(a).Item("CODPRODUCTO") & ", @CODAJUSTEM, " & Cantidad6 & ", " & CostoOpal & ", " & CostoOpal & ", " & cantidad & ") "
                                        sqlAjusteNegativo = sqlAjusteNegativo & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + ABS(" & Cantidad6 & " * " & CostoOpal & ") WHERE CODAJUSTE = @CODAJUSTEM " & vbCrLf
                                    End If

                                    If sqlAjustePositivo <> "" Then
                                        com.CommandText = sqlAjustePositivo
                                        com.ExecuteNonQuery()
                                    End If
                                    If sqlAjusteNegativo <> "" Then
                                        com.CommandText = sqlAjusteNegativo
                                        com.ExecuteNonQuery()
                                    End If

                                    sql = ""
                                    ' As above, STOCKINICIAL saves the old amount before CANTIDAD
                                    ' is zeroed.
                                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET STOCKINICIAL = CANTIDAD WHERE CODPRODUCTO = " & dt1.Rows(i5).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf
                                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0 WHERE CODPRODUCTO = " & dt1.Rows(i5).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " "
                                    com.CommandText = sql
                                    com.ExecuteNonQuery()
                                    sqlAjustePositivo = ""
                                    sqlAjusteNegativo = ""
                                Next
                            End If
                        End If
                    Catch ex As Exception
                        ' The exception is rethrown unchanged and reaches the outer handler, which
                        ' rolls the transaction back.
                        Throw
                    End Try
                    ' Set after the work, so the change test in the next iteration compares
                    ' against this row's product.
                    CodProdAux = dt.Rows(a).Item("CODPRODUCTO")
                Next
                ' Third pass: the counted quantities become the new stock. CodProd holds the count
                ' total of the current expiry-managed product, and constante holds the last
                ' converted count literal.
                CodProdAux = "0"
                Dim CodProd As Long = 0
                Dim constante As String = 0
                Dim existe As Integer
                For i As Long = 0 To dt.Rows.Count - 1
                    If CodProdAux = "0" Then
                        CodProdAux = dt.Rows(i).Item("CODPRODUCTO")
                    End If
                    flag = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & dt.Rows(i).Item("CODPRODUCTO"))

                    If flag = 1 Then
                        ' While the run continues, each lot row is written with its own counted
                        ' quantity and the product total grows in CodProd.
                        If dt.Rows(i).Item("CODPRODUCTO") = CodProdAux Then
                            CodProd = CodProd + dt.Rows(i).Item("CANTIDADENCONTRADA")
                            AsignarLoteVencimiento(com, dt.Rows(i).Item("FECHAVCTO") & "", dt.Rows(i).Item("LOTE") & "")
                            sql = ""
                            ' The query returns a row only when the lot row exists; isnull makes a
                            ' null product code read as 0. existe stays 0 when no row comes back,
                            ' which selects the INSERT below.
                            sql = "select isnull(codproducto,0) as existe from productosucursalVENCIMIENTO where codsucursal = " & codigo_sucursal & " and codproducto = " & dt.Rows(i).Item("Codproducto") & " AND FECHAVCTO = @pFechaVcto AND LOTE = @pLote "
                            com.CommandText = sql
                            dr = com.ExecuteReader
                            existe = 0
                            Try
                                While dr.Read
                                    If dr.Item("existe") = 0 Then
                                        existe = 0
                                    Else
                                        existe = 1
                                    End If
                                End While
                            Catch
                            Finally
                                ' The reader must be closed before com runs its next statement on
                                ' the same connection, since a SqlConnection allows one open
                                ' reader at a time unless multiple active result sets are enabled.
                                dr.Close()
                            End Try
                            constante = dt.Rows(i).Item("CANTIDADENCONTRADA")
                            constante = constante.Replace(".", "")
                            constante = constante.Replace(",", ".")
                            If existe = 0 Then
                                sql = ""
                                ' A new lot row starts with STOCKINICIAL 0 and the count as
                                ' CANTIDAD. An existing row has CANTIDAD overwritten rather than
                                ' added to, so after the second pass zeroed it, the row holds
                                ' exactly the count.
                                sql = "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, FECHAVCTO, LOTE) VALUES (" & dt.Rows(i).Item("Codproducto") & ", " & codigo_sucursal & ", " & constante & ", 0, @pFecha, '" & strFecha & "', @pFechaVcto, @pLote)"
                            Else
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = " & constante & ", ULTIMOINVENTARIO = @pFecha, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(i).Item("Codproducto") & " AND FECHAVCTO = @pFechaVcto AND LOTE = @pLote "
                            End If
                            com.CommandText = sql
                            com.ExecuteNonQuery()
                        Else
                            ' First row of a new expiry-managed product: its lot row is written as
                            ' above, and then its PRODUCTOSUCURSAL row is set from this row's
                            ' count.
                            AsignarLoteVencimiento(com, dt.Rows(i).Item("FECHAVCTO") & "", dt.Rows(i).Item("LOTE") & "")
                            sql = ""
                            sql = "select isnull(codproducto,0) as existe from productosucursalVENCIMIENTO where codsucursal = " & codigo_sucursal & " and codproducto = " & dt.Rows(i).Item("Codproducto") & " AND FECHAVCTO = @pFechaVcto AND LOTE = @pLote "
                            com.CommandText = sql
                            dr = com.ExecuteReader
                            existe = 0
                            Try
                                While dr.Read
                                    If dr.Item("existe") = 0 Then
                                        existe = 0
                                    Else
                                        existe = 1
                                    End If
                                End While
                            Catch
                            Finally
                                dr.Close()
                            End Try

                            constante = dt.Rows(i).Item("CANTIDADENCONTRADA")
                            constante = constante.Replace(".", "")
                            constante = constante.Replace(",", ".")
                            If existe = 0 Then
                                sql = ""
                                sql = "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, FECHAVCTO, LOTE) VALUES (" & dt.Rows(i).Item("Codproducto") & ", " & codigo_sucursal & ", " & constante & ", 0, @pFecha, '" & strFecha & "', @pFechaVcto, @pLote)"
                            Else
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = " & constante & ", ULTIMOINVENTARIO = @pFecha, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(i).Item("Codproducto") & " AND FECHAVCTO = @pFechaVcto AND LOTE = @pLote "
                            End If
                            com.CommandText = sql
                            com.ExecuteNonQuery()

                            sql = ""
                            sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & dt.Rows(i).Item("Codproducto") & " "
                            com.CommandText = sql
                            dr = com.ExecuteReader
                            existe = 0
                            Try
                                While dr.Read
                                    If dr.Item("existe") = 0 Then
                                        existe = 0
                                    Else
                                        existe = 1
                                    End If
                                End While
                            Catch
                            Finally
                                dr.Close()
                            End Try

                            ' CodProd restarts from this row's count, and later rows of the same
                            ' run add to it in the branch above.
                            CodProd = dt.Rows(i).Item("CANTIDADENCONTRADA")
                            If existe = 0 Then
                                sql = ""
                                sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & dt.Rows(i).Item("Codproducto") & ", " & codigo_sucursal & ", " & CodProd & ", 0, @pFecha, '" & strFecha & "')"
                            Else
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & CodProd & ", ULTIMOINVENTARIO = @pFecha, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(i).Item("Codproducto") & " "
                            End If
                            com.CommandText = sql
                            com.ExecuteNonQuery()
                        End If
                    Else
                        sql = ""
                        ' Products without expiry write each row's count straight into
                        ' PRODUCTOSUCURSAL, inserting the row when the branch has none and
                        ' overwriting CANTIDAD otherwise.
                        sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & dt.Rows(i).Item("Codproducto") & " "
                        com.CommandText = sql
                        dr = com.ExecuteReader
                        existe = 0
                        Try
                            While dr.Read
                                If dr.Item("existe") = 0 Then
                                    existe = 0
                                Else
                                    existe = 1
                                End If
                            End While
                        Catch
                        Finally
                            dr.Close()
                        End Try

                        constante = dt.Rows(i).Item("cantidadencontrada")
                        constante = constante.Replace(".", "")
                        constante = constante.Replace(",", ".")
                        If existe = 0 Then
                            sql = ""
                            sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & dt.Rows(i).Item("Codproducto") & ", " & codigo_sucursal & ", " & constante & ", 0, @pFecha, '" & strFecha & "')"
                        Else
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & constante & ", ULTIMOINVENTARIO = @pFecha, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dt.Rows(i).Item("Codproducto") & " "
                        End If
                        com.CommandText = sql
                        com.ExecuteNonQuery()
                    End If
                    constante = dt.Rows(i).Item("CANTIDADENCONTRADA")
                    constante = constante.Replace(".", "")
                    constante = constante.Replace(",", ".")
                    ' Left pointing at this row, so the next iteration's change test and the write
                    ' after the loop see the last product handled.
                    CodProdAux = dt.Rows(i).Item("CODPRODUCTO")
                Next
                ' After the loop, the last product is written to PRODUCTOSUCURSAL once more, with
                ' the counted total when it manages expiry and constante from the last row otherwise.
                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & CodProdAux & " "
                com.CommandText = sql
                dr = com.ExecuteReader
                existe = 0
                Try
                    While dr.Read
                        If dr.Item("existe") = 0 Then
                            existe = 0
                        Else
                            existe = 1
                        End If
                    End While
                Catch
                Finally
                    dr.Close()
                End Try

                If flag = 1 Then
                    constante = CodProd
                End If
                If existe = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & CodProdAux & ", " & codigo_sucursal & ", " & constante & ", 0, @pFecha, '" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & constante & ", ULTIMOINVENTARIO = @pFecha, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & CodProdAux & " "
                End If
                com.CommandText = sql
                com.ExecuteNonQuery()
            Catch ex As Exception
                Throw
            Finally
                ' Runs whether or not the passes succeed, so cnn1 is closed before the headers are
                ' updated or the transaction is rolled back.
                ser1.Cerrar(cnn1)
            End Try
            ' Each header that LeerInventarioParcialCabecera returns is set to ESTADO 1 on the
            ' transaction, which keeps it out of the ESTADO <> 1 filter of the detail query at the
            ' next closing.
            Dim drInventario As SqlDataReader = LeerInventarioParcialCabecera(codigo_empresa, codigo_sucursal)
            Do While drInventario.Read
                sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & drInventario.Item("codinventario") & " "
                com.CommandText = sql
                com.ExecuteNonQuery()
            Loop
            drInventario.Close()
            ' 0 is returned only once the commit has succeeded.
            cnnx.Commit() ' Attempt to commit the transaction.
            Return (0)
        Catch ex As Exception
            Try
                ' The name matches the one given to BeginTransaction, so the rollback undoes
                ' everything written on com: differences, vouchers, DETPC numbers, stock and
                ' header states. The message box then shows the full exception text.
                cnnx.Rollback("CierreInventario")
                MsgBox(ex.ToString)
            Catch exRollback As SqlException
                ' Only a SqlException raised by Rollback is caught here, and 1 is returned either
                ' way; any other exception from Rollback leaves the method after the Finally block
                ' runs.
                If Not cnnx.Connection Is Nothing Then
                    Return (1)
                End If
            End Try
            Return (1)
        Finally
            ser.Cerrar(cnn)
            ' cnnTrans refers to the same object as cnn, so this second Cerrar is skipped and the
            ' connection is closed once.
            If Not cnnTrans Is cnn Then ser.Cerrar(cnnTrans)
        End Try
    End Function

    Private Sub AsignarLoteVencimiento(ByVal com As SqlCommand, ByVal fechaVcto As String, ByVal lote As String)
        If com.Parameters.Contains("@pFechaVcto") Then
            com.Parameters("@pFechaVcto").Value = fechaVcto
            com.Parameters("@pLote").Value = lote
        Else
            com.Parameters.Add(New SqlParameter("@pFechaVcto", fechaVcto))
            com.Parameters.Add(New SqlParameter("@pLote", lote))
        End If
    End Sub

End Class
