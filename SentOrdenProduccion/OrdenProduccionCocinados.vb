''' <summary>
''' Records, reads, edits and deletes cooked-product production orders in SQL Server, along with
''' their finished-product lines and the raw-material lines used for each. Insertar, Modificar and
''' Eliminar each open the shared connection and run every statement on one command bound to a
''' ReadCommitted transaction. Each writes an audit movement before committing, rolls back on error,
''' and closes the connection in Finally. The DsRecorrer methods reload a saved order's code list,
''' header, products and raw materials. DsMateriaPrima and DsMateriaPrimaSucursal read recipe
''' ingredients and per-branch stock while an order is being built or edited. Raw-material stock in
''' PRODUCTOSUCURSAL goes down on insert and back up on delete, but only for products whose
''' ACTUALIZARSTOCK lookup returns 1.
''' </summary>
Public Class OrdenProduccionCocinados
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Every method shares the connection, command, transaction, reader and adapter held in these
    ''' fields. Each call therefore rebinds cmd.Connection and clears cmd.Parameters before use, and
    ''' two overlapping calls on one instance would overwrite each other's command text, parameters
    ''' and transaction.
    ''' </summary>
    Dim ser As New BD.ABD(), sqlc As New SqlClient.SqlConnection()
    Dim cmd As New SqlClient.SqlCommand(), myTrans As SqlClient.SqlTransaction
    Dim sql As String, dr As SqlClient.SqlDataReader, da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Scratch strings for a quantity or cost after it is converted from the caller's comma-decimal
    ''' text into dot-decimal text for SQL.
    ''' </summary>
    Dim cantidad As String
    Dim costopromedio As String
    Dim costo As String
    ''' <summary>
    ''' Each read method clears one of these tables, refills it and returns that same instance, so a
    ''' table a caller got earlier changes when the method runs again.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO"), dtDescripcion As New DataTable("DESCRIPCION"), dtProducto As New DataTable("PRODUCTO")
    ''' <summary>
    ''' DsRecorrerMateriaPrima and DsMateriaPrima both fill dtMateriaPrima, so calling either one
    ''' empties the other's earlier result.
    ''' </summary>
    Dim dtMateriaPrima As New DataTable("MATERIAPRIMA"), dtMateriaPrimaSucursal As New DataTable("MATERIAPRIMASUCURSAL")
    ''' <summary>
    ''' Loop counters kept as fields; Insertar and Modificar use them, and Eliminar declares its own
    ''' local i.
    ''' </summary>
    Dim i As Integer, ii As Integer

    ''' <summary>
    ''' Inserts the header, one ORDENPRODCOCINADODET row per product and the raw-material rows, all
    ''' in one transaction. Returns the new CODORDENPROD, or 0 on failure. The dtMateriaPrima
    ''' parameter hides the field with the same name.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Int64, ByVal codSucursalPertenece As Int64, ByVal codComprobante As Int64, ByVal codProveedor As Int64, _
                    ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                     ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal dtformula As DataTable) As Long
        Dim numero As String
        ser.Abrir(sqlc)
        ' The transaction is named so the Rollback call in the Catch block can refer to the same
        ' name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            'COMPROBANTE (ORDEN DE CARGA)
            sql = ""
            ' One batch picks the next key and the next order number, inserts the header, stores
            ' the number back into DETPC and returns both. @CODIGO is MAX(CODORDENPROD)+1 over the
            ' whole table. @NUMORDEN starts at this IP/branch/voucher counter plus one, or 1 if no
            ' counter row exists, and the loop steps past numbers already used for this voucher
            ' type. Example: ULTIMO is 7 and orders 8 and 9 exist, so the loop tries 8 and 9,
            ' settles on 10, and DETPC.ULTIMO becomes 10.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "@CONDICION INTEGER, " & vbCrLf & _
                  "@NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "@NUMORDEN INTEGER, " & vbCrLf & _
                  "@CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODORDENPROD), 0) + 1 FROM ORDENPRODCOCINADO) " & vbCrLf & _
                  "SET @CONDICION = 10 " & vbCrLf & _
                  "SET @NUMORDEN = ISNULL((SELECT D.ULTIMO+1 AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "AND D.IP = @IP " & vbCrLf & _
                  "AND D.CODCOMPROBANTE = " & codComprobante & "), 1) " & vbCrLf & _
                  "WHILE @CONDICION = 10 " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "SELECT @EXISTE=ISNULL(MAX(CODORDENPROD),0) FROM ORDENPRODCOCINADO " & vbCrLf & _
                  "WHERE NUMEROOP = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                  "IF @EXISTE = 0 " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
                  "SET @CONDICION=20 " & vbCrLf & _
                  "END " & vbCrLf & _
                  "ELSE " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf & _
                  "END " & vbCrLf & _
                  "END " & vbCrLf & _
                  "   INSERT INTO ORDENPRODCOCINADO(CODORDENPROD, CODSUCURSAL, CODCOMPROBANTE, " & vbCrLf & _
                  "   NUMEROOP, FECHAOP, CODPROVEEDOR, OBSERVACION, CODMONEDA, COTIZACION1, COTIZACION2, " & vbCrLf & _
                  "   FECGRA, CODUSUARIO, CODEMPRESA)" & vbCrLf & _
                  "   VALUES(@CODIGO, " & codSucursal & ", " & codComprobante & ", " & vbCrLf & _
                  "   @NUMEROCOMPROBANTE, @FECHA, " & codProveedor & ", @OBSERVACION, " & codMoneda & ", " & vbCrLf & _
                  "   @COTIZACION1, @COTIZACION2, GETDATE(), " & codUsuario & ", " & codEmpresa & ") " & vbCrLf & _
                  "   UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                  "   WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "   AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & "" & _
                  "    SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.Parameters.Clear()
            ' @IP makes the DETPC counter separate per client IP. Null arguments become empty
            ' strings so every parameter still binds a value.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                ' If the batch returns no row, the reader is not read, Insertar keeps the Long
                ' default 0, and numero stays Nothing.
                Insertar = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            'PRODUCTO TERMINADO
            For i = 0 To dtProductos.Rows.Count - 1 Step +1
                ' Quantities and costs arrive as comma-decimal text, for example "1.234,56".
                ' Dropping "." gives "1234,56", and turning "," into "." gives "1234.56". The
                ' order of the two Replace calls matters.
                cantidad = dtProductos.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtProductos.Rows(i).Item("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                sql = ""
                ' Each product row becomes one detail line linked to the new header; its LIN
                ' column becomes CODLINEA.
                sql = "INSERT INTO ORDENPRODCOCINADODET(CODORDENPROD, CODPRODUCTO, CODLINEA, CANTIDAD, COSTO, CODRECETA) " & _
                      "VALUES(@CODORDENPROD, @CODPRODUCTO, @CODLINEA, @CANTIDAD, @COSTO, @CODRECETA)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODORDENPROD", Insertar)
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODLINEA", dtProductos.Rows(i).Item("LIN"))
                cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                cmd.Parameters.AddWithValue("@COSTO", If(costo, ""))
                cmd.Parameters.AddWithValue("@CODRECETA", dtProductos.Rows(i).Item("CODRECETA"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                ' The whole raw-material table is written again for every product, tagged with
                ' that product's code. Two products and three materials therefore give six
                ' ORDENPRODCOCINADOMP rows, and the stock step below runs six times.
                For ii = 0 To dtMateriaPrima.Rows.Count - 1 Step +1
                    cantidad = dtMateriaPrima.Rows(ii).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costo = dtMateriaPrima.Rows(ii).Item("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO ORDENPRODCOCINADOMP(CODORDENPROD, CODPRODUCTO, CODPRODUCTOMP, CODSUCURSAL, CODLINEA, CANTIDAD, COSTO) " & _
                          "VALUES(@CODORDENPROD, @CODPRODUCTO, @CODPRODUCTOMP, @CODSUCURSAL, @CODLINEA, @CANTIDAD, @COSTO)"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODORDENPROD", Insertar)
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTOMP", dtMateriaPrima.Rows(ii).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(ii).Item("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODLINEA", dtMateriaPrima.Rows(ii).Item("LIN"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                    cmd.Parameters.AddWithValue("@COSTO", If(costo, ""))

                    'MODIFICAR CANTIDAD EN STOCK SI ASI LO INDICA EL MAESTRO DE PRODUCTOS
                    If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(ii).Item("CODPRODUCTO"), codEmpresa) = 1 Then
                        ' Appending the UPDATE to the INSERT text runs both in one ExecuteNonQuery
                        ' that shares the same @CANTIDAD, @CODPRODUCTOMP and @CODSUCURSAL values.
                        ' The converted quantity is subtracted from that branch's stock row.
                        sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @CODPRODUCTOMP AND CODSUCURSAL = @CODSUCURSAL "
                    End If

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            Next
            ' Clears the last loop's parameters so they are not sent with the audit call that
            ' reuses cmd.
            cmd.Parameters.Clear()

            'Auditoria
            auditoria.InsertarMovimiento("Orden de Producción de Cocinados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' The audit call just above passes cmd while it still carries the open transaction.
            ' Its three flags before codUsuario are 1,0,0 here, 0,0,1 in Eliminar and 0,1,0 in
            ' Modificar. The commit runs only after every insert, stock update and the audit call
            ' have succeeded.
            myTrans.Commit()
            Insertar = Insertar
        Catch ex As Exception
            Try
                ' If Rollback itself throws while the transaction still has a connection, the
                ' method returns 0 without a message. Otherwise the original error is shown and 0
                ' is returned.
                myTrans.Rollback("InsertarOrden")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Insertar = 0
                    Exit Function
                End If
            End Try
            MsgBox(ex.ToString)
            Insertar = 0
        Finally
            ' Finally runs on every path, including the Exit Function inside the inner Catch, so
            ' the connection is always handed back to ser.Cerrar.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Restores raw-material stock, then deletes the order's rows. Returns True after commit and
    ''' False on any error. The stock amounts come from the dtMateriaPrima table the caller passes
    ''' in, not from the stored ORDENPRODCOCINADOMP rows.
    ''' </summary>
    Public Function Eliminar(ByVal codOrden As Int64, ByVal numero As String, ByVal codSucursal As Int64, ByVal codComprobante As Int64, ByVal codProveedor As Int64, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, ByVal codUsuario As Int64, ByVal codEmpresa As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim i As Integer

            'MODIFICAR CANTIDAD EN STOCK
            For i = 0 To dtMateriaPrima.Rows.Count - 1 Step +1
                ' Same comma-to-dot conversion as Insertar: "2,5" becomes "2.5", which is then
                ' added back to the branch stock.
                cantidad = dtMateriaPrima.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' Only products whose ACTUALIZARSTOCK lookup returns 1 get stock back. Other rows
                ' are skipped without any statement being run.
                If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(i).Item("CODPRODUCTO"), codEmpresa) = 1 Then
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO "
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(i).Item("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtMateriaPrima.Rows(i).Item("CODPRODUCTO"))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next
            ' Clears the parameters so the DELETE statements that follow, which embed codOrden
            ' directly, run with an empty parameter list.
            cmd.Parameters.Clear()

            'ELIMINAR ORDER DE CARGA
            sql = ""
            ' Deletes run from child to parent: raw materials, then product lines, then the
            ' header. No row ever points to a header that has already been removed.
            sql = "DELETE FROM ORDENPRODCOCINADOMP WHERE CODORDENPROD = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODCOCINADODET WHERE CODORDENPROD = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODCOCINADO WHERE CODORDENPROD = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Auditoria
            auditoria.InsertarMovimiento("Orden de Producción de Cocinados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)

            ' The audit call just above uses flags 0,0,1 and the passed-in numero. Once it
            ' finishes, the stock restores and the deletes are committed together.
            myTrans.Commit()
            Eliminar = True

        Catch ex As Exception
            Try
                ' Only a SqlException from Rollback is caught here. Unlike Insertar and Modificar,
                ' this method shows no message box on failure and just returns False.
                myTrans.Rollback("EliminarOrden")
            Catch exTR As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Eliminar = False
                    Exit Function
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists every order code for one company, for example for browsing saved orders. On error it
    ''' shows the exception and returns whatever the table holds, which may be empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Int64) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODORDENPROD FROM ORDENPRODCOCINADO WHERE CODEMPRESA = " & codigo_empresa & ""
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

    Public Function DsRecorrerDescripcion(ByVal codOrden As Int64) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Header for one order, with branch, voucher type, supplier and currency descriptions
        ' joined in. Style 103 formats FECHAOP as dd/mm/yyyy, for example 05/03/2024. The supplier
        ' is shown as APELLIDO, a space, then NOMBRE. Because the joins are inner joins, an order
        ' whose branch, voucher type, supplier or currency row is missing returns no row.
        sql = "SELECT OP.CODORDENPROD, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, OP.NUMEROOP AS NUMERO, " & _
              "CONVERT(VARCHAR(10), OP.FECHAOP, 103) AS FECHA, P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(P.APELLIDO)+' '+RTRIM(P.NOMBRE) AS PROVEEDOR, " & _
              "RTRIM(OP.OBSERVACION) AS OBSERVACION, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, OP.COTIZACION1, OP.COTIZACION2 " & _
              "FROM ORDENPRODCOCINADO OP " & _
              "INNER JOIN SUCURSAL S ON OP.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR " & _
              "INNER JOIN MONEDA M ON OP.CODMONEDA = M.CODMONEDA " & _
              "WHERE OP.CODORDENPROD = " & codOrden & ""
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

    Public Function DsRecorrerProductos(ByVal codOrden As Int64) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        ' Product lines for one order, in CODLINEA order, with a NULL COSTO shown as 0. The inner
        ' join to PRODUCCIONRECETA drops any line whose recipe row no longer exists.
        sql = "SELECT OD.CODRECETA, PR.NUMRECETA AS NUMRECETA , OD.CODPRODUCTO, OD.CANTIDAD, ISNULL(OD.COSTO, 0) AS COSTO, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO " & _
              "FROM ORDENPRODCOCINADODET OD " & _
              "INNER JOIN PRODUCTOS P ON OD.CODPRODUCTO = P.CODPRODUCTO  " & _
              "INNER JOIN PRODUCCIONRECETA PR ON PR.CODRECETA = OD.CODRECETA " & _
              "WHERE OD.CODORDENPROD = " & codOrden & " ORDER BY OD.CODLINEA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    Public Function DsRecorrerMateriaPrima(ByVal codOrden As Int64) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()

        sql = ""
        ' Raw-material lines for one order. CODPRODUCTOMP is aliased to CODPRODUCTO, which gives
        ' the CODPRODUCTO, CODSUCURSAL and CANTIDAD columns that Eliminar reads. A NULL cost comes
        ' back as 0 under the name COSTOPROMEDIO.
        sql = " SELECT MT.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " MT.CODPRODUCTOMP AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              " U.CODMEDIDA AS CODMEDIDA, RTRIM(U.NUMMEDIDA) AS NUMMEDIDA, RTRIM(U.DESMEDIDA) AS DESMEDIDA, " & _
              " RTRIM(P.DESPRODUCTO) AS PRODUCTO, MT.CANTIDAD, ISNULL(MT.COSTO, 0) AS COSTOPROMEDIO " & _
              " FROM ORDENPRODCOCINADOMP MT INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MT.CODSUCURSAL " & _
              " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MT.CODPRODUCTOMP " & _
              " INNER JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA " & _
              " WHERE CODORDENPROD = " & codOrden & " " & _
              " ORDER BY MT.CODLINEA "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrima
    End Function

    ''' <summary>
    ''' Lists the ingredients of one active recipe (ESTADO = 1) for a product and company, each with
    ''' a STOCK figure. The cantidad argument is bound as-is, without comma conversion, so it must
    ''' already be text SQL Server can multiply.
    ''' </summary>
    Public Function DsMateriaPrima(ByVal codigo_producto As Int64, ByVal codigo_Sucursal As Int64, ByVal codEmpresa As Int64, _
                                ByVal cantidad As String, ByVal fecha As String, ByVal CODPOLLITO As Int64, ByVal CODPOLLO As Int64, ByVal CODRECETA As Int64) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
        ' The date is compared as text against today's short date. A caller's date in any other
        ' format, even for today, takes the historical branch.
        If fecha <> Now.ToShortDateString Then 'OBTENER STOCK CUANDO SE MODIFICA UN COMPROBANTE
            ' For a date other than today, stock of stock-tracked items comes from
            ' DBO.FN_STOCK_SUCURSAL for that branch and date, with CODPOLLITO and CODPOLLO passed
            ' through. A NULL result becomes 0.
            sql = "SELECT PFD.CODPRODUCTO, PFD.CANTIDAD, P.CODMEDIDA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
                  "RTRIM(P.DESPRODUCTO) AS PRODUCTO, P.ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, " & _
                  "M.CODMEDIDA, RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, RTRIM(M.DESMEDIDA) AS DESMEDIDA, " & _
                  "(CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * @CANTIDAD) " & _
                  "WHEN 1 THEN ISNULL(DBO.FN_STOCK_SUCURSAL(" & codigo_Sucursal & ", PFD.CODPRODUCTO, CAST(@FECHA AS DATETIME), " & CODPOLLITO & ", " & CODPOLLO & "), 0) END) " & _
                  "AS STOCK FROM PRODUCCIONRECETA PF " & _
                  "INNER JOIN PRODUCCIONRECETADET PFD ON PF.CODRECETA = PFD.CODRECETA " & _
                  "INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO " & _
                  "INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
                  "WHERE PF.ESTADO = 1 " & _
                  "AND PF.CODPRODUCTO = " & codigo_producto & " AND PF.CODEMPRESA = " & codEmpresa & " " & _
                  "AND PF.CODRECETA =  " & CODRECETA & "ORDER BY PFD.CODLINEA"
        Else 'OBTENER STOCK DE COMPROBANTE NUEVO
            ' In both queries, items with ACTUALIZARSTOCK 0 report recipe quantity times
            ' @CANTIDAD, so 0.25 per unit times 8 gives 2. Items with 1 report current
            ' PRODUCTOSUCURSAL stock, or 0 if there is no row. Any other flag value yields NULL.
            sql = "SELECT PFD.CODPRODUCTO, PFD.CANTIDAD, P.CODMEDIDA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
                  "RTRIM(P.DESPRODUCTO) AS PRODUCTO, P.ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, " & _
                  "M.CODMEDIDA, RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, RTRIM(M.DESMEDIDA) AS DESMEDIDA, " & _
                  "(CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * @CANTIDAD) " & _
                  "WHEN 1 THEN ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & _
                  "WHERE PS.CODSUCURSAL = " & codigo_Sucursal & " AND PS.CODPRODUCTO = PFD.CODPRODUCTO), 0) END) AS STOCK " & _
                  "FROM PRODUCCIONRECETA PF " & _
                  "INNER JOIN PRODUCCIONRECETADET PFD ON PF.CODRECETA = PFD.CODRECETA " & _
                  "INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO " & _
                  "INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
                  "WHERE PF.ESTADO = 1 " & _
                  "AND PF.CODPRODUCTO = " & codigo_producto & " AND PF.CODEMPRESA = " & codEmpresa & " " & _
                  "AND PF.CODRECETA =  " & CODRECETA & "ORDER BY PFD.CODLINEA"
        End If
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Clears @FECHA and @CANTIDAD in Finally so they do not reach the next method that
            ' reuses the shared command.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrima
    End Function

    ''' <summary>
    ''' Lists stock of one product in the branches whose CODSUCURSALPERTENECE is the given branch,
    ''' lowest quantity first.
    ''' </summary>
    Public Function DsMateriaPrimaSucursal(ByVal codigo_producto As Int64, ByVal codigo_Sucursal As Int64, _
                                           ByVal fecha As String, ByVal CODPOLLITO As Int64, ByVal CODPOLLO As Int64) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrimaSucursal.Rows.Clear()
        sql = ""
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        ' For a date other than today, stock is computed per branch at that date and every
        ' matching branch is listed. Rows are still sorted by the current PS.CANTIDAD, not by the
        ' computed value.
        If fecha <> Now.ToShortDateString Then
            sql = "SELECT PS.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "ISNULL(DBO.FN_STOCK_SUCURSAL(PS.CODSUCURSAL, PS.CODPRODUCTO, CAST(@FECHA AS DATETIME), " & CODPOLLITO & ", " & CODPOLLO & "), 0) AS CANTIDAD " & _
              "FROM PRODUCTOSUCURSAL PS " & _
              "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & _
              "WHERE S.CODSUCURSALPERTENECE = " & codigo_Sucursal & " AND PS.CODPRODUCTO = " & codigo_producto & " " & _
              "ORDER BY PS.CANTIDAD ASC"
        Else
            ' For today's date, current quantities are read directly, and branches with zero or
            ' negative stock are left out.
            sql = "SELECT PS.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & _
              "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & _
              "WHERE S.CODSUCURSALPERTENECE = " & codigo_Sucursal & " AND PS.CODPRODUCTO = " & codigo_producto & " AND PS.CANTIDAD > 0 " & _
              "ORDER BY PS.CANTIDAD ASC"
        End If
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrimaSucursal)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrimaSucursal
    End Function

    ''' <summary>
    ''' Updates only the quantity and cost of existing product lines, inside a transaction.
    ''' Raw-material rows and branch stock are left as they are. Returns the order code as Int64, or
    ''' 0 on failure.
    ''' </summary>
    Public Function Modificar(ByVal codorden As String, ByVal numero As String, ByVal codSucursal As Int64, ByVal codSucursalPertenece As Int64, ByVal codComprobante As Int64, ByVal codProveedor As Int64, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                                ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal dtformula As DataTable) As Int64
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            'PRODUCTO TERMINADO
            For i = 0 To dtProductos.Rows.Count - 1 Step +1
                cantidad = dtProductos.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = dtProductos.Rows(i).Item("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' Rows are matched by order, product and recipe. A product row with no stored
                ' match updates nothing and raises no error, so this method never adds new lines.
                sql = " UPDATE ORDENPRODCOCINADODET SET CANTIDAD = @CANTIDAD , COSTO = @COSTO   " & _
                      "WHERE CODORDENPROD = @CODORDENPROD AND CODPRODUCTO = @CODPRODUCTO " & _
                      " AND CODRECETA = @CODRECETA "
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                cmd.Parameters.AddWithValue("@COSTO", If(costo, ""))
                ' codorden arrives as a string and is bound as-is; SQL Server converts it when
                ' comparing it with CODORDENPROD.
                cmd.Parameters.AddWithValue("@CODORDENPROD", If(codorden, ""))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODRECETA", dtProductos.Rows(i).Item("CODRECETA"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            'Auditoria
            auditoria.InsertarMovimiento("Orden de Producción de Cocinados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)

            ' The audit call just above uses flags 0,1,0 and still receives the transactional cmd.
            ' Once it finishes, the line updates are committed together.
            myTrans.Commit()
            ' Assigning the string code to the Int64 return value relies on VB's implicit
            ' conversion, so "125" returns 125.
            Modificar = codorden
        Catch ex As Exception
            Try
                myTrans.Rollback("ModOrden")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Modificar = 0
                    Exit Function
                End If
            End Try
            MsgBox(ex.ToString)
            Modificar = 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
