' Records a delivery note (remisión) against a sale code, deletes it again, and loads its header
' for display, using SQL Server connections obtained from ser.Abrir. insertarpresu does its work
' in one transaction. A single SQL batch picks the next free delivery number, writes a
' VENTASENTREGA row, advances the DETPC counter and creates the REMISION header; the method then
' adds REMISIONDETALLE lines, subtracts the quantities from PRODUCTOSUCURSAL and logs an audit
' movement through the same command. Eliminar2 reverses that by returning stock and deleting
' detail, header and the matching VENTASENTREGA row. DsRecorrerDescripcion2 reads one remisión
' joined to its sale or budget. The methods share class-level fields such as ser, cnn, dr, da and
' sql, so overlapping calls on one instance overwrite each other's connection and reader.
Imports System.Data.SqlClient
Imports System.Globalization
Imports SentAuditoria
Imports SentDetallePc


Partial Public Class EntregaMercaderia
    'FUNCIONES


    Public Function insertarpresu(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, ByVal codcliente As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip2 As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, ByVal codcomprobante_remision As Long, ByVal codigo_ordentransfer As String, ByVal nroFactFlete As String, ByVal kmsRecorridos As String, ByVal precioFlete As String, ByVal ivaFlete As String, ByVal numsucursalpertenece As String, ByVal NroTimbradofac As String, ByVal nroTimbrado As String, ByVal IpMaquina As String, ByVal NroSerie As String, ByVal Iniciovalideztimbrado As String) As Long
        ' This command is bound to the transaction below, and every statement in the insert path
        ' reuses it, including the audit call. That way all the writes commit or roll back
        ' together.
        Dim cmd As New SqlCommand
        Dim cantidad, cantefec As String
        Dim cantidad2 As Decimal
        Dim existe As Boolean = False
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim dato As Long
        Dim numfact As String
        Dim cant As Decimal
        Dim cant2 As Decimal
        Dim total As Decimal
        Dim sucursal As String
        Dim tt As SqlTransaction
        ' The transaction is committed only at the end, after the new header has been read back.
        ' The error path rolls it back.
        tt = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = tt
        b = Format(Now(), "dd/MM/yyyy")
        b = Date.Parse(Now, formato)
        strFecha = b
        ' An empty or "0" flete value becomes the marker text "NULL", which is sent later as
        ' DBNull. Other values get their decimal comma replaced by a dot, e.g. "12,5" becomes
        ' "12.5", so SQL Server can convert them.
        If nroFactFlete = "" Or nroFactFlete = "0" Then
            nroFactFlete = "NULL"
        End If
        If kmsRecorridos = "" Or kmsRecorridos = "0" Then
            kmsRecorridos = "NULL"
        Else
            kmsRecorridos = kmsRecorridos.Replace(",", ".")
        End If
        If precioFlete = "" Or precioFlete = "0" Then
            precioFlete = "NULL"
        Else
            precioFlete = precioFlete.Replace(",", ".")
        End If

        If ivaFlete = "" Or ivaFlete = "0" Then
            ivaFlete = "NULL"
        Else
            ivaFlete = ivaFlete.Replace(",", ".")
        End If

        Dim cont As Integer
        Dim cod_producto As Long
        Dim numeroRemi As String
        Dim Chofer As String
        Dim Vehiculo As String
        ' When CodComprobante is 0, both dates default to today and the remission number, driver
        ' and vehicle become the literal text NULL. That text is concatenated straight into the
        ' SQL. Otherwise the numeric codes are implicitly converted to text for the same
        ' concatenation.
        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            numeroRemi = "NULL"
            Chofer = "NULL"
            Vehiculo = "NULL"
        Else
            numeroRemi = NumeroRemision
            Chofer = codChofer
            Vehiculo = codVehiculo
        End If
        ' A zero comprobante code is likewise written as the SQL literal NULL instead of 0.
        Dim remisionComprobante As String = CStr(codcomprobante_remision)
        If codcomprobante_remision = 0 Then
            remisionComprobante = "NULL"
        End If
        ' The lower-case marker is still caught later, because the parameter code compares with
        ' UCase.
        If codigo_ordentransfer = "0" Then
            codigo_ordentransfer = "null"
        End If
        ' codtmp is written as CODPRODUCTO of the VENTASENTREGA row, together with CODVENTA 1 and
        ' CANTIDAD 1. Eliminar2 finds that row again through CODVENTA = 1.
        Dim codtmp As Integer = 9684
        ' Nothing is written unless NuevaEntrega is true. Otherwise existe stays False and the
        ' method returns 0 without committing.
        If NuevaEntrega Then
            sql = ""
            ' @NUMORDEN starts at DETPC.ULTIMO + 1 for this company, branch, IP and comprobante,
            ' or 1 when ULTIMO is null. The loop then increments it until no VENTASENTREGA row in
            ' the same branch and timbrado uses it as NUMREMISION. Example: ULTIMO is 40 and 41 is
            ' taken, so 42 is used and stored back as ULTIMO. @CODREMISION is the current maximum
            ' plus one. The closing SELECT is the batch's only result set.
            sql = "declare  @EXISTE numeric(18),@CODREMISION numeric(9),@NUMORDEN numeric(18), @CODENTREGA numeric(9),@CONDICION integer,@NUMEROCOMPROBANTE varchar(20), @NUMEROCOMPROBANTE1 varchar(20), @TIMBRADO char(10) " & vbNewLine & _
                  "set @CODENTREGA = (select isnull(max(codEntrega), 0) +1 from VENTASENTREGA) " & vbNewLine & _
                  "set @CODREMISION = (select isnull(max(CODREMISION),0)+1 from REMISION) " & vbNewLine & _
                  "set @CONDICION = 10 " & vbNewLine & _
                  "set @TIMBRADO = @nroTimbrado " & vbNewLine & _
                  "set @NUMORDEN = (select isnull(D.ULTIMO + 1, 1) as ULTIMO " & vbNewLine & _
                  "from DETPC D where D.CODEMPRESA = " & codEmpresa & " " & vbNewLine & _
                  "and D.CODSUCURSAL = " & codSucursal & " " & vbNewLine & _
                  "and D.IP = @ip and D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbNewLine & _
                  "while @CONDICION = 10   " & vbNewLine & _
                  "	begin " & vbNewLine & _
                  "      set @NUMEROCOMPROBANTE1 = rtrim(@NUMORDEN)  " & vbNewLine & _
                  "		select @EXISTE= isnull(max(CODENTREGA),0) from VENTASENTREGA  " & vbNewLine & _
                  "       where NUMREMISION = @NUMEROCOMPROBANTE1 " & vbNewLine & _
                  "       and CODSUCURSAL = " & codSucursal & " " & vbNewLine & _
                  "       AND NROTIMBRADO= @TIMBRADO " & vbNewLine & _
                  "		if @EXISTE = 0  " & vbNewLine & _
                  "			begin " & vbNewLine & _
                  "				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1  " & vbNewLine & _
                  "				set @CONDICION = 20  " & vbNewLine & _
                  "			end " & vbNewLine & _
                  "		else " & vbNewLine & _
                  "			begin " & vbNewLine & _
                  "				set @NUMORDEN = @NUMORDEN + 1  " & vbNewLine & _
                  "			end " & vbNewLine & _
                  "	end " & vbNewLine & _
                  "insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, " & vbNewLine & _
                  "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbNewLine & _
                  "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbNewLine & _
                  "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE, NROTIMBRADO) " & vbNewLine & _
                  "values((select isnull(max(codEntrega), 0) +1 from VENTASENTREGA), 1," & codtmp & ", 1, " & vbNewLine & _
                  codSucursal & ", @fechaEntrega, " & codUsuario & ", " & codEmpresa & ", " & vbNewLine & _
                  "GETDATE(), @NUMORDEN ," & _
                  " @fechaTermino, " & Vehiculo & ", " & vbNewLine & _
                  Chofer & ", @direccion ," & remisionComprobante & ", @ordenTransfer,@nroFactFlete, " & vbNewLine & _
                  " @kmsRecorridos, @precioFlete ,@ivaFlete, @nroTimbrado) " & vbNewLine & _
                  "update DETPC set ULTIMO = @NUMORDEN " & vbNewLine & _
                  "where IP = @ip and CODEMPRESA = " & codEmpresa & " " & vbNewLine & _
                  "and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = " & CodComprobante & vbNewLine & _
                  "insert into REMISION(CODREMISION, CODPRESUPUESTO, " & vbNewLine & _
                  "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbNewLine & _
                  "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbNewLine & _
                  "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE,ESTADO,ACTUALIZASTOCK,NROTIMBRADO,CODCLIENTE, INICIOVALIDEZTIMBRADO, SERIE) " & vbNewLine & _
                  "values(@CODREMISION, " & codVenta & ", " & vbNewLine & _
                  codSucursal & ", @fechaEntrega, " & codUsuario & ", " & codEmpresa & ", " & vbNewLine & _
                  "/*'" & strFecha & " '*/" & _
                  " GETDATE(),@NUMORDEN, " & _
                  "@fechaTermino, " & Vehiculo & ", " & vbNewLine & _
                  Chofer & ", @direccion ," & remisionComprobante & ", @ordenTransfer,@nroFactFlete, " & vbNewLine & _
                  " @kmsRecorridos, @precioFlete ,@ivaFlete,0,1, @nroTimbrado, " & codcliente & ",@inicioValidez,@serie) " & vbNewLine & _
                  " select isnull(@CODREMISION, 0) as CODIGO, @NUMEROCOMPROBANTE as NUMERO,@NUMORDEN AS NUMORDEN" & vbNewLine
            Try
                cmd.CommandText = sql
                ' Text parameters default to an empty string when their argument is Nothing.
                ' Values holding the "NULL" marker are sent as DBNull.
                cmd.Parameters.AddWithValue("@nroTimbrado", If(nroTimbrado, ""))
                cmd.Parameters.AddWithValue("@ip", If(codigo_ip2, ""))
                cmd.Parameters.AddWithValue("@fechaEntrega", If(fechaEntrega, ""))
                cmd.Parameters.AddWithValue("@fechaTermino", If(FechaTermino, ""))
                cmd.Parameters.AddWithValue("@direccion", If(direccion, ""))
                cmd.Parameters.AddWithValue("@ordenTransfer", If(UCase(codigo_ordentransfer) = "NULL", DBNull.Value, CObj(codigo_ordentransfer)))
                cmd.Parameters.AddWithValue("@nroFactFlete", If(UCase(nroFactFlete) = "NULL", DBNull.Value, CObj(nroFactFlete)))
                cmd.Parameters.AddWithValue("@kmsRecorridos", If(UCase(kmsRecorridos) = "NULL", DBNull.Value, CObj(kmsRecorridos)))
                cmd.Parameters.AddWithValue("@precioFlete", If(UCase(precioFlete) = "NULL", DBNull.Value, CObj(precioFlete)))
                cmd.Parameters.AddWithValue("@ivaFlete", If(UCase(ivaFlete) = "NULL", DBNull.Value, CObj(ivaFlete)))
                cmd.Parameters.AddWithValue("@inicioValidez", If(Iniciovalideztimbrado, ""))
                cmd.Parameters.AddWithValue("@serie", If(NroSerie, ""))
                ' The SET statements and the assignment SELECT in the batch return no rows to the
                ' client, so the reader opens on the final SELECT. Its CODIGO is the new
                ' CODREMISION, which becomes the method's return value.
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    dato = dr.Item("CODIGO")
                    numfact = CType(dr.Item("NUMORDEN"), String)
                    existe = True
                    ' The reader has to be closed before cmd runs another statement on the same
                    ' connection.
                    dr.Close()
                End If

                ' This first pass inserts the detail lines. LINEANUMERO is the row index plus one,
                ' so skipped rows leave gaps: if only rows 0 and 2 have a quantity, the lines are
                ' 1 and 3.
                For cont = 0 To detalles.Rows.Count - 1
                    cod_producto = CLng(detalles.Rows(cont).Item("CodProducto"))
                    cant2 = CDec(detalles.Rows(cont).Item("CantidadEntregada"))
                    cantefec = CStr(detalles.Rows(cont).Item("CantidadEntregada"))
                    cant = CDec(detalles.Rows(cont).Item("CantidadAEntregar"))
                    cantidad = CStr(detalles.Rows(cont).Item("CantidadAEntregar"))
                    total = CDec(detalles.Rows(cont).Item("TotalEntrega"))
                    cantidad2 = CDec(detalles.Rows(cont).Item("CantidadVentas"))
                    sucursal = CStr(detalles.Rows(cont).Item("Sucursal"))
                    ' The quantity text is checked with the current culture's CDbl. Then the
                    ' thousands dots are stripped and the comma becomes a dot, e.g. "1.250,5"
                    ' becomes "1250.5".
                    If CDbl(cantidad) > 0 Then
                        cantefec = cantefec.Replace(".", "")
                        cantefec = cantefec.Replace(",", ".")
                        cantidad = cantidad.Replace(".", "")
                        cantidad = cantidad.Replace(",", ".")
                        sql = ""
                        sql = "INSERT INTO REMISIONDETALLE(CODREMISION,CODPRODUCTO,CANTIDAD,LINEANUMERO) " & vbNewLine & _
                                  "VALUES (" & dato & ",@codproducto, @cantidad" & _
                                  "," & cont & " + 1) " & vbNewLine
                        cmd.CommandText = sql
                        ' The clear is needed because cmd still holds the batch's parameters, or
                        ' the previous row's. Adding @cantidad again without clearing would
                        ' duplicate the name.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(cont).Item("Codproducto"))
                        cmd.Parameters.AddWithValue("@cantidad", cantidad)
                        cmd.ExecuteNonQuery()
                    End If
                Next

                ' This second pass changes stock only after every detail line is inserted, and it
                ' stays inside the same transaction.
                For cont = 0 To detalles.Rows.Count - 1
                    cod_producto = CLng(detalles.Rows(cont).Item("CodProducto"))
                    cant2 = CDec(detalles.Rows(cont).Item("CantidadEntregada"))
                    cantefec = CStr(detalles.Rows(cont).Item("CantidadEntregada"))
                    cant = CDec(detalles.Rows(cont).Item("CantidadAEntregar"))
                    cantidad = CStr(detalles.Rows(cont).Item("CantidadAEntregar"))
                    total = CDec(detalles.Rows(cont).Item("TotalEntrega"))
                    cantidad2 = CDec(detalles.Rows(cont).Item("CantidadVentas"))
                    sucursal = CStr(detalles.Rows(cont).Item("Sucursal"))
                    If CDbl(cantidad) > 0 Then
                        cantefec = cantefec.Replace(".", "")
                        cantefec = cantefec.Replace(",", ".")
                        cantidad = cantidad.Replace(".", "")
                        cantidad = cantidad.Replace(",", ".")
                        sql = ""
                        ' Stock is reduced for the codSucursal argument, not for the row's
                        ' Sucursal column, and only for rows with a positive quantity.
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @codproducto"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@cantidad", cantidad)
                        cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(cont).Item("Codproducto"))
                        cmd.ExecuteNonQuery()
                    End If

                Next
                ' The parameters are cleared so the audit call receives the command without
                ' leftover parameters. cmd still carries the open transaction.
                cmd.Parameters.Clear()
                ' The audit entry uses the branch and comprobante descriptions looked up through
                ' sentFuncion and stores the caller's NumeroRemision. The detail row count goes
                ' both into the text and as a number.
                auditoria.InsertarMovimiento("Remision", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa, True) _
           , sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, codEmpresa, True) & "  GRABACIÓN DE REMISION (PRESUPUESTO). " _
           , NumeroRemision, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 7, codEmpresa, True), 0, 0, fecha, Now.ToShortDateString, _
           "Codventa = " & codVenta & " ", "Cantidad det productos  = " & detalles.Rows.Count & " ", detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            Catch ex As Exception
                ' On any failure the error is shown, an open reader is closed, and the rollback
                ' runs with its own errors ignored. The method returns 0, which callers get for
                ' every failure.
                MsgBox(ex.ToString)
                If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
                Try
                    tt.Rollback()
                Catch
                End Try
                ser.Cerrar(cnn)
                Return 0
            End Try

        End If

        ' existe becomes True only after the header row was read. So the result is either the new
        ' CODREMISION after commit, or 0.
        If Not existe Then
            ser.Cerrar(cnn)
            insertarpresu = 0

        Else
            tt.Commit()
            ser.Cerrar(cnn)
            insertarpresu = dato
        End If
    End Function

    ''' <summary>
    ''' Deletes a remisión created by insertarpresu: CodEntrega is used as the CODREMISION. Returns
    ''' False if any statement throws and True otherwise.
    ''' </summary>
    Public Function Eliminar2(ByVal CodVenta As String, ByVal detalles As DataTable, ByVal codSucursal As Long, ByVal TIPO As Integer, ByVal codEmpresa As Long, ByVal CodEntrega As Long, ByVal ESTADO As Long, ByVal Numremi As String) As Boolean
        ' A new BD.ABD is not created here, so ser must already have been set by an earlier call
        ' on this instance.
        cnn = ser.Abrir
        sql = ""
        Dim cant As String
        Dim cont As Integer
        ' No transaction is used, so each statement commits on its own. If an exception is caught
        ' partway, the statements before it stay applied.
        Try
            ' Only TIPO 1 with ESTADO 0 returns stock and removes the VENTASENTREGA row.
            ' insertarpresu writes ESTADO 0.
            If TIPO = 1 And ESTADO = 0 Then
                For cont = 0 To detalles.Rows.Count - 1
                    ' CantidadEntregada is normalised like the insert quantities: thousands dots
                    ' removed, comma turned into a dot.
                    cant = CStr(detalles.Rows(cont).Item("CantidadEntregada"))
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    sql = ""
                    ' This adds the quantity back to the branch stock, the opposite of the
                    ' subtraction in insertarpresu.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cant WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @codproducto"
                    cmd = New SqlCommand(sql, cnn)
                    cmd.Parameters.AddWithValue("@cant", cant)
                    cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(cont).Item("Codproducto"))
                    cmd.ExecuteNonQuery()
                Next
                sql = ""
                sql = " DELETE FROM REMISIONDETALLE " & _
                    " WHERE CODREMISION = " & CodEntrega & " "

                cmd = New SqlCommand(sql, cnn)
                cmd.ExecuteNonQuery()
                sql = ""
                ' The timbrado is read before the REMISION row is deleted, because afterwards it
                ' could no longer be found. The VENTASENTREGA delete needs it.
                cmd = New SqlCommand("SELECT NROTIMBRADO FROM REMISION WHERE CODREMISION = @codremision", cnn)
                cmd.Parameters.AddWithValue("@codremision", CodEntrega)
                Dim timbradoRemi As Object = cmd.ExecuteScalar()
                ' Header rows are matched on CODPRESUPUESTO, the column where insertarpresu stored
                ' codVenta.
                sql = " DELETE FROM REMISION " & _
                    " WHERE CODREMISION = " & CodEntrega & _
                " AND CODPRESUPUESTO = @codVenta AND CODEMPRESA = " & codEmpresa & " "
                cmd = New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@codVenta", CodVenta)
                cmd.ExecuteNonQuery()

                sql = ""
                ' CODVENTA = 1 matches the row insertarpresu writes. If no timbrado was found, the
                ' parameter is DBNull; under SQL Server's default ANSI_NULLS, NROTIMBRADO = NULL
                ' matches nothing, so no row is deleted.
                sql = "DELETE VENTASENTREGA  " & _
                " WHERE CODVENTA =1 AND NUMREMISION = @numremi " & _
                " AND CODSUCURSAL = " & codSucursal & " AND NROTIMBRADO = @timbrado "

                cmd = New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@numremi", If(Numremi, ""))
                cmd.Parameters.AddWithValue("@timbrado", If(timbradoRemi, DBNull.Value))
                cmd.ExecuteNonQuery()
            Else

                ' Other types or states delete only the detail and header and leave stock
                ' untouched. Here the header is matched on CODVENTA instead of CODPRESUPUESTO.
                sql = ""
                sql = " DELETE FROM REMISIONDETALLE " & _
                               " WHERE CODREMISION = " & CodEntrega & " "
                cmd = New SqlCommand(sql, cnn)
                cmd.ExecuteNonQuery()
                sql = ""
                sql = " DELETE FROM REMISION " & _
                    " WHERE CODREMISION = " & CodEntrega & _
                  " AND CODVENTA = @codVenta AND CODEMPRESA = " & codEmpresa & " "

                cmd = New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@codVenta", CodVenta)
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            ' The Finally block still closes the connection when this returns False.
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Returns a DataSet whose single table describes one remisión together with its sale or
    ''' budget, comprobantes, driver, vehicle, client, branch and seller.
    ''' </summary>
    Public Function DsRecorrerDescripcion2(ByVal codigo As Long, ByVal codigo_de_busqueda As Long, _
                                           ByVal codigo_empresa As Long, ByVal tipo As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' Tipo 0 joins VENTAS; any other value joins PRESUPUESTOVENTAS. The aliases give both
        ' queries the same column names, such as NUMVENTA, CODVENTA, DIRECCION and FECHAVENTA.
        If tipo = 0 Then
            ' The join to VENTASDETALLE repeats the header once per detail line, so GROUP BY with
            ' MAX collapses it back to one row. The INNER JOINs to CHOFERES and VEHICULOS drop a
            ' remisión whose CODCHOFER or CODVEHICULO is NULL. Dates use style 103, dd/mm/yyyy.
            ' DIRECCION comes from RE.OBSERVACION, where insertarpresu stores the address.
            sql = "SELECT  MAX(T.CODCOMPROBANTE)CODCOMPROBANTE,MAX(RTRIM (T.NUMTIPOCOMPRO))NUMTIPOCOMPRO,MAX(RTRIM (T.DESCOMPROBANTE)) AS DESCOMPROBANTE," & vbNewLine & _
           "MAX(TC.CODCOMPROBANTE)CODCOMPROBANTERE,MAX(RTRIM (TC.NUMTIPOCOMPRO))NUMTIPOCOMPRORE,MAX(RTRIM (TC.DESCOMPROBANTE)) AS DESCOMPROBANTERE," & vbNewLine & _
           "MAX(RTRIM (V.NUMVENTA)) AS NUMVENTA,V.CODVENTA AS CODVENTA,MAX(ISNULL (RTRIM (RE.OBSERVACION),'')) AS DIRECCION,MAX(ISNULL(RE.ESTADO,0)) AS ESTADO," & vbNewLine & _
           "MAX(RTRIM(CH.CODCHOFER)) AS CODCHOFER,MAX(RTRIM(CH.NUMCHOFER)) AS NUMCHOFER, MAX(RTRIM(CH.DESCHOFER)) AS CHOFER," & vbNewLine & _
           "MAX(RTRIM(VH.CODVEHICULO)) AS CODVEHICULO,MAX(RTRIM(VH.NUMVEHICULO)) AS NUMVEHICULO, MAX(RTRIM(VH.DESVEHICULO)) AS VEHICULO," & vbNewLine & _
           "MAX(V.CODSUCURSAL)CODSUCURSAL, MAX(S.NUMSUCURSAL)NUMSUCURSAL,MAX(RTRIM (S.DESSUCURSAL)) AS DESSUCURSAL, MAX(CONVERT (VARCHAR (10), (V.FECHAVENTA),103)) AS FECHAVENTA, " & vbNewLine & _
           "MAX(V.CODCLIENTE)CODCLIENTE ,MAX(C.NUMCLIENTE)NUMCLIENTE,  MAX((RTRIM(C.NOMBRE) + ', ' +RTRIM(C.APELLIDO)) ) AS CLIENTE," & vbNewLine & _
           "MAX(RE.CODREMISION)as CODREMISION,MAX(CONVERT (VARCHAR (10), (RE.FECHAENTREGA),103)) as FECHAENTREGA,MAX(CONVERT (VARCHAR (10), (RE.FECHATERMINO),103)) as FECHATERMINO,MAX(RE.NUMREMISION) as NUMREMISION," & vbNewLine & _
           "MAX(VEN.CODVENDEDOR)CODVENDEDOR,MAX(RTRIM (VEN.NUMVENDEDOR)) AS NUMVENDEDOR,MAX(ISNULL (RTRIM (VEN.DESVENDEDOR),'')) AS DESVENDEDOR " & vbNewLine & _
           "FROM REMISION RE " & vbNewLine & _
           "--INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbNewLine & _
           "INNER JOIN TIPOCOMPROBANTE TC ON RE.CODCOMPROBANTE = TC.CODCOMPROBANTE" & vbNewLine & _
           "INNER JOIN CHOFERES CH ON RE.CODCHOFER=CH.CODCHOFER" & vbNewLine & _
           "INNER JOIN VEHICULOS VH ON RE.CODVEHICULO=VH.CODVEHICULO" & vbNewLine & _
           "INNER JOIN VENTAS V ON V.CODVENTA=RE.CODVENTA" & vbNewLine & _
           "INNER JOIN VENTASDETALLE VD ON  V.CODVENTA=VD.CODVENTA" & vbNewLine & _
           "INNER JOIN CLIENTES C ON  V.CODCLIENTE = C.CODCLIENTE" & vbNewLine & _
           "INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE" & vbNewLine & _
           "INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL" & vbNewLine & _
           "INNER JOIN VENDEDOR VEN  ON  V.CODVENDEDOR =VEN.CODVENDEDOR" & vbNewLine & _
           "WHERE V.CODVENTA =" & codigo_de_busqueda & " AND RE.CODREMISION=" & codigo & "  AND   V.CODEMPRESA = " & codigo_empresa & " " & vbNewLine & _
           "GROUP BY V.CODVENTA"
        Else
            ' The budget query takes DIRECCION from the budget's DIRENVIO instead of the
            ' remisión's OBSERVACION, and reads FECHAPRESUPUESTO as FECHAVENTA.
            sql = "SELECT  MAX(T.CODCOMPROBANTE)CODCOMPROBANTE,MAX(RTRIM (T.NUMTIPOCOMPRO))NUMTIPOCOMPRO,MAX(RTRIM (T.DESCOMPROBANTE)) AS DESCOMPROBANTE," & vbNewLine & _
            "MAX(TC.CODCOMPROBANTE)CODCOMPROBANTERE,MAX(RTRIM (TC.NUMTIPOCOMPRO))NUMTIPOCOMPRORE,MAX(RTRIM (TC.DESCOMPROBANTE)) AS DESCOMPROBANTERE," & vbNewLine & _
            "MAX(RTRIM (V.NUMPRESUPUESTO)) AS NUMVENTA,V.CODPRESUPUESTO AS CODVENTA,MAX(ISNULL (RTRIM (V.DIRENVIO),'')) AS DIRECCION,MAX(ISNULL(RE.ESTADO,0)) AS ESTADO," & vbNewLine & _
            "MAX(RTRIM(CH.CODCHOFER)) AS CODCHOFER,MAX(RTRIM(CH.NUMCHOFER)) AS NUMCHOFER, MAX(RTRIM(CH.DESCHOFER)) AS CHOFER," & vbNewLine & _
            "MAX(RTRIM(VH.CODVEHICULO)) AS CODVEHICULO,MAX(RTRIM(VH.NUMVEHICULO)) AS NUMVEHICULO, MAX(RTRIM(VH.DESVEHICULO)) AS VEHICULO," & vbNewLine & _
            "MAX(V.CODSUCURSAL)CODSUCURSAL, MAX(S.NUMSUCURSAL)NUMSUCURSAL,MAX(RTRIM (S.DESSUCURSAL)) AS DESSUCURSAL, MAX(CONVERT (VARCHAR (10), (V.FECHAPRESUPUESTO),103)) AS FECHAVENTA, " & vbNewLine & _
            "MAX(V.CODCLIENTE)CODCLIENTE ,MAX(C.NUMCLIENTE)NUMCLIENTE,  MAX((RTRIM(C.NOMBRE) + ', ' +RTRIM(C.APELLIDO)) ) AS CLIENTE," & vbNewLine & _
            "MAX(RE.CODREMISION)as CODREMISION,MAX(CONVERT (VARCHAR (10), (RE.FECHAENTREGA),103)) as FECHAENTREGA,MAX(CONVERT (VARCHAR (10), (RE.FECHATERMINO),103)) as FECHATERMINO,MAX(RE.NUMREMISION) as NUMREMISION," & vbNewLine & _
            "MAX(VEN.CODVENDEDOR)CODVENDEDOR,MAX(RTRIM (VEN.NUMVENDEDOR)) AS NUMVENDEDOR,MAX(ISNULL (RTRIM (VEN.DESVENDEDOR),'')) AS DESVENDEDOR " & vbNewLine & _
            "FROM REMISION RE " & vbNewLine & _
            "--INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbNewLine & _
            "INNER JOIN TIPOCOMPROBANTE TC ON RE.CODCOMPROBANTE = TC.CODCOMPROBANTE" & vbNewLine & _
            "INNER JOIN CHOFERES CH ON RE.CODCHOFER=CH.CODCHOFER" & vbNewLine & _
            "INNER JOIN VEHICULOS VH ON RE.CODVEHICULO=VH.CODVEHICULO" & vbNewLine & _
            "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" & vbNewLine & _
            "INNER JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO" & vbNewLine & _
            "INNER JOIN CLIENTES C ON  V.CODCLIENTE = C.CODCLIENTE" & vbNewLine & _
            "INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE" & vbNewLine & _
            "INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL" & vbNewLine & _
            "INNER JOIN VENDEDOR VEN  ON  V.CODVENDEDOR =VEN.CODVENDEDOR" & vbNewLine & _
            "WHERE V.CODPRESUPUESTO =" & codigo_de_busqueda & " AND RE.CODREMISION=" & codigo & "  AND   V.CODEMPRESA = " & codigo_empresa & " " & vbNewLine & _
            "GROUP BY V.CODPRESUPUESTO"
        End If

        da = New SqlDataAdapter(sql, cnn)
        ' ds is created before Fill. If the query fails, the caller still receives an empty
        ' DataSet after the message box.
        ds = New DataSet
        Try
            da.Fill(ds)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The connection is closed whether or not Fill succeeded.
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function
End Class
