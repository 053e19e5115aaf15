''' <summary>
''' Records, reverses and reads production intake documents for derived products, keeping the
''' header, its detail lines, product costs and per-branch stock in step. Every method uses one
''' connection and one command object held in fields. Each method opens the connection through
''' ser.Abrir and closes it through ser.Cerrar in its own Finally block, so calls on the same
''' instance must not overlap. Insertar and Eliminar wrap all their statements and the audit entry
''' in one transaction on that command. The read methods fill instance-level DataTables that are
''' cleared and returned on each call, and VerificaCantidad and DevuelveCantidad compare an order's
''' planned quantity for a product with what has already been taken in.
''' </summary>
Public Class IngresoDerivadosProductosTerminaodos2_0

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Single connection reused by every method; it is created unopened in New and opened and
    ''' closed within each call.
    ''' </summary>
    Dim sqlc As SqlClient.SqlConnection
    ''' <summary>
    ''' Shared by all methods; each one sets Connection and CommandText again before running it.
    ''' </summary>
    Dim cmd As New SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Holds a quantity or cost as text after conversion from the comma-decimal display format to
    ''' the dot-decimal form sent to SQL Server.
    ''' </summary>
    Dim cantidad As String
    Dim costopromedio As String
    Dim costo As String
    ''' <summary>
    ''' These tables are created once per instance and refilled by the read methods, so a caller
    ''' still holding a returned table sees its rows replaced by the next call of the same method.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtIngresoProducto As New DataTable("INGRESOPRODUCTO")

    ''' <summary>
    ''' Loop index shared by both detail passes in Insertar.
    ''' </summary>
    Private i, ii As Int32

    ''' <summary>
    ''' The connection is only created here; ser.Abrir must leave it open before BeginTransaction or
    ''' any command runs.
    ''' </summary>
    Public Sub New()
        sqlc = New SqlClient.SqlConnection
    End Sub
    ''' <summary>
    ''' Saves one intake in one transaction: a header with a new id and document number, one detail
    ''' row per line of dtDetalle, cost updates on PRODUCTOS, stock increases in PRODUCTOSUCURSAL
    ''' for codSucursal, and an audit entry. dtDetalle needs the columns Cantidad, Costo, LIN,
    ''' CODPRODUCTO and CODORDEN. Returns the new CODINGRESOPROTER, or 0 after rolling back on any
    ''' failure.
    ''' </summary>
    Public Function Insertar(ByVal codUsuario As Int64, ByVal codEmpresa As Int64, _
    ByVal codSucursal As Int32, ByVal codSucursalPertenece As Int64, _
    ByVal codProveedor As Int64, ByVal codComprobante As Int64, _
    ByVal fecha As String, ByVal codMoneda As Int64, _
    ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
    ByVal dtDetalle As DataTable, ByVal codigo_ip As String) As Int64

        ser.Abrir(sqlc)
        ' The transaction is named, and the same name is given to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            ' The id is the table-wide MAX+1. The document number starts at DETPC.ULTIMO+1 for
            ' this company, codSucursalPertenece, IP and document type, or at 1 when ULTIMO is
            ' null. The loop then steps past numbers already stored for the same document type:
            ' with ULTIMO 41 and 42 already taken, 43 is chosen. @CONDICION is only a loop flag,
            ' 10 to keep searching and 20 to stop. DETPC.ULTIMO is then set to the chosen number.
            ' The header stores codSucursal, while the counter is keyed by codSucursalPertenece.
            sql = _
            " DECLARE @EXISTE INTEGER, " & vbCrLf & _
            "       @CONDICION INTEGER, " & vbCrLf & _
            "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
            "       @NUMERO INTEGER, " & vbCrLf & _
            "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
            "       SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESOPROTER), 0) + 1 FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTO) " & vbCrLf & _
            "       SET @CONDICION = 10 " & vbCrLf & _
            "       SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
            "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
            "       AND D.IP = @IP " & vbCrLf & _
            "       AND D.CODCOMPROBANTE = " & codComprobante & ") " & vbCrLf & _
            "       WHILE @CONDICION = 10 " & vbCrLf & _
            "	    BEGIN " & vbCrLf & _
            "		    SELECT @EXISTE=ISNULL(MAX(CODINGRESOPROTER),0) " & vbCrLf & _
            "           FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTO " & vbCrLf & _
            "           WHERE NUMCOMPROBANTE =@NUMERO AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
            "		    IF @EXISTE = 0 " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "				SET @NUMEROCOMPROBANTE = @NUMERO " & vbCrLf & _
            "				SET @CONDICION=20 " & vbCrLf & _
            "			END " & vbCrLf & _
            "		ELSE " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "				SET @NUMERO=@NUMERO + 1 " & vbCrLf & _
            "			END " & vbCrLf & _
            "		END " & vbCrLf & _
            "       INSERT INTO PRODUCCIONPREMEZCLAINGRESOPRODUCTO(CODINGRESOPROTER, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
            "       CODPROVEEDOR, NUMCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHACOMPROBANTE, FECGRA) " & vbCrLf & _
            "       VALUES (@CODIGO, " & codComprobante & ", " & codUsuario & ", " & vbCrLf & _
            "       " & codEmpresa & ", " & codSucursal & ", " & codProveedor & ", " & vbCrLf & _
            "       @NUMEROCOMPROBANTE, " & codMoneda & ", @COTIZACION1, @COTIZACION2, @FECHA, GETDATE()) " & vbCrLf & _
            "       UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
            "       WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "       AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & "" & _
            "        SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If() turns Nothing into an empty string, so AddWithValue is never handed a null
            ' reference.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            ' The batch's only result set is the final SELECT, which returns the id and the
            ' number.
            dr = cmd.ExecuteReader
            Dim codigo As Int64
            Dim numero As String
            If dr.HasRows Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                ' The reader is closed before the same command and connection run the detail
                ' statements.
                dr.Close()
            End If
            cmd.Parameters.Clear()

            For i = 0 To dtDetalle.Rows.Count - 1
                ' Converts display text to SQL decimal text: "1.234,56" loses its thousands dots
                ' to become "1234,56", and then the comma becomes a dot, giving "1234.56". Costo
                ' gets the same conversion.
                cantidad = dtDetalle.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtDetalle.Rows(i).Item("Costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                sql = ""
                ' Inserts the detail line and moves the product costs. In a SQL Server UPDATE
                ' every right-hand side reads the row's values from before the update, so
                ' COSTOANTERIOR receives the old ULTIMOCOSTO while ULTIMOCOSTO and COSTOPP both
                ' take the new cost. If a product appears on several lines, the last line's cost
                ' is the one that remains.
                sql = _
                " INSERT INTO PRODUCCIONPREMEZCLAINGRESOPRODUCTODET(CODLINEA, CODINGRESOPROTER, CODPRODUCTO, " & vbCrLf & _
                "       CANTIDAD, COSTO, CODORDENPRODUCCION) " & vbCrLf & _
                "       VALUES(@LIN, " & codigo & ", @CODPRODUCTO, " & vbCrLf & _
                "       @CANTIDAD, @COSTO, @CODORDEN) " & vbCrLf & _
                "       " & vbCrLf & _
                "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                "       ULTIMOCOSTO = @COSTO, " & vbCrLf & _
                "       COSTOPP = @COSTO " & vbCrLf & _
                "       WHERE CODPRODUCTO = @CODPRODUCTO"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@LIN", dtDetalle.Rows(i).Item("LIN"))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                cmd.Parameters.AddWithValue("@COSTO", If(costo, ""))
                cmd.Parameters.AddWithValue("@CODORDEN", dtDetalle.Rows(i).Item("CODORDEN"))
                cmd.ExecuteNonQuery()

            Next
            cmd.Parameters.Clear()

            Dim fecha_stock As String
            ' First day of the document month, used as ULTIMOINVENTARIO when a branch stock row is
            ' created. CDate parses fecha with the current culture, and the month has no leading
            ' zero, so month 3 gives "01/3/" followed by the year.
            fecha_stock = "01/" & CDate(fecha).Month & "/" & CDate(fecha).Year

            ' A second pass over the same lines adjusts stock after all detail rows are written.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                ' Creates the product's row for codSucursal with the received quantity and zero
                ' initial stock, or adds the quantity to the existing row, so a product repeated
                ' on several lines accumulates.
                sql = _
                " DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf & _
                "       DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf & _
                "       SET @CODPRODUCTO = @PRODUCTO " & vbCrLf & _
                "       SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & vbCrLf & _
                "       BEGIN " & vbCrLf & _
                "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,  FECGRA )" & vbCrLf & _
                "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, 0, '" & fecha_stock & "' , GETDATE()) " & vbCrLf & _
                "       END " & vbCrLf & _
                "       ELSE " & vbCrLf & _
                "       BEGIN " & vbCrLf & _
                "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf & _
                "           WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                "       END "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                cmd.ExecuteNonQuery()

            Next
            cmd.Parameters.Clear()

            ' cmd is passed with its connection and transaction still attached, and the number
            ' logged is the document number allocated above.
            auditoria.InsertarMovimiento("Ingreso de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Date.Now.ToShortDateString(), "", 0, dtDetalle.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            ' Only reached after Commit, so a non-zero return means every step was stored.
            Insertar = codigo

        Catch ex As Exception
            Try
                ' If the rollback itself throws while the transaction still has a connection, the
                ' function returns 0 at once without the message box. Finally still closes the
                ' connection.
                myTrans.Rollback("InsertarIngresoProducto")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Insertar = 0
                    Exit Function
                End If
            End Try
            MsgBox(ex.ToString)
            Insertar = 0
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Reverses an intake in one transaction: it subtracts each line's quantity from codSucursal's
    ''' stock, deletes the detail rows and then the header for codIngreso, and writes an audit
    ''' entry. Quantities come from dtDetalle, not from the stored rows, so it must carry the same
    ''' lines that were saved. PRODUCTOS costs are not touched. Returns True only after commit.
    ''' </summary>
    Public Function Eliminar(ByVal codIngreso As Int64, ByVal numero As String, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, _
    ByVal codSucursal As Int32, ByVal codProveedor As Int64, ByVal codComprobante As Int64, _
    ByVal fecha As String, ByVal codMoneda As Int64, ByVal cotizacion1 As String, _
    ByVal cotizacion2 As String, ByVal dtDetalle As DataTable) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim i As Integer
            For i = 0 To dtDetalle.Rows.Count - 1
                ' DataRow matches column names case-insensitively when no other column differs
                ' only by case, so the "Cantidad" column used by Insertar also matches here.
                cantidad = dtDetalle.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                ' A product with no stock row for this branch is left unchanged, because the
                ' UPDATE matches no row.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))

                cmd.ExecuteNonQuery()

            Next
            cmd.Parameters.Clear()
            sql = ""
            ' Detail rows are removed before their header, so none is left referring to a deleted
            ' CODINGRESOPROTER.
            sql = "DELETE FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTO WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            ' Same audit call as Insertar, logging the numero supplied by the caller.
            auditoria.InsertarMovimiento("Ingreso de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Date.Now.ToShortDateString(), "", 0, dtDetalle.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Eliminar = True

        Catch ex As Exception

            ' Unlike Insertar, a failure here returns False without showing a message.
            Try
                myTrans.Rollback("EliminarIngresoProducto")
            Catch ex1 As SqlClient.SqlException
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
    ''' Lists every intake id for a company. On error the message is shown and the table is returned
    ''' empty, since it was cleared first.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Int64) As DataTable
        ser.Abrir(sqlc)
        ' Rows.Clear keeps any columns from an earlier fill, so Fill adds rows into the same
        ' schema.
        dtCodigo.Rows.Clear()
        sql = ""
        sql = _
        "SELECT CODINGRESOPROTER " & _
        "FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTO " & _
        "WHERE CODEMPRESA = " & codEmpresa & ""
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
        DsRecorrerCodigo = dtCodigo
    End Function

    ''' <summary>
    ''' Returns the header of one intake with descriptive fields from its document type, branch,
    ''' supplier, currency and user. Because all joins are INNER, the table stays empty if any
    ''' referenced row is missing. Dates use style 103, dd/mm/yyyy, and the save time appends style
    ''' 108 cut to five characters, hh:mm.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codIngresoProducto As Int64) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = _
        "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & vbCrLf & _
        "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & vbCrLf & _
        "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & vbCrLf & _
        "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS PROVEEDOR, PT.NUMCOMPROBANTE AS NUMERO, " & vbCrLf & _
        "CONVERT(VARCHAR(10), PT.FECHACOMPROBANTE, 103) AS FECHACOMPROBANTE, " & vbCrLf & _
        "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
        "PT.COTIZACION1, PT.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & vbCrLf & _
        "CONVERT(VARCHAR(10), PT.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PT.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
        "FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTO PT " & vbCrLf & _
        "INNER JOIN TIPOCOMPROBANTE T ON PT.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbCrLf & _
        "INNER JOIN SUCURSAL S ON PT.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
        "INNER JOIN PROVEEDOR P ON PT.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf & _
        "INNER JOIN MONEDA M ON PT.CODMONEDA = M.CODMONEDA " & vbCrLf & _
        "INNER JOIN USUARIO U ON PT.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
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
        DsRecorrerDescripcion = dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the detail lines of one intake with product data and the production order each line
    ''' came from. NUMERO here is the order's number, and the document type joined is the order's,
    ''' not the intake's. The INNER JOINs drop any line whose product or order row is missing.
    ''' </summary>
    Public Function DrRecorrerDetalle(ByVal codIngresoProducto As Int64) As DataTable
        ser.Abrir(sqlc)
        dtIngresoProducto.Rows.Clear()
        sql = ""
        sql = _
        "SELECT PI.CODINGRESOPROTER, P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
        "PI.CANTIDAD, PI.COSTO, T.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
        "RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
        "OPC.CODORDENPRODUCCION AS CODORDENPRODUCCION, RTRIM(OPC.NUMEROOP) AS NUMERO " & _
        "FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET PI " & _
        "INNER JOIN PRODUCTOS P ON PI.CODPRODUCTO = P.CODPRODUCTO " & _
        "INNER JOIN ORDENPRODUCCIONPREMEZCLA OPC ON PI.CODORDENPRODUCCION = OPC.CODORDENPRODUCCION " & _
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
        DrRecorrerDetalle = dtIngresoProducto
    End Function
    ''' <summary>
    ''' Checks an entered quantity against a production order line. It returns the message text and
    ''' sets estado through ByRef. The message is '0' with estado 0 when the check passes, and a
    ''' not-found message with estado 1 when the order has no quantity for this product, either
    ''' because there is no row or because it is zero. On an exception the message box is shown, the
    ''' function returns Nothing and estado keeps its incoming value.
    ''' </summary>
    Public Function VerificaCantidad(ByVal codOrdenProduccion As Int64, ByVal codProducto As Int64, _
    ByVal cantidad As String, ByRef estado As Integer) As String

        ' Same comma-decimal conversion as in Insertar, so "2,5" is sent as "2.5".
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")

        ser.Abrir(sqlc)
        sql = ""
        sql = _
        " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
        "	    @CODPRODUCTO AS NUMERIC(18), " & _
        "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
        "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
        "	    @CANTIDADINGRESADA AS NUMERIC(18,5), " & _
        "       @ESTADO AS TINYINT, " & _
        "	    @MENSAJE AS VARCHAR(100) " & _
        "        SET @CODORDENPRODUCCION = " & codOrdenProduccion & " " & _
        "       SET @CODPRODUCTO = " & codProducto & " " & _
        "       SET @CANTIDADINGRESADA = @CANTIDADVALOR " & _
        "       SET @MENSAJE = '0' " & _
        "       SET @ESTADO = 0 " & _
        " 		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONPREMEZCLADETALLE " & _
        "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
        "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
        " 		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET " & _
        "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
        "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
        "        IF @CANTIDADORDEN = 0 " & _
        "       BEGIN " & _
        "           SET @MENSAJE = 'No existen Ordenes de Producción para el código ingresado...' " & _
        "           SET @ESTADO = 1 " & _
        "       END " & _
        "      /* ELSE IF @CANTIDADRECIBIDA = 0 " & _
        "       BEGIN " & _
        "           IF (@CANTIDADINGRESADA > @CANTIDADORDEN) " & _
        "           BEGIN " & _
        "               SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la cantidad producida...' " & _
        "               SET @ESTADO = 1 " & _
        "           END " & _
        "      END " & _
        "       ELSE IF ((@CANTIDADRECIBIDA + @CANTIDADINGRESADA) > @CANTIDADORDEN) " & _
        "       BEGIN " & _
        "           SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la producida mas la que ya fue recibida...' " & _
        "           SET @ESTADO = 1 " & _
        "       END*/ " & _
        "       SELECT @MENSAJE AS MENSAJE, @ESTADO AS ESTADO "


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CANTIDADVALOR", If(cantidad, ""))
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
            Dim mensaje As String
            ' The batch yields a single row, and the loop keeps its values.
            While dr.Read
                mensaje = dr.Item("MENSAJE")
                estado = dr.Item("ESTADO")
            End While
            ' A Return inside Try still runs Finally, which closes the reader and the connection.
            Return mensaje
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Not dr Is Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns how much of a product is still pending on a production order: the planned quantity
    ''' minus the sum already taken in across all intake details. With 100 planned and 30 received
    ''' it returns 70, with nothing received it returns 100, and with no order line it returns 0.
    ''' The result is not floored at zero, so receipts of 120 against 100 give -20.
    ''' </summary>
    Public Function DevuelveCantidad(ByVal codOrdenProduccion As Int64, _
    ByVal codProducto As Int64) As Decimal

        ser.Abrir(sqlc)
        sql = ""
        sql = _
        " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
        "	    @CODPRODUCTO AS NUMERIC(18), " & _
        "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
        "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
        "	    @CANTIDAD AS NUMERIC(18,5) " & _
        "       SET @CODORDENPRODUCCION = " & codOrdenProduccion & " " & _
        "       SET @CODPRODUCTO = " & codProducto & " " & _
        " 		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONPREMEZCLADETALLE " & _
        "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
        "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
        " 		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET " & _
        "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
        "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
        "        IF @CANTIDADORDEN = 0 " & _
        "       BEGIN " & _
        "           SET @CANTIDAD = 0 " & _
        "       END " & _
        "       ELSE IF @CANTIDADRECIBIDA = 0 " & _
        "       BEGIN " & _
        "           SET @CANTIDAD = @CANTIDADORDEN " & _
        "       END " & _
        "       ELSE " & _
        "       BEGIN " & _
        "           SET @CANTIDAD = (@CANTIDADORDEN - @CANTIDADRECIBIDA) " & _
        "       END " & _
        "       SELECT @CANTIDAD AS CANTIDAD "


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            dr = cmd.ExecuteReader
            Dim cantidad As Decimal
            ' An empty result is treated as zero.
            If dr.HasRows Then
                While dr.Read
                    cantidad = dr.Item("CANTIDAD")
                End While
            Else

                cantidad = 0

            End If
            Return cantidad
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Not dr Is Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        ' Reached only after the Catch, since the Try returns on success.
        Return 0


    End Function


End Class
