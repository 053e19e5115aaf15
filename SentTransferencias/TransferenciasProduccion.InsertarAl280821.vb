' Records a stock transfer between two branches in one database transaction, and can post that
' transfer into a poultry production. The header is numbered and inserted first. Its code then
' keys each detail row, whose stock is taken out of the origin branch and added to the destination
' in PRODUCTOSUCURSAL, lot by lot, and after that each container row. Boolean flags then select
' production steps, run in textual order, that add lines to PRODUCCIONGALLINA or PRODUCCIONPOLLO,
' open new productions or adjust costs. Every statement built here runs through cmd bound to
' myTrans, so an exception inside the Try rolls all of them back and yields 0; success commits and
' returns the transfer code.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Globalization
Imports System.Data.OleDb
Imports Proyecto_1
Imports System.Object

Partial Public Class TransferenciasProduccion
    ''' <summary>
    ''' Returns the new CODTRANSFERENCIA, or 0 when the Catch runs. Lot codes arrive as text, where
    ''' "0" means no lot. Cotizacion1, Cotizacion2 and CodTicketBal are invariant-culture numbers
    ''' spliced into SQL, and Fecha must be readable by CDate. detalles needs the columns
    ''' Codproducto, Lin, Cantidad, CantidadBruta, CantidadMinima, CantidadEnvase, CostoUltimo and
    ''' CostoPromedio. dtEnvase needs CodProducto, Lin, CodEnvase, Cantidad, Peso, ControlarPeso,
    ''' ControlarStock, LOTE and NumEnvase. CODPOLLITO and CODPOLLO are the two product codes that
    ''' the lot and production logic single out.
    ''' </summary>
    Public Function Insertaral280821(ByVal nroTimbrado As String, ByVal codSucursalPertenece As Long, ByVal SucursalOrigen As Long, ByVal SucursalDestino As Long, TipoComprobante As Long, ByVal NumeroComprobante As String,
            ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalles As DataTable,
            ByVal ip As String, ByVal importe As String, ByVal dtEnvase As DataTable, ByVal actualizarProduccionBalanceado As Boolean, ByVal actualizarProduccionProducto As Boolean, ByVal actualizarProduccionDevolucion As Boolean, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long,
            ByVal CodLote As String, ByVal CodLoteOrigen As String, ByVal iniciarProduccionPollo As Boolean, ByVal iniciarProduccionPolloProductos As Boolean, ByVal actualizarProduccionEntradaInicialPollito As Boolean,
            ByVal actualizarProduccionPollo As Boolean, Optional ByVal CodTicketBal As String = "") As Long


        Dim resto As Decimal
        Dim nropos As Long
        Dim codt As Long
        Dim numero, cant_produccion As Decimal
        Dim linea, codc, codpr, codp, codpes, coddet, cod, coducl, codtra, codtra_serv As Long
        Dim Numficha, nro As String
        Dim existe, z, ultimacor As Integer
        Dim cant As String
        Dim nroLista, nroCliente, nombreCliente, timbrado, vigencia, registros, registros1, registros2, msj_parcial As String
        ' obs gathers the numbers of containers that have no linked stock product; the container
        ' loop below builds it.
        Dim obs As String = ""

        ' ser.Abrir opens the shared connection sqlc. The transaction, cmd and the closing
        ' ser.Cerrar in the Finally all use this same connection.
        ser.Abrir(sqlc)

        ' The transaction is named InsertarTransferencias, which is the same name the Catch passes
        ' to Rollback.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTransferencias")

        ' Binding cmd to both the connection and myTrans is what puts each later ExecuteReader and
        ' ExecuteNonQuery inside one unit of work. SqlClient refuses to run a command on a
        ' connection with a pending local transaction unless the command's Transaction is set.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim cantidaddetalle, sucursal, ultimo, num, con, nmax, visual As Long

        Dim nummovi, serie As String


        '---------------------------------------
        Dim CODPEDIDO As Long = 0
        Dim NROORDEN As String = ""
        '-----------------------------------------------
        If CodLoteOrigen = "0" Then CodLoteOrigen = "NULL"
        ' A lot of "0" becomes the literal text NULL. That text is spliced unquoted into SQL as a
        ' database NULL, and it is also the "no lot" marker that every later comparison tests. Two
        ' absent lots therefore compare equal as the strings "NULL".
        If CodLote = "0" Then CodLote = "NULL"

        ' An absent timbrado ("0" or empty) turns the number and both validity dates into the NULL
        ' literal, so the header stores NULL in NROTIMBRADO, VALIDEZ and INICIOVALIDEZ.
        If nroTimbrado = "0" Or nroTimbrado = "" Then
            nroTimbrado = "NULL"
            vigencia = "NULL"
            timbrado = "NULL"
        Else
            ' Reads the validity start from DETPC for this branch, comprobante type, IP and
            ' timbrado number, formatted by CONVERT style 103 as dd/mm/yyyy. Single quotes in the
            ' IP are doubled so the value stays inside its literal.
            timbrado = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),INICIOVALIDEZ, 103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TipoComprobante & " AND IP = '" & Strings.Replace(ip, "'", "''") & "' AND NROTIMBRADO", nroTimbrado, CodEmpresa)
            timbrado = If(timbrado = "0", "''", "'" & timbrado & "'")
            vigencia = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ, 103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TipoComprobante & " AND IP = '" & Strings.Replace(ip, "'", "''") & "' AND NROTIMBRADO", nroTimbrado, CodEmpresa)
            vigencia = If(vigencia = "0", "''", "'" & vigencia & "'")
            ' The number is quoted only now, after both lookups have used its raw value as their
            ' key.
            nroTimbrado = "'" & nroTimbrado.Replace("'", "''") & "'"
        End If
        ' codTransf is filled by the header batch. It becomes the return value and the
        ' CODTRANSFERENCIA of each detail, container and production line written later.
        ' registrosTransf keeps the assigned document number for the audit record.
        Dim codTransf As Long
        Dim registrosTransf As String
        Dim codProdEnvase As Long

        Try

            ' These values are spliced into SQL without quotes, so each must parse as an
            ' invariant-culture decimal. A FormatException lands in the Catch, which rolls back
            ' and returns 0. The NULL marker and an empty ticket are skipped because they are not
            ' numbers.
            If CodLote <> "NULL" Then ComprobarNumero(CodLote)
            If CodLoteOrigen <> "NULL" Then ComprobarNumero(CodLoteOrigen)
            ComprobarNumero(Cotizacion1)
            ComprobarNumero(Cotizacion2)
            If CodTicketBal <> "" Then ComprobarNumero(CodTicketBal)

            sql = ""

            ' One batch numbers and inserts the header. @CODIGO is one past the highest
            ' CODTRANSFERENCIA in the whole table. @NUMORDEN starts at the caller's number and is
            ' bumped until no transfer of the same comprobante type in the same year uses it; the
            ' exact-date test is already covered by the year test. Adding 1 converts the VARCHAR
            ' to an integer, so "0015" becomes 16. Example: starting at 15 with 15 and 16 taken
            ' gives 17. That number is inserted, written to DETPC.ULTIMO for this IP, branch and
            ' type, and returned together with @CODIGO.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE VARCHAR(25), @NUMORDEN VARCHAR(25), @CODIGO AS NUMERIC(18) " &
       "SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 " &
       "FROM TRANFERENCIA) " &
       "SET @CONDICION = 10 " &
       "SET @NUMORDEN = @NUMORDENINICIAL /*(SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa & " AND D.CODSUCURSAL = " & codSucursalPertenece & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & TipoComprobante & ")*/ " &
       "WHILE @CONDICION = 10 " &
       "	BEGIN " &
       "		SELECT @EXISTE=ISNULL(MAX(CODTRANSFERENCIA),0) FROM TRANFERENCIA " &
       "       WHERE NUMTRANSFERENCIA = @NUMORDEN AND ( FECHATRANSFERENCIA = '" & Fecha & "' OR YEAR(FECHATRANSFERENCIA) = " & CDate(Fecha).Year & ") AND CODCOMPROBANTE = " & TipoComprobante & " " &
       "		IF @EXISTE = 0 " &
       "			BEGIN " &
       "				SET @NUMEROCOMPROBANTE = @NUMORDEN " &
       "				SET @CONDICION=20 " &
       "			END " &
       "		ELSE " &
       "			BEGIN " &
       "				SET @NUMORDEN=@NUMORDEN + 1 " &
       "			END " &
       "		END " &
       "INSERT INTO TRANFERENCIA(CODTRANSFERENCIA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMTRANSFERENCIA, FECHATRANSFERENCIA, SUCURSALDESTINO,COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA, CODSUCLOTE, CODSUCLOTEORIGEN,NROTIMBRADO, VALIDEZ, INICIOVALIDEZ) " &
       "VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalOrigen & ", @NUMEROCOMPROBANTE, '" & Fecha & "', " & SucursalDestino & ", " & Cotizacion1 & ", " & Cotizacion2 & ",GETDATE(), " & TipoComprobante & ", " & CodMoneda & ", " & CodLote & ", " & CodLoteOrigen & ", " & nroTimbrado.Trim() & ", " & vigencia & ", " & timbrado & " ) " &
       "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & CodEmpresa & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TipoComprobante & " " &
       "SELECT @CODIGO AS CODTRANSFERENCIAS, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(...,"") guarantees both parameters a value even when the caller passes Nothing. A
            ' parameter whose value is Nothing is sent as not supplied, and the batch would fail.
            cmd.Parameters.AddWithValue("@NUMORDENINICIAL", If(NumeroComprobante, ""))
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            ' The batch ends with a single-row SELECT. The loop keeps the last row it reads, and
            ' if no row arrives codTransf stays 0.
            dr = cmd.ExecuteReader

            While dr.Read
                ' The column aliases CODTRANSFERENCIAS and NUMERO come from the final SELECT of
                ' the batch.
                codTransf = dr("CODTRANSFERENCIAS")
                registrosTransf = dr("NUMERO")
            End While
            ' The reader must be closed before cmd runs anything else on this connection, because
            ' SqlClient allows only one open reader per connection unless MARS is enabled.
            dr.Close()
            ' Every later statement is plain text with no parameters, so the two parameters are
            ' removed here.
            cmd.Parameters.Clear()

            Dim fec As String

            ' fec is the first day of the transfer month and is used as ULTIMOINVENTARIO for stock
            ' rows created below. The month is not zero-padded, so month 8 gives "01/8/" followed
            ' by the year.
            fec = "01" & "/" & CDate(Fecha).Month & "/" & CDate(Fecha).Year
            ' Each detail row gets its own batch. The batch holds the TRANSFERENCIASDETALLE insert
            ' plus the origin decrement and destination increment chosen by the lot case below,
            ' and runs at the end of the iteration.
            For i As Integer = 0 To detalles.Rows.Count - 1
                ' cantidadBruta and the other holders below are not local to this method. CDec
                ' rejects non-numeric cells. The value then becomes current-culture text, and the
                ' two Replace calls turn comma-decimal text into an SQL literal, so 12.5 printed
                ' as "12,5" becomes "12.5".
                cantidadBruta = CDec(detalles.Rows(i).Item("CantidadBruta"))
                cantidadBruta = cantidadBruta.Replace(".", "")
                cantidadBruta = cantidadBruta.Replace(",", ".")

                cantidadMinima = CDec(detalles.Rows(i).Item("CantidadMinima"))
                cantidadMinima = cantidadMinima.Replace(".", "")
                cantidadMinima = cantidadMinima.Replace(",", ".")

                cantidadEnvase = CDec(detalles.Rows(i).Item("CantidadEnvase"))
                cantidadEnvase = cantidadEnvase.Replace(".", "")
                cantidadEnvase = cantidadEnvase.Replace(",", ".")

                cantidad = CDec(detalles.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = CDec(detalles.Rows(i).Item("CostoUltimo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costo_promedio = CDec(detalles.Rows(i).Item("CostoPromedio"))
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")


                ' cant repeats the quantity held in cantidad. The stock SQL below uses cant, while
                ' the detail insert uses cantidad.
                cant = CDec(detalles.Rows(i).Item("Cantidad"))
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")

                ' The T-SQL variables declared here are shared by the stock blocks appended below
                ' in the same batch, which is why each block reassigns them before use.
                ' Codproducto and Lin are spliced exactly as they come from the table.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf &
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf &
                    "DECLARE @FECHA VARCHAR(10) " & vbCrLf &
                    "DECLARE @FEC DATE " & vbCrLf &
                    "DECLARE @MINFEC DATE " & vbCrLf &
                    "DECLARE @CANTIDAD NUMERIC(18,5) " & vbCrLf &
                    " DECLARE @CODLOTE NUMERIC (9,0) " & vbCrLf &
                    "INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA, CODPRODUCTO, " & vbCrLf &
                    "CANTIDADBRUTA, CANTIDADMINIMA, CANTIDADTRANFERENCIA, CANTIDADENVASE, " & vbCrLf &
                    "COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) " & vbCrLf &
                    "VALUES (" & codTransf & "," & detalles.Rows(i).Item("Codproducto") & ", " & vbCrLf &
                    "" + cantidadBruta & ", " + cantidadMinima & ", " + cantidad & ", " + cantidadEnvase & ", " & vbCrLf &
                    "" + costo_promedio & ", " + costo & ", " & detalles.Rows(i).Item("Lin") & ") " & vbCrLf & " "

                ' Four lot cases choose the stock moves. In this first case the destination has a
                ' lot that differs from the origin's: origin stock without a lot goes down and
                ' destination stock in lot CodLote goes up. The origin block filters on CODSUCLOTE
                ' IS NULL, so a CodLoteOrigen value plays no part in this case.
                If CodLote <> "NULL" And CodLote <> CodLoteOrigen Then
                    ' A missing lot-less origin row is created with the negated quantity and fec
                    ' as ULTIMOINVENTARIO. For the destination, @FEC is the day before the
                    ' earliest open PRODUCCIONPOLLO start for CODPOLLITO in this branch and lot,
                    ' or the day before Fecha when none is open. @MINFEC is the earliest
                    ' ULTIMOINVENTARIO of CODPOLLITO in the destination branch across all lots.
                    ' The destination UPDATE also requires the product to be CODPOLLITO or
                    ' CODPOLLO, so other products leave the lot row untouched.
                    sql = sql & "SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " & vbCrLf &
                    "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf &
                    "SET @FECHA = '" & fec & "'" & vbCrLf &
                    "SET @CANTIDAD  = " + cant + " " & vbCrLf &
                    "SET @CODLOTE = " & CodLote & " " & vbCrLf &
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                    "         FROM PRODUCTOSUCURSAL " & vbCrLf &
                    "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL) " & vbCrLf &
                    "BEGIN " & vbCrLf &
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " &
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL " & vbCrLf &
                    "END " & vbCrLf &
                    "ELSE " & vbCrLf &
                    "BEGIN " & vbCrLf &
                    "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
            "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf &
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL , NULL)  " & vbCrLf &
                    "END " & vbCrLf &
                    " " & vbCrLf &
                    "SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " & vbCrLf &
                    "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf &
                    " SET @FEC = ISNULL((select CONVERT(VARCHAR(10),dateadd(day,-1,MIN(fechainicio)), 103) from produccionpollo " & vbCrLf &
                    " WHERE codproducto = " & CODPOLLITO & " and fechafin is null and codsucursal = " & SucursalDestino & " and codsuclote = " & CodLote & ") " & vbCrLf &
                    ", CONVERT(VARCHAR(10),dateadd(day,-1,'" & Fecha & "'),103)) " & vbCrLf &
                    " SET @MINFEC = (SELECT MIN(ULTIMOINVENTARIO) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL =  " & SucursalDestino & ") " & vbCrLf &
                    "SET @CANTIDAD  = " + cant + " " & vbCrLf &
                    "SET @CODLOTE = " & CodLote & " " & vbCrLf &
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                    "FROM PRODUCTOSUCURSAL " & vbCrLf &
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf &
                    "BEGIN " & vbCrLf &
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf &
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL  AND CODSUCLOTE = @CODLOTE  " & vbCrLf &
                    "	        AND CODPRODUCTO IN (" & CODPOLLITO & "," & CODPOLLO & ")  " & vbCrLf &
                    "END "


                    ' The ELSE that creates a missing destination lot row is appended only for
                    ' CODPOLLITO and CODPOLLO. For any other product the batch ends after the IF,
                    ' so no destination stock is created in the lot.
                    If detalles.Rows(i).Item("Codproducto") = CODPOLLITO Or detalles.Rows(i).Item("Codproducto") = CODPOLLO Then
                        ' @FECHA becomes the earlier of @FEC and @MINFEC. When @FEC is the earlier
                        ' one, every CODPOLLITO row in the destination branch is first moved back
                        ' to it. Example: a production opened on day 10 gives @FEC day 9; with
                        ' @MINFEC on day 5, day 5 is used and nothing is rewritten. A NULL @MINFEC
                        ' makes both comparisons unknown, so the final ELSE picks @FEC.
                        sql = sql & vbCrLf & "ELSE " & vbCrLf &
                            "BEGIN " & vbCrLf &
                            " IF @FEC < @MINFEC BEGIN " & vbCrLf &
                            "   SET @FECHA = convert(varchar(10),@FEC,103)" & vbCrLf &
                            "   UPDATE PRODUCTOSUCURSAL SET ULTIMOINVENTARIO = @FECHA WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & SucursalDestino & vbCrLf &
                            " END" & vbCrLf &
                            " ELSE IF @FEC > @MINFEC  BEGIN " & vbCrLf &
                            "    SET @FECHA = convert(varchar(10),@MINFEC,103) " & vbCrLf &
                            " END" & vbCrLf &
                            " ELSE BEGIN " & vbCrLf &
                            "    SET @FECHA = convert(varchar(10),@FEC,103) " & vbCrLf &
                            " END" & vbCrLf &
            "	       INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
                            "        ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf &
                            "	       VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL, @CODLOTE )  " & vbCrLf &
                            " END "
                    End If

                ElseIf CodLoteOrigen <> "NULL" And CodLote <> CodLoteOrigen Then 'Tiene LoteOrigen

                    ' Second case: only the origin has a lot. The origin decrement in lot
                    ' CodLoteOrigen also requires CODPOLLITO or CODPOLLO, so other products leave
                    ' origin lot stock unchanged.
                    sql = sql & "SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " & vbCrLf &
                    "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf &
                    "SET @FECHA = '" & fec & "'" & vbCrLf &
                    "SET @CANTIDAD  = " + cant + " " & vbCrLf &
                    "SET @CODLOTE = " & CodLoteOrigen & " " & vbCrLf &
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                    "         FROM PRODUCTOSUCURSAL " & vbCrLf &
                    "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf &
                    "BEGIN " & vbCrLf &
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & vbCrLf &
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL  AND CODSUCLOTE = @CODLOTE  " & vbCrLf &
                    "	        AND CODPRODUCTO IN (" & CODPOLLITO & "," & CODPOLLO & ")  " & vbCrLf &
                    "END "

                    ' As in the first case, a missing origin lot row is created with the negated
                    ' quantity only for the two product codes. Other products get no ELSE here,
                    ' and the batch moves straight on to the destination.
                    If detalles.Rows(i).Item("Codproducto") = CODPOLLITO Or detalles.Rows(i).Item("Codproducto") = CODPOLLO Then
                        sql = sql & "ELSE " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
                        "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf &
                        "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL , @CODLOTE)  " & vbCrLf &
                        "END "
                    End If


                    ' The destination side has no lot and covers each product. @CODLOTE is
                    ' assigned, but the filter uses CODSUCLOTE IS NULL, so the new or updated row
                    ' has no lot.
                    sql = sql & " SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " & vbCrLf &
                            "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf &
                            "SET @FECHA = '" & fec & "'" & vbCrLf &
                        "SET @CANTIDAD  = " + cant + " " & vbCrLf &
                        "SET @CODLOTE = " & CodLoteOrigen & " " & vbCrLf &
                        "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                        "FROM PRODUCTOSUCURSAL " & vbCrLf &
                        "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL ) " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf &
                        "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL   " & vbCrLf &
                        "END " & vbCrLf &
                        "ELSE " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
            "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf &
                        "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL, NULL )  " & vbCrLf &
                        "END "

                ElseIf CodLote = CodLoteOrigen And CodLote <> "NULL" Then

                    ' Third case: both sides share one lot, and every product moves within it.
                    ' @CODLOTE is set once for the origin and reused unchanged by the destination
                    ' block.
                    sql = sql & "SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " & vbCrLf &
                    "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf &
                    "SET @FECHA = '" & fec & "'" & vbCrLf &
                    "SET @CANTIDAD  = " + cant + " " & vbCrLf &
                    "SET @CODLOTE = " & CodLote & " " & vbCrLf &
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                    "         FROM PRODUCTOSUCURSAL " & vbCrLf &
                    "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf &
                    "BEGIN " & vbCrLf &
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & vbCrLf &
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE " & vbCrLf &
                    "END " & vbCrLf &
                    "ELSE " & vbCrLf &
                    "BEGIN " & vbCrLf &
                    "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
                    "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf &
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,@CODLOTE)  " & vbCrLf &
                    "END " & vbCrLf &
                    " " & vbCrLf &
                    "SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " & vbCrLf &
                    "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf &
                    "SET @FECHA = '" & fec & "'" & vbCrLf &
                    "SET @CANTIDAD  = " + cant + " " & vbCrLf &
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                    "FROM PRODUCTOSUCURSAL " & vbCrLf &
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf &
                    "BEGIN " & vbCrLf &
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf &
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE " & vbCrLf &
                    "END " & vbCrLf &
                    "ELSE " & vbCrLf &
                    "BEGIN " & vbCrLf &
                    "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
                    "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf &
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,@CODLOTE)  " & vbCrLf &
                    "END "
                Else
                    ' Remaining case, reached only when both lots are the NULL marker. Both sides
                    ' use lot-less rows, and the SET @CODLOTE line evaluates to a database NULL.
                    sql = sql & "SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " & vbCrLf &
                        "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf &
                        "SET @FECHA = '" & fec & "'" & vbCrLf &
                        "SET @CANTIDAD  = " + cant + " " & vbCrLf &
                        "SET @CODLOTE = " & CodLote & " " & vbCrLf &
                        "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                        "         FROM PRODUCTOSUCURSAL " & vbCrLf &
                        "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL) " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & vbCrLf &
                        "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL " & vbCrLf &
                        "END " & vbCrLf &
                        "ELSE " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
                        "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf &
                        "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,NULL)  " & vbCrLf &
                        "END " & vbCrLf &
                        " " & vbCrLf &
                        "SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " & vbCrLf &
                        "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf &
                        "SET @FECHA = '" & fec & "'" & vbCrLf &
                        "SET @CANTIDAD  = " + cant + " " & vbCrLf &
                        "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                        "FROM PRODUCTOSUCURSAL " & vbCrLf &
                        "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL ) " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf &
                        "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL " & vbCrLf &
                        "END " & vbCrLf &
                        "ELSE " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
                        "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf &
                        "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,NULL)  " & vbCrLf &
                        "END "
                End If

                ' A SqlException from any statement in the batch, the detail insert included, ends
                ' the loop and goes to the Catch.
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            'CARGAR ENVASE
            sql = ""
            ' Container rows follow the details. Each one inserts a TRANSFERENCIAENVASE line and,
            ' when the container maps to a product, moves that product's stock.
            For i As Integer = 0 To dtEnvase.Rows.Count - 1
                ' The shared holders cantidad and peso are reused and normalised with the same
                ' comma-to-dot step; the detail values they held are no longer needed.
                cantidad = CDec(dtEnvase.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                peso = CDec(dtEnvase.Rows(i).Item("Peso"))
                peso = peso.Replace(".", "")
                peso = peso.Replace(",", ".")
                ' Reads the stock product linked to this container. A result of 0 sends the row to
                ' the obs branch instead of moving stock.
                codProdEnvase = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "ENVASE", "CODENVASE", dtEnvase.Rows(i).Item("CodEnvase"))


                sql = ""
                ' LOTE is quoted with its single quotes doubled. ControlarPeso and ControlarStock
                ' are spliced exactly as their cell text.
                sql = "INSERT INTO TRANSFERENCIAENVASE(CODPRODUCTO, CODTRANSFERENCIA, LINEANUMERO, CODENVASE, CANTIDAD, PESO, CONTROLARPESO, LOTE , CONTROLARSTOCK) VALUES(" & dtEnvase.Rows(i).Item("CodProducto") & ", " & "" & codTransf & ", " & "" & dtEnvase.Rows(i).Item("Lin") & ", " & "" & dtEnvase.Rows(i).Item("CodEnvase") & ", " & "" & cantidad & ", " & "" & peso & ", " & "" & dtEnvase.Rows(i).Item("ControlarPeso") & ", " & "'" & dtEnvase.Rows(i).Item("LOTE").ToString().Replace("'", "''") & "' , " & "" & dtEnvase.Rows(i).Item("ControlarStock") & ")" & vbCrLf

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                ' Container stock moves between lot-less rows on both sides, whatever lots were
                ' passed in. @CODLOTE is assigned but is not used by the filters.
                If codProdEnvase <> 0 Then

                    sql = ""
                    sql = sql & "DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf &
                        "DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf &
                        "DECLARE @FECHA VARCHAR(10) " & vbCrLf &
                        "DECLARE @FEC DATE " & vbCrLf &
                        "DECLARE @MINFEC DATE " & vbCrLf &
                        "DECLARE @CANTIDAD NUMERIC(18,5) " & vbCrLf &
                        " DECLARE @CODLOTE NUMERIC (9,0) " & vbCrLf &
                        "SET @CODPRODUCTO = " & codProdEnvase & " " & vbCrLf &
                        "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf &
                        "SET @FECHA = '" & fec & "'" & vbCrLf &
                        "SET @CANTIDAD  = " + cantidad + " " & vbCrLf &
                        "SET @CODLOTE = " & CodLote & " " & vbCrLf &
                        "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                        "         FROM PRODUCTOSUCURSAL " & vbCrLf &
                        "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL) " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & vbCrLf &
                        "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL " & vbCrLf &
                        "END " & vbCrLf &
                        "ELSE " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
                        "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf &
                        "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,NULL)  " & vbCrLf &
                        "END " & vbCrLf &
                        " " & vbCrLf &
                        "SET @CODPRODUCTO = " & codProdEnvase & " " & vbCrLf &
                        "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf &
                        "SET @FECHA = '" & fec & "'" & vbCrLf &
                        "SET @CANTIDAD  = " + cantidad + " " & vbCrLf &
                        "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf &
                        "FROM PRODUCTOSUCURSAL " & vbCrLf &
                        "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL ) " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf &
                        "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL " & vbCrLf &
                        "END " & vbCrLf &
                        "ELSE " & vbCrLf &
                        "BEGIN " & vbCrLf &
                        "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf &
                        "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf &
                        "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,NULL)  " & vbCrLf &
                        "END "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Else
                    ' obs starts empty, and each entry is preceded by a space, so a number already
                    ' listed is found at an index of at least 1 and skipped. Example: NumEnvase 5
                    ' and then 5 again gives " 5,". The test is a substring search, so with "
                    ' 112," listed, a later "12" counts as present.
                    If Not (obs.IndexOf(dtEnvase.Rows(i).Item("NumEnvase").ToString.Trim) > 0) Then
                        obs = (obs & " " & dtEnvase.Rows(i).Item("NumEnvase").ToString.Trim & ",")
                    End If
                End If
            Next

            '-------------------------------------------------------------
            '-----------------GENERACION DEL COMPROBANTE DE PRODUCCION-------------
            '-------------------------------------------------------------


            If actualizarProduccionBalanceado Then

                Dim CODPROD As Long

                Dim ENUMBALANCEADO As Boolean
                Dim codproduccionpollo As Long
                Dim suc, CODPROVEEDOR As Long
                Dim codproducc As Long
                Dim num_det As Integer
                Dim costo_total, cantidad_actual_prod, cantidad_det, precio_det As Decimal
                Dim monedaproduccion As Long
                Dim importe_total, cot1, cotsobre, a As Decimal
                Dim codsuclote As Long
                Dim importe_det, costo_det, cantidad_actual_aux As String

                ' The balanceado step posts every detail row into the destination's open
                ' production. It then spreads the rows' total value over the production's current
                ' quantity as extra unit cost. A positive Es_sucursalProduccion result selects
                ' PRODUCCIONGALLINA; otherwise PRODUCCIONPOLLO is used.
                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) > 0 Then 'Produccion Gallina
                    If CodLoteOrigen <> "NULL" Then
                        ' The hen production is looked up by the origin lot in the destination
                        ' branch, while the chicken branch below uses CodLote. Only productions
                        ' with no FECHAFIN qualify.
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE = " + CodLoteOrigen + " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If

                    ' num_det is seeded from LINEANUMERO + 1 of this production's detail lines and
                    ' then climbs by one per row.
                    num_det = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & codproducc & " ---", codproducc, CodEmpresa)
                    monedaproduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                    ' The current quantity serves twice: as the CANTIDADFECHA snapshot stored on
                    ' each inserted line, and as the divisor for the unit cost.
                    cantidad_actual_prod = funcion.Descripcion_Tabla("CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                    'si la cantidad actual es cero o negativo existe un problema de saldos 
                    'pero no se inicia la produccion o no existe una produccion de consumo de pollos
                    importe_total = 0
                    ' Each line records the transfer code, Fecha, the rounded quantity and
                    ' CostoPromedio in the transfer's currency and rates. importe_total
                    ' accumulates quantity times cost.
                    For i As Integer = 0 To detalles.Rows.Count - 1
                        cantidad_det = (detalles.Rows(i).Item("Cantidad"))
                        cant = Math.Round(cantidad_det, 5).ToString
                        cant = cant.Replace(".", "")
                        cant = cant.Replace(",", ".")
                        precio_det = (detalles.Rows(i).Item("CostoPromedio"))
                        costo_det = Math.Round(precio_det, 5).ToString
                        costo_det = costo_det.Replace(".", "")
                        costo_det = costo_det.Replace(",", ".")
                        cantidad_actual_aux = Math.Round(cantidad_actual_prod, 5).ToString
                        cantidad_actual_aux = cantidad_actual_aux.Replace(".", "")
                        cantidad_actual_aux = cantidad_actual_aux.Replace(",", ".")
                        sql = ""
                        sql = sql & " INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
       "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
       "       VALUES(" & codproducc & ", " & num_det & ", NULL, " & codTransf & ", NULL, " & vbCrLf &
       "       '" & Fecha & "', " & cant & ", " & costo_det & ", " & vbCrLf &
       "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i).Item("CodProducto") & ", " & cantidad_actual_aux & ") " & vbCrLf
                        ' Each line is a separate round trip on cmd, so if a later line fails, the
                        ' earlier ones are undone by the rollback.
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        importe_total = importe_total + (cantidad_det * precio_det)
                        If i < detalles.Rows.Count Then
                            num_det = num_det + 1
                        End If
                    Next
                    ' When the transfer currency differs from the production's, the total is
                    ' multiplied by the transfer's Cotizacion1 and divided by the production's
                    ' COTIZACION1. Example: 350 at rate 2 against a production rate of 4 gives
                    ' 175.
                    If CodMoneda <> monedaproduccion Then
                        cotsobre = funcion.Descripcion_Tabla("COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                        importe_total = (System.Convert.ToDouble(importe_total) * Double.Parse(Cotizacion1, CultureInfo.InvariantCulture)) / (System.Convert.ToDouble(cotsobre))
                    End If
                    ' The total is divided by the current quantity only when that quantity is
                    ' positive; otherwise the whole total is added as it is. Example: 175 over 700
                    ' units adds 0.25 to COSTOACTUAL.
                    If cantidad_actual_prod > 0 Then
                        importe_total = importe_total / cantidad_actual_prod
                    End If
                    cant = Math.Round(importe_total, 5).ToString
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    ' With a destination lot, the closing cost of CODPOLLO in that lot is raised
                    ' only when the quantity was positive. Without a lot, both updates run
                    ' unconditionally.
                    If CodLote <> "NULL" Then
                        sql = ""
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproducc

                        If cantidad_actual_prod > 0 Then
                            sql = sql & "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCURSAL = " & SucursalDestino & " AND CODSUCLOTE = " & CodLote
                        End If
                    Else
                        sql = ""
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
            "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    ' Both updates travel in one command. In the lot case with no positive
                    ' quantity, only the COSTOACTUAL update is present.
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Else

                    '-------------------------------------------------------------
                    '-----------------GENERACION DEL COMPROBANTE DE PRODUCCION-------------
                    '-------------------------------------------------------------
                    '---------------PRODUCCION POLLO
                    If CodLote <> "NULL" Then
                        ' The chicken production is keyed by CodLote and the destination branch,
                        ' and its closing cost update targets CODPOLLITO rather than CODPOLLO.
                        codproduccionpollo = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        codproduccionpollo = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If
                    num_det = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codproduccionpollo & " ---", codproduccionpollo, CodEmpresa)
                    monedaproduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", codproduccionpollo, CodEmpresa)
                    cantidad_actual_prod = funcion.Descripcion_Tabla("CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codproduccionpollo, CodEmpresa)

                    'si la cantidad actual es cero o negativo existe un problema de saldos 
                    'pero no se inicia la produccion o no existe una produccion de consumo de pollos
                    importe_total = 0
                    For i As Integer = 0 To detalles.Rows.Count - 1
                        cantidad_det = (detalles.Rows(i).Item("Cantidad"))
                        cant = Math.Round(cantidad_det, 5).ToString
                        cant = cant.Replace(".", "")
                        cant = cant.Replace(",", ".")
                        precio_det = (detalles.Rows(i).Item("CostoPromedio"))
                        costo_det = Math.Round(precio_det, 5).ToString
                        costo_det = costo_det.Replace(".", "")
                        costo_det = costo_det.Replace(",", ".")
                        cantidad_actual_aux = Math.Round(cantidad_actual_prod, 5).ToString
                        cantidad_actual_aux = cantidad_actual_aux.Replace(".", "")
                        cantidad_actual_aux = cantidad_actual_aux.Replace(",", ".")
                        sql = ""
                        sql = sql & " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
       "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
       "       VALUES(" & codproduccionpollo & ", " & num_det & ", NULL, " & codTransf & ", NULL, " & vbCrLf &
       "       '" & Fecha & "', " & cant & ", " & costo_det & ", " & vbCrLf &
       "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i).Item("CodProducto") & ", " & cantidad_actual_aux & ") " & vbCrLf
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        importe_total = importe_total + (cantidad_det * precio_det)
                        If i < detalles.Rows.Count Then
                            num_det = num_det + 1
                        End If
                    Next
                    ' This mirrors the hen branch: conversion by the ratio of rates, division only
                    ' for a positive quantity, and, with a lot, the CODPOLLITO closing cost raised
                    ' only in that case.
                    If CodMoneda <> monedaproduccion Then
                        cotsobre = funcion.Descripcion_Tabla("COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codproduccionpollo, CodEmpresa)
                        importe_total = (System.Convert.ToDouble(importe_total) * Double.Parse(Cotizacion1, CultureInfo.InvariantCulture)) / (System.Convert.ToDouble(cotsobre))
                    End If
                    If cantidad_actual_prod > 0 Then
                        importe_total = importe_total / cantidad_actual_prod
                    End If
                    cant = Math.Round(importe_total, 5).ToString
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    If CodLote <> "NULL" Then
                        sql = ""
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproduccionpollo

                        If cantidad_actual_prod > 0 Then
                            sql = sql & "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & SucursalDestino & " AND CODSUCLOTE = " & CodLote
                        End If
                    Else
                        sql = ""
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproduccionpollo & vbCrLf &
            "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            End If

            ' The producto step takes CODPOLLO rows out of the origin branch's production and
            ' copies their unit cost as the closing cost of CODPOLLO at the destination. Other
            ' rows post nothing but still consume a line number.
            If actualizarProduccionProducto Then

                Dim CODPROD As Long

                Dim ENUMBALANCEADO As Boolean
                Dim codproduccionpollo As Long
                Dim suc, CODPROVEEDOR As Long
                Dim codproducc As Long
                Dim num_det As Integer
                Dim costo_total, cantidad_actual_prod, cantidad_det, precio_det As Decimal
                Dim monedaproduccion As Long
                Dim importe_total, cot1, cotsobre, a As Decimal
                Dim codsuclote As Long
                Dim importe_det, costo_det, cantidad_actual_aux As String

                If funcion.Es_sucursalProduccion(SucursalOrigen, CodEmpresa) > 0 Then 'Produccion Gallina

                    If CodLoteOrigen <> "NULL" Then
                        ' Unlike most lookups here, this one has no FECHAFIN filter, so a closed
                        ' production of the same lot and branch can match.
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "CODSUCLOTE = " & CodLoteOrigen & " AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                    Else
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                    End If
                    num_det = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & codproducc & " ---", codproducc, CodEmpresa)
                    cantidad_actual_prod = funcion.Descripcion_Tabla("CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                    'si la cantidad actual es cero o negativo existe un problema de saldos 
                    'pero no se inicia la produccion o no existe una produccion de consumo de pollos
                    For i As Integer = 0 To detalles.Rows.Count - 1
                        ' Only CODPOLLO rows post lines, and the production's unit cost is not
                        ' recalculated in this step.
                        If detalles.Rows(i).Item("CodProducto") = CODPOLLO Then
                            cantidad_det = (detalles.Rows(i).Item("Cantidad"))
                            cant = Math.Round(cantidad_det, 5).ToString
                            cant = cant.Replace(".", "")
                            cant = cant.Replace(",", ".")
                            precio_det = (detalles.Rows(i).Item("CostoPromedio"))
                            costo_det = Math.Round(precio_det, 5).ToString
                            costo_det = costo_det.Replace(".", "")
                            costo_det = costo_det.Replace(",", ".")
                            cantidad_actual_aux = Math.Round(cantidad_actual_prod, 5).ToString
                            cantidad_actual_aux = cantidad_actual_aux.Replace(".", "")
                            cantidad_actual_aux = cantidad_actual_aux.Replace(",", ".")
                            sql = ""
                            sql = sql & " INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
       "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
       "       VALUES(" & codproducc & ", " & num_det & ", NULL, " & codTransf & ", NULL, " & vbCrLf &
       "       '" & Fecha & "', " & cant & ", " & costo_det & ", " & vbCrLf &
       "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i).Item("CodProducto") & ", " & cantidad_actual_aux & ") " & vbCrLf
                            If CodLote <> "NULL" Then
                                ' The hen production loses the quantity from CANTIDADACTUAL and
                                ' gains it in CANTIDADTRANSFERIDA. The destination's CODPOLLO
                                ' closing cost is overwritten with this row's unit cost, so when
                                ' there are several CODPOLLO rows the last one wins.
                                sql = sql & vbCrLf & " UPDATE PRODUCCIONGALLINA SET CANTIDADACTUAL = CANTIDADACTUAL - " & cant & " , CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cant & " " &
                    "      WHERE CODPRODUCCION = " & codproducc & vbCrLf & "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costo_det & vbCrLf &
                    "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & "       AND CODSUCLOTE = " & CodLote & "  AND CODSUCURSAL = " & SucursalDestino
                            Else
                                sql = sql & vbCrLf & " UPDATE PRODUCCIONGALLINA SET CANTIDADACTUAL = CANTIDADACTUAL - " & cant & " , CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cant & " " &
                    "      WHERE CODPRODUCCION = " & codproducc & vbCrLf & "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costo_det & vbCrLf &
                    "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & "       AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino

                            End If
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If
                        ' num_det advances for skipped rows too. With a seed of 4 and rows
                        ' CODPOLLO, other, CODPOLLO, the inserted lines are 4 and 6.
                        If i < detalles.Rows.Count Then
                            num_det = num_det + 1
                        End If
                    Next

                Else

                    '-------------------------------------------------------------
                    '-----------------GENERACION DEL COMPROBANTE DE PRODUCCION-------------
                    '-------------------------------------------------------------
                    '---------------PRODUCCION POLLO
                    If CodLoteOrigen <> "NULL" Then
                        ' The chicken production of the origin is found the same way, again with
                        ' no FECHAFIN filter.
                        codproduccionpollo = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE = " & CodLoteOrigen & " AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                    Else
                        codproduccionpollo = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                    End If
                    num_det = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codproduccionpollo & " ---", codproduccionpollo, CodEmpresa)
                    cantidad_actual_prod = funcion.Descripcion_Tabla("CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codproduccionpollo, CodEmpresa)
                    'si la cantidad actual es cero o negativo existe un problema de saldos 
                    'pero no se inicia la produccion o no existe una produccion de consumo de pollos
                    For i As Integer = 0 To detalles.Rows.Count - 1
                        If detalles.Rows(i).Item("CodProducto") = CODPOLLO Then
                            cantidad_det = (detalles.Rows(i).Item("Cantidad"))
                            cant = Math.Round(cantidad_det, 5).ToString
                            cant = cant.Replace(".", "")
                            cant = cant.Replace(",", ".")
                            precio_det = (detalles.Rows(i).Item("CostoPromedio"))
                            costo_det = Math.Round(precio_det, 5).ToString
                            costo_det = costo_det.Replace(".", "")
                            costo_det = costo_det.Replace(",", ".")
                            cantidad_actual_aux = Math.Round(cantidad_actual_prod, 5).ToString
                            cantidad_actual_aux = cantidad_actual_aux.Replace(".", "")
                            cantidad_actual_aux = cantidad_actual_aux.Replace(",", ".")
                            sql = ""
                            sql = sql & " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
       "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
       "       VALUES(" & codproduccionpollo & ", " & num_det & ", NULL, " & codTransf & ", NULL, " & vbCrLf &
       "       '" & Fecha & "', " & cant & ", " & costo_det & ", " & vbCrLf &
       "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i).Item("CodProducto") & ", " & cantidad_actual_aux & ") " & vbCrLf
                            If CodLote <> "NULL" Then
                                ' Here only CANTIDADTRANSFERIDA changes; the chicken production's
                                ' CANTIDADACTUAL is left as it was.
                                sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cant & " " &
                    "      WHERE CODPRODUCCION = " & codproduccionpollo & vbCrLf & "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costo_det & vbCrLf &
                    "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & "       AND CODSUCLOTE = " & CodLote & "  AND CODSUCURSAL = " & SucursalDestino
                            Else
                                sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cant & " " &
                    "      WHERE CODPRODUCCION = " & codproduccionpollo & vbCrLf & "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costo_det & vbCrLf &
                    "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & "       AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                            End If

                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If
                        If i < detalles.Rows.Count Then
                            num_det = num_det + 1

                        End If
                    Next
                End If

            End If

            ' The devolucion step posts each detail row into the origin branch's open chicken
            ' production. It then subtracts the per-unit value from that production's cost and
            ' from the origin's CODPOLLITO closing cost.
            If actualizarProduccionDevolucion Then

                Dim CODPROD As Long

                Dim ENUMBALANCEADO As Boolean
                Dim codproduccionpollo As Long
                Dim suc, CODPROVEEDOR As Long
                Dim codproducc As Long
                Dim num_det As Integer
                Dim costo_total, cantidad_actual_prod, cantidad_det, precio_det As Decimal
                Dim monedaproduccion As Long
                Dim importe_total, cot1, cotsobre, a As Decimal
                Dim codsuclote As Long
                Dim importe_det, costo_det, cantidad_actual_aux As String


                '---------------PRODUCCION POLLO
                If CodLoteOrigen <> "NULL" Then
                    ' Keyed by the origin lot and branch, and limited to open productions.
                    codproduccionpollo = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & CodLoteOrigen & " AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                Else
                    codproduccionpollo = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                End If
                num_det = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codproduccionpollo & " ---", codproduccionpollo, CodEmpresa)
                monedaproduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", codproduccionpollo, CodEmpresa)
                cantidad_actual_prod = funcion.Descripcion_Tabla("CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codproduccionpollo, CodEmpresa)
                'si la cantidad actual es cero o negativo existe un problema de saldos 
                'pero no se inicia la produccion o no existe una produccion de consumo de pollos
                importe_total = 0
                For i As Integer = 0 To detalles.Rows.Count - 1
                    cantidad_det = (detalles.Rows(i).Item("Cantidad"))
                    cant = Math.Round(cantidad_det, 5).ToString
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    precio_det = (detalles.Rows(i).Item("CostoPromedio"))
                    costo_det = Math.Round(precio_det, 5).ToString
                    costo_det = costo_det.Replace(".", "")
                    costo_det = costo_det.Replace(",", ".")
                    cantidad_actual_aux = Math.Round(cantidad_actual_prod, 5).ToString
                    cantidad_actual_aux = cantidad_actual_aux.Replace(".", "")
                    cantidad_actual_aux = cantidad_actual_aux.Replace(",", ".")
                    sql = ""
                    sql = sql & " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
       "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
       "       VALUES(" & codproduccionpollo & ", " & num_det & ", NULL, " & codTransf & ", NULL, " & vbCrLf &
       "       '" & Fecha & "', " & cant & ", " & costo_det & ", " & vbCrLf &
       "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i).Item("CodProducto") & ", " & cantidad_actual_aux & ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    importe_total = importe_total + (cantidad_det * precio_det)
                    If i < detalles.Rows.Count Then
                        num_det = num_det + 1
                    End If
                Next
                If CodMoneda <> monedaproduccion Then
                    cotsobre = funcion.Descripcion_Tabla("COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codproduccionpollo, CodEmpresa)
                    ' The converted total goes into costo_total; with equal currencies the total
                    ' is copied unchanged.
                    costo_total = (System.Convert.ToDouble(importe_total) * Double.Parse(Cotizacion1, CultureInfo.InvariantCulture)) / (System.Convert.ToDouble(cotsobre))
                Else
                    costo_total = importe_total
                End If
                ' Unlike the balanceado step, there is no positive check. A current quantity of 0
                ' raises DivideByZeroException, which rolls the whole transfer back. Example: 120
                ' over 400 units subtracts 0.3.
                costo_total = costo_total / cantidad_actual_prod
                cant = Math.Round(costo_total, 5).ToString
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")
                If CodLoteOrigen <> "NULL" Then
                    sql = ""
                    ' The origin lot decides which closing cost row changes; without a lot, the
                    ' lot-less CODPOLLITO row at the origin is used.
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & cant & " WHERE CODPRODUCCION = " & codproduccionpollo & vbCrLf &
                    " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & cant & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & SucursalOrigen & " AND CODSUCLOTE = " & CodLoteOrigen
                Else
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & cant & " WHERE CODPRODUCCION = " & codproduccionpollo & vbCrLf &
                    " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & cant & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalOrigen
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()


            End If

            ' The iniciar step opens a new production in the destination branch from the
            ' CODPOLLITO and CODPOLLO rows. It uses their total quantity and the plain average of
            ' their unit costs.
            If iniciarProduccionPollo Then
                Dim CODPROD As Long

                Dim ENUMBALANCEADO As Boolean
                Dim codproduccionpollo As Long
                Dim suc, CODPROVEEDOR As Long
                Dim codproducc As Long
                Dim num_det As Integer
                Dim costo_det, costo_total, cantidad_actual_prod As Decimal
                Dim monedaproduccion As Long
                Dim importe_total, cot1, cotsobre, cant_det, costo_p As Decimal
                Dim codsuclote As Long
                Dim importe_det As String

                Dim num_det_prod As Integer
                num_det_prod = 0
                cant_det = 0
                costo_p = 0

                sql = ""
                ' New codes and numbers are one past each company's maxima, computed inside the
                ' batch for both tables. Only the pair for the table chosen below is used.
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), @CODPRODUCCIONGALLINA AS NUMERIC(9), " & vbCrLf &
                  "               @NUMPRODUCCION AS NUMERIC(9), @NUMPRODUCCIONGALLINA AS NUMERIC(9) " & vbCrLf &
                  "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf &
                  "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf &
                  "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf &
                  "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf &
                  "       SET @CODPRODUCCIONGALLINA = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf &
                  "       FROM PRODUCCIONGALLINA WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf &
                  "       SET @NUMPRODUCCIONGALLINA = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf &
                  "       FROM PRODUCCIONGALLINA WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf
                For i As Integer = 0 To detalles.Rows.Count - 1
                    If detalles.Rows(i).Item("CodProducto") = CODPOLLITO Or detalles.Rows(i).Item("CodProducto") = CODPOLLO Then
                        num_det_prod = num_det_prod + 1
                        cant_det = cant_det + CDec(detalles.Rows(i).Item("Cantidad"))
                        costo_p = costo_p + CDec(detalles.Rows(i).Item("CostoPromedio"))
                    End If
                Next
                If num_det_prod > 0 Then
                    ' The average is not weighted by quantity: rows of 100 at 10 and 300 at 14
                    ' give 12, not 13. With no matching rows, both the quantity and the cost stay
                    ' 0.
                    costo_p = costo_p / num_det_prod
                End If
                cant = Math.Round(cant_det, 5).ToString
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")
                Dim costo_aux As String
                costo_aux = Math.Round(costo_p, 5).ToString
                costo_aux = costo_aux.Replace(".", "")
                costo_aux = costo_aux.Replace(",", ".")

                ' A production branch gets a PRODUCCIONGALLINA record for CODPOLLO; any other
                ' branch gets a PRODUCCIONPOLLO record for CODPOLLITO.
                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) > 0 Then  'PRODUCCION DE GALLINA

                    ' In this block codproducc holds a product code, not a production code, and
                    ' the closing cost update below reuses it.
                    codproducc = CODPOLLO
                    ' The header starts with CANTIDADCOMPRADA and CANTIDADACTUAL equal to the
                    ' total, and both COSTOACTUAL and COSTOINICIAL equal to the average. A single
                    ' detail line numbered 1 records the same figures with the transfer code.
                    ' CodLote goes in as given, so the NULL marker stores no lot.
                    sql = sql & "   INSERT INTO PRODUCCIONGALLINA(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf &
               "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf &
                "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf &
                "               VALUES(@CODPRODUCCIONGALLINA, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & codproducc & ", " & vbCrLf &
                "               @NUMPRODUCCIONGALLINA, '" & Fecha & "', NULL, " & cant & ", 0, 0, " & cant & ", " & costo_aux & ", GETDATE(), " &
               "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & costo_aux & " , " & CodLote & ") " & vbCrLf &
                "               INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " &
               "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
                "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
                "               VALUES(@CODPRODUCCIONGALLINA, 1,  NULL, " & codTransf & ", NULL, " & vbCrLf &
                "               '" & Fecha & "', " & cant & ", " & costo_aux & ", " & vbCrLf &
                "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & codproducc & ", " & cant & ") " & vbCrLf

                Else  'PRODUCCION DE POLLOS

                    codproducc = CODPOLLITO
                    sql = sql & "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf &
               "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf &
                "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf &
                "               VALUES(@CODPRODUCCION, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & codproducc & ", " & vbCrLf &
                "               @NUMPRODUCCION, '" & Fecha & "', NULL, " & cant & ", 0, 0, " & cant & ", " & costo_aux & ", GETDATE(), " &
               "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & costo_aux & " , " & CodLote & ") " & vbCrLf &
                "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " &
               "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
                "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
                "               VALUES(@CODPRODUCCION, 1,  NULL, " & codTransf & ", NULL, " & vbCrLf &
                "               '" & Fecha & "', " & cant & ", " & costo_aux & ", " & vbCrLf &
                "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & codproducc & ", " & cant & ") " & vbCrLf

                End If

                ' The destination's closing cost for that product is set to the average, in the
                ' lot when one is given.
                If CodLote <> "NULL" Then

                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costo_aux & "               WHERE CODPRODUCTO = " & codproducc &
                            "               AND CODSUCURSAL = " & SucursalDestino & "       AND CODSUCLOTE = " & CodLote

                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costo_aux & "               WHERE CODPRODUCTO = " & codproducc &
                            "               AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino

                End If
                ' All parts run as one batch, so the header, its line and the cost update succeed
                ' or fail together.
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            End If

            ' The productos step opens a new production with zero quantities, whose starting cost
            ' comes from the rows that are neither CODPOLLITO nor CODPOLLO.
            If iniciarProduccionPolloProductos Then
                Dim CODPROD As Long

                Dim ENUMBALANCEADO As Boolean
                Dim codproduccionpollo As Long
                Dim suc, CODPROVEEDOR As Long
                Dim codproducc As Long
                Dim num_det As Integer
                Dim costo_det, costo_total, cantidad_actual_prod As Decimal
                Dim monedaproduccion As Long
                Dim importe_total, cot1, cotsobre, cant_det, costo_p, costo_det_calc As Decimal
                Dim codsuclote As Long
                Dim importe_det As String

                Dim num_det_prod As Integer
                num_det_prod = 0
                cant_det = 0
                costo_p = 0


                sql = ""
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), @CODPRODUCCIONGALLINA AS NUMERIC(9), " & vbCrLf &
                  "               @NUMPRODUCCION AS NUMERIC(9), @NUMPRODUCCIONGALLINA AS NUMERIC(9) " & vbCrLf &
                  "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf &
                  "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf &
                  "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf &
                  "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf &
                  "       SET @CODPRODUCCIONGALLINA = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf &
                  "       FROM PRODUCCIONGALLINA WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf &
                  "       SET @NUMPRODUCCIONGALLINA = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf &
                  "       FROM PRODUCCIONGALLINA WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf

                Dim codpaux As Long
                ' The first row's product names the single detail line. An empty detalles table
                ' makes Rows(0) throw, which rolls everything back.
                codpaux = detalles.Rows(0).Item("CodProducto")

                ' Only rows whose product is neither CODPOLLITO nor CODPOLLO contribute to the
                ' totals.
                For i As Integer = 0 To detalles.Rows.Count - 1
                    If detalles.Rows(i).Item("CodProducto") <> CODPOLLITO And detalles.Rows(i).Item("CodProducto") <> CODPOLLO Then
                        num_det_prod = num_det_prod + 1
                        costo_total = costo_total + CDec(detalles.Rows(i).Item("Cantidad")) * CDec(detalles.Rows(i).Item("CostoPromedio"))
                        cant_det = cant_det + CDec(detalles.Rows(i).Item("Cantidad"))
                        costo_p = costo_p + CDec(detalles.Rows(i).Item("CostoPromedio"))

                    End If
                Next

                ' Sum of the row products. Rows of 10 at 2 and 5 at 4 give 20 + 20 = 40.
                costo_det_calc = costo_total

                cant = Math.Round(costo_det_calc, 5).ToString
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")
                Dim costo_total_det As String = cant

                ' The total quantity of those rows; with the rows of 10 and 5 it is 15.
                cant = Math.Round(cant_det, 5).ToString
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")
                Dim cantidad_total_det As String = cant

                Dim costo_aux As String
                ' costo_p is the sum of the unit costs rather than their average, so costs of 2
                ' and 4 give 6.
                costo_aux = Math.Round(costo_p, 5).ToString
                costo_aux = costo_aux.Replace(".", "")
                costo_aux = costo_aux.Replace(",", ".")


                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) > 0 Then  'PRODUCCION DE GALLINA

                    codproducc = CODPOLLO
                    sql = sql & "   INSERT INTO PRODUCCIONGALLINA(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf &
               "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf &
                "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf &
                "               VALUES(@CODPRODUCCIONGALLINA, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & codproducc & ", " & vbCrLf &
                "               @NUMPRODUCCIONGALLINA, '" & Fecha & "', NULL, 0, 0, 0, 0, " & costo_total_det & ", GETDATE(), " &
               "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", 0 , " & CodLote & ") " & vbCrLf &
                "               INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " &
               "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
                "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
                "               VALUES(@CODPRODUCCIONGALLINA, 1,  NULL, " & codTransf & ", NULL, " & vbCrLf &
                "               '" & Fecha & "', " & cantidad_total_det & ", " & costo_aux & ", " & vbCrLf &
                "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & codpaux & ", 0) " & vbCrLf

                Else  'PRODUCCION DE POLLOS

                    codproducc = CODPOLLITO
                    sql = sql & "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf &
               "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf &
                "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf &
                "               VALUES(@CODPRODUCCION, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & codproducc & ", " & vbCrLf &
                "               @NUMPRODUCCION, '" & Fecha & "', NULL, 0, 0, 0, 0, " & costo_total_det & ", GETDATE(), " &
               "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", 0 , " & CodLote & ") " & vbCrLf &
                "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " &
               "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
                "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
                "               VALUES(@CODPRODUCCION, 1,  NULL, " & codTransf & ", NULL, " & vbCrLf &
                "               '" & Fecha & "', " & cantidad_total_det & ", " & costo_aux & ", " & vbCrLf &
                "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & codpaux & ", 0) " & vbCrLf


                End If

                ' Unlike iniciarProduccionPollo, this step writes no closing cost.
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()


            End If

            ' The pollo step repeats the balanceado posting for the destination's open production,
            ' chosen by CodLote. It adds the per-unit value to the closing cost of the matching
            ' bird product.
            If actualizarProduccionPollo Then

                Dim codproducc, monedaproduccion As Long
                Dim cantidad_actual_prod, cantidad_det, precio_det, cotsobre, importe_total As Decimal
                Dim cantidad_actual_aux, costo_det As String
                Dim num_det, codproductopanicular As Long

                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) > 0 Then  'PRODUCCION DE GALLINA
                    ' codproductopanicular picks which product's closing cost rises: CODPOLLO for
                    ' a hen production, CODPOLLITO for a chicken one.
                    codproductopanicular = CODPOLLO
                    If CodLote <> "NULL" Then
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL  AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If
                    num_det = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & codproducc & " ---", codproducc, CodEmpresa)
                    monedaproduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                    cantidad_actual_prod = funcion.Descripcion_Tabla("CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                    For i As Integer = 0 To detalles.Rows.Count - 1
                        cantidad_det = (detalles.Rows(i).Item("Cantidad"))
                        cant = Math.Round(cantidad_det, 5).ToString
                        cant = cant.Replace(".", "")
                        cant = cant.Replace(",", ".")
                        precio_det = (detalles.Rows(i).Item("CostoPromedio"))
                        costo_det = Math.Round(precio_det, 5).ToString
                        costo_det = costo_det.Replace(".", "")
                        costo_det = costo_det.Replace(",", ".")
                        cantidad_actual_aux = Math.Round(cantidad_actual_prod, 5).ToString
                        cantidad_actual_aux = cantidad_actual_aux.Replace(".", "")
                        cantidad_actual_aux = cantidad_actual_aux.Replace(",", ".")
                        sql = ""
                        sql = " INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
       "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
       "       VALUES(" & codproducc & ", " & num_det & ", NULL, " & codTransf & ", NULL, " & vbCrLf &
       "       '" & Fecha & "', " & cant & ", " & costo_det & ", " & vbCrLf &
       "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i).Item("CodProducto") & ", " & cantidad_actual_aux & ") "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        ' importe_total starts at 0 as a fresh local and sums quantity times cost
                        ' over every row.
                        importe_total = importe_total + (cantidad_det * precio_det)
                        If i < detalles.Rows.Count Then
                            num_det = num_det + 1
                        End If
                    Next
                    If CodMoneda <> monedaproduccion Then
                        cotsobre = funcion.Descripcion_Tabla("COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                        importe_total = (System.Convert.ToDouble(importe_total) * Double.Parse(Cotizacion1, CultureInfo.InvariantCulture)) / (System.Convert.ToDouble(cotsobre))
                    End If
                    ' There is no positive check here either. A current quantity of 0 raises
                    ' DivideByZeroException and rolls back. Example: 350 over 700 adds 0.5.
                    importe_total = importe_total / cantidad_actual_prod
                    cant = Math.Round(importe_total, 5).ToString
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    sql = ""
                    If CodLote <> "NULL" Then
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
         " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino
                    Else
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
         " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Else
                    ' The same sequence runs against PRODUCCIONPOLLO and raises CODPOLLITO's
                    ' closing cost.
                    codproductopanicular = CODPOLLITO
                    If CodLote <> "NULL" Then
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL  AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If
                    num_det = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codproducc & " ---", codproducc, CodEmpresa)
                    monedaproduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", codproducc, CodEmpresa)
                    cantidad_actual_prod = funcion.Descripcion_Tabla("CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codproducc, CodEmpresa)
                    For i As Integer = 0 To detalles.Rows.Count - 1
                        cantidad_det = (detalles.Rows(i).Item("Cantidad"))
                        cant = Math.Round(cantidad_det, 5).ToString
                        cant = cant.Replace(".", "")
                        cant = cant.Replace(",", ".")
                        precio_det = (detalles.Rows(i).Item("CostoPromedio"))
                        costo_det = Math.Round(precio_det, 5).ToString
                        costo_det = costo_det.Replace(".", "")
                        costo_det = costo_det.Replace(",", ".")
                        cantidad_actual_aux = Math.Round(cantidad_actual_prod, 5).ToString
                        cantidad_actual_aux = cantidad_actual_aux.Replace(".", "")
                        cantidad_actual_aux = cantidad_actual_aux.Replace(",", ".")
                        sql = ""
                        sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
       "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
       "       VALUES(" & codproducc & ", " & num_det & ", NULL, " & codTransf & ", NULL, " & vbCrLf &
       "       '" & Fecha & "', " & cant & ", " & costo_det & ", " & vbCrLf &
       "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i).Item("CodProducto") & ", " & cantidad_actual_aux & ") "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        importe_total = importe_total + (cantidad_det * precio_det)
                        If i < detalles.Rows.Count Then
                            num_det = num_det + 1
                        End If
                    Next
                    If CodMoneda <> monedaproduccion Then
                        cotsobre = funcion.Descripcion_Tabla("COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codproducc, CodEmpresa)
                        importe_total = (System.Convert.ToDouble(importe_total) * Double.Parse(Cotizacion1, CultureInfo.InvariantCulture)) / (System.Convert.ToDouble(cotsobre))
                    End If
                    importe_total = importe_total / cantidad_actual_prod
                    cant = Math.Round(importe_total, 5).ToString
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    sql = ""
                    If CodLote <> "NULL" Then
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
        " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino
                    Else
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
        " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            End If

            ' The entrada step records an initial entry of birds into the destination's open
            ' production. It inserts each row as a line of the bird product. It then recomputes
            ' COSTOACTUAL from the first row's quantity, the last row's cost and the value of
            ' non-bird lines already in the production, and it resets or increases the purchased
            ' and current counts.
            If actualizarProduccionEntradaInicialPollito Then

                Dim CODPROD As Long

                Dim ENUMBALANCEADO As Boolean
                Dim codproduccionpollo As Long
                Dim suc, CODPROVEEDOR As Long
                Dim codproducc As Long
                Dim num_det As Long
                Dim costo_det, costo_total, cantidad_actual_prod, cantidad_det, precio_det As Decimal
                Dim monedaproduccion As Long
                Dim importe_total, cot1, cotsobre, suma_envases, cantidad_compra, cantidad_futura, cantidad_neta, cantidad_actual, costo_actual_total As Decimal
                Dim cantidad_det_prom, cantidad_det_prom_inicial As Decimal
                Dim codsuclote As Long
                Dim importe_det As String

                Dim cantidad_fecha As Decimal
                Dim costo_inicial As String = "0"
                Dim codproductopanicular As Long
                Dim cantidad_aux, cantidad_neta_aux, cantidad_prom_aux, cantidad_ref_aux As String
                Dim cantreferencia As Decimal
                Dim codpro As Long

                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) > 0 Then  'PRODUCCION DE GALLINA
                    ' A hen production is tracked under CODPOLLO, a chicken production under
                    ' CODPOLLITO.
                    codproductopanicular = CODPOLLO
                    If CodLote <> "NULL" Then
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL  AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If

                    num_det = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & codproducc & " ---", codproducc, CodEmpresa)
                    monedaproduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                    'importe
                    costo_actual_total = funcion.Descripcion_Tabla("COSTOACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                    ' suma_envases totals quantity times cost of this production's lines for
                    ' products other than the two bird codes.
                    suma_envases = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD * COSTO)", "PRODUCCIONGALLINADETALLE", "CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ") AND CODPRODUCCION", codproducc)
                    cantidad_compra = funcion.Descripcion_Tabla("CANTIDADCOMPRADA", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                    cantidad_actual = funcion.Descripcion_Tabla("CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                    ' cantidad_futura sums the CODPOLLO lines that carry an adjustment code. It is
                    ' subtracted from the incoming quantity to give the current quantity of a
                    ' reset hen production.
                    cantidad_futura = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD)", "PRODUCCIONGALLINADETALLE", "CODPRODUCTO = " & CODPOLLO & " AND CODAJUSTE IS NOT NULL AND CODPRODUCCION", codproducc)

                    ' Only the first row's quantity drives the counts and the cost; later rows are
                    ' posted as lines but do not change those figures.
                    cantidad_det = (detalles.Rows(0).Item("Cantidad"))
                    cantidad_aux = Math.Round(cantidad_det, 5).ToString
                    cantidad_aux = cantidad_aux.Replace(".", "")
                    cantidad_aux = cantidad_aux.Replace(",", ".")

                    ' Example: 1000 entering with adjustment lines totalling 50 gives a net
                    ' quantity of 950.
                    cantidad_neta = cantidad_det - cantidad_futura
                    cantidad_neta_aux = Math.Round(cantidad_neta, 5).ToString
                    cantidad_neta_aux = cantidad_neta_aux.Replace(".", "")
                    cantidad_neta_aux = cantidad_neta_aux.Replace(",", ".")

                    ' CANTIDADFECHA on the new lines is the incoming quantity when the production
                    ' is empty, or current plus incoming when it holds birds; a negative current
                    ' quantity leaves it at 0. Example: 300 current and 1000 incoming give 1300.
                    If cantidad_actual = 0 Then
                        cantidad_det_prom = cantidad_det
                    ElseIf cantidad_actual > 0 Then
                        cantidad_det_prom = cantidad_actual + cantidad_det
                    End If
                    cantidad_prom_aux = Math.Round(cantidad_det_prom, 5).ToString
                    cantidad_prom_aux = cantidad_prom_aux.Replace(".", "")
                    cantidad_prom_aux = cantidad_prom_aux.Replace(",", ".")
                    ' Each line is stored under codproductopanicular rather than the row's own
                    ' product, with the row's quantity and cost.
                    For i As Integer = 0 To detalles.Rows.Count - 1
                        cantreferencia = (detalles.Rows(i).Item("Cantidad"))
                        cantidad_ref_aux = Math.Round(cantreferencia, 5).ToString
                        cantidad_ref_aux = cantidad_ref_aux.Replace(".", "")
                        cantidad_ref_aux = cantidad_ref_aux.Replace(",", ".")
                        ' After the loop, costo_det and costo_inicial hold the last row's unit
                        ' cost, which feeds both the new cost and COSTOINICIAL.
                        costo_det = (detalles.Rows(i).Item("CostoPromedio"))
                        costo_inicial = Math.Round(costo_det, 5).ToString
                        costo_inicial = costo_inicial.Replace(".", "")
                        costo_inicial = costo_inicial.Replace(",", ".")
                        sql = ""
                        sql = "  INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " &
             "     CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
             "     FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
             "  VALUES(" & codproducc & ", " & num_det & ", NULL, " & codTransf & ", NULL, " & vbCrLf &
             "     '" & Fecha & "', " & cantidad_ref_aux & ", " & costo_inicial & ", " & vbCrLf &
             "     " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",      " & codproductopanicular & ", " & cantidad_prom_aux & ") "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        If i < detalles.Rows.Count Then
                            num_det = num_det + 1
                        End If
                    Next
                    ' Only that last unit cost is converted between currencies, using the same
                    ' ratio of rates as the other steps.
                    If CodMoneda <> monedaproduccion Then
                        cotsobre = funcion.Descripcion_Tabla("COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", codproducc, CodEmpresa)
                        costo_det = (System.Convert.ToDouble(costo_det) * Double.Parse(Cotizacion1, CultureInfo.InvariantCulture)) / (System.Convert.ToDouble(cotsobre))
                    End If

                    ' For an empty production, the unit cost is the bird cost plus the existing
                    ' accumulated cost spread over the incoming birds: cost 5, COSTOACTUAL 200 and
                    ' 100 birds give 7. A negative current quantity matches neither branch and
                    ' leaves costo_total at 0.
                    If cantidad_actual = 0 Then
                        costo_total = costo_det + (costo_actual_total / cantidad_det)
                    ElseIf (cantidad_actual > 0) Then
                        ' With birds present, the formula reduces to COSTOACTUAL plus
                        ' suma_envases/(purchased + incoming) minus suma_envases/purchased, which
                        ' re-spreads the non-bird value over the larger count. Example: 400 of
                        ' non-bird value, 100 purchased and 100 incoming give 400/200 − 400/100 =
                        ' −2 added to COSTOACTUAL.
                        cantidad_det_prom_inicial = cantidad_compra + cantidad_det
                        costo_total = costo_actual_total + (suma_envases * ((cantidad_compra - cantidad_det_prom_inicial) / (cantidad_compra * cantidad_det_prom_inicial)))
                    End If
                    cant = Math.Round(costo_total, 5).ToString
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    sql = ""
                    If CodLote <> "NULL" Then
                        ' With a lot and an empty or negative production, the record is reset.
                        ' COSTOACTUAL and COSTOINICIAL are overwritten, CANTIDADCOMPRADA becomes
                        ' the incoming quantity, and CANTIDADACTUAL becomes the net of
                        ' adjustments. The closing cost is still increased, and the production's
                        ' non-bird transfer lines get CANTIDADFECHA equal to the incoming
                        ' quantity.
                        If cantidad_actual <= 0 Then
                            sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = " & cant & " ,COSTOINICIAL = " & costo_inicial & vbCrLf &
             " ,CANTIDADCOMPRADA = " & cantidad_aux & vbCrLf &
             " ,CANTIDADACTUAL = " & cantidad_neta_aux & vbCrLf &
             " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
             " " & vbCrLf &
             " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino & vbCrLf &
             " " & vbCrLf &
             " UPDATE PRODUCCIONGALLINADETALLE SET CANTIDADFECHA = " & cantidad_aux & " WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ")" & vbCrLf &
             " AND CODPRODUCCION = " & codproducc
                        ElseIf cantidad_actual > 0 Then
                            ' With birds present, COSTOACTUAL is overwritten by the recomputed
                            ' value, while both counts grow by the incoming quantity.
                            sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = " & cant & " ,COSTOINICIAL = " & costo_inicial & vbCrLf &
             " ,CANTIDADCOMPRADA = CANTIDADCOMPRADA + " & cantidad_aux & vbCrLf &
             " ,CANTIDADACTUAL = CANTIDADACTUAL + " & cantidad_aux & vbCrLf &
             " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
             " " & vbCrLf &
             " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino
                        End If

                    Else
                        ' Without a lot, whatever the current quantity, the recomputed value is
                        ' added to COSTOACTUAL instead of replacing it, and the counts stay
                        ' unchanged.
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
         " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Else
                    ' The chicken branch follows the same steps, but it reads no adjustment total,
                    ' and its reset applies only when the current quantity is exactly 0.
                    codproductopanicular = CODPOLLITO
                    If CodLote <> "NULL" Then
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL  AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        codproducc = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If
                    num_det = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codproducc & " ---", codproducc, CodEmpresa)
                    monedaproduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", codproducc, CodEmpresa)
                    'importe
                    costo_actual_total = funcion.Descripcion_Tabla("COSTOACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codproducc, CodEmpresa)
                    suma_envases = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD * COSTO)", "PRODUCCIONPOLLODETALLE", "CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ") AND CODPRODUCCION", codproducc)
                    cantidad_compra = funcion.Descripcion_Tabla("CANTIDADCOMPRADA", "PRODUCCIONPOLLO", "CODPRODUCCION", codproducc, CodEmpresa)
                    cantidad_actual = funcion.Descripcion_Tabla("CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codproducc, CodEmpresa)
                    ' As in the hen branch, the first row's quantity alone drives the counts and
                    ' the average quantity.
                    cantidad_det = (detalles.Rows(0).Item("Cantidad"))
                    cantidad_aux = Math.Round(cantidad_det, 5).ToString
                    cantidad_aux = cantidad_aux.Replace(".", "")
                    cantidad_aux = cantidad_aux.Replace(",", ".")

                    If cantidad_actual = 0 Then
                        cantidad_det_prom = cantidad_det
                    ElseIf cantidad_actual > 0 Then
                        cantidad_det_prom = cantidad_actual + cantidad_det
                    End If
                    cantidad_prom_aux = Math.Round(cantidad_det_prom, 5).ToString
                    cantidad_prom_aux = cantidad_prom_aux.Replace(".", "")
                    cantidad_prom_aux = cantidad_prom_aux.Replace(",", ".")
                    For i As Integer = 0 To detalles.Rows.Count - 1
                        cantreferencia = (detalles.Rows(i).Item("Cantidad"))
                        cantidad_ref_aux = Math.Round(cantreferencia, 5).ToString
                        cantidad_ref_aux = cantidad_ref_aux.Replace(".", "")
                        cantidad_ref_aux = cantidad_ref_aux.Replace(",", ".")
                        costo_det = (detalles.Rows(i).Item("CostoPromedio"))
                        costo_inicial = Math.Round(costo_det, 5).ToString
                        costo_inicial = costo_inicial.Replace(".", "")
                        costo_inicial = costo_inicial.Replace(",", ".")
                        sql = ""
                        sql = "  INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " &
                        "     CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
                        "     FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
                        "  VALUES(" & codproducc & ", " & num_det & ", NULL, " & codTransf & ", NULL, " & vbCrLf &
                        "     '" & Fecha & "', " & cantidad_ref_aux & ", " & costo_inicial & ", " & vbCrLf &
                        "     " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",      " & codproductopanicular & ", " & cantidad_prom_aux & ") "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        If i < detalles.Rows.Count Then
                            num_det = num_det + 1
                        End If
                    Next
                    If CodMoneda <> monedaproduccion Then
                        cotsobre = funcion.Descripcion_Tabla("COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codproducc, CodEmpresa)
                        costo_det = (System.Convert.ToDouble(costo_det) * Double.Parse(Cotizacion1, CultureInfo.InvariantCulture)) / (System.Convert.ToDouble(cotsobre))
                    End If
                    If cantidad_actual = 0 Then
                        costo_total = costo_det + (costo_actual_total / cantidad_det)
                    ElseIf (cantidad_actual > 0) Then
                        cantidad_det_prom_inicial = cantidad_compra + cantidad_det
                        costo_total = costo_actual_total + (suma_envases * ((cantidad_compra - cantidad_det_prom_inicial) / (cantidad_compra * cantidad_det_prom_inicial)))
                    End If
                    cant = Math.Round(costo_total, 5).ToString
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    sql = ""
                    If CodLote <> "NULL" Then
                        ' An exactly empty production is reset here, and CANTIDADACTUAL takes the
                        ' full incoming quantity, since no adjustment total exists for chickens.
                        If cantidad_actual = 0 Then
                            sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & cant & " ,COSTOINICIAL = " & costo_inicial & vbCrLf &
                                " ,CANTIDADCOMPRADA = " & cantidad_aux & vbCrLf &
                                " ,CANTIDADACTUAL = " & cantidad_aux & vbCrLf &
                                " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
                                " " & vbCrLf &
                                " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino & vbCrLf &
                                " " & vbCrLf &
                                " UPDATE PRODUCCIONPOLLODETALLE SET CANTIDADFECHA = " & cantidad_aux & " WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ")" & vbCrLf &
                                " AND CODPRODUCCION = " & codproducc
                        ElseIf cantidad_actual > 0 Then
                            sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & cant & " ,COSTOINICIAL = " & costo_inicial & vbCrLf &
                                " ,CANTIDADCOMPRADA = CANTIDADCOMPRADA + " & cantidad_aux & vbCrLf &
                                " ,CANTIDADACTUAL = CANTIDADACTUAL + " & cantidad_aux & vbCrLf &
                                " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
                                " " & vbCrLf &
                                " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino

                        End If
                    Else
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & cant & " WHERE CODPRODUCCION = " & codproducc & vbCrLf &
        " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & cant & " WHERE CODPRODUCTO = " & codproductopanicular & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            End If

            ' A ticket of "" or "0" means there is none. Otherwise the transfer is linked to the
            ' ticket, and the ticket rows are updated, both inside the same transaction.
            If CodTicketBal <> "" Then
                If CodTicketBal <> "0" Then

                    sql = ""
                    ' CodTicketBal passed ComprobarNumero earlier, so it is spliced as a bare
                    ' number.
                    sql = " UPDATE TRANFERENCIA SET CODTICKETBAL = " & CodTicketBal & " WHERE CODTRANSFERENCIA = " & codTransf
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    'PASAR AL ESTADO PROCESADO EL TICKET DEL BALANCEADO
                    sql = ""
                    sql = " UPDATE TRANSFERENCIABALANCEADO SET ESTADO = 1 " &
                    " WHERE CODTICKETBAL = " & CodTicketBal
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                End If

            End If


            ' The audit call receives cmd, so it can run on the same transaction. The lot code is
            ' looked up as a SUCURSAL description for the text, and the caller's importe and the
            ' detail row count are passed through unchanged.
            auditoria.InsertarMovimiento("Transferencia",
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa),
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) + "  ", registrosTransf,
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa),
                                         Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString,
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodLote, CodEmpresa) + "  " + "SUCURSAL DESTINO " +
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa) + "  " + "Codigoticket: " + CodTicketBal,
                                         importe, detalles.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)


            ' The commit comes only after the audit call, so a failure there also undoes the
            ' transfer.
            myTrans.Commit()
            Insertaral280821 = codTransf
        Catch ex As Exception
            ' The message box blocks until the user dismisses it, and the transaction stays open
            ' during that time.
            MsgBox(ex.Message)
            Try
                ' Rolls back using the name given at BeginTransaction. A SqlException raised here,
                ' for instance when the connection has already dropped, is caught and swallowed.
                myTrans.Rollback("InsertarTransferencias")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Insertaral280821 = 0
                End If
            End Try
            ' Each path through the Catch ends with 0. A successful header code is one past the
            ' existing maximum, so it starts at 1 on an empty table.
            Insertaral280821 = 0
        Finally
            ' Runs on both success and failure, closing the connection opened by ser.Abrir.
            ser.Cerrar(sqlc)
        End Try


    End Function

    ''' <summary>
    ''' Parses with NumberStyles.Float and the invariant culture only so that bad input throws; the
    ''' parsed value is discarded. Surrounding spaces, a sign, a dot and an exponent are accepted,
    ''' but group separators are not: "1.5" and "-2E3" pass, while "1,5" throws.
    ''' </summary>
    Private Shared Sub ComprobarNumero(ByVal valor As String)
        Decimal.Parse(valor, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Sub


End Class
