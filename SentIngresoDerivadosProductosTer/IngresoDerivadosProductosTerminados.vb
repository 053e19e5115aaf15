' Records, reverses and reads production receipts of derived finished products in SQL Server, and
' checks received quantities against production orders. Insertar runs in one transaction: it
' writes a header with a generated code and the next free voucher number, then writes detail lines
' that also overwrite product costs, adds the quantities to per-branch stock, and writes an audit
' movement before committing. Eliminar takes the stock back off and deletes the detail and header
' rows in one transaction. The read methods refill class-level DataTables. VerificaCantidad and
' DevuelveCantidad compare a quantity with the order quantity minus what earlier receipts already
' brought in. Every method uses the same connection, command and fields, so one instance must not
' run two calls at once.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class IngresoDerivadosProductosTerminados

    ''' <summary>
    ''' Helpers shared by Insertar and Eliminar to build the audit movement from descriptions looked
    ''' up by code.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' One connection and one command are reused by every method. Insertar and Eliminar attach
    ''' their transaction to cmd, and every method sets cmd.Connection again before it runs.
    ''' </summary>
    Dim sqlc As SqlClient.SqlConnection
    Dim cmd As SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' Hold detail quantities and costs as text while they are turned from display format into
    ''' invariant format. "1.234,50" loses its "." to become "1234,50", then "," becomes ".", giving
    ''' "1234.50", which parses as 1234.5.
    ''' </summary>
    Dim cantidad As String
    Dim costopromedio As String
    Dim costo As String

    ''' <summary>
    ''' Each read method clears its table and refills the same instance, so a table a caller got
    ''' earlier is overwritten by the next call of that method.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtIngresoProducto As New DataTable("INGRESOPRODUCTO")
    ''' <summary>
    ''' i drives both loops in Insertar. Eliminar declares its own local i.
    ''' </summary>
    Dim i, ii As Integer
    ''' <summary>
    ''' Only creates the objects. Each method opens the connection with ser.Abrir and closes it with
    ''' ser.Cerrar.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    ''' <summary>
    ''' Returns the new CODINGRESOPROTER, or 0 on failure. Codes start at 1, so 0 never collides
    ''' with a real code. The quotations must use "." as the decimal mark. fecha must parse with
    ''' CDate. dtDetalle needs the columns Cantidad, Costo, LIN, CODPRODUCTO and CODORDEN.
    ''' </summary>
    Public Function Insertar(ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codSucursalPertenece As Long, _
                             ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, ByVal codMoneda As Long, _
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtDetalle As DataTable, _
                             ByVal codigo_ip As String) As Long
        Dim resultado As Long
        Dim numero As String
        ser.Abrir(sqlc)
        ' The transaction is named so the rollback below can refer to it by the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""

            ' One batch does the whole header step. @CODIGO is MAX+1, so an empty table gives 1.
            ' @NUMERO starts at DETPC.ULTIMO+1 for this company, owning branch, IP and voucher
            ' type. The loop then probes upward until no header uses that number for the voucher
            ' type: if ULTIMO is 41 and 42 is taken, it settles on 43. It inserts the header,
            ' writes the chosen number back to ULTIMO and returns the code and number as one row.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "       @CONDICION INTEGER, " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "       @NUMERO INTEGER, " & vbCrLf & _
                  "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESOPROTER), 0) + 1 FROM PRODUCCIONDERIVADOINGRESOPRODUCTO) " & vbCrLf & _
                  "       SET @CONDICION = 10 " & vbCrLf & _
                  "       SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "       AND D.IP = @IP " & vbCrLf & _
                  "       AND D.CODCOMPROBANTE = " & codComprobante & ") " & vbCrLf & _
                  "       WHILE @CONDICION = 10 " & vbCrLf & _
                  "	    BEGIN " & vbCrLf & _
                  "		    SELECT @EXISTE=ISNULL(MAX(CODINGRESOPROTER),0) " & vbCrLf & _
                  "           FROM PRODUCCIONDERIVADOINGRESOPRODUCTO " & vbCrLf & _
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
                  "       INSERT INTO PRODUCCIONDERIVADOINGRESOPRODUCTO(CODINGRESOPROTER, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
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
            ' If turns Nothing into an empty string, so the parameter still carries a value.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", Decimal.Parse(cotizacion1, CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@COTIZACION2", Decimal.Parse(cotizacion2, CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            ' The reader has to be closed before the next commands can run on this connection.
            dr = cmd.ExecuteReader()

            If dr.HasRows Then
                dr.Read()
                ' resultado is put straight into every detail INSERT below, and numero is used
                ' only in the audit text.
                resultado = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If

            ' For each detail row, inserts the line and shifts the product's costs. SET reads the
            ' values from before the update, so COSTOANTERIOR gets the old ULTIMOCOSTO.
            ' ULTIMOCOSTO and COSTOPP both take the line cost. If one product appears twice, the
            ' later line's cost is the one that stays.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtDetalle.Rows(i)("Costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")


                sql = ""
                sql = " INSERT INTO PRODUCCIONDERIVADOINGRESOPRODUCTODET(CODLINEA, CODINGRESOPROTER, CODPRODUCTO, " & vbCrLf & _
                      "       CANTIDAD, COSTO, CODORDENPRODUCCION) " & vbCrLf & _
                      "       VALUES(@LIN, " & resultado & ", @PRODUCTO, " & vbCrLf & _
                      "       @CANTIDAD, @COSTO, @ORDEN) " & vbCrLf & _
                      "       " & vbCrLf & _
                      "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                      "       ULTIMOCOSTO = @COSTO, " & vbCrLf & _
                      "       COSTOPP = @COSTO " & vbCrLf & _
                      "       WHERE CODPRODUCTO = @PRODUCTO"


                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@LIN", dtDetalle.Rows(i)("LIN"))
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@COSTO", Decimal.Parse(costo, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@ORDEN", dtDetalle.Rows(i)("CODORDEN"))
                cmd.ExecuteNonQuery()
            Next

            ' First day of the month of fecha, built without zero padding: month 3 gives "01/3/"
            ' plus the year. The server interprets this literal, and it is stored as
            ' ULTIMOINVENTARIO only when a product-branch row is created.
            Dim fechaInicioMes As String = "01/" & CDate(fecha).Month & "/" & CDate(fecha).Year

            ' Second pass over the same rows adds each quantity to the branch stock. A missing
            ' PRODUCTOSUCURSAL row is created with that quantity and STOCKINICIAL 0, and an
            ' existing row is increased.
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
                      "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,  FECGRA )" & vbCrLf & _
                      "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, 0, '" & fechaInicioMes & "' , GETDATE()) " & vbCrLf & _
                      "       END " & vbCrLf & _
                      "       ELSE " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf & _
                      "           WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                      "       END "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                cmd.ExecuteNonQuery()
            Next

            ' Clears the last loop's parameters so the audit call gets cmd with an empty
            ' collection. cmd still carries the open transaction.
            cmd.Parameters.Clear()
            ' The byte flags 1,0,0 here and 0,0,1 in Eliminar tell an insertion apart from a
            ' deletion in the audit record.
            auditoria.InsertarMovimiento("Ingreso de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", _
                                        funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtDetalle.Rows.Count, _
                                        Convert.ToByte(1), Convert.ToByte(0), Convert.ToByte(0), codUsuario, codEmpresa, cmd)
            ' Commits only after the header, details, stock and audit steps have all run. Any
            ' exception before this point goes to the rollback below.
            myTrans.Commit()
            Return resultado
        Catch ex As Exception
            ' Rollback has its own Try. If it fails while the transaction still has a connection,
            ' the method returns 0 without a message. Otherwise the original error is shown and 0
            ' is returned.
            Try
                myTrans.Rollback("InsertarIngresoProducto")
            Catch exs As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            MsgBox(ex.ToString)
            Return 0
        Finally
            ' Runs on every return path, including the early ones in Catch.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Reverses a receipt. dtDetalle must hold the same lines with "cantidad" and CODPRODUCTO,
    ''' because the stock is reduced by exactly those quantities. numero, the quotations and fecha
    ''' are used only for the audit text. Returns True after the commit and False otherwise, with no
    ''' message.
    ''' </summary>
    Public Function Eliminar(ByVal codIngreso As Long, ByVal numero As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, ByVal codMoneda As Long, _
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtDetalle As DataTable) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim i As Integer
            ' Subtracts each line from the branch stock. When no PRODUCTOSUCURSAL row exists for
            ' the product, the UPDATE affects nothing.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")


                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD" & _
                      " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @PRODUCTO"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.ExecuteNonQuery()
            Next
            ' The two DELETE statements take no parameters, so the collection is emptied first.
            cmd.Parameters.Clear()

            sql = ""
            ' Detail rows go first, then the header they point to, all inside the same
            ' transaction.
            sql = "DELETE FROM PRODUCCIONDERIVADOINGRESOPRODUCTODET WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONDERIVADOINGRESOPRODUCTO WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            ' Same audit call as in Insertar, with the deletion flag pattern 0,0,1.
            auditoria.InsertarMovimiento("Ingreso de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", _
                                        funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtDetalle.Rows.Count, _
                                        Convert.ToByte(0), Convert.ToByte(0), Convert.ToByte(1), codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Only a SqlException from Rollback is caught here. Every path through this Catch ends
            ' in False.
            Try
                myTrans.Rollback("EliminarIngresoProducto")
            Catch ex2 As SqlException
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
    ''' Returns every receipt code for the company. There is no ORDER BY, so the order is whatever
    ''' the server returns. On error the message is shown and the cleared, possibly partial table is
    ''' still returned.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODINGRESOPROTER FROM PRODUCCIONDERIVADOINGRESOPRODUCTO WHERE CODEMPRESA = " & codEmpresa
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
    ''' Fills one header row with descriptions from the joined lookup tables. Because these are
    ''' inner joins, a header whose voucher type, branch, supplier, currency or user row is missing
    ''' gives an empty table. Style 103 formats dates as dd/mm/yyyy, and style 108 cut to five
    ''' characters gives hh:mi.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""

        sql = "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, S.CODSUCURSAL, " & _
              "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
              "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS PROVEEDOR, PT.NUMCOMPROBANTE AS NUMERO, " & _
              "CONVERT(VARCHAR(10), PT.FECHACOMPROBANTE, 103) AS FECHACOMPROBANTE, " & _
              "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              "PT.COTIZACION1, PT.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & _
              "CONVERT(VARCHAR(10), PT.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PT.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              "FROM PRODUCCIONDERIVADOINGRESOPRODUCTO PT " & _
              "INNER JOIN TIPOCOMPROBANTE T ON PT.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "INNER JOIN SUCURSAL S ON PT.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN PROVEEDOR P ON PT.CODPROVEEDOR = P.CODPROVEEDOR " & _
              "INNER JOIN MONEDA M ON PT.CODMONEDA = M.CODMONEDA " & _
              "INNER JOIN USUARIO U ON PT.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              "WHERE PT.CODINGRESOPROTER = " & codIngresoProducto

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
    ''' Returns the receipt's lines with product data and the production order each line came from.
    ''' The voucher type joined here belongs to the order, not to the receipt. Inner joins drop any
    ''' line whose product or order is missing.
    ''' </summary>
    Public Function DrRecorrerDetalle(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtIngresoProducto.Rows.Clear()
        sql = ""

        sql = "SELECT PI.CODINGRESOPROTER, P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              "PI.CANTIDAD, PI.COSTO, " & _
              "T.CODCOMPROBANTE AS CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, OPC.CODORDENPRODUCCION AS CODORDENPRODUCCION, " & _
              "RTRIM(OPC.NUMEROOP) AS NUMERO " & _
              "FROM PRODUCCIONDERIVADOINGRESOPRODUCTODET PI " & _
              "INNER JOIN PRODUCTOS P ON PI.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN ORDENPRODUCCIONDERIVADO OPC ON PI.CODORDENPRODUCCION = OPC.CODORDENPRODUCCION " & _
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
    ''' Returns '0' with estado 0 when the quantity is acceptable, or an error text with estado 1.
    ''' cantidad is reformatted like the detail quantities before it is parsed. On exception a
    ''' message box is shown, the result is Nothing and estado keeps its incoming value.
    ''' </summary>
    Public Function VerificaCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long, ByVal cantidad As String, ByRef estado As Integer) As String
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")

        ser.Abrir(sqlc)

        sql = ""
        ' Example with an order quantity of 100 and 80 already received: entering 30 gives 110 >
        ' 100 and is rejected, while entering 20 gives exactly 100 and passes. An order line that
        ' is missing or has quantity 0 is always rejected. With nothing received yet, the entry
        ' alone is compared with the order quantity.
        sql = " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
              "	    @CODPRODUCTO AS NUMERIC(18), " & _
              "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
              "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
              "	    @CANTIDADINGRESADA AS NUMERIC(18,5), " & _
              "       @ESTADO AS TINYINT, " & _
              "	    @MENSAJE AS VARCHAR(100) " & _
              "        SET @CODORDENPRODUCCION = " & codOrdenProduccion & "" & _
              "        SET @CODPRODUCTO = " & codProducto & "" & _
              "        SET @CANTIDADINGRESADA = @CANTIDADPARAM" & _
              "        SET @MENSAJE = '0'" & _
              "        SET @ESTADO = 0  " & _
              "		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONDERIVADODETALLE " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
              "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONDERIVADOINGRESOPRODUCTODET " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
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
            cmd.Parameters.AddWithValue("@CANTIDADPARAM", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
            dr = cmd.ExecuteReader()

            ' The batch always selects exactly one row, so the loop reads it once.
            While dr.Read
                mensaje = dr("MENSAJE")
                estado = dr("ESTADO")
            End While
            Return mensaje
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return mensaje
    End Function

    Public Function DevuelveCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long) As Decimal
        ser.Abrir(sqlc)

        sql = ""
        sql = " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
              "	    @CODPRODUCTO AS NUMERIC(18), " & _
              "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
              "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
              "	    @CANTIDAD AS NUMERIC(18,5)" & _
              "        SET @CODORDENPRODUCCION = " & codOrdenProduccion & "" & _
              "        SET @CODPRODUCTO = " & codProducto & "  " & _
              "		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONDERIVADODETALLE " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
              "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONDERIVADOINGRESOPRODUCTODET " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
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

            Dim cantidad As Decimal
            ' The final SELECT always yields a row, so the Else is only a guard.
            If dr.HasRows = True Then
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
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        ' Reached only after an exception. Nothing converts to 0 for a Decimal return.
        Return Nothing
    End Function

End Class
