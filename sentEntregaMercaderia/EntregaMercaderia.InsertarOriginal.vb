' Records goods deliveries against a sale by inserting one VENTASENTREGA row per qualifying line
' of the detalles table, with every row written inside a single SQL transaction on a connection
' opened through ser. Both functions follow the same path: open the connection and transaction,
' take a timestamp, turn the optional remission, vehicle and driver values into SQL literals,
' build and run one batch per qualifying row, then commit only if at least one row came back with
' a code. Each batch also sets the DETPC counter for the company, branch, IP and comprobante, and
' returns the new delivery code. insertar2 also stamps a system version and a preparation order
' number, and links fully prepared lines back to ORDENPREPARACION. Both use the class members cnn,
' ser, dr, sql, b, strFecha and formato, which each call overwrites.
Partial Public Class EntregaMercaderia

    'Funcion que inserta en la tabla VENTASENTREGA
    Public Function insertarORIGINAL(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, ByVal codcomprobante_remision As Long, ByVal codigo_ordentransfer As String) As Boolean
        Dim cmd As New SqlClient.SqlCommand

        Dim trans As SqlClient.SqlTransaction
        Dim cantACNR As String
        Dim cantCV As Decimal
        Dim cantAct As Decimal
        Dim cantANR As Decimal
        Dim TotalEnt As Decimal
        Dim SucursalEntrada As Integer
        Dim cantentAR As String
        Dim flag As Boolean = False

        ' The command is bound to the transaction so that every batch run in the loop joins it,
        ' and one failure can roll back all rows already inserted by this call.
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = trans

        b = CDate(Format(Now, "dd/MM/yyyy"))
        b = Now
        ' strFecha holds the current date and time in the class's formato pattern, and that same
        ' value is sent as FECGRA for every row of this call.
        strFecha = b.ToString(formato)

        Dim i As Integer
        Dim codVentaEntrada As Long
        Dim num_chofer_viene As String
        Dim num_vehiculo_viene As String

        Dim num_remision_viene As String


        ' A zero comprobante means a delivery without a remission document: both dates become
        ' today, and the remission, driver and vehicle values become the literal NULL, which is
        ' spliced straight into the SQL text.
        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            num_remision_viene = "NULL"
            num_chofer_viene = "NULL"
            num_vehiculo_viene = "NULL"
        Else
            num_remision_viene = NumeroRemision
            num_chofer_viene = CStr(codChofer)
            num_vehiculo_viene = CStr(codVehiculo)
        End If

        ' A zero remission comprobante code is written as a SQL NULL literal into the
        ' CODCOMPROBANTE column instead of 0.
        Dim num_comprobante_remision_viene As String = CStr(codcomprobante_remision)
        If codcomprobante_remision = 0 Then
            num_comprobante_remision_viene = "NULL"
        End If
        ' "0" means no transfer order; it is changed to "null", which the parameter code below
        ' turns into DBNull.
        If codigo_ordentransfer = "0" Then
            codigo_ordentransfer = "null"
        End If

        Dim codigo As String
        If NuevaEntrega Then
            ' This is only a first value: it is replaced by the code returned from the batch,
            ' because the batch computes MAX+1 again inside the transaction.
            codigo = CStr(sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1)

            ' Rows that fail the quantity check are skipped without an error; only rows that pass
            ' produce an insert.
            For i = 0 To detalles.Rows.Count - 1
                codVentaEntrada = CLng(detalles.Rows(i).Item("CodProducto"))
                cantAct = CDec(detalles.Rows(i).Item("CantidadEntregada"))
                cantACNR = CStr(detalles.Rows(i).Item("CantidadEntregada"))
                cantANR = CDec(detalles.Rows(i).Item("CantidadAEntregar"))
                cantentAR = CStr(detalles.Rows(i).Item("CantidadAEntregar"))
                TotalEnt = CDec(detalles.Rows(i).Item("TotalEntrega"))
                cantCV = CDec(detalles.Rows(i).Item("CantidadVentas"))
                SucursalEntrada = CInt(detalles.Rows(i).Item("Sucursal"))
                ' A row qualifies only if the amount being delivered now, plus what was already
                ' delivered, does not exceed the amount sold. For example, CantidadVentas 10 with
                ' TotalEntrega 6 allows CantidadEntregada up to 4; a value of 5 gives 11 and the
                ' row is skipped, and so is a value of 0.
                If (cantCV >= cantAct + TotalEnt) And (cantAct > 0) Then
                    ' Turns a comma-decimal text into a SQL numeric literal: "1.234,50" first
                    ' becomes "1234,50" and then "1234.50". Only cantentAR is used in the insert
                    ' below.
                    cantACNR = cantACNR.Replace(".", "")
                    cantACNR = cantACNR.Replace(",", ".")
                    cantentAR = cantentAR.Replace(".", "")
                    cantentAR = cantentAR.Replace(",", ".")
                    sql = "" 'entero
                    ' The batch takes the next CODENTREGA as MAX+1 from VENTASENTREGA and inserts
                    ' CantidadAEntregar as CANTIDAD, even though the qualifying check used
                    ' CantidadEntregada. It then sets DETPC.ULTIMO to @ULTIMO, which is
                    ' NumeroRemision, and selects the new code so the reader can return it.
                    sql = "declare @NUMERO numeric(18), @CODENTREGA numeric(9) " & vbCrLf & _
