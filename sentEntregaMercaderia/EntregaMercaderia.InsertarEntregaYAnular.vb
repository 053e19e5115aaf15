' Records, totals, archives and lists goods deliveries against sales, kept as rows of the
' VENTASENTREGA table. Each method opens its own connection through ser.Abrir and hands it back
' through ser.Cerrar. The methods also share the class fields cnn, sql, cmd, dr, da and dtCodigo,
' so a call overwrites what the previous call left in them. The two insert methods and Anular run
' all their statements in one SqlTransaction and commit only at the end, while the totals, the
' plain delete and the two loaders run without a transaction.
Imports System.Data.SqlClient
Imports BD
Imports Funcion
Partial Public Class EntregaMercaderia
    ''' <summary>
    ''' Adds up CANTIDAD over every delivery row of one remision number, company and voucher code,
    ''' rounding each row to two decimals before adding it (1.236 and 2.331 give 1.24 + 2.33 =
    ''' 3.57). The total is copied out only after the loop ends, so any failure returns 0 even if
    ''' some rows were already read.
    ''' </summary>
    Public Function TotalCantidad(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, Optional ByVal codigo_comprobante As String = "") As Decimal
        Dim cantidadtotal As Decimal
        ser = New ABD
        cantidadtotal = 0
        Dim producto_cantidad As Decimal = 0
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT  P.CODIGOBARRA,P.DESPRODUCTO AS DESPRODUCTO, " & _
             "V.CANTIDAD AS CANTIDAD  FROM VENTASENTREGA V,PRODUCTOS P " & _
            "WHERE V.CODPRODUCTO = P.CODPRODUCTO  AND V.NUMREMISION =" & codigo_de_busqueda & "  AND V.CODEMPRESA = " & codigo_empresa & " AND V.CODCOMPROBANTE = @CODCOMPROBANTE"

        Try
            cmd = New SqlCommand(sql, cnn)
            ' A Nothing voucher code is sent as an empty string, so it matches rows whose
            ' CODCOMPROBANTE is empty text, not rows where it is NULL.
            cmd.Parameters.AddWithValue("@CODCOMPROBANTE", If(codigo_comprobante, ""))
            dr = cmd.ExecuteReader
            Do While dr.Read
                producto_cantidad += Math.Round(dr.Item("CANTIDAD"), 2)

            Loop
            cantidadtotal = producto_cantidad
        Catch

        Finally
            ' The reader is closed before the connection is handed back through ser.Cerrar.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try

        Return cantidadtotal
    End Function
    ''' <summary>
    ''' Returns the total quantity already delivered for one product of one sale in a company. A
    ''' branch filter is added only when Sucursal is given. ISNULL(SUM(...),0) makes a product with
    ''' no delivery rows come back as 0.
    ''' </summary>
    Public Function Producto_Entregado(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal CodEmpresa As Long, Optional ByVal Sucursal As String = "") As Decimal
        Dim Cantidad_Entregada As Decimal = 0
        Dim sql_Sucursal As String
        ' When Sucursal is empty, sql_Sucursal stays Nothing, which the & operator joins as an
        ' empty string, so both the branch condition and its parameter are left out.
        If Sucursal <> "" Then
            sql_Sucursal = "AND VD.CODSUCURSAL = @SUCURSAL"
        End If
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(SUM (VD.CANTIDAD),0) AS ENTREGADATOTAL FROM VENTASENTREGA VD " & _
            "WHERE VD.CODPRODUCTO = " & codigo_de_producto & "   AND VD.CODVENTA = " & codigo_venta & " " & _
            "AND VD.CODEMPRESA = " & CodEmpresa & "   " & sql_Sucursal & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            If Sucursal <> "" Then
                cmd.Parameters.AddWithValue("@SUCURSAL", Sucursal)
            End If
            dr = cmd.ExecuteReader
            Try
                dr.Read()

                ' The sum is rounded to two decimals, with a midpoint going to the even digit
                ' (12.345 becomes 12.34). It then goes to text and back through CDec, both under
                ' the current culture. A failure inside this block is swallowed and the method
                ' returns 0.
                Dim entregada_total As String = CType(Math.Round(dr.Item("ENTREGADATOTAL"), 2), String)

                Cantidad_Entregada = CDec(entregada_total)
            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch

        Finally

        End Try
        Return Cantidad_Entregada

    End Function
    ''' <summary>
    ''' Inserts one delivery row per detail row that has a positive CantidadEntregada, all inside
    ''' one transaction. It commits only if at least one insert returned its new code. Each row's
    ''' own CodVenta column replaces the codVenta argument. On the first failing row it rolls back
    ''' everything written so far in this call and returns False.
    ''' </summary>
    Public Function insertarEntrega(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String) As Boolean
        Dim cmdADD As New SqlCommand
        Dim sentTrans As SqlTransaction
        Dim sucursal As Integer
        Dim cantEntrega, numEntrega As String
        Dim codProducto As Long
        Dim cant_registros As Integer
        Dim cantVenta As Decimal
        Dim resp As Boolean = False

        'ARMO LA CONEXION AL SERVIRDO SQL
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        sentTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia2")
        cmdADD.Connection = cnn
        cmdADD.Transaction = sentTrans

        Dim valor_remision, valor_chofer, valor_vehiculo As String

        b = Format(Now, "dd/MM/yyyy")
        b = Date.Parse(Now, formato)
        ' strFecha is later placed inside quotes, with a space on each side, as the FECGRA value.
        strFecha = CStr(b)
        ' With voucher 0, both dates become today's short date, and the remision value becomes the
        ' text NULL. That text travels as a parameter, so those four letters are sent. Vehicle and
        ' driver are spliced directly into the SQL, so they become real NULLs in both branches.
        If CodComprobante = 0 Then

            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            valor_remision = "NULL"
            valor_chofer = "NULL"
            valor_vehiculo = "NULL"
        Else
            valor_remision = NumeroRemision
            valor_chofer = "NULL"
            valor_vehiculo = "NULL"
        End If

        If NuevaEntrega Then
            numEntrega = (sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1)

            For cant_registros = 0 To detalles.Rows.Count - 1
                codVenta = detalles.Rows(cant_registros)("CodVenta")
                codProducto = detalles.Rows(cant_registros)("CodProducto")
                cantVenta = detalles.Rows(cant_registros)("CantidadEntregada")
                cantEntrega = detalles.Rows(cant_registros)("CantidadEntregada")
                sucursal = detalles.Rows(cant_registros)("Sucursal")

                ' The cell text is expected with dots as thousands separators and a comma as the
                ' decimal mark. "1.234,5" becomes "1234.5" and parses as 1234.5 under the
                ' invariant culture, but text rendered as "2.5" would become "25".
                If cantVenta > 0 Then
                    cantEntrega = cantEntrega.Replace(".", "")
                    cantEntrega = cantEntrega.Replace(",", ".")
                    sql = ""
                    ' The batch computes the next CODENTREGA as MAX+1 inside the transaction, so
                    ' consecutive detail rows get consecutive codes (with a maximum of 40, two
                    ' rows get 41 and 42). It then inserts the row and sets DETPC.ULTIMO to
                    ' NumeroRemision for the matching IP, company, branch and voucher. Finally it
                    ' selects the new code so the reader can confirm the insert.
                    sql = "DECLARE @NUMERO NUMERIC(18), @codEntrega NUMERIC(9) " & _
                        "SET @codEntrega = (SELECT ISNULL(MAX(codEntrega),0)+1 FROM VENTASENTREGA) " & _
                        "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & sucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & CodComprobante & " ) " & _
                        "INSERT INTO VENTASENTREGA " & _
                        "(CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, CODCHOFER, OBSERVACION,CODCOMPROBANTE) " & _
                           " VALUES (@codEntrega, " & codVenta & "," & codProducto & ", " & " @CANTIDAD , " & sucursal & ", @FECHAENTREGA, " & " " & codUsuario & ", " & codEmpresa & ", ' " & strFecha & " ',@NUMREMISION, @FECHATERMINO, " & valor_vehiculo & ", " & valor_chofer & ", @OBSERVACION ," & CodComprobante & ") " & _
                               " UPDATE DETPC SET ULTIMO = @ULTIMO  WHERE IP = @IP" & _
                                " AND CODEMPRESA = " & codEmpresa & "  AND CODSUCURSAL = " & sucursal & " AND CODCOMPROBANTE = " & CodComprobante & _
                                " SELECT @codEntrega AS CODIGO "

                    Try
                        cmdADD.CommandText = sql
                        ' The same command object runs once per row, so the previous row's
                        ' parameters must be cleared before they are added again.
                        cmdADD.Parameters.Clear()
                        cmdADD.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantEntrega, System.Globalization.CultureInfo.InvariantCulture))
                        cmdADD.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
                        cmdADD.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega & " ")
                        cmdADD.Parameters.AddWithValue("@NUMREMISION", If(valor_remision, ""))
                        cmdADD.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
                        cmdADD.Parameters.AddWithValue("@OBSERVACION", If(direccion, ""))
                        cmdADD.Parameters.AddWithValue("@ULTIMO", If(NumeroRemision, ""))
                        ' A returned row marks the call as successful. The reader is closed so the
                        ' next iteration can run another command on the same connection.
                        dr = cmdADD.ExecuteReader()
                        If dr.HasRows Then
                            dr.Read()
                            numEntrega = dr("CODIGO")
                            resp = True
                            dr.Close()
                        End If
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                        Try
                            sentTrans.Rollback()
                        Catch
                        End Try
                        ser.Cerrar(cnn)
                        Return False
                    End Try
                End If
            Next
        End If

        'SI NO SE INSERTO NADA, SE CIERRA LA CONEXION AL SERVIDOR
        'Y SE SALE DE LA FUNCION
        If Not resp Then
            ' Reached when NuevaEntrega is False, when the table has no rows, or when no row had a
            ' positive quantity. The method closes without committing.
            ser.Cerrar(cnn)
            Return False
        End If
        sentTrans.Commit()
        ser.Cerrar(cnn)
        Return True
    End Function
    'FUNCION DE INSERTAR, MODIFICADA
    Public Function insertarE(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, ByVal codcomprobante_remision As Long) As Boolean
        Dim cmdADD As New SqlCommand
        Dim sentTrans As SqlTransaction
        Dim sucursal As Integer
        Dim cantEntrega, numEntrega As String
        Dim codProducto As Long
        Dim cant_registros As Integer
        Dim cantVenta, totalEntrega, cantidadventas As Decimal
        Dim resp As Boolean = False

        'ARMO LA CONEXION AL SERVIRDO SQL
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        sentTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        cmdADD.Connection = cnn
        cmdADD.Transaction = sentTrans

        b = Format(Now, "dd/MM/yyyy")
        b = Date.Parse(Now, formato)
        strFecha = CStr(b)

        Dim valor_remision, valor_chofer, valor_vehiculo As String

        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            valor_remision = "NULL"
            valor_chofer = "NULL"
            valor_vehiculo = "NULL"
        Else
            valor_remision = NumeroRemision
            valor_chofer = "NULL"
            valor_vehiculo = "NULL"
        End If

        If NuevaEntrega Then
            numEntrega = (sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1)

            For cant_registros = 0 To detalles.Rows.Count - 1
                codProducto = detalles.Rows(cant_registros)("CodProducto")
                cantVenta = detalles.Rows(cant_registros)("CantidadEntregada")
                cantEntrega = detalles.Rows(cant_registros)("CantidadEntregada")
                totalEntrega = detalles.Rows(cant_registros)("TotalEntrega")
                cantidadventas = detalles.Rows(cant_registros)("CantidadVentas")
                sucursal = detalles.Rows(cant_registros)("Sucursal")

                ' A row with 10 sold and 7 already delivered passes with 3 (10 >= 10) but is
                ' skipped with 4 (10 < 11). Skipped rows neither fail the call nor set resp.
                If cantidadventas >= (cantVenta + totalEntrega) And cantVenta > 0 Then
                    cantEntrega = cantEntrega.Replace(".", "")
                    cantEntrega = cantEntrega.Replace(",", ".")
                    sql = ""
                    sql = "DECLARE @NUMERO NUMERIC(9), @codEntrega NUMERIC(9) " & _
                        "SET @codEntrega = (SELECT ISNULL(MAX(codEntrega),0)+1 FROM VENTASENTREGA) " & _
                        "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & sucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & CodComprobante & " ) " & _
                        "INSERT INTO VENTASENTREGA " & _
                        "(CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, CODCHOFER, OBSERVACION,CODCOMPROBANTE) " &
                           " VALUES (@codEntrega, " & codVenta & "," & codProducto & ", @CANTIDAD, " & sucursal & ", @FECHAENTREGA, " & " " & codUsuario & ", " & codEmpresa & ", ' " & strFecha & " ', @NUMREMISION, @FECHATERMINO, " & valor_vehiculo & ", " & valor_chofer & ", @OBSERVACION ," & codcomprobante_remision & ")" & _
                               " UPDATE DETPC SET ULTIMO =  @ULTIMO WHERE IP = @IP" & _
                                " AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & sucursal & " AND CODCOMPROBANTE = " & CodComprobante & _
                                " SELECT @codEntrega AS CODIGO "


                    Try
                        cmdADD.CommandText = sql
                        cmdADD.Parameters.Clear()
                        cmdADD.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantEntrega, System.Globalization.CultureInfo.InvariantCulture))
                        cmdADD.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
                        cmdADD.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega & " ")
                        cmdADD.Parameters.AddWithValue("@NUMREMISION", If(valor_remision, ""))
                        cmdADD.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
                        cmdADD.Parameters.AddWithValue("@OBSERVACION", If(direccion, ""))
                        cmdADD.Parameters.AddWithValue("@ULTIMO", If(NumeroRemision, ""))
                        ' As in insertarEntrega, only a returned code sets resp, and the reader is
                        ' closed so the loop can reuse the connection.
                        dr = cmdADD.ExecuteReader()
                        If dr.HasRows Then
                            dr.Read()
                            numEntrega = dr("CODIGO")
                            resp = True
                            dr.Close()
                        End If
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                        Try
                            sentTrans.Rollback()
                        Catch
                        End Try
                        ser.Cerrar(cnn)
                        Return False
                    End Try
                End If

            Next
        End If

        'SI NO SE INSERTO NADA, SE CIERRA LA CONEXION AL SERVIDOR
        'Y SE SALE DE LA FUNCION
        If Not resp Then
            ser.Cerrar(cnn)
            Return False
        End If

        sentTrans.Commit()
        ser.Cerrar(cnn)
        Return True
    End Function
    ''' <summary>
    ''' Annuls one remision in a single transaction. Its delivery rows are archived, then deleted,
    ''' and the sale's preparation orders are removed when eliminarorden is 1. An audit entry is
    ''' written on the same command, and only then is the transaction committed. Any exception rolls
    ''' everything back, and the finally block closes the connection on every path.
    ''' </summary>
    Public Function Anular(ByVal cod_venta As Long, ByVal eliminarorden As Long, ByVal codigo_sucursal As Long, ByVal codigo_sucursal_destino As Long, ByVal detalles As DataTable, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal fecha As String, ByVal importes As String, ByVal cant_total As String, ByVal codusuario As Long, ByVal CDC As String) As Boolean
        Dim codcoti1 As Long
        Dim cant_entregada, cantven As String
        Dim codcoti2 As Long
        Dim coditera As Long
        Dim codigo_entrega_anulados As Long

        cnn = New SqlConnection 'ARMO LA CONEXION AL SERVIRDO SQL
        ' Unlike the insert methods, this uses the ABD instance already held in ser and does not
        ' create a new one.
        cnn = ser.Abrir
        Dim command As SqlCommand = cnn.CreateCommand
        Dim sentTransaccion As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "AnularRemision")
        command.Connection = cnn
        command.Transaction = sentTransaccion
        Try
            sql = ""
            ' All rows of the note, matched by branch, company, sale, number and the date part of
            ' FECHAENTREGA, are copied to the archive under one new CODENTREGA (MAX+1 of the
            ' archive). FECGRA is set to the server's current time and CDC to the given value.
            sql = "DECLARE @CODENTREGAANULADOS NUMERIC(9) " & _
            " SET @CODENTREGAANULADOS = (SELECT ISNULL(MAX(CODENTREGA),0)+1 FROM VENTASENTREGAANULADOS) " & _
            " INSERT INTO VENTASENTREGAANULADOS ( CODENTREGA, CODVENTA, CODPRODUCTO, CODSUCURSAL, FECHAENTREGA,CANTIDAD, OBSERVACION, CODUSUARIO, CODEMPRESA, " & _
            " FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, CODCHOFER, CODCOMPROBANTE,CODTRANSFERENCIA, CODORDENTRANSFER,NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE,NROTIMBRADO,CDC) " & _
            " select" & _
            " @CODENTREGAANULADOS, CODVENTA, CODPRODUCTO, CODSUCURSAL, FECHAENTREGA,CANTIDAD, OBSERVACION, CODUSUARIO, CODEMPRESA, " & _
            " getdate(),NUMREMISION, FECHATERMINO, CODVEHICULO, CODCHOFER, CODCOMPROBANTE,CODTRANSFERENCIA, CODORDENTRANSFER,NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE,IVAFLETE,NROTIMBRADO, @CDC as CDC " & _
            " from VENTASENTREGA where CODSUCURSAL = " & codigo_sucursal & " AND CODEMPRESA =  " & codempresa & " AND CODVENTA = " & cod_venta & " AND NUMREMISION = @NUMREMISION AND " & _
         " CAST(FECHAENTREGA AS DATE) =  @FECHA   SELECT @CODENTREGAANULADOS AS CODIGO "

            ' @FECHA and @NUMREMISION stay on the command after this statement, and the DELETE
            ' below relies on them. Parameters are cleared only after the optional order delete.
            command.CommandText = sql
            command.Parameters.AddWithValue("@CDC", If(CDC, ""))
            command.Parameters.AddWithValue("@NUMREMISION", If(numero, ""))
            command.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            dr = command.ExecuteReader()
            ' The archive code is read whether or not any row matched, because the SELECT always
            ' returns one row.
            If dr.HasRows Then
                dr.Read()
                codigo_entrega_anulados = dr("CODIGO")
                dr.Close()
            End If
            ' Only the last detail row's sale, rates and quantity survive the loop, and these are
            ' the values passed to the audit call. With an empty table, the rates and sale code
            ' stay 0 and the quantity stays Nothing.
            For cant_registros = 0 To detalles.Rows.Count - 1
                coditera = detalles.Rows(cant_registros)("codventa")
                codcoti1 = detalles.Rows(cant_registros)("cotizacion1")
                codcoti2 = detalles.Rows(cant_registros)("cotizacion2")
                cant_entregada = detalles.Rows(cant_registros)("CANTIDADENTREGADA")
                cant_entregada = cant_entregada.Replace(".", "")
                cant_entregada = cant_entregada.Replace(",", ".")
            Next
            sql = ""
            ' Unlike the archive step, this also filters on CODCOMPROBANTE and compares
            ' FECHAENTREGA to @FECHA without casting it to a date.
            sql = "DELETE FROM  VENTASENTREGA " & _
                    " WHERE CODEMPRESA = " & codempresa & " AND CODVENTA = " & cod_venta & " AND CODSUCURSAL= " & codigo_sucursal & _
                " AND CODCOMPROBANTE = " & codcomprobante & " AND FECHAENTREGA = @FECHA AND NUMREMISION =@NUMREMISION"
            command.CommandText = sql
            command.ExecuteNonQuery()
            ' Only the value 1 removes the preparation orders. This removes every ORDENPREPARACION
            ' row of that sale in the company, not just the ones tied to this remision.
            If eliminarorden = 1 Then
                sql = ""
                sql = "DELETE FROM  ORDENPREPARACION " & _
                        " WHERE CODEMPRESA = " & codempresa & " AND CODVENTA = " & cod_venta & " "
                command.CommandText = sql
                command.ExecuteNonQuery()

            End If
            command.Parameters.Clear()
            ' Passing the same command gives the audit insert the open transaction, so it commits
            ' or rolls back together with the deletes.
            auditoria.InsertarMovimiento("Remision", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa, True), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa, True) & "  ANULACIÓN DE REMISION. ", numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa, True), codcoti1, codcoti2, fecha, Now.ToShortDateString, "Codventa = " & coditera & " ", "Cantidad Entrega  = " & cant_entregada & " ", detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, command)

            sentTransaccion.Commit()

            Return True
        Catch ex As Exception

            Try
                ' Rolls back by the name given to BeginTransaction. If that rollback raises a
                ' SqlException while the transaction still has a connection, the method returns
                ' False without showing the original error.
                sentTransaccion.Rollback("AnularRemision")
            Catch ex2 As SqlException
                If Not sentTransaccion.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Deletes every delivery row of a sale for one branch, voucher and exact FECHAENTREGA value,
    ''' whatever its remision number. It runs with no transaction and no archive copy, and returns
    ''' False on any error.
    ''' </summary>
    Public Function Eliminar_Anulados(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal codigo_sucursal_destino As Long, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal fecha As String, ByVal importes As String, ByVal cant_total As String, ByVal codusuario As Long) As Boolean
        ' Like Anular, this reuses the ABD instance already held in ser.
        cnn = ser.Abrir
        sql = ""
        Try
            sql = " "
            sql = "DELETE FROM  VENTASENTREGA " & _
                    " WHERE CODEMPRESA = " & codempresa & " AND CODVENTA = " & cod_venta & " AND CODSUCURSAL= " & codigo_sucursal & _
                " AND CODCOMPROBANTE = " & codcomprobante & " AND FECHAENTREGA = @FECHA "

            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.ExecuteNonQuery()
        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Fills the shared dtCodigo with one row per sale and delivery row of a remision on a given
    ''' date, branch and voucher. Only sales of company 1 whose ESTADO is 0 or 9 are included. On
    ''' error it shows the message and still returns the table, which may be empty or partly filled.
    ''' </summary>
    Public Function drDetalleCheck2(ByVal codigo As Long, ByVal cod_sucursal As Long, ByVal cod_comprobante As Long, ByVal fecha As String) As DataTable
        cnn = New SqlConnection 'ARMO LA CONEXION AL SERVIRDO SQL
        cnn = ser.Abrir
        da = New SqlDataAdapter
        dtCodigo.Rows.Clear()
        sql = ""
        ' PRECIOMONEDAPRINCIPAL is the gross price times cotizacion1 times the delivered quantity,
        ' less DESC percent. A price of 100, rate 2, quantity 3 and DESC 10 gives 600 - 60 = 540.
        ' Sale lines join delivery rows by product within the same sale. A line also needs an IVA
        ' row for its rate and company.
        sql = "select v.codventa,  ve.CODENTREGA,ve.NUMREMISION,v.cotizacion1, v.cotizacion2, " & _
         " SUM( VD.CANTIDADVENTA) as cantidadventa,v.CODVENTA, v.NUMVENTA,v.NROTIMBRADO,VE.CANTIDAD AS CANTIDADENTREGADA, " & _
         " ((SUM(((VD.PRECIOVENTABRUTO * V.COTIZACION1) * VE.CANTIDAD))   - SUM(((VD.PRECIOVENTABRUTO * V.COTIZACION1) * VE.CANTIDAD)*[DESC]/100))) AS PRECIOMONEDAPRINCIPAL" & _
         " FROM VENTASENTREGA VE,VENTAS V, VENTASDETALLE VD, IVA I " & _
         " WHERE(V.CODVENTA = VD.CODVENTA And VD.CODPRODUCTO = VE.CODPRODUCTO And I.PORCENTAJEIVA = VD.IVA And I.CODEMPRESA = V.CODEMPRESA) " & _
         " AND V.CODEMPRESA = 1   AND (V.ESTADO = 0 OR V.ESTADO = 9)  AND VE.CODVENTA = V.CODVENTA  " & _
         " and ve.NUMREMISION  = '" & codigo & "' " & _
        " and ve.CODSUCURSAL = " & cod_sucursal & " and cast(fechaentrega as date) = @FECHA " & _
         " and ve.CODCOMPROBANTE = " & cod_comprobante & "    " & _
         " group by v.CODVENTA, v.NUMVENTA,v.NROTIMBRADO,VE.CANTIDAD, ve.NUMREMISION,ve.CODENTREGA, v.codventa,v.cotizacion1, v.cotizacion2 "
        Try
            cmd.CommandText = sql
            cmd.Connection = cnn
            da = New SqlDataAdapter(sql, cnn)
            ' The adapter builds its own command from the SQL text, so @FECHA is added to that
            ' command, which is the one the fill uses.
            da.SelectCommand.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Loads the products and header data of one stored remision for a company into the shared
    ''' dtCodigo. An empty OBSERVACION and a NULL CODTRANSFERENCIA are selected as fixed values.
    ''' </summary>
    Public Function dtDetalleRemision2(ByVal codempresa As Long, ByVal codremision As Long) As DataTable

        cnn = New SqlConnection 'ARMO LA CONEXION AL SERVIRDO SQL
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' Rows.Clear keeps the existing columns. After a drDetalleCheck2 call, the table therefore
        ' also carries that query's columns, left empty for these rows, and callers holding the
        ' earlier result see it replaced.
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "   SELECT  CODPRODUCTO, CODSUCURSAL, FECHAENTREGA,CANTIDAD,'' AS OBSERVACION, CODUSUARIO, CODEMPRESA, FECGRA, NUMREMISION, FECHATERMINO, 
 CODVEHICULO, CODCHOFER,  CODCOMPROBANTE, NULL AS CODTRANSFERENCIA,CODORDENTRANSFER, NROFACTFLETE,KMSRECORRIDOS, PRECIOFLETE, VAFLETE, NROTIMBRADO
 FROM REMISION R
 INNER JOIN REMISIONDETALLE RD ON RD.CODREMISION=R.CODREMISION
 WHERE R.CODEMPRESA = " & codempresa & "   And R.CODREMISION = " & codremision & "  "
        Try
            cmd.CommandText = sql
            cmd.Connection = cnn
            da = New SqlDataAdapter(sql, cnn)
            ' The query takes no parameters, and any failure is shown in a message box before the
            ' (possibly empty) table is returned.
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtCodigo

    End Function

End Class
