Imports BD.ConexionBD
Imports System.Data.SqlClient

''' <summary>
''' Keeps points redemptions (CANJEPUNTOS headers with CANJEPUNTOSDET lines) and points
''' configuration periods (CONFPUNTOS) in the database. Every method reuses the same connection,
''' command, transaction, sql text and DataTable fields, so one call overwrites what the previous
''' call left there. Write methods start a named transaction, run their batches on cmd and pass cmd
''' to the audit call before committing. On an exception they roll back by that name and report
''' failure through the return value.
''' </summary>
Public Class Puntos
    Dim funcion As Funcion.Funcion = New Funcion.Funcion
    ''' <summary>
    ''' Each audit call is handed cmd, which at that moment still carries the calling method's
    ''' connection and transaction.
    ''' </summary>
    Dim auditoria As SentAuditoria.Auditoria = New SentAuditoria.Auditoria
    ''' <summary>
    ''' Every public method calls ser.Abrir on sqlc before using it and ser.Cerrar in its Finally
    ''' block.
    ''' </summary>
    Dim ser As BD.ABD = New BD.ABD
    Dim sqlc As SqlConnection = New SqlConnection
    Dim cmd As SqlCommand = New SqlCommand
    ''' <summary>
    ''' Each write method replaces this with its own BeginTransaction, and its Catch block rolls
    ''' back using the same name it passed at begin.
    ''' </summary>
    Dim myTrans As SqlTransaction
    ''' <summary>
    ''' These scratch strings are shared across methods. After the detail loop, totalpuntosretirados
    ''' still holds the last row's Total, and that is the value InsertarRetiro passes to the audit
    ''' call.
    ''' </summary>
    Dim sql, cantidad, totalpuntosretirados, puntounitario As String

    ''' <summary>
    ''' Each DsRecorrer method clears its table's rows and refills the same instance, so a table
    ''' returned earlier changes when that method runs again. dtDescripcion is filled by both
    ''' DsRecorrerDescripcionRetirar and DsRecorrerSalarios. Rows.Clear keeps the columns, so after
    ''' both have run the table carries the columns of both queries.
    ''' </summary>
    Dim dtCodigo As DataTable = New DataTable("CODIGO")
    Dim dtDescripcion As DataTable = New DataTable("DESCRIPCION")
    Dim dtDetalle As DataTable = New DataTable("DETALLE")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Private Sub AsignarParametro(ByVal nombre As String, ByVal valor As Object)
        If cmd.Parameters.Contains(nombre) Then
            cmd.Parameters(nombre).Value = valor
        Else
            cmd.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub

    ''' <summary>
    ''' Records a points withdrawal in one transaction: the header row, the detail lines, a stock
    ''' subtraction per line at codigoSucursal, the client's PUNTOS set to saldopuntos, then an
    ''' audit entry. It returns the new CODCANJEPUNTOS, or 0 when a step throws and the work is
    ''' rolled back. detalles needs the columns Cantidad, puntaje, Total and Codproducto and at
    ''' least one row.
    ''' </summary>
    Public Function InsertarRetiro(ByVal codSucursalPertenece As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer, ByVal numeroRetiro As String, ByVal fechaRetiro As String, ByVal saldopuntos As String, ByVal codCliente As Integer, ByVal totalpuntos As String, ByVal puntoscanjeados As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal observacion As String) As Long
        ' Server time is read before the transaction starts. It is pasted as a literal into the
        ' header's FECGRA and into the FECGRA of any PRODUCTOSUCURSAL row created below, so those
        ' rows share one timestamp.
        Dim Ultimocanje As String = funcion.ExecuteScalar("select getdate()")

        Call ser.Abrir(sqlc)
        ' The name "InsertarRetiro" is the one the Catch block gives to Rollback.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarRetiro")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim codigo_retiro As Long
            Dim nro_retiro As String
            cmd.Parameters.Clear()
            ' Appending "" turns a Nothing argument into an empty string, so every parameter has a
            ' value when the batch runs.
            cmd.Parameters.AddWithValue("@IP", codigo_ip & "")
            cmd.Parameters.AddWithValue("@FECHA", fechaRetiro & "")
            cmd.Parameters.AddWithValue("@OBSERVACION", observacion & "")
            cmd.Parameters.AddWithValue("@NUMRETIRO", numeroRetiro & "")
            cmd.Parameters.AddWithValue("@PCANJEADOS", puntoscanjeados & "")
            cmd.Parameters.AddWithValue("@PTOTAL", totalpuntos & "")
            cmd.Parameters.AddWithValue("@PSALDO", saldopuntos & "")
            sql = ""
            ' In one batch, @CODIGO becomes the highest CODCANJEPUNTOS plus one (1 on an empty
            ' table). The loop starts at @NUMRETIRO and steps up until no header has that number
            ' for this comprobante. Example: numeroRetiro "15", with 15 and 16 already used for
            ' codigoComprobante, gives @NUMEROCOMPROBANTE 17. The MAX(CODCANJEPUNTOS) probe
            ' returns 0 only when no row matches, because codes start at 1.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODCANJEPUNTOS), 0) + 1 FROM CANJEPUNTOS) " & _
                  "SET @CONDICION = 10 " & _
                  "SET @NUMORDEN = @NUMRETIRO /* (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigoEmpresa & " AND D.CODSUCURSAL = " & codSucursalPertenece & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codigoComprobante & ")*/ " & _
                  "WHILE @CONDICION = 10 " & _
                  "	BEGIN " & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODCANJEPUNTOS),0) FROM CANJEPUNTOS        WHERE NUMCANJEPUNTOS = @NUMORDEN AND CODCOMPROBANTE = " & codigoComprobante & " " & _
                  "		IF @EXISTE = 0 " & _
                  "			BEGIN " & _
                  "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                  "				SET @CONDICION=20 " & _
                  "			END " & _
                  "		ELSE " & _
                  "			BEGIN " & _
                  "				SET @NUMORDEN=@NUMORDEN + 1 " & _
                  "			END " & _
                  "		END " & _
                  "INSERT INTO CANJEPUNTOS(CODCANJEPUNTOS, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, " & _
                  "NUMCANJEPUNTOS, FECHARETIRO, CODCLIENTE, PUNTOSCANJEADOS,TOTALPUNTOS,OBSERVACION,SALDOPUNTOS, FECGRA) " & _
                  " VALUES (@CODIGO," & codigoUsuario & ", " & codigoEmpresa & ", " & codigoSucursal & ", " & codigoComprobante & ", " & _
                  " @NUMEROCOMPROBANTE, @FECHA, " & codCliente & ", @PCANJEADOS, @PTOTAL, @OBSERVACION, @PSALDO, '" & Ultimocanje & "') "
            ' The number actually used is written back to DETPC.ULTIMO for this IP, company,
            ' codSucursalPertenece and comprobante. The final SELECT hands the new code and number
            ' to the reader below.
            Me.sql &= "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & codigoEmpresa & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codigoComprobante & " " & _
                      "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            ' The reader is closed before the detail batch runs on the same connection. Its two
            ' values feed the detail inserts and the audit entry.
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                codigo_retiro = dr.Item("CODIGO")
                nro_retiro = dr.Item("NUMERO")
                dr.Close()
            End If

            ''insertar en el detalle
            sql = ""
            ' All detail INSERTs go into one batch with row-numbered parameters (@DPROD0, @DCANT0,
            ' @DPUNTO0, @DTOTAL0, @DPROD1 and so on) and run in a single ExecuteNonQuery.
            ' LINEANUMERO gets the zero-based row index, which is what DsRecorrerDetalleRetiro
            ' orders by.
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                ' Removes the thousands dots and turns the decimal comma into a dot, so "1.234,50"
                ' becomes "1234.50". The value is still sent as a string parameter.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' This method reads unit points from a column named puntaje, while ModificarPuntos
                ' reads them from puntounitario.
                puntounitario = detalles.Rows(i).Item("puntaje")
                puntounitario = puntounitario.Replace(".", "")
                puntounitario = puntounitario.Replace(",", ".")
                totalpuntosretirados = detalles.Rows(i).Item("Total")
                totalpuntosretirados = totalpuntosretirados.Replace(".", "")
                totalpuntosretirados = totalpuntosretirados.Replace(",", ".")

                cmd.Parameters.AddWithValue("@DPROD" & i, detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@DCANT" & i, cantidad)
                cmd.Parameters.AddWithValue("@DPUNTO" & i, puntounitario)
                cmd.Parameters.AddWithValue("@DTOTAL" & i, totalpuntosretirados)

                sql = sql & "INSERT INTO CANJEPUNTOSDET (CODPRODUCTO, CODCANJEPUNTOS, CANTIDAD, PUNTOUNITARIO, TOTALPUNTO, LINEANUMERO) " & _
                            "VALUES (@DPROD" & i & ", " & codigo_retiro & ", @DCANT" & i & ", @DPUNTO" & i & ", @DTOTAL" & i & ", " & i & " )"
            Next
            ' With no detail rows sql is still empty here. ExecuteNonQuery with an empty
            ' CommandText throws, so the withdrawal is rolled back and 0 is returned.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' A second pass over the same rows adjusts stock one product at a time at
            ' codigoSucursal.
            For i As Long = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                ' Subtracts the quantity from the product's stock row. If no such row exists, it
                ' creates one with the negated quantity, StockInicial 0 and ULTIMOINVENTARIO taken
                ' from @FECHA. Example: cantidad "2,5" takes a stock of 10 down to 7.5, or creates
                ' a row at -2.5. @FECHA is still in the collection from the header batch.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @TIPOAJUSTE INTEGER " & _
                    "SET @CODPRODUCTO = @SPROD " & _
                    " SET @CODSUCURSAL = " & codigoSucursal & _
                    " IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & _
                    "BEGIN " & _
                    "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO, FECGRA ) " & _
                    "            VALUES(@CODPRODUCTO,@CODSUCURSAL,-CAST(@SCANT AS NUMERIC(18,5)),0, CAST(@FECHA AS DATETIME), '" & Ultimocanje & "' ) " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "              UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @SCANT " & _
                    "               WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "END "

                ' @SPROD and @SCANT take this row's values in place of the previous row's, leaving
                ' the header and detail parameters untouched.
                AsignarParametro("@SPROD", detalles.Rows(i).Item("CODPRODUCTO"))
                AsignarParametro("@SCANT", cantidad)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            'insertar los puntos en la tabla clientes
            sql = ""
            ' PUNTOS is overwritten with the passed balance rather than reduced by the redeemed
            ' points, so saldopuntos must already be the client's remaining total.
            sql = "UPDATE CLIENTES SET PUNTOS = @PSALDO WHERE CODCLIENTE = " & codCliente & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Parameters are cleared so the audit call receives cmd, still bound to this
            ' transaction, with an empty collection.
            cmd.Parameters.Clear()

            'insertar auditoria
            auditoria.InsertarMovimiento("RETIRO DE PUNTOS" _
                                        , funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa) _
                                        , funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & " " _
                                        , nro_retiro & " " _
                                        , funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa) _
                                        , 1, 1, fechaRetiro _
                                        , Now.ToShortDateString _
                                        , "" _
                                        , totalpuntosretirados _
                                        , detalles.Rows.Count _
                                        , 1 _
                                        , 0 _
                                        , 0 _
                                        , codigoUsuario, codigoEmpresa, cmd)

            ' The commit happens only after the audit call returns, so an exception at any earlier
            ' step leaves nothing committed.
            myTrans.Commit()
            Return codigo_retiro
        Catch ex As Exception
            ' Rolls back the named transaction and shows the text if Rollback itself throws a
            ' SqlException. Both paths after the rollback attempt return 0.
            Try
                myTrans.Rollback("InsertarRetiro")
            Catch ex1 As SqlException
                MsgBox(ex1.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Runs on success and on failure alike.
            Call ser.Cerrar(sqlc)
        End Try


    End Function

    ''' <summary>
    ''' Rewrites the existing withdrawal cod_Ajuste. It puts back the stock of the stored lines,
    ''' deletes them, updates the header, inserts the new lines from detalles, subtracts their stock
    ''' and then audits. It returns True on commit and False after a rollback. CLIENTES.PUNTOS is
    ''' not touched here. detalles needs the columns Cantidad, puntounitario, Total and Codproducto.
    ''' </summary>
    Public Function ModificarPuntos(ByVal cod_Ajuste As Long, ByVal codigo_moneda As Long, _
                                       ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                                       ByVal codigo_sucursal As Long, ByVal codigo_comprobante As Long, _
                                       ByVal numero_Retiro As String, ByVal fecha_Retiro As String, _
                                       ByVal saldopuntos As String, ByVal codCliente As Integer, _
                                       ByVal totalpuntos As String, _
                                       ByVal puntoscanjeados As String, ByVal detalles As DataTable, ByVal observacion As String) As Boolean

        ser.Abrir(sqlc)
        'Iniciar la transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarRetiro")

        'Asignar la conexion, y la transaccion al command
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMERO", numero_Retiro & "")
            cmd.Parameters.AddWithValue("@PSALDO", saldopuntos & "")
            cmd.Parameters.AddWithValue("@PTOTAL", totalpuntos & "")
            cmd.Parameters.AddWithValue("@PCANJEADOS", puntoscanjeados & "")
            cmd.Parameters.AddWithValue("@FECHA", fecha_Retiro & "")
            cmd.Parameters.AddWithValue("@OBSERVACION", observacion & "")

            'restablecer el stock de los productos y eliminado el detalle
            sql = ""
            ' A cursor over the lines currently stored for cod_Ajuste adds each quantity back to
            ' PRODUCTOSUCURSAL at the passed codigo_sucursal. It must run before the DELETE below,
            ' which removes the rows it reads. A product with no stock row at that branch is
            ' skipped, because the UPDATE matches nothing. Example: an old line of 3 units and a
            ' new line of 5 units of the same product give +3 here and -5 later, a net of -2.
            sql = "DECLARE @CODAJUSTE NUMERIC(18) " & _
                                "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                                "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                                "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                                "SET @CODSUCURSAL = " & codigo_sucursal & " " & _
                                "SET @CODAJUSTE = " & cod_Ajuste & _
                                " DECLARE CURSOR_DETALLE CURSOR FOR " & _
                                "SELECT AD.CODPRODUCTO,AD.CANTIDAD " & _
                                "FROM CANJEPUNTOSDET AD, CANJEPUNTOS A " & _
                                "WHERE AD.CODCANJEPUNTOS = @CODAJUSTE AND AD.CODCANJEPUNTOS = A.CODCANJEPUNTOS " & _
                                "OPEN CURSOR_DETALLE " & _
                                "FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO,@CANTIDAD " & _
                                "WHILE @@FETCH_STATUS = 0 " & _
                                "BEGIN         " & _
                                "			UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                                "			WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL		 " & _
                                "	    FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO,@CANTIDAD " & _
                                "END " & _
                                "DEALLOCATE CURSOR_DETALLE "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' The old lines are removed before new ones are inserted under the same
            ' CODCANJEPUNTOS, so LINEANUMERO starts again at 0.
            sql = "DELETE FROM CANJEPUNTOSDET WHERE CODCANJEPUNTOS = " & cod_Ajuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' The header keeps its CODCANJEPUNTOS. NUMCANJEPUNTOS is set straight from @NUMERO
            ' without the free-number search InsertarRetiro performs, and FECGRA takes the server
            ' time.
            sql = "UPDATE CANJEPUNTOS SET  " & _
                    "CODUSUARIO = " & codigo_usuario & _
                    ", CODSUCURSAL = " & codigo_sucursal & _
                    ", CODCLIENTE = " & codCliente & _
                    ", CODCOMPROBANTE = " & codigo_comprobante & _
                    ", NUMCANJEPUNTOS = @NUMERO, " & _
                    "FECHARETIRO = @FECHA, " & _
                    "SALDOPUNTOS = @PSALDO" & _
                    ", TOTALPUNTOS = @PTOTAL" & _
                    ", PUNTOSCANJEADOS = @PCANJEADOS" & _
                    ", OBSERVACION = @OBSERVACION " & _
                    ", FECGRA = GETDATE() " & _
                    "WHERE CODCANJEPUNTOS = " & cod_Ajuste & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            Dim i As Integer
            ' This is the same single-batch insert as in InsertarRetiro, using cod_Ajuste as the
            ' header code. If detalles is empty, sql stays empty and the execution below throws,
            ' which rolls back everything, including the restored stock.
            For i = 0 To detalles.Rows.Count - 1
                'GUARDAMOS EL DETALLE
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                puntounitario = detalles.Rows(i).Item("puntounitario")
                puntounitario = puntounitario.Replace(".", "")
                puntounitario = puntounitario.Replace(",", ".")
                totalpuntosretirados = detalles.Rows(i).Item("Total")
                totalpuntosretirados = totalpuntosretirados.Replace(".", "")
                totalpuntosretirados = totalpuntosretirados.Replace(",", ".")


                cmd.Parameters.AddWithValue("@DPROD" & i, detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@DCANT" & i, cantidad)
                cmd.Parameters.AddWithValue("@DPUNTO" & i, puntounitario)
                cmd.Parameters.AddWithValue("@DTOTAL" & i, totalpuntosretirados)

                sql = sql & "INSERT INTO CANJEPUNTOSDET (CODPRODUCTO, CODCANJEPUNTOS, CANTIDAD, PUNTOUNITARIO, TOTALPUNTO, LINEANUMERO) " & _
                            "VALUES (@DPROD" & i & ", " & cod_Ajuste & ", @DCANT" & i & ", @DPUNTO" & i & ", @DTOTAL" & i & ", " & i & " )"
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            ''actualizar el stock de los productos
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                ' This is the same stock upsert as in InsertarRetiro, except that a newly created
                ' stock row gets GETDATE() for FECGRA.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @TIPOAJUSTE INTEGER " & _
                    "DECLARE @FECHAVCTO VARCHAR(10) " & _
                    "DECLARE @LOTE VARCHAR(10) " & _
                    "SET @CODPRODUCTO = @SPROD " & _
                    " SET @CODSUCURSAL = " & codigo_sucursal & _
                    " IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & _
                    "BEGIN " & _
                    "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,FECGRA )" & _
                    "            VALUES(@CODPRODUCTO,@CODSUCURSAL,-CAST(@SCANT AS NUMERIC(18,5)),0, CAST(@FECHA AS DATETIME), GETDATE() ) " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "              UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @SCANT " & _
                    "               WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "END "

                AsignarParametro("@SPROD", detalles.Rows(i).Item("CODPRODUCTO"))
                AsignarParametro("@SCANT", cantidad)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' Cleared so the audit receives an empty collection on the transaction-bound command.
            ' The three flags passed are 0, 1, 0, where InsertarRetiro passes 1, 0, 0 and
            ' EliminarPuntos passes 0, 0, 1.
            cmd.Parameters.Clear()
            'insertar auditoria

            auditoria.InsertarMovimiento("Canje de Puntos" _
                                        , funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa) _
                                        , funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) _
                                        , numero_Retiro & " " _
                                        , funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa) _
                                        , 1, 1, fecha_Retiro _
                                        , Now.ToShortDateString _
                                        , "" _
                                        , puntoscanjeados _
                                        , detalles.Rows.Count _
                                        , 0 _
                                        , 1 _
                                        , 0 _
                                        , codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarRetiro")
            Catch ex1 As SqlException
                MsgBox(ex1.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Unlike InsertarRetiro, this method shows the original exception before returning
            ' False.
            MsgBox(ex.ToString)
            Return False
        Finally
            sqlc.Close()
            Call ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Adds a points configuration period for codEmpresa. The new row's key is the highest
    ''' CODCONFPUNTOS plus one. A vigente of -1, which is what CInt(True) yields in VB, is
    ''' normalised below. It returns True after commit.
    ''' </summary>
    Public Function Insertar(ByVal codigo As Long, ByVal desde As String, _
                             ByVal hasta As String, _
                             ByVal importe As String, _
                             ByVal puntos As String, _
                             ByVal vigente As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' -1 is stored as 1; any other value is stored as given.
        If vigente = -1 Then
            vigente = 1
        End If

        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPuntos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESDE", desde & "")
            cmd.Parameters.AddWithValue("@HASTA", hasta & "")
            sql = ""
            ' An empty hasta writes NULL into FECHAVIGENCIAHASTA, leaving the period open-ended;
            ' otherwise @HASTA is used. Example: hasta "" with vigente 1 builds "VALUES(@CODIGO,
            ' @DESDE, NULL, @IMPORTE, @PUNTO, 1, ...".
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCONFPUNTOS), 0) + 1 FROM CONFPUNTOS) " & _
                         "INSERT INTO CONFPUNTOS(CODCONFPUNTOS, FECHAVIGENCIADESDE, FECHAVIGENCIAHASTA, IMPORTE, PUNTO,VIGENTE, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                         "VALUES(@CODIGO, @DESDE, "
            If hasta = "" Then
                sql &= "NULL, "
            Else
                sql &= "@HASTA, "
            End If

            cmd.Parameters.AddWithValue("@IMPORTE", importe & "")
            cmd.Parameters.AddWithValue("@PUNTO", puntos & "")
            sql &= "@IMPORTE, @PUNTO, " & vigente & ", " & codUsuario & ", " & codEmpresa & ", GETDATE()) "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Cleared before the audit call so it receives an empty collection on cmd.
            cmd.Parameters.Clear()

            ' insertar auditoria
            auditoria.InsertarTabla("Puntos" _
                                 , "puntos-" & puntos _
                                 , "Desde = " & desde & " - Hasta = " & hasta & " - importe = " & importe & "" _
                                 , 1 _
                                 , 0 _
                                 , 0 _
                                 , codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If Rollback throws while the transaction still has a connection, False is returned
            ' without a message. Otherwise the original exception is shown.
            Try
                myTrans.Rollback("InsertarPuntos")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try


    End Function

    ''' <summary>
    ''' Updates the period with key codigo: its dates, amount, points, vigente and user. It applies
    ''' the same -1-to-1 mapping and empty-hasta-to-NULL rule as Insertar. CODEMPRESA keeps its
    ''' stored value; codEmpresa goes only to the audit call.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, _
                             ByVal desde As String, _
                             ByVal hasta As String, _
                             ByVal importe As String, _
                             ByVal puntos As String, _
                             ByVal vigente As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        If vigente = -1 Then
            vigente = 1
        End If

        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPuntos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESDE", desde & "")
            cmd.Parameters.AddWithValue("@HASTA", hasta & "")
            cmd.Parameters.AddWithValue("@IMPORTE", importe & "")
            cmd.Parameters.AddWithValue("@PUNTO", puntos & "")
            ' The branch below picks either NULL or @HASTA for the end date, and the WHERE at the
            ' end limits the update to the single row codigo.
            sql = "UPDATE CONFPUNTOS SET FECHAVIGENCIADESDE = @DESDE, "
            If hasta = "" Then
                sql &= "FECHAVIGENCIAHASTA = NULL, "
            Else
                sql &= "FECHAVIGENCIAHASTA = @HASTA, "
            End If
            Me.sql = sql & _
                         "IMPORTE = @IMPORTE, PUNTO = @PUNTO, VIGENTE = " & vigente & ", " & _
                         "CODUSUARIO = " & codUsuario & ", " & _
                         " FECGRA = GETDATE() " & _
                         " WHERE CODCONFPUNTOS = " & codigo & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' insertar auditoria
            auditoria.InsertarTabla("Puntos" _
                                 , "puntos-" & puntos _
                                 , "Desde = " & desde & " - Hasta = " & hasta & " - importe = " & importe & "" _
                                 , 0 _
                                 , 1 _
                                 , 0 _
                                 , codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPuntos")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Removes a withdrawal. It adds back stock for the rows in detalles at codigoSucursal, deletes
    ''' the lines and then the header of codigoAjuste, and adds totalpuntos back to the client
    ''' identified by CODCLIENTE. The restored stock comes from the table the caller passes, not
    ''' from the stored lines. It returns True after commit and False after a rollback.
    ''' </summary>
    Public Function EliminarPuntos(ByVal codigoAjuste As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal tipoAjuste As Integer, ByVal codEmpresa As Long, _
                                  ByVal codigoComprobante As Long, ByVal CODCLIENTE As String, ByVal totalpuntos As String, ByVal fechaAjuste As String, _
                                  ByVal codigoUsuario As Long, ByVal numero As String) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarRetiro")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PTOTAL", totalpuntos & "")
            cmd.Parameters.AddWithValue("@PCLIENTE", CODCLIENTE & "")
            'MODIFICAMOS EL STOCK
            For i As Long = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                ' Only an existing stock row is updated; a product with no row at this branch is
                ' left without one. Example: a stock of 7.5 and Cantidad "2,5" give 10.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @SCANT" & _
                    " WHERE CODSUCURSAL = " & codigoSucursal & _
                    " AND CODPRODUCTO = @SPROD"

                AsignarParametro("@SCANT", cantidad)
                AsignarParametro("@SPROD", detalles.Rows(i).Item("Codproducto"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ''ELIMINAR EL DETALLE
            sql = ""
            ' The detail lines are deleted before their header row.
            sql = "DELETE FROM CANJEPUNTOSDET WHERE CODCANJEPUNTOS = " & codigoAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ''ELIMINAMOS LA CABECERA
            sql = ""
            sql = "DELETE FROM CANJEPUNTOS WHERE CODCANJEPUNTOS = " & codigoAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Adds the passed total to the client's balance. For example, a client with 120 points
            ' and totalpuntos "30" ends with 150.
            sql = "UPDATE CLIENTES SET PUNTOS = PUNTOS + @PTOTAL WHERE CODCLIENTE = @PCLIENTE"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Cleared before the audit call. The audit description looks up moneda code 1 rather
            ' than a passed currency.
            cmd.Parameters.Clear()


            'insertar auditoria

            auditoria.InsertarMovimiento("Retirar Puntos" _
                                        , funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codEmpresa) _
                                        , funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codEmpresa) _
                                        , numero & " " _
                                        , funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 1, codEmpresa) _
                                        , 1, 1, fechaAjuste _
                                        , Now.ToShortDateString _
                                        , "" _
                                        , totalpuntos _
                                        , detalles.Rows.Count _
                                        , 0 _
                                        , 0 _
                                        , 1 _
                                        , codigoUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarRetiro")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Deletes the configuration period codigo inside a transaction. The audit call is made before
    ''' the DELETE runs, and a failure of the DELETE rolls the transaction back. It returns True
    ''' only after commit.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal desde As String, _
                             ByVal hasta As String, _
                             ByVal importe As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPuntos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM CONFPUNTOS WHERE CODCONFPUNTOS = " & codigo & " "

            ' insertar auditoria
            auditoria.InsertarTabla("Puntos" _
                                 , "CODIGO" & codigo _
                                 , "Desde = " & desde & " - Hasta = " & hasta & " - importe = " & importe & "" _
                                 , 0 _
                                 , 0 _
                                 , 1 _
                                 , codUsuario, codEmpresa, cmd)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPuntos")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the lines of withdrawal codigoAjuste joined with PRODUCTOS and ordered by
    ''' LINEANUMERO. Unit points come back as PUNTAJE, the column name InsertarRetiro reads. A line
    ''' whose product has no PRODUCTOS row is dropped by the join. Exceptions are swallowed, so the
    ''' caller gets an empty or partly filled table instead of an error.
    ''' </summary>
    Public Function DsRecorrerDetalleRetiro(ByVal codigoAjuste As Long) As DataTable
        Call ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()

        sql = ""
        sql = "SELECT V.CODCANJEPUNTOS, V.CODPRODUCTO, V.CANTIDAD, ISNULL(V.PUNTOUNITARIO,0) AS PUNTAJE, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO," & _
            "ISNULL(V.TOTALPUNTO,0) AS TOTALPUNTO " & _
            "FROM CANJEPUNTOSDET V, PRODUCTOS P " & _
            "WHERE V.CODCANJEPUNTOS = " & codigoAjuste & " AND V.CODPRODUCTO = P.CODPRODUCTO ORDER BY LINEANUMERO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' The adapter uses cmd as its select command, so it runs on the connection assigned
            ' just above.
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Returns one row describing a withdrawal header, with branch, comprobante, client and user
    ''' text. Style 103 formats FECHARETIRO as dd/mm/yyyy, and NOMBRECLIENTE is NOMBRE, a comma,
    ''' then APELLIDO. Because the joins are inner joins, a header whose branch, comprobante, client
    ''' or user row is missing yields no row. Errors are swallowed.
    ''' </summary>
    Public Function DsRecorrerDescripcionRetirar(ByVal codigoCanjePuntos As Long) As DataTable
        Call ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()

        sql = ""
        sql = " SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        " TC.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
        " A.NUMCANJEPUNTOS, CONVERT(VARCHAR(10), A.FECHARETIRO, 103) AS FECHARETIRO, " & _
        " CL.CODCLIENTE, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(CL.NOMBRE)+', ' + RTRIM(CL.APELLIDO)) AS NOMBRECLIENTE, " & _
        " RTRIM(U.DESUSUARIO) AS USUARIO , A.SALDOPUNTOS AS SALDOPUNTOS " & _
        " FROM CANJEPUNTOS A INNER JOIN SUCURSAL S ON A.CODSUCURSAL = S.CODSUCURSAL " & _
        " INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        " INNER JOIN CLIENTES CL ON A.CODCLIENTE = CL.CODCLIENTE " & _
        " INNER JOIN USUARIO U ON A.CODUSUARIO = U.CODUSUARIO " & _
        " WHERE CODCANJEPUNTOS = " & codigoCanjePuntos & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Lists the CODCANJEPUNTOS of every withdrawal whose CODEMPRESA equals codigo, in the shared
    ''' dtCodigo table. Errors are swallowed.
    ''' </summary>
    Public Function DsRecorrerCodigoRetirar(ByVal codigo As Long) As DataTable
        Call ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()

        sql = ""
        sql = "SELECT CODCANJEPUNTOS FROM CANJEPUNTOS WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Lists a company's points configuration periods ordered by code, for display. Dates come back
    ''' as dd/mm/yyyy text, an open-ended end date as '' and a missing PUNTO or VIGENTE as 0. It
    ''' fills the same dtDescripcion as DsRecorrerDescripcionRetirar and, unlike the other readers,
    ''' shows the exception text.
    ''' </summary>
    Public Function DsRecorrerSalarios(ByVal codigoempresa As Long) As DataTable
        dtDescripcion.Rows.Clear()
        Call ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCONFPUNTOS AS CODIGO, IMPORTE, " & vbCrLf & _
                     "CONVERT(VARCHAR(10), FECHAVIGENCIADESDE, 103) AS FECHAVIGENCIADESDE, " & vbCrLf & _
                     "ISNULL(PUNTO,0) AS PUNTO, " & vbCrLf & _
                     "ISNULL(CONVERT(VARCHAR(10), FECHAVIGENCIAHASTA, 103), '') AS FECHAVIGENCIAHASTA, " & vbCrLf & _
                     "ISNULL(VIGENTE,0) AS VIGENTE " & vbCrLf & _
                     "FROM CONFPUNTOS " & vbCrLf & _
                     "WHERE CODEMPRESA = " & codigoempresa & " " & vbCrLf & _
                     "ORDER BY CODIGO"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function


    ''' <summary>
    ''' Returns True when another CONFPUNTOS row of codempresa, with a code other than codigo,
    ''' overlaps the range desde to hasta. It returns False when none does or after an exception is
    ''' shown. When editing, pass the period's own code so the row is not compared with itself.
    ''' </summary>
    Public Function validarfechaingresada(ByVal codigo As Long, _
                                          ByVal desde As String, _
                                          ByVal hasta As String, ByVal codempresa As Long) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "VerificarSalarios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim banderaverificarfecha As String = 0

        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESDE", desde & "")
            cmd.Parameters.AddWithValue("@HASTA", hasta & "")
            ' Five tests detect an overlap: the new range inside a stored one, its start inside
            ' one, its end inside one, or a stored start or end inside the new range. Example: a
            ' stored period of 1 to 31 January and a new one of 15 January to 15 February match on
            ' the start test. A stored row with a NULL FECHAVIGENCIAHASTA can match only through
            ' the fourth test, because BETWEEN with a NULL bound is never true.
            sql = " SELECT FECHAVIGENCIADESDE, FECHAVIGENCIAHASTA " & _
              " FROM CONFPUNTOS " & _
              " WHERE(CODCONFPUNTOS <> " & codigo & ") " & _
              " AND ((@DESDE >= FECHAVIGENCIADESDE AND " & _
              " @HASTA <= FECHAVIGENCIAHASTA) " & _
              " OR(@DESDE BETWEEN FECHAVIGENCIADESDE AND FECHAVIGENCIAHASTA) /* FECHAINICIO*/ " & _
              " OR(@HASTA BETWEEN FECHAVIGENCIADESDE AND FECHAVIGENCIAHASTA)/* FECHAFIN*/ " & _
              " OR(FECHAVIGENCIADESDE BETWEEN @DESDE AND @HASTA) " & _
              " OR(FECHAVIGENCIAHASTA BETWEEN @DESDE AND @HASTA)) " & _
              " AND CODEMPRESA = " & codempresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The reader's result decides the answer: any returned row means an overlap.
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            ' After the message, the function ends without a Return, so VB yields the Boolean
            ' default, False.
            MsgBox(ex.ToString)
        Finally
            Call ser.Cerrar(sqlc)
        End Try

    End Function

End Class
