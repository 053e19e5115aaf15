' Stores, deletes and reads derived-product production orders in SQL Server: a header row, product
' detail rows and raw-material rows, with branch stock moved as raw materials are consumed or
' returned. Insertar and Eliminar each open the connection through ser and run every statement on
' the one shared cmd inside a single named transaction. Each writes an audit movement through that
' same command, then commits, or rolls back on any exception. The read methods fill DataTable
' fields that live as long as the object, so each call clears and refills the same instance an
' earlier caller received. All methods share the connection, command, adapter and sql fields, so
' one instance must not run two calls at once.
Imports System.Data.SqlClient
Imports BD
Imports SentAuditoria

Public Class OrdenProduccionDerivado2_0
    ''' <summary>
    ''' Its Validar_Tabla result decides whether stock moves, and its Descripcion_Tabla results are
    ''' passed to the audit record.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New Auditoria
    Dim ser As New ABD

    ''' <summary>
    ''' Every method shares the connection, command and transaction. Each method hands sqlc to
    ''' ser.Abrir, re-points cmd at it and closes it in Finally.
    ''' </summary>
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Scratch strings for the current row's quantity and cost after conversion from comma-decimal
    ''' text.
    ''' </summary>
    Dim cantidad As String
    Dim costopromedio As String
    Dim costo As String

    ''' <summary>
    ''' Result tables returned by the read methods. Each call clears their rows and refills the same
    ''' object, so a table a caller still holds is emptied by the next call. DsRecorrerMateriaPrima
    ''' and DsMateriaPrima share dtMateriaPrima.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtMateriaPrima As New DataTable("MATERIAPRIMA")
    Dim dtMateriaPrimaSucursal As New DataTable("MATERIAPRIMASUCURSAL")
    ''' <summary>
    ''' Loop counters for the product and raw-material loops in Insertar; Eliminar declares its own
    ''' local i.
    ''' </summary>
    Dim i As Integer
    Dim ii As Integer

    ''' <summary>
    ''' Creates the command and connection objects, which each method hands to ser.Abrir before use.
    ''' </summary>
    Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    ''' <summary>
    ''' Saves a new order and returns its internal CODORDENPRODUCCION, or 0 on failure. The header
    ''' batch runs first and yields the code and the visible number. Then each product row is
    ''' inserted, with the raw-material rows and their stock decrements written inside that
    ''' product's loop. Finally the audit movement is written and the transaction committed.
    ''' Quantities and costs arrive as comma-decimal text.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Long, ByVal codSucursalPertenece As Long, ByVal codComprobante As Long, ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Long
        Dim Codigo As Long
        Dim NumeroComprobante As String
        ser.Abrir(sqlc)
        ' The transaction is named so the Catch can roll back by that name. cmd must carry it,
        ' because SqlClient refuses commands on a connection with a pending local transaction
        ' unless they are enlisted.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' One batch allocates both identifiers. @CODIGO is MAX+1 read with UPDLOCK, HOLDLOCK,
            ' which holds the lock until commit so two concurrent inserts cannot take the same
            ' value. @NUMORDEN starts at the DETPC counter for this company, owning branch, IP and
            ' voucher type plus one, or at 1 when no counter row exists. It then steps up until no
            ' order of this voucher type uses it: ULTIMO 41 with orders 42 and 43 present gives
            ' 44. The counter is then set to the chosen number, and both values are selected back.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "       @CONDICION INTEGER, " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "       @NUMORDEN INTEGER, " & vbCrLf & _
                  "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODORDENPRODUCCION), 0) + 1 FROM ORDENPRODUCCIONDERIVADO WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
                  "       SET @CONDICION = 10 " & vbCrLf & _
                  "       SET @NUMORDEN = ISNULL((SELECT D.ULTIMO+1 AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "       AND D.IP = @IP " & vbCrLf & _
                  "       AND D.CODCOMPROBANTE = " & codComprobante & "), 1) " & vbCrLf & _
                  "       WHILE @CONDICION = 10 " & vbCrLf & _
                  vbTab & "    BEGIN " & vbCrLf & _
                  vbTab & vbTab & "    SELECT @EXISTE=ISNULL(MAX(CODORDENPRODUCCION),0) FROM ORDENPRODUCCIONDERIVADO " & vbCrLf & _
                  "           WHERE NUMEROOP = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                  vbTab & vbTab & "    IF @EXISTE = 0 " & vbCrLf & _
                  vbTab & vbTab & vbTab & "BEGIN " & vbCrLf & _
                  vbTab & vbTab & vbTab & "    SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
                  vbTab & vbTab & vbTab & vbTab & "SET @CONDICION=20 " & vbCrLf & _
                  vbTab & vbTab & vbTab & "END " & vbCrLf & _
                  vbTab & vbTab & "    ELSE " & vbCrLf & _
                  vbTab & vbTab & vbTab & "BEGIN " & vbCrLf & _
                  vbTab & vbTab & vbTab & vbTab & "SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf & _
                  vbTab & vbTab & vbTab & "END " & vbCrLf & _
                  vbTab & vbTab & "END " & vbCrLf & _
                  "   INSERT INTO ORDENPRODUCCIONDERIVADO(CODORDENPRODUCCION, CODSUCURSAL, CODCOMPROBANTE, " & vbCrLf & _
                  "   NUMEROOP, FECHAOP, CODPROVEEDOR, OBSERVACION, CODMONEDA, COTIZACION1, COTIZACION2, " & vbCrLf & _
                  "   FECGRA, CODUSUARIO, CODEMPRESA)" & vbCrLf & _
                  "   VALUES(@CODIGO, " & codSucursal & ", " & codComprobante & ", " & vbCrLf & _
                  "   @NUMEROCOMPROBANTE, @FECHA, " & codProveedor & ", @OBSERVACION, " & codMoneda & ", " & vbCrLf & _
                  "   @COTIZACION1, @COTIZACION2, GETDATE(), " & codUsuario & ", " & codEmpresa & ") " & vbCrLf & _
                  "   UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                  "   WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "   AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & "    SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' Text values are sent as parameters, and null arguments go in as empty strings. @IP
            ' is used both in the counter lookup and in the counter update.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.CommandText = sql
            ' The batch's closing SELECT is its only result set; its first row supplies CODIGO and
            ' NUMERO.
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                Codigo = dr.Item("CODIGO")
                NumeroComprobante = dr.Item("NUMERO")
                ' The reader is closed before the next command runs, because without MARS the
                ' connection cannot execute another command while a reader is open.
                dr.Close()
            End If
            cmd.Parameters.Clear()

            'INSERTAR DETALLE PRODUCTO
            For i = 0 To dtProductos.Rows.Count - 1

                ' Converts comma-decimal text for SQL: thousands dots are removed first, then the
                ' comma becomes the decimal point, so "1.234,5" becomes "1234.5". In the reverse
                ' order, "1.234,5" would become "1.234.5" and then "12345".
                cantidad = dtProductos.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = dtProductos.Rows(i).Item("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' The order code is concatenated into the text and the row values are parameters.
                ' CODLINEA comes from the row's LIN column, which sets the line order the read
                ' methods sort by.
                sql = "INSERT INTO ORDENPRODUCCIONDERIVADODETALLE(CODORDENPRODUCCION, CODPRODUCTO, CODLINEA, CANTIDAD, COSTO, CODFORMULA)" & _
                        " VALUES(" & Codigo & ", @CODPRODUCTO, @CODLINEA, @CANTIDAD, @COSTO, @CODFORMULA)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODLINEA", dtProductos.Rows(i).Item("LIN"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.Parameters.AddWithValue("@CODFORMULA", dtProductos.Rows(i).Item("CODFORMULA"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

                ' The whole raw-material table is run once per product row, each time tagged with
                ' the current product's CODPRODUCTO.
                For ii = 0 To dtMateriaPrima.Rows.Count - 1

                    ' Same comma-decimal conversion as for products. The converted quantity is
                    ' both stored and subtracted from stock.
                    cantidad = dtMateriaPrima.Rows(ii).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    costo = dtMateriaPrima.Rows(ii).Item("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")


                    sql = ""
                    sql = "INSERT INTO ORDENPRODUCCIONDERIVADOMATERIAPRIMA(CODORDENPRODUCCION, CODPRODUCTO, CODPRODUCTOMATERIAPRIMA, CODSUCURSAL, CODLINEA, CANTIDAD, COSTO)" & _
                            " VALUES(" & Codigo & ", @CODPRODUCTO, @CODPRODUCTOMATERIAPRIMA, @CODSUCURSAL, @CODLINEA, @CANTIDAD, @COSTO)"

                    ' Stock is decremented only when Validar_Tabla returns 1 for the material's
                    ' ACTUALIZARSTOCK. The UPDATE is appended to the same command text, so the
                    ' insert and the decrement run as one batch with the same parameters. The
                    ' branch comes from the material row, not from codSucursal.
                    If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(ii).Item("CODPRODUCTO"), codEmpresa) = 1 Then
                        sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @CODPRODUCTOMATERIAPRIMA " & _
                                                    "AND CODSUCURSAL = @CODSUCURSAL "
                    End If

                    cmd.Parameters.Clear()
                    ' @CODPRODUCTO is the finished product from the outer loop, while
                    ' @CODPRODUCTOMATERIAPRIMA is the material itself.
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTOMATERIAPRIMA", dtMateriaPrima.Rows(ii).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(ii).Item("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODLINEA", dtMateriaPrima.Rows(ii).Item("LIN"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    cmd.Parameters.AddWithValue("@COSTO", costo)
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next
            Next

            ' The audit record is written before commit through cmd, which still carries the
            ' transaction, using the row count of the raw-material table. The three flags after
            ' that count are 1, 0, 0 here and 0, 0, 1 in Eliminar.
            auditoria.InsertarMovimiento("Orden de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), NumeroComprobante & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Insertar = Codigo
        Catch ex As Exception
            ' If the rollback itself fails while the transaction still reports a connection, the
            ' function returns 0 without showing the error; otherwise the exception text is shown
            ' and 0 is returned. Finally closes the connection on every path, including Exit
            ' Function.
            Try
                myTrans.Rollback("InsertarOrden")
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
    ''' Deletes an order and returns True on success. Stock is restored first by adding back each
    ''' raw-material quantity. Then the material rows, the product rows and the header are deleted
    ''' in that order, the audit movement is written and everything commits together. The material
    ''' rows must carry the quantities as stored, so the amounts added back match what Insertar
    ''' subtracted.
    ''' </summary>
    Public Function Eliminar(ByVal codOrden As Long, ByVal numero As String, ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim i As Integer

            'RESTAURAR STOCK
            For i = 0 To dtMateriaPrima.Rows.Count - 1
                ' Same comma-decimal conversion as Insertar, so "2,5" becomes "2.5".
                cantidad = dtMateriaPrima.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' Only materials for which Validar_Tabla returns 1 had stock taken, so only those
                ' get it back, in the branch named on the row.
                If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(i).Item("CODPRODUCTO"), codEmpresa) = 1 Then
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = @CODSUCURSAL " & _
                                                   "AND CODPRODUCTO = @CODPRODUCTO "
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(i).Item("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtMateriaPrima.Rows(i).Item("CODPRODUCTO"))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                End If
            Next

            ' Material rows, then product rows, then the header, all keyed by codOrden inside the
            ' same transaction.
            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONDERIVADOMATERIAPRIMA WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONDERIVADODETALLE WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONDERIVADO WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The number comes from the caller, because the header row has already been deleted at
            ' this point.
            auditoria.InsertarMovimiento("Orden de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            ' Any failure rolls back by name and returns False without a message, whether or not
            ' the rollback itself succeeds.
            Try
                myTrans.Rollback("EliminarOrden")
            Catch sqlex As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists every order code for a company, in no set order. On error the message is shown and
    ''' whatever rows were filled are returned.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODORDENPRODUCCION FROM ORDENPRODUCCIONDERIVADO WHERE CODEMPRESA = " & codigo_empresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns the header of one order with the names of its branch, voucher type, supplier,
    ''' currency and user. Dates come back as dd/mm/yyyy text, and FECHAGRABACION adds hh:mm taken
    ''' from style 108. Because the joins are inner joins, the table is empty if any referenced row
    ''' is missing.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, OP.NUMEROOP AS NUMERO, CONVERT(VARCHAR(10), OP.FECHAOP, 103) AS FECHA, P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(P.APELLIDO)+' '+RTRIM(P.NOMBRE) AS PROVEEDOR, RTRIM(OP.OBSERVACION) AS OBSERVACION, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, OP.COTIZACION1, OP.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, CONVERT(VARCHAR(10), OP.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), OP.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              "FROM ORDENPRODUCCIONDERIVADO OP INNER JOIN SUCURSAL S ON OP.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR INNER JOIN MONEDA M ON OP.CODMONEDA = M.CODMONEDA INNER JOIN USUARIO U ON OP.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              "WHERE OP.CODORDENPRODUCCION = " & codOrden & ""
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
    ''' Returns the product lines of one order in CODLINEA order, with barcode and description from
    ''' PRODUCTOS.
    ''' </summary>
    Public Function DsRecorrerProductos(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT OD.CODFORMULA, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO FROM ORDENPRODUCCIONDERIVADODETALLE OD INNER JOIN PRODUCTOS P ON OD.CODPRODUCTO = P.CODPRODUCTO WHERE OD.CODORDENPRODUCCION = " & codOrden & " ORDER BY OD.CODLINEA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function
    ''' <summary>
    ''' Returns the raw-material lines of one order, renaming CODPRODUCTOMATERIAPRIMA to CODPRODUCTO
    ''' and COSTO to COSTOPROMEDIO so the column names match DsMateriaPrima. It clears and refills
    ''' the same table DsMateriaPrima uses.
    ''' </summary>
    Public Function DsRecorrerMateriaPrima(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""
        sql = " SELECT MT.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " MT.CODPRODUCTOMATERIAPRIMA AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              " U.CODMEDIDA AS CODMEDIDA, RTRIM(U.NUMMEDIDA) AS NUMMEDIDA, RTRIM(U.DESMEDIDA) AS DESMEDIDA, " & _
              " RTRIM(P.DESPRODUCTO) AS PRODUCTO, MT.CANTIDAD, MT.COSTO AS COSTOPROMEDIO " & _
              " FROM ORDENPRODUCCIONDERIVADOMATERIAPRIMA MT INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MT.CODSUCURSAL " & _
              " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MT.CODPRODUCTOMATERIAPRIMA " & _
              " INNER JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA " & _
              " WHERE CODORDENPRODUCCION = " & codOrden & " " & _
              " ORDER BY MT.CODLINEA "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrima
    End Function
    Public Function DsMateriaPrima(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, ByVal codEmpresa As Long, ByVal cantidad As String, ByVal codFormula As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""
        sql = "SELECT PFD.CODPRODUCTO, PFD.CANTIDAD, P.CODMEDIDA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, P.ULTIMOCOSTO, " & _
                "ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, M.CODMEDIDA, RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, " & _
                "RTRIM(M.DESMEDIDA) AS DESMEDIDA, " & _
                "(CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * @CANTIDAD) WHEN 1 THEN ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODSUCURSAL = " & codigo_Sucursal & " AND PS.CODPRODUCTO = PFD.CODPRODUCTO), 0) END) AS STOCK " & _
                "FROM PRODUCCIONDERIVADOFORMULA PF INNER JOIN PRODUCCIONDERIVADOFORMULADETALLE PFD ON PF.CODFORMULA = PFD.CODFORMULA " & _
                "INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO " & _
                "INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
                "WHERE PF.ESTADO = 1 AND PF.CODPRODUCTO = " & codigo_producto & " AND PF.CODEMPRESA = " & codEmpresa & " AND PF.CODFORMULA = " & codFormula & " " & _
                "ORDER BY PFD.CODLINEA"
        Try
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            ' Clearing first drops parameters left on the shared command by earlier calls.
            ' cantidad must be text SQL Server can convert for the multiplication.
            cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrima
    End Function
    ''' <summary>
    ''' Returns the branches under the given parent branch that hold positive stock of the product,
    ''' smallest stock first. Rows with zero or negative stock are left out.
    ''' </summary>
    Public Function DsMateriaPrimaSucursal(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrimaSucursal.Rows.Clear()
        sql = ""
        sql = "SELECT PS.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, PS.CANTIDAD FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL WHERE S.CODSUCURSALPERTENECE = " & codigo_Sucursal & " AND PS.CODPRODUCTO = " & codigo_producto & " AND PS.CANTIDAD > 0 ORDER BY PS.CANTIDAD ASC"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrimaSucursal)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrimaSucursal
    End Function

End Class
