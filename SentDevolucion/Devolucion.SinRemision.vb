' Records, deletes, voids and reads sales returns in SQL Server: a DEVOLUCION header with
' DEVOLUCIONDETALLE lines, plus the branch stock in PRODUCTOSUCURSAL and, when voiding, the
' installment balances in FACTURACOBRAR. The methods share one connection, command, reader and
' adapter held as fields. Each method opens the connection through ser.Abrir, resets the command
' text and parameters, and closes the connection in Finally, so calls on one instance must not
' overlap. insertar, eliminar and anular run their statements in one named transaction on the
' shared command and pass that command to auditoria.InsertarMovimiento, so the audit row commits
' or rolls back with them. Read methods refill DataTable fields that are reused on every call.
Imports System.Data.SqlClient
Public Class Devolucion
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Used only by anular, to read the installments of a sale when a credit return is voided.
    ''' </summary>
    Dim ZalroRex As New ZalroRex.Cobranzas
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Connection, command, transaction, SQL text, reader and adapter are shared by every method of
    ''' the instance. A method reassigns Connection and CommandText before use, and the reader has
    ''' to be closed before the same connection runs another command.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Result tables kept between calls. Each read method clears the rows of its own table before
    ''' filling it again, so a table returned earlier changes when the same method runs again.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtPrioridad As New DataTable("PRIORIDAD")
    Dim dt As New DataTable
    ''' <summary>
    ''' Maps Nothing, or the text NULL in any letter case with surrounding spaces ignored, to
    ''' DBNull.Value, so callers can pass "Null" to store a database NULL. Any other text is
    ''' returned unchanged, for example "12.5" stays "12.5".
    ''' </summary>
    Private Function ValorSql(ByVal valor As String) As Object
        If valor Is Nothing OrElse String.Equals(valor.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return valor
    End Function
    ''' <summary>
    ''' Inserts a return header, its lines and a CONTROLSALDO row in one transaction. The stock of
    ''' every returned product goes up by the quantity returned. Returns the new CODDEVOLUCION, or 0
    ''' if any step throws and the transaction is rolled back. The amounts arrive as text and are
    ''' sent as parameters, so they must already be in a form SQL Server can convert.
    ''' </summary>
    Public Function insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_cliente As Long, ByVal codigo_comprobante As Integer, ByVal numero_Devolucion As String, ByVal fecha_Devolucion As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_Devolucion As String, ByVal total_descuento As String, ByVal codventas As String, ByVal porcendescuento As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal codvendedor As Long, ByVal numerodevolucion As String, ByVal timbrado As String, ByVal observacion As String, ByVal motivoemision As String, ByVal modalidadpago As Integer) As Long
        Dim salida As Long
        Dim i As Integer
        Dim cantidad, precioventabruto, precioventaneto, precioventalista, costopromedio, ultimocosto, iva, desc, porcencomi As String
        ser.Abrir(sqlc)
        ' The transaction is named, and the Catch block rolls back by that same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDevoluciones")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim totalDevolucion As String
        ' Separate copy of the total, because the CONTROLSALDO IMPORTE may be forced to 0 below
        ' while IMPORTEDEVOLUCION keeps the full total.
        totalDevolucion = total_Devolucion

        ' A sale code of 0 means no linked sale. It is replaced by the text Null, which ValorSql
        ' sends as DBNull, so CODVENTA is stored as NULL and the INICIOVALIDEZTIMBRADO lookup by
        ' @CODVENTA also gives NULL.
        If codventas = 0 Then
            codventas = "Null"
        End If

        ' ESTADO 0 marks an active return. anular sets it to 1, cantidad_devuelta counts only 0,
        ' and eliminar reverses stock only for 0.
        Dim vestado As Integer = 0
        Try
            sql = ""
            ' One batch. It takes the next CODDEVOLUCION as MAX+1, then searches from
            ' @NUMERODEVOLUCION for a number not yet used with the same TIMBRADO and
            ' CODCOMPROBANTE, adding 1 while a match exists. For example, if 15 and 16 are taken,
            ' 17 is stored. The addition turns the varchar into an integer, so the number must be
            ' numeric text, and '0000015' would become '16'. The batch also writes @ULTIMO into
            ' DETPC and selects the new code as CODIGO.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE VARCHAR(20), @NUMORDEN VARCHAR(20), @CODIGO AS NUMERIC(18), @INICIOTIMBRADO AS DATETIME " & _
                  " SET @CODIGO = (SELECT ISNULL(MAX(CODDEVOLUCION), 0) + 1 FROM DEVOLUCION)" & _
                  " SET  @CONDICION = 10 /*SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codigo_comprobante & ") */ SET @NUMORDEN = @NUMERODEVOLUCION WHILE @CONDICION = 10 " & _
                  "	BEGIN " & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODDEVOLUCION),0)" & _
                  " FROM DEVOLUCION       " & _
                  " WHERE NUMDEVOLUCION = @NUMORDEN AND " & _
                  "TIMBRADO = @TIMBRADO " & _
                  "AND CODCOMPROBANTE = " & codigo_comprobante & " " & _
                  "		IF @EXISTE = 0 " & _
                  "			BEGIN " & _
                  "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                  "				SET @CONDICION=20 " & _
                  "			END " & _
                  "		ELSE " & _
                  "			BEGIN " & _
                  "				SET @NUMORDEN = @NUMORDEN + 1 " & _
                  "			END " & _
                  "		END" & _
                  " SET @INICIOTIMBRADO = (SELECT INICIOVALIDEZTIMBRADO FROM VENTAS WHERE CODVENTA = @CODVENTA)" & vbCrLf & _
                  "INSERT INTO DEVOLUCION" & _
            "(CODDEVOLUCION, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
            "CODCOMPROBANTE, NUMDEVOLUCION, FECHADEVOLUCION, CODVENTA, COTIZACION1, COTIZACION2, " & _
            "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDEVOLUCION, TOTALDESCUENTO, " & _
            "PORCENTAJEDESCUENTO, FECGRA, CODVENDEDOR, ESTADO, TIMBRADO, OBSERVACION, INICIOVALIDEZTIMBRADO, CODMOTIVOEMISION) " & _
            " VALUES (@CODIGO, " & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & codigo_comprobante & ", " & _
            "@NUMEROCOMPROBANTE,'" & fecha_Devolucion & "', @CODVENTA, @COTIZACION1, @COTIZACION2, @TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, @TOTALDEVOLUCION, @TOTALDESCUENTO, @PORCENDESCUENTO,GETDATE(), " & codvendedor & ", " & vestado & ", @TIMBRADO, @OBSERVACION, " & "@INICIOTIMBRADO, @MOTIVOEMISION)" & _
            "UPDATE DETPC SET ULTIMO = @ULTIMO WHERE IP = @IP AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & _
            " SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Nothing strings are sent as empty text rather than failing AddWithValue.
            cmd.Parameters.AddWithValue("@NUMERODEVOLUCION", If(numero_Devolucion, ""))
            cmd.Parameters.AddWithValue("@TIMBRADO", If(timbrado, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@CODVENTA", ValorSql(codventas))
            cmd.Parameters.AddWithValue("@COTIZACION1", ValorSql(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", ValorSql(cotizacion2))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", ValorSql(total_exenta))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", ValorSql(total_gravada))
            cmd.Parameters.AddWithValue("@TOTALIVA", ValorSql(total_iva))
            cmd.Parameters.AddWithValue("@TOTALDEVOLUCION", ValorSql(total_Devolucion))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", ValorSql(total_descuento))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", ValorSql(porcendescuento))
            cmd.Parameters.AddWithValue("@MOTIVOEMISION", ValorSql(motivoemision))
            ' DETPC.ULTIMO takes numerodevolucion, a different argument from numero_Devolucion,
            ' not the number the batch settled on.
            cmd.Parameters.AddWithValue("@ULTIMO", ValorSql(numerodevolucion))
            ' The final SELECT gives one row with CODIGO. If no row comes back, salida stays 0 and
            ' the detail lines would point at code 0.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                salida = dr("CODIGO")
                ' Closing the reader here is required before the detail commands can run on the
                ' same connection.
                dr.Close()

            End If
            cmd.Parameters.Clear()
            sql = ""
            ' One batch per detail row. It inserts the line with LINEANUMERO set to the zero-based
            ' row index, which DsRecorrerDetalle later orders by. It then adds the quantity to the
            ' branch stock, creating the PRODUCTOSUCURSAL row with STOCKINICIAL 0 and
            ' ULTIMOINVENTARIO set to the return date when the product has none there yet.
            For i = 0 To detalles.Rows.Count - 1
                ' The grid values use dots as thousands separators and a comma as the decimal
                ' mark. Removing dots and then swapping the comma gives SQL-ready text, for
                ' example "1.234,50" becomes "1234.50". The order matters: swapping first would
                ' remove the decimal point.
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precioventabruto = detalles.Rows(i).Item("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")
                precioventaneto = detalles.Rows(i).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")
                precioventalista = detalles.Rows(i).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")
                costopromedio = detalles.Rows(i).Item("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                ultimocosto = detalles.Rows(i).Item("ultimocosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")
                ' The poriva and pordesc columns feed the IVA and [DESC] fields of the line.
                iva = detalles.Rows(i).Item("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")
                desc = detalles.Rows(i).Item("pordesc")
                desc = desc.Replace(".", "")
                desc = desc.Replace(",", ".")
                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                sql = ""
                sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
                sql = sql & "INSERT INTO DEVOLUCIONDETALLE" & _
                "(CODPRODUCTO, CODDEVOLUCION, CANTIDADDEVUELTA, PRECIOBRUTO, PRECIONETO, " & _
                "COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], LINEANUMERO) " & _
                "VALUES " & _
                "(@PRODUCTO, " & salida & ", @CANTIDAD, @PRECIOBRUTO, " & _
                "@PRECIONETO, @COSTOPROMEDIO, @COSTOULTIMO, " & _
                "@IVA, @DESC, " & i & ") " & _
                      "SET @CODPRODUCTO = @PRODUCTO " & vbCrLf & _
                      "SET @CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf & _
                      "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                      "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                      "BEGIN " & _
                      "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                      "   WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                      "END " & vbCrLf & _
                      "ELSE " & _
                      "BEGIN " & _
                      "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD, " & _
                      "   STOCKINICIAL,ULTIMOINVENTARIO,FECGRA) " & _
                      "   VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD, 0, '" & fecha_Devolucion & "', GETDATE()) " & _
                      "END " & vbCrLf
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' The product code is passed in whatever type the DataTable holds it.
                cmd.Parameters.AddWithValue("@PRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorSql(cantidad))
                cmd.Parameters.AddWithValue("@PRECIOBRUTO", ValorSql(precioventabruto))
                cmd.Parameters.AddWithValue("@PRECIONETO", ValorSql(precioventaneto))
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", ValorSql(costopromedio))
                cmd.Parameters.AddWithValue("@COSTOULTIMO", ValorSql(ultimocosto))
                cmd.Parameters.AddWithValue("@IVA", ValorSql(iva))
                cmd.Parameters.AddWithValue("@DESC", ValorSql(desc))
                cmd.ExecuteNonQuery()

            Next
            cmd.Parameters.Clear()

            ' INSERTAR MOVIMIENTO
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & " ", numero_Devolucion & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_Devolucion, Now.ToShortDateString, "", total_Devolucion, detalles.Rows.Count, 1, 0, 0, codigo_usuario, codigo_empresa, cmd)

            ' FIN INSERTAR MOVIMIENTO

            If modalidadpago = 1 Then

                ' For modalidadpago 1, which anular treats as a credit sale, IMPORTE in
                ' CONTROLSALDO is stored as 0 while IMPORTEDEVOLUCION keeps the full total.
                totalDevolucion = 0

            End If
            sql = ""
            ' Links the new return to the customer's balance control. The company code is written
            ' as a quoted literal.
            sql = " INSERT INTO CONTROLSALDO (CODDEVOLUCION,CODCLIENTE,IMPORTEDEVOLUCION,IMPORTE,FECGRA,CODEMPRESA) " & vbCrLf &
                  " VALUES(" & salida & "," & codigo_cliente & ",@IMPORTEDEVOLUCION, @IMPORTE, GETDATE(), '" & codigo_empresa & "' )"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IMPORTEDEVOLUCION", If(total_Devolucion, ""))
            cmd.Parameters.AddWithValue("@IMPORTE", If(totalDevolucion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' Commit the transaction.
            myTrans.Commit()
            Return salida
        Catch ex As Exception
            ' The user sees the error text, the named transaction is undone, and 0 tells the
            ' caller that nothing was saved.
            MsgBox("Error" & vbCrLf & ex.Message)
            myTrans.Rollback("InsertarDevoluciones")
            Return 0
        Finally
            ' The connection is closed directly and then handed to ser.Cerrar, whether the method
            ' succeeded or failed.
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Permanently deletes a return's lines and header and logs the movement, all in one
    ''' transaction. Returns False, with no message, if anything throws. The local myTrans hides the
    ''' field of the same name.
    ''' </summary>
    Public Function eliminar(ByVal cod_Devolucion As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_moneda As Long, ByVal codigo_comprobante As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha_devolucion As String, ByVal total_devolucion As String, numdevolucion As String, estado As String) As Boolean
        ser.Abrir(sqlc)
        Dim myTrans As SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDevolucion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim i As Integer
            Dim cantidad As String
            ' Only an active return (estado "0") still has its quantities added to stock by
            ' insertar, so only then are they subtracted here. A voided return already had its
            ' stock taken back by anular. Unlike anular, this subtraction does not check
            ' ACTUALIZARSTOCK.
            If estado.Trim = "0" Then
                For i = 0 To detalles.Rows.Count - 1
                    ' Same comma-decimal to dot-decimal conversion as in insertar, for example
                    ' "2,5" becomes "2.5".
                    cantidad = detalles.Rows(i).Item("cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", ValorSql(cantidad))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                    cmd.ExecuteNonQuery()
                Next
                cmd.Parameters.Clear()
            End If
            ' DETALLE Devolucion
            sql = ""
            ' The lines are deleted before the header they belong to.
            sql = "DELETE FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & cod_Devolucion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' CABECERA Devolucion
            sql = ""
            sql = "DELETE FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod_Devolucion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' INSERTAR MOVIMIENTO
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & " ", numdevolucion, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_devolucion, Now.ToShortDateString, "", total_devolucion, detalles.Rows.Count, 0, 0, 1, codigo_usuario, codigo_empresa, cmd)

            ' FIN INSERTAR MOVIMIENTO
            myTrans.Commit()
            Return True
        Catch ex As Exception
            myTrans.Rollback("EliminarDevolucion")
            Return False
        Finally
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists the return codes of one company. Errors are ignored, so on failure the caller gets the
    ''' table with its rows cleared, or only partly filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CODDEVOLUCION AS CODDEVOLUCION " & _
                  "FROM DEVOLUCION WHERE CODEMPRESA = " & codigo_empresa & ""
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
    ''' Loads one return header with the descriptions of its branch, voucher type, customer, seller
    ''' and currency. Dates come back as dd/mm/yyyy text (style 103). The inner joins mean a return
    ''' whose customer, seller, branch, currency or voucher type is missing gives no row. The linked
    ''' sale and emission motive are outer joins, defaulting to 0 or empty text.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        ' dtDescripcion is shared with DsRecorrerDescripcionA, which also clears the columns. Here
        ' only the rows are cleared, so after that method runs, Fill adds the columns of this
        ' query to the ones left behind.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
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
                  " ISNULL((D.TIMBRADO), '') AS TIMBRADO, D.OBSERVACION, ISNULL(MT.DESMOTIVOEMISION, '') AS DESMOTIVOEMISION, RTRIM(MT.CODMOTIVOEMISION) AS CODMOTIVOEMISION, RTRIM(MT.NUMMOTIVOEMISION) AS NUMMOTIVOEMISION " & _
                  " FROM DEVOLUCION D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                  " INNER JOIN CLIENTES CL ON D.CODCLIENTE = CL.CODCLIENTE " & _
                  " INNER JOIN VENDEDOR VN ON D.CODVENDEDOR = VN.CODVENDEDOR " & _
                  " INNER JOIN MONEDA M ON D.CODMONEDA = M.CODMONEDA " & _
                  " LEFT OUTER JOIN VENTAS V ON D.CODVENTA = V.CODVENTA " & _
                  " LEFT OUTER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " LEFT JOIN MOTIVOEMISION MT ON D.CODMOTIVOEMISION = MT.CODMOTIVOEMISION " & _
                  " WHERE D.CODDEVOLUCION = " & codigo_de_busqueda
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Loads a return's lines with product, IVA coefficient and the customer's exempt flag, in the
    ''' order insertar numbered them. A line whose product or IVA row is missing is dropped by the
    ''' inner joins.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo_Devolucion As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT D.CODDEVOLUCION, D.CODPRODUCTO, D.CANTIDADDEVUELTA, ISNULL(D.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
              "D.PRECIOBRUTO, D.PRECIONETO, D.IVA, D.[DESC], D.COSTOULTIMO, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, " & _
              "P.CODIVA, " & _
              "P.CODLINEA AS CODLINEA, " & _
              "I.COHEFICIENTE AS COHEFICIENTE, " & _
              " ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO " & _
              "FROM DEVOLUCIONDETALLE D INNER JOIN PRODUCTOS P " & _
              "ON D.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              "INNER JOIN DEVOLUCION DD ON DD.CODDEVOLUCION = D.CODDEVOLUCION " & _
              "INNER JOIN CLIENTES CL ON DD.CODCLIENTE = CL.CODCLIENTE " & _
              "WHERE D.CODDEVOLUCION = " & codigo_Devolucion & " ORDER BY D.LINEANUMERO "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Reads the cost, currency, IVA and discount data of one product. The inner join with
    ''' DESCUENTOPRODUCTO means a product without a matching discount row gives an empty table.
    ''' Errors are ignored.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, " & _
            "COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, " & _
            "I.PORCENTAJEIVA, I.COHEFICIENTE " & _
            "FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
            "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " & _
            "WHERE CODPRODUCTO = " & codigoProducto & " "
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
    ''' <summary>
    ''' Generic lookup that builds the column and table names from its arguments. For example,
    ''' ("CODMONEDA","NUMMONEDA","DESMONEDA","MONEDA",1) selects CODMONEDA, RTRIM(NUMMONEDA) AS
    ''' NUMMONEDA and RTRIM(DESMONEDA) AS DESMONEDA FROM MONEDA WHERE CODEMPRESA = 1 AND ORDEN = 1.
    ''' One table serves every lookup and only its rows are cleared, so columns from earlier calls
    ''' with other names stay in it.
    ''' </summary>
    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrioridad.Rows.Clear()
        sql = ""
        sql = "SELECT " & campo_Cod & " , RTRIM(" & campo_Num & ") AS " & campo_Num & " , RTRIM(" & campo_Des & ") AS  " & campo_Des & "  " & _
              "FROM " & nombre_tabla & "  " & _
              "WHERE CODEMPRESA = " & valor_empresa & "  " & _
              "AND ORDEN = 1"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrioridad)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrioridad
    End Function
    Public Function drfacpag(ByVal codigo_Devolucion As Long) As SqlDataReader
    End Function
    ''' <summary>
    ''' Total quantity of a product already returned against a sale, counting only active returns
    ''' (ESTADO 0). SUM always gives one row. When nothing matches, its value is NULL, the
    ''' conversion to Decimal throws, the empty Catch swallows it and the function returns 0.
    ''' </summary>
    Public Function cantidad_devuelta(ByVal codVenta As Long, ByVal codproducto As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT SUM(DD.CANTIDADDEVUELTA) AS CANTIDADDEVUELTA " & _
              "FROM DEVOLUCION D INNER JOIN DEVOLUCIONDETALLE DD " & _
              "ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
              "WHERE D.CODVENTA = " & codVenta & " " & _
              "AND DD.CODPRODUCTO = " & codproducto & " " & _
              "AND D.ESTADO = 0"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                Do While dr.Read
                    Return dr("CANTIDADDEVUELTA")
                Loop
            End If
        Catch ex As Exception
        Finally
            ' The reader is closed on every path so the shared connection can run its next
            ' command.
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Open balance of a sale in the base currency: each installment with a nonzero balance is
    ''' multiplied by the sale's COTIZACION1 and summed. For example, balances of 100 and 50 at rate
    ''' 7000 give 1,050,000. If the sale has no such installments, the NULL sum fails to convert and
    ''' the Catch returns 0.
    ''' </summary>
    Public Function SaldoFactura(ByVal codigo As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT SUM(FA.SALDOCUOTA * V.COTIZACION1) AS SALDOFACTURA " & _
            " FROM FACTURACOBRAR FA INNER JOIN VENTAS V ON FA.CODVENTA = V.CODVENTA " & _
            " WHERE FA.SALDOCUOTA <> 0 " & _
            " AND FA.CODVENTA = " & codigo
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Do While dr.Read
                Return dr("SALDOFACTURA")
            Loop
        Catch ex As Exception
            Return 0
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function
    Public Function SaldoCliente(ByVal codCliente As Long, ByVal hastaFecha As String) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT ISNULL((SELECT SUM(P.SALDOPAGARE * P.COTIZACION1) AS SALDOPAGARE " & _
              " FROM PAGARE P " & _
              " WHERE P.CODCLIENTE = " & codCliente & " AND P.FECHAVCTO <= @HASTAFECHA), 0) " & _
              " + " & _
              " ISNULL((SELECT SUM(FC.SALDOCUOTA * V.COTIZACION1) AS SALDOFACTURA " & _
              " FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA " & _
              " WHERE SALDOCUOTA > 0 " & _
              " AND V.CODCLIENTE = " & codCliente & " AND FC.FECHAVCTO <= @HASTAFECHA), 0) " & _
              " AS SALDOCLIENTE "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@HASTAFECHA", If(hastaFecha, ""))
            dr = cmd.ExecuteReader
            Do While dr.Read
                Return dr("SALDOCLIENTE")
            Loop
            Return 0
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' The reader may be Nothing if ExecuteReader failed, so it is checked before closing.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Voids a return without deleting it, in one transaction. If a collection exists for the same
    ''' voucher type and number, it restores the installment balances of a credit sale and deletes
    ''' that collection with its credit note and affected-invoice link. It then subtracts the
    ''' returned stock, sets ESTADO to 1 and logs the voiding. Returns False on any error.
    ''' </summary>
    Public Function anular(ByVal cod_Devolucion As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, codcomprobante As Long, codempresa As Long, numero As String, codmoneda As Long, cotizacion1 As String, cotizacion2 As String, fecha As String, importes As String, ByVal codusuario As Long, Optional ByVal motivoAnulacion As String = "") As Boolean
        ser.Abrir(sqlc)
        Dim myTrans As SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularTransferencia")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            ' The number is embedded with doubled single quotes. Whatever funcion.Maximo returns
            ' is taken as the collection code, and only a positive value starts the collection
            ' undo.
            Dim codCobranza As Long = funcion.Maximo("CODCOBRANZA", "COBRANZAS WHERE CODCOMPROBANTE = " & codcomprobante & " AND NUMCOMPROBANTE = '" & Replace(numero, "'", "''") & "' ")
            If codCobranza > 0 Then
                Dim codVenta As Long = funcion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODDEVOLUCION", cod_Devolucion, codempresa)
                Dim modalidadPago As Long = funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", codVenta, codempresa)
                'Si la venta es CREDITO
                If modalidadPago = 1 Then
                    ' The text total is converted to Decimal using the current culture's number
                    ' format.
                    Dim importe As Decimal = importes
                    Dim dr_cobranza As SqlDataReader = Me.ZalroRex.Debitos_AnularDevolucion(codVenta, codempresa, codCobranza)
                    Try
                    ' The motive parameter is set once before the loop and stays on the command
                    ' for every update, though only the partial-installment update uses it.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@MOTIVOANULACION", If(motivoAnulacion, ""))
                    ' The amount is spread over the installments in the order the reader returns
                    ' them. When the amount covers an installment, its balance is set back to the
                    ' full IMPORTECUOTA. Otherwise the remainder is added to the balance and the
                    ' motive recorded. For example, 150 over two installments of 100 sets the
                    ' first to 100 and adds 50 to the second, and the loop then stops because
                    ' nothing is left.
                    Do While dr_cobranza.Read And importe > 0
                        Dim importeCuotaActual As Decimal = dr_cobranza("IMPORTECUOTA")
                        Dim importeDescontar As Decimal
                        sql = ""
                        If importe >= importeCuotaActual Then
                            importeDescontar = importeCuotaActual
                            importe -= importeCuotaActual
                            ' Decimal.ToString follows the current culture, so a comma decimal
                            ' mark is swapped for a dot before the value goes into the SQL text,
                            ' for example 1234,5 becomes 1234.5.
                            sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = " & importeDescontar.ToString.Replace(",", ".") & " WHERE CODNUMEROCUOTA = " & dr_cobranza("CODNUMEROCUOTA") & " AND " & _
                                  "CODVENTA = " & codVenta & " AND CODEMPRESA = " & codempresa
                        Else 'Si importe es menor al importe de la cuota
                            importeDescontar = importe
                            importe = 0
                            sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA + " & importeDescontar.ToString.Replace(",", ".") & ", MOTIVOEMISION = @MOTIVOANULACION WHERE CODNUMEROCUOTA = " & dr_cobranza("CODNUMEROCUOTA") & " AND " & _
                                  "CODVENTA = " & codVenta & " AND CODEMPRESA = " & codempresa
                        End If
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Loop
                    Finally
                        ' The collection reader is closed even if an update throws, before the
                        ' shared command runs the deletes.
                        dr_cobranza.Close()
                    End Try
                    cmd.Parameters.Clear()
                End If
                sql = ""
                ' The credit note and the affected-invoice link are deleted before the collection
                ' row itself, in one batch.
                sql = "DELETE FROM NOTACREDITO WHERE CODCOBRANZA = " & codCobranza & " " & vbCrLf
                sql = sql & "DELETE FROM FACTURAAFECTADA WHERE CODCOBRANZA = " & codCobranza & " AND CODVENTA = " & codVenta & " AND CODEMPRESA = " & codempresa & " " & vbCrLf
                sql = sql & "DELETE FROM COBRANZAS WHERE CODCOBRANZA = " & codCobranza & " AND CODEMPRESA = " & codempresa
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            Dim i As Integer
            Dim cantidad As String
            sql = ""
            ' The stock added by insertar is taken back only for products whose ACTUALIZARSTOCK is
            ' 1. A NULL flag counts as 0, so that product's stock is left as it is.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                      "WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO " & _
                      "AND isnull((SELECT ACTUALIZARSTOCK FROM PRODUCTOS WHERE CODPRODUCTO = @CODPRODUCTO ),0) = 1 " & vbCrLf
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorSql(cantidad))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            ' Cabecera
            sql = ""
            ' ESTADO 1 keeps the return but marks it voided. cantidad_devuelta then ignores it,
            ' and eliminar later skips the stock reversal.
            sql = "UPDATE DEVOLUCION SET ESTADO = 1 " & _
                  "WHERE CODDEVOLUCION = " & cod_Devolucion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' INSERTAR MOVIMIENTO
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ANULACIÓN DE DEVOLUCIÓN. ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ANULACIÓN DE DEVOLUCIÓN DEL NÚMERO : " & numero, importes, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)
            ' FIN INSERTAR MOVIMIENTO

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' A rollback that itself fails with a SqlException is caught, so the caller still just
            ' gets False.
            Try
                ' Perform a simple rollback
                myTrans.Rollback("AnularTransferencia")
            Catch exRollback As SqlException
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
    ''' Loads a return as one row per detail line: the header fields are repeated next to each
    ''' CODPRODUCTO and CANTIDAD. The linked sale's number and voucher come from scalar subqueries
    ''' that give empty text when there is no sale. A return with no lines gives no rows. The
    ''' columns are cleared first because this schema differs from the one DsRecorrerDescripcion
    ''' puts in the same table.
    ''' </summary>
    Public Function DsRecorrerDescripcionA(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        dtDescripcion.Columns.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT D.CODDEVOLUCION, D.CODCLIENTE, D.CODMONEDA, D.CODCOMPROBANTE, " & _
                      "D.CODSUCURSAL, CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, DD.CODPRODUCTO AS CODPRODUCTO, " & _
                      "D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO, D.TOTALDEVOLUCION, " & _
                      "D.COTIZACION1, D.COTIZACION2, D.NUMDEVOLUCION, CONVERT(VARCHAR(10), D.FECGRA, 103) AS FECGRA, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " & _
                      "(RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) AS NOMBRECLIENTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
                      "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                      "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, " & _
                      "ISNULL(D.CODVENTA,0) AS CODVENTA, D.ESTADO, " & _
                      "D.CODVENDEDOR, RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, " & _
                      "DD.CANTIDADDEVUELTA AS CANTIDAD, " _
                      & "ISNULL(RTRIM(CAST((SELECT RTRIM(V.NUMVENTA) AS NUMVENTA FROM VENTAS V WHERE V.CODVENTA = D.CODVENTA) AS VARCHAR(40))),'') AS NUMVENTA, " _
                      & "ISNULL(RTRIM(CAST((SELECT RTRIM(T.CODCOMPROBANTE) AS CODCOMPROBANTEVENTA FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = D.CODVENTA AND V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS CODCOMPROBANTEVENTA, " _
                      & "ISNULL(RTRIM(CAST((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTEVENTA FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = D.CODVENTA AND V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS NUMCOMPROBANTEVENTA, " _
                      & "ISNULL(RTRIM(CAST((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTEVENTA FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = D.CODVENTA AND V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS DESCOMPROBANTEVENTA " _
                      & "FROM DEVOLUCION D, CLIENTES CL, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VN, DEVOLUCIONDETALLE DD " & _
                      "WHERE D.CODDEVOLUCION = " & codigo_de_busqueda & " AND D.CODCLIENTE = CL.CODCLIENTE  AND D.CODMONEDA = M.CODMONEDA " & _
                      "AND D.CODCOMPROBANTE = TC.CODCOMPROBANTE AND D.CODSUCURSAL = S.CODSUCURSAL AND D.CODVENDEDOR = VN.CODVENDEDOR " & _
                      "AND D.CODDEVOLUCION = DD.CODDEVOLUCION "
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function


End Class
