''' <summary>
''' Copies pending sales from the database reached through ser into the one reached through ser2,
''' together with their line items and installment receivables, and scales every money amount by the
''' client's percentage. Actualizar drives the run: it opens one write connection and transaction,
''' pulls header rows from dsCabeceraVenta, and for each sale not yet in the target writes the
''' header, then its lines from dsDetalleVenta, then installments built from drfaccob and
''' drTotalfaccob. The helpers open their own read connections and share the fields sql, cnn, ds, dr
''' and cmd, so each SQL text is handed to a command before the next helper call overwrites it. All
''' writes commit together at the end or are rolled back together.
''' </summary>
Public Class VentasActualizar
    Dim sql As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim dr1 As SqlClient.SqlDataReader
    Dim dr2 As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    Dim cnn As SqlClient.SqlConnection
    Dim cnn2 As SqlClient.SqlConnection

    ''' <summary>
    ''' ser opens the read connections used by the helpers, and drfaccob and drTotalfaccob replace
    ''' it with a new instance. ser2 opens the single connection that Actualizar writes through.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim ser2 As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim sentventas As New SentVentas.Ventas

    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds, dsdetalle As System.Data.DataSet

    Dim myTrans As SqlClient.SqlTransaction
   
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As DateTime

    Dim datacabecera As New DataTable
    Dim datadetalle As New DataTable

    ''' <summary>
    ''' Returns the codventa of the last header row visited, whether it was inserted or skipped.
    ''' With no header rows it stays 0, which is the same value returned after a failure.
    ''' fecha_desde and fecha_hasta are passed to SQL Server as text, so their format must be one
    ''' the server converts to a date.
    ''' </summary>
    Public Function Actualizar(ByVal suc_desde As Long, ByVal suc_hasta As Long, ByVal fecha_desde As String, ByVal fecha_hasta As String, ByVal codigo_empresa As Long, ByVal codigo_ip As String) As Long
        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir

        Dim cant_fila, cant_fila2, ultimo As Integer
        Dim codigo_moneda, codigo_cliente, codigo_venta, codigo_rohga, codigo_sucursal, _
        codigo_comprobante, codigo_usuario As Long
        Dim fecha_venta, nro_venta, formaventa, modalidadventa, cantidad_venta, precio_bruto, precio_neto, precio_lista, costo_prom, costo_ult, iva, descuento, cotizacion1, cotizacion2, numero, comi, fecha_gravamen, _
        total_exenta, total_gravada, total_iva, total_descuento As String
        Dim codigo_vendedor, estado_venta, decimales, porciva As Integer
        Dim porcentaje_iva As Decimal

        Dim commands2 As SqlClient.SqlCommand = cnn2.CreateCommand
        ' Every command that runs on commands2 is enlisted in this named transaction. The helper
        ' reads run on other connections, so they happen outside it.
        Dim myTrans As SqlClient.SqlTransaction = _
        cnn2.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaVenta")
        commands2.Connection = cnn2
        commands2.Transaction = myTrans
        Try
            ds = dsCabeceraVenta(suc_desde, suc_hasta, fecha_desde, fecha_hasta, codigo_empresa)
            ' DataAdapter.Fill names the first result table "Table". datacabecera keeps its own
            ' reference to that table, so when dsDetalleVenta later replaces the shared ds field,
            ' this loop is not disturbed.
            datacabecera = ds.Tables("Table")
            For i = 0 To datacabecera.Rows.Count - 1
                codigo_venta = datacabecera.Rows(i).Item("codventa")
                sql = ""
                ' The lookup runs on the write connection. It decides whether this sale already
                ' exists in the target ventas table.
                sql = "select isnull(codventa,0) as existe from ventas where codventa = " & codigo_venta & " "
                commands2.CommandText = sql
                dr = commands2.ExecuteReader
                Dim existe As Integer = 0
                ' When no row matches, Read returns False and reading Item throws. The empty Catch
                ' then leaves existe at 0. A sale that is found is skipped entirely, including its
                ' lines and installments.
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existe = 0
                    Else
                        existe = 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                If existe = 0 Then
                    codigo_moneda = datacabecera.Rows(i).Item("codmoneda")
                    codigo_sucursal = datacabecera.Rows(i).Item("codsucursal")
                    codigo_usuario = datacabecera.Rows(i).Item("codusuario")
                    codigo_cliente = datacabecera.Rows(i).Item("codcliente")
                    codigo_comprobante = datacabecera.Rows(i).Item("codcomprobante")
                    nro_venta = datacabecera.Rows(i).Item("numventa")
                    fecha_venta = datacabecera.Rows(i).Item("fechaventa")
                    descuento = datacabecera.Rows(i).Item("PORCENTAJEDESCUENTO")
                    codigo_vendedor = datacabecera.Rows(i).Item("codvendedor")
                    formaventa = datacabecera.Rows(i).Item("tipoventa")
                    cotizacion1 = datacabecera.Rows(i).Item("cotizacion1")
                    ' Each amount is turned from comma-decimal text into a SQL numeric literal:
                    ' dots are dropped, then the comma becomes the decimal point, so "1.234,5"
                    ' becomes "1234.5". The same two Replace calls recur for every value that is
                    ' spliced into SQL below.
                    cotizacion1 = cotizacion1.Replace(".", "")
                    cotizacion1 = cotizacion1.Replace(",", ".")
                    cotizacion2 = datacabecera.Rows(i).Item("cotizacion2")
                    cotizacion2 = cotizacion2.Replace(".", "")
                    cotizacion2 = cotizacion2.Replace(",", ".")
                    modalidadventa = datacabecera.Rows(i).Item("modalidadpago")
                    ' codigo_rohga picks the DETPC counter row that numbers the copied sale. A
                    ' modalidadpago of 1 uses comprobante 2, and any other value uses comprobante
                    ' 1.
                    If modalidadventa = 1 Then
                        codigo_rohga = 2
                    Else
                        codigo_rohga = 1
                    End If
                    decimales = datacabecera.Rows(i).Item("decimales")
                    porcentaje_iva = datacabecera.Rows(i).Item("porcentaje")
                    ' porciva is the number of rounding digits. A currency with 0 decimals rounds
                    ' to whole units, and any other currency rounds to 2 places.
                    If decimales = 0 Then
                        porciva = 0
                    Else
                        porciva = 2
                    End If

                    ' Each header total is multiplied by the client's porcentaje and divided by
                    ' 100. For example, totalgravada 250000 at porcentaje 30 with porciva 0
                    ' becomes 75000. Math.Round rounds midpoints to even by default.
                    total_exenta = Math.Round(((datacabecera.Rows(i).Item("totalexenta") * porcentaje_iva) / 100), porciva)
                    total_exenta = total_exenta.Replace(".", "")
                    total_exenta = total_exenta.Replace(",", ".")
                    total_gravada = Math.Round(((datacabecera.Rows(i).Item("totalgravada") * porcentaje_iva) / 100), porciva)
                    total_gravada = total_gravada.Replace(".", "")
                    total_gravada = total_gravada.Replace(",", ".")
                    total_iva = Math.Round(((datacabecera.Rows(i).Item("totaliva") * porcentaje_iva) / 100), porciva)
                    total_iva = total_iva.Replace(".", "")
                    total_iva = total_iva.Replace(",", ".")
                    total_descuento = Math.Round(((datacabecera.Rows(i).Item("totaldescuento") * porcentaje_iva) / 100), porciva)
                    total_descuento = total_descuento.Replace(".", "")
                    total_descuento = total_descuento.Replace(",", ".")

                    estado_venta = datacabecera.Rows(i).Item("estado")
                    fecha_gravamen = datacabecera.Rows(i).Item("fecgra")
                    sql = ""

                    ' One batch reads the next number from DETPC for this company, branch, IP and
                    ' counter, inserts the header with that number instead of the source numventa,
                    ' and stores the number back as ULTIMO. A NULL ULTIMO starts the count at 1.
                    ' T-SQL variable names ignore case, so @NUMERO and @numero are the same
                    ' variable.
                    Me.sql = "DECLARE @NUMERO numeric(9) " & _
                    "set @NUMERO = (SELECT isnull(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.codempresa = " & codigo_empresa & " And D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @ip AND D.CODCOMPROBANTE = " & codigo_rohga & ") " & _
                    "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMventa, FECHAventa, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, " & _
                    "COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA)  " & _
                    "VALUES (" & codigo_venta & ", " & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & codigo_comprobante & ", @numero, '" & fecha_venta & "', " & _
                    "" & descuento & ", " & codigo_vendedor & ", " & formaventa & ", " & cotizacion1 & ", " & cotizacion2 & ", '" & modalidadventa & "', " & total_exenta & ", " & total_gravada & ", " & total_iva & ", " & total_descuento & ", " & estado_venta & ", '" & fecha_gravamen & "') " & _
                    "UPDATE DETPC SET ULTIMO =  @numero WHERE IP = @ip AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_rohga
                    commands2.CommandText = sql
                    ' The command is reused for every sale. Without Clear, the second sale would
                    ' add a second @ip parameter and the batch would fail.
                    commands2.Parameters.Clear()
                    commands2.Parameters.AddWithValue("@ip", If(codigo_ip, ""))
                    commands2.ExecuteNonQuery()

                    ' Detail rows are read on a separate connection from the source, keyed by the
                    ' same codventa that was just inserted.
                    dsdetalle = dsDetalleVenta(codigo_venta)
                    datadetalle = dsdetalle.Tables("Table")
                    For x = 0 To datadetalle.Rows.Count - 1
                        ' Quantity, iva, desc and porcencomi are copied unscaled. Only the three
                        ' prices and the two costs are multiplied by porcentaje_iva.
                        cantidad_venta = datadetalle.Rows(x).Item("cantidadventa")
                        cantidad_venta = cantidad_venta.Replace(".", "")
                        cantidad_venta = cantidad_venta.Replace(",", ".")
                        precio_bruto = Math.Round(((datadetalle.Rows(x).Item("precioventabruto") * porcentaje_iva) / 100), porciva)
                        precio_bruto = precio_bruto.Replace(".", "")
                        precio_bruto = precio_bruto.Replace(",", ".")
                        precio_neto = Math.Round(((datadetalle.Rows(x).Item("precioventaneto") * porcentaje_iva) / 100), porciva)
                        precio_neto = precio_neto.Replace(".", "")
                        precio_neto = precio_neto.Replace(",", ".")
                        precio_lista = Math.Round(((datadetalle.Rows(x).Item("precioventalista") * porcentaje_iva) / 100), porciva)
                        precio_lista = precio_lista.Replace(".", "")
                        precio_lista = precio_lista.Replace(",", ".")
                        costo_prom = Math.Round(((datadetalle.Rows(x).Item("costopromedio") * porcentaje_iva) / 100), porciva)
                        costo_prom = costo_prom.Replace(".", "")
                        costo_prom = costo_prom.Replace(",", ".")
                        costo_ult = Math.Round(((datadetalle.Rows(x).Item("costoultimo") * porcentaje_iva) / 100), porciva)
                        costo_ult = costo_ult.Replace(".", "")
                        costo_ult = costo_ult.Replace(",", ".")
                        iva = datadetalle.Rows(x).Item("iva")
                        iva = iva.Replace(".", "")
                        iva = iva.Replace(",", ".")
                        ' descuento is reused for the line discount. The header's value was
                        ' already written by the batch above.
                        descuento = datadetalle.Rows(x).Item("desc")
                        descuento = descuento.Replace(".", "")
                        descuento = descuento.Replace(",", ".")
                        comi = datadetalle.Rows(x).Item("porcencomi")
                        comi = comi.Replace(".", "")
                        comi = comi.Replace(",", ".")

                        sql = ""
                        ' CODMONEDA comes from the detail query's p.codmoneda, which is the
                        ' product's currency and not the sale's.
                        sql = "INSERT INTO VENTASDETALLE" & _
                        "(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, " & _
                        "PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI) VALUES " & _
                        "(" & datadetalle.Rows(x).Item("Codproducto") & ", " & codigo_venta & ", " & _
                        "" & datadetalle.Rows(x).Item("codmoneda") & ", " & _
                        "" & cantidad_venta & ", " & _
                        "" & precio_bruto & ", " & _
                        "" & precio_neto & ", " & _
                        "" & precio_lista & ", " & _
                        "" & costo_prom & ", " & _
                        "" & costo_ult & ", " & _
                        "" & iva & ", " & _
                        "" & descuento & ", " & _
                        "" & comi & ") "
                        commands2.CommandText = sql
                        commands2.ExecuteNonQuery()
                    Next
                    ' Each reader owns its connection and closes it when the reader is closed, so
                    ' both must be closed before the next sale.
                    dr1 = drfaccob(codigo_venta)
                    dr2 = drTotalfaccob(codigo_venta)

                    Dim total, total_imp_fc, cominuta As Decimal
                    Dim cuotas As Integer
                    total = 0
                    total_imp_fc = 0
                    cominuta = 0
                    cuotas = 0
                    ' The query groups by codventa, so it returns at most one row. The scaled
                    ' total is split into equal installments rounded to porciva; for example,
                    ' 100000 over 3 installments gives 33333.
                    While dr2.Read
                        cuotas = dr2.Item("totalcuotas")
                        total = Math.Round(((dr2.Item("totalimporte") * porcentaje_iva) / 100), porciva)
                        cominuta = Math.Round((total / cuotas), porciva)
                        numero = CStr(cominuta)
                        numero = numero.Replace(".", "")
                        numero = numero.Replace(",", ".")
                    End While
                    dr2.Close()

                    ' Every installment gets the same equal share as both its amount and its
                    ' opening balance. The source's installment number, due date and fecgra are
                    ' kept.
                    While dr1.Read
                        sql = ""
                        sql = "INSERT INTO FACTURACOBRAR" & _
                        "(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                        "VALUES (" & codigo_venta & ", " & _
                        "" & dr1.Item("cuota") & ", " & _
                        "" & codigo_usuario & ", " & _
                        "" & codigo_empresa & ", '" & _
                        "" & dr1.Item("vencimiento") & "', " & _
                        "" & numero & ", " & _
                        "" & numero & ", " & _
                        "'" & dr1.Item("fecgra") & "')"
                        commands2.CommandText = sql
                        commands2.ExecuteNonQuery()
                        total_imp_fc = total_imp_fc + cominuta
                    End While
                    dr1.Close()

                    ' The rounding remainder is absorbed by a single installment. For example,
                    ' 100000 over 3 gives 3 × 33333 = 99999, so installment 1 gets +1. With 100001
                    ' over 3, 33334 × 3 = 100002, so installment number cuotas gets −1. This
                    ' assumes installments are numbered 1 to cuotas.
                    If total <> total_imp_fc Then
                        If total_imp_fc > total Then
                            numero = total_imp_fc - total
                            numero = numero.Replace(".", "")
                            numero = numero.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA - " & numero & ", SALDOCUOTA = SALDOCUOTA - " & numero & _
                            " WHERE CODVENTA = " & codigo_venta & " AND CODNUMEROCUOTA = " & cuotas & " "
                            commands2.CommandText = sql
                            commands2.ExecuteNonQuery()
                        Else
                            numero = total - total_imp_fc
                            numero = numero.Replace(".", "")
                            numero = numero.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA + " & numero & ", SALDOCUOTA = SALDOCUOTA + " & numero & _
                            " WHERE CODVENTA = " & codigo_venta & " AND CODNUMEROCUOTA = 1 "
                            commands2.CommandText = sql
                            commands2.ExecuteNonQuery()
                        End If
                    End If
                End If
            Next
            myTrans.Commit()
            ' The commit is reached only if every sale processed without an exception. A single
            ' failure discards all sales in the run.
            Actualizar = codigo_venta
        Catch ex As Exception
            Try
                ' The rollback uses the same name given to BeginTransaction.
                myTrans.Rollback("ActualizaVenta")
            Catch ex2 As SqlClient.SqlException
                ' If the rollback itself fails while the connection is still attached, that error
                ' is shown instead of the original one. Finally still runs after Exit Function.
                If Not myTrans.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Actualizar = 0
                    Exit Function
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Actualizar = 0
        Finally
            ' cnn holds whichever read connection a helper assigned last. Both connections are
            ' passed back to their providers' Cerrar, whether the run succeeded or failed.
            ser.Cerrar(cnn)
            ser2.Cerrar(cnn2)
        End Try
    End Function

    ''' <summary>
    ''' Selects pending sales (ESTADO 0) of one company whose branch and sale date fall inside the
    ''' inclusive ranges. It joins the client, currency, branch, voucher-type and vendor tables.
    ''' Because these are inner joins with C.PORCENTAJE &gt; 0, a sale is left out if its client has
    ''' no positive percentage or if any related row is missing.
    ''' </summary>
    Public Function dsCabeceraVenta(ByVal suc_desde As Long, ByVal suc_hasta As Long, ByVal fecha_desde As String, ByVal fecha_hasta As String, ByVal codigo_empresa As Long) As System.Data.DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "select v.codventa, v.CODCLIENTE, v.codmoneda, v.codcomprobante, v.codsucursal, v.fechaventa, v.totalexenta, v.totalgravada, m.decimales, " & _
        "c.porcentaje, v.totaliva, v.totaldescuento, v.cotizacion1, v.cotizacion2, v.numventa, v.fecgra, v.tipoventa, v.modalidadpago, V.CODVENDEDOR, " & _
        "rtrim(vd.numvendedor) as numvendedor, rtrim(vd.desvendedor) as desvendedor, rtrim(c.numcliente) as numcliente, " & _
        "(rtrim(c.apellido)+', ' + rtrim(c.nombre)) as nombrecliente, rtrim(m.nummoneda) as nummoneda, rtrim(m.desmoneda) as desmoneda, " & _
        "rtrim(s.numsucursal) as numsucursal, rtrim(s.dessucursal) as dessucursal, rtrim(tc.numtipocompro) as numtipocompro, " & _
        "rtrim(tc.descomprobante) as descomprobante, V.PORCENTAJEDESCUENTO, V.ESTADO, V.CODUSUARIO " & _
        "from ventas v, clientes c, moneda m, sucursal s, tipocomprobante tc, vendedor vd " & _
        "where v.codempresa = " & codigo_empresa & " And v.CODCLIENTE = c.CODCLIENTE And C.PORCENTAJE > 0 and v.codmoneda = m.codmoneda " & _
        "and v.codcomprobante = tc.codcomprobante AND V.ESTADO = 0 " & _
        "and v.codsucursal = s.codsucursal and v.codvendedor = vd.codvendedor " & _
        "and V.CODSUCURSAL >= " & suc_desde & " and V.CODSUCURSAL <= " & suc_hasta & " " & _
        "and V.FECHAVENTA >= @fecha_desde AND V.FECHAVENTA <= @fecha_hasta "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ' A Nothing date becomes an empty string so the parameter always has a value.
        da.SelectCommand.Parameters.AddWithValue("@fecha_desde", If(fecha_desde, ""))
        da.SelectCommand.Parameters.AddWithValue("@fecha_hasta", If(fecha_hasta, ""))
        ds = New System.Data.DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns the lines of one sale joined to productos, so a line whose product has no row there
    ''' is dropped. A NULL costopromedio is read as 0. The connection is closed right after Fill,
    ''' and the DataSet is returned detached.
    ''' </summary>
    Public Function dsDetalleVenta(ByVal codigo_venta As Long) As System.Data.DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "select v.codventa, v.codproducto, v.cantidadventa, isnull(v.costopromedio,0) as costopromedio, " & _
        "v.precioventabruto, v.precioventaneto, v.precioventalista, v.costoultimo, v.iva, v.[desc], v.porcencomi, " & _
        "rtrim(p.codigobarra) as codigobarra, " & _
        "isnull(rtrim(p.desproducto),'') as desproducto, p.codmoneda, p.codiva " & _
        "from ventasdetalle v, productos p " & _
        "where v.codventa = " & codigo_venta & " and v.codproducto = p.codproducto"

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New System.Data.DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Lists the source installments of one sale with their number, amount, due date and fecgra.
    ''' Actualizar inserts one target installment per row read here.
    ''' </summary>
    Public Function drfaccob(ByVal codigo_venta As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select f.codventa, f.codnumerocuota as cuota, f.importecuota as importe, " & _
        "f.fechavcto as vencimiento, f.fecgra " & _
        "from facturacobrar f " & _
        "where f.codventa = " & codigo_venta & " "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' CloseConnection makes the reader own the connection. The caller has to close the
            ' reader, and that also closes the connection opened here.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns the installment count and the summed amount of one sale. There is no row if the sale
    ''' has no installments, so Actualizar's totals then stay at 0.
    ''' </summary>
    Public Function drTotalfaccob(ByVal codigo_venta As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select f.codventa, count(f.codnumerocuota) as totalcuotas, sum(f.importecuota) as totalimporte " & _
        "from facturacobrar f " & _
        "where f.codventa = " & codigo_venta & " group by f.codventa "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try
    End Function

End Class
