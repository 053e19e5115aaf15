' Closes the open partial inventory counts of one company and branch inside a single snapshot
' transaction. It reads the counted lines grouped by product, expiry date and batch, then records
' counted against stock per product in INVENTARIODIFERENCIA. Next it resets branch and batch stock
' to the counted quantities, writes one AJUSTE with its detail line per counted row, and finally
' marks the inventories closed. All writes go through cmd on cnn under tra, while the count is
' read once at the start over a second connection, cnn1, so every pass walks that fixed DataTable.
' The passes must run in this order: the stock reset copies CANTIDAD into STOCKINICIAL before
' zeroing it, and the adjustment pass uses the STOCKACTUAL captured before any reset. cnn, cnn1,
' sql, dr, codDiferencia and strFecha are not locals, so their values outlive the call.
Imports System.Data.SqlClient
Imports BD.ABD

Partial Public Class Inventario_Cierre

#Region "Cerrar Inventario con Vencimiento"
    ''' <summary>
    ''' Returns 0 when the close commits and 1 when a step inside the main Try fails and the
    ''' transaction is rolled back. fecha, IpMaquina, CodComprobante, Mas, Menos and the two quotes
    ''' travel as SQL parameters, with Nothing sent as an empty string. The numeric codes are
    ''' written straight into the SQL text. codmoneda only reaches the AJUSTE header, and _Apertura
    ''' is stored on every INVENTARIODIFERENCIA row as CODINVENTARIOAPERTURA.
    ''' </summary>
    Public Function CierreInventarioParcialConAjuste_vital2(ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String, _
                                                        ByVal IpMaquina As String, ByVal CodComprobante As String, ByVal Mas As String, ByVal Menos As String, _
                                                        ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                                                        ByVal DesdeFlia As String, ByVal HastaFlia As String, ByVal DesdeLinea As String, ByVal HastaLinea As String, ByVal DesdeTipo As String, ByVal HastaTipo As String, ByVal _Apertura As Long) As Long
        'Retorna 1 o cero  (Resultado)
        cnn = New SqlConnection
        ' Opening the connection and starting the transaction happen before the Try, so a failure
        ' here reaches the caller as an exception rather than as the return value 1.
        cnn = ser.Abrir()
        Dim cnnTrans As SqlConnection = cnn

        ' cmd is the single command used for every write; each statement replaces its CommandText
        ' and reuses the same parameters and transaction.
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim FechaGrab As String
        ' Snapshot isolation only works when the database allows it. Every later insert, update
        ' and adjustment runs on this transaction, so the rollback in the outer Catch undoes all
        ' of them together, using the name given here.
        Dim tra As SqlTransaction = cnn.BeginTransaction(IsolationLevel.Snapshot, "CierreInventario")
        cmd.Connection = cnn
        cmd.Transaction = tra
        ' These parameters are added once and referenced by name in the SQL texts below; only
        ' @LOTE changes value between statements. If(x, "") sends an empty string for a Nothing
        ' argument, because SqlClient treats a parameter whose value is Nothing as not supplied.
        cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        cmd.Parameters.AddWithValue("@IPMAQUINA", If(IpMaquina, ""))
        cmd.Parameters.AddWithValue("@CODCOMPROBANTE", If(CodComprobante, ""))
        cmd.Parameters.AddWithValue("@MAS", If(Mas, ""))
        cmd.Parameters.AddWithValue("@MENOS", If(Menos, ""))
        cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
        cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
        ' @LOTE starts empty and is set from the current DT_Detalle row before each statement that
        ' compares or stores a batch.
        cmd.Parameters.AddWithValue("@LOTE", "")

        Dim fec As Date
        ' strFecha and FechaGrab both hold the current time as text in the current culture's
        ' format. They are written quoted into FECGRA: strFecha on the stock inserts and the
        ' AJUSTE header, FechaGrab on the stock updates and the INVENTARIODIFERENCIA rows.
        fec = Now
        strFecha = CStr(fec)
        FechaGrab = CStr(Now)

        Try
            ' cnn1 is a separate connection outside tra. It serves only the initial read of the
            ' count and the starting CODDIFERENCIA, and it is closed in the inner Finally once all
            ' passes end.
            ser1 = New BD.ABD
            cnn1 = New SqlConnection
            cmd1 = New SqlCommand
            cnn1 = ser1.Abrir()
            cmd1.Connection = cnn1

            Dim valor, fechavcto, Lote As String
            Dim manejavenc As String

            Dim costoppal As String
            Dim CantidadNegativa As Long
            Dim entro As Integer
            Dim CostoDiferencia As Decimal
            Dim CantidadDif, CantidadStock As Decimal
            Dim Signo As String
            Dim CostosDif As Decimal
            Dim StrCostoActual As String
            Dim Cantidad As String
            Dim CostosAjustados As Decimal
            Dim CantidadENCString As String
            Dim StockActualString As String
            Dim sqlAjuste As String
            Dim Mensaje As String

            sqlAjuste = ""
            Mensaje = ""
            ' The query below returns one row per product, expiry date and batch of this branch
            ' and company's open (ESTADO <> 1) type-0 counts, ordered by CODPRODUCTO.
            ' CANTIDADENCONTRADA sums the counted lines. STOCKACTUAL is the product's
            ' PRODUCTOSUCURSAL quantity (0 when the branch has none), so every batch row of one
            ' product carries the same value. COSTOPPALCIERRE falls back to ULTIMOCOSTO when
            ' COSTOPP is NULL or 0. FECHAVCTO comes back as dd/mm/yyyy text. Every loop below
            ' relies on the rows of one product being adjacent.
            sql = ""

            'SACAR CODPRODUCTO
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " & _
            "SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, " & _
            "ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & _
            "CASE ISNULL(MAX(P.COSTOPP), 0) WHEN 0 THEN MAX(P.ULTIMOCOSTO) ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE, " & _
            "ISNULL(ID.LOTE,'') AS LOTE, " & _
            "CONVERT(VARCHAR(10),ID.FECHAVCTO,103) AS FECHAVCTO " & _
            "FROM INVENTARIO I " & _
            "INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
            "INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO " & _
            "LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO  AND PS.CODSUCURSAL = " & codigo_sucursal & " " & _
            "WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & _
             " /*AND P.CODFAMILIA BETWEEN @DESDEFLIA AND @HASTAFLIA " & _
             "AND P.CODLINEA BETWEEN @DESDELINEA AND @HASTALINEA  " & _
             "AND P.CODRUBRO BETWEEN @DESDETIPO AND @HASTATIPO" & _
            "*/ GROUP BY ID.CODPRODUCTO, ID.FECHAVCTO, ID.LOTE " & _
            "/*UNION  " & _
            "/*ACA ENTRAN LOS NEGATIVOS Y POSITIVOS QUE NO ESTAN EN EL INVENTARIO*/ " & _
            "SELECT PS.CODPRODUCTO AS CODPRODUCTO, " & _
            "0 AS CANTIDADENCONTRADA, " & _
            "ISNULL(PS.CANTIDAD, 0) AS STOCKACTUAL, " & _
            "Case ISNULL(P.COSTOPP, 0) WHEN 0 THEN P.ULTIMOCOSTO ELSE P.COSTOPP END  AS COSTOPPALCIERRE, " & _
            "ISNULL(PS.LOTE,'') AS LOTE, " & _
            "CONVERT(VARCHAR(10),PS.FECHAVCTO,103) AS FECHAVCTO " & _
            "FROM PRODUCTOSUCURSALVENCIMIENTO PS " & _
            " INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO  AND PS.CODSUCURSAL = " & codigo_sucursal & _
             " /*AND P.CODFAMILIA BETWEEN @DESDEFLIA AND @HASTAFLIA " & _
             "AND P.CODLINEA BETWEEN @DESDELINEA AND @HASTALINEA " & _
             "AND P.CODRUBRO BETWEEN @DESDETIPO AND @HASTATIPO" & _
            "*/ and ps.codproducto not in (select codproducto from INVENTARIODETALLE ID, Inventario I   WHERE(i.CODINVENTARIO = ID.CODINVENTARIO And i.ESTADO <> 1)  AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & "  AND I.CODEMPRESA = " & codigo_empresa & " ) " & _
            "*/ ORDER BY CODPRODUCTO"

            Try
                Dim w As Long
                CantidadNegativa = 0

                Dim DT_Detalle As New DataTable("DETALLE")
                Dim DA_Detalle As New SqlDataAdapter(sql, cnn1)
                DA_Detalle.SelectCommand.Parameters.AddWithValue("@DESDEFLIA", If(DesdeFlia, ""))
                DA_Detalle.SelectCommand.Parameters.AddWithValue("@HASTAFLIA", If(HastaFlia, ""))
                DA_Detalle.SelectCommand.Parameters.AddWithValue("@DESDELINEA", If(DesdeLinea, ""))
                DA_Detalle.SelectCommand.Parameters.AddWithValue("@HASTALINEA", If(HastaLinea, ""))
                DA_Detalle.SelectCommand.Parameters.AddWithValue("@DESDETIPO", If(DesdeTipo, ""))
                DA_Detalle.SelectCommand.Parameters.AddWithValue("@HASTATIPO", If(HastaTipo, ""))
                ' The count is loaded once, before any write, so the later passes see counted
                ' quantities and stocks as they stood when the close started.
                DA_Detalle.Fill(DT_Detalle)
                Dim i As Integer

                Dim ultimoproducto As Integer = 0
                ' codproductoDif holds the product of the group being accumulated, and "0" means
                ' no group yet. Each pass compares it with the current row's CODPRODUCTO to find
                ' where one product's rows end.
                Dim codproductoDif As String = CStr(0)

                Dim cantidadencontradaDif As Long = 0
                Dim cantidadactualDif As Long = 0

                ' codDiferencia is the code for the next INVENTARIODIFERENCIA insert. It is taken
                ' over cnn1 before the transaction writes anything, raised by one after each
                ' insert, and forced to 1 wherever it is still 0.
                codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)

                ' First pass: the rows of one product are summed into cantidadencontradaDif, and
                ' when CODPRODUCTO changes the finished product is written to
                ' INVENTARIODIFERENCIA. The last product is written after the loop. Example: rows
                ' A/3, A/5, B/2 write A with 8 when B is reached, then B with 2 after the loop.
                For i = 0 To DT_Detalle.Rows.Count - 1

                    'Pregunto si maneja Vecimiento

                    valor = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & DT_Detalle.Rows(i).Item("CODPRODUCTO"))

                    ' Products with MANEJAVENC = 1 take their expiry date and batch from the row.
                    ' The others get empty strings, which only the insert after the loop uses.
                    If CDbl(valor) = 1 Then
                        fechavcto = DT_Detalle.Rows(i).Item("FECHAVCTO")
                        Lote = DT_Detalle.Rows(i).Item("LOTE")

                    Else : fechavcto = "" : Lote = ""

                    End If

                    ' For batch-managed products the stock figure is the sum of all
                    ' PRODUCTOSUCURSALVENCIMIENTO batches of the product in the branch. It is
                    ' re-read on each row, so it always holds the whole product total rather than
                    ' the row's own batch.
                    If CDbl(valor) = 1 Then
                        If codproductoDif = "0" Then codproductoDif = DT_Detalle.Rows(i).Item("CODPRODUCTO")

                        If DT_Detalle.Rows(i).Item("CODPRODUCTO") = codproductoDif Then

                            cantidadencontradaDif = cantidadencontradaDif + DT_Detalle.Rows(i).Item("CANTIDADENCONTRADA")

                            cantidadactualDif = CInt(sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & DT_Detalle.Rows(i).Item("CODPRODUCTO") & " "))


                        Else
                            ' Reaching this branch means row i starts a new product, so row i - 1
                            ' is the last row of the finished product and supplies its expiry date
                            ' and batch. costoppal still holds the value set at the end of the
                            ' previous iteration, which is that same row's cost.
                            If codDiferencia = 0 Then codDiferencia = 1

                            sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, " & _
                            "FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, FECHAVCTO, LOTE, CODINVENTARIOAPERTURA) " & _
                            "VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & codproductoDif & ", " & _
                            "@FECHA, " & cantidadencontradaDif & ", " & cantidadactualDif & ", " & costoppal & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", '" & FechaGrab & "', '" & DT_Detalle.Rows(i - 1).Item("FECHAVCTO") & "', @LOTE, " & _Apertura & ")"
                            cmd.Parameters("@LOTE").Value = DT_Detalle.Rows(i - 1).Item("LOTE")

                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                            codDiferencia = codDiferencia + 1


                            ' Resetting and then adding row i starts the new product's totals from
                            ' its first row; without the add, that row would be missing from the
                            ' product's count.
                            cantidadencontradaDif = 0
                            cantidadactualDif = 0

                            cantidadencontradaDif = cantidadencontradaDif + DT_Detalle.Rows(i).Item("CANTIDADENCONTRADA")
                            ' The new product's stock is read the same way as in the same-product
                            ' branch above.
                            cantidadactualDif = CLng(sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & DT_Detalle.Rows(i).Item("CODPRODUCTO") & " "))
                        End If

                        codproductoDif = DT_Detalle.Rows(i).Item("CODPRODUCTO")

                    Else
                        ' Products without expiry handling follow the same grouping, but their
                        ' stock comes from PRODUCTOSUCURSAL and their INVENTARIODIFERENCIA row
                        ' carries no FECHAVCTO or LOTE.
                        If codproductoDif = "0" Then codproductoDif = DT_Detalle.Rows(i).Item("CODPRODUCTO")

                        If DT_Detalle.Rows(i).Item("CODPRODUCTO") = codproductoDif Then

                            cantidadencontradaDif = cantidadencontradaDif + DT_Detalle.Rows(i).Item("CANTIDADENCONTRADA")

                            cantidadactualDif = CLng(sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & DT_Detalle.Rows(i).Item("CODPRODUCTO") & " "))

                        Else

                            If codDiferencia = 0 Then codDiferencia = 1

                            sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, " & _
                                  "FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, CODINVENTARIOAPERTURA) " & _
                                  "VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & codproductoDif & ", " & _
                                  "@FECHA, " & cantidadencontradaDif & ", " & cantidadactualDif & ", " & costoppal & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", '" & FechaGrab & "', " & _Apertura & ")"

                            ' Writes the finished product without batch columns, then restarts the
                            ' totals with row i as above.
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                            codDiferencia = codDiferencia + 1

                            cantidadencontradaDif = 0
                            cantidadactualDif = 0

                            cantidadencontradaDif = cantidadencontradaDif + DT_Detalle.Rows(i).Item("CANTIDADENCONTRADA")
                            cantidadactualDif = CLng(sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & DT_Detalle.Rows(i).Item("CODPRODUCTO") & " "))
                        End If

                        codproductoDif = DT_Detalle.Rows(i).Item("CODPRODUCTO")
                    End If

                    ultimoproducto = ultimoproducto + 1

                    ' The Replace pair turns a number written with dot thousands and comma
                    ' decimals into SQL literal form: 1.234,5 becomes 1234.5. It yields that
                    ' result only when the current culture writes numbers that way. The same
                    ' conversion is repeated for the numeric texts concatenated into SQL below.
                    CantidadENCString = DT_Detalle.Rows(i).Item("CANTIDADENCONTRADA")
                    CantidadENCString = CantidadENCString.Replace(".", "")
                    CantidadENCString = CantidadENCString.Replace(",", ".")

                    StockActualString = DT_Detalle.Rows(i).Item("STOCKACTUAL")
                    StockActualString = StockActualString.Replace(".", "")
                    StockActualString = StockActualString.Replace(",", ".")

                    ' costoppal is set after the grouping step above, so when the next row starts
                    ' a new product it still carries this row's cost.
                    costoppal = DT_Detalle.Rows(i).Item("COSTOPPALCIERRE")
                    costoppal = costoppal.Replace(".", "")
                    costoppal = costoppal.Replace(",", ".")

                    CostoDiferencia = DT_Detalle.Rows(i).Item("CANTIDADENCONTRADA")
                    CostoDiferencia = CostoDiferencia - CDec(DT_Detalle.Rows(i).Item("STOCKACTUAL"))

                    If CostoDiferencia <> 0 Then

                        If CantidadNegativa = 0 Then CantidadNegativa = 1
                        If codDiferencia = 0 Then codDiferencia = 1

                        sql = ""


                        CostosDif = DT_Detalle.Rows(i).Item("COSTOPPALCIERRE")
                        CostosDif = CostoDiferencia * CostosDif

                        StrCostoActual = CStr(Math.Abs(CostosDif))
                        StrCostoActual = StrCostoActual.Replace(".", "")
                        StrCostoActual = StrCostoActual.Replace(",", ".")


                    End If

                Next

                ' The loop only writes a product when the next one begins, so the last product is
                ' written here. valor is the MANEJAVENC of the last row read. The batch-managed
                ' form uses the accumulated totals with the last row's expiry date and batch; the
                ' other form uses the last row's own counted and stock texts.
                If CDbl(valor) = 1 Then
                    '1 = Maneja Vencimientos y muestro con vencimientos
                    sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, " & _
                    "FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, FECHAVCTO, LOTE, CODINVENTARIOAPERTURA) " & _
                    "VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & codproductoDif & ", " & _
                    "@FECHA, " & cantidadencontradaDif & ", " & cantidadactualDif & ", " & costoppal & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", '" & FechaGrab & "', '" & fechavcto & "', @LOTE, " & _Apertura & ")"
                    ' The last row's batch goes into @LOTE; Lote is empty for products without
                    ' expiry handling.
                    cmd.Parameters("@LOTE").Value = If(Lote, "")

                Else
                    sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, " & _
                    "FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, CODINVENTARIOAPERTURA) " & _
                    "VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & codproductoDif & ", " & _
                    "@FECHA, " & CantidadENCString & ", " & StockActualString & ", " & costoppal & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", '" & FechaGrab & "', " & _Apertura & ")"
                End If

                ' This final INVENTARIODIFERENCIA insert does not raise codDiferencia, since no
                ' further difference rows follow.
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()


                'LEVANTA EL STOCK A ZERO SI TIENE SUCURSAL
                Dim G As Long = 0
                ' Before the new counts are written, every batch of each counted product in this
                ' branch is set to 0, including batches the count did not find. The next pass
                ' writes quantities only for counted batches, so uncounted batches stay at 0.
                For G = 0 To DT_Detalle.Rows.Count - 1
                    sql = ""
                    ' The first row of each product keeps the batch stock as STOCKINICIAL before
                    ' it is zeroed.
                    If G = 0 OrElse DT_Detalle.Rows(G).Item("CODPRODUCTO") <> DT_Detalle.Rows(G - 1).Item("CODPRODUCTO") Then
                        sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET STOCKINICIAL = CANTIDAD WHERE CODPRODUCTO = " & DT_Detalle.Rows(G).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf
                    End If
                    sql = sql & "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = 0 WHERE CODPRODUCTO = " & DT_Detalle.Rows(G).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

                'GRABA EL TOTAL

                codproductoDif = "0"
                ' CantAcum is Decimal, so a fractional count is kept and written with a dot
                ' decimal separator.
                Dim CantAcum As Decimal = 0
                Cantidad = CStr(0)

                ' Final-stock pass: each row writes its counted quantity to its batch and the
                ' product's running total to PRODUCTOSUCURSAL. Each write is an insert when the
                ' target row does not exist yet and an update otherwise.
                For w = 0 To DT_Detalle.Rows.Count - 1

                    ' @LOTE is set first because the zeroing, the existence check, the insert and
                    ' the update for batch-managed rows all compare or store it.
                    cmd.Parameters("@LOTE").Value = DT_Detalle.Rows(w).Item("LOTE")
                    valor = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & DT_Detalle.Rows(w).Item("CODPRODUCTO"))
                    sql = ""
                    If CDbl(valor) = 1 Then
                        ' Zeroing the exact batch repeats, for this one batch, what the previous
                        ' pass did for all batches of the product.
                        sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = 0 WHERE CODPRODUCTO = " & DT_Detalle.Rows(w).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " AND FECHAVCTO = '" & DT_Detalle.Rows(w).Item("FECHAVCTO") & "' AND LOTE = @LOTE "
                    End If
                    ' STOCKINICIAL takes CANTIDAD before the next statement zeroes CANTIDAD.
                    ' Swapping the two would store 0. Only the first row of a product does this.
                    If DT_Detalle.Rows(w).Item("CODPRODUCTO") <> codproductoDif Then
                        sql = sql & "UPDATE PRODUCTOSUCURSAL SET STOCKINICIAL = CANTIDAD WHERE CODPRODUCTO = " & DT_Detalle.Rows(w).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf
                        sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0 WHERE CODPRODUCTO = " & DT_Detalle.Rows(w).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " "
                    End If

                    ' sql stays empty for a later row of a product without expiry handling, so
                    ' nothing runs for it at this point.
                    If sql <> "" Then
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

                    ' On the first row codproductoDif is still "0", so it is set here. That row
                    ' then counts as the same product and starts CantAcum from 0 plus its own
                    ' count.
                    If codproductoDif = "0" Then codproductoDif = DT_Detalle.Rows(w).Item("CODPRODUCTO")

                    valor = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & DT_Detalle.Rows(w).Item("CODPRODUCTO"))
                    If CDbl(valor) = 1 Then

                        ' A further row of the same batch-managed product adds to CantAcum, and
                        ' PRODUCTOSUCURSAL is rewritten with the running total on each of its
                        ' rows, so the last write holds the product sum. Example: batches counted
                        ' 3 and 5 write 3, then 8.
                        If DT_Detalle.Rows(w).Item("CODPRODUCTO") = codproductoDif Then
                            CantAcum = CantAcum + (DT_Detalle.Rows(w).Item("CANTIDADENCONTRADA"))

                            sql = ""

                            'verifica existencia
                            sql = "select isnull(codproducto,0) as existe from productosucursalVENCIMIENTO where codsucursal = " & codigo_sucursal & " and codproducto = " & DT_Detalle.Rows(w).Item("Codproducto") & " AND FECHAVCTO = '" & DT_Detalle.Rows(w).Item("FECHAVCTO") & "' AND LOTE = @LOTE "

                            cmd.CommandText = sql
                            ' entro ends as 1 when the lookup returns a row with a non-zero code,
                            ' and stays 0 when there is no row, which leads to an insert. Errors
                            ' while reading are swallowed by the empty Catch and leave entro as it
                            ' was. The reader is closed in Finally because cmd runs again on the
                            ' same connection right after, and an open SqlDataReader keeps that
                            ' connection busy.
                            dr = cmd.ExecuteReader
                            entro = 0
                            Try
                                Do While dr.Read
                                    ' isnull(codproducto,0) is 0 only when codproducto is NULL, so
                                    ' a matching row with a product code sets entro to 1.
                                    If dr("existe") = 0 Then
                                        entro = 0
                                    Else
                                        entro = 1
                                    End If
                                Loop
                            Catch
                            Finally
                                dr.Close()

                            End Try
                            ' Cantidad is this row's own count for its batch, while CantAcum is
                            ' the product total so far.
                            Cantidad = DT_Detalle.Rows(w).Item("CANTIDADENCONTRADA")
                            Cantidad = Cantidad.Replace(".", "").Replace(",", ".")

                            If entro = 0 Then
                                'inserta por primera vez
                                sql = ""
                                ' A new batch row starts with STOCKINICIAL 0, ULTIMOINVENTARIO set
                                ' to the close date, and FECHAVCTO as the dd/mm/yyyy text from the
                                ' query.
                                sql = "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, FECHAVCTO, LOTE) VALUES (" & DT_Detalle.Rows(w).Item("Codproducto") & ", " & codigo_sucursal & ", " & Cantidad & ", 0, @FECHA, '" & strFecha & "', '" & DT_Detalle.Rows(w).Item("FECHAVCTO") & "', @LOTE)"
                            Else
                                'actualiza
                                sql = ""
                                ' The update matches on branch, product, the expiry text and
                                ' @LOTE, the same keys the existence check used.
                                sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = " & Cantidad & ", ULTIMOINVENTARIO = @FECHA, FECGRA = '" & FechaGrab & "' WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & DT_Detalle.Rows(w).Item("Codproducto") & " AND FECHAVCTO = '" & DT_Detalle.Rows(w).Item("FECHAVCTO") & "' AND LOTE = @LOTE "

                            End If

                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                            sql = ""

                            'verifica existencia
                            sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & DT_Detalle.Rows(w).Item("Codproducto") & " "

                            cmd.CommandText = sql
                            ' Same existence check as above, now against the product's branch row
                            ' rather than the batch row.
                            dr = cmd.ExecuteReader
                            entro = 0

                            Try
                                Do While dr.Read
                                    If dr("existe") = 0 Then
                                        entro = 0
                                    Else
                                        entro = 1
                                    End If
                                Loop
                            Catch
                            Finally
                                dr.Close()

                            End Try


                            If entro = 0 Then
                                'inserta por primera vez
                                sql = ""
                                sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & DT_Detalle.Rows(w).Item("Codproducto") & ", " & codigo_sucursal & ", " & CantAcum.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 0, @FECHA, '" & strFecha & "')"
                            Else
                                'actualiza
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & CantAcum.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", ULTIMOINVENTARIO = @FECHA, FECGRA = '" & FechaGrab & "' WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & DT_Detalle.Rows(w).Item("Codproducto") & " "
                            End If

                            cmd.CommandText = sql

                            cmd.ExecuteNonQuery()

                        Else
                            ' A batch-managed row whose product differs from the previous row
                            ' starts a new product: CantAcum restarts from this row's count, and
                            ' the same batch and product writes follow.
                            CantAcum = DT_Detalle.Rows(w).Item("CANTIDADENCONTRADA")
                            sql = ""

                            'verifica existencia
                            sql = "select isnull(codproducto,0) as existe from productosucursalVENCIMIENTO where codsucursal = " & codigo_sucursal & " and codproducto = " & DT_Detalle.Rows(w).Item("Codproducto") & " AND FECHAVCTO = '" & DT_Detalle.Rows(w).Item("FECHAVCTO") & "' AND LOTE = @LOTE "

                            cmd.CommandText = sql
                            dr = cmd.ExecuteReader
                            entro = 0

                            Try
                                Do While dr.Read
                                    If dr("existe") = 0 Then
                                        entro = 0
                                    Else
                                        entro = 1
                                    End If
                                Loop
                            Catch
                            Finally
                                dr.Close()

                            End Try

                            Cantidad = DT_Detalle.Rows(w).Item("CANTIDADENCONTRADA")
                            Cantidad = Cantidad.Replace(".", "").Replace(",", ".")

                            ' Same insert-or-update rule for the batch, keyed on the expiry text
                            ' and @LOTE.
                            If entro = 0 Then
                                'inserta por primera vez
                                sql = ""
                                sql = "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, FECHAVCTO, LOTE) VALUES (" & DT_Detalle.Rows(w).Item("Codproducto") & ", " & codigo_sucursal & ", " & Cantidad & ", 0, @FECHA, '" & strFecha & "', '" & DT_Detalle.Rows(w).Item("FECHAVCTO") & "', @LOTE)"
                            Else
                                'actualiza
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = " & Cantidad & ", ULTIMOINVENTARIO = @FECHA, FECGRA = '" & FechaGrab & "' WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & DT_Detalle.Rows(w).Item("Codproducto") & " AND FECHAVCTO = '" & DT_Detalle.Rows(w).Item("FECHAVCTO") & "' AND LOTE = @LOTE "

                            End If

                            cmd.CommandText = sql

                            cmd.ExecuteNonQuery()

                            sql = ""

                            'verifica existencia
                            sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & DT_Detalle.Rows(w).Item("Codproducto") & " "

                            cmd.CommandText = sql
                            dr = cmd.ExecuteReader
                            entro = 0

                            Try
                                Do While dr.Read
                                    If dr("existe") = 0 Then
                                        entro = 0
                                    Else
                                        entro = 1
                                    End If
                                Loop
                            Catch
                            Finally
                                dr.Close()

                            End Try


                            If entro = 0 Then
                                'inserta por primera vez
                                sql = ""
                                ' For a new product's first batch row, CantAcum is just this row's
                                ' count.
                                sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & DT_Detalle.Rows(w).Item("Codproducto") & ", " & codigo_sucursal & ", " & CantAcum.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 0, @FECHA, '" & strFecha & "')"
                            Else
                                'actualiza
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & CantAcum.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", ULTIMOINVENTARIO = @FECHA, FECGRA = '" & FechaGrab & "' WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & DT_Detalle.Rows(w).Item("Codproducto") & " "
                            End If

                            cmd.CommandText = sql

                            cmd.ExecuteNonQuery()

                        End If
                    Else
                        ' For a product without expiry handling, each of its rows overwrites
                        ' PRODUCTOSUCURSAL with that row's count, so when it has several rows the
                        ' last one's count remains. CantAcum is also set so the write after the
                        ' loop uses this count.
                        CantAcum = DT_Detalle.Rows(w).Item("CANTIDADENCONTRADA")
                        sql = ""

                        'verifica existencia
                        sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & DT_Detalle.Rows(w).Item("Codproducto") & " "

                        cmd.CommandText = sql
                        dr = cmd.ExecuteReader
                        entro = 0

                        Try
                            Do While dr.Read
                                If dr("existe") = 0 Then
                                    entro = 0
                                Else
                                    entro = 1
                                End If
                            Loop
                        Catch
                        Finally
                            dr.Close()

                        End Try

                        Cantidad = DT_Detalle.Rows(w).Item("cantidadencontrada")
                        Cantidad = Cantidad.Replace(".", "").Replace(",", ".")

                        If entro = 0 Then
                            'inserta por primera vez
                            sql = ""
                            ' Cantidad here is the same count as CantAcum, converted to SQL number
                            ' text.
                            sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & DT_Detalle.Rows(w).Item("Codproducto") & ", " & codigo_sucursal & ", " & Cantidad & ", 0, @FECHA, '" & strFecha & "')"
                        Else
                            'actualiza
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & Cantidad & ", ULTIMOINVENTARIO = @FECHA, FECGRA = '" & FechaGrab & "' WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & DT_Detalle.Rows(w).Item("Codproducto") & " "
                        End If

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    End If

                    Cantidad = DT_Detalle.Rows(w).Item("CANTIDADENCONTRADA")
                    Cantidad = Cantidad.Replace(".", "").Replace(",", ".")
                    ' codproductoDif records this row's product so the next row can tell whether a
                    ' new product begins.
                    codproductoDif = DT_Detalle.Rows(w).Item("CODPRODUCTO")

                Next

                ' After the loop, the last product's PRODUCTOSUCURSAL row is written once more
                ' with CantAcum. By then this holds that product's total for a batch-managed
                ' product, or its last row's count otherwise.
                sql = ""

                'verifica existencia
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & codproductoDif & " "

                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                entro = 0

                Try
                    Do While dr.Read
                        If dr("existe") = 0 Then
                            entro = 0
                        Else
                            entro = 1
                        End If
                    Loop
                Catch
                Finally
                    dr.Close()

                End Try


                If entro = 0 Then
                    'inserta por primera vez
                    sql = ""
                    ' The insert only happens when the last product still has no branch row.
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & codproductoDif & ", " & codigo_sucursal & ", " & CantAcum.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 0, @FECHA, '" & strFecha & "')"
                Else
                    'actualiza
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & CantAcum.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", ULTIMOINVENTARIO = @FECHA, FECGRA = '" & FechaGrab & "' WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & codproductoDif & " "
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                'AJUSTE

                'GRABA LAS DIFERENCIAS

                ultimoproducto = 0
                codproductoDif = "0"

                ' Adjustment pass: each row of DT_Detalle, in order, gets its own AJUSTE header
                ' and one AJUSTEDETALLE line, both sent in a single command batch.
                For i = 0 To DT_Detalle.Rows.Count - 1

                    ' ultimoproducto counts rows across the whole pass and becomes LINEANUMERO, so
                    ' the lines are numbered 1, 2, 3 across successive AJUSTE headers rather than
                    ' restarting at 1 for each.
                    ultimoproducto = ultimoproducto + 1

                    CantidadENCString = DT_Detalle.Rows(i).Item("CANTIDADENCONTRADA")
                    CantidadENCString = CantidadENCString.Replace(".", "")
                    CantidadENCString = CantidadENCString.Replace(",", ".")

                    StockActualString = DT_Detalle.Rows(i).Item("STOCKACTUAL")
                    StockActualString = StockActualString.Replace(".", "")
                    StockActualString = StockActualString.Replace(",", ".")

                    ' costoppal, converted to SQL number text, is written as both COSTOPROMEDIO
                    ' and COSTOULTIMO of the detail line.
                    costoppal = DT_Detalle.Rows(i).Item("COSTOPPALCIERRE")
                    costoppal = costoppal.Replace(".", "")
                    costoppal = costoppal.Replace(",", ".")

                    ' valor decides below whether the detail line carries the row's expiry date
                    ' and batch, or NULL for both.
                    valor = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & DT_Detalle.Rows(i).Item("CODPRODUCTO"))

                    If codproductoDif = "0" Then codproductoDif = DT_Detalle.Rows(i).Item("CODPRODUCTO")

                    If DT_Detalle.Rows(i).Item("CODPRODUCTO") = codproductoDif Then
                        cantidadencontradaDif = cantidadencontradaDif + (DT_Detalle.Rows(i).Item("CANTIDADENCONTRADA"))
                    End If

                    CostoDiferencia = DT_Detalle.Rows(i).Item("CANTIDADENCONTRADA")
                    CantidadStock = DT_Detalle.Rows(i).Item("STOCKACTUAL")
                    ' CostosDif is counted minus STOCKACTUAL for this row, using the stock read at
                    ' the start. Its sign picks the concept and TIPOAJUSTE, and its magnitude
                    ' gives both the quantity and the cost factor.
                    CostosDif = CostoDiferencia - CantidadStock

                    CostosAjustados = DT_Detalle.Rows(i).Item("COSTOPPALCIERRE")

                    ' CostosAjustados is the difference times the row's cost. Only its absolute
                    ' value, turned into SQL number text, is added to TOTALCOSTOAJUSTE.
                    CostosAjustados = CostosDif * CostosAjustados
                    StrCostoActual = CStr(Math.Abs(CostosAjustados))

                    StrCostoActual = StrCostoActual.Replace(".", "")
                    StrCostoActual = StrCostoActual.Replace(",", ".")

                    ' CANTIDADAJUSTE and the total cost both use the difference. Counted 8,
                    ' stock 10 and cost 2,5 give CANTIDADAJUSTE 2 and
                    ' TOTALCOSTOAJUSTE |8 - 10| x 2,5 = 5.
                    CantidadENCString = Math.Abs(CostosDif).ToString
                    CantidadENCString = CantidadENCString.Replace(".", "").Replace(",", ".")

                    'GRABA AJUSTE CABECERA
                    Try

                        ' If this batch fails, the error is passed on and the whole close is
                        ' rolled back.
                        sqlAjuste = ""

                        ' Each counted row gets its own AJUSTE. @CODAJUSTE is MAX+1 over AJUSTE,
                        ' and @NUMERO is the next number in DETPC for this company, branch,
                        ' machine IP and voucher, or 1 when no DETPC row matches or its ULTIMO is
                        ' NULL.
                        sqlAjuste = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTE NUMERIC(9) " & vbCrLf & _
                        "SET @CODAJUSTE = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf & _
                        "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IPMAQUINA AND D.CODCOMPROBANTE = @CODCOMPROBANTE), 1) " & vbCrLf & _
                        "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) VALUES (@CODAJUSTE, " & codmoneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @CODCOMPROBANTE, @numero, @FECHA, " & If(CostosDif < 0, "@MENOS, 0", "@MAS, 1") & ", @COTIZACION1, @COTIZACION2, 0, '" & strFecha & "') " & vbCrLf
                        ' A negative difference selects @MENOS with TIPOAJUSTE 0, and zero or
                        ' positive selects @MAS with 1; for example, counted 8 against stock 10
                        ' gives -2 and the @MENOS concept. ULTIMO is written back so the next
                        ' header for the same machine and voucher takes the following number. When
                        ' no DETPC row matches, this UPDATE changes nothing.
                        sqlAjuste = sqlAjuste & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IPMAQUINA AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf


                        ' Batch-managed products store the row's expiry text and @LOTE on the
                        ' line; other products store NULL for both.
                        If CDbl(valor) = 1 Then

                            cmd.Parameters("@LOTE").Value = DT_Detalle.Rows(i).Item("LOTE")
                            sqlAjuste = sqlAjuste & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, FECHAVCTO, LOTE, LINEANUMERO) VALUES (" & DT_Detalle.Rows(i).Item("CODPRODUCTO") & ", @CODAJUSTE, " & CantidadENCString & ", " & costoppal & ", " & costoppal & ", '" & DT_Detalle.Rows(i).Item("FECHAVCTO") & "', @LOTE, " & ultimoproducto & ") "
                        Else
                            sqlAjuste = sqlAjuste & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, FECHAVCTO, LOTE, LINEANUMERO) VALUES (" & DT_Detalle.Rows(i).Item("CODPRODUCTO") & ", @CODAJUSTE, " & CantidadENCString & ", " & costoppal & ", " & costoppal & ", NULL, NULL, " & ultimoproducto & ") "
                        End If

                        ' The header is inserted with TOTALCOSTOAJUSTE 0, so after this single
                        ' update it equals the absolute cost of this one row.
                        sqlAjuste = sqlAjuste & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & StrCostoActual & " WHERE CODAJUSTE = @CODAJUSTE " & vbCrLf

                        If sqlAjuste <> "" Then
                            ' The header insert, the DETPC update, the detail line and the total
                            ' update run as one batch, so the T-SQL variables @CODAJUSTE and
                            ' @NUMERO stay visible to all four statements.
                            cmd.CommandText = sqlAjuste
                            cmd.ExecuteNonQuery()
                        End If
                        sqlAjuste = ""
                        Mensaje = ""
                    Catch ex As Exception
                        Throw
                    End Try
                    codproductoDif = DT_Detalle.Rows(i).Item("CODPRODUCTO")

                Next

            Catch ex As Exception
                ' The error is rethrown, so the outer handler rolls back the statements
                ' already run on tra and shows it.
                Throw
            Finally
                ' cnn1 is closed whether the passes finish or throw; the writes made so far stay
                ' pending on tra.
                ser1.Cerrar(cnn1)
            End Try

            Dim DT_Cabecera As SqlDataReader
            ' Each header returned by LeerInventarioParcialCabecera is set to ESTADO 1 on the
            ' transaction. This also removes its lines from the count query of any later close,
            ' since that query reads only ESTADO <> 1.
            DT_Cabecera = LeerInventarioParcialCabecera(codigo_empresa, codigo_sucursal)

            Try
                Do While DT_Cabecera.Read
                    sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & DT_Cabecera("codinventario") & " "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Loop
            Finally
                DT_Cabecera.Close()
            End Try

            ' The commit happens only after every pass and every header update succeeds; any
            ' exception before it lands in the Catch below, which rolls them all back.
            tra.Commit()

            Return 0

        Catch ex As Exception
            Try
                ' The rollback uses the transaction name given at BeginTransaction. The message
                ' box shows the original exception text before 1 is returned.
                tra.Rollback("CierreInventario")
                MsgBox(ex.ToString)
            Catch ex2 As SqlException
                If tra.Connection IsNot Nothing Then
                    Return 1
                End If
            End Try
            Return 1
        Finally
            ' Closes the transaction's connection on every path through the main Try, after either
            ' a commit or a rollback.
            ser.Cerrar(cnn)
            If Not cnnTrans Is cnn Then ser.Cerrar(cnnTrans)

        End Try

    End Function
#End Region

End Class
