' Creates, changes, deletes and reads purchase orders, each an ORDENCOMPRA header with
' ORDENCOMPRADETALLE lines, in SQL Server. insertar, Modificar and Eliminar each open the
' connection through the BD helper and start a named ReadCommitted transaction. They then run
' their statements and an audit entry on the same command, and commit. On error they show a
' message box, roll back and return 0 or False, and Finally closes the connection either way. The
' read methods fill reusable DataTable fields, and every method shares sqlc, cmd, sql and da, so
' calls on one instance must not overlap.
#Region "Imports"
Imports System.Data.SqlClient
#End Region
Public Class OrdenCompra
#Region "Variables"
    ReadOnly funcion As New Funcion.Funcion
    ReadOnly auditoria As New SentAuditoria.Auditoria
    ReadOnly ser As New BD.ABD
    ''' <summary>
    ''' One connection and one command serve every method; each method points cmd.Connection at sqlc
    ''' again, and the write methods also attach the current transaction.
    ''' </summary>
    Dim sqlc As New SqlConnection
    ReadOnly cmd As New SqlCommand
    ''' <summary>
    ''' Assigned anew by each write method; the rollback passes the same name that was given to
    ''' BeginTransaction.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' These tables are returned to callers as-is; each read method clears its table's rows before
    ''' refilling, so a reference returned earlier then shows the newest result.
    ''' </summary>
    ReadOnly dtCodigo As New DataTable("CODIGO")
    ReadOnly dtDescripcion As New DataTable("DESCRIPCION")
    ReadOnly dtProducto As New DataTable("PRODUCTO")
    ReadOnly dtDetalle As New DataTable("DETALLE")
#End Region

#Region "Metodos"
    ''' <summary>
    ''' Returns the new CODORDENCOMPRA, or 0 when the work is rolled back. codSucursalPertenece only
    ''' selects the DETPC counter row, while codSucursal is the branch stored on the order; the
    ''' order number is assigned by the batch, not passed in.
    ''' </summary>
    Public Function insertar(ByVal codSucursalPertenece As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codProveedor As Long, ByVal estado As Integer, ByVal codTransporte As Long, ByVal codComprobante As Integer, ByVal numOrdenCompra As String, ByVal fechaOrden As String, ByVal plazo As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal ip As String, ByVal importe As String) As Long
        Dim intCodOrdenCom As Long, strNumOrdenCompra As String
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' One batch computes the new key as MAX+1 under UPDLOCK, HOLDLOCK, so a concurrent
            ' insert waits until this transaction ends. It then starts from DETPC.ULTIMO+1 and
            ' skips numbers already used for this comprobante type. Example: ULTIMO 41, with
            ' orders 42 and 43 already present, stores 44 and writes 44 back to DETPC. @EXISTE
            ' becomes 0 through ISNULL when no order has the number. The final SELECT returns the
            ' key and the number.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " _
                & "SET @CODIGO = (SELECT ISNULL(MAX(CODORDENCOMPRA), 0) + 1 FROM ORDENCOMPRA WITH (UPDLOCK, HOLDLOCK)) " _
                & "SET  @CONDICION = 10 " _
                & "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & codSucursalPertenece & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codComprobante & ") " _
                & "WHILE @CONDICION = 10 " _
                & "	BEGIN " _
                & "		SELECT @EXISTE=ISNULL(MAX(CODORDENCOMPRA),0) FROM ORDENCOMPRA" _
                & "        WHERE NUMORDENCOMPRA = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " " _
                & "		IF @EXISTE = 0 " _
                & "			BEGIN " _
                & "				SET @NUMEROCOMPROBANTE = @NUMORDEN " _
                & "				SET @CONDICION=20 " _
                & "			END " _
                & "		ELSE " _
                & "			BEGIN " _
                & "				SET @NUMORDEN=@NUMORDEN + 1 " _
                & "			END " _
                & "		END " _
                & "INSERT INTO ORDENCOMPRA(CODORDENCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, NUMORDENCOMPRA, FECHAORDEN, PLAZOENTREGA, CODTRANSPORTE, COTIZACION1, COTIZACION2, ESTADO, FECGRA) " _
                & "VALUES(@CODIGO, " & codMoneda & ", " & codUsuario & ", " _
                & codEmpresa & ", " & codSucursal & ", " _
                & codProveedor & ", " & codComprobante & ", @NUMEROCOMPROBANTE, @FECHAORDEN, @PLAZO, " _
                & codTransporte & ", @COTIZACION1, @COTIZACION2, " & estado & ", getdate()) " _
                & "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & " " _
                & vbCrLf & "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing argument becomes an empty string, so every named parameter is sent with a
            ' value.
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.Parameters.AddWithValue("@FECHAORDEN", If(fechaOrden, ""))
            cmd.Parameters.AddWithValue("@PLAZO", If(plazo, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            ' Reads the single row produced by the batch's closing SELECT; the reader must be
            ' closed before cmd runs the detail inserts on the same connection.
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                intCodOrdenCom = CLng(dr("CODIGO"))
                strNumOrdenCompra = CStr(dr("NUMERO"))
                dr.Close()
            End If
            Dim strCantidad As String, strCosto As String, strPorIva As String
            ' Each row of detalles becomes one detail line, and LINEANUMERO is its zero-based
            ' index, so the third row gets 2; DsRecorrerDetalle sorts by this value.
            For i = 0 To detalles.Rows.Count - 1
                strCantidad = detalles.Rows(i)("Cantidad")
                ' The thousands dots are removed before the decimal comma becomes a dot, so
                ' "1.234,56" turns into "1234.56". With the two Replace calls swapped, the result
                ' would be "123456".
                strCantidad = strCantidad.Replace(".", "")
                strCantidad = strCantidad.Replace(",", ".")
                strCosto = detalles.Rows(i)("Costo")
                strCosto = strCosto.Replace(".", "")
                strCosto = strCosto.Replace(",", ".")
                strPorIva = detalles.Rows(i)("Poriva")
                strPorIva = strPorIva.Replace(".", "")
                strPorIva = strPorIva.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO ORDENCOMPRADETALLE(CODPRODUCTO, CODORDENCOMPRA, CODMONEDAPRODUCTO, CANTIDAD, COSTO, PORCENTAJEIVA, LINEANUMERO) " _
                    & "VALUES (@CODPRODUCTO, " & intCodOrdenCom & ", @CODMONEDA, @CANTIDAD, @COSTO, @PORIVA, " & i & ")"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' Product and currency codes are passed as the raw cell values, while the three
                ' numeric columns go in as converted strings.
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalles.Rows(i)("Codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDAD", strCantidad)
                cmd.Parameters.AddWithValue("@COSTO", strCosto)
                cmd.Parameters.AddWithValue("@PORIVA", strPorIva)
                cmd.ExecuteNonQuery()
            Next
            ' Drops the last detail parameters so they don't stay on the shared command that the
            ' audit call receives.
            cmd.Parameters.Clear()
            ' The audit call gets the open command, which still carries this transaction. The
            ' three integer arguments before codUsuario are 1,0,0 here, 0,1,0 in Modificar and
            ' 0,0,1 in Eliminar. The description arguments come from lookups by branch,
            ' comprobante and currency code.
            auditoria.InsertarMovimiento("Orden de Compra", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), CStr(codEmpresa)), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), CStr(codEmpresa)) & "  ", strNumOrdenCompra, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), CStr(codEmpresa)), cotizacion1, cotizacion2, fechaOrden, Now.ToShortDateString(), "", importe, CStr(detalles.Rows.Count), 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' Committing only after the audit step keeps the header, the detail lines and the
            ' DETPC counter update in one unit.
            myTrans.Commit()
            Return intCodOrdenCom
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            Try
                ' The rollback undoes the header, the detail lines and the counter together, so a
                ' failed insert leaves DETPC.ULTIMO unchanged.
                myTrans.Rollback("InsertarOrden")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message, MsgBoxStyle.OkOnly)
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one order and records an audit entry. Returns True on commit, or False after a
    ''' rollback. numero, fechaorden, the cotizaciones, detalles and importe are used only for the
    ''' audit entry; detalles contributes just its row count.
    ''' </summary>
    Public Function Eliminar(ByVal cod_orden As Long, ByVal codempresa As Long, ByVal codusuario As Long, ByVal codsucursal As Long, ByVal codmoneda As Long, ByVal numero As String, ByVal fechaorden As String, ByVal codcomprobante As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal importe As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Detail lines are removed first, so no line is left pointing at a header that no
            ' longer exists during the transaction.
            sql = "DELETE FROM ORDENCOMPRADETALLE WHERE CODORDENCOMPRA = " & cod_orden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM ORDENCOMPRA WHERE CODORDENCOMPRA = " & cod_orden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Uses flags 0,0,1 and the same argument layout as the insert audit, which identifies
            ' this entry as a deletion.
            auditoria.InsertarMovimiento("Orden de Compra", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codsucursal), CStr(codempresa)), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codcomprobante), CStr(codempresa)) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codmoneda), CStr(codempresa)), cotizacion1, cotizacion2, fechaorden, Now.ToShortDateString(), "", importe, CStr(detalles.Rows.Count), 0, 0, 1, codusuario, codempresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            Try
                myTrans.Rollback("EliminarOrden")
            Catch ex2 As Exception
                MsgBox("Error" & vbCrLf & ex2.Message, MsgBoxStyle.OkOnly)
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
    ''' Rewrites an existing order's header fields and replaces all its detail lines. Returns True
    ''' on commit, or False after a rollback. Branch, comprobante and order number are not updated;
    ''' numero_orden and codigo_sucursal reach only the audit entry.
    ''' </summary>
    Public Function Modificar(ByVal cod_orden As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Long, ByVal numero_orden As String, ByVal fecha_orden As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codTransporte As Long, ByVal estado As Integer, ByVal plazo As String, ByVal detalles As DataTable, ByVal importe As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The header keeps its key and NUMORDENCOMPRA, and FECGRA is reset to the server time
            ' on every modification.
            sql = "UPDATE ORDENCOMPRA SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODPROVEEDOR = " & codigo_proveedor & ", CODTRANSPORTE = @CODTRANSPORTE, FECHAORDEN = @FECHAORDEN, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, ESTADO = " & estado & ", PLAZOENTREGA = @PLAZO, FECGRA = GETDATE() WHERE CODORDENCOMPRA = " & cod_orden & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAORDEN", If(fecha_orden, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@PLAZO", If(plazo, ""))
            cmd.Parameters.AddWithValue("@CODTRANSPORTE", codTransporte)
            cmd.ExecuteNonQuery()
            sql = ""
            ' All existing lines are deleted and rebuilt from detalles, so lines missing from the
            ' table disappear and LINEANUMERO is renumbered from 0.
            sql = "DELETE FROM ORDENCOMPRADETALLE WHERE CODORDENCOMPRA = " & cod_orden & ""
            cmd.CommandText = sql
            ' The UPDATE's parameters are cleared before the DELETE runs, because the delete
            ' statement has no placeholders.
            cmd.Parameters.Clear()
            cmd.ExecuteNonQuery()
            Dim strCosto As String, strCantidad As String, strPorIva As String
            ' Same conversion as insertar, so "12,5" is stored as "12.5". The existing cod_orden
            ' is used as the foreign key.
            For i = 0 To detalles.Rows.Count - 1
                strCantidad = detalles.Rows(i)("Cantidad")
                strCantidad = strCantidad.Replace(".", "")
                strCantidad = strCantidad.Replace(",", ".")
                strCosto = detalles.Rows(i)("Costo")
                strCosto = strCosto.Replace(".", "")
                strCosto = strCosto.Replace(",", ".")
                strPorIva = detalles.Rows(i)("Poriva")
                strPorIva = strPorIva.Replace(".", "")
                strPorIva = strPorIva.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO ORDENCOMPRADETALLE(CODPRODUCTO, CODORDENCOMPRA, CODMONEDAPRODUCTO, CANTIDAD, COSTO, PORCENTAJEIVA,LINEANUMERO) " _
                    & "VALUES (@CODPRODUCTO, " & cod_orden & ", @CODMONEDA, @CANTIDAD, @COSTO, @PORIVA, " & i & ")"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalles.Rows(i)("Codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDAD", strCantidad)
                cmd.Parameters.AddWithValue("@COSTO", strCosto)
                cmd.Parameters.AddWithValue("@PORIVA", strPorIva)
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            ' Flags 0,1,0 mark this audit entry as a modification. The detail count is the new
            ' number of lines.
            auditoria.InsertarMovimiento("Orden de Compra", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codigo_sucursal), CStr(codigo_empresa)), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigo_comprobante), CStr(codigo_empresa)) & "  ", numero_orden, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codigo_moneda), CStr(codigo_empresa)), cotizacion1, cotizacion2, fecha_orden, Now.ToShortDateString(), "", importe, CStr(detalles.Rows.Count), 0, 1, 0, codigo_usuario, codigo_empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            Try
                myTrans.Rollback("ModificarOrden")
            Catch ex2 As Exception
                MsgBox("Error" & vbCrLf & ex2.Message, MsgBoxStyle.OkOnly)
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
    ''' Lists the codes of every order of one company in no defined order. Each call replaces the
    ''' rows of the shared dtCodigo table.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODORDENCOMPRA FROM ORDENCOMPRA O WHERE O.CODEMPRESA = " & codigo_empresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads one order's header together with provider, currency, transport, branch and comprobante
    ''' descriptions into dtDescripcion. With no match the table comes back with no rows.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The comma joins in the WHERE clause act as inner joins, so the order is omitted if any
        ' referenced provider, currency, transport, branch or comprobante row is missing. Style
        ' 103 formats the dates as dd/mm/yyyy, and DESPROVEEDOR is APELLIDO and NOMBRE joined by a
        ' space.
        sql = "SELECT O.CODORDENCOMPRA, O.CODPROVEEDOR, O.CODMONEDA, O.CODCOMPROBANTE, O.CODSUCURSAL, CONVERT(VARCHAR(10), O.FECHAORDEN, 103) AS FECHAORDEN, O.COTIZACION1, O.COTIZACION2, O.NUMORDENCOMPRA, O.CODTRANSPORTE, RTRIM(O.PLAZOENTREGA) AS PLAZO, RTRIM(T.NUMTRANSPORTE) AS NUMTRANSPORTE, RTRIM(T.DESTRANSPORTE) AS DESTRANSPORTE, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, (RTRIM(P.APELLIDO)+' ' + RTRIM(P.NOMBRE)) AS DESPROVEEDOR, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, O.ESTADO, CONVERT(VARCHAR(10), O.FECHAAUTORI, 103) AS FECHAAUTORIZACION " _
            & "FROM ORDENCOMPRA O, PROVEEDOR P, MONEDA M, TIPOTRANSPORTE T, SUCURSAL S, TIPOCOMPROBANTE TC " _
            & "WHERE O.CODPROVEEDOR = P.CODPROVEEDOR AND O.CODMONEDA = M.CODMONEDA AND O.CODTRANSPORTE = T.CODTRANSPORTE AND O.CODSUCURSAL = S.CODSUCURSAL AND O.CODCOMPROBANTE = TC.CODCOMPROBANTE AND O.CODORDENCOMPRA = " & codigo_de_busqueda & ""
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns one order's lines with product data, ordered by LINEANUMERO so they come back in the
    ''' order they were written.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo_orden As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        ' Only lines whose product exists in PRODUCTOS appear, because of the inner join.
        ' DESPRODUCTO falls back to an empty string when it is null.
        sql = "SELECT OD.CODORDENCOMPRA, OD.LINEANUMERO, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, OD.PORCENTAJEIVA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.ULTIMOCOSTO " _
            & "FROM ORDENCOMPRADETALLE OD, PRODUCTOS P " _
            & "WHERE OD.CODPRODUCTO = P.CODPRODUCTO AND OD.CODORDENCOMPRA = " & codigo_orden & " ORDER BY LINEANUMERO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Loads the description, currency, costs and VAT percentage of one product into dtProducto.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        ' The inner join on IVA means a product without a matching CODIVA returns no row. A null
        ' COSTOPP is reported as 0.
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE CODPRODUCTO = " & codigoProducto & " "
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
#End Region
End Class
