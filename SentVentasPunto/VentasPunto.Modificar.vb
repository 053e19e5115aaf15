' Edits, lists and reads point-of-sale sales in SQL Server. Each method opens its own connection
' through ser.Abrir and closes it through ser.Cerrar, except drDetalle, which returns an open
' reader. Modificar rewrites one sale inside a single transaction: it returns the stock of the old
' detail lines and replaces the detail and header. For estado "0" it also deducts stock again and
' rebuilds the receivable installments. DsRecorrerCodigo lists the sale codes a user level may
' browse, DsRecorrerDescripcion and DsRecorrerDescripcionCopia load one sale's header with lookup
' texts and collected amount, and drDetalle streams its lines. Connection, command, adapter,
' dataset, reader and sql text live in variables declared outside these methods, so calls on one
' instance share and overwrite them.
Imports BD.ABD
Imports System.Data
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Globalization
Partial Public Class VentasPunto

    ''' <summary>
    ''' Runs every step on one command bound to one transaction, so changes to detail, header, stock
    ''' and installments are committed together or rolled back together, and True is returned only
    ''' after Commit. Numeric text arrives with decimal commas and is switched to dots before being
    ''' sent. It relies on ser being assigned before the call, since this method does not create it.
    ''' </summary>
    <Obsolete("Ya no se usa")> _
    Function Modificar(ByVal cod_venta As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_cliente As Long, ByVal codigo_comprobante As Integer, ByVal numero_venta As String, ByVal fecha_venta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As String, ByVal tipoventa As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim tran As SqlTransaction
        Dim cmd As SqlCommand
        cmd = cnn.CreateCommand
        ' The transaction name given here is reused by the Rollback call in the Catch block.
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = tran
        b = Date.Parse(Now, formato)
        strFecha = b

        Try
            sql = ""
            ' Copies the sale's current detail lines into a local table first, because the reader
            ' must be closed before the same connection can run the stock updates, and the old
            ' lines are still needed after the DELETE below.
            sql = "select * from ventasdetalle where codventa = " & cod_venta & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim dt As DataTable
            dt = New DataTable("detanterior")
            Dim codlin As DataColumn
            codlin = New DataColumn("Lin", GetType(Int64))
            Dim cantdsc As DataColumn
            cantdsc = New DataColumn("CodProducto", GetType(Int64))
            Dim cant As DataColumn
            cant = New DataColumn("Cantidad", GetType(String))
            dt.Columns.Add(codlin)
            dt.Columns.Add(cant)
            dt.Columns.Add(cantdsc)
            Dim wlin As Integer
            While dr.Read
                ' Lin is a 1-based counter, so wlin - 1 is the index of the row just added; the
                ' third row read gets Lin 3 and is filled at index 2. "Codproducto" finds the
                ' "CodProducto" column because DataTable column lookup falls back to a
                ' case-insensitive match.
                wlin = dt.Rows.Count + 1
                Dim fila As DataRow = dt.NewRow
                fila("Lin") = wlin
                dt.Rows.Add(fila)
                dt.Rows(wlin - 1).Item("Codproducto") = dr("Codproducto")
                dt.Rows(wlin - 1).Item("Cantidad") = dr("Cantidadventa")
            End While
            dr.Close()
            ' Puts the old quantities back into the branch stock before the old lines are deleted,
            ' so that deducting the new lines later changes stock only by the difference. This
            ' restore runs whatever estado is, while the deduction below runs only for estado "0".
            For wlin = 0 To dt.Rows.Count - 1
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @codproducto"
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@cantidad", Funcion.Cadenas.Reemplazar(dt.Rows(wlin).Item("Cantidad"), ",", "."))
                cmd.Parameters.AddWithValue("@codproducto", dt.Rows(wlin).Item("Codproducto"))
                cmd.ExecuteNonQuery()
                ' The same command is reused for every statement, so its parameters are cleared
                ' after each execution; otherwise the next AddWithValue would add a second
                ' @cantidad and the server would reject the repeated declaration.
                cmd.Parameters.Clear()
            Next

            sql = ""
            sql = "DELETE FROM ventasdetalle WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Rewrites every header column of the sale from the arguments and stamps FECGRA with
            ' the server time; null strings are sent as empty text through If(x, "").
            sql = "UPDATE VENTAS SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & codigo_sucursal & ", CODCLIENTE = " & codigo_cliente & ", CODCOMPROBANTE = " & codigo_comprobante & ", CODVENDEDOR = " & codvendedor & ", NUMVENTA = @numventa, PORCENTAJEDESCUENTO = @porcendescuento, FECHAVENTA = '" & fecha_venta & "', TIPOVENTA = '" & tipoventa & "', COTIZACION1 = @cotizacion1, COTIZACION2 = @cotizacion2, MODALIDADPAGO = @modalidad, ESTADO = @estado, TOTALEXENTA = @totalexenta, TOTALGRAVADA = @totalgravada, TOTALIVA = @totaliva, TOTALDESCUENTO = @totaldescuento, FECGRA = GETDATE() WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@numventa", If(numero_venta, ""))
            cmd.Parameters.AddWithValue("@porcendescuento", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@cotizacion1", If(Funcion.Cadenas.Reemplazar(cotizacion1, ",", "."), ""))
            cmd.Parameters.AddWithValue("@cotizacion2", If(Funcion.Cadenas.Reemplazar(cotizacion2, ",", "."), ""))
            cmd.Parameters.AddWithValue("@modalidad", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@estado", If(estado, ""))
            cmd.Parameters.AddWithValue("@totalexenta", If(total_exenta, ""))
            cmd.Parameters.AddWithValue("@totalgravada", If(total_gravada, ""))
            cmd.Parameters.AddWithValue("@totaliva", If(total_iva, ""))
            cmd.Parameters.AddWithValue("@totaldescuento", If(total_descuento, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' detalles must carry the columns Codproducto, codmoneda, Cantidad, Precioventabruto,
            ' Precioventaneto, Precioventalista, costopromedio, ultimocosto, poriva, pordesc and
            ' porcencomi; ultimocosto feeds COSTOULTIMO, poriva feeds IVA and pordesc feeds
            ' [DESC].
            For wlin = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI) VALUES (@codproducto, " & cod_venta & ", @codmoneda, @cantidad, @precioventabruto, @precioventaneto, @precioventalista, @costopromedio, @costoultimo, @iva, @desc, @porcencomi)"
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(wlin).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@codmoneda", detalles.Rows(wlin).Item("codmoneda"))
                cmd.Parameters.AddWithValue("@cantidad", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("Cantidad"), ",", "."))
                cmd.Parameters.AddWithValue("@precioventabruto", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("Precioventabruto"), ",", "."))
                cmd.Parameters.AddWithValue("@precioventaneto", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("Precioventaneto"), ",", "."))
                cmd.Parameters.AddWithValue("@precioventalista", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("Precioventalista"), ",", "."))
                cmd.Parameters.AddWithValue("@costopromedio", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("costopromedio"), ",", "."))
                cmd.Parameters.AddWithValue("@costoultimo", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("ultimocosto"), ",", "."))
                cmd.Parameters.AddWithValue("@iva", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("poriva"), ",", "."))
                cmd.Parameters.AddWithValue("@desc", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("pordesc"), ",", "."))
                cmd.Parameters.AddWithValue("@porcencomi", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("porcencomi"), ",", "."))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            ' Only sales with estado "0" take stock out of the branch; for each new line the
            ' branch row is updated if it exists and created if it does not.
            If estado = "0" Then
                For wlin = 0 To detalles.Rows.Count - 1
                    sql = ""
                    sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = @codproducto"
                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(wlin).Item("Codproducto"))
                    dr = cmd.ExecuteReader
                    Dim wexiste As Integer
                    wexiste = 0
                    ' When the product has no row in this branch, Read returns False and reading
                    ' existe throws; the empty Catch swallows that and wexiste keeps 0, so the row
                    ' is created below. The Finally closes the reader in both cases so the next
                    ' command can run.
                    Try
                        dr.Read()
                        If dr("existe") = 0 Then
                            wexiste = 0
                        Else
                            wexiste = 1
                        End If
                    Catch
                    Finally
                        dr.Close()
                    End Try
                    cmd.Parameters.Clear()

                    If wexiste = 0 Then
                        Dim wdeposito As String
                        wdeposito = "-"
                        sql = ""
                        ' A new branch row starts at minus the sold quantity: with quantity text,
                        ' '-' is joined to @cantidad, so "2.5" gives '-2.5'. Initial stock is zero
                        ' and the sale date becomes the last inventory date.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@codproducto, " & codigo_sucursal & ",'" & wdeposito & "'+ @cantidad, 0, '" & fecha_venta & "', GETDATE())"
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @codproducto"
                    End If
                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(wlin).Item("Codproducto"))
                    cmd.Parameters.AddWithValue("@cantidad", Funcion.Cadenas.Reemplazar(detalles.Rows(wlin).Item("Cantidad"), ",", "."))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next
            End If

            ' Installments are always deleted but rebuilt only when estado is "0", so saving with
            ' another estado leaves the sale with no rows in FACTURACOBRAR.
            sql = ""
            sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            If estado = "0" Then
                For wlin = 0 To detcobranza.Rows.Count - 1
                    Dim wimporte As String
                    ' importe uses dots for thousands and a comma for decimals; removing dots and
                    ' then turning the comma into a dot gives plain decimal text, so "1.234,50"
                    ' becomes "1234,50" and then "1234.50".
                    wimporte = detcobranza.Rows(wlin).Item("importe")
                    wimporte = wimporte.Replace(".", "")
                    wimporte = wimporte.Replace(",", ".")
                    sql = ""
                    ' The same @importe fills IMPORTECUOTA and SALDOCUOTA, so each installment
                    ' starts with its whole amount outstanding.
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & cod_venta & ", @cuota, " & codigo_usuario & ", " & "" & codigo_empresa & ", @vencimiento, @importe, @importe, " & " GETDATE() )"
                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@cuota", detcobranza.Rows(wlin).Item("cuota"))
                    cmd.Parameters.AddWithValue("@vencimiento", CStr(detcobranza.Rows(wlin).Item("vencimiento")))
                    cmd.Parameters.AddWithValue("@importe", wimporte)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next
            End If
            tran.Commit()
            Return True
        Catch ex As Exception
            ' Any failure rolls back the named transaction and returns False. If the rollback
            ' itself raises a SqlException, False is returned as well, so callers see only the
            ' Boolean and never the error.
            Try
                tran.Rollback("Comprobanteventas")
            Catch myex As SqlException
                If (tran.Connection IsNot Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on success and failure alike, so the connection opened at the top is closed
            ' before the result reaches the caller.
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Returns one table of codventa values for the company and branch, covering sales whose ESTADO
    ''' is not 5 and whose tipoprecio is 2. Levels 1 and 2 get the same query; any other level is
    ''' further limited to comprobante types with otros = 0.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal nivel_usuario As Long, ByVal sucursal_caja As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        If nivel_usuario = 1 Then
            sql = "select codventa from ventas V " & _
            "where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5   and v.tipoprecio=2 " & _
            "and V.codsucursal = " & codigo_sucursal & ""
        ElseIf nivel_usuario = 2 Then
            sql = "select codventa from ventas V " & _
            "where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5   and v.tipoprecio=2 " & _
            "and V.codsucursal = " & codigo_sucursal & ""
        Else
            sql = "select codventa from ventas V " & _
            "where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5  and v.tipoprecio=2 " & _
            "and V.codsucursal = " & codigo_sucursal & " and v.codcomprobante in(select codcomprobante from tipocomprobante where otros = 0)"
        End If
        ' The adapter is replaced by one bound to the final query. The connection is closed in the
        ' Finally even when Fill fails, and that failure then propagates to the caller.
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return (ds)
    End Function

    ''' <summary>
    ''' Loads one sale whose ESTADO is not 5, with the code and description of its client, currency,
    ''' vendor, branch and comprobante type, and the amount collected through the cash module.
    ''' Creates its own ser, so it does not depend on earlier setup.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        'cargar grilla
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        ' FECHAVENTA comes back as dd/mm/yyyy text through style 103, and NOMBRECLIENTE as
        ' surname, comma, first name. The left joins keep sales with no cash entry, and
        ' IMPORTECOBRO and VUELTO are then 0. IMPORTECOBRO converts each payment by its own
        ' COTIZACION1 and divides by the entry's COTIZACION1, so payments of 100 at rate 1 and 10
        ' at rate 5 against an entry at rate 1 give 150. A sale linked to several cash entries
        ' returns one row per entry.
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, " & vbCrLf & _
        "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, " & vbCrLf & _
        "V.COTIZACION2, V.NUMVENTA, V.FECGRA, V.TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, " & vbCrLf & _
        "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & vbCrLf & _
        "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & vbCrLf & _
        "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & vbCrLf & _
        "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & vbCrLf & _
        "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, V.PORCENTAJEDESCUENTO, V.ESTADO, ISNULL(RTRIM(V.DIRENVIO), '') AS DIRENVIO, " & vbCrLf & _
        "ISNULL((SELECT SUM(CFC.IMPORTE * CFC.COTIZACION1) / CI.COTIZACION1 FROM CAJAFORMACOBRO CFC " & vbCrLf & _
        "WHERE CFC.CODINGRESO = CI.CODINGRESO), 0) AS IMPORTECOBRO, " & vbCrLf & _
        "ISNULL(CI.VUELTO, 0) AS VUELTO, ISNULL(V.GENTILEZA,0) AS GENTILEZA, isnull(tc.electronico,0) as electronico, ISNULL(C.DIRECCION, '') AS DIRECCION" & vbCrLf & _
        "FROM VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE " & vbCrLf & _
        "INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA " & vbCrLf & _
        "INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR " & vbCrLf & _
        "INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
        "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf & _
        "LEFT OUTER JOIN CAJAFACTURASCOBRADAS CF ON V.CODVENTA = CF.CODVENTA " & vbCrLf & _
        "LEFT OUTER JOIN CAJAINGRESOS CI ON CF.CODINGRESO = CI.CODINGRESO " & vbCrLf & _
        "WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return (ds)
    End Function


    ''' <summary>
    ''' Runs the same sale lookup as DsRecorrerDescripcion, without the client's DIRECCION, and adds
    ''' transport data: vehicle and driver codes, carrier name and RUC, and the driver's and
    ''' vehicle's code and description. Because drivers and vehicles come through left joins, a sale
    ''' without them still returns, with empty text in those columns.
    ''' </summary>
    Function DsRecorrerDescripcionCopia(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        'cargar grilla
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, V.COTIZACION2, V.NUMVENTA, V.FECGRA, V.TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, V.PORCENTAJEDESCUENTO, V.ESTADO, ISNULL(RTRIM(V.DIRENVIO), '') AS DIRENVIO, ISNULL((SELECT SUM(CFC.IMPORTE * CFC.COTIZACION1) / CI.COTIZACION1 FROM CAJAFORMACOBRO CFC WHERE CFC.CODINGRESO = CI.CODINGRESO), 0) AS IMPORTECOBRO, ISNULL(CI.VUELTO, 0) AS VUELTO, ISNULL(V.GENTILEZA,0) AS GENTILEZA, ISNULL(V.CODVEHICULO,0) AS CODVEHICULO,ISNULL(V.CODCHOFER,0) AS CODCHOFER, " & _
                    " ISNULL(V.TRANSPORTISTA,'') AS TRANSPORTISTA,ISNULL(V.RUCTRANSPORTISTA,'') AS RUCTRANSPORTISTA, " & _
                    " ISNULL(V.CODVEHICULO,0) AS CODVEHICULO,ISNULL(V.CODCHOFER,0) AS CODCHOFER, " & _
                    " ISNULL(V.TRANSPORTISTA,'') AS TRANSPORTISTA,ISNULL(V.RUCTRANSPORTISTA,'') AS RUCTRANSPORTISTA, " & _
                    " ISNULL(CH.NUMCHOFER,'') AS NUMCHOFER,ISNULL(CH.DESCHOFER,'') AS DESCHOFER, " & _
                    " ISNULL(VH.NUMVEHICULO,'') AS NUMVEHICULO,ISNULL(VH.DESVEHICULO,'') AS DESVEHICULO, isnull(tc.electronico,0) as electronico FROM VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE LEFT OUTER JOIN CAJAFACTURASCOBRADAS CF ON V.CODVENTA = CF.CODVENTA LEFT OUTER JOIN CAJAINGRESOS CI ON CF.CODINGRESO = CI.CODINGRESO LEFT OUTER JOIN  CHOFERES CH ON CH.CODCHOFER = V.CODCHOFER LEFT OUTER JOIN  VEHICULOS VH ON VH.CODVEHICULO = V.CODVEHICULO   WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return (ds)
    End Function

    ''' <summary>
    ''' Runs the detail query for one sale, joined with PRODUCTOS and IVA for barcode, description,
    ''' product currency, VAT code and COHEFICIENTE; a line whose product or VAT row is missing is
    ''' left out by the inner joins. On success the connection stays open because the reader needs
    ''' it. Closing the reader does not close the connection, since the command runs without
    ''' CommandBehavior.CloseConnection.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_venta As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, I.COHEFICIENTE FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE V.CODVENTA = " & codigo_venta & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function
End Class
