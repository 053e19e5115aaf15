' Records scale tickets for feed transfers, reads them back, lists a transfer's weight-controlled
' lines, and moves a transfer's cost out of an open chick production. Every method uses the
' class's shared connection sqlc, command cmd, reader dr, adapter da, sql text and, for the
' listings, the shared table dtDetalle. Each method opens sqlc through ser.Abrir and closes it
' through ser.Cerrar in Finally. The two writing methods run their statements in a named
' transaction on cmd and roll it back on any exception. Because the command, reader and table are
' shared, calls have to run one at a time, and a returned dtDetalle is overwritten by the next
' listing call.
Imports BD
Imports Funcion
Imports SentAuditoria
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class TransferenciasBalanceado

    ''' <summary>
    ''' Saves a new scale ticket and returns its CODTICKETBAL, or 0 on failure. Earlier rows with
    ''' the same ticket, date and scale are set to ESTADO 2, and the new row goes in with ESTADO 0.
    ''' The new code is the table-wide maximum plus one, not a per-ticket value. Example: codes 1 to
    ''' 7 exist and ticket T on that date and scale already has code 5; row 5 becomes ESTADO 2 and
    ''' the new row gets code 8.
    ''' </summary>
    Public Function InsertarBasculaDetalle(ByVal NUMBASCULA As String, ByVal NUMTICKETBAL As String, ByVal FECHA As String, ByVal EMPORINGEN As String, ByVal EMPDESTINO As String, ByVal NUMREMISION As String, ByVal CHOFER As String, ByVal CICHOFER As String, ByVal CHAPA As String, ByVal NUMPRODUCTO As String, ByVal PESONETO As String, ByVal PRECINTAARR1 As String, ByVal PRECINTAARR2 As String, ByVal PRECINTAARR3 As String, ByVal PRECINTAARR4 As String, ByVal PRECINTAARR5 As String, ByVal PRECINTAARR6 As String, ByVal PRECINTALAT1 As String, ByVal PRECINTALAT2 As String, ByVal PRECINTALAT3 As String, ByVal PRECINTALAT4 As String, ByVal PRECINTALAT5 As String, ByVal PRECINTALAT6 As String, ByVal PRECINTALAT7 As String, ByVal PRECINTALAT8 As String, ByVal PRECINTAAUX1 As String, ByVal PRECINTAAUX2 As String, ByVal UsuCodigo As String, ByVal EmpCodigo As String) As Long
        Dim cod As Long
        cod = 0
        Try
            ser.Abrir(sqlc)
            ' The transaction name is the one passed to Rollback below. The batch and the audit
            ' row both run inside this transaction.
            myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "insertarBascula")
            cmd.Connection = sqlc
            cmd.Transaction = myTrans
            ' The inner handler owns rollback. The outer handler only catches failures from
            ' opening the connection or beginning the transaction.
            Try
                sql = ""
                ' The first lookup only decides whether older rows get ESTADO 2. The value it
                ' stores in @CODTICKETBAL is then replaced by MAX+1 over the whole table. The
                ' final SELECT returns that new code as CODIGO.
                sql = " DECLARE @CODTICKETBAL AS NUMERIC(9) " & vbCrLf & _
               " SET @CODTICKETBAL = ISNULL((SELECT ISNULL(MAX(CODTICKETBAL),0) FROM TRANSFERENCIABALANCEADO " & _
               " WHERE NUMTICKETBAL = @pNumTicketBal AND FECHA =  @pFecha AND NUMBASCULA =  @pNumBascula), 0)  " & vbCrLf & _
               " IF  @CODTICKETBAL > 0 " & vbCrLf & _
               vbTab & "BEGIN " & vbCrLf & _
               " UPDATE TRANSFERENCIABALANCEADO SET ESTADO = 2 WHERE  NUMTICKETBAL = @pNumTicketBal AND FECHA =  @pFecha AND NUMBASCULA =  @pNumBascula" & vbCrLf & _
               vbTab & "END " & vbCrLf & _
               " SET @CODTICKETBAL = (SELECT ISNULL(MAX(CODTICKETBAL), 0) + 1 FROM TRANSFERENCIABALANCEADO) " & _
               vbCrLf & " INSERT INTO TRANSFERENCIABALANCEADO (CODTICKETBAL, NUMBASCULA, NUMTICKETBAL, EMPRESAORIGEN, EMPRESADESTINO,  " & vbCrLf & _
               " NUMREMISION, CHOFER, CICHOFER, CHAPA, NUMPRODUCTO, PESONETO, PRECINTAN1, PRECINTAN2, PRECINTAN3, PRECINTAN4,   " & vbCrLf & _
               " PRECINTAN5, PRECINTAN6, PRECINTALAT1, PRECINTALAT2, PRECINTALAT3, PRECINTALAT4, PRECINTALAT5, PRECINTALAT6, " & vbCrLf & _
               "  PRECINTALAT7, PRECINTALAT8, PRECINTAAUX1,  PRECINTAAUX2, " & vbCrLf & _
               " FECHA, ESTADO, CODUSUARIO, CODEMPRESA, FECGRA) " & vbCrLf & _
               " VALUES (@CODTICKETBAL, @pNumBasculaT, @pNumTicketBalT, @pEmpOrigen, @pEmpDestino" & vbCrLf & _
               " , @pNumRemision, @pChofer, @pCiChofer, @pChapa, @pNumProducto, CONVERT(DECIMAL(38,10), @pPesoNeto)" & vbCrLf & _
               " , @pPrecintaArr1, @pPrecintaArr2, @pPrecintaArr3, @pPrecintaArr4" & vbCrLf & _
               " , @pPrecintaArr5, @pPrecintaArr6, @pPrecintaLat1, @pPrecintaLat2, @pPrecintaLat3" & vbCrLf & _
               " , @pPrecintaLat4, @pPrecintaLat5, @pPrecintaLat6, @pPrecintaLat7, @pPrecintaLat8" & vbCrLf & _
               " , @pPrecintaAux1" & vbCrLf & " , @pPrecintaAux2" & vbCrLf & _
               " , @pFecha, 0 , @pUsuCodigo, @pEmpCodigo, GETDATE())" & vbCrLf & _
               " SELECT @CODTICKETBAL AS CODIGO "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pNumTicketBal", NUMTICKETBAL.Trim())
                ' FECHA alone is allowed to be Nothing and is sent as an empty string. The other
                ' text arguments are trimmed, so a Nothing among them raises an exception that the
                ' inner Catch turns into a rollback and a 0 result.
                cmd.Parameters.AddWithValue("@pFecha", If(FECHA, String.Empty))
                cmd.Parameters.AddWithValue("@pNumBascula", NUMBASCULA.Trim())
                ' The lookup above and the inserted row both use the trimmed values, so both
                ' pairs have to be kept in step.
                cmd.Parameters.AddWithValue("@pNumBasculaT", NUMBASCULA.Trim())
                cmd.Parameters.AddWithValue("@pNumTicketBalT", NUMTICKETBAL.Trim())
                cmd.Parameters.AddWithValue("@pEmpOrigen", EMPORINGEN.Trim())
                cmd.Parameters.AddWithValue("@pEmpDestino", EMPDESTINO.Trim())
                cmd.Parameters.AddWithValue("@pNumRemision", NUMREMISION.Trim())
                cmd.Parameters.AddWithValue("@pChofer", CHOFER.Trim())
                cmd.Parameters.AddWithValue("@pCiChofer", CICHOFER.Trim())
                cmd.Parameters.AddWithValue("@pChapa", CHAPA.Trim())
                cmd.Parameters.AddWithValue("@pNumProducto", NUMPRODUCTO.Trim())
                ' The weight is sent as text and converted in SQL with CONVERT(DECIMAL(38,10)), so
                ' it must be in a form SQL Server can read as a decimal.
                cmd.Parameters.AddWithValue("@pPesoNeto", PESONETO)
                cmd.Parameters.AddWithValue("@pPrecintaArr1", PRECINTAARR1.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaArr2", PRECINTAARR2.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaArr3", PRECINTAARR3.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaArr4", PRECINTAARR4.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaArr5", PRECINTAARR5.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaArr6", PRECINTAARR6.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaLat1", PRECINTALAT1.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaLat2", PRECINTALAT2.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaLat3", PRECINTALAT3.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaLat4", PRECINTALAT4.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaLat5", PRECINTALAT5.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaLat6", PRECINTALAT6.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaLat7", PRECINTALAT7.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaLat8", PRECINTALAT8.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaAux1", PRECINTAAUX1.Trim())
                cmd.Parameters.AddWithValue("@pPrecintaAux2", PRECINTAAUX2.Trim())
                cmd.Parameters.AddWithValue("@pUsuCodigo", UsuCodigo)
                cmd.Parameters.AddWithValue("@pEmpCodigo", EmpCodigo)

                ' The reader holds the one row from the final SELECT.
                dr = cmd.ExecuteReader()
                If dr.HasRows Then
                    dr.Read()
                    ' cod keeps 0 if the batch produced no row.
                    cod = dr.Item("CODIGO")
                    dr.Close()
                End If
                cmd.Parameters.Clear()

                ' The audit row goes through the same cmd, so it is committed or rolled back
                ' together with the ticket.
                auditoria.InsertarTabla("VentasBalanza", NUMTICKETBAL, "Bascula: " & NUMBASCULA & " Tiket Salida:" & NUMTICKETBAL & " del: " & FECHA, 1, 0, 0, UsuCodigo, EmpCodigo, cmd)
                myTrans.Commit()
            Catch ex As Exception
                ' cod is reset so the caller sees 0 even when the error comes after the code was
                ' read.
                MsgBox(ex.ToString)
                cod = 0
                Try
                    myTrans.Rollback("insertarBascula")
                Catch ex3 As SqlException
                    ' If the rollback itself fails while the transaction is still attached to a
                    ' connection, 0 is returned at once. Finally still runs.
                    If myTrans.Connection IsNot Nothing Then
                        Return 0
                    End If
                End Try
            End Try
        Catch ex As Exception
            Return 0
        Finally
            ' Runs on every path, including the early Return 0, so the shared cmd has no leftover
            ' parameters and sqlc is closed.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return cod
    End Function
    ''' <summary>
    ''' Fills dtDetalle with the active (ESTADO 0) rows for one ticket, scale and date of a company.
    ''' Each row is joined to PRODUCTOS by matching NUMPRODUCTO against the product's barcode.
    ''' </summary>
    Public Function DsRecorrerBascula(ByVal nroTicket As String, ByVal NroBascula As String, ByVal fecha As String, ByVal codempresa As Int64) As DataTable
        ser.Abrir(sqlc)
        ' dtDetalle is shared, so its rows are cleared before the fill. Otherwise rows from the
        ' previous listing would stay in the returned table.
        dtDetalle.Rows.Clear()
        sql = ""
        ' FECHA comes back as dd/mm/yyyy text (style 103), and a null NUMREMISION reads as 0. A
        ' ticket whose NUMPRODUCTO matches no barcode is left out by the inner join.
        sql = " SELECT TB.CODTICKETBAL, P.CODPRODUCTO, LTRIM(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, LTRIM(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO , " & _
              " TB.PESONETO, TB.EMPRESAORIGEN AS ORIGEN, TB.EMPRESADESTINO AS DESTINO, " & _
              " CONVERT(VARCHAR(10), FECHA, 103) AS FECHA, ISNULL(TB.NUMREMISION, 0 ) AS NUMREMISION  " & _
              " FROM TRANSFERENCIABALANCEADO TB " & _
              " INNER JOIN PRODUCTOS P ON P.CODIGOBARRA = TB.NUMPRODUCTO " & _
              " WHERE TB.FECHA = @pFecha " & _
              " AND TB.NUMBASCULA = @pNroBascula " & _
              " AND TB.NUMTICKETBAL = @pNroTicket " & _
              " AND TB.ESTADO = 0 AND TB.CODEMPRESA = " & codempresa

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pFecha", If(fecha, String.Empty))
            cmd.Parameters.AddWithValue("@pNroBascula", If(NroBascula, String.Empty))
            cmd.Parameters.AddWithValue("@pNroTicket", If(nroTicket, String.Empty))
            da = New SqlDataAdapter(cmd)
            ' Errors are swallowed, so a failed query returns an empty or partly filled table
            ' instead of throwing.
            da.Fill(dtDetalle)

        Catch ex As Exception
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function
    ''' <summary>
    ''' Loads one ticket by CODTICKETBAL, whatever its ESTADO, into a DatosBalanza. It returns
    ''' Nothing when no row matches or any error occurs.
    ''' </summary>
    Public Function DsRecorrerBasculaDetalle(ByVal nroTicket As Int64, ByVal codempresa As Int64) As DatosBalanza
        Dim temp As DatosBalanza
        Try

            ser.Abrir(sqlc)
            cmd.Connection = sqlc
            sql = ""
            ' Every text column is wrapped in ISNULL, so the assignments below never receive
            ' DBNull. The ticket code and company are Int64 values written straight into the text.
            sql = " SELECT CODTICKETBAL, ISNULL(NUMBASCULA,'') NUMBASCULA, " & _
                   " ISNULL(CHOFER,'') CHOFER, ISNULL(CICHOFER,'') CICHOFER, ISNULL(CHAPA,'') CHAPA," & _
                   " ISNULL(NUMPRODUCTO,'') NUMPRODUCTO, ISNULL(PESONETO,0) PESONETO, " & _
                   " ISNULL(PRECINTAN1,'') PRECINTAN1, ISNULL(PRECINTAN2,'') PRECINTAN2," & _
                   " ISNULL(PRECINTAN3,'') PRECINTAN3, ISNULL(PRECINTAN4,'') PRECINTAN4, " & _
                   "   ISNULL(PRECINTAN5,'') PRECINTAN5, ISNULL(PRECINTAN6,'') PRECINTAN6, ISNULL(PRECINTAN7,'') PRECINTAN7, " & _
                   " ISNULL(PRECINTALAT1,'') PRECINTALAT1, ISNULL(PRECINTALAT2,'') PRECINTALAT2," & _
                   " ISNULL(PRECINTALAT3,'') PRECINTALAT3, ISNULL(PRECINTALAT4,'') PRECINTALAT4 ," & _
                   " ISNULL(PRECINTALAT5,'') PRECINTALAT5, ISNULL(PRECINTALAT6,'') PRECINTALAT6, " & _
                   " ISNULL(PRECINTALAT7,'') PRECINTALAT7, ISNULL(PRECINTALAT8,'') PRECINTALAT8," & _
                   " ISNULL(PRECINTAAUX1,'') PRECINTAAUX1 ,ISNULL(PRECINTAAUX2,'') PRECINTAAUX2" & _
                   " FROM TRANSFERENCIABALANCEADO " & _
                   " WHERE CODTICKETBAL = '" & nroTicket & "' " & _
                   " /* AND ESTADO = 0 */ AND CODEMPRESA = " & codempresa
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                ' The scale number goes to the constructor. The vehicle, driver and seals are set
                ' afterwards.
                temp = New DatosBalanza(dr.Item("NUMBASCULA"))
                temp.chapaVehiculo = dr.Item("CHAPA")
                temp.desChofer = dr.Item("CHOFER")
                temp.ciChofer = dr.Item("CICHOFER")
                ' Top seals fill precintasArriba positions 0 to 5 from PRECINTAN1 to PRECINTAN6,
                ' in the column order used by InsertarBasculaDetalle.
                temp.precintasArriba.SetValue(dr.Item("PRECINTAN1"), 0)
                temp.precintasArriba.SetValue(dr.Item("PRECINTAN2"), 1)
                temp.precintasArriba.SetValue(dr.Item("PRECINTAN3"), 2)
                temp.precintasArriba.SetValue(dr.Item("PRECINTAN4"), 3)
                temp.precintasArriba.SetValue(dr.Item("PRECINTAN5"), 4)
                temp.precintasArriba.SetValue(dr.Item("PRECINTAN6"), 5)
                ' Side seals fill precintasLaterales positions 0 to 7, and the two auxiliary seals
                ' fill precintasAux 0 and 1.
                temp.precintasLaterales.SetValue(dr.Item("PRECINTALAT1"), 0)
                temp.precintasLaterales.SetValue(dr.Item("PRECINTALAT2"), 1)
                temp.precintasLaterales.SetValue(dr.Item("PRECINTALAT3"), 2)
                temp.precintasLaterales.SetValue(dr.Item("PRECINTALAT4"), 3)
                temp.precintasLaterales.SetValue(dr.Item("PRECINTALAT5"), 4)
                temp.precintasLaterales.SetValue(dr.Item("PRECINTALAT6"), 5)
                temp.precintasLaterales.SetValue(dr.Item("PRECINTALAT7"), 6)
                temp.precintasLaterales.SetValue(dr.Item("PRECINTALAT8"), 7)
                temp.precintasAux.SetValue(dr.Item("PRECINTAAUX1"), 0)
                temp.precintasAux.SetValue(dr.Item("PRECINTAAUX2"), 1)
                dr.Close()
            End If
            ' temp is still Nothing when the reader had no rows, so the caller gets Nothing for a
            ' missing ticket.
            Return temp
        Catch ex As Exception
            Return Nothing
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function
    ''' <summary>
    ''' Fills dtDetalle with one row per product and container of a transfer, summing quantities and
    ''' taking MAX of the descriptive columns. Only lines whose container row has CONTROLARPESO = 1
    ''' are included.
    ''' </summary>
    Public Function DsRecorrerDetalle2(ByVal codigo As Int64) As DataTable

        dtDetalle.Rows.Clear()

        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        sql = ""
        ' The filter on TE.CONTROLARPESO drops lines that have no container row, even though the
        ' join is a left join. Rows are ordered by product description, then container
        ' description.
        sql = " SELECT  ISNULL(MAX(T.NUMTRANSFERENCIA),'') AS NUMERO, ISNULL(MAX(S.DESSUCURSAL),'') AS SUCORIGEN, TD.CODPRODUCTO AS CODIGO, " & " ISNULL(SUM( TD.CANTIDADTRANFERENCIA),0) AS CANTIDAD, " & " ISNULL(SUM( TD.CANTIDADENVASE),0) CANTIDADENVASE, " & " ISNULL(MAX(TE.LOTE),'') LOTE, " & " ISNULL(RTRIM(MAX(P.DESPRODUCTO)),'') AS DESCRIPCION, " & " ISNULL(MAX( E.DESENVASE),'') AS DESENVASE, " & " ISNULL( SUM(TE.CANTIDAD),0) AS CANTENVASE " & " FROM TRANFERENCIA T " & " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.CODSUCURSAL " & " INNER JOIN TRANSFERENCIASDETALLE TD on T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & " INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO " & " LEFT OUTER JOIN TRANSFERENCIAENVASE TE ON TE.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & " AND TD.CODPRODUCTO = TE.CODPRODUCTO AND TD.LINEANUMERO = TE.LINEANUMERO " & " LEFT OUTER JOIN ENVASE E ON E.CODENVASE = TE.CODENVASE " & " WHERE " & " TE.CONTROLARPESO = 1 " & " AND T.CODTRANSFERENCIA  = " & codigo & " " & " GROUP BY TD.CODPRODUCTO , TE.CODENVASE " & " ORDER BY MAX(P.DESPRODUCTO), MAX(E.DESENVASE) "

        Try

            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Any error leaves the table empty and is not reported to the caller.
            da.Fill(dtDetalle)

        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function

    ''' <summary>
    ''' Returns True after committing, or False after a rollback. Work is done only when
    ''' actualizarProduccionBalanceado is True; otherwise an empty transaction is committed and True
    ''' is returned. For that case it finds the open production for the branch and lot and adds one
    ''' detail line per row of detalles. It then subtracts the per-unit cost of the transfer from
    ''' the production and from the chick product's branch closing cost.
    ''' </summary>
    Public Function ProduccionDevolucion(ByVal codTransferencia As Int64, ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal codSucursal As Integer, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal actualizarProduccionBalanceado As Boolean, ByVal actualizarProduccionProducto As Boolean, ByVal CODPOLLITO As Long, ByVal CodLote As String) As Boolean
        Dim retorno As Boolean
        ser.Abrir(sqlc)
        ' Opening the connection and beginning the transaction happen before the Try, so a failure
        ' here reaches the caller instead of returning False.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProduccionDevolucion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim cantidadRegistros As Integer
        Dim fila As Integer
        Dim fin As Integer
        Dim codProduccion As Long
        Dim costoNetoDetallesTotal As Decimal
        Try

            If actualizarProduccionBalanceado = True Then

                ' CodLote "0" means no lot, so the open production with CODSUCLOTE NULL is used.
                If CodLote <> "0" Then 'ESTO EVALUA SI EL CODLOTE ES DIFERENTE DE CERO, SI NO EXISTIERA LOTE QUE BUSQUE CON LA CONDICION A CONTINUACION
                    ' A non-numeric CodLote throws here, which rolls back and returns False.
                    Dim codLoteNumero As Long = Long.Parse(CodLote, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
                    ' The condition text selects the open production (FECHAFIN IS NULL) of that
                    ' lot. The branch and company are passed as separate arguments.
                    codProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & codLoteNumero.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CODSUCURSAL", codSucursal, codEmpresa)
                Else
                    codProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", codSucursal, codEmpresa)

                End If
                ' cantidadRegistros is the line number given to the first inserted detail, and it
                ' rises by one per row.
                cantidadRegistros = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codProduccion & " ---", codProduccion, codEmpresa)
                Dim codMonedaProduccion As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)
                ' cantidadFecha is the production's CANTIDADACTUAL. It is stored on each new line
                ' and later divides the total cost.
                Dim cantidadFecha As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)

                Dim cantidad As Decimal
                Dim costo As Decimal
                Dim cotizacionMoneda As Decimal
                Dim cantidadString As String
                Dim costoString As String
                Dim cantidadFechaString As String
                cmd.Parameters.Clear()
                ' These parameters are added once and reused by every INSERT in the loop and by
                ' the final UPDATE, because the loop never clears them.
                cmd.Parameters.AddWithValue("@pFecha", If(fecha, String.Empty))
                cmd.Parameters.AddWithValue("@pCotizacion1", cotizacion1)
                cmd.Parameters.AddWithValue("@pCotizacion2", cotizacion2)
                cmd.Parameters.AddWithValue("@pCodLote", CodLote)
                ' An empty detalles skips the loop, so the total stays 0 and the updates subtract
                ' 0.
                fin = detalles.Rows.Count - 1
                'Detalle de pollito.............................................................................
                For fila = 0 To fin
                    cantidad = detalles.Rows(fila).Item("Cantidad")
                    ' The value is rounded to 5 decimals and turned into a SQL number literal by
                    ' deleting dots and turning commas into dots. Example: 12.345678 rounds to
                    ' 12.34568, formats as 12,34568 under a comma-decimal culture, and becomes
                    ' 12.34568.
                    cantidadString = Math.Round(cantidad, 5).ToString
                    cantidadString = cantidadString.Replace(".", "")
                    cantidadString = cantidadString.Replace(",", ".")
                    costo = detalles.Rows(fila).Item("CostoPromedio")
                    costoString = Math.Round(costo, 5).ToString
                    costoString = costoString.Replace(".", "")
                    costoString = costoString.Replace(",", ".")
                    cantidadFechaString = Math.Round(cantidadFecha, 5).ToString
                    cantidadFechaString = cantidadFechaString.Replace(".", "")
                    cantidadFechaString = cantidadFechaString.Replace(",", ".")
                    sql = ""
                    ' Each line is tied to the transfer through CODTRANSFERENCIA, with CODCOMPRA
                    ' and CODAJUSTE set to NULL. It stores the transfer's currency and both
                    ' exchange rates.
                    sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                          "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                          "       VALUES(" & codProduccion & ", " & cantidadRegistros & ", NULL, " & codTransferencia & ", NULL, " & vbCrLf & _
                          "       @pFecha, " & cantidadString & ", " & costoString & ", " & vbCrLf & _
                          "       " & codMoneda & ", CONVERT(DECIMAL(38,10), @pCotizacion1), CONVERT(DECIMAL(38,10), @pCotizacion2),        " & detalles.Rows(fila).Item("CodProducto") & ", " & cantidadFechaString & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    ' The running total is quantity times average cost. Example: rows of 10 at 2.5
                    ' and 4 at 3 give 37.
                    costoNetoDetallesTotal = costoNetoDetallesTotal + (cantidad * costo)
                    ' fila never goes past Count - 1 inside the loop, so the line number goes up
                    ' after every row.
                    If fila < detalles.Rows.Count Then
                        cantidadRegistros = cantidadRegistros + 1
                    End If
                Next
                ' When the transfer currency differs from the production's, the total is
                ' converted as 400 × cotizacion1 / the production's COTIZACION1. cotizacion1 is
                ' invariant text, read here as the INSERT reads it in SQL.
                If codMoneda <> codMonedaProduccion Then
                    ' Continuing the example, a total of 37 with cotizacion1 "7000" and a
                    ' production COTIZACION1 of 1 gives 259000.
                    cotizacionMoneda = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)
                    costoNetoDetallesTotal = (costoNetoDetallesTotal * Decimal.Parse(cotizacion1, System.Globalization.CultureInfo.InvariantCulture)) / cotizacionMoneda
                End If
                ' The total becomes a cost per unit of the production's current quantity; 259000
                ' over 1000 gives 259. A cantidadFecha of 0 throws, which rolls everything back
                ' and returns False.
                costoNetoDetallesTotal = costoNetoDetallesTotal / cantidadFecha
                Dim costoNetoDetallesTotalString As String
                costoNetoDetallesTotalString = Math.Round(costoNetoDetallesTotal, 5).ToString
                costoNetoDetallesTotalString = costoNetoDetallesTotalString.Replace(".", "")
                costoNetoDetallesTotalString = costoNetoDetallesTotalString.Replace(",", ".")

                'actualizar produccionPOLLO
                If CodLote <> "0" Then
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & costoNetoDetallesTotalString & " WHERE CODPRODUCCION = " & codProduccion & vbCrLf & _
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & costoNetoDetallesTotalString & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & codSucursal & " AND CODSUCLOTE = @pCodLote"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Else
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & costoNetoDetallesTotalString & " WHERE CODPRODUCCION = " & codProduccion & vbCrLf & _
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & costoNetoDetallesTotalString & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & codSucursal
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If


            End If

            myTrans.Commit()
            retorno = True
        Catch ex As Exception
            ' All detail lines and cost updates are undone together. False is returned whether or
            ' not the rollback succeeds.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ProduccionDevolucion")
            Catch ex3 As SqlException
                MsgBox(ex3.ToString)
                If myTrans.Connection IsNot Nothing Then
                    retorno = False
                End If
            End Try
            retorno = False
        Finally
            ' Clears the parameters reused across the loop and closes sqlc on both outcomes.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return retorno
    End Function

End Class
