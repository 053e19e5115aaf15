' Records receipts of finished (cooked) production items against production orders, reverses them,
' and reads them back from SQL Server tables. Insertar runs in one transaction: it writes a header
' with a per-terminal receipt number, then detail lines and product costs, then branch stock, then
' an audit entry, and commits only after all steps succeed. Eliminar subtracts the stock, deletes
' the detail rows and then the header, inside its own transaction. The query methods refill
' DataTables that belong to the instance. VerificaCantidad and DevuelveCantidad compare quantities
' with the order quantity minus what is already received. All methods share one connection,
' command, reader, adapter and SQL string, so calls on one instance must not overlap.
Imports System.Data.SqlClient

Public Class IngresoRecetaTerminada
    Dim funcion As New Funcion.Funcion()
    Dim auditoria As New SentAuditoria.Auditoria()
    Dim ser As New BD.ABD

    ''' <summary>
    ''' One connection and one command are reused by every method, which rebinds Connection,
    ''' Transaction, CommandText and Parameters before each use.
    ''' </summary>
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Scratch strings that the Insertar and Eliminar loops overwrite for each row, after
    ''' converting them from comma-decimal text.
    ''' </summary>
    Dim cantidad As String
    Dim costopromedio As String
    Dim costo As String

    ''' <summary>
    ''' Each query method clears and refills its own table and returns that same instance, so a
    ''' caller that keeps an earlier result sees it change on the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtIngresoProducto As New DataTable("INGRESOPRODUCTO")

    ''' <summary>
    ''' Insertar's loops use this class-level counter, while Eliminar declares its own local i that
    ''' hides it.
    ''' </summary>
    Dim i, ii As Integer

    ''' <summary>
    ''' The connection is created empty here and is handed to ser.Abrir at the start of each method.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Returns the new header code when the transaction commits, or 0 when any step fails and the
    ''' work is rolled back.
    ''' </summary>
    Public Function Insertar(ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long, _
                             ByVal codSucursal As Integer, _
                             ByVal codSucursalPertenece As Long, _
                             ByVal codProveedor As Long, _
                             ByVal codComprobante As Long, _
                             ByVal fecha As String, _
                             ByVal codMoneda As Long, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal dtDetalle As DataTable, _
                             ByVal codigo_ip As String _
                             ) As Long

        Dim codigo As Long
        Dim numero As String
        ser.Abrir(sqlc)
        ' BeginTransaction needs an open connection, so Abrir must have opened sqlc by this point;
        ' the name given here is reused by the Rollback call.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' One batch picks the header code as MAX+1 (a highest code of 17 gives 18) and starts
            ' the receipt number at DETPC.ULTIMO+1 for this company, owning branch, terminal IP
            ' and voucher type. It then steps past numbers that already exist for the voucher
            ' type: with ULTIMO 41 and receipt 42 already stored, it tries 43 next. After that it
            ' inserts the header, stores the chosen number back in ULTIMO and returns both values
            ' as one row.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "       @CONDICION INTEGER, " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "       @NUMERO INTEGER, " & vbCrLf & _
                  "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESOPROTER), 0) + 1 FROM PRODRECETAINGRESOPROD) " & vbCrLf & _
                  "       SET @CONDICION = 10 " & vbCrLf & _
                  "       SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "       AND D.IP = @P_IP " & vbCrLf & _
                  "       AND D.CODCOMPROBANTE = " & codComprobante & ") " & vbCrLf & _
                  "       WHILE @CONDICION = 10 " & vbCrLf & _
                  "	    BEGIN " & vbCrLf & _
                  "		    SELECT @EXISTE=ISNULL(MAX(CODINGRESOPROTER),0) " & vbCrLf & _
                  "           FROM PRODRECETAINGRESOPROD " & vbCrLf & _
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
                  "       INSERT INTO PRODRECETAINGRESOPROD(CODINGRESOPROTER, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
                  "       CODPROVEEDOR, NUMCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHACOMPROBANTE, FECGRA) " & vbCrLf & _
                  "       VALUES (@CODIGO, " & codComprobante & ", " & codUsuario & ", " & vbCrLf & _
                  "       " & codEmpresa & ", " & codSucursal & ", " & codProveedor & ", " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE, " & codMoneda & ", @P_COTIZACION1, @P_COTIZACION2, @P_FECHA, GETDATE()) " & vbCrLf & _
                  "       UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                  "       WHERE IP = @P_IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & _
                  "        SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If() turns Nothing into an empty string, so each parameter still gets a value and is
            ' sent with the command.
            cmd.Parameters.AddWithValue("@P_IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@P_FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@P_COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@P_COTIZACION2", If(cotizacion2, ""))
            dr = cmd.ExecuteReader

            ' When the batch returns no row, codigo keeps its default of 0 and the detail inserts
            ' below use that value.
            If dr.HasRows Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If

            For i = 0 To dtDetalle.Rows.Count - 1
                ' Turns comma-decimal text into a dot-decimal string by dropping thousands dots
                ' and then swapping the comma: "1.234,50" becomes "1234,50" and then "1234.50".
                cantidad = dtDetalle.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtDetalle.Rows(i).Item("Costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' For each line, inserts the detail row and updates the product's costs. Inside a
                ' single UPDATE the right-hand side reads the values from before the update, so
                ' COSTOANTERIOR gets the old ULTIMOCOSTO. If several lines share a product, the
                ' cost from the last line is the one that stays.
                sql = " INSERT INTO PRODRECETAINGRESOPRODDET(CODLINEA, CODINGRESOPROTER, CODPRODUCTO, " & vbCrLf & _
                    "       CANTIDAD, COSTO, CODORDENPROD) " & vbCrLf & _
                    "       VALUES(@P_LIN, " & codigo & ", @P_PRODUCTO, " & vbCrLf & _
                    "       @P_CANTIDAD, @P_COSTO, @P_ORDEN) " & vbCrLf & _
                    "       " & vbCrLf & _
                    "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                    "       ULTIMOCOSTO = @P_COSTO, " & vbCrLf & _
                    "       COSTOPP = @P_COSTO " & vbCrLf & _
                    "       WHERE CODPRODUCTO = @P_PRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_LIN", dtDetalle.Rows(i).Item("LIN"))
                cmd.Parameters.AddWithValue("@P_PRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@P_CANTIDAD", cantidad)
                ' The quantity and cost travel as strings, and SQL Server converts them when they
                ' are stored in or added to numeric columns.
                cmd.Parameters.AddWithValue("@P_COSTO", costo)
                cmd.Parameters.AddWithValue("@P_ORDEN", dtDetalle.Rows(i).Item("CODORDEN"))
                cmd.ExecuteNonQuery()
            Next

            Dim fechainventario As String
            ' CDate parses fecha with the current culture; the result is day 01 of that month,
            ' with the month written without a leading zero (month 3 gives "01/3/" followed by the
            ' year).
            fechainventario = "01/" & CDate(fecha).Month & "/" & CDate(fecha).Year

            ' A second pass over the same lines adds each quantity to the stock of the header's
            ' branch (codSucursal, not codSucursalPertenece). It runs after every detail row and
            ' cost update has been written.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                ' When the product has no row for this branch yet, one is created with the
                ' received quantity as stock, STOCKINICIAL 0 and the month-start date as
                ' ULTIMOINVENTARIO. Otherwise the quantity is added to the existing stock.
                sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf & _
                      "       DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf & _
                      "       SET @CODPRODUCTO = @P_PRODUCTO " & vbCrLf & _
                      "       SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                      "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                      "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,  FECGRA )" & vbCrLf & _
                      "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @P_CANTIDAD, 0, '" & fechainventario & "' , GETDATE()) " & vbCrLf & _
                      "       END " & vbCrLf & _
                      "       ELSE " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @P_CANTIDAD " & vbCrLf & _
                      "           WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                      "       END "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_PRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@P_CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next

            ' Clears the parameters left by the stock loop before the shared command is handed to
            ' the audit call, which comes before Commit.
            cmd.Parameters.Clear()
            ' The three flag arguments after the row count are 1, 0, 0 here, and Eliminar passes
            ' 0, 0, 1 in the same positions; numero is the receipt number returned by the header
            ' batch.
            auditoria.InsertarMovimiento("Ingreso de Productos Cocinados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtDetalle.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            Try
                ' Rolling back by the same name undoes the header, detail, cost, stock and counter
                ' changes made in this call.
                myTrans.Rollback("InsertarIngresoProducto")
            Catch exx As Exception
                ' If the rollback itself throws while the transaction still has a connection, the
                ' method returns 0 without showing the original error.
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            MsgBox(ex.ToString)
            Return 0
        Finally
            ' Runs on every path, including after the Return statements, so the connection is
            ' passed to Cerrar whether the method commits or fails.
            ser.Cerrar(sqlc)
            cmd.Parameters.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Reverses a receipt and returns True only when the stock updates, both deletes and the audit
    ''' call all succeed within the transaction.
    ''' </summary>
    Public Function Eliminar(ByVal codIngreso As Long, _
                             ByVal numero As String, _
                             ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long, _
                             ByVal codSucursal As Integer, _
                             ByVal codProveedor As Long, _
                             ByVal codComprobante As Long, _
                             ByVal fecha As String, _
                             ByVal codMoneda As Long, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal dtDetalle As DataTable _
                             ) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim i As Integer
            ' Subtracts each detail quantity from the branch stock. The lowercase "cantidad" still
            ' matches a "Cantidad" column, because DataTable column lookup ignores case. Lines
            ' whose product has no stock row for the branch update nothing.
            For i = 0 To dtDetalle.Rows.Count - 1

                cantidad = dtDetalle.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL " & _
                      "SET CANTIDAD = CANTIDAD - @P_CANTIDAD " & _
                      "WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @P_PRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@P_PRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                cmd.ExecuteNonQuery()

            Next
            cmd.Parameters.Clear()

            sql = ""
            ' Detail rows are deleted before the header, so at no point in the transaction does a
            ' detail row refer to a header that is already gone.
            sql = "DELETE FROM PRODRECETAINGRESOPRODDET WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODRECETAINGRESOPROD WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Same audit call as in Insertar, except that the flag positions carry 0, 0, 1 and
            ' numero comes from the caller.
            auditoria.InsertarMovimiento("Ingreso de Productos Cocinados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtDetalle.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarIngresoProducto")
            Catch exx As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar, a failure here shows no message box, and the caller sees only
            ' False.
            Return False
        Finally
            ser.Cerrar(sqlc)
            cmd.Parameters.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Returns every receipt code for the company; if the query fails, the error is shown and the
    ''' table is returned empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODINGRESOPROTER FROM PRODRECETAINGRESOPROD WHERE CODEMPRESA = " & codEmpresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Fill runs on an open connection, so the adapter leaves it open and Cerrar in Finally
            ' handles it.
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception

            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo

    End Function

    Public Function DsRecorrerDescripcion(ByVal codIngresoProducto As Long) As DataTable

        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Inner joins mean a header whose voucher type, branch, supplier, currency or user row is
        ' missing returns no row at all. Style 103 formats dates as dd/mm/yyyy, and taking five
        ' characters of style 108 keeps only hh:mi for the recording time.
        sql = "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & vbCrLf & _
              "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & vbCrLf & _
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & vbCrLf & _
              "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS PROVEEDOR, PT.NUMCOMPROBANTE AS NUMERO, " & vbCrLf & _
              "CONVERT(VARCHAR(10), PT.FECHACOMPROBANTE, 103) AS FECHACOMPROBANTE, " & vbCrLf & _
              "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
              "PT.COTIZACION1, PT.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & vbCrLf & _
              " CONVERT(VARCHAR(10), PT.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PT.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              "FROM PRODRECETAINGRESOPROD PT " & vbCrLf & _
              "INNER JOIN TIPOCOMPROBANTE T ON PT.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbCrLf & _
              "INNER JOIN SUCURSAL S ON PT.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
              "INNER JOIN PROVEEDOR P ON PT.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf & _
              "INNER JOIN MONEDA M ON PT.CODMONEDA = M.CODMONEDA " & vbCrLf & _
              "INNER JOIN USUARIO U ON PT.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              "WHERE PT.CODINGRESOPROTER = " & codIngresoProducto & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Returns the receipt's lines with product data and the production order each line belongs to.
    ''' </summary>
    Public Function DrRecorrerDetalle(ByVal codIngresoProducto As Long) As DataTable

        ser.Abrir(sqlc)
        dtIngresoProducto.Rows.Clear()
        sql = ""
        ' Voucher type and NUMERO come from the linked production order (OPC), not from the
        ' receipt header. A line whose order or product row is missing is left out by the inner
        ' joins.
        sql = "SELECT PI.CODINGRESOPROTER, P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PI.CANTIDAD, PI.COSTO, T.CODCOMPROBANTE AS CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, OPC.CODORDENPROD AS CODORDENPROD, RTRIM(OPC.NUMEROOP) AS NUMERO " & _
              "FROM PRODRECETAINGRESOPRODDET PI INNER JOIN PRODUCTOS P ON PI.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN ORDENPRODCOCINADO OPC ON PI.CODORDENPROD = OPC.CODORDENPROD INNER JOIN TIPOCOMPROBANTE T ON OPC.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "WHERE PI.CODINGRESOPROTER = " & codIngresoProducto & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtIngresoProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtIngresoProducto

    End Function

    ''' <summary>
    ''' Returns a message and sets estado by reference: "0" with estado 0 when the quantity fits the
    ''' order, otherwise a text with estado 1. On failure it returns Nothing and leaves estado
    ''' unchanged.
    ''' </summary>
    Public Function VerificaCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long, ByVal cantidad As String, ByRef estado As Integer) As String

        ' Applies the same comma-decimal conversion as Insertar before the quantity is sent as
        ' @P_CANTIDAD.
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")

        ser.Abrir(sqlc)

        sql = ""
        ' Rejects the entry when the order has no quantity for the product. Otherwise it rejects
        ' when received plus entered exceeds the ordered amount. With 10 ordered and 6 received,
        ' entering 5 gives 11 and is rejected, while 4 gives 10 and passes. The branch for a
        ' received amount of 0 applies the same limit with a different message.
        sql = " DECLARE @CODORDENPROD AS NUMERIC(18), " & _
              "	    @CODPRODUCTO AS NUMERIC(18), " & _
              "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
              "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
              "	    @CANTIDADINGRESADA AS NUMERIC(18,5), " & _
              "       @ESTADO AS TINYINT, " & _
              "	    @MENSAJE AS VARCHAR(100) " & _
              "        SET @CODORDENPROD = " & codOrdenProduccion & _
              "        SET @CODPRODUCTO = " & codProducto & _
              "        SET @CANTIDADINGRESADA = @P_CANTIDAD" & _
              "        SET @MENSAJE = '0'" & _
              "        SET @ESTADO = 0  " & _
              "		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODCOCINADODET " & _
              "		WHERE CODORDENPROD = @CODORDENPROD " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
              "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODRECETAINGRESOPRODDET " & _
              "		WHERE CODORDENPROD = @CODORDENPROD " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
              "        IF @CANTIDADORDEN = 0" & _
              "        BEGIN" & _
              "            SET @MENSAJE = 'No existen Ordenes de Producción para el código ingresado...'" & _
              "            SET @ESTADO = 1" & _
              "        END" & _
              "        ELSE IF @CANTIDADRECIBIDA = 0" & _
              "        BEGIN" & _
              "            IF (@CANTIDADINGRESADA > @CANTIDADORDEN)" & _
              "            BEGIN" & _
              "                SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la cantidad producida...'" & _
              "                SET @ESTADO = 1" & _
              "            END" & _
              "       END" & _
              "        ELSE IF ((@CANTIDADRECIBIDA + @CANTIDADINGRESADA) > @CANTIDADORDEN)" & _
              "        BEGIN" & _
              "            SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la producida mas la que ya fue recibida...'" & _
              "            SET @ESTADO = 1" & _
              "        END" & _
              "        SELECT @MENSAJE AS MENSAJE, @ESTADO AS ESTADO "

        Dim mensaje As String
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@P_CANTIDAD", cantidad)
            dr = cmd.ExecuteReader()
            ' The batch ends with a single SELECT, so the loop reads exactly one row.
            While dr.Read
                mensaje = dr.Item("MENSAJE")
                estado = dr.Item("ESTADO")
            End While
            Return mensaje
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
            cmd.Parameters.Clear()
        End Try

        Return mensaje

    End Function

    ''' <summary>
    ''' Returns the quantity still to be received on the order line: the ordered amount minus the
    ''' sum already received, or 0 when the order has no quantity for the product.
    ''' </summary>
    Public Function DevuelveCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long) As Decimal

        Dim resultado As Decimal
        ser.Abrir(sqlc)

        sql = ""
        ' With 10 ordered and 6 received the result is 4. With 12 received the subtraction gives
        ' -2, because no branch limits it at zero.
        sql = " DECLARE @CODORDENPROD AS NUMERIC(18), " & _
              "	    @CODPRODUCTO AS NUMERIC(18), " & _
              "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
              "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
              "	    @CANTIDAD AS NUMERIC(18,5)" & _
              "        SET @CODORDENPROD = " & codOrdenProduccion & _
              "        SET @CODPRODUCTO = " & codProducto & _
              "  		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODCOCINADODET " & _
              "		WHERE CODORDENPROD = @CODORDENPROD " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
              "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODRECETAINGRESOPRODDET " & _
              "		WHERE CODORDENPROD = @CODORDENPROD " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
              "        IF @CANTIDADORDEN = 0" & _
              "        BEGIN" & _
              "            SET @CANTIDAD = 0" & _
              "        END" & _
              "        ELSE IF @CANTIDADRECIBIDA = 0" & _
              "        BEGIN" & _
              "            SET @CANTIDAD = @CANTIDADORDEN" & _
              "        END" & _
              "        ELSE" & _
              "        BEGIN" & _
              "            SET @CANTIDAD = (@CANTIDADORDEN - @CANTIDADRECIBIDA)" & _
              "        END" & _
              "        SELECT @CANTIDAD AS CANTIDAD "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            ' The batch always selects one row, so the Else branch is reached only if no result
            ' row comes back.
            If dr.HasRows Then
                While dr.Read
                    resultado = dr.Item("CANTIDAD")
                End While
            Else
                resultado = 0
            End If
            Return resultado
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try

        ' Reached only after an exception; Nothing converts to 0 for a Decimal result, so the
        ' caller cannot tell a failure from an order with nothing left to receive.
        Return Nothing

    End Function

End Class
