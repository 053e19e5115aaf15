' Creates, updates, deletes and reads purchase orders (ORDENCOMPRA) and their detail lines
' (ORDENCOMPRADETALLE) in SQL Server. Each of insertar, Eliminar and Modificar opens the
' connection through ser, starts a named ReadCommitted transaction, and runs every statement
' through the single shared command. It then writes an audit record through auditoria using that
' same command, so the audit joins the transaction, and commits. On failure these methods show a
' message box, roll back and return 0 or False, and they always close the connection in Finally.
' The reading methods fill DataTables held as fields, so all calls share connection, command, sql
' and tables and must run one at a time.
Imports System.Data.SqlClient
Imports System.Data.Sql

Imports BD

Public Class OrdenCompra
    ''' <summary>
    ''' Used only to turn branch, voucher-type and currency codes into descriptions for the audit
    ''' record.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Receives cmd in each write method, so its insert runs inside that method's transaction and
    ''' is undone with it.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' Opens and closes sqlc around every public method.
    ''' </summary>
    Dim ser As New ABD

    '---------para conectarte a la base de datos
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Reassigned by each write method; only the most recent transaction is reachable from the
    ''' instance.
    ''' </summary>
    Dim myTrans As SqlTransaction
    '------------------
    Dim sql As String
    '-------------para recorrer tablas
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' The four tables live for the whole instance: each reader method clears their rows and
    ''' refills them, so callers get the same object back and a later call overwrites what an
    ''' earlier caller holds.
    ''' </summary>
    Dim dtCodigo As DataTable = New DataTable("CODIGO")
    Dim dtDescripcion As DataTable = New DataTable("DESCRIPCION")
    Dim dtProducto As DataTable = New DataTable("PRODUCTO")
    Dim dtDetalle As DataTable = New DataTable("DETALLE")

    ''' <summary>
    ''' The connection is created with no connection string; every method hands it to ser.Abrir
    ''' before use.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    '------para insertar 
    Public Function insertar(ByVal codSucursalPertenece As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codProveedor As Long, ByVal estado As Integer, ByVal codTransporte As Long, ByVal codComprobante As Integer, ByVal numOrdenCompra As String, ByVal fechaOrden As String, ByVal plazo As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal ip As String, ByVal importe As String) As Long

        ' Returns the new CODORDENCOMPRA, or 0 on failure. A single batch picks the code and the
        ' visible number, inserts the header, advances the DETPC counter and selects both values
        ' back; detail rows and the audit follow, all before one commit.
        Dim numeroComprobante As String = Nothing
        Dim codigoOrden As Long
        ser.Abrir(sqlc)
        ' The name lets the Catch roll back with Rollback("InsertarOrden").
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER,"
            sql = sql + " @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) "
            ' The new code is the current maximum plus one: a maximum of 41 gives 42, and an empty
            ' table gives 1. UPDLOCK with HOLDLOCK keeps the read locked until the transaction
            ' ends, so two concurrent inserts cannot take the same code.
            sql = sql + " SET @CODIGO = (SELECT ISNULL(MAX(CODORDENCOMPRA), 0) + 1 FROM ORDENCOMPRA WITH (UPDLOCK, HOLDLOCK)) "
            '--BUSCANDO EL NUMERO
            sql = sql + " SET  @CONDICION = 10 "
            ' The starting number comes from the DETPC counter for this company, owning branch, IP
            ' and voucher type: ULTIMO 7 gives 8, and a NULL ULTIMO gives 1.
            sql = sql + " SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa
            sql = sql + " AND D.CODSUCURSAL = " + CStr(codSucursalPertenece)
            sql = sql + " AND D.IP = @IP"
            'cambios para buscar el numero por sucursal
            sql = sql + " AND D.CODCOMPROBANTE = " & codComprobante & ") "
            ' Probes upward until a number is unused for this voucher type, e.g. a counter giving
            ' 8 while 8 and 9 already exist ends on 10. The probe filters only by voucher type,
            ' not by company or branch.
            sql = sql + " WHILE @CONDICION = 10 "
            sql = sql + " 	BEGIN "
            ' @EXISTE is the highest order code carrying this number; since codes start at 1, a
            ' result of 0 means the number is free.
            sql = sql + " 		SELECT @EXISTE=ISNULL(MAX(CODORDENCOMPRA),0) FROM ORDENCOMPRA"
            '----------cambios para buscar el comprobante por sucursal
            sql = sql + " WHERE NUMORDENCOMPRA = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " "
            sql = sql + " 		IF @EXISTE = 0 "
            sql = sql + " 			BEGIN "
            sql = sql + " 				SET @NUMEROCOMPROBANTE = @NUMORDEN "
            sql = sql + " 				SET @CONDICION=20 "
            sql = sql + " 			END "
            sql = sql + " 		ELSE "
            sql = sql + " 			BEGIN "
            sql = sql + " 				SET @NUMORDEN=@NUMORDEN + 1 "
            sql = sql + " 			END "
            sql = sql + " 	END "

            '------------insertar en la tabla pedido
            sql = sql + "INSERT INTO ORDENCOMPRA(CODORDENCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, "
            sql = sql + " CODCOMPROBANTE, NUMORDENCOMPRA, FECHAORDEN, PLAZOENTREGA, CODTRANSPORTE, COTIZACION1, COTIZACION2, ESTADO, "
            sql = sql + " FECGRA) VALUES(" & "@CODIGO, " & codMoneda & ", " & codUsuario & ", "
            sql = sql & "" & codEmpresa & ", " & CStr(codSucursal) & ", " & CStr(codProveedor) & ", "
            sql = sql + "" + CStr(codComprobante) & ", @NUMEROCOMPROBANTE, @FECHAORDEN, @PLAZO, "
            sql = sql + "" + CStr(codTransporte) & ", @COTIZACION1, @COTIZACION2, "
            sql = sql + "" + CStr(estado) & ", getdate()) "
            ' Stores the number actually used, so the next call starts past any numbers the loop
            ' skipped.
            sql = sql + "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE "
            sql = sql + "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & " "
            ' This final SELECT is the result set that the reader below consumes.
            sql = sql + vbCrLf + "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' The shared command can still hold parameters from an earlier call; Nothing arguments
            ' are sent as empty strings.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.Parameters.AddWithValue("@FECHAORDEN", If(fechaOrden, ""))
            cmd.Parameters.AddWithValue("@PLAZO", If(plazo, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            ' If no row comes back, codigoOrden stays 0 and numeroComprobante stays Nothing for
            ' the detail inserts and audit that follow.
            If dr.HasRows Then
                dr.Read()
                codigoOrden = CLng(dr("CODIGO"))
                numeroComprobante = CStr(dr("NUMERO"))
                dr.Close()
            End If

            Dim i As Integer
            Dim costo As String
            Dim cantidad As String
            Dim poriva As String
            ' One insert per grid row. Numbers arrive with "." as thousands separator and "," as
            ' decimal, so "1.234,5" becomes "1234.5". The row index i is stored as LINEANUMERO,
            ' which DsRecorrerDetalle sorts by. Rows must have the columns Cantidad, Costo,
            ' Poriva, Codproducto and Codmoneda.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = CStr(detalles.Rows(i)("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = CStr(detalles.Rows(i)("Costo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                poriva = CStr(detalles.Rows(i)("Poriva"))
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO ORDENCOMPRADETALLE(CODPRODUCTO, CODORDENCOMPRA, CODMONEDAPRODUCTO, " +
                      "CANTIDAD, COSTO, PORCENTAJEIVA, LINEANUMERO) " +
                      "VALUES (@CODPRODUCTO, " + CStr(codigoOrden) & ", " +
                       "@CODMONEDAPRODUCTO, @CANTIDAD, @COSTO, @PORIVA, " & i & ")"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDAPRODUCTO", detalles.Rows(i)("Codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.Parameters.AddWithValue("@PORIVA", poriva)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' The audit call receives cmd, so its parameters are cleared first. The three byte
            ' flags 1,0,0 mark an insert; Eliminar passes 0,0,1 and Modificar 0,1,0. Only the row
            ' count of detalles is recorded.
            cmd.Parameters.Clear()
            '---insertar auditoria
            auditoria.InsertarMovimiento("Orden de Compra",
                                          funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), CStr(codEmpresa)), CStr(funcion.Descripcion_Tabla("DESCOMPROBANTE",
                                                         "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante),
                                                         CStr(codEmpresa))) + "  ", numeroComprobante, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), CStr(codEmpresa)),
                                          cotizacion1, cotizacion2, fechaOrden, Now.ToShortDateString, "", importe, CStr(detalles.Rows.Count), CByte(1), CByte(0), CByte(0), codUsuario, codEmpresa, cmd)

            ' Nothing is visible to other sessions until here, including the DETPC update and the
            ' audit row.
            myTrans.Commit()
            Return codigoOrden
        Catch ex As Exception
            ' Any failure in the batch, the details or the audit lands here; the named rollback
            ' undoes all of it and the function returns 0.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarOrden")

            Catch exRoll As Exception

                ' On a failed rollback both branches still end by returning 0.
                If Not myTrans.Connection Is Nothing Then
                    MsgBox("Error" + ControlChars.CrLf + exRoll.Message)
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Runs after the Return as well, leaving the shared command without parameters and the
            ' connection closed.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal cod_orden As Long, ByVal codempresa As Long, ByVal codusuario As Long, ByVal codsucursal As Long, ByVal codmoneda As Long, ByVal numero As String, ByVal fechaorden As String, ByVal codcomprobante As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal importe As String) As Boolean
        ' Removes one order and its lines in one transaction and returns True on commit. The other
        ' arguments only feed the audit record, and detalles contributes just its row count.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Detail rows are deleted first so no line is left pointing at a removed header.
            sql = "DELETE FROM ORDENCOMPRADETALLE WHERE CODORDENCOMPRA = " & cod_orden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENCOMPRA WHERE CODORDENCOMPRA = " & cod_orden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '---insertar auditoria
            auditoria.InsertarMovimiento("Orden de Compra",
                     funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codsucursal), CStr(codempresa)),
                     CStr(funcion.Descripcion_Tabla("DESCOMPROBANTE",
                                                    "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codcomprobante),
                                                    CStr(codempresa))) + "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codmoneda), CStr(codempresa)),
                     cotizacion1, cotizacion2, fechaorden, Now.ToShortDateString, "", importe, CStr(detalles.Rows.Count), CByte(0), CByte(0), CByte(1), codusuario, codempresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' A failure in either delete or in the audit rolls back both deletes and returns
            ' False.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarOrden")
            Catch ex_rollback As Exception
                MsgBox(ex_rollback.ToString)
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal cod_orden As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Long, ByVal numero_orden As String, ByVal fecha_orden As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codTransporte As Long, ByVal estado As Integer, ByVal plazo As String, ByVal detalles As DataTable, ByVal importe As String) As Boolean
        ' Rewrites the header fields and replaces every detail line. Number, company, branch and
        ' voucher type are not updated; codigo_sucursal, codigo_comprobante and numero_orden reach
        ' only the audit record.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' CODUSUARIO and FECGRA are overwritten, so the header keeps only the last editor and
            ' edit time.
            sql = "UPDATE ORDENCOMPRA SET CODMONEDA = " & CStr(codigo_moneda) & ", " +
                   "CODUSUARIO = " & CStr(codigo_usuario) & ", " +
                    "CODPROVEEDOR = " & CStr(codigo_proveedor) & ", " +
                    "CODTRANSPORTE = @CODTRANSPORTE, " +
                    "FECHAORDEN = @FECHAORDEN, " +
                    "COTIZACION1 = @COTIZACION1, " +
                    "COTIZACION2 = @COTIZACION2, " +
                    "ESTADO = " & CStr(estado) & ", " +
                    "PLAZOENTREGA = @PLAZO, " +
                    "FECGRA = GETDATE() " +
                    "WHERE CODORDENCOMPRA = " & CStr(cod_orden) & ""
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAORDEN", If(fecha_orden, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@PLAZO", If(plazo, ""))
            cmd.Parameters.AddWithValue("@CODTRANSPORTE", codTransporte)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Cleared before the delete so the header parameters do not travel with the next
            ' statements.
            cmd.Parameters.Clear()

            sql = ""
            ' Delete-and-reinsert means lines removed from the grid disappear and LINEANUMERO
            ' restarts at 0 in grid order.
            sql = "DELETE FROM ORDENCOMPRADETALLE WHERE CODORDENCOMPRA = " & CStr(cod_orden) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim i As Integer
            Dim costo As String
            Dim cantidad As String
            Dim poriva As String
            ' Same conversion as in insertar: "1.234,5" is stored as "1234.5".
            For i = 0 To detalles.Rows.Count - 1
                cantidad = CStr(detalles.Rows(i)("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = CStr(detalles.Rows(i)("Costo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                poriva = CStr(detalles.Rows(i)("Poriva"))
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO ORDENCOMPRADETALLE(CODPRODUCTO, CODORDENCOMPRA, CODMONEDAPRODUCTO, " +
                      "CANTIDAD, COSTO, PORCENTAJEIVA,LINEANUMERO) " +
                      "VALUES (@CODPRODUCTO, " + CStr(cod_orden) & ", " +
                       "@CODMONEDAPRODUCTO, @CANTIDAD, @COSTO, @PORIVA, " & i & ")"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDAPRODUCTO", detalles.Rows(i)("Codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.Parameters.AddWithValue("@PORIVA", poriva)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            '---insertar auditoria
            auditoria.InsertarMovimiento("Orden de Compra",
                     funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codigo_sucursal), CStr(codigo_empresa)),
                     CStr(funcion.Descripcion_Tabla("DESCOMPROBANTE",
                                                    "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigo_comprobante),
                                                    CStr(codigo_empresa))) + "  ", numero_orden, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codigo_moneda), CStr(codigo_empresa)),
                     cotizacion1, cotizacion2, fecha_orden, Now.ToShortDateString, "", importe, CStr(detalles.Rows.Count), CByte(0), CByte(1), CByte(0), codigo_usuario, codigo_empresa, cmd)
            ' Header update, line replacement and audit become visible together.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Any failure rolls back the header update and the line changes and returns False.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarOrden")
            Catch exRollback As Exception
                MsgBox(exRollback.ToString)
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Also runs after each Return.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    '------------------nuevo 01-04-10
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ' Clearing rows keeps the columns built by the first Fill. Errors are swallowed, so on
        ' failure the caller gets an empty or partially filled table rather than Nothing.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODORDENCOMPRA FROM ORDENCOMPRA O WHERE O.CODEMPRESA = " & codigo_empresa & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' The adapter uses the shared command, which has no transaction here because no write
            ' method is running.
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' The returned object is the dtCodigo field, refilled on every call.
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        ' Returns one order with its descriptive columns, or Nothing on error. The joins are
        ' inner, so an order whose provider, currency, transport, branch or voucher type is
        ' missing yields an empty table.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Style 103 formats dates as dd/mm/yyyy, and the provider description is surname, space
        ' and first name.
        sql = "SELECT O.CODORDENCOMPRA, O.CODPROVEEDOR, O.CODMONEDA, O.CODCOMPROBANTE, O.CODSUCURSAL, " +
               "CONVERT(VARCHAR(10), O.FECHAORDEN, 103) AS FECHAORDEN, O.COTIZACION1, O.COTIZACION2, O.NUMORDENCOMPRA, " +
               "O.CODTRANSPORTE, " +
               "RTRIM(O.PLAZOENTREGA) AS PLAZO, " +
               "RTRIM(T.NUMTRANSPORTE) AS NUMTRANSPORTE, RTRIM(T.DESTRANSPORTE) AS DESTRANSPORTE, " +
               "RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, (RTRIM(P.APELLIDO)+' ' + RTRIM(P.NOMBRE)) AS DESPROVEEDOR, " +
               "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " +
               "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " +
               "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " +
               "O.ESTADO, CONVERT(VARCHAR(10), O.FECHAAUTORI, 103) AS FECHAAUTORIZACION " +
               "FROM ORDENCOMPRA O, PROVEEDOR P, MONEDA M, TIPOTRANSPORTE T, SUCURSAL S, TIPOCOMPROBANTE TC " +
               "WHERE O.CODPROVEEDOR = P.CODPROVEEDOR AND " +
               "O.CODMONEDA = M.CODMONEDA AND " +
               "O.CODTRANSPORTE = T.CODTRANSPORTE AND " +
               "O.CODSUCURSAL = S.CODSUCURSAL AND " +
               "O.CODCOMPROBANTE = TC.CODCOMPROBANTE AND " +
               "O.CODORDENCOMPRA = " & CStr(codigo_de_busqueda) & ""

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception

            ' Finally still closes the connection after this Return.
            Return Nothing
        Finally
            ser.Cerrar(sqlc)
        End Try


        Return dtDescripcion
    End Function

    Public Function DsRecorrerDetalle(ByVal codigo_orden As Long) As DataTable
        ' Lines come back in LINEANUMERO order, the order insertar and Modificar wrote them.
        ' Because of the inner join with PRODUCTOS, a line whose product no longer exists is left
        ' out.
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT OD.CODORDENCOMPRA, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, OD.PORCENTAJEIVA, " +
           "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " +
           "P.CODMONEDA, P.ULTIMOCOSTO FROM ORDENCOMPRADETALLE OD, PRODUCTOS P " +
           "WHERE OD.CODPRODUCTO = P.CODPRODUCTO " +
           "AND OD.CODORDENCOMPRA = " & codigo_orden & " ORDER BY LINEANUMERO"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            ' Returns Nothing on error, unlike ProductoDatos and DsRecorrerCodigo, which return
            ' the table.
            Return Nothing
        Finally
            ser.Cerrar(sqlc)
        End Try
      
        Return dtDetalle
    End Function
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ' Returns cost data and VAT percentage for one product; a NULL COSTOPP comes back as 0.
        ' The inner join with IVA means a product without a matching VAT row yields an empty
        ' table, and errors are swallowed.
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, " +
                "ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA FROM PRODUCTOS P " +
                "INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE CODPRODUCTO = " & CStr(codigoProducto) & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function
    '----------------------------
End Class
