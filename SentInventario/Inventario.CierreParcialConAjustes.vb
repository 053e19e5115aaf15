' Closes the open partial stock counts of a branch and records the adjustments they imply, in two
' phases. The first phase reads a per-product summary on a second connection, outside the
' transaction. For every product it compares the counted quantity with branch stock plus
' quantities sold but not yet delivered. It writes an INVENTARIODIFERENCIA row inside the
' transaction and appends the gain or loss to one of two SQL batches that build a positive and a
' negative AJUSTE with their details. After both batches run, rows from
' LeerInventarioParcialConAjuste drive stock and average-cost updates, and the count headers are
' marked closed.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports BD

Partial Public Class Inventario

    ''' <summary>
    ''' Sucursal is used only to find the DETPC numbering row; codigo_sucursal is used for every
    ''' other branch filter and column. Mas and Menos are the concept codes of the positive and
    ''' negative adjustments. pendientes chooses which reader quantity becomes the new stock. The
    ''' six range arguments are passed only to LeerInventarioParcialConAjuste. Returns 0, 1 or 2 as
    ''' set near the end.
    ''' </summary>
    Public Function CierreInventarioParcialConAjustes( _
               ByVal Sucursal As Integer, _
               ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String, _
                ByVal IpMaquina As String, ByVal CodComprobante As String, _
                ByVal Mas As String, ByVal Menos As String, _
                ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                ByVal DesdeFlia As String, ByVal HastaFlia As String, _
                ByVal DesdeLinea As String, ByVal HastaLinea As String, _
                ByVal DesdeTipo As String, ByVal HastaTipo As String, _
                    ByVal pendientes As Boolean, _
                Optional ByVal codmoneda As Long = 1 _
     ) As Long

        cnn = New SqlConnection
        ' The connection returned by ser.Abrir replaces the new empty one, and it is the one the
        ' transaction is opened on.
        cnn = ser.Abrir
        Dim cnnTran As SqlConnection = cnn
        Dim cm As SqlCommand = cnn.CreateCommand
        Dim tr As SqlTransaction
        ' Only commands run through cm join this transaction; the name given here is the one
        ' passed to Rollback in the outer handler.
        tr = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreInventario")
        cm.Connection = cnn
        cm.Transaction = tr
        ' Null arguments become empty strings, so every parameter has a value; SqlClient treats a
        ' parameter whose Value is Nothing as not supplied.
        cm.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        cm.Parameters.AddWithValue("@IPMAQUINA", If(IpMaquina, ""))
        cm.Parameters.AddWithValue("@CODCOMPROBANTE", If(CodComprobante, ""))
        cm.Parameters.AddWithValue("@MAS", If(Mas, ""))
        cm.Parameters.AddWithValue("@MENOS", If(Menos, ""))
        cm.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
        cm.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
        ' strFecha holds the current date and time as text, and it is later quoted into SQL as the
        ' FECGRA value of AJUSTE and of new PRODUCTOSUCURSAL rows.
        formato = New System.Globalization.CultureInfo("es-PY", True)
        Dim fec As Date
        fec = DateTime.Parse(VB.Now, formato)
        strFecha = fec
        Try
            'creo el comando para ejecutar el insert
            ser1 = New ABD
            ' This second connection carries the summary read and the code lookup, so those reads
            ' are not part of the transaction held by cm.
            cnn1 = New SqlConnection
            cmd1 = New SqlCommand
            cnn1 = ser1.Abrir
            cmd1.Connection = cnn1
            Dim existe As Integer
            Dim drInv, drc As SqlDataReader
            Dim iAutomatico, jAutomatico As String
            iAutomatico = ""
            jAutomatico = ""
            sql = ""
            ' One row per product over every count of the branch and company with TIPOINVENTARIO 0
            ' and ESTADO other than 1. The counted quantities are summed across those counts, and
            ' the stock, initial stock, last count date and closing cost come from the branch row,
            ' with 0 or '' when there is none. PENDIENTE is units sold in ESTADO 0 sales minus
            ' units delivered; for example, 10 sold and 4 delivered gives 6.
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf & _
                " SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, " & vbCrLf & _
                " ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
                " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND  " & vbCrLf & _
                " PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS STOCKACTUAL, " & vbCrLf & _
                " ISNULL((SELECT PS.STOCKINICIAL FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
                " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND  " & vbCrLf & _
                " PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS STOCKINICIAL, " & vbCrLf & _
                " ISNULL((SELECT PS.ULTIMOINVENTARIO FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
                " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND " & vbCrLf & _
                " PS.CODSUCURSAL =  " & codigo_sucursal & " ), '') AS ULTIMOINVENTARIO, " & vbCrLf & _
                " ISNULL((SELECT PS.COSTOPPALCIERRE FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
                " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND  " & vbCrLf & _
                " PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS COSTOPPULTIMOINV, " & vbCrLf & _
                " ISNULL((SELECT SUM (VD.CANTIDADVENTA) FROM VENTASDETALLE VD, ventas v " & vbCrLf & _
                " WHERE(VD.CODPRODUCTO = ID.CODPRODUCTO " & vbCrLf & _
                " And V.CODEMPRESA = " & codigo_empresa & ") " & vbCrLf & _
                " AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 AND " & vbCrLf & _
                " V.CODSUCURSAL = " & codigo_sucursal & "), 0) " & vbCrLf & _
                " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL " & vbCrLf & _
                " FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO =  ID.CODPRODUCTO " & vbCrLf & _
                " AND V.CODVENTA=VD.CODVENTA AND V.ESTADO = 0 AND V.CODEMPRESA = " & codigo_empresa & vbCrLf & _
                " AND V.CODSUCURSAL = " & codigo_sucursal & "),0) " & vbCrLf & _
                " AS PENDIENTE, " & vbCrLf & _
                " max(p.costopp) " & vbCrLf & _
                " AS COSTOPPALCIERRE " & vbCrLf & _
                " FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID " & vbCrLf & _
                " ON I.CODINVENTARIO = ID.CODINVENTARIO " & vbCrLf & _
                " INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                " WHERE I.ESTADO <> 1 " & vbCrLf & _
                " AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf & _
                " AND I.CODEMPRESA = " & codigo_empresa & " " & vbCrLf & _
                " GROUP BY ID.CODPRODUCTO ORDER BY ID.CODPRODUCTO  "

            Dim ctrlinvpend As Long
            Try
                ' MaximoMas1 gives the first free CODDIFERENCIA, read once; 0 is turned into 1.
                codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)
                If codDiferencia = 0 Then codDiferencia = 1

                ctrlinvpend = 0
                Dim dt As New DataTable("DETALLE")
                ' The summary is loaded fully into a DataTable, so the loop below does not hold a
                ' reader open on cnn1.
                Dim da As New SqlDataAdapter(sql, cnn1)
                da.Fill(dt)
                For y As Integer = 0 To dt.Rows.Count - 1

                    ' These string copies are used only as numeric literals in the INSERT text;
                    ' the arithmetic uses the Decimal values read further down.
                    Dim cant, diferencia, pendientesEntrega, pendientesactuales, ppcierre As String
                    Dim stockInicial As String
                    Dim ppuinventario As String

                    If IsDBNull(dt.Rows(y).Item("CANTIDADENCONTRADA")) = True Then
                        cant = "0" 'cantidad encontrada en la toma de inventario
                    Else
                        cant = dt.Rows(y).Item("CANTIDADENCONTRADA") 'cantidad encontrada en la toma de inventario
                    End If

                    ' Turns text written with a comma decimal separator into a SQL literal by
                    ' dropping dots and then changing the comma into a dot; for example, 1.234,5
                    ' becomes 1234.5. The same pair of replacements is applied to each numeric
                    ' value below.
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")

                    If IsDBNull(dt.Rows(y).Item("PENDIENTE")) = True Then
                        pendientesEntrega = "0" 'pedidos pendientes de entrega por ese periodo
                    Else
                        pendientesEntrega = dt.Rows(y).Item("PENDIENTE") 'pedidos pendientes de entrega por ese periodo
                    End If

                    pendientesEntrega = pendientesEntrega.Replace(".", "")
                    pendientesEntrega = pendientesEntrega.Replace(",", ".")

                    If IsDBNull(dt.Rows(y).Item("STOCKACTUAL")) = True Then
                        pendientesactuales = "0" 'lo que se tiene en el sistema como stock actual (sin tener en cuenta los pendientes de entrega)
                    Else
                        pendientesactuales = dt.Rows(y).Item("STOCKACTUAL") 'lo que se tiene en el sistema como stock actual (sin tener en cuenta los pendientes de entrega)
                    End If

                    pendientesactuales = pendientesactuales.Replace(".", "")
                    pendientesactuales = pendientesactuales.Replace(",", ".")

                    If IsDBNull(dt.Rows(y).Item("COSTOPPALCIERRE")) = True Then
                        ppcierre = "0"
                    Else
                        ppcierre = dt.Rows(y).Item("COSTOPPALCIERRE")
                    End If
                    ppcierre = ppcierre.Replace(".", "")
                    ppcierre = ppcierre.Replace(",", ".")

                    If IsDBNull(dt.Rows(y).Item("STOCKINICIAL")) = True Then
                        stockInicial = "0"
                    Else
                        stockInicial = dt.Rows(y).Item("STOCKINICIAL")
                    End If
                    stockInicial = stockInicial.Replace(".", "")
                    stockInicial = stockInicial.Replace(",", ".")

                    If IsDBNull(dt.Rows(y).Item("COSTOPPULTIMOINV")) = True Then
                        ppuinventario = "0"
                    Else
                        ppuinventario = dt.Rows(y).Item("COSTOPPULTIMOINV")
                    End If
                    ppuinventario = ppuinventario.Replace(".", "")
                    ppuinventario = ppuinventario.Replace(",", ".")

                    ' These three values are read straight from the row as Decimal for the
                    ' difference computed next.
                    Dim cantencontrada As Decimal = dt.Rows(y).Item("CANTIDADENCONTRADA")
                    Dim stockactual1 As Decimal = dt.Rows(y).Item("STOCKACTUAL")
                    ' Difference is counted minus system stock plus pending; for example, counted
                    ' 8, stock 10 and pending 1 gives 8 - 11 = -3, a loss of 3.
                    Dim pendientes1 As Decimal = dt.Rows(y).Item("PENDIENTE")

                    'stock del sist + pendiente de entrega
                    Dim diferencia1 As Decimal = cantencontrada - (stockactual1 + pendientes1)

                    ' The code is read again only on the first row; after that it is advanced
                    ' locally, because rows inserted through the transaction are not counted by a
                    ' lookup on cnn1.
                    If ctrlinvpend = 0 Then
                        ctrlinvpend = 1
                        codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)
                    End If
                    If codDiferencia = 0 Then codDiferencia = 1

                    ' One INVENTARIODIFERENCIA row per product, with TIPOINVENTARIO 0, the user,
                    ' the company and server time as FECGRA. It runs at once through cm, inside
                    ' the transaction.
                    sql = ""
                    sql = sql & " INSERT INTO " & vbCrLf & _
                          " INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, " & vbCrLf & _
                          " CODPRODUCTO, FECHACIERRE, " & vbCrLf & _
                          " CANTIDADENCONTRADA, STOCKACTUAL, PENDIENTE, COSTOPPALCIERRE, " & vbCrLf & _
                          " STOCKINICIAL, ULTIMOINVENTARIO, COSTOPPULTIMOINV, " & vbCrLf & _
                          " TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                          " FECGRA) VALUES(" & codDiferencia & ", " & vbCrLf & _
                          " " & codigo_sucursal & ", " & dt.Rows(y).Item("CODPRODUCTO") & ", " & vbCrLf & _
                          " @FECHA, " & cant & ", " & vbCrLf & _
                          " " & pendientesactuales & ", " & pendientesEntrega & ", " & vbCrLf & _
                          " " & ppcierre & ", " & stockInicial & ", " & vbCrLf & _
                          " '" & dt.Rows(y).Item("ULTIMOINVENTARIO") & "', " & vbCrLf & _
                          " " & ppuinventario & ", 0, " & codigo_usuario & ", " & vbCrLf & _
                          " " & codigo_empresa & ", GETDATE()) " & vbCrLf

                    cm.CommandText = sql
                    cm.ExecuteNonQuery()

                    ' Consecutive rows get consecutive codes, starting from the value read on the
                    ' first row.
                    codDiferencia += 1

                    Dim costoprom As Decimal
                    Dim diferenciams As String
                    If IsDBNull(dt.Rows(y).Item("COSTOPPALCIERRE")) = True Then
                        costoprom = 0
                    Else
                        costoprom = dt.Rows(y).Item("COSTOPPALCIERRE")
                    End If

                    ' The cost value is difference times closing cost; for example, -3 times 2500
                    ' gives -7500, and its absolute value 7500 is what gets added to the
                    ' adjustment total.
                    diferencia1 = cantencontrada - (stockactual1 + pendientes1)
                    costoprom = diferencia1 * costoprom

                    ' A zero cost value is written as the literal 0.
                    If costoprom <> 0 Then
                        diferenciams = Math.Abs(costoprom)
                        diferenciams = diferenciams.Replace(".", "")
                        diferenciams = diferenciams.Replace(",", ".")
                    Else
                        diferenciams = 0
                    End If

                    ' A zero difference takes this branch, so it adds a detail line with quantity
                    ' 0 and cost 0 to the positive adjustment.
                    If diferencia1 >= 0 Then
                        diferencia = diferencia1
                        diferencia = diferencia.Replace(".", "")
                        diferencia = diferencia.Replace(",", ".")
                        ' The header is added only once, when the first gain appears, so all gains
                        ' share one AJUSTE row.
                        If iAutomatico = "" Then
                            ' The batch takes the next CODAJUSTE from MAX + 1 and the next
                            ' document number from DETPC for this company, Sucursal, machine IP
                            ' and voucher type. It inserts the header with concept @MAS,
                            ' TIPOAJUSTE 1 and a total of 0, and the total grows with each detail.
                            iAutomatico = "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & _
                            "@CODAJUSTE NUMERIC(9) " & vbCrLf & _
                            "SET @CODAJUSTE = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf & _
                            "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                            " FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " " & vbCrLf & _
                            " AND D.CODSUCURSAL = " & Sucursal & " " & vbCrLf & _
                            " AND D.IP = @IPMAQUINA " & vbCrLf & _
                            " AND D.CODCOMPROBANTE = @CODCOMPROBANTE) " & vbCrLf & _
                            " INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, " & vbCrLf & _
                                         " CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, " & vbCrLf & _
                                         " FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, " & vbCrLf & _
                                         " COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & vbCrLf & _
                          " VALUES (@CODAJUSTE, " & codmoneda & ", " & codigo_usuario & ", " & vbCrLf & _
                                            " " & codigo_empresa & ", " & codigo_sucursal & ", " & vbCrLf & _
                                                " @CODCOMPROBANTE, @numero, @FECHA, " & vbCrLf & _
                                " @MAS, 1, @COTIZACION1, @COTIZACION2, 0, " & vbCrLf & _
                           " '" & strFecha & "') " & vbCrLf
                            ' Stores the number just used back in DETPC, so the next adjustment of
                            ' this machine and voucher type gets the following number.
                            iAutomatico = iAutomatico & _
                           " UPDATE DETPC " & vbCrLf & _
                            " SET ULTIMO =  @NUMERO " & vbCrLf & _
                            " WHERE IP = @IPMAQUINA AND " & vbCrLf & _
                            " CODEMPRESA = " & codigo_empresa & " AND " & vbCrLf & _
                            " CODSUCURSAL = " & Sucursal & " AND " & vbCrLf & _
                            " CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                        End If
                        ' The detail takes the positive difference as quantity and the closing
                        ' cost as both average and last cost.
                        iAutomatico = iAutomatico & _
                        "INSERT INTO AJUSTEDETALLE " & vbCrLf & _
                        " (CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO) " & vbCrLf & _
                                " VALUES (" & dt.Rows(y).Item("CODPRODUCTO") & ", " & vbCrLf & _
                                        " @CODAJUSTE, " & diferencia & ", " & vbCrLf & _
                                        " " & ppcierre & ", " & ppcierre & ") "

                        ' Each detail adds its own cost value to the header total, so the final
                        ' total is the sum over every product of this batch.
                        iAutomatico = iAutomatico & _
                        "UPDATE AJUSTE " & vbCrLf & _
                        " SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & diferenciams & " " & vbCrLf & _
                        " WHERE CODAJUSTE = @CODAJUSTE " & vbCrLf
                    ElseIf diferencia1 < 0 Then
                        ' Losses go to a second batch with quantity as an absolute value. Its
                        ' header variable is @CODAJUSTEM and it uses concept @MENOS with
                        ' TIPOAJUSTE 0.
                        diferencia = Math.Abs(diferencia1)
                        diferencia = diferencia.Replace(".", "")
                        diferencia = diferencia.Replace(",", ".")
                        ' The same single-header rule as for gains applies, on the first loss.
                        If jAutomatico = "" Then
                            jAutomatico = "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & _
                            " @CODAJUSTEM NUMERIC(9) " & vbCrLf & _
                            " SET @CODAJUSTEM = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf & _
                            " SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                            " FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " " & vbCrLf & _
                            " AND D.CODSUCURSAL = " & Sucursal & " " & vbCrLf & _
                            " AND D.IP = @IPMAQUINA AND " & vbCrLf & _
                            " D.CODCOMPROBANTE = @CODCOMPROBANTE) " & vbCrLf & _
                            " INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, " & vbCrLf & _
                                         " CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, " & vbCrLf & _
                                         " FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, " & vbCrLf & _
                                         " COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & vbCrLf & _
                            " VALUES (@CODAJUSTEM, " & codmoneda & ", " & codigo_usuario & ", " & vbCrLf & _
                                         " " & codigo_empresa & ", " & codigo_sucursal & ", " & vbCrLf & _
                                            " @CODCOMPROBANTE, @numero, @FECHA, " & vbCrLf & _
                                " @MENOS,0, @COTIZACION1, @COTIZACION2, 0, " & vbCrLf & _
                              " '" & strFecha & "') " & vbCrLf
                            jAutomatico = jAutomatico & _
                            "UPDATE DETPC SET ULTIMO =  @NUMERO " & vbCrLf & _
                            " WHERE IP = @IPMAQUINA AND " & vbCrLf & _
                            " CODEMPRESA = " & codigo_empresa & " AND " & vbCrLf & _
                            " CODSUCURSAL = " & Sucursal & " AND " & vbCrLf & _
                            " CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                        End If
                        ' The detail line of the loss adjustment, with the same costs as in the
                        ' gain batch.
                        jAutomatico = jAutomatico & _
                                "INSERT INTO AJUSTEDETALLE " & vbCrLf & _
                                " (CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO) " & vbCrLf & _
                                " VALUES (" & dt.Rows(y).Item("CODPRODUCTO") & ", @CODAJUSTEM, " & vbCrLf & _
                                            " " & diferencia & ", " & ppcierre & ", " & ppcierre & ") "

                        jAutomatico = jAutomatico & _
                        "UPDATE AJUSTE " & vbCrLf & _
                        " SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & diferenciams & " " & vbCrLf & _
                        " WHERE CODAJUSTE = @CODAJUSTEM " & vbCrLf

                    End If

                Next

            Catch ex As Exception
                ' The error is shown and rethrown, so the outer handler rolls back whatever
                ' was run before it.
                MsgBox(ex.ToString)
                Throw
            Finally
                ' cnn1 is closed whether the loop finished or failed, so it has to be reopened
                ' before the stock phase.
                ser1.Cerrar(cnn1)
            End Try

            ' The batches run one after another on the transaction, gains first. When both exist,
            ' the loss batch computes MAX(CODAJUSTE) + 1 after the gain header is already in
            ' place, and it reads the DETPC number already advanced by it; for example, codes 51
            ' and 52 with numbers 8 and 9.
            If Not iAutomatico = "" Then
                cm.CommandText = iAutomatico
                cm.ExecuteNonQuery()
            End If
            If Not jAutomatico = "" Then
                cm.CommandText = jAutomatico
                cm.ExecuteNonQuery()
            End If
            ' Its rows supply Codproducto, cantidad, CANTIDADMENOSPENDIENTE and costoppalcierre
            ' for the stock phase.
            drInv = LeerInventarioParcialConAjuste(codigo_empresa, codigo_sucursal, _
                                                 DesdeFlia, HastaFlia, DesdeLinea, HastaLinea, DesdeTipo, HastaTipo)
            ' When this reader has no rows, no stock is changed, no header is closed and the
            ' result is 2.
            If drInv.HasRows = True Then

                'primera parte - actualiza el stock por sucursal
                Do While drInv.Read

                    sql = ""
                    ' A matching row makes the reader return its product code, which sets existe
                    ' to 1; with no matching row the loop does not run and existe stays 0.
                    sql = " select isnull(codproducto,0) as existe " & vbCrLf & _
                          " from productosucursal " & vbCrLf & _
                          " where codsucursal = " & codigo_sucursal & " and " & vbCrLf & _
                          " codproducto = " & drInv("Codproducto") & ""

                    ' The stock phase uses cmd1 on cnn1, so these statements are not part of the
                    ' transaction held by cm.
                    cnn1 = ser1.Abrir
                    cmd1.Connection = cnn1
                    ' Clearing first keeps a single @FECHA on cmd1, although the loop adds it on
                    ' every pass.
                    cmd1.Parameters.Clear()
                    cmd1.Parameters.AddWithValue("@FECHA", If(fecha, ""))
                    cmd1.CommandText = sql
                    dr = cmd1.ExecuteReader()
                    existe = 0

                    Try
                        While dr.Read()
                            If dr("existe") = 0 Then
                                existe = 0
                            Else
                                existe = 1
                            End If

                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                    Dim cant_inventariado, costopp As String
                    ' With pendientes set, the stock becomes the counted quantity less pending
                    ' deliveries; otherwise it becomes the raw counted quantity.
                    If pendientes = True Then
                        cant_inventariado = drInv("CANTIDADMENOSPENDIENTE")
                    Else
                        cant_inventariado = drInv("cantidad")
                    End If
                    cant_inventariado = cant_inventariado.Replace(".", "")
                    cant_inventariado = cant_inventariado.Replace(",", ".")
                    ' A null closing cost is written as 0.
                    costopp = If(IsDBNull(drInv("costoppalcierre")), "0", drInv("costoppalcierre"))
                    costopp = costopp.Replace(".", "")
                    costopp = costopp.Replace(",", ".")

                    ' A new branch row starts with the counted quantity, initial stock 0, @FECHA
                    ' as last count date and the closing cost.
                    If existe = 0 Then 'el producto no existe en productosucursal, entonces inserta
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, " & vbCrLf & _
                                " CODSUCURSAL, CANTIDAD, STOCKINICIAL, " & vbCrLf & _
                                " ULTIMOINVENTARIO, FECGRA, COSTOPPALCIERRE) " & vbCrLf & _
                                " VALUES (" & drInv("Codproducto") & ", " & vbCrLf & _
                                " " & codigo_sucursal & ", " & cant_inventariado & ", 0, " & vbCrLf & _
                                " @FECHA, '" & strFecha & "', " & costopp & ")"
                    Else 'ya existe en productosucursal, entonces actualiza
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL " & vbCrLf & _
                            " SET CANTIDAD = CANTIDAD + ((CANTIDAD - " & cant_inventariado & ")* -1), " & vbCrLf & _
                            " /*STOCKINICIAL = CANTIDAD + ((CANTIDAD - " & cant_inventariado & ")* -1), " & vbCrLf & _
                            " ULTIMOINVENTARIO = @FECHA,*/ FECGRA = GETDATE() " & vbCrLf & _
                            " WHERE CODSUCURSAL = " & codigo_sucursal & " AND " & vbCrLf & _
                            " CODPRODUCTO = " & drInv("Codproducto") & " "

                    End If

                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()

                    'actualiza el costopp de productosucursal a la fechacierre
                    sql = ""
                    ' Filters on product only, so every branch row of the product gets the closing
                    ' cost. A null fechapp becomes '', which SQL Server reads as its base date, so
                    ' any later @FECHA passes.
                    sql = "UPDATE PRODUCTOSUCURSAL " & vbCrLf & _
                          " SET COSTOPPALCIERRE =  " & costopp & " " & vbCrLf & _
                          " WHERE CODPRODUCTO = " & drInv("Codproducto") & " " & vbCrLf & _
                          " and CAST(@FECHA AS DATETIME) > " & vbCrLf & _
                          " isnull((select p.fechapp " & vbCrLf & _
                          " from productos p where CODPRODUCTO = " & drInv("Codproducto") & " ),'') "

                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()

                    'actualiza el costopp de productos si la fechacierre es mayor a la fechapp
                    sql = ""
                    ' The product cost, cost date and user change only when @FECHA is later than
                    ' fechapp; when fechapp is null the comparison is unknown and the row is left
                    ' as it is.
                    sql = "UPDATE PRODUCTOS SET COSTOPP =  " & costopp & ", " & vbCrLf & _
                          " FECHAPP = @FECHA, USUPP = " & codigo_usuario & " " & vbCrLf & _
                          " WHERE CODPRODUCTO = " & drInv("Codproducto") & " " & vbCrLf & _
                          " and CAST(@FECHA AS DATETIME) > fechapp "

                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()

                Loop
                ser.Cerrar(cnn)

                ' Setting ESTADO to 1 takes these headers out of the opening summary, which only
                ' includes counts with ESTADO other than 1.
                drc = LeerInventarioParcialCabecera(codigo_empresa, codigo_sucursal)
                Do While drc.Read
                    sql = " UPDATE INVENTARIO SET ESTADO = 1 " & vbCrLf & _
                       " WHERE CODINVENTARIO = " & drc("codinventario") & " "
                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()
                Loop

                tr.Commit()

                ' 0 is returned only when every step above has completed.
                CierreInventarioParcialConAjustes = 0
            Else
                CierreInventarioParcialConAjustes = 2
            End If

        Catch ex As Exception
            Try
                MsgBox(ex.ToString)
                ' The name matches the one given in BeginTransaction, so the whole transaction is
                ' rolled back. A SqlException or InvalidOperationException here, e.g. when the
                ' transaction has already ended, is caught and the result is still 1.
                tr.Rollback("CierreInventario")
            Catch ex3 As InvalidOperationException
            Catch ex2 As SqlException
                If tr.Connection IsNot Nothing Then
                    CierreInventarioParcialConAjustes = 1

                End If
            End Try
            ' Any exception ends with the result 1, whatever the rollback attempt did.
            CierreInventarioParcialConAjustes = 1

        Finally
            ' Both connections are closed on every exit.
            ser.Cerrar(cnn)
            ser1.Cerrar(cnn1)
            ' cnnTran still points at the connection that owns the transaction; when cnn now
            ' refers to a different object, that first connection is closed as well.
            If cnnTran IsNot cnn Then ser.Cerrar(cnnTran)
        End Try
    End Function

End Class
