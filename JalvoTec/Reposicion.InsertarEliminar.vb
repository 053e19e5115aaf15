' Creates and deletes stock-replenishment records between an origin and a destination branch.
' Every method opens the class's shared connection, starts a named transaction and binds the
' shared command to it, then runs its statements. It writes an audit movement through that same
' command, commits, and closes the connection in Finally. Because the shared command carries the
' transaction, the audit insert commits or rolls back together with the data. The methods depend
' on these shared objects, so two calls on one instance must not run at the same time.
Imports System.Data.SqlClient

Partial Public Class Reposicion

    ''' <summary>
    ''' Returns the new CODREPOSICION on success and 0 on any failure. The detalles table must
    ''' provide the Cantidad, CostoUltimo, CostoPromedio, VENTADIA and Codproducto columns. It must
    ''' also provide vencimiento and LOTE for products that track expiry.
    ''' </summary>
    Public Function Insertar2(ByVal SucursalOrigen As Long, ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalles As DataTable, ByVal ip As String, ByVal importe As String, ByVal Observacion As String, ByVal diasStockTope As String) As Long

        Dim CodReposicion As Long
        Dim Numero As String, Last_id As String

        ser.Abrir(sqlc)

        ' The transaction is named so the rollback in the Catch can refer to it by the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarReposicion")
        cmd.Connection = sqlc
        ' SqlClient refuses to run a command on a connection with a pending local transaction
        ' unless the command is enlisted in it.
        cmd.Transaction = myTrans

        Dim FECHAGRA As String = funcion.ExecuteScalar("select getdate()")

        Try
            sql = ""
            ' One batch does the whole header step. It reserves the next code as MAX+1 under
            ' UPDLOCK/HOLDLOCK so concurrent inserts wait on each other. It starts the number at
            ' DETPC.ULTIMO+1 for this company, destination branch, IP and voucher type, or at 1
            ' when there is no DETPC row. It then steps forward past numbers already used, so
            ' ULTIMO 41 with 42 and 43 taken yields 44. After inserting the header and storing
            ' that number back in DETPC, it returns the code and number as one row.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODREPOSICION), 0) + 1 FROM REPOSICION WITH (UPDLOCK, HOLDLOCK)) SET @CONDICION = 10 SET @NUMORDEN = ISNULL(" & _
                  "(SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa & " AND D.CODSUCURSAL = " & SucursalDestino & _
                  " AND D.IP = @IP AND D.CODCOMPROBANTE = " & TipoComprobante & "), 1) " & _
                  "WHILE @CONDICION = 10 " & _
                  "BEGIN " & _
                  "SELECT @EXISTE=ISNULL(MAX(CODREPOSICION),0) FROM REPOSICION " & _
                  "WHERE NUMREPOSICION = @NUMORDEN AND CODCOMPROBANTE = " & TipoComprobante & " AND SUCURSALDESTINO = " & SucursalDestino & " " & _
                  "IF @EXISTE = 0 " & _
                  "BEGIN " & _
                  "SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                  "SET @CONDICION=20 " & _
                  "END " & _
                  "ELSE " & _
                  "BEGIN " & _
                  "SET @NUMORDEN=@NUMORDEN + 1 " & _
                  "END " & _
                  "END " & _
                  "INSERT INTO REPOSICION(CODREPOSICION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMREPOSICION, FECHAREPOSICION, " & _
                  "SUCURSALDESTINO,COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA, OBSERVACION,STOCKTOPE) VALUES " & _
                  "(@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalOrigen & ", @NUMEROCOMPROBANTE, @FECHAREPOSICION, " & SucursalDestino & ", " & _
                  "@COTIZACION1, @COTIZACION2,GETDATE(), " & TipoComprobante & ", " & CodMoneda & ", @OBSERVACION,@STOCKTOPE) " & _
                  "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & CodEmpresa & " AND CODSUCURSAL = " & SucursalDestino & _
                  " AND CODCOMPROBANTE = " & TipoComprobante & _
                  " SELECT @CODIGO AS CODREPOSICION, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' AddWithValue with a Nothing value leaves the parameter unsent and the batch fails,
            ' so null strings become empty strings.
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.Parameters.AddWithValue("@FECHAREPOSICION", If(Fecha, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(Observacion, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", Cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", Cotizacion2)
            cmd.Parameters.AddWithValue("@STOCKTOPE", diasStockTope)
            Dim contador As Integer
            ' The batch yields a single row, so the loop simply captures its code and number.
            dr = cmd.ExecuteReader
            While dr.Read
                CodReposicion = CLng(dr.Item("CODREPOSICION"))
                Numero = dr.Item("NUMERO")
            End While
            dr.Close()
            ' The header parameters are cleared so each detail row starts from an empty
            ' collection; reusing a parameter name would raise an error.
            cmd.Parameters.Clear()

            Dim Fecha2, ano, mes, dia, cantidadDetalle As String
            For contador = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(contador).Item("Cantidad")
                ' Numbers arrive in the format with dot for thousands and comma for decimals.
                ' Stripping the dots and turning the comma into a point gives text SQL Server can
                ' convert, so "1.234,50" becomes "1234.50".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(contador).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows(contador).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                cantidadDetalle = detalles.Rows(contador).Item("Cantidad")
                cantidadDetalle = cantidadDetalle.Replace(".", "")
                cantidadDetalle = cantidadDetalle.Replace(",", ".")
                Dim VENTADIA As String = detalles.Rows(contador).Item("VENTADIA")
                VENTADIA = VENTADIA.Replace(".", "")
                VENTADIA = VENTADIA.Replace(",", ".")

                ' An empty daily-sales value becomes "0" so the numeric column receives a
                ' convertible value.
                If VENTADIA = "" Then VENTADIA = 0
                If Last_id = "" Then Last_id = 0

                Dim vencimiento As String
                ' The product's MANEJAVENC value chooses the insert form: 0 inserts without expiry
                ' and lot, any other value adds both.
                Dim MANEJAVENC As Long = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows(contador).Item("Codproducto"), CodEmpresa & " AND PRODUCTOACTIVO = 1")
                cmd.Parameters.AddWithValue("@PRODUCTOLINEA", detalles.Rows(contador).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTIDADLINEA", cantidad)
                cmd.Parameters.AddWithValue("@COSTOPROMLINEA", costo_promedio)
                cmd.Parameters.AddWithValue("@COSTOULTLINEA", costo)
                cmd.Parameters.AddWithValue("@VENTADIALINEA", VENTADIA)
                If MANEJAVENC = 0 Then
                    vencimiento = ""
                    ' LINEANUMERO is the zero-based row index, and the same daily-sales value
                    ' fills both CANTIDADVENTADIA and PROMCANTIDADVENTA.
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE " & _
                         "@FECHA2 VARCHAR(10) DECLARE @CANTIDAD NUMERIC(18,5) INSERT INTO REPOSICIONDETALLE(CODREPOSICION,CODPRODUCTO,CANTIDADREPOSICION,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO, CANTIDADVENTADIA, PROMCANTIDADVENTA) VALUES (" & CodReposicion & ", @PRODUCTOLINEA, @CANTIDADLINEA, @COSTOPROMLINEA, @COSTOULTLINEA, " & contador & ", @VENTADIALINEA, @VENTADIALINEA) "
                Else
                    vencimiento = detalles.Rows(contador).Item("vencimiento")
                    ' The expiry is moved to the last day of its month. An April date gives dia
                    ' 30, and February of a leap year gives 29. Fecha2 is built as day/month/year,
                    ' so SQL Server reads the literal according to the session's date format.
                    ' CDate parses vencimiento with the current culture.
                    mes = CDate(vencimiento).Month.ToString.PadLeft(2, "0"c)
                    ano = CDate(vencimiento).Year
                    dia = DateTime.DaysInMonth(ano, mes)
                    Fecha2 = dia & "/" & mes & "/" & ano
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE " & _
                        "@FECHA2 VARCHAR(10) DECLARE @CANTIDAD NUMERIC(18,5) INSERT INTO REPOSICIONDETALLE" & _
                        "(CODREPOSICION, CODPRODUCTO, CANTIDADREPOSICION, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, CANTIDADVENTADIA, PROMCANTIDADVENTA, FECHAVCTO, LOTE) VALUES (" & CodReposicion & ", @PRODUCTOLINEA, @CANTIDADLINEA, @COSTOPROMLINEA, @COSTOULTLINEA, " & contador & ", @VENTADIALINEA, @VENTADIALINEA, '" & Fecha2 & "', @LOTE) "
                    ' Concatenating with "" turns a DBNull lot into an empty string before it is
                    ' sent.
                    cmd.Parameters.AddWithValue("@LOTE", "" & detalles.Rows(contador).Item("LOTE"))
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                ' Clearing after each row is required because the next row adds the same parameter
                ' names again.
                cmd.Parameters.Clear()

            Next

            ' The audit goes through cmd so it joins the open transaction. It records the branch,
            ' voucher and currency descriptions, the number chosen by the batch and the detail
            ' count. Its flag arguments are 1,0,0 here, where the delete methods pass 0,0,1.
            auditoria.InsertarMovimiento("Reposicion", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & "  ", Numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa), importe, detalles.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)

            ' The commit comes only after every detail row and the audit succeed, so a failure
            ' partway leaves no header without its lines.
            myTrans.Commit()
            Return CodReposicion

        Catch ex As System.Exception
            MsgBox(ex.ToString)
            Try
                ' When the rollback itself throws a SqlException, both branches still return 0.
                myTrans.Rollback(("InsertarReposicion"))
            Catch e2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Finally runs on every path, including after Return, so the connection is always
            ' closed.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Returns True after deleting the detail rows and then the header for codReposicion and
    ''' logging the change, or False on any error. The detalles table is used only for its row count
    ''' in the audit.
    ''' </summary>
    Public Function Eliminar(ByVal codReposicion As Long, ByVal detalles As DataTable, ByVal sucursalorigen As Long, ByVal sucursaldestino As Long, ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipocomprobante As Long, ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarReposicion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Detail rows are deleted before the header so no detail survives once its header is
            ' gone.
            sql = "DELETE FROM REPOSICIONDETALLE WHERE CODREPOSICION = " & codReposicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM REPOSICION WHERE CODREPOSICION = " & codReposicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            ' The audit is written through the transactional command, so a failed delete also
            ' discards the audit record.
            auditoria.InsertarMovimiento("Reposicion", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa), importe, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As System.Exception
            Try
                myTrans.Rollback(("EliminarReposicion"))
            Catch e2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Any exception ends in a rollback attempt and False, whether or not the rollback
            ' succeeds.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function


    ''' <summary>
    ''' Follows the same transaction and audit pattern as Eliminar, but on the ORDENREPOSICION
    ''' tables, and labels the audit "Reposicion Mensual". Its transaction name matches Eliminar's,
    ''' which is harmless because each call opens its own transaction.
    ''' </summary>
    Public Function EliminarMensual(ByVal codReposicion As Long, ByVal detalles As DataTable, ByVal sucursalorigen As Long, ByVal sucursaldestino As Long, ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipocomprobante As Long, ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarReposicion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Deletion starts with the expiry-level branch rows, then the branch detail, then the
            ' line detail, and ends with the header, so no child row outlives its parent.
            sql = "DELETE FROM ORDENREPOSICIONDETSUCURSALVENC WHERE CODREPOSICION = " & codReposicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENREPOSICIONDETSUCURSAL WHERE CODREPOSICION = " & codReposicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENREPOSICIONDETALLE WHERE CODREPOSICION = " & codReposicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENREPOSICION WHERE CODREPOSICION = " & codReposicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' As in Eliminar, the flags 0,0,1 and the detail count go into the audit inside the
            ' same transaction.
            auditoria.InsertarMovimiento("Reposicion Mensual", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa), importe, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As System.Exception
            Try
                myTrans.Rollback(("EliminarReposicion"))
            Catch e2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' The connection is closed on both the success path and the failure path.
            ser.Cerrar(sqlc)
        End Try

    End Function

End Class
