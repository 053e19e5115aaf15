''' <summary>
''' Records, reverses, annuls and reads product returns in the DEVOLUCION tables, and records and
''' reads voided document-number ranges in INUTILIZACIONCOMPROBANTE. Write methods open the shared
''' connection through ser.Abrir, run every statement on the one shared cmd inside a named
''' transaction, log through auditoria with that same cmd, then commit, or roll back and report
''' failure. Stock in PRODUCTOSUCURSAL rises in insertar and falls in eliminar and anular. ESTADO 0
''' marks a live return and 1 an annulled one, and eliminar and cantidad_devuelta both depend on
''' that flag. All methods share the connection, command, reader and cached tables held in fields,
''' so calls on one instance must not overlap.
''' </summary>
Public Class Inutilizacion

    ''' <summary>
    ''' Three separate Necesarios instances. funcion serves lookups (Descripcion_Tabla, Maximo,
    ''' Validar_Tabla), auditoria writes the audit rows, and ZalroRex supplies the installment
    ''' reader used in anular.
    ''' </summary>
    Dim funcion As New Necesarios
    Dim auditoria As New Necesarios
    Dim ZalroRex As New Necesarios
    ''' <summary>
    ''' ser.Abrir must leave sqlc open, because several methods call BeginTransaction right after
    ''' it. Each method hands sqlc back through ser.Cerrar in its Finally block.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' sqlc, cmd, myTrans, sql, dr and da are shared by every method rather than created per call.
    ''' Any method that sets CommandText or Parameters overwrites what the previous call left there.
    ''' </summary>
    Dim sqlc As New SqlClient.SqlConnection
    Dim cmd As New SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' These cached tables are cleared and refilled on each call and returned by reference. A
    ''' caller holding an earlier result sees it emptied or replaced by the next call to the same
    ''' method.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtPrioridad As New DataTable("PRIORIDAD")
    Dim dt As New DataTable

#Region "INSERTAR"
    ''' <summary>
    ''' Returns the new CODDEVOLUCION, or 0 when anything fails. A valid code starts at MAX+1 and is
    ''' therefore at least 1, so 0 can only mean failure. Header, detail lines, stock changes and
    ''' the audit row are all committed together or not at all.
    ''' </summary>
    Public Function insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, _
                                                     ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, _
                                                     ByVal codigo_cliente As Long, ByVal codigo_comprobante As Integer, _
                                                     ByVal numero_Devolucion As String, ByVal fecha_Devolucion As Date, _
                                                     ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                                                     ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, _
                                                     ByVal total_Devolucion As String, ByVal total_descuento As String, ByVal codventas As String, _
                                                     ByVal porcendescuento As String, ByVal detalles As DataTable, ByVal codigo_ip As String, _
                                                     ByVal codvendedor As Long, ByVal numerodevolucion As String, ByVal timbrado As String, _
                                                     ByVal observacion As String, ByVal InicioValidez As String, ByVal Serie As String) As Long

        ' Stays 0 if the batch returns no row, and the detail inserts would then be written
        ' against CODDEVOLUCION 0.
        Dim codigo As Long
        ser.Abrir(sqlc)
        ' The transaction name is given again to Rollback in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDevoluciones")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' VB compares the string to 0 numerically. The text "0" becomes "Null", and ValorSql then
        ' sends it as DBNull, so a return with no linked sale stores CODVENTA as NULL.
        If codventas = 0 Then
            codventas = "Null"
        End If

        Dim cantidad, precio, nombre As String
        Dim precionetosiniva, porciniva, pordesc As String
        Dim costopromedio As String
        Dim ultimocosto As String
        Dim codigodeudaor As String, estado As Integer
        estado = 0

        If InicioValidez.Trim = "" Then
            InicioValidez = "NULL"
        End If
        If InicioValidez <> "NULL" Then InicioValidez = "'" + InicioValidez + "'"
        If Serie.Trim = "" Then
            Serie = "NULL"
        End If
        If Serie <> "NULL" Then Serie = "'" + Serie + "'"


        Try
            sql = ""
            ' @CODIGO is MAX(CODDEVOLUCION)+1 read under UPDLOCK, HOLDLOCK, which keeps the
            ' scanned range locked until the transaction ends, so a concurrent insert waits
            ' instead of taking the same maximum. The WHILE loop starts at @NUMDEVOLUCION and
            ' keeps adding 1 while a return with that number and comprobante type exists. With 15
            ' and 16 taken and 15 requested, it settles on 17. The header is stored with ESTADO 0,
            ' DETPC.ULTIMO receives @ULTIMO, and the closing SELECT yields the new code.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE VARCHAR(20), @NUMORDEN VARCHAR(20), " + _
                  "@CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODDEVOLUCION), 0) + 1 FROM DEVOLUCION WITH (UPDLOCK, HOLDLOCK)) " + _
                  "SET  @CONDICION = 10 /*SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " + CStr(codigo_empresa) + _
                  " AND D.CODSUCURSAL = " + CStr(codigo_sucursal) + " AND D.IP = @IP AND D.CODCOMPROBANTE = " + CStr(codigo_comprobante) + ") */ SET @NUMORDEN = @NUMDEVOLUCION WHILE @CONDICION = 10" + _
                  " 	BEGIN" + _
                  " 		SELECT @EXISTE=ISNULL(MAX(CODDEVOLUCION),0) FROM DEVOLUCION " + _
                  "       WHERE NUMDEVOLUCION = @NUMORDEN AND CODCOMPROBANTE = " + CStr(codigo_comprobante) +
                  " 		IF @EXISTE = 0" + _
                  " 			BEGIN" + _
                  " 				SET @NUMEROCOMPROBANTE = @NUMORDEN" + _
                  " 				SET @CONDICION=20" + _
                  " 			END" + _
                  " 		ELSE" + _
                  " 			BEGIN" + _
                  " 				SET @NUMORDEN = @NUMORDEN + 1" + _
                  " 			END" + _
                  " 		END" + _
                  " INSERT INTO DEVOLUCION(CODDEVOLUCION, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMDEVOLUCION, " + _
                  "FECHADEVOLUCION, CODVENTA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDEVOLUCION, " + _
                  "TOTALDESCUENTO, PORCENTAJEDESCUENTO, FECGRA, CODVENDEDOR, ESTADO, TIMBRADO, OBSERVACION)  " + _
                  "VALUES (@CODIGO, " + CStr(codigo_moneda) + ", " + CStr(codigo_usuario) + ", " + CStr(codigo_empresa) + _
                  ", " + CStr(codigo_sucursal) + ", " + CStr(codigo_cliente) + ", " + CStr(codigo_comprobante) + ", @NUMEROCOMPROBANTE" + _
                  ",'" + CStr(fecha_Devolucion) + "', @CODVENTA, @COTIZACION1, @COTIZACION2, " + _
                  "@TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, @TOTALDEVOLUCION, @TOTALDESCUENTO" + _
                  ", @PORCENDESCUENTO,GETDATE(), " + CStr(codvendedor) + ", " + CStr(estado) + ", @TIMBRADO, @OBSERVACION" +
                  ")UPDATE DETPC SET ULTIMO = @ULTIMO WHERE IP = @IP AND CODEMPRESA = " + CStr(codigo_empresa) +
                  " AND CODSUCURSAL = " + CStr(codigo_sucursal) + " AND CODCOMPROBANTE = " + CStr(codigo_comprobante) +
                  " SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            ' Parameters left over from a previous call would clash with the names declared in
            ' this batch, so they are cleared first.
            cmd.Parameters.Clear()
            ' If(x, "") turns a Nothing argument into an empty string, because AddWithValue cannot
            ' infer a type from Nothing. Values sent through ValorSql instead become NULL when
            ' blank.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@NUMDEVOLUCION", If(numero_Devolucion, ""))
            cmd.Parameters.AddWithValue("@TIMBRADO", ValorSql(timbrado))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@CODVENTA", ValorSql(codventas))
            cmd.Parameters.AddWithValue("@COTIZACION1", ValorSql(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", ValorSql(cotizacion2))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", ValorSql(total_exenta))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", ValorSql(total_gravada))
            cmd.Parameters.AddWithValue("@TOTALIVA", ValorSql(total_iva))
            cmd.Parameters.AddWithValue("@TOTALDEVOLUCION", ValorSql(total_Devolucion))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", ValorSql(total_descuento))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", ValorSql(porcendescuento))
            ' @ULTIMO takes numerodevolucion, not numero_Devolucion. DETPC.ULTIMO therefore
            ' records the caller's counter, even when the loop above moved the stored number
            ' forward.
            cmd.Parameters.AddWithValue("@ULTIMO", ValorSql(numerodevolucion))
            ' The reader must be closed before the detail loop runs ExecuteNonQuery on the same
            ' command.
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                codigo = CLng(dr("CODIGO"))
                dr.Close()
            End If
            ' The detail statements concatenate their values, so no parameters should remain
            ' attached.
            cmd.Parameters.Clear()
            sql = ""
            ' One batch per detail row. The loop index doubles as LINEANUMERO, which
            ' DsRecorrerDetalle later sorts by.
            For fila = 0 To detalles.Rows.Count - 1
                cantidad = CStr(detalles.Rows(fila).Item("cantidad"))
                ' Numbers arrive with "." as the thousands separator and "," as the decimal
                ' separator. Removing dots and then turning the comma into a dot gives
                ' SQL-readable text: "1.234,5" becomes "1234,5" and then "1234.5".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precio = CStr(detalles.Rows(fila).Item("precioventabruto"))
                precio = precio.Replace(".", "")
                precio = precio.Replace(",", ".")
                precionetosiniva = CStr(detalles.Rows(fila).Item("precioventaneto"))
                precionetosiniva = precionetosiniva.Replace(".", "")
                precionetosiniva = precionetosiniva.Replace(",", ".")
                nombre = CStr(detalles.Rows(fila).Item("precioventalista"))
                nombre = nombre.Replace(".", "")
                nombre = nombre.Replace(",", ".")
                costopromedio = CStr(detalles.Rows(fila).Item("costopromedio"))
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                ultimocosto = CStr(detalles.Rows(fila).Item("ultimocosto"))
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")
                porciniva = CStr(detalles.Rows(fila).Item("poriva"))
                porciniva = porciniva.Replace(".", "")
                porciniva = porciniva.Replace(",", ".")
                pordesc = CStr(detalles.Rows(fila).Item("pordesc"))
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")
                codigodeudaor = CStr(detalles.Rows(fila).Item("porcencomi"))
                codigodeudaor = codigodeudaor.Replace(".", "")
                codigodeudaor = codigodeudaor.Replace(",", ".")
                sql = ""
                ' Each row inserts a DEVOLUCIONDETALLE line, then adds the returned quantity to
                ' the branch stock. If the product has no PRODUCTOSUCURSAL row yet, one is created
                ' with CANTIDAD equal to the returned amount, STOCKINICIAL 0 and the return date
                ' as ULTIMOINVENTARIO.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
                sql = sql & "INSERT INTO DEVOLUCIONDETALLE(CODPRODUCTO, CODDEVOLUCION, CANTIDADDEVUELTA, " & _
                    "PRECIOBRUTO, PRECIONETO, COSTOPROMEDIO, " & _
                    "COSTOULTIMO, IVA, [DESC], LINEANUMERO) " & _
                    "VALUES (" & detalles.Rows(fila).Item("Codproducto") & ", " & codigo & ", " & _
                    "" & cantidad & ", " & "" & precio & ", " & "" & precionetosiniva & ", " & "" & costopromedio & ", " & _
                    "" & ultimocosto & ", " & "" & porciniva & ", " & "" & pordesc & ", " & fila & ") " & _
                    "SET @CODPRODUCTO = " & detalles.Rows(fila).Item("CodProducto") & " " & vbCrLf & _
                    "SET @CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf & _
                    "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                    "BEGIN " & _
                    "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " " & _
                    "   WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "END " & vbCrLf & _
                    "ELSE " & _
                    "BEGIN " & _
                    "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD, " & _
                    "   STOCKINICIAL,ULTIMOINVENTARIO,FECGRA) " & _
                    "   VALUES(@CODPRODUCTO,@CODSUCURSAL," & cantidad & ", 0, '" & fecha_Devolucion & "', GETDATE()) " & _
                    "END " & vbCrLf
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' The audit call receives cmd, which still carries myTrans, so its row commits or
            ' rolls back together with the return. The literal 1, 0, 0 differs from the 0, 0, 1
            ' passed by eliminar and anular.
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codigo_sucursal), codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", _
                                                                             "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, _
                                                                             codigo_empresa) & " ", numero_Devolucion & " ", _
                                                                             funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_Devolucion, Now.ToShortDateString, "", total_Devolucion, detalles.Rows.Count, 1, 0, 0, _
                                                                             codigo_usuario, codigo_empresa, cmd)

            ' The commit happens only after every detail row and the audit call have succeeded. An
            ' exception at any earlier step lands in the Catch and undoes everything.
            myTrans.Commit()
            Return codigo
        Catch sql_ex As Exception
            MsgBox(sql_ex.ToString)
            ' Rolls back to the name given at BeginTransaction, which undoes the whole
            ' transaction, including DETPC and stock updates.
            myTrans.Rollback("InsertarDevoluciones")
            Return 0
        Finally
            sqlc.Close()
            ser.Cerrar(sqlc)

        End Try
    End Function
#End Region

#Region "ELIMINAR"
    ''' <summary>
    ''' Returns True only when stock, detail, header and audit changes have all committed. On any
    ''' exception it rolls back and returns False without a message.
    ''' </summary>
    Public Function eliminar(ByVal cod_Devolucion As Long, ByVal codigo_sucursal As Long, _
                                                 ByVal detalles As DataTable, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_moneda As Long, _
                                                     ByVal codigo_comprobante As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha_devolucion As String, _
                                                     ByVal total_devolucion As String, ByVal numdevolucion As String, ByVal estado As String) As Boolean
        ser.Abrir(sqlc)
        ' This local myTrans hides the class field, so this method's transaction is never visible
        ' to other methods.
        Dim myTrans As SqlClient.SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDevolucion")
        Dim cantidad As String
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            ' Stock is subtracted only for a live return (ESTADO "0"). anular has already taken
            ' the stock back for an annulled one, and subtracting again would count it twice.
            If estado.Trim = "0" Then
                For fila = 0 To detalles.Rows.Count - 1
                    cantidad = CStr(detalles.Rows(fila).Item("cantidad"))
                    ' Same separator conversion as in insertar: "2,5" becomes "2.5".
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " " & _
                            "WHERE CODSUCURSAL = " & CStr(codigo_sucursal) & _
                            " AND CODPRODUCTO = " & detalles.Rows(fila).Item("Codproducto") & ""
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If
            
            ' Detail rows are deleted before the header, so no DEVOLUCIONDETALLE row is left
            ' pointing at a removed DEVOLUCION.
            sql = "" : sql = "DELETE FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & cod_Devolucion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "" : sql = "DELETE FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod_Devolucion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Logged on the same cmd, so the audit row shares this transaction.
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codigo_sucursal), codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", _
                                                                             "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, _
                                                                             codigo_empresa) & " ", numdevolucion, _
                                                                             funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_devolucion, Now.ToShortDateString, "", total_devolucion, detalles.Rows.Count, 0, 0, 1, _
                                                                             codigo_usuario, codigo_empresa, cmd)
            myTrans.Commit()
            Return True
        Catch sql_ex As Exception
            myTrans.Rollback("EliminarDevolucion")
            Return False
        Finally
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "PARA RECORRER CON PAGINADO DE REGISTROS"
    ''' <summary>
    ''' Lists every return code of one company, in whatever order the server returns them. The same
    ''' dtCodigo instance is cleared and refilled on each call.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CODDEVOLUCION AS CODDEVOLUCION" & _
                  " FROM DEVOLUCION" & _
                  " WHERE CODEMPRESA = " & CStr(codigo_empresa) & ""
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' SqlDataAdapter.Fill appends to the table, so the Rows.Clear above keeps repeated
            ' calls from piling up rows.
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
    ''' Returns the header of one return with branch, document type, customer, seller and currency
    ''' descriptions, plus the linked sale if any. An unknown code yields an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            ' The inner joins drop the return entirely if any of its branch, type, customer,
            ' seller or currency rows is missing. The sale and its document type are left-joined,
            ' so a return without a sale still appears with CODVENTA 0 and empty sale texts. Dates
            ' come back as dd/mm/yyyy text through CONVERT style 103.
            sql = " SELECT D.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
                  " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                  " D.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, " & _
                  " D.NUMDEVOLUCION, CONVERT(VARCHAR(10), D.FECGRA, 103) AS FECGRA, " & _
                  " CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, " & _
                  " D.CODCLIENTE, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(CL.APELLIDO)+' ' + RTRIM(CL.NOMBRE)) AS NOMBRECLIENTE, " & _
                  " D.CODVENDEDOR, RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS DESVENDEDOR, " & _
                  " D.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
                  " D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO, D.TOTALDEVOLUCION, " & _
                  " D.COTIZACION1, D.COTIZACION2, " & _
                  " ISNULL(D.CODVENTA, 0) AS CODVENTA, " & _
                  " ISNULL(T.CODCOMPROBANTE, 0) AS CODCOMPROBANTEVENTA, " & _
                  " ISNULL(RTRIM(T.NUMTIPOCOMPRO), '') AS NUMCOMPROBANTEVENTA, " & _
                  " ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTEVENTA, " & _
                  " ISNULL(RTRIM(V.NUMVENTA), '') AS NUMVENTA, " & _
                  " ISNULL((D.ESTADO), 0) AS ESTADO, " & _
                  " ISNULL((D.TIMBRADO), '') AS TIMBRADO, D.OBSERVACION " & _
                  " FROM DEVOLUCION D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                  " INNER JOIN CLIENTES CL ON D.CODCLIENTE = CL.CODCLIENTE " & _
                  " INNER JOIN VENDEDOR VN ON D.CODVENDEDOR = VN.CODVENDEDOR " & _
                  " INNER JOIN MONEDA M ON D.CODMONEDA = M.CODMONEDA " & _
                  " LEFT OUTER JOIN VENTAS V ON D.CODVENTA = V.CODVENTA " & _
                  " LEFT OUTER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " WHERE D.CODDEVOLUCION = " & CStr(codigo_de_busqueda)

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch sql_ex As Exception
            MsgBox(sql_ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the detail lines of one return in the order insertar wrote them, together with
    ''' product, VAT coefficient and the customer's CLIENTEEXENTO flag.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo_Devolucion As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        ' Inner joins to PRODUCTOS, IVA, DEVOLUCION and CLIENTES mean a line whose product has no
        ' IVA row is left out. COSTOPROMEDIO and CLIENTEEXENTO fall back to 0 when NULL.
        sql = "SELECT D.CODDEVOLUCION, D.CODPRODUCTO, D.CANTIDADDEVUELTA, " & _
              "ISNULL(D.COSTOPROMEDIO,0) AS COSTOPROMEDIO, D.PRECIOBRUTO, D.PRECIONETO, " & _
              "D.IVA, D.[DESC], D.COSTOULTIMO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, " & _
              "P.CODLINEA AS CODLINEA, I.COHEFICIENTE AS COHEFICIENTE, " & _
              " ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO" & _
              " FROM DEVOLUCIONDETALLE D INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              "INNER JOIN DEVOLUCION DD ON DD.CODDEVOLUCION = D.CODDEVOLUCION " & _
              "INNER JOIN CLIENTES CL ON DD.CODCLIENTE = CL.CODCLIENTE " & _
              "WHERE D.CODDEVOLUCION = " & CStr(codigo_Devolucion) & " ORDER BY D.LINEANUMERO "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch sql_ex As Exception
            MsgBox(sql_ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Returns description, currency, discount percentage, costs and VAT data for one product.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        ' The inner join to DESCUENTOPRODUCTO means a product with no matching CODDESCUENTO yields
        ' an empty table. COSTOPP defaults to 0.
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, " & _
              "COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, " & _
              "I.COHEFICIENTE " & _
              "FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " & _
              "WHERE CODPRODUCTO = " & CStr(codigoProducto) & " "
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

    ''' <summary>
    ''' Builds a code/number/description lookup for any table that has CODEMPRESA and ORDEN columns,
    ''' keeping only rows with ORDEN = 1. Column and table names are inserted into the query text as
    ''' given.
    ''' </summary>
    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, _
                                   ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrioridad.Rows.Clear()
        sql = ""
        sql = "SELECT " & campo_Cod & " , RTRIM(" & campo_Num & ") AS " & campo_Num & _
              " , RTRIM(" & campo_Des & ") AS  " & campo_Des & _
              "  FROM " & nombre_tabla & _
              "  WHERE CODEMPRESA = " & CStr(valor_empresa) & _
              "  AND ORDEN = 1"
        ' The Catch block is empty, so a failed query returns the table as far as it was filled,
        ' usually empty, with no message.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtPrioridad)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrioridad
    End Function

#End Region

    ''' <summary>
    ''' Maps Nothing, blank text and "null" in any case to DBNull; anything else is trimmed. " Null
    ''' " gives DBNull, and " 12 " gives "12".
    ''' </summary>
    Private Shared Function ValorSql(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor.Trim = "" OrElse valor.Trim.ToUpper = "NULL" Then
            Return DBNull.Value
        End If
        Return valor.Trim
    End Function

    Public Function drfacpag(ByVal codigo_Devolucion As Long) As SqlClient.SqlDataReader

    End Function

    ''' <summary>
    ''' Totals the quantity of one product returned against one sale, counting only live returns
    ''' (ESTADO 0).
    ''' </summary>
    Public Function cantidad_devuelta(ByVal codVenta As Long, ByVal codproducto As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        ' SUM always yields one row. When nothing matches it is NULL, CDec then throws, and the
        ' empty Catch lets the method fall through to the final Return 0.
        sql = "SELECT SUM(DD.CANTIDADDEVUELTA) AS CANTIDADDEVUELTA FROM DEVOLUCION D " & _
              "INNER JOIN DEVOLUCIONDETALLE DD ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
              "WHERE D.CODVENTA = " & CStr(codVenta) & " AND DD.CODPRODUCTO = " & _
              CStr(codproducto) & " AND D.ESTADO = 0"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    ' Returning from inside Try still runs Finally, so the reader and connection
                    ' are closed on this path too.
                    Return CDec(dr("CANTIDADDEVUELTA"))
                End While
            End If
        Catch ex As Exception
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Returns the outstanding balance of one sale, converting each open installment by the sale's
    ''' COTIZACION1. Zero balances are excluded by the WHERE clause.
    ''' </summary>
    Public Function SaldoFactura(ByVal codigo As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT SUM(FA.SALDOCUOTA * V.COTIZACION1) AS SALDOFACTURA " & _
              " FROM FACTURACOBRAR FA INNER JOIN VENTAS V ON FA.CODVENTA = V.CODVENTA " & _
              " WHERE FA.SALDOCUOTA <> 0 " & _
              " AND FA.CODVENTA = " & CStr(codigo)
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' If no installment is open, SUM is NULL and CDec throws. The Catch then returns 0.
            dr = cmd.ExecuteReader
            While dr.Read
                Return CDec(dr("SALDOFACTURA"))
            End While
        Catch ex As Exception
            Return 0
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Sums a customer's promissory-note balances and open invoice installments due on or before
    ''' hastaFecha, both converted by their COTIZACION1.
    ''' </summary>
    Public Function SaldoCliente(ByVal codCliente As Long, ByVal hastaFecha As String) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        ' Each subtotal is wrapped in ISNULL(..., 0), so a customer with only notes, only
        ' invoices, or neither still gets a number. For example, 300 in notes plus nothing in
        ' invoices gives 300.
        sql = " SELECT ISNULL((SELECT SUM(P.SALDOPAGARE * P.COTIZACION1) AS SALDOPAGARE " & _
              " FROM PAGARE P " & _
              " WHERE P.CODCLIENTE = " & CStr(codCliente) & _
              " AND P.FECHAVCTO <= @HASTAFECHA), 0) " & _
              " +  ISNULL((SELECT SUM(FC.SALDOCUOTA * V.COTIZACION1) AS SALDOFACTURA " & _
              " FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA " & _
              " WHERE SALDOCUOTA > 0 " & _
              " AND V.CODCLIENTE = " & CStr(codCliente) & _
              " AND FC.FECHAVCTO <= @HASTAFECHA), 0) " & _
              " AS SALDOCLIENTE "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' hastaFecha is sent as text and compared with FECHAVCTO, so it must be a string the
            ' server can convert to a date.
            cmd.Parameters.AddWithValue("@HASTAFECHA", If(hastaFecha, ""))
            dr = cmd.ExecuteReader
            While dr.Read
                Return CDec(dr("SALDOCLIENTE"))
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return 0
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

#Region "ANULAR"
    ''' <summary>
    ''' Annuls a return by undoing its collection (restoring installment balances and deleting the
    ''' credit note, affected-invoice and collection rows), taking its stock back, and setting
    ''' ESTADO to 1. All of this happens in one transaction. Returns True only after the commit.
    ''' </summary>
    Public Function anular(ByVal cod_Devolucion As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal codcomprobante As Long, _
                          ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                          ByVal fecha As String, ByVal importes As String, ByVal codusuario As Long) As Boolean
        Dim cantidad As String
        ser.Abrir(sqlc)
        Dim myTrans As SqlClient.SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularTransferencia")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim totalSaldoPagaresDebitoNC, resta As Decimal
        Try
            'DEBITAR COBRANZA
            Dim CodCobranza As Long = funcion.Maximo("CODCOBRANZA", "COBRANZAS WHERE CODCOMPROBANTE = " & CStr(codcomprobante) & " AND NUMCOMPROBANTE = '" & If(numero, "").Replace("'", "''") & "' ")

            ' CodCobranza is the value funcion.Maximo yields for the collection that carries this
            ' return's comprobante type and number. It is 0 or less when none exists, and then the
            ' whole collection reversal is skipped. The number has its quotes doubled because it
            ' is placed inside a SQL string literal.
            If CodCobranza > 0 Then
                Dim codVenta As Long = funcion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODDEVOLUCION", cod_Devolucion, codempresa)
                Dim modalidadPago As Long = funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", codVenta, codempresa)
                ' Installment balances are restored only when the sale's MODALIDADPAGO is 1. The
                ' collection rows are deleted below in either case.
                If modalidadPago = 1 Then
                    ' importes arrives as text and is converted implicitly to Decimal. It is the
                    ' amount to spread back over the installments.
                    resta = importes
                    Dim drpagare As SqlClient.SqlDataReader = ZalroRex.Debitos_AnularDevolucion(codVenta, codempresa, CodCobranza)
                    Dim saldoPagare As Decimal
                    ' Walks the installments until the amount is used up. Say importes is 150 and
                    ' two installments of 100 each come back. The first gets SALDOCUOTA set to 100
                    ' and leaves 50. The second gets SALDOCUOTA + 50, and the loop stops with
                    ' resta at 0.
                    While drpagare.Read And resta > 0
                        saldoPagare = drpagare("IMPORTECUOTA")
                        sql = ""
                        ' When the remainder covers the whole installment, the balance is set to
                        ' the full IMPORTECUOTA rather than added to, so that installment becomes
                        ' entirely unpaid again.
                        If resta >= saldoPagare Then
                            totalSaldoPagaresDebitoNC = saldoPagare
                            resta = resta - saldoPagare
                            ' Decimal.ToString follows the current culture. Replacing "," with "."
                            ' gives the decimal point SQL expects: 50,5 becomes 50.5.
                            sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = " & totalSaldoPagaresDebitoNC.ToString.Replace(",", ".") & " " & _
                            "WHERE CODNUMEROCUOTA = " & drpagare.Item("CODNUMEROCUOTA") & " AND " & _
                            "CODVENTA = " & codVenta & " AND CODEMPRESA = " & codempresa
                        Else
                            totalSaldoPagaresDebitoNC = resta
                            resta = 0
                            sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA + " & totalSaldoPagaresDebitoNC.ToString.Replace(",", ".") & " " & _
                            "WHERE CODNUMEROCUOTA = " & drpagare.Item("CODNUMEROCUOTA") & " AND " & _
                            "CODVENTA = " & codVenta & " AND CODEMPRESA = " & codempresa

                        End If
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End While
                    drpagare.Close()
                End If
                ' The collection's NOTACREDITO rows, the FACTURAAFECTADA rows linking it to this
                ' sale, and the COBRANZAS row itself are removed in one batch.
                sql = ""
                sql = "DELETE FROM NOTACREDITO WHERE CODCOBRANZA = " & CStr(CodCobranza) & " " & vbCrLf
                sql = sql & "DELETE FROM FACTURAAFECTADA WHERE CODCOBRANZA = " & CStr(CodCobranza) & " AND CODVENTA = " & CStr(codVenta) & " AND CODEMPRESA = " & CStr(codempresa) & " " & vbCrLf
                sql = sql & "DELETE FROM COBRANZAS WHERE CODCOBRANZA = " & CStr(CodCobranza) & " AND CODEMPRESA = " & CStr(codempresa)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
         
            sql = ""
            ' Stock is taken back line by line. The subquery limits the update to products whose
            ' ACTUALIZARSTOCK is 1; other products keep their branch quantity.
            For fila = 0 To detalles.Rows.Count - 1
                cantidad = CStr(detalles.Rows(fila).Item("cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " " & _
                            "WHERE CODSUCURSAL = " & CStr(codigo_sucursal) & _
                            " AND CODPRODUCTO = " & detalles.Rows(fila).Item("Codproducto") & "" & _
                            "AND isnull((SELECT ACTUALIZARSTOCK FROM PRODUCTOS WHERE CODPRODUCTO = " & detalles.Rows(fila).Item("Codproducto") & " ),0) = 1 " & vbCrLf
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            sql = ""
            ' ESTADO 1 removes the return from cantidad_devuelta's totals and stops eliminar from
            ' subtracting stock a second time.
            sql = "UPDATE DEVOLUCION SET ESTADO = 1 WHERE CODDEVOLUCION = " & CStr(cod_Devolucion) & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit call runs on cmd inside this transaction. The comprobante description and
            ' the movement text are tagged as an annulment of this number.
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codigo_sucursal), codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", _
                                                                             "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, _
                                                                             codempresa) & " ANULACIÓN DE DEVOLUCIÓN. ", numero, _
                                                                             funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, _
                                                                             "ANULACIÓN DE DEVOLUCIÓN DEL NÚMERO : " + numero, importes, detalles.Rows.Count, 0, 0, 1, _
                                                                             codusuario, codempresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If Rollback itself throws, for example because the connection is already gone, the
            ' error is swallowed and the result is still False.
            Try
                myTrans.Rollback("AnularTransferencia")
            Catch exRoll As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "PARA RECORRER CON PAGINADO DE REGISTROS DEVOLUCION ANULADOS"
    ''' <summary>
    ''' Returns one row per detail line of a return, combining header, customer, currency, branch,
    ''' type and seller data with that line's product and quantity. The sale's number and document
    ''' type come from correlated subqueries.
    ''' </summary>
    Public Function DsRecorrerDescripcionA(ByVal codigo_de_busqueda As Long) As DataTable
        ' This shares dtDescripcion with DsRecorrerDescripcion. Fill adds any missing columns to
        ' the existing table, so after both methods have run, the table carries the union of their
        ' columns, with the unused ones left empty.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            ' The comma joins behave as inner joins, so a return with no detail lines or a missing
            ' lookup row yields no rows. Sale data falls back to '' through ISNULL.
            sql = "SELECT D.CODDEVOLUCION, D.CODCLIENTE, D.CODMONEDA, D.CODCOMPROBANTE, D.CODSUCURSAL, CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, " & _
                  "DD.CODPRODUCTO AS CODPRODUCTO, D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO, D.TOTALDEVOLUCION, D.COTIZACION1, D.COTIZACION2, D.NUMDEVOLUCION, " & _
                  "CONVERT(VARCHAR(10), D.FECGRA, 103) AS FECGRA, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) AS NOMBRECLIENTE, " & _
                  "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                  "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, ISNULL(D.CODVENTA,0) AS CODVENTA, D.ESTADO, D.CODVENDEDOR, " & _
                  "RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, DD.CANTIDADDEVUELTA AS CANTIDAD, ISNULL(RTRIM(CAST((SELECT RTRIM(V.NUMVENTA) AS NUMVENTA FROM VENTAS V " & _
                  "WHERE V.CODVENTA = D.CODVENTA) AS VARCHAR(40))),'') AS NUMVENTA, " & _
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(T.CODCOMPROBANTE) AS CODCOMPROBANTEVENTA FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = D.CODVENTA AND V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS CODCOMPROBANTEVENTA, " & _
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTEVENTA FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = D.CODVENTA AND V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS NUMCOMPROBANTEVENTA, " & _
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTEVENTA FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = D.CODVENTA AND V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS DESCOMPROBANTEVENTA " & _
                  "FROM DEVOLUCION D, CLIENTES CL, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VN, DEVOLUCIONDETALLE DD WHERE D.CODDEVOLUCION = " & CStr(codigo_de_busqueda) & " " & _
                  "AND D.CODCLIENTE = CL.CODCLIENTE  AND D.CODMONEDA = M.CODMONEDA AND D.CODCOMPROBANTE = TC.CODCOMPROBANTE AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                  "AND D.CODVENDEDOR = VN.CODVENDEDOR AND D.CODDEVOLUCION = DD.CODDEVOLUCION "
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
#End Region

#Region "DOCUMENTO ELECTRÓNICO"
    ''' <summary>
    ''' Builds a DataSet with a CABECERA table from the credit-note header view and a DETALLE table
    ''' from the detail view, both filtered by the return code. Returns Nothing if either read
    ''' fails.
    ''' </summary>
    Public Function DsDocumentoElectronicoDevolucion(ByVal codDevolucion As Long) As DataSet
        Dim ds As New DataSet
        ' The tables are created per call, not taken from the cached fields, so each returned
        ' DataSet is independent.
        Dim dt1 As New DataTable("CABECERA")
        Dim dt2 As New DataTable("DETALLE")
        ser.Abrir(sqlc)
        sql = ""
        sql = "/*NOTA DE CREDITO CABECERA*/" & vbCrLf &
                "SELECT * FROM [VISTA_CABECERA_NOTADECREDITO_DE] " & vbCrLf &
                "WHERE CODDEVOLUCION = " & CStr(codDevolucion)
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt1)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        Finally
            ser.Cerrar(sqlc)
        End Try
        sql = ""
        ' No ser.Abrir precedes this second query. SqlDataAdapter.Fill opens the connection itself
        ' when it finds it closed.
        sql = "/*NOTA DE CREDITO DETALLE*/" & vbCrLf &
              "SELECT * FROM [VISTA_DETALLE_NOTADECREDITO_DE] " & vbCrLf &
              "WHERE CODDEVOLUCION =  " & CStr(codDevolucion)
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt2)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' The tables are added only after both reads succeed, and callers can find them by the
        ' names CABECERA and DETALLE.
        ds.Tables.Add(dt1)
        ds.Tables.Add(dt2)
        Return ds
    End Function

    ''' <summary>
    ''' Stores the electronic-document results (CDC, operation id, signed XML, status and KUDE) on
    ''' one return. It runs without a transaction, and a failure is visible only through the message
    ''' box, since nothing is returned.
    ''' </summary>
    Public Sub guardarDatosFacElectronica(ByVal codDevolucion As Long, ByVal cdc As String, ByVal id_operacion As Long, ByVal deGenerado As String, ByVal estado As String, ByVal kuDE As String)
        ' This replaces the shared ser, sqlc and cmd fields with new instances opened from
        ' ser.Conect, and later calls on this object use those objects.
        ser = New BD.ABD()
        sqlc = New SqlClient.SqlConnection(ser.Conect)
        sqlc.Open()
        sql = ""
        sql = "UPDATE DEVOLUCION SET CDC = @CDC, " & vbCrLf &
              "ID_OPERACION = " & id_operacion & ", XML_FIRMADO = @XML_FIRMADO, " & vbCrLf &
              "ESTADOSET = @ESTADOSET, KUDE = @KUDE " & vbCrLf &
              "WHERE CODDEVOLUCION =" & CStr(codDevolucion)
        Try
            cmd = New SqlClient.SqlCommand(sql, sqlc)
            cmd.Parameters.AddWithValue("@CDC", If(cdc, ""))
            cmd.Parameters.AddWithValue("@XML_FIRMADO", If(deGenerado, ""))
            cmd.Parameters.AddWithValue("@ESTADOSET", If(estado, ""))
            ' Only KUDE passes through ValorSql, so a blank value is stored as NULL. CDC, XML and
            ' status store an empty string instead.
            cmd.Parameters.AddWithValue("@KUDE", ValorSql(kuDE))
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error:" & vbCrLf & ex.Message)
        Finally
            sqlc.Close()
            cmd.Dispose()
        End Try
    End Sub

#End Region

#Region "INUTILIZACION"
    ''' <summary>
    ''' Records a voided range of document numbers with its SET response fields, plus an audit row,
    ''' in one transaction. Returns True after commit, and False after a message and rollback on
    ''' error.
    ''' </summary>
    Public Function inutilizar(ByVal codSucursal As String, ByVal nroTimbrado As Integer, ByVal puntoExpedicion As String, ByVal desdeRango As String,
                               ByVal hastaRango As String, ByVal serie As String, ByVal motivo As String, ByVal tipoComprobante As Integer,
                               ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal fechaProcesoSet As String, ByVal estadoSet As String,
                               ByVal mensajeSet As String, ByVal establecimiento As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarInutilizacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new code is MAX(CODINUTILIZACION)+1. CODEVENTO is written as the fixed value 2,
            ' which DatosInutilizacion reads back as IDEVENTO. The timbrado number is embedded as
            ' a quoted string, and FECHAPROCESOSET is cast to DATETIME on the server.
            sql = "DECLARE @CODIGO AS NUMERIC(9) " & vbCrLf &
                    "SET @CODIGO = (SELECT ISNULL(MAX(CODINUTILIZACION), 0) + 1 FROM INUTILIZACIONCOMPROBANTE) " &
                    "INSERT INTO INUTILIZACIONCOMPROBANTE(CODINUTILIZACION, CODEMPRESA, CODUSUARIO, CODSUCURSAL, NUMEROTIMBRADO, PUNTOEXPEDICION, " & vbCrLf &
                    "INICIORANGO, FINRANGO, SERIE, MOTIVO, CODTIPODOCUMENTO, CODEVENTO, FECGRA, FECHAPROCESOSET, ESTADOSET, MENSAJESET, NUMESTABLECIMIENTO) " & vbCrLf &
                    "VALUES(@CODIGO, " & CStr(codEmpresa) & ", " & CStr(codUsuario) & ", @CODSUCURSAL, '" & CStr(nroTimbrado) & "', " & vbCrLf &
                    "@PUNTOEXPEDICION, @INICIORANGO, @FINRANGO, @SERIE, @MOTIVO, " & vbCrLf &
                    CStr(tipoComprobante) & ", " & CStr(2) & ", GETDATE(), " &
                    "CAST(@FECHAPROCESOSET AS DATETIME), " &
                    "@ESTADOSET, @MENSAJESET, @NUMESTABLECIMIENTO)"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A blank branch code becomes NULL through ValorSql, while the other text fields store
            ' an empty string when Nothing.
            cmd.Parameters.AddWithValue("@CODSUCURSAL", ValorSql(codSucursal))
            cmd.Parameters.AddWithValue("@PUNTOEXPEDICION", If(puntoExpedicion, ""))
            cmd.Parameters.AddWithValue("@INICIORANGO", If(desdeRango, ""))
            cmd.Parameters.AddWithValue("@FINRANGO", If(hastaRango, ""))
            cmd.Parameters.AddWithValue("@SERIE", If(serie, ""))
            cmd.Parameters.AddWithValue("@MOTIVO", If(motivo, ""))
            cmd.Parameters.AddWithValue("@FECHAPROCESOSET", If(fechaProcesoSet, ""))
            cmd.Parameters.AddWithValue("@ESTADOSET", If(estadoSet, ""))
            cmd.Parameters.AddWithValue("@MENSAJESET", If(mensajeSet, ""))
            cmd.Parameters.AddWithValue("@NUMESTABLECIMIENTO", If(establecimiento, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The branch and document-type descriptions are looked up after the insert, only to
            ' build the audit text.
            Dim sucursal As String = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim comprobante As String = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                                                                    CStr(tipoComprobante), codEmpresa)
            Dim detalle As String = "Sucursal = " & sucursal & " Punto Expedición = " & puntoExpedicion & " NroTimbrado = " & CStr(nroTimbrado) &
                " Comprobante = " & comprobante
            Dim resumen As String = "Rango del " & desdeRango & " hasta " & hastaRango & " Serie = " & serie &
                " Motivo = " & motivo & " Estado = " & estadoSet
            ' InsertarTabla receives cmd, so the audit row joins the open transaction and commits
            ' with the inutilization.
            auditoria.InsertarTabla("InutilizacionComprobante", detalle, resumen, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox("Atencion (InsertarInutilizacion)" & ex.ToString)
            ' A failed rollback is swallowed, and the result is False either way.
            Try
                myTrans.Rollback("InsertarInutilizacion")
            Catch exRoll As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the single row needed to report a voided range, or Nothing when the code is unknown,
    ''' the joins find nothing, or the query fails. Callers must check for Nothing.
    ''' </summary>
    Public Function DatosInutilizacion(ByVal codInutilizacion As Integer) As DataRow
        ' This local dt hides the class field, so each call gets a fresh table.
        Dim dt As New DataTable
        ' It uses a new ABD and connection rather than ser.Abrir, and overwrites the shared ser,
        ' sqlc and cmd fields.
        ser = New BD.ABD()
        sqlc = New SqlClient.SqlConnection(ser.Conect)
        sqlc.Open()
        sql = ""
        ' NUMESTABLECIMIENTO is read from SUCURSAL through the join, not from the column
        ' inutilizar stored. The inner joins drop the row when the branch or document type is
        ' missing. Every field has an ISNULL fallback of '' or 0.
        sql = "SELECT ISNULL(S.NUMESTABLECIMIENTO, '') AS NUMESTABLECIMIENTO, ISNULL(IC.NUMEROTIMBRADO,0) AS TIMBRADO, " & vbCrLf &
              "   ISNULL(IC.PUNTOEXPEDICION, '') AS PUNTOEXPEDICION, ISNULL( IC.INICIORANGO, '') AS INICIORANGO, " & vbCrLf &
              "   ISNULL(IC.FINRANGO , '') AS FINRANGO, ISNULL(IC.MOTIVO , '') AS MOTIVO, " & vbCrLf &
              "   ISNULL(TC.CODCOMPROBANTESET, 0) AS COMPROBANTESET,  ISNULL(IC.CODEVENTO, 0) AS IDEVENTO " & vbCrLf &
              "FROM INUTILIZACIONCOMPROBANTE IC " & vbCrLf &
              "   JOIN SUCURSAL S ON IC.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
              "   JOIN TIPOCOMPROBANTE TC ON IC.CODTIPODOCUMENTO = TC.CODCOMPROBANTE " & vbCrLf &
              "WHERE CODINUTILIZACION = " & codInutilizacion
        Try
            cmd = New SqlClient.SqlCommand(sql, sqlc)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox("Atención (DatosInutilizacion):" & vbCrLf &
                   ex.Message)
            Return Nothing
        Finally
            sqlc.Close()
            cmd.Dispose()
        End Try
        ' Only the first row is returned, since CODINUTILIZACION picks a single record.
        If dt.Rows.Count = 0 Then Return Nothing
        Return dt.Rows(0)
    End Function
#End Region

End Class