"set @CODENTREGA = (select isnull(max(codEntrega), 0) +1 from VENTASENTREGA) " & vbCrLf & _
"set @NUMERO = (select isnull(D.ULTIMO + 1, 1) as ULTIMO " & vbCrLf & _
"from DETPC D where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
"and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
"and D.IP = @IP and D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
"insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, " & vbCrLf & _
"CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
"FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf & _
"CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER) " & vbCrLf & _
"values(@CODENTREGA, " & codVenta & "," & codVentaEntrada & ", " & cantentAR & ", " & vbCrLf & _
 SucursalEntrada & ", @FECHAENTREGA, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
"@FECGRA, @NUMREMISION, @FECHATERMINO, " & num_vehiculo_viene & ", " & vbCrLf & _
 num_chofer_viene & ", @OBSERVACION ," & num_comprobante_remision_viene & ", @CODORDENTRANSFER) " & vbCrLf & _
"update DETPC set ULTIMO = @ULTIMO " & vbCrLf & _
"where IP = @IP and CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
"and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
"select @CODENTREGA as CODIGO "

                    Try
                        'CodVentaEntrada, Cantidad, CodEmpresa, CodSucursal, Fecha, campos, fecha
                        cmd.CommandText = sql
                        ' The same command object is reused on every pass, so the previous row's
                        ' parameters must be cleared before the new ones are added.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
                        ' Dates and FECGRA are sent as text with padding spaces, and the server
                        ' converts them when it inserts them into the date columns.
                        cmd.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega)
                        cmd.Parameters.AddWithValue("@FECGRA", strFecha & " ")
                        ' With a zero comprobante the remission number is stored as NULL rather
                        ' than as the caller's text.
                        cmd.Parameters.AddWithValue("@NUMREMISION", If(CodComprobante = 0, CObj(DBNull.Value), CObj(If(num_remision_viene, ""))))
                        cmd.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
                        cmd.Parameters.AddWithValue("@OBSERVACION", If(direccion, ""))
                        ' Both Nothing and "null" (in any letter case) store NULL for the transfer
                        ' order; any other text is stored as given.
                        If codigo_ordentransfer Is Nothing OrElse String.Equals(codigo_ordentransfer, "null", StringComparison.OrdinalIgnoreCase) Then
                            cmd.Parameters.AddWithValue("@CODORDENTRANSFER", DBNull.Value)
                        Else
                            cmd.Parameters.AddWithValue("@CODORDENTRANSFER", codigo_ordentransfer)
                        End If
                        ' @ULTIMO is the new value written to the DETPC counter, so the counter
                        ' follows the remission number the caller passed in.
                        cmd.Parameters.AddWithValue("@ULTIMO", If(NumeroRemision, ""))
                        ' The reader is closed after reading the code, because the connection
                        ' cannot run the next pass's command while a reader is still open on it.
                        dr = cmd.ExecuteReader
                        If dr.HasRows Then
                            dr.Read()
                            codigo = CStr(dr.Item("CODIGO"))
                            flag = True
                            dr.Close()
                        End If
                    Catch ex As Exception

                        MsgBox(ex.ToString)
                        ' Closes the reader first, because a rollback cannot run while it is open.
                        ' trans.Connection becomes Nothing once the transaction has finished, so
                        ' the check avoids rolling back twice.
                        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
                        If trans.Connection IsNot Nothing Then trans.Rollback()
                        ser.Cerrar(cnn)
                        Return False
                    End Try
                End If
            Next
        End If

        ' flag stays False when NuevaEntrega is False or when no row qualified; in that case
        ' nothing is committed and the function reports failure.
        If flag = False Then
            ser.Cerrar(cnn)
            Return False
        Else
            trans.Commit()
            ser.Cerrar(cnn)
            Return True

        End If
    End Function

    ''' <summary>
    ''' Works like insertarORIGINAL but takes the branch from each row, writes NumeroRemision as a
    ''' number, leaves CODCOMPROBANTE NULL, stores the system version and preparation order, and
    ''' inserts CantidadEntregada as CANTIDAD.
    ''' </summary>
    Public Function insertar2(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As Long, ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, ByVal NROORDEN As String) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim trans As SqlClient.SqlTransaction

        '/////////////////////////////
        Dim cantidadpreparada As Decimal
        '////////////////////////////
        Dim cantACNR As String
        Dim cantCV As Decimal
        Dim cantAct As Decimal
        Dim TotalEnt As Decimal
        Dim SucursalEntrada As Integer
        Dim flag As Boolean = False

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderiaSR")
        cmd.Connection = cnn
        cmd.Transaction = trans

        b = CDate(Format(Now, "dd/MM/yyyy"))
        b = Now
        strFecha = b.ToString(formato)

        Dim version As String
        ' The version is read once per call and stored with every row inserted in this call.
        version = sentFuncion.Descripcion_Tabla("VERSION", "SISTEMAS", "CODSISTEMAS", "2", codEmpresa, True)

        Dim i As Integer
        Dim codVentaEntrada As Long
        Dim num_chofer_viene As String
        Dim num_vehiculo_viene As String
        Dim num_remision_viene As String

        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            num_remision_viene = "NULL"
            num_chofer_viene = "NULL"
            num_vehiculo_viene = "NULL"
        Else
            ' NumeroRemision is spliced into the SQL text as a number, both for NUMREMISION and
            ' for the DETPC counter.
            num_remision_viene = CStr(NumeroRemision)
            num_chofer_viene = CStr(codChofer)
            num_vehiculo_viene = CStr(codVehiculo)
        End If

        Dim codigo As String
        If NuevaEntrega Then
            codigo = CStr(sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1)

            For i = 0 To detalles.Rows.Count - 1
                '/////////////////////////////
                cantidadpreparada = CDec(detalles.Rows(i).Item("CantidadPreparada"))
                '///////////////////////////
                codVentaEntrada = CLng(detalles.Rows(i).Item("CodProducto"))
                cantAct = CDec(detalles.Rows(i).Item("CantidadEntregada"))
                cantACNR = CStr(detalles.Rows(i).Item("CantidadEntregada"))
                TotalEnt = CDec(detalles.Rows(i).Item("TotalEntrega"))
                cantCV = CDec(detalles.Rows(i).Item("CantidadVentas"))
                SucursalEntrada = CInt(detalles.Rows(i).Item("Sucursal"))
                ' The same quantity check as in insertarORIGINAL: already delivered plus
                ' delivering now must not exceed the amount sold, and the amount delivering now
                ' must be positive.
                If (cantCV >= cantAct + TotalEnt) And (cantAct > 0) Then
                    cantACNR = cantACNR.Replace(".", "")
                    cantACNR = cantACNR.Replace(",", ".")

                    sql = "" 'entero 
                    ' Only a row whose prepared quantity equals the quantity delivered now is
                    ' marked as delivered on its preparation order. For example, 5 prepared and 5
                    ' delivered adds the ORDENPREPARACION update, while 5 prepared and 3 delivered
                    ' uses the second batch, which has no such update.
                    If cantidadpreparada = cantAct Then
                        ' The DETPC lookup and update use the row's own branch (SucursalEntrada)
                        ' instead of a branch parameter. The ORDENPREPARACION update sets the new
                        ' CODENTREGA on the line matching the sale, the order number and the
                        ' product.
                        sql = "DECLARE @NUMERO NUMERIC(18), @codEntrega NUMERIC(9) " & vbCrLf & _
                      "SET @codEntrega = (SELECT ISNULL(MAX(codEntrega),0)+1 FROM VENTASENTREGA) " & vbCrLf & _
                      "SET @NUMERO = (SELECT " & vbCrLf & _
                      "ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                      "FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                      "AND D.CODSUCURSAL = " & SucursalEntrada & " " & vbCrLf & _
                      "AND D.IP = @IP AND D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                      "INSERT INTO VENTASENTREGA (CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                      "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, CODCHOFER, OBSERVACION,CODCOMPROBANTE,NUMORPREPARACION, VERSION) " & vbCrLf & _
                      " VALUES (@codEntrega, " & codVenta & "," & codVentaEntrada & ", " & cantACNR & ", " & SucursalEntrada & ", @FECHAENTREGA,  " & vbCrLf & _
                      codUsuario & ", " & codEmpresa & ", @FECGRA, " & num_remision_viene & ", @FECHATERMINO, " & num_vehiculo_viene & ", " & num_chofer_viene & ", @OBSERVACION ,NULL,@NUMORPREPARACION,@VERSION) " & vbCrLf & _
                      "UPDATE DETPC SET ULTIMO =  " & NumeroRemision & " " & vbCrLf & _
                      "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                      "AND CODSUCURSAL = " & SucursalEntrada & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
                      "UPDATE ORDENPREPARACION SET CODENTREGA = @codEntrega " & vbCrLf & _
                   "WHERE CODVENTA = " & codVenta & " AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & codVentaEntrada & vbCrLf & _
                      "SELECT @codEntrega AS CODIGO "
                    Else
                        ' Same insert and counter update as the branch above, without linking the
                        ' row to ORDENPREPARACION.
                        sql = "DECLARE @NUMERO NUMERIC(18), @codEntrega NUMERIC(9) " & vbCrLf & _
                        "SET @codEntrega = (SELECT ISNULL(MAX(codEntrega),0)+1 FROM VENTASENTREGA) " & vbCrLf & _
                        "SET @NUMERO = (SELECT " & vbCrLf & _
                        "ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                        "FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "AND D.CODSUCURSAL = " & SucursalEntrada & " " & vbCrLf & _
                        "AND D.IP = @IP AND D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                        "INSERT INTO VENTASENTREGA (CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                        "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, CODCHOFER, OBSERVACION,CODCOMPROBANTE,NUMORPREPARACION, VERSION) " & vbCrLf & _
                        " VALUES (@codEntrega, " & codVenta & "," & codVentaEntrada & ", " & cantACNR & ", " & SucursalEntrada & ", @FECHAENTREGA,  " & vbCrLf & _
                        codUsuario & ", " & codEmpresa & ", @FECGRA, " & num_remision_viene & ", @FECHATERMINO, " & num_vehiculo_viene & ", " & num_chofer_viene & ", @OBSERVACION ,NULL,@NUMORPREPARACION,@VERSION) " & vbCrLf & _
                        "UPDATE DETPC SET ULTIMO =  " & NumeroRemision & " " & vbCrLf & _
                        "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "AND CODSUCURSAL = " & SucursalEntrada & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
                        "SELECT @codEntrega AS CODIGO "
                    End If


                    Try
                        'CodVentaEntrada, Cantidad, CodEmpresa, CodSucursal, Fecha, campos, fecha
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
                        cmd.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega & " ")
                        cmd.Parameters.AddWithValue("@FECGRA", " " & strFecha & " ")
                        cmd.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
                        cmd.Parameters.AddWithValue("@OBSERVACION", If(direccion, ""))
                        ' NUMORPREPARACION is stored with a leading space, while @NROORDEN matches
                        ' the order number exactly as passed.
                        cmd.Parameters.AddWithValue("@NUMORPREPARACION", " " & NROORDEN)
                        cmd.Parameters.AddWithValue("@VERSION", version & " ")
                        cmd.Parameters.AddWithValue("@NROORDEN", If(NROORDEN, ""))
                        dr = cmd.ExecuteReader
                        If dr.HasRows Then
                            dr.Read()
                            codigo = CStr(dr.Item("CODIGO"))
                            flag = True
                            dr.Close()
                        End If
                    Catch ex As Exception
                        ' Any failure shows the exception, rolls back every row inserted so far in
                        ' this call and closes the connection.
                        MsgBox(ex.ToString)
                        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
                        If trans.Connection IsNot Nothing Then trans.Rollback()
                        ser.Cerrar(cnn)
                        Return False
                    End Try
                End If
            Next
        End If
        ' The transaction is committed only if at least one batch returned a code; otherwise the
        ' connection is closed without committing.
        If flag = False Then
            ser.Cerrar(cnn)
            Return False
        Else
            trans.Commit()
            ser.Cerrar(cnn)
            Return True

        End If


    End Function

End Class
