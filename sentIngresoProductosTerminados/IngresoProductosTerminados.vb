''' <summary>
''' Records, reverses and looks up entries of finished production goods into stock in a SQL Server
''' database, and checks entered quantities against production orders. Insertar and Eliminar each
''' open the connection through ser, run every statement on one named transaction through the shared
''' command, log an audit movement on that same command, then commit or roll back. Insertar writes
''' the header, then one detail row and a product cost update per input row, then adds the
''' quantities to branch stock; Eliminar subtracts stock and deletes detail and header. The query
''' methods fill class-level DataTables that are cleared on each call. All methods share the
''' connection, command and SQL text fields, so one instance should not run two calls at once.
''' </summary>
Public Class IngresoProductosTerminados

    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlClient.SqlConnection
    Private cmd As SqlClient.SqlCommand
    Private myTrans As SqlClient.SqlTransaction
    Private sql As String
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Quantity and cost text after conversion from comma-decimal form, reused for each detail row.
    ''' </summary>
    Private cantidad As String
    Private costopromedio As String
    Private costo As String
    ''' <summary>
    ''' These tables live as long as the instance; each query method clears its own table and
    ''' returns the same object, so an earlier result held by a caller is overwritten by the next
    ''' call.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtIngresoProducto As New DataTable("INGRESOPRODUCTO")
    ''' <summary>
    ''' i is a field, so both loops in Insertar share it; Eliminar declares its own local i.
    ''' </summary>
    Private i, ii As Integer

    ''' <summary>
    ''' The connection is created unopened here; every public method passes it to ser.Abrir before
    ''' use and to ser.Cerrar in its Finally block.
    ''' </summary>
    Public Sub New()
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub

    ''' <summary>
    ''' Returns the new CODINGRESOPROTER, or 0 on failure. dtDetalle must have the columns Cantidad,
    ''' Costo, LIN, CODPRODUCTO and CODORDEN; Cantidad and Costo are text in comma-decimal form.
    ''' codSucursalPertenece selects the numbering row in DETPC, while codSucursal is the branch
    ''' stored on the header and whose stock is changed.
    ''' </summary>
    Public Function Insertar(ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codSucursalPertenece As Long, ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtDetalle As DataTable, ByVal codigo_ip As String) As Long

        ser.Abrir(sqlc)
        ' The transaction is named so the rollback in the Catch block can refer to it by the same
        ' name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim respuesta As Long
        Dim numero As String

        Try
            sql = ""
            ' The header code is MAX+1 read under UPDLOCK, HOLDLOCK, so a second concurrent
            ' Insertar waits at that read until this transaction ends. The voucher number starts
            ' at DETPC.ULTIMO+1 for the company, branch, IP and voucher type, or at 1 when no such
            ' row exists; the loop then skips numbers already used by any header with the same
            ' voucher type. Example: ULTIMO 41 with 42 already taken gives 43, and ULTIMO becomes
            ' 43. The final SELECT returns both values.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf &
            "       @CONDICION INTEGER, " & vbCrLf &
            "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf &
            "       @NUMERO INTEGER, " & vbCrLf &
            "       @CODIGO AS NUMERIC(18) " & vbCrLf &
            "       SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESOPROTER), 0) + 1 FROM PRODUCCIONINGRESOPRODUCTO WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf &
            "       SET @CONDICION = 10 " & vbCrLf &
            "       SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf &
            "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf &
            "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf &
            "       AND D.IP = @IP " & vbCrLf &
            "       AND D.CODCOMPROBANTE = " & codComprobante & ") " & vbCrLf &
            "       IF @NUMERO IS NULL SET @NUMERO = 1 " & vbCrLf &
            "       WHILE @CONDICION = 10 " & vbCrLf &
            "	    BEGIN " & vbCrLf &
            "		    SELECT @EXISTE=ISNULL(MAX(CODINGRESOPROTER),0) " & vbCrLf &
            "           FROM PRODUCCIONINGRESOPRODUCTO " & vbCrLf &
            "           WHERE NUMCOMPROBANTE =@NUMERO AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf &
            "		    IF @EXISTE = 0 " & vbCrLf &
            "			BEGIN " & vbCrLf &
            "				SET @NUMEROCOMPROBANTE = @NUMERO " & vbCrLf &
            "				SET @CONDICION=20 " & vbCrLf &
            "			END " & vbCrLf &
            "		ELSE " & vbCrLf &
            "			BEGIN " & vbCrLf &
            "				SET @NUMERO=@NUMERO + 1 " & vbCrLf &
            "			END " & vbCrLf &
            "		END " & vbCrLf &
            "       INSERT INTO PRODUCCIONINGRESOPRODUCTO(CODINGRESOPROTER, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf &
            "       CODPROVEEDOR, NUMCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHACOMPROBANTE, FECGRA) " & vbCrLf &
            "       VALUES (@CODIGO, " & codComprobante & ", " & codUsuario & ", " & vbCrLf &
            "       " & codEmpresa & ", " & codSucursal & ", " & codProveedor & ", " & vbCrLf &
            "       @NUMEROCOMPROBANTE, " & codMoneda & ", @COTIZACION1, @COTIZACION2, @FECHA, GETDATE()) " & vbCrLf &
            "       UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf &
            "       WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf &
            "       AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & "        SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A parameter whose value is Nothing counts as not supplied and fails the command, so
            ' missing strings are sent as empty text.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
            ' The batch always ends in a SELECT of one row; the reader must be closed before the
            ' detail commands run on the same connection.
            If dr.HasRows Then
                dr.Read()
                respuesta = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If

            ' First pass: one detail row per input row and a cost update for its product.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i)("Cantidad")
                ' Thousands dots are removed before the decimal comma becomes a point, e.g.
                ' "1.234,50" becomes "1234.50"; doing it in the other order would delete the
                ' decimal point.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtDetalle.Rows(i)("Costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' In an UPDATE the right-hand side reads the values from before the update, so
                ' COSTOANTERIOR receives the old ULTIMOCOSTO. If one product appears twice, the
                ' second row's cost wins and COSTOANTERIOR ends as the first row's cost.
                sql = " INSERT INTO PRODUCCIONINGRESOPRODUCTODET(CODLINEA, CODINGRESOPROTER, CODPRODUCTO, " & vbCrLf & _
                      "       CANTIDAD, COSTO, CODORDENPRODUCCION) " & vbCrLf & _
                      "       VALUES(@LINEA, " & respuesta & ", @PRODUCTO, " & vbCrLf & _
                      "       @CANTIDADVALOR, @COSTO, @ORDEN) " & vbCrLf & _
                      "       " & vbCrLf & _
                      "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                      "       ULTIMOCOSTO = @COSTO, " & vbCrLf & _
                      "       COSTOPP = @COSTO " & vbCrLf & _
                      "       WHERE CODPRODUCTO = @PRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@LINEA", dtDetalle.Rows(i)("LIN"))
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDADVALOR", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.Parameters.AddWithValue("@ORDEN", dtDetalle.Rows(i)("CODORDEN"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            Next

            ' Second pass: adds each row's quantity to the product's stock at codSucursal,
            ' creating the PRODUCTOSUCURSAL row with STOCKINICIAL 0 when missing. Example: stock
            ' 10 and Cantidad "2,5" gives 12.5; a repeated product is added once per row.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf & _
                      "       DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf & _
                      "       SET @CODPRODUCTO = @PRODUCTO " & vbCrLf & _
                      "       SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                      "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                      "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, FECGRA )" & vbCrLf & _
                      "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDADVALOR, 0, GETDATE()) " & vbCrLf & _
                      "       END " & vbCrLf & _
                      "       ELSE " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDADVALOR " & vbCrLf & _
                      "           WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                      "       END "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDADVALOR", cantidad)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            Next

            ' The audit entry is written through cmd, so it is part of this transaction and is
            ' undone with it on rollback. Eliminar makes the same call with different numeric
            ' arguments.
            auditoria.InsertarMovimiento("Ingreso de Producción de Balanceados", _
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                                          funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), _
                                          numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
                                          cotizacion1, cotizacion2, fecha, Now.ToShortDateString, _
                                          "", 0, dtDetalle.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return respuesta
        Catch ex As Exception
            ' If the rollback itself throws while the transaction still has a connection, 0 is
            ' returned without showing the error; otherwise the original exception text is shown
            ' and 0 is returned. Finally closes the connection on every path.
            Try
                myTrans.Rollback("InsertarIngresoProducto")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            MsgBox(ex.ToString)
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Reverses an entry and returns True on commit, False on any failure, with no message shown.
    ''' Stock is reduced by the quantities in the dtDetalle passed in, not by the stored detail, so
    ''' that table has to match what was recorded for codIngreso.
    ''' </summary>
    Public Function Eliminar(ByVal codIngreso As Long, ByVal numero As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtDetalle As DataTable) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim i As Integer

            ' The same comma-decimal conversion as in Insertar; quantities are subtracted at
            ' codSucursal only.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADVALOR WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @PRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDADVALOR", cantidad)
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            ' Detail rows are removed before the header. DETPC.ULTIMO is left as it is.
            sql = ""
            sql = "DELETE FROM PRODUCCIONINGRESOPRODUCTODET WHERE CODINGRESOPROTER = " & codIngreso & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONINGRESOPRODUCTO WHERE CODINGRESOPROTER = " & codIngreso & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            auditoria.InsertarMovimiento("Ingreso de Producción de Balanceados", _
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), _
                                         numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
                                         cotizacion1, cotizacion2, fecha, Now.ToShortDateString, _
                                         "", 0, dtDetalle.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Only a SqlException from Rollback is caught here; False is returned in every handled
            ' case.
            Try
                myTrans.Rollback("EliminarIngresoProducto")
            Catch ex1 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Returns the codes of all entries of a company. On error the message is shown and the table
    ''' is returned empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()

        sql = ""
        sql = "SELECT CODINGRESOPROTER FROM PRODUCCIONINGRESOPRODUCTO " & _
              "WHERE CODEMPRESA = " & codEmpresa

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns the header of one entry with the descriptive names of its voucher type, branch,
    ''' provider and currency; the date comes back as text in style 103, dd/mm/yyyy. Because all
    ''' joins are inner, an entry whose branch, provider, currency or voucher type row is missing
    ''' returns no row.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              "S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS PROVEEDOR, " & _
              "PT.NUMCOMPROBANTE AS NUMERO, CONVERT(VARCHAR(10), PT.FECHACOMPROBANTE, 103) AS FECHACOMPROBANTE, M.CODMONEDA, " & _
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              "PT.COTIZACION1, PT.COTIZACION2 " & _
              "FROM PRODUCCIONINGRESOPRODUCTO PT INNER JOIN TIPOCOMPROBANTE T ON PT.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "INNER JOIN SUCURSAL S ON PT.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN PROVEEDOR P ON PT.CODPROVEEDOR = P.CODPROVEEDOR " & _
              "INNER JOIN MONEDA M ON PT.CODMONEDA = M.CODMONEDA " & _
              "WHERE PT.CODINGRESOPROTER = " & codIngresoProducto
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the detail lines of one entry. The voucher type columns and NUMERO describe each
    ''' line's production order, not the entry itself, and inner joins drop lines whose product or
    ''' order is missing.
    ''' </summary>
    Public Function DrRecorrerDetalle(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtIngresoProducto.Rows.Clear()

        sql = ""
        sql = "SELECT PI.CODINGRESOPROTER, P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PI.CANTIDAD, PI.COSTO, " & _
              "T.CODCOMPROBANTE AS CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              "OPC.CODORDENPRODUCCION AS CODORDENPRODUCCION, RTRIM(OPC.NUMEROOP) AS NUMERO " & _
              "FROM PRODUCCIONINGRESOPRODUCTODET PI INNER JOIN PRODUCTOS P ON PI.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN ORDENPRODUCCION OPC ON PI.CODORDENPRODUCCION = OPC.CODORDENPRODUCCION " & _
              "INNER JOIN TIPOCOMPROBANTE T ON OPC.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "WHERE PI.CODINGRESOPROTER = " & codIngresoProducto & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtIngresoProducto)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtIngresoProducto
    End Function

    ''' <summary>
    ''' Checks whether a quantity can be entered for a product of a production order. estado is set
    ''' to 0 when accepted and 1 when rejected, and the message is '0' when accepted. Example: order
    ''' quantity 100 and 60 already received; entering 50 gives 110 and is rejected, entering 40
    ''' reaches exactly 100 and is accepted. A product not on the order, or with quantity 0, is
    ''' always rejected.
    ''' </summary>
    Public Function VerificaCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long, ByVal cantidad As String, ByRef estado As Integer) As String
        ' Same comma-decimal conversion as in Insertar, applied before the text is sent as a
        ' parameter.
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")
        ser.Abrir(sqlc)
        sql = ""
        sql = " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
              "	    @CODPRODUCTO AS NUMERIC(18), " & _
              "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
              "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
              "	    @CANTIDADINGRESADA AS NUMERIC(18,5), " & _
              "       @ESTADO AS TINYINT, " & _
              "	    @MENSAJE AS VARCHAR(100) " & _
              "        SET @CODORDENPRODUCCION = " & codOrdenProduccion & _
              "        SET @CODPRODUCTO = " & codProducto & _
              "        SET @CANTIDADINGRESADA = @CANTIDADVALOR " & _
              "        SET @MENSAJE = '0'  " & _
              "      SET @ESTADO = 0  " & _
              "		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONDETALLE " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
              "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONINGRESOPRODUCTODET " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
              "        IF @CANTIDADORDEN = 0  " & _
              "      BEGIN " & _
              "  " & _
              "          SET @MENSAJE = 'No existen Ordenes de Producción para el código ingresado...'  " & _
              "          SET @ESTADO = 1  " & _
              "      END " & _
              "      ELSE IF @CANTIDADRECIBIDA = 0  " & _
              "      BEGIN " & _
              "          IF (@CANTIDADINGRESADA > @CANTIDADORDEN)  " & _
              "          BEGIN " & _
              "              SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la cantidad producida...'  " & _
              "              SET @ESTADO = 1  " & _
              "          END " & _
              "     END  " & _
              "      ELSE IF ((@CANTIDADRECIBIDA + @CANTIDADINGRESADA) > @CANTIDADORDEN) " & _
              "      BEGIN  " & _
              "          SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la producida mas la que ya fue recibida...' " & _
              "          SET @ESTADO = 1 " & _
              "      END " & _
              "      SELECT @MENSAJE AS MENSAJE, @ESTADO AS ESTADO "
        Dim mensaje As String
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CANTIDADVALOR", cantidad)
            dr = cmd.ExecuteReader
            ' The batch returns one row; if more came back, the last one would set the results.
            While dr.Read

                mensaje = dr("MENSAJE")
                estado = dr("ESTADO")
            End While
            Return mensaje

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Clearing the parameters here keeps @CANTIDADVALOR from being left on the shared
            ' command for the next method.
            If dr IsNot Nothing Then
                dr.Close()
            End If
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        ' After an exception the message is Nothing and estado keeps whatever value the caller
        ' passed in.
        Return mensaje
    End Function

    ''' <summary>
    ''' Returns the quantity of the product still to be received for the order: order quantity minus
    ''' the sum already entered, 0 when the product is not on the order. Example: 100 ordered and 60
    ''' received gives 40; if more than the order was received, the result is negative.
    ''' </summary>
    Public Function DevuelveCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
              "	    @CODPRODUCTO AS NUMERIC(18), " & _
              "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
              "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
              "	    @CANTIDAD AS NUMERIC(18,5) " & _
              "        SET @CODORDENPRODUCCION = " & codOrdenProduccion & _
              "        SET @CODPRODUCTO = " & codProducto & "  " & _
              "		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONDETALLE " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
              "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONINGRESOPRODUCTODET " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
              "        IF @CANTIDADORDEN = 0  " & _
              "      BEGIN " & _
              "          SET @CANTIDAD = 0  " & _
              "      END " & _
              "      ELSE IF @CANTIDADRECIBIDA = 0  " & _
              "      BEGIN " & _
              "          SET @CANTIDAD = @CANTIDADORDEN " & _
              "      END " & _
              "      ELSE  " & _
              "      BEGIN  " & _
              "          SET @CANTIDAD = (@CANTIDADORDEN - @CANTIDADRECIBIDA) " & _
              "      END " & _
              "      SELECT @CANTIDAD AS CANTIDAD "
        Dim cantidad As Decimal
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    cantidad = dr("CANTIDAD")
                End While
            Else
                cantidad = 0
            End If
            Return cantidad
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
        ' Reached only after an exception, whose text has already been shown.
        Return 0
    End Function

End Class
