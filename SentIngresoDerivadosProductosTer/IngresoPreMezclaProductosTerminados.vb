' Records, deletes and reads pre-mix production entries for derived products in SQL Server.
' Insertar numbers a new entry header and writes its detail lines. It also updates product costs
' and branch stock and logs an audit movement, all in one transaction. Eliminar reverses the stock
' and removes the detail and header rows in the same way. The read functions fill DataTables kept
' on the instance, which are cleared and returned on each call. VerificaCantidad and
' DevuelveCantidad compare a production order line with the quantities already entered against it,
' and every method reuses the one SqlConnection and SqlCommand fields, so one instance must not
' run two calls at once.
Imports System.Data.SqlClient

''' <summary>
''' Each public function calls ser.Abrir at its start and ser.Cerrar in its Finally block; between
''' calls the instance keeps only the shared connection objects, scratch strings and result tables.
''' </summary>
Public Class IngresoPreMezclaProductosTerminados

    '//OBJETOS
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    ''' <summary>
    ''' One connection and one command serve every method; each method reassigns cmd.Connection and
    ''' CommandText before use, and Insertar and Eliminar also bind cmd to myTrans.
    ''' </summary>
    Private sqlc As New SqlConnection
    Private cmd As New SqlCommand
    Private myTrans As SqlTransaction

    '//STRING SIMPLES
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    ''' <summary>
    ''' Scratch strings reused by the loops for quantities and costs after they are converted to
    ''' invariant decimal form.
    ''' </summary>
    Private cantidad As String
    Private costopromedio As String
    Private costo As String

    '//TABLAS
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtIngresoProducto As New DataTable("INGRESOPRODUCTO")


    '//ENTEROS
    Private i As Integer
    Private ii As Integer

    '*********************FUNCION QUE INSERTA DATOS*********************************
    Public Function Insertar(ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codSucursalPertenece As Long, _
                             ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, _
                             ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                             ByVal dtDetalle As DataTable, ByVal codigo_ip As String) As Long
        ser.Abrir(sqlc)
        ' The transaction is named so the Catch can roll back by that name; every statement below
        ' runs on it, so either all header, detail, cost, stock and audit writes persist or none
        ' do.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codIngresoProducto As Long
            Dim numIngresoProducto As String
            sql = ""
            ' The batch takes the new header key as the highest CODINGRESOPROTER plus one (15
            ' becomes 16) and a starting number from DETPC.ULTIMO plus one for this company,
            ' owning branch, IP and voucher type. The WHILE loop steps past numbers already used
            ' by a header of the same voucher type: with ULTIMO at 41 and 42 taken, it tries 43
            ' and stops at the first free one. It then inserts the header, stores that number back
            ' in DETPC.ULTIMO and returns the key and number as one row.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "       @CONDICION INTEGER, " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "       @NUMERO INTEGER, " & vbCrLf & _
                  "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESOPROTER), 0) + 1 FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTO) " & vbCrLf & _
                  "       SET @CONDICION = 10 " & vbCrLf & _
                  "       SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "       AND D.IP = @PIP " & vbCrLf & _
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
                  "       @NUMEROCOMPROBANTE, " & codMoneda & ", @PCOTIZACION1, @PCOTIZACION2, @PFECHA, GETDATE()) " & vbCrLf & _
                  "       UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                  "       WHERE IP = @PIP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & " " & _
                  "       SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.Parameters.Clear()
            ' Nothing is swapped for an empty string so these parameters always carry a value; the
            ' two cotizaciones are passed as given.
            cmd.Parameters.AddWithValue("@PIP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@PFECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@PCOTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@PCOTIZACION2", cotizacion2)
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            ' The reader is closed here because the same command runs the detail statements next;
            ' if no row came back, codIngresoProducto keeps its default of 0.
            If dr.HasRows Then
                dr.Read()
                codIngresoProducto = dr.Item("CODIGO")
                numIngresoProducto = dr.Item("NUMERO")
                dr.Close()
            End If

            For i = 0 To dtDetalle.Rows.Count - 1
                ' Quantities come in local format with '.' for thousands and ',' for decimals;
                ' removing the dots and then turning the comma into a dot turns '1.234,5' into
                ' '1234.5' before it is sent as a parameter. Costs get the same treatment.
                cantidad = dtDetalle.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtDetalle.Rows(i).Item("Costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                sql = ""
                ' Each line inserts its detail row under the new header key and then shifts the
                ' product's costs. SET expressions see the row as it was before the update, so
                ' COSTOANTERIOR receives the old ULTIMOCOSTO while ULTIMOCOSTO and COSTOPP both
                ' take the new cost. LIN, CODPRODUCTO and CODORDEN go into the text as they come
                ' from the table.
                sql = " INSERT INTO PRODUCCIONPREMEZCLAINGRESOPRODUCTODET(CODLINEA, CODINGRESOPROTER, CODPRODUCTO, " & vbCrLf & _
                      "       CANTIDAD, COSTO, CODORDENPRODUCCION) " & vbCrLf & _
                      "       VALUES(" & dtDetalle.Rows(i).Item("LIN") & ", " & codIngresoProducto & ", " & dtDetalle.Rows(i).Item("CODPRODUCTO") & ", " & vbCrLf & _
                      "       @PCANTIDAD, @PCOSTO, " & dtDetalle.Rows(i).Item("CODORDEN") & ") " & vbCrLf & _
                      "       " & vbCrLf & _
                      "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                      "       ULTIMOCOSTO = @PCOSTO, " & vbCrLf & _
                      "       COSTOPP = @PCOSTO " & vbCrLf & _
                      "       WHERE CODPRODUCTO = " & dtDetalle.Rows(i).Item("CODPRODUCTO") & ""
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@PCOSTO", costo)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' First day of the entry's month, used as ULTIMOINVENTARIO for newly created stock
            ' rows. CDate parses fecha with the current culture, and Month is not zero-padded, so
            ' a March date gives '01/3/' followed by the year.
            Dim fec As String = "01/" & CDate(fecha).Month & "/" & CDate(fecha).Year

            ' A second pass over the same lines adds each quantity to the stock of codSucursal;
            ' codSucursalPertenece is used only for the numbering above.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                ' When the product has no stock row for this branch, one is created with the
                ' entered quantity and zero initial stock; otherwise the quantity is added to
                ' CANTIDAD, so 50 plus 12.5 gives 62.5.
                sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf & _
                      "       DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf & _
                      "       SET @CODPRODUCTO = " & dtDetalle.Rows(i).Item("CODPRODUCTO") & " " & vbCrLf & _
                      "       SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                      "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                      "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,  FECGRA )" & vbCrLf & _
                      "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @PCANTIDAD, 0, '" & fec & "' , GETDATE()) " & vbCrLf & _
                      "       END " & vbCrLf & _
                      "       ELSE " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @PCANTIDAD " & vbCrLf & _
                      "           WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                      "       END "
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Parameters are cleared before the audit call, which receives the shared command
            ' still bound to this transaction; the flag arguments 1, 0, 0 here differ from the 0,
            ' 0, 1 that Eliminar passes.
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Ingreso de Producción de Pre-Mezcla para Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numIngresoProducto & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtDetalle.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' On success the new header key is returned, at least 1 by the MAX plus one rule,
            ' while the Catch returns 0.
            myTrans.Commit()
            Return codIngresoProducto
        Catch ex As Exception
            ' If the rollback itself throws while the transaction still has a connection, 0 is
            ' returned with no message; otherwise the original error is shown and 0 returned.
            Try
                myTrans.Rollback("InsertarIngresoProducto")
            Catch ex3 As Exception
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

    '*******************************FUNCION QUE ELIMINA UN COMPROBANTE DE INGRESO DE PRODUCTO*************************************
    Public Function Eliminar(ByVal codIngreso As Long, ByVal numero As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, _
                         ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, _
                         ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                         ByVal dtDetalle As DataTable) As Boolean

        ' The entry is reversed from the detail rows the caller passes in, not reread from the
        ' database, so dtDetalle must hold the products and quantities that were entered. Product
        ' costs and the DETPC counter are left as they are.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            Dim i As Integer
            For i = 0 To dtDetalle.Rows.Count - 1
                ' DataTable column lookup falls back to a case-insensitive match, so a 'Cantidad'
                ' column is found too. The same conversion turns '2.000,75' into '2000.75', which
                ' is then subtracted from the branch stock.
                cantidad = dtDetalle.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @PCANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & dtDetalle.Rows(i).Item("CODPRODUCTO") & ""
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            sql = ""
            ' Detail rows are deleted before the header so no detail is left pointing at a removed
            ' header key.
            sql = "DELETE FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTO WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Same audit call as Insertar, with the passed-in number and the flag arguments 0, 0,
            ' 1.
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Ingreso de Producción de Pre-Mezcla para Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtDetalle.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception

            ' Only a SqlException from the rollback is caught here; the result is False either
            ' way, and no message box is shown.
            Try
                myTrans.Rollback("EliminarIngresoProducto")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    '*********************************FUNCION QUE RECORRE LOS CODIGOS DE INGRESO DE PRODUCTO************************************
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        ser.Abrir(sqlc)
        ' Rows are cleared first so repeated calls do not pile up; a caller holding an earlier
        ' result sees it refilled, because the same table object is returned.
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODINGRESOPROTER FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTO WHERE CODEMPRESA = " & codEmpresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            ' On error the message is shown and the table is returned empty or partly filled.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    '******************************FUNCION QUE RECORRE LAS DESCRIPCIONES DE UN INGRESO ESPECIFICO********************************
    Public Function DsRecorrerDescripcion(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Inner joins mean a header with no matching voucher type, branch, provider or currency
        ' returns no row. Style 103 formats the date as dd/mm/yyyy, and the provider is shown as
        ' surname, a space and given name, trimmed.
        sql = "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
              "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS PROVEEDOR, " & _
              "PT.NUMCOMPROBANTE AS NUMERO, CONVERT(VARCHAR(10), PT.FECHACOMPROBANTE, 103) AS FECHACOMPROBANTE, " & _
              "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              "PT.COTIZACION1, PT.COTIZACION2 " & _
              "FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTO PT INNER JOIN TIPOCOMPROBANTE T " & _
              "ON PT.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN SUCURSAL S ON PT.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN PROVEEDOR P ON PT.CODPROVEEDOR = P.CODPROVEEDOR INNER JOIN MONEDA M " & _
              "ON PT.CODMONEDA = M.CODMONEDA WHERE PT.CODINGRESOPROTER = " & codIngresoProducto & ""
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

    Public Function DrRecorrerDetalle(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtIngresoProducto.Rows.Clear()
        sql = ""
        ' Each detail line is joined to its product and production order; the voucher columns and
        ' NUMERO describe the order's voucher, not the entry's, and inner joins drop lines whose
        ' product or order is missing.
        sql = "SELECT PI.CODINGRESOPROTER, P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PI.CANTIDAD, PI.COSTO, " & _
              "T.CODCOMPROBANTE AS CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, OPC.CODORDENPRODUCCION AS CODORDENPRODUCCION, " & _
              "RTRIM(OPC.NUMEROOP) AS NUMERO " & _
              "FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET PI " & _
              "INNER JOIN PRODUCTOS P ON PI.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN ORDENPRODUCCIONPREMEZCLA OPC ON PI.CODORDENPRODUCCION = OPC.CODORDENPRODUCCION " & _
              "INNER JOIN TIPOCOMPROBANTE T ON OPC.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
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
    ''' Returns a message and sets estado through ByRef. Estado is 1, with an explanatory text, when
    ''' the order has no quantity for that product (no detail row or quantity 0); otherwise estado
    ''' is 0 and the message is '0'.
    ''' </summary>
    Public Function VerificaCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long, ByVal cantidad As String, ByRef estado As Integer) As String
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
        "        SET @CODORDENPRODUCCION = " & codOrdenProduccion & " " & _
        "       SET @CODPRODUCTO = " & codProducto & " " & _
        "       SET @CANTIDADINGRESADA = @PCANTIDAD " & _
        "       SET @MENSAJE = '0' " & _
        "       SET @ESTADO = 0  " & _
        "		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONPREMEZCLADETALLE " & _
        "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
        "		AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
        "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET " & _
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
        Dim mensaje As String
        Try
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            ' The batch yields a single row; if an exception occurs, mensaje stays Nothing and
            ' estado keeps the caller's value after the message box.
            While dr.Read
                mensaje = dr.Item("MENSAJE")
                estado = dr.Item("ESTADO")
            End While


            Return mensaje
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Not dr Is Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return mensaje
    End Function

    ''' <summary>
    ''' Returns how much of the order line is still to be entered: order quantity minus the sum
    ''' already recorded in entry details. An order of 100 with 35 received gives 65, nothing
    ''' received gives 100, and no order line gives 0. A received total above the order gives a
    ''' negative result, so 100 and 120 give -20.
    ''' </summary>
    Public Function DevuelveCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long) As Decimal
        ser.Abrir(sqlc)
        Dim cant As Decimal
        sql = ""
        sql = " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
        "	    @CODPRODUCTO AS NUMERIC(18), " & _
        "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
        "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
        "	    @CANTIDAD AS NUMERIC(18,5)" & _
        "        SET @CODORDENPRODUCCION = " & codOrdenProduccion & " " & _
        "       SET @CODPRODUCTO = " & codProducto & "  " & _
        "		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONPREMEZCLADETALLE " & _
        "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
        "		AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
        "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET " & _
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
            dr = cmd.ExecuteReader()
            ' cant comes from the single result row; on an exception the message box is shown and
            ' 0 is returned.
            If dr.HasRows = True Then
                While dr.Read
                    cant = dr.Item("CANTIDAD")
                End While
            Else
                cant = 0
            End If

            Return cant
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Not dr Is Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

End Class
