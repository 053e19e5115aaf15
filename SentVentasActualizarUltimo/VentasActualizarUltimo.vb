' Copies sales in state 0 of one company from the database opened through BD.ABD into the one
' opened through BD2.ABD2, multiplying every amount by the client's porcentaje and dividing by
' 100. Actualizar reads the source headers with dsCabeceraVenta and skips any header that a
' destination sale already points to through CODVENTAANTERIOR. For each remaining header it writes
' the header, then its lines from dsDetalleVenta, then its installments from drfaccob and
' drTotalfaccob, all inside one transaction on the destination connection that commits only after
' the last header. Actualizar_ORIGINAL and ActualizarOLD follow the same path with a plain DETPC
' counter, and ActualizarOLD also splits the totals differently. The other functions return
' readers or tables over DETPC, VENTAS and REMISION, and since connections, readers, commands and
' datasets sit in shared fields that each call overwrites, one instance should run one operation
' at a time.
Imports BD.ABD
Imports BD2.ABD2
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports SentVentas.Ventas

''' <summary>
''' Works against two databases: ser opens the source connections that the read helpers use, and
''' ser2 opens the destination connection that the copy functions write through.
''' </summary>
Public Class VentasActualizarUltimo

    ''' <summary>
    ''' Shared statement text that every function overwrites before use, so its value between calls
    ''' carries no meaning.
    ''' </summary>
    Dim sql As String
    Dim cmd As SqlClient.SqlCommand
    Dim cmd2 As SqlClient.SqlCommand
    ''' <summary>
    ''' Shared reader: the copy functions use it for their own lookups, but drfaccob and
    ''' drTotalfaccob also assign it, which is why their results are kept in dr1 and dr2 instead.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim dr1 As SqlClient.SqlDataReader
    Dim dr2 As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Last source connection opened by a helper; each helper replaces it, and the Finally of each
    ''' copy function closes whichever connection it holds at that moment.
    ''' </summary>
    Dim cnn As SqlClient.SqlConnection
    ''' <summary>
    ''' Destination connection that holds the copy transaction; DtDatosPC_CNN2 and the destination
    ''' Recorrer readers reassign it, so they must not be called while a copy function is running.
    ''' </summary>
    Dim cnn2 As SqlClient.SqlConnection
    ''' <summary>
    ''' Replaced with a new instance inside drfaccob and drTotalfaccob on every call.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim ser2 As New BD2.ABD2
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    ''' <summary>
    ''' Used only to pass DsRecorrerFacturasCobradas_CNN2 through.
    ''' </summary>
    Dim sentventas As New SentVentas.Ventas
    Dim codA As Long

    Dim costo_promedio As Decimal

    ''' <summary>
    ''' Shared: dsCabeceraVenta and dsDetalleVenta both assign a new DataSet here and return it, so
    ''' a caller must take the table out before the next helper call replaces the field.
    ''' </summary>
    Dim ds As DataSet
    Dim dsdetalle As DataSet

    Dim myTrans As SqlClient.SqlTransaction

    Dim sqlc As SqlClient.SqlConnection
    Dim sqlc2 As SqlClient.SqlConnection

    ''' <summary>
    ''' Every DtDatosPC call clears and refills this same instance and returns it, so a caller that
    ''' keeps the table sees it change on the next call.
    ''' </summary>
    Private dtDatosMaquina As Data.DataTable
    Private dtDatosMaquina2 As Data.DataTable
    Dim dt As DataTable
    Dim dt2 As DataTable

    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date

    ''' <summary>
    ''' Holds the header table of the current copy run; it stays usable after ds is reassigned
    ''' because it refers to the table itself, not to the DataSet field.
    ''' </summary>
    Dim datacabecera As New Data.DataTable
    Dim datadetalle As New Data.DataTable

    ''' <summary>
    ''' Replaces the helpers created in the field declarations and prepares the shared commands, the
    ''' unopened sqlc and sqlc2 connections and the two DETPC result tables named PC.
    ''' </summary>
    Public Sub New()
        ser = New BD.ABD
        ser2 = New BD2.ABD2
        dtDatosMaquina = New Data.DataTable("PC")
        dtDatosMaquina2 = New Data.DataTable("PC")
        dt = New DataTable
        dt2 = New DataTable
        cmd = New SqlClient.SqlCommand
        cmd2 = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
        sqlc2 = New SqlClient.SqlConnection
    End Sub

#Region "primera consulta"
    ''' <summary>
    ''' Copies every matching source sale that has no copy yet, numbering each voucher from the
    ''' DETPC counter for this IP, SERIE, branch, INICIOVALIDEZTIMBRADO and COMPROBANTE2.
    ''' COMPROBANTE2 becomes the CODCOMPROBANTE of every copy whatever the source type, and
    ''' NROTIMBRADO, SERIE, CODINDICADORPRESENCIA and CODTIPOTRANSACCION are written as given.
    ''' Returns the CODVENTA of the last sale inserted, or 0 when nothing was inserted or an error
    ''' rolled the whole run back; callers cannot tell those two zero cases apart.
    ''' </summary>
    Public Function Actualizar(ByVal suc_desde As Long, ByVal suc_hasta As Long, ByVal fecha_desde As String, ByVal fecha_hasta As String, _
    ByVal codigo_empresa As Long, ByVal codigo_ip As String, _
    ByVal numsucursalpertenece As String, _
    ByVal puntoexpedicion As String, _
    ByVal inciovalideztimbrado As String, _
    ByVal COMPROBANTE2 As Long, _
    ByVal nrotimbrado As String, _
    ByVal serie As String, _
    ByVal CODINDICADORPRESENCIA As Long, _
    ByVal CODTIPOTRANSACCION As Long) As Long

        cnn2 = New SqlClient.SqlConnection

        ' All writes go through this one connection and the transaction begun below, so a failure
        ' anywhere undoes every sale copied in the run.
        cnn2 = ser2.Abrir
        Dim microcs2 As SqlClient.SqlCommand
        Dim myTrans2 As SqlClient.SqlTransaction
        Dim i, d, ua As Integer
        Dim codigo_cabecera, codigo_moneda, codigo_tipocomprobante, codigo_sucursal, codigo_usuario, codigo_cliente, nrocomprobante, codigo_registro As Long
        Dim numero_plancta, tipoventa, modalidadpago, cotizacion1, cotizacion2, totalexenta, totalgravada, totaliva, totaldescuento, porcentaje_descuento, fechaventa, fecgra As String
        Dim codvendedor, estado, decimal_mostrar, reportar_decimal As Integer
        Dim porcentaje As Decimal
        Dim cod_proveedor1, cod_proveedor2 As Long
        Dim MARCAVEHICULO, CHAPAVEHICULO As String
        Dim cod_proveedor1String, cod_proveedor2String As String

        microcs2 = cnn2.CreateCommand
        ' The transaction is named so the Catch can roll it back by the same name; SqlClient
        ' refuses to run a command on this connection while the transaction is open unless the
        ' command's Transaction is set, hence the next two lines.
        myTrans2 = cnn2.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaVenta")
        microcs2.Connection = cnn2
        microcs2.Transaction = myTrans2

        Try
            'COMENZAMOS CON LA CABECERA
            ds = dsCabeceraVenta(suc_desde, suc_hasta, fecha_desde, fecha_hasta, codigo_empresa)
            ' The header query ran on a separate source connection (cnn), so reading source rows
            ' never touches the destination transaction.
            datacabecera = ds.Tables("Table")
            Dim existeventa As Integer
            ' Headers are handled in the order the query returns them; with no matching header the
            ' loop is skipped, the empty transaction commits and the initial 0 is returned.
            For i = 0 To datacabecera.Rows.Count - 1
                'evalua que el numero de la venta sea distinto
                'ESTA ES LA VENTA ANTERIOR QUE BUSCAMOS
                codigo_cabecera = datacabecera.Rows(i).Item("codventa")
                sql = ""
                ' A destination sale whose CODVENTAANTERIOR equals this source CODVENTA marks the
                ' header as already copied.
                sql = "select isnull(codventaanterior,0) as existe from ventas where codventaanterior = " & codigo_cabecera & " "
                microcs2.CommandText = sql
                dr = microcs2.ExecuteReader
                existeventa = 0
                ' With no matching row Read returns False, the Item access throws, the empty Catch
                ' swallows it and existeventa stays 0, so an uncopied sale goes on to be inserted.
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existeventa = 0
                    Else
                        existeventa = 1
                    End If
                Catch

                Finally
                    ' The reader must be closed before the same command runs another statement,
                    ' because the connection allows one open reader at a time.
                    dr.Close()
                End Try

                ' Only sales without a copy go on, so running the same range twice adds nothing
                ' the second time.
                If existeventa = 0 Then

                    sql = ""
                    ' The new key is read once, inside the transaction, and reused for the header,
                    ' every detail line and every installment of this sale.
                    sql = "SELECT MAX(CODVENTA) AS maximo FROM VENTAS"
                    microcs2.CommandText = sql
                    dr = microcs2.ExecuteReader
                    codigo_registro = 0
                    ' Any failure reading the maximum leaves codigo_registro at 0, which the line
                    ' after the Try turns into 1.
                    Try
                        dr.Read()
                        codigo_registro = dr.Item("maximo") + 1
                    Catch

                    Finally
                        dr.Close()
                    End Try

                    If codigo_registro = 0 Then codigo_registro = 1
                    'ahora los datos que vamos a insertar
                    codigo_moneda = datacabecera.Rows(i).Item("codmoneda")
                    codigo_sucursal = datacabecera.Rows(i).Item("codsucursal")
                    codigo_usuario = datacabecera.Rows(i).Item("codusuario")
                    codigo_cliente = datacabecera.Rows(i).Item("codcliente")
                    codigo_tipocomprobante = datacabecera.Rows(i).Item("codcomprobante")
                    numero_plancta = datacabecera.Rows(i).Item("numventa")
                    ' Dates are taken in their string form and written into the SQL between
                    ' quotes, so the server must accept that format.
                    fechaventa = datacabecera.Rows(i).Item("fechaventa")
                    porcentaje_descuento = datacabecera.Rows(i).Item("PORCENTAJEDESCUENTO")
                    codvendedor = datacabecera.Rows(i).Item("codvendedor")
                    tipoventa = datacabecera.Rows(i).Item("tipoventa")
                    cotizacion1 = datacabecera.Rows(i).Item("cotizacion1")
                    ' Turns the number text into SQL literal form by dropping dot thousand
                    ' separators and making the comma the decimal point, so 6.950,50 becomes
                    ' 6950.50; the text is expected to use that layout, and every number written
                    ' into SQL below goes through the same two replaces.
                    cotizacion1 = cotizacion1.Replace(".", "")
                    cotizacion1 = cotizacion1.Replace(",", ".")
                    cotizacion2 = datacabecera.Rows(i).Item("cotizacion2")
                    cotizacion2 = cotizacion2.Replace(".", "")
                    cotizacion2 = cotizacion2.Replace(",", ".")
                    modalidadpago = datacabecera.Rows(i).Item("modalidadpago")
                    If CDbl(modalidadpago) = 1 Then
                        nrocomprobante = 2
                    Else
                        nrocomprobante = 1
                    End If
                    ' reportar_decimal is the number of decimals every scaled amount is rounded
                    ' to: 0 for a currency with decimales 0, otherwise 2.
                    decimal_mostrar = datacabecera.Rows(i).Item("decimales")
                    ' porcentaje is the client's percentage from the header query; every copied
                    ' price, cost and total is multiplied by it and divided by 100.
                    porcentaje = datacabecera.Rows(i).Item("porcentaje")
                    If decimal_mostrar = 0 Then
                        reportar_decimal = 0
                    Else
                        reportar_decimal = 2
                    End If
                    estado = datacabecera.Rows(i).Item("estado")
                    fecgra = datacabecera.Rows(i).Item("fecgra")

                    cod_proveedor1 = datacabecera.Rows(i).Item("CODPROVEEDOR1")
                    cod_proveedor2 = datacabecera.Rows(i).Item("CODPROVEEDOR2")
                    MARCAVEHICULO = datacabecera.Rows(i).Item("MARCAVEHICULO")
                    CHAPAVEHICULO = datacabecera.Rows(i).Item("CHAPAVEHICULO")

                    ' The header query maps a missing supplier to 0, and 0 is written as SQL NULL
                    ' rather than as a zero key.
                    If cod_proveedor1 = 0 Then
                        cod_proveedor1String = "NULL"
                    Else
                        ' Str puts a leading space before a positive number, which the SQL text
                        ' tolerates.
                        cod_proveedor1String = Str(cod_proveedor1)
                    End If

                    If cod_proveedor2 = 0 Then
                        cod_proveedor2String = "NULL"
                    Else
                        cod_proveedor2String = Str(cod_proveedor2)
                    End If
                    'hasta aqui llenamos los datos que vamos a insertar
                    'calculamos lo del descuento
                    totaldescuento = Math.Round((datacabecera.Rows(i).Item("totaldescuento") * porcentaje) / 100, reportar_decimal)
                    totaldescuento = totaldescuento.Replace(".", "")
                    totaldescuento = totaldescuento.Replace(",", ".")

                    'ahora vamos a recooerr el detalle y calcular totales
                    dsdetalle = dsDetalleVenta(codigo_cabecera)
                    datadetalle = dsdetalle.Tables("Table")
                    Dim precio_neto As Decimal
                    Dim totalgrabo10, totaliva10, totalgravo5, totalexe, totalgravo As Decimal
                    totalgrabo10 = 0
                    totaliva10 = 0
                    totalgravo5 = 0
                    totalexe = 0
                    totalgravo = 0

                    ' Each line's scaled gross unit price is rounded before it is multiplied by
                    ' the quantity, so the totals agree with the unit prices later written to
                    ' VENTASDETALLE.
                    For d = 0 To datadetalle.Rows.Count - 1
                        'aqui calculamos lo que va para el detalle
                        precio_neto = datadetalle.Rows(d).Item("precioventabruto") * porcentaje / 100
                        ' Math.Round rounds halves to even by default, so 12.5 would become 12.
                        ' Nudging an exact .5 fraction up by 0.01 makes it round up instead.
                        ' Example: precioventabruto 25 at porcentaje 50 gives 12.5, which becomes
                        ' 12.51 and then 13 with reportar_decimal 0. Only a fraction of exactly .5
                        ' is nudged, and only when reportar_decimal is 0; 12.505 is left alone.
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precio_neto, Int(precio_neto)) = 0.5 Then precio_neto = Convert.ToDouble(precio_neto) + 0.01
                        precio_neto = Math.Round(precio_neto, reportar_decimal)
                        ' For example precioventabruto 1.000 at porcentaje 30 gives 300, and
                        ' cantidadventa 3 makes the line worth 900.
                        precio_neto = precio_neto * datadetalle.Rows(d).Item("cantidadventa")


                        'totalizamos para la cabecera
                        If datadetalle.Rows(d).Item("iva") > 0 Then
                            totalgrabo10 = totalgrabo10 + precio_neto
                        Else
                            totalgravo5 = totalgravo5 + precio_neto
                        End If
                    Next
                    ' The taxed sum includes its tax, so it is split into a base of the sum
                    ' divided by 1.1 and IVA of 10 percent of that base, then the pair is moved by
                    ' 1 so it adds back to the sum. Example: 10500 gives base 9545 and IVA 954
                    ' (954.5 rounds to even); 9545 + 954 = 10499 is under 10500, so IVA becomes
                    ' 955. Both parts are always whole units, even when reportar_decimal is 2.
                    If totalgrabo10 > 0 Then
                        Dim t As Decimal
                        ' t keeps the tax-inclusive sum for the check below.
                        t = totalgrabo10
                        totalgrabo10 = Math.Round(Convert.ToDouble(totalgrabo10) / 1.1)
                        totaliva10 = Math.Round(totalgrabo10 * 10 / 100)
                        If t <> (totaliva10 + totalgrabo10) Then
                            If t > totaliva10 + totalgrabo10 Then
                                totaliva10 = totaliva10 + 1
                            Else
                                totalgrabo10 = totalgrabo10 - 1
                            End If
                        End If
                    End If
                    ' totalgravo is the full sale total (base plus IVA plus exempt) and is the
                    ' amount the installments are later spread over.
                    totalgravo = totalgrabo10 + totaliva10 + totalgravo5
                    totalexenta = totalgravo5
                    totalexenta = totalexenta.Replace(".", "")
                    totalexenta = totalexenta.Replace(",", ".")
                    totalgravada = totalgrabo10
                    totalgravada = totalgravada.Replace(".", "")
                    totalgravada = totalgravada.Replace(",", ".")
                    totaliva = totaliva10
                    totaliva = totaliva.Replace(".", "")
                    totaliva = totaliva.Replace(",", ".")
                    porcentaje_descuento = porcentaje_descuento.Replace(".", "")
                    porcentaje_descuento = porcentaje_descuento.Replace(",", ".")
                    ' A full 100 percent discount is written as 0; Val reads the text up to its
                    ' first non-numeric character, so 100.00 also counts.
                    If Val(porcentaje_descuento) = 100 Then porcentaje_descuento = "0"

                    ' The batch mixes values concatenated into its text with named @p parameters
                    ' for the text fields; the parameters bound below must cover every @p name the
                    ' batch uses.
                    sql = ""
                    ' The order starts at DETPC.ULTIMO + 1 for this company, IP, series, branch,
                    ' stamp start and COMPROBANTE2, or at 1 when no such row exists. Each pass
                    ' builds branch + point of issue + the order padded to 7 digits, e.g. '001',
                    ' '002' and 45 give '0010020000045'. The order moves up while VENTAS already
                    ' holds that number with the same stamp number, series and voucher type
                    ' COMPROBANTE2. The order must fit in 7 digits, because replicate with a negative
                    ' count yields NULL. The insert and the DETPC update run in one batch, so
                    ' ULTIMO ends at the order actually used. The closing UPDATE matches DETPC by
                    ' IP, company, branch, series, stamp start and COMPROBANTE2.
                    sql = "declare @EXISTE numeric(18), " & vbCrLf & _
                        "@CODVENTA numeric(9), @CONDICION integer, " & vbCrLf & _
                        "@NUMEROCOMPROBANTE varchar(20), " & vbCrLf & _
                        "@NUMEROCOMPROBANTE1 varchar(20), " & vbCrLf & _
                        "@NUMORDEN numeric(18), " & vbCrLf & _
                        "@NUMSUCURSAL char(3), " & vbCrLf & _
                        "@PUNTOEXPEDICION char(3) " & vbCrLf & _
                        "set @NUMSUCURSAL = @pNumSucursal" & vbCrLf & _
                        "set @CODVENTA = (select isnull(max(CODVENTA),0)+1 from VENTAS) set @CONDICION = 10 " & vbCrLf & _
                        "set @PUNTOEXPEDICION = @pPuntoExpedicion " & vbCrLf & _
                        "set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D " & vbCrLf & _
                        "where D.CODEMPRESA = " & codigo_empresa & " " & vbCrLf & _
                        "and D.IP = @pIp " & vbCrLf & _
                        "and D.SERIE = @pSerie " & vbCrLf & _
                        "and D.CODSUCURSAL = '" & codigo_sucursal & "' " & vbCrLf & _
                        "and D.INICIOVALIDEZTIMBRADO = @pInicioValidez " & vbCrLf & _
                        "and D.CODCOMPROBANTE = " & COMPROBANTE2 & "), 1)) " & vbCrLf & _
                        "while @CONDICION = 10 " & vbCrLf & _
                        "	begin" & vbCrLf & _
                        "       set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @PUNTOEXPEDICION + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN) " & vbCrLf & _
                        "		select @EXISTE= isnull(max(CODVENTA),0) from VENTAS " & vbCrLf & _
                        "       where NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                        "       and NROTIMBRADO = @pNroTimbrado AND SERIE = @pSerie" & vbCrLf & _
                        "       and CODCOMPROBANTE = " & COMPROBANTE2 & " " & vbCrLf & _
                        "		if @EXISTE = 0 " & vbCrLf & _
                        "			begin" & vbCrLf & _
                        "				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                        "				set @CONDICION = 20 " & vbCrLf & _
                        "			end" & vbCrLf & _
                        "		else" & vbCrLf & _
                        "			begin" & vbCrLf & _
                        "				set @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                        "			end" & vbCrLf & _
                        "	end" & vbCrLf & _
                        "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
                        "CODCOMPROBANTE, NUMventa, FECHAventa, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & _
                        "COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, " & _
                        "ESTADO, FECGRA, CODVENTAANTERIOR, CODPROVEEDOR1, CODPROVEEDOR2, MARCAVEHICULO, CHAPAVEHICULO, " & _
                        "INICIOVALIDEZTIMBRADO, SERIE, NROTIMBRADO,CODINDICADORPRESENCIA,CODTIPOTRANSACCION) " & _
                        " VALUES (" & codigo_registro & ", " & codigo_moneda & ", " & codigo_usuario & ", " & _
                        codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & _
                        COMPROBANTE2 & ", @NUMEROCOMPROBANTE1, '" & fechaventa & "', " & porcentaje_descuento & _
                        ", " & codvendedor & ", " & tipoventa & ", " & cotizacion1 & ", " & cotizacion2 & _
                        ", '" & modalidadpago & "', " & totalexenta & ", " & totalgravada & ", " & totaliva & _
                        ", " & totaldescuento & ", " & estado & ", '" & fecgra & "', " & codigo_cabecera & ", " & cod_proveedor1String & ", " & cod_proveedor2String & _
                       ", @pMarca, @pChapa, @pInicioValidez" & _
                       " , @pSerie, @pNroTimbrado, " & CODINDICADORPRESENCIA & ", " & CODTIPOTRANSACCION & ") UPDATE DETPC SET ULTIMO =  @NUMORDEN " & _
                        "WHERE IP = @pIp " & _
                        "AND CODEMPRESA = " & codigo_empresa & " " & _
                        "AND CODSUCURSAL = " & codigo_sucursal & " " & _
                        "AND SERIE = @pSerie AND INICIOVALIDEZTIMBRADO = @pInicioValidez " & _
                        "AND CODCOMPROBANTE = " & COMPROBANTE2

                    ' The same command object is reused for every sale and for the EXEC further
                    ' down, so its parameters are cleared first; otherwise the next sale would add
                    ' each name a second time.
                    microcs2.Parameters.Clear()
                    ' If(x, "") sends an empty string in place of Nothing, because a parameter
                    ' whose Value is Nothing is treated as not supplied and the batch would fail.
                    microcs2.Parameters.Add("@pNumSucursal", SqlDbType.VarChar).Value = If(numsucursalpertenece, "")
                    microcs2.Parameters.Add("@pPuntoExpedicion", SqlDbType.VarChar).Value = If(puntoexpedicion, "")
                    microcs2.Parameters.Add("@pIp", SqlDbType.VarChar).Value = If(codigo_ip, "")
                    microcs2.Parameters.Add("@pSerie", SqlDbType.VarChar).Value = If(serie, "")
                    microcs2.Parameters.Add("@pInicioValidez", SqlDbType.VarChar).Value = If(inciovalideztimbrado, "")
                    microcs2.Parameters.Add("@pNroTimbrado", SqlDbType.VarChar).Value = If(nrotimbrado, "")
                    ' The vehicle fields need no guard, since the header query already returns ''
                    ' for NULL.
                    microcs2.Parameters.Add("@pMarca", SqlDbType.VarChar).Value = MARCAVEHICULO
                    microcs2.Parameters.Add("@pChapa", SqlDbType.VarChar).Value = CHAPAVEHICULO
                    microcs2.CommandText = sql
                    ' Runs the number search, the header insert and the DETPC update as one round
                    ' trip inside the transaction.
                    microcs2.ExecuteNonQuery()

                    'ahora insertamos los detalles
                    dsdetalle = dsDetalleVenta(codigo_cabecera)
                    ' The lines are read again from the source and written one INSERT per line
                    ' into the destination under the new key.
                    datadetalle = dsdetalle.Tables("Table")
                    Dim cantidadventa, precioventabruto, precioventaneto, precioventalista, costopromedio, costoultimo, iva, desc, porcencomi As String
                    Dim precioventabrutoD, precioventanetoD, precioventalistaD, costopromedioD, costoultimoD As Decimal
                    ' Each price and cost below is scaled by porcentaje, pushed up on an exact .5
                    ' and rounded exactly as precio_neto was, then turned into SQL literal text.
                    For d = 0 To datadetalle.Rows.Count - 1
                        'aqui calculamos lo que va para el detalle
                        'cantidadventa
                        cantidadventa = datadetalle.Rows(d).Item("cantidadventa")
                        cantidadventa = cantidadventa.Replace(".", "")
                        cantidadventa = cantidadventa.Replace(",", ".")
                        ' For example precioventabruto 2.500 at porcentaje 10 gives 250, with no
                        ' rounding needed.
                        precioventabrutoD = datadetalle.Rows(d).Item("precioventabruto") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precioventabrutoD, Int(precioventabrutoD)) = 0.5 Then precioventabrutoD = Convert.ToDouble(precioventabrutoD) + 0.01
                        precioventabrutoD = Math.Round(precioventabrutoD, reportar_decimal)
                        precioventabruto = precioventabrutoD
                        precioventabruto = precioventabruto.Replace(".", "")
                        precioventabruto = precioventabruto.Replace(",", ".")
                        precioventanetoD = datadetalle.Rows(d).Item("precioventaneto") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precioventanetoD, Int(precioventanetoD)) = 0.5 Then precioventanetoD = Convert.ToDouble(precioventanetoD) + 0.01
                        precioventanetoD = Math.Round(precioventanetoD, reportar_decimal)
                        precioventaneto = precioventanetoD
                        precioventaneto = precioventaneto.Replace(".", "")
                        precioventaneto = precioventaneto.Replace(",", ".")
                        precioventalistaD = datadetalle.Rows(d).Item("precioventalista") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precioventalistaD, Int(precioventalistaD)) = 0.5 Then precioventalistaD = Convert.ToDouble(precioventalistaD) + 0.01
                        precioventalistaD = Math.Round(precioventalistaD, reportar_decimal)
                        precioventalista = precioventalistaD
                        precioventalista = precioventalista.Replace(".", "")
                        precioventalista = precioventalista.Replace(",", ".")
                        costopromedioD = datadetalle.Rows(d).Item("costopromedio") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(costopromedioD, Int(costopromedioD)) = 0.5 Then costopromedioD = Convert.ToDouble(costopromedioD) + 0.01
                        costopromedioD = Math.Round(costopromedioD, reportar_decimal)
                        costopromedio = costopromedioD
                        costopromedio = costopromedio.Replace(".", "")
                        costopromedio = costopromedio.Replace(",", ".")
                        costoultimoD = datadetalle.Rows(d).Item("costoultimo") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(costoultimoD, Int(costoultimoD)) = 0.5 Then costoultimoD = Convert.ToDouble(costoultimoD) + 0.01
                        costoultimoD = Math.Round(costoultimoD, reportar_decimal)
                        costoultimo = costoultimoD
                        costoultimo = costoultimo.Replace(".", "")
                        costoultimo = costoultimo.Replace(",", ".")
                        ' iva, desc and porcencomi are copied unscaled; only prices and costs
                        ' follow the client's percentage.
                        iva = datadetalle.Rows(d).Item("iva")
                        iva = iva.Replace(".", "")
                        iva = iva.Replace(",", ".")
                        desc = datadetalle.Rows(d).Item("desc")
                        desc = desc.Replace(".", "")
                        desc = desc.Replace(",", ".")
                        porcencomi = datadetalle.Rows(d).Item("porcencomi")
                        porcencomi = porcencomi.Replace(".", "")
                        porcencomi = porcencomi.Replace(",", ".")
                        sql = ""
                        ' LINEANUMERO is written as the text d + 1 and computed by the server, so
                        ' the first line becomes 0 + 1 = 1. CODMONEDA comes from the product row
                        ' of dsDetalleVenta, not from the sale header.
                        sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, " & _
                        "CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, " & _
                        "PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA," & _
                        " [DESC], PORCENCOMI, LINEANUMERO) VALUES (" & datadetalle.Rows(d).Item("Codproducto") & ", " & codigo_registro & _
                        ", " & datadetalle.Rows(d).Item("codmoneda") & ", " & cantidadventa & _
                        ", " & precioventabruto & ", " & precioventaneto & ", " & precioventalista & _
                        ", " & costopromedio & ", " & costoultimo & ", " & _
                        iva & ", " & desc & ", " & porcencomi & ", " & d & " + 1 ) "
                        microcs2.CommandText = sql
                        microcs2.ExecuteNonQuery()
                    Next
                    'ahora la facturacobrar
                    dr1 = drfaccob(codigo_cabecera)

                    ' Both readers read the source sale's installments on their own source
                    ' connections, which close when the readers close: dr2 gives the installment
                    ' count, dr1 each installment's number, due date and recording date.
                    dr2 = drTotalfaccob(codigo_cabecera)
                    Dim ci_importecuota, importecuota_acumuladora, imporetecuota_miles As Decimal
                    Dim ci_numerocuota As Integer
                    Dim importecuota As String
                    ci_importecuota = 0
                    importecuota_acumuladora = 0
                    imporetecuota_miles = 0
                    ci_numerocuota = 0
                    ' drTotalfaccob groups by sale, so this loop runs once or not at all; a sale
                    ' without installments inserts nothing and needs no correction. The count is
                    ' never 0 when a row exists, so the division is safe from zero.
                    Do While dr2.Read()
                        ci_numerocuota = dr2.Item("totalcuotas")
                        ' The copy's own total, not the source installment amounts, is divided
                        ' evenly: 10000 over 3 installments at 0 decimals gives 3333 each.
                        ci_importecuota = totalgravo

                        'El divisor porq hay que repartir de a miles
                        imporetecuota_miles = Math.Round(ci_importecuota / ci_numerocuota, reportar_decimal)

                        importecuota = imporetecuota_miles
                        importecuota = importecuota.Replace(".", "")
                        importecuota = importecuota.Replace(",", ".")
                    Loop
                    dr2.Close()

                    ' Every installment gets the same rounded share as both its amount and its
                    ' open balance, keeping the source installment number, due date and recording
                    ' date.
                    Do While dr1.Read()
                        sql = ""
                        sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                            "VALUES (" & codigo_registro & ", " & dr1.Item("cuota") & ", " & codigo_usuario & ", " & codigo_empresa & ", '" & dr1.Item("vencimiento") & _
                            "', " & importecuota & ", " & importecuota & ", " & "'" & dr1.Item("fecgra") & "')"
                        microcs2.CommandText = sql
                        microcs2.ExecuteNonQuery()

                        ' Accumulates the rounded share per installment written, so after the loop
                        ' it equals count times share.
                        importecuota_acumuladora = importecuota_acumuladora + imporetecuota_miles
                    Loop
                    ' Closing the reader also closes its source connection, because drfaccob
                    ' opened it with CloseConnection.
                    dr1.Close()

                    'Y ahora arreglamos bien el import o del ultimo
                    If ci_importecuota <> importecuota_acumuladora Then
                        ' Puts the rounding difference on one installment so the installments add
                        ' up to the total. Example: 10000 over 6 gives 6 × 1667 = 10002, so 2 is
                        ' taken from installment 6, the one numbered by the count; 10000 over 3
                        ' gives 9999, so 1 is added to installment 1. Both updates expect
                        ' installments numbered 1 to n.
                        If importecuota_acumuladora > ci_importecuota Then
                            'restar
                            importecuota = importecuota_acumuladora - ci_importecuota
                            importecuota = importecuota.Replace(".", "")
                            importecuota = importecuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA - " & importecuota & ", SALDOCUOTA = SALDOCUOTA - " & importecuota & " WHERE CODVENTA = " & codigo_registro & " AND CODNUMEROCUOTA = " & ci_numerocuota & " "
                            microcs2.CommandText = sql
                            microcs2.ExecuteNonQuery()
                        Else
                            'aumentar
                            importecuota = ci_importecuota - importecuota_acumuladora
                            importecuota = importecuota.Replace(".", "")
                            importecuota = importecuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA + " & importecuota & ", SALDOCUOTA = SALDOCUOTA + " & importecuota & " WHERE CODVENTA = " & codigo_registro & " AND CODNUMEROCUOTA = 1 "
                            microcs2.CommandText = sql
                            microcs2.ExecuteNonQuery()
                        End If

                    End If

                    ' An exception from the procedure call is caught here and never reaches the
                    ' outer Catch, so by itself it does not trigger the rollback of the run.
                    Try
                        'ahora si hubiera algun remision
                        If codigo_registro <> 0 Then
                            'si fuera electronico o tuviera alguna remision lo vemos ahi
                            sql = " EXEC dbo.exec_REMISIONDE " & _
                            codigo_sucursal & ",@pIp," & _
                            "@pPuntoExpedicion," & codigo_registro & "," & _
                            codigo_usuario & "," & codigo_empresa & " "
                            ' The procedure receives the branch, IP, point of issue, new sale key,
                            ' user and company, and runs inside the same transaction; the
                            ' parameters are rebound because only these two names appear in the
                            ' EXEC.
                            microcs2.Parameters.Clear()
                            microcs2.Parameters.Add("@pIp", SqlDbType.VarChar).Value = If(codigo_ip, "")
                            microcs2.Parameters.Add("@pPuntoExpedicion", SqlDbType.VarChar).Value = If(puntoexpedicion, "")
                            microcs2.CommandText = sql
                            microcs2.ExecuteNonQuery()
                        End If
                    Catch ex As Exception

                    End Try

                End If
            Next
            ' Commits only after every header has been handled, so an exception at any earlier
            ' point leaves nothing from the run in the destination.
            myTrans2.Commit()
            ' Returns the key of the last sale inserted; headers skipped as already copied do not
            ' change it.
            Return codigo_registro
        Catch ex As Exception
            Try
                ' Rolls back by the name given at BeginTransaction. If the rollback itself fails
                ' with a SQL error while the transaction still has a connection, that error is
                ' shown instead of the first one, and 0 is returned either way.
                myTrans2.Rollback("ActualizaVenta")
            Catch ex2 As SqlClient.SqlException
                If myTrans2.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ' Closes the destination connection and the last source connection a helper left in
            ' cnn.
            cnn2.Close()
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs the same copy loop as Actualizar with simpler numbering: NUMVENTA is DETPC.ULTIMO + 1
    ''' for this company, branch, IP and the source voucher type, with no padding, no check against
    ''' numbers already in VENTAS and no NROTIMBRADO, SERIE or LINEANUMERO columns. It keeps the
    ''' source CODCOMPROBANTE, writes the discount percentage as read, runs no remission procedure,
    ''' and returns the last inserted key or 0.
    ''' </summary>
    Public Function Actualizar_ORIGINAL(ByVal suc_desde As Long, ByVal suc_hasta As Long, ByVal fecha_desde As String, ByVal fecha_hasta As String, _
    ByVal codigo_empresa As Long, ByVal codigo_ip As String) As Long

        cnn2 = New SqlClient.SqlConnection

        cnn2 = ser2.Abrir
        Dim microcs2 As SqlClient.SqlCommand
        Dim myTrans2 As SqlClient.SqlTransaction
        Dim i, d, ua As Integer
        Dim codigo_cabecera, codigo_moneda, codigo_tipocomprobante, codigo_sucursal, codigo_usuario, codigo_cliente, nrocomprobante, codigo_registro As Long
        Dim numero_plancta, tipoventa, modalidadpago, cotizacion1, cotizacion2, totalexenta, totalgravada, totaliva, totaldescuento, porcentaje_descuento, fechaventa, fecgra As String
        Dim codvendedor, estado, decimal_mostrar, reportar_decimal As Integer
        Dim porcentaje As Decimal
        Dim cod_proveedor1, cod_proveedor2 As Long
        Dim MARCAVEHICULO, CHAPAVEHICULO As String
        Dim cod_proveedor1String, cod_proveedor2String As String

        microcs2 = cnn2.CreateCommand
        myTrans2 = cnn2.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaVenta")
        microcs2.Connection = cnn2
        microcs2.Transaction = myTrans2

        Try
            'COMENZAMOS CON LA CABECERA
            ds = dsCabeceraVenta_ORIGINAL(suc_desde, suc_hasta, fecha_desde, fecha_hasta, codigo_empresa)
            datacabecera = ds.Tables("Table")
            Dim existeventa As Integer
            For i = 0 To datacabecera.Rows.Count - 1
                'evalua que el numero de la venta sea distinto
                'ESTA ES LA VENTA ANTERIOR QUE BUSCAMOS
                codigo_cabecera = datacabecera.Rows(i).Item("codventa")
                sql = ""
                ' Same copy check as Actualizar: a destination sale already pointing here through
                ' CODVENTAANTERIOR makes the header be skipped.
                sql = "select isnull(codventaanterior,0) as existe from ventas where codventaanterior = " & codigo_cabecera & " "
                microcs2.CommandText = sql
                dr = microcs2.ExecuteReader
                existeventa = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existeventa = 0
                    Else
                        existeventa = 1
                    End If
                Catch

                Finally
                    dr.Close()
                End Try

                ' Only headers without a copy are inserted.
                If existeventa = 0 Then

                    sql = ""
                    sql = "SELECT MAX(CODVENTA) AS maximo FROM VENTAS"
                    microcs2.CommandText = sql
                    dr = microcs2.ExecuteReader
                    codigo_registro = 0
                    Try
                        dr.Read()
                        ' New key is MAX(CODVENTA) + 1, or 1 when the read fails, as in
                        ' Actualizar.
                        codigo_registro = dr.Item("maximo") + 1
                    Catch

                    Finally
                        dr.Close()
                    End Try

                    If codigo_registro = 0 Then codigo_registro = 1
                    'ahora los datos que vamos a insertar
                    codigo_moneda = datacabecera.Rows(i).Item("codmoneda")
                    codigo_sucursal = datacabecera.Rows(i).Item("codsucursal")
                    codigo_usuario = datacabecera.Rows(i).Item("codusuario")
                    codigo_cliente = datacabecera.Rows(i).Item("codcliente")
                    codigo_tipocomprobante = datacabecera.Rows(i).Item("codcomprobante")
                    numero_plancta = datacabecera.Rows(i).Item("numventa")
                    fechaventa = datacabecera.Rows(i).Item("fechaventa")
                    porcentaje_descuento = datacabecera.Rows(i).Item("PORCENTAJEDESCUENTO")
                    codvendedor = datacabecera.Rows(i).Item("codvendedor")
                    tipoventa = datacabecera.Rows(i).Item("tipoventa")
                    cotizacion1 = datacabecera.Rows(i).Item("cotizacion1")
                    cotizacion1 = cotizacion1.Replace(".", "")
                    cotizacion1 = cotizacion1.Replace(",", ".")
                    cotizacion2 = datacabecera.Rows(i).Item("cotizacion2")
                    cotizacion2 = cotizacion2.Replace(".", "")
                    cotizacion2 = cotizacion2.Replace(",", ".")
                    modalidadpago = datacabecera.Rows(i).Item("modalidadpago")
                    If CDbl(modalidadpago) = 1 Then
                        nrocomprobante = datacabecera.Rows(i).Item("CODCOMPROBANTE")
                    Else
                        nrocomprobante = datacabecera.Rows(i).Item("CODCOMPROBANTE")
                    End If
                    ' Amounts round to 0 decimals for a currency with decimales 0, otherwise to 2.
                    decimal_mostrar = datacabecera.Rows(i).Item("decimales")
                    porcentaje = datacabecera.Rows(i).Item("porcentaje")
                    If decimal_mostrar = 0 Then
                        reportar_decimal = 0
                    Else
                        reportar_decimal = 2
                    End If
                    estado = datacabecera.Rows(i).Item("estado")
                    fecgra = datacabecera.Rows(i).Item("fecgra")

                    cod_proveedor1 = datacabecera.Rows(i).Item("CODPROVEEDOR1")
                    cod_proveedor2 = datacabecera.Rows(i).Item("CODPROVEEDOR2")
                    MARCAVEHICULO = datacabecera.Rows(i).Item("MARCAVEHICULO")
                    CHAPAVEHICULO = datacabecera.Rows(i).Item("CHAPAVEHICULO")

                    ' A supplier key of 0 is written as SQL NULL, as in Actualizar.
                    If cod_proveedor1 = 0 Then
                        cod_proveedor1String = "NULL"
                    Else
                        cod_proveedor1String = Str(cod_proveedor1)
                    End If

                    If cod_proveedor2 = 0 Then
                        cod_proveedor2String = "NULL"
                    Else
                        cod_proveedor2String = Str(cod_proveedor2)
                    End If
                    'hasta aqui llenamos los datos que vamos a insertar
                    'calculamos lo del descuento
                    totaldescuento = Math.Round((datacabecera.Rows(i).Item("totaldescuento") * porcentaje) / 100, reportar_decimal)
                    totaldescuento = totaldescuento.Replace(".", "")
                    totaldescuento = totaldescuento.Replace(",", ".")

                    'ahora vamos a recooerr el detalle y calcular totales
                    dsdetalle = dsDetalleVenta(codigo_cabecera)
                    datadetalle = dsdetalle.Tables("Table")
                    Dim precio_neto As Decimal
                    Dim totalgrabo10, totaliva10, totalgravo5, totalexe, totalgravo As Decimal
                    totalgrabo10 = 0
                    totaliva10 = 0
                    totalgravo5 = 0
                    totalexe = 0
                    totalgravo = 0

                    ' Header totals come from the scaled gross unit price times the quantity,
                    ' split into taxed and exempt by iva, exactly as in Actualizar.
                    For d = 0 To datadetalle.Rows.Count - 1
                        'aqui calculamos lo que va para el detalle
                        precio_neto = datadetalle.Rows(d).Item("precioventabruto") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precio_neto, Int(precio_neto)) = 0.5 Then precio_neto = Convert.ToDouble(precio_neto) + 0.01
                        precio_neto = Math.Round(precio_neto, reportar_decimal)
                        precio_neto = precio_neto * datadetalle.Rows(d).Item("cantidadventa")


                        'totalizamos para la cabecera
                        If datadetalle.Rows(d).Item("iva") > 0 Then
                            totalgrabo10 = totalgrabo10 + precio_neto
                        Else
                            totalgravo5 = totalgravo5 + precio_neto
                        End If
                    Next
                    ' Same tax-inclusive split as in Actualizar: base is the sum divided by 1.1,
                    ' IVA is 10 percent of the base, and one of them moves by 1 so they add back
                    ' to the sum.
                    If totalgrabo10 > 0 Then
                        Dim t As Decimal
                        t = totalgrabo10
                        totalgrabo10 = Math.Round(Convert.ToDouble(totalgrabo10) / 1.1)
                        totaliva10 = Math.Round(totalgrabo10 * 10 / 100)
                        If t <> (totaliva10 + totalgrabo10) Then
                            If t > totaliva10 + totalgrabo10 Then
                                totaliva10 = totaliva10 + 1
                            Else
                                totalgrabo10 = totalgrabo10 - 1
                            End If
                        End If
                    End If
                    ' This total, base plus IVA plus exempt, is what the installments share.
                    totalgravo = totalgrabo10 + totaliva10 + totalgravo5
                    totalexenta = totalgravo5
                    totalexenta = totalexenta.Replace(".", "")
                    totalexenta = totalexenta.Replace(",", ".")
                    totalgravada = totalgrabo10
                    totalgravada = totalgravada.Replace(".", "")
                    totalgravada = totalgravada.Replace(",", ".")
                    totaliva = totaliva10
                    totaliva = totaliva.Replace(".", "")
                    totaliva = totaliva.Replace(",", ".")
                    porcentaje_descuento = porcentaje_descuento.Replace(".", "")
                    porcentaje_descuento = porcentaje_descuento.Replace(",", ".")

                    sql = ""
                    ' The voucher number is this DETPC row's ULTIMO + 1, used as NUMVENTA and then
                    ' saved as the new ULTIMO. When no DETPC row matches, the subquery yields no
                    ' row and @NUMERO is NULL, because isnull sits inside the select.
                    sql = "DECLARE @NUMERO numeric(13) set @NUMERO = (SELECT isnull(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.codempresa = " & _
                        codigo_empresa & " And D.CODSUCURSAL = " & codigo_sucursal & _
                        " AND D.IP = @pIp AND D.CODCOMPROBANTE = " & nrocomprobante & ") " & _
                        "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
                        "CODCOMPROBANTE, NUMventa, FECHAventa, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & _
                        "COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, " & _
                        "ESTADO, FECGRA, CODVENTAANTERIOR, CODPROVEEDOR1, CODPROVEEDOR2, MARCAVEHICULO, CHAPAVEHICULO) " & _
                        " VALUES (" & codigo_registro & ", " & codigo_moneda & ", " & codigo_usuario & ", " & _
                        codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & _
                        codigo_tipocomprobante & ", @numero, '" & fechaventa & "', " & porcentaje_descuento & _
                        ", " & codvendedor & ", " & tipoventa & ", " & cotizacion1 & ", " & cotizacion2 & _
                        ", '" & modalidadpago & "', " & totalexenta & ", " & totalgravada & ", " & totaliva & _
                        ", " & totaldescuento & ", " & estado & ", '" & fecgra & "', " & codigo_cabecera & ", " & cod_proveedor1String & ", " & cod_proveedor2String & _
                       ", @pMarca, @pChapa) UPDATE DETPC SET ULTIMO =  @numero " & _
                        "WHERE IP = @pIp " & _
                        "AND CODEMPRESA = " & codigo_empresa & " " & _
                        "AND CODSUCURSAL = " & codigo_sucursal & " " & _
                        "AND CODCOMPROBANTE = " & nrocomprobante

                    microcs2.Parameters.Clear()
                    ' Only the IP and the two vehicle fields are parameters here; every other
                    ' value is concatenated into the batch.
                    microcs2.Parameters.Add("@pIp", SqlDbType.VarChar).Value = If(codigo_ip, "")
                    microcs2.Parameters.Add("@pMarca", SqlDbType.VarChar).Value = MARCAVEHICULO
                    microcs2.Parameters.Add("@pChapa", SqlDbType.VarChar).Value = CHAPAVEHICULO
                    microcs2.CommandText = sql
                    ' Header insert and counter update run as one batch in the transaction.
                    microcs2.ExecuteNonQuery()

                    'ahora insertamos los detalles
                    dsdetalle = dsDetalleVenta(codigo_cabecera)
                    datadetalle = dsdetalle.Tables("Table")
                    Dim cantidadventa, precioventabruto, precioventaneto, precioventalista, costopromedio, costoultimo, iva, desc, porcencomi As String
                    Dim precioventabrutoD, precioventanetoD, precioventalistaD, costopromedioD, costoultimoD As Decimal
                    ' Lines are scaled, pushed up on an exact .5 and rounded as in Actualizar, but
                    ' carry no LINEANUMERO.
                    For d = 0 To datadetalle.Rows.Count - 1
                        'aqui calculamos lo que va para el detalle
                        'cantidadventa
                        cantidadventa = datadetalle.Rows(d).Item("cantidadventa")
                        cantidadventa = cantidadventa.Replace(".", "")
                        cantidadventa = cantidadventa.Replace(",", ".")
                        precioventabrutoD = datadetalle.Rows(d).Item("precioventabruto") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precioventabrutoD, Int(precioventabrutoD)) = 0.5 Then precioventabrutoD = Convert.ToDouble(precioventabrutoD) + 0.01
                        precioventabrutoD = Math.Round(precioventabrutoD, reportar_decimal)
                        precioventabruto = precioventabrutoD
                        precioventabruto = precioventabruto.Replace(".", "")
                        precioventabruto = precioventabruto.Replace(",", ".")
                        precioventanetoD = datadetalle.Rows(d).Item("precioventaneto") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precioventanetoD, Int(precioventanetoD)) = 0.5 Then precioventanetoD = Convert.ToDouble(precioventanetoD) + 0.01
                        precioventanetoD = Math.Round(precioventanetoD, reportar_decimal)
                        precioventaneto = precioventanetoD
                        precioventaneto = precioventaneto.Replace(".", "")
                        precioventaneto = precioventaneto.Replace(",", ".")
                        precioventalistaD = datadetalle.Rows(d).Item("precioventalista") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precioventalistaD, Int(precioventalistaD)) = 0.5 Then precioventalistaD = Convert.ToDouble(precioventalistaD) + 0.01
                        precioventalistaD = Math.Round(precioventalistaD, reportar_decimal)
                        precioventalista = precioventalistaD
                        precioventalista = precioventalista.Replace(".", "")
                        precioventalista = precioventalista.Replace(",", ".")
                        costopromedioD = datadetalle.Rows(d).Item("costopromedio") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(costopromedioD, Int(costopromedioD)) = 0.5 Then costopromedioD = Convert.ToDouble(costopromedioD) + 0.01
                        costopromedioD = Math.Round(costopromedioD, reportar_decimal)
                        costopromedio = costopromedioD
                        costopromedio = costopromedio.Replace(".", "")
                        costopromedio = costopromedio.Replace(",", ".")
                        costoultimoD = datadetalle.Rows(d).Item("costoultimo") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(costoultimoD, Int(costoultimoD)) = 0.5 Then costoultimoD = Convert.ToDouble(costoultimoD) + 0.01
                        costoultimoD = Math.Round(costoultimoD, reportar_decimal)
                        costoultimo = costoultimoD
                        costoultimo = costoultimo.Replace(".", "")
                        costoultimo = costoultimo.Replace(",", ".")
                        iva = datadetalle.Rows(d).Item("iva")
                        iva = iva.Replace(".", "")
                        iva = iva.Replace(",", ".")
                        desc = datadetalle.Rows(d).Item("desc")
                        desc = desc.Replace(".", "")
                        desc = desc.Replace(",", ".")
                        porcencomi = datadetalle.Rows(d).Item("porcencomi")
                        porcencomi = porcencomi.Replace(".", "")
                        porcencomi = porcencomi.Replace(",", ".")
                        sql = ""
                        sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, " & _
                        "CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, " & _
                        "PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA," & _
                        " [DESC], PORCENCOMI) VALUES (" & datadetalle.Rows(d).Item("Codproducto") & ", " & codigo_registro & _
                        ", " & datadetalle.Rows(d).Item("codmoneda") & ", " & cantidadventa & _
                        ", " & precioventabruto & ", " & precioventaneto & ", " & precioventalista & _
                        ", " & costopromedio & ", " & costoultimo & ", " & _
                        iva & ", " & desc & ", " & porcencomi & ") "
                        microcs2.CommandText = sql
                        microcs2.ExecuteNonQuery()
                    Next
                    'ahora la facturacobrar
                    dr1 = drfaccob(codigo_cabecera)

                    ' The installments are copied, shared evenly from the new total and corrected
                    ' on installment 1 or on the last one exactly as in Actualizar.
                    dr2 = drTotalfaccob(codigo_cabecera)
                    Dim ci_importecuota, importecuota_acumuladora, imporetecuota_miles As Decimal
                    Dim ci_numerocuota As Integer
                    Dim importecuota As String
                    ci_importecuota = 0
                    importecuota_acumuladora = 0
                    imporetecuota_miles = 0
                    ci_numerocuota = 0
                    Do While dr2.Read()
                        ci_numerocuota = dr2.Item("totalcuotas")
                        ci_importecuota = totalgravo

                        'El divisor porq hay que repartir de a miles
                        imporetecuota_miles = Math.Round(ci_importecuota / ci_numerocuota, reportar_decimal)

                        importecuota = imporetecuota_miles
                        importecuota = importecuota.Replace(".", "")
                        importecuota = importecuota.Replace(",", ".")
                    Loop
                    dr2.Close()

                    Do While dr1.Read()
                        sql = ""
                        sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                            "VALUES (" & codigo_registro & ", " & dr1.Item("cuota") & ", " & codigo_usuario & ", " & codigo_empresa & ", '" & dr1.Item("vencimiento") & _
                            "', " & importecuota & ", " & importecuota & ", " & "'" & dr1.Item("fecgra") & "')"
                        microcs2.CommandText = sql
                        microcs2.ExecuteNonQuery()

                        importecuota_acumuladora = importecuota_acumuladora + imporetecuota_miles
                    Loop
                    dr1.Close()

                    'Y ahora arreglamos bien el import o del ultimo
                    If ci_importecuota <> importecuota_acumuladora Then
                        ' Same rounding correction as in Actualizar: an excess comes off the
                        ' installment numbered by the count, a shortfall goes onto installment 1.
                        If importecuota_acumuladora > ci_importecuota Then
                            'restar
                            importecuota = importecuota_acumuladora - ci_importecuota
                            importecuota = importecuota.Replace(".", "")
                            importecuota = importecuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA - " & importecuota & ", SALDOCUOTA = SALDOCUOTA - " & importecuota & " WHERE CODVENTA = " & codigo_registro & " AND CODNUMEROCUOTA = " & ci_numerocuota & " "
                            microcs2.CommandText = sql
                            microcs2.ExecuteNonQuery()
                        Else
                            'aumentar
                            importecuota = ci_importecuota - importecuota_acumuladora
                            importecuota = importecuota.Replace(".", "")
                            importecuota = importecuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA + " & importecuota & ", SALDOCUOTA = SALDOCUOTA + " & importecuota & " WHERE CODVENTA = " & codigo_registro & " AND CODNUMEROCUOTA = 1 "
                            microcs2.CommandText = sql
                            microcs2.ExecuteNonQuery()
                        End If

                    End If

                End If
            Next
            ' Commits the whole run; any earlier exception rolls everything back and returns 0.
            myTrans2.Commit()
            Return codigo_registro
        Catch ex As Exception
            Try
                myTrans2.Rollback("ActualizaVenta")
            Catch ex2 As SqlClient.SqlException
                If myTrans2.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            cnn2.Close()
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads source sale headers in state 0 for one company, a branch range with both ends included
    ''' and a date range, keeping only clients whose porcentaje is above 0; the rows come back in
    ''' the DataSet table named Table.
    ''' </summary>
    Public Function dsCabeceraVenta(ByVal suc_desde As Long, ByVal suc_hasta As Long, ByVal fecha_desde As String, ByVal fecha_hasta As String, _
    ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' The comma joins act as inner joins, so a sale whose client, currency, branch, voucher
        ' type or seller row is missing is left out. NULL suppliers and vehicle fields come back
        ' as 0 or '', which the copy functions rely on.
        sql = "select v.codventa, v.CODCLIENTE, v.codmoneda, v.codcomprobante , v.codsucursal, v.fechaventa, " & vbCrLf & _
            "v.totalexenta, v.totalgravada, m.decimales, c.porcentaje, " & vbCrLf & _
            "v.totaliva, v.totaldescuento, v.cotizacion1, " & vbCrLf & _
            "v.cotizacion2, v.numventa, v.fecgra, v.tipoventa, v.modalidadpago, V.CODVENDEDOR, " & vbCrLf & _
            "rtrim(vd.numvendedor) as numvendedor, rtrim(vd.desvendedor) as desvendedor, " & vbCrLf & _
            "rtrim(c.numcliente) as numcliente, (rtrim(c.apellido)+', ' + rtrim(c.nombre)) as nombrecliente, " & vbCrLf & _
            "rtrim(m.nummoneda) as nummoneda, rtrim(m.desmoneda) as desmoneda, rtrim(s.numsucursal) as numsucursal, " & vbCrLf & _
            "rtrim(s.dessucursal) as dessucursal, rtrim(tc.numtipocompro) as numtipocompro, " & vbCrLf & _
            "rtrim(tc.descomprobante) as descomprobante, V.PORCENTAJEDESCUENTO, V.ESTADO, V.CODUSUARIO, " & vbCrLf & _
            "ISNULL(V.CODPROVEEDOR1,0) AS CODPROVEEDOR1, ISNULL(V.CODPROVEEDOR2,0) AS CODPROVEEDOR2, isnull(V.MARCAVEHICULO,'') as MARCAVEHICULO, isnull(V.CHAPAVEHICULO,'') AS CHAPAVEHICULO, " & vbCrLf & _
            "ISNULL((SELECT RTRIM(PR.NUMPROVEEDOR) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR1=PR.CODPROVEEDOR), '') AS NUMPROVEEDOR1, " & vbCrLf & _
            "ISNULL((SELECT RTRIM(PR.NUMPROVEEDOR) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR2=PR.CODPROVEEDOR), '') AS NUMPROVEEDOR2, " & vbCrLf & _
            "ISNULL((SELECT (rtrim(PR.apellido)+' ' + rtrim(PR.nombre)) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR1=PR.CODPROVEEDOR), '') AS DESPROVEEDOR1, " & vbCrLf & _
            "ISNULL((SELECT (rtrim(PR.apellido)+' ' + rtrim(PR.nombre)) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR2=PR.CODPROVEEDOR), '') AS DESPROVEEDOR2 " & vbCrLf & _
            "from ventas v, clientes c, moneda m, sucursal s, tipocomprobante tc, vendedor vd " & vbCrLf & _
            "where v.codempresa = " & codigo_empresa & _
            " And v.CODCLIENTE = c.CODCLIENTE And C.PORCENTAJE > 0 " & vbCrLf & _
            " and v.codmoneda = m.codmoneda and v.codcomprobante = tc.codcomprobante AND V.ESTADO = 0 " & vbCrLf & _
            " and v.codsucursal = s.codsucursal and v.codvendedor = vd.codvendedor " & vbCrLf & _
            " and V.CODSUCURSAL >= " & suc_desde & " and V.CODSUCURSAL <= " & suc_hasta & "  " & _
            "and V.FECHAVENTA >= @fecha_desde AND V.FECHAVENTA <= @fecha_hasta "


        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ' The date bounds go as text and are compared with FECHAVENTA through the server's own
        ' conversion; Nothing becomes ''.
        da.SelectCommand.Parameters.Add("@fecha_desde", SqlDbType.VarChar).Value = If(fecha_desde, "")
        da.SelectCommand.Parameters.Add("@fecha_hasta", SqlDbType.VarChar).Value = If(fecha_hasta, "")

        ds = New DataSet
        da.Fill(ds)
        ' The source connection is closed before returning, so the caller gets an in-memory
        ' DataSet while cnn still refers to the closed connection.
        cnn.Close()
        ' Returns the shared ds field, which the next helper call replaces.
        Return ds
    End Function

    ''' <summary>
    ''' Same filters and columns as dsCabeceraVenta, built without line breaks and with
    ''' codcomprobante aliased as CODCOMPROBANTE.
    ''' </summary>
    Public Function dsCabeceraVenta_ORIGINAL(ByVal suc_desde As Long, ByVal suc_hasta As Long, ByVal fecha_desde As String, ByVal fecha_hasta As String, _
    ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "select v.codventa, v.CODCLIENTE, v.codmoneda, v.codcomprobante AS CODCOMPROBANTE, v.codsucursal, v.fechaventa, " & _
            "v.totalexenta, v.totalgravada, m.decimales, c.porcentaje, " & _
            "v.totaliva, v.totaldescuento, v.cotizacion1, " & _
            "v.cotizacion2, v.numventa, v.fecgra, v.tipoventa, v.modalidadpago, V.CODVENDEDOR, " & _
            "rtrim(vd.numvendedor) as numvendedor, rtrim(vd.desvendedor) as desvendedor, " & _
            "rtrim(c.numcliente) as numcliente, (rtrim(c.apellido)+', ' + rtrim(c.nombre)) as nombrecliente, " & _
            "rtrim(m.nummoneda) as nummoneda, rtrim(m.desmoneda) as desmoneda, rtrim(s.numsucursal) as numsucursal, " & _
            "rtrim(s.dessucursal) as dessucursal, rtrim(tc.numtipocompro) as numtipocompro, " & _
            "rtrim(tc.descomprobante) as descomprobante, V.PORCENTAJEDESCUENTO, V.ESTADO, V.CODUSUARIO, " & _
            "ISNULL(V.CODPROVEEDOR1,0) AS CODPROVEEDOR1, ISNULL(V.CODPROVEEDOR2,0) AS CODPROVEEDOR2, isnull(V.MARCAVEHICULO,'') as MARCAVEHICULO, isnull(V.CHAPAVEHICULO,'') AS CHAPAVEHICULO, " & _
            "ISNULL((SELECT RTRIM(PR.NUMPROVEEDOR) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR1=PR.CODPROVEEDOR), '') AS NUMPROVEEDOR1, " & _
            "ISNULL((SELECT RTRIM(PR.NUMPROVEEDOR) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR2=PR.CODPROVEEDOR), '') AS NUMPROVEEDOR2, " & _
            "ISNULL((SELECT (rtrim(PR.apellido)+' ' + rtrim(PR.nombre)) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR1=PR.CODPROVEEDOR), '') AS DESPROVEEDOR1, " & _
            "ISNULL((SELECT (rtrim(PR.apellido)+' ' + rtrim(PR.nombre)) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR2=PR.CODPROVEEDOR), '') AS DESPROVEEDOR2 " & _
            "from ventas v, clientes c, moneda m, sucursal s, tipocomprobante tc, vendedor vd " & _
            "where v.codempresa = " & codigo_empresa & _
            " And v.CODCLIENTE = c.CODCLIENTE And C.PORCENTAJE > 0" & _
            " and v.codmoneda = m.codmoneda and v.codcomprobante = tc.codcomprobante AND V.ESTADO = 0" & _
            " and v.codsucursal = s.codsucursal and v.codvendedor = vd.codvendedor" & _
            " and V.CODSUCURSAL >= " & suc_desde & " and V.CODSUCURSAL <= " & suc_hasta & _
            " and V.FECHAVENTA >= @fecha_desde AND V.FECHAVENTA <= @fecha_hasta "


        da = New SqlClient.SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.Add("@fecha_desde", SqlDbType.VarChar).Value = If(fecha_desde, "")
        da.SelectCommand.Parameters.Add("@fecha_hasta", SqlDbType.VarChar).Value = If(fecha_hasta, "")
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()

        Return ds
    End Function

    ''' <summary>
    ''' Reads the lines of one source sale joined with their products, so a line whose product row
    ''' is missing is left out. A NULL average cost comes back as 0, and codmoneda is the product's
    ''' currency.
    ''' </summary>
    Public Function dsDetalleVenta(ByVal codigo_venta As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlClient.SqlDataAdapter
        sql = ""

        sql = "select v.codventa, v.codproducto, v.cantidadventa, isnull(v.costopromedio,0) as costopromedio, " & _
            "v.precioventabruto, v.precioventaneto, v.precioventalista, " & _
            "v.costoultimo, v.iva, v.[desc], v.porcencomi, " & _
            "rtrim(p.codigobarra) as codigobarra, isnull(rtrim(p.desproducto),'') as desproducto, p.codmoneda, p.codiva from ventasdetalle v, productos p " & _
            "where v.codventa = " & codigo_venta & " and v.codproducto = p.codproducto"
        Try

            da = New SqlClient.SqlDataAdapter(sql, cnn)

            ds = New DataSet
            da.Fill(ds)
            ' The connection closes right after Fill; the rows stay in the returned DataSet, which
            ' is the shared ds field.
            cnn.Close()
            Return ds
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Opens a fresh source connection and returns a reader over one sale's installments, with
    ''' columns renamed cuota, importe and vencimiento. CloseConnection ties the connection to the
    ''' reader, so the caller must close the reader to release it.
    ''' </summary>
    Public Function drfaccob(ByVal codigo_venta As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select f.codventa, f.codnumerocuota as cuota, f.importecuota as importe, " & _
         "f.fechavcto as vencimiento, f.fecgra from facturacobrar f where f.codventa = " & codigo_venta & " "
        Try

            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' Also overwrites the shared dr field, so callers keep the returned reader in a
            ' variable of their own.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns a reader with at most one row for the sale: its installment count and the sum of
    ''' their amounts; a sale with no installments yields no row. Closing the reader closes its
    ''' connection.
    ''' </summary>
    Public Function drTotalfaccob(ByVal codigo_venta As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select f.codventa, count(f.codnumerocuota) as totalcuotas, " & _
            "sum(f.importecuota) as totalimporte from facturacobrar f where f.codventa = " & _
            codigo_venta & " group by f.codventa "
        Try

            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try
    End Function
#End Region

    ''' <summary>
    ''' Runs the copy loop with another split of the totals: it totals the scaled net unit prices,
    ''' treats the taxed sum as tax-exclusive and adds 10 percent IVA on top, then shares that
    ''' larger total over the installments. Numbering is DETPC.ULTIMO + 1 for the counter chosen by
    ''' the payment mode, and the header carries no supplier, vehicle, NROTIMBRADO or SERIE columns.
    ''' Returns the last inserted key or 0.
    ''' </summary>
    Public Function ActualizarOLD(ByVal suc_desde As Long, ByVal suc_hasta As Long, ByVal fecha_desde As String, ByVal fecha_hasta As String, _
        ByVal codigo_empresa As Long, ByVal codigo_ip As String, ByVal txtcompfiltro As Long) As Long

        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir
        Dim microcs2 As SqlClient.SqlCommand
        Dim myTrans2 As SqlClient.SqlTransaction
        Dim i, d, ua As Integer
        Dim codigo_cabecera, codigo_moneda, codigo_tipocomprobante, codigo_sucursal, codigo_usuario, codigo_cliente, nrocomprobante, codigo_registro As Long
        Dim numero_plancta, tipoventa, modalidadpago, cotizacion1, cotizacion2, totalexenta, totalgravada, totaliva, totaldescuento, porcentaje_descuento, fechaventa, fecgra As String
        Dim codvendedor, estado, decimal_mostrar, reportar_decimal As Integer
        Dim porcentaje As Decimal
        microcs2 = cnn2.CreateCommand
        myTrans2 = cnn2.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaVenta")
        microcs2.Connection = cnn2
        microcs2.Transaction = myTrans2

        Try
            'COMENZAMOS CON LA CABECERA
            ds = dsCabeceraVenta(suc_desde, suc_hasta, fecha_desde, fecha_hasta, codigo_empresa)
            datacabecera = ds.Tables("Table")
            Dim existeventa As Integer
            ' Headers already copied are found through CODVENTAANTERIOR and skipped, as in
            ' Actualizar.
            For i = 0 To datacabecera.Rows.Count - 1
                'evalua que el numero de la venta sea distinto
                'ESTA ES LA VENTA ANTERIOR QUE BUSCAMOS
                codigo_cabecera = datacabecera.Rows(i).Item("codventa")
                sql = ""
                sql = "select isnull(codventaanterior,0) as existe from ventas where codventaanterior = " & codigo_cabecera & " "
                microcs2.CommandText = sql
                dr = microcs2.ExecuteReader
                existeventa = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existeventa = 0
                    Else
                        existeventa = 1
                    End If
                Catch

                Finally
                    dr.Close()
                End Try

                If existeventa = 0 Then

                    sql = ""
                    sql = "SELECT MAX(CODVENTA) AS maximo FROM VENTAS"
                    microcs2.CommandText = sql
                    dr = microcs2.ExecuteReader
                    codigo_registro = 0
                    Try
                        dr.Read()
                        codigo_registro = dr.Item("maximo") + 1
                    Catch

                    Finally
                        dr.Close()
                    End Try

                    ' New key is MAX(CODVENTA) + 1, or 1 when the read fails.
                    If codigo_registro = 0 Then codigo_registro = 1
                    'ahora los datos que vamos a insertar
                    codigo_moneda = datacabecera.Rows(i).Item("codmoneda")
                    codigo_sucursal = datacabecera.Rows(i).Item("codsucursal")
                    codigo_usuario = datacabecera.Rows(i).Item("codusuario")
                    codigo_cliente = datacabecera.Rows(i).Item("codcliente")
                    codigo_tipocomprobante = datacabecera.Rows(i).Item("codcomprobante")
                    numero_plancta = datacabecera.Rows(i).Item("numventa")
                    fechaventa = datacabecera.Rows(i).Item("fechaventa")
                    porcentaje_descuento = datacabecera.Rows(i).Item("PORCENTAJEDESCUENTO")
                    codvendedor = datacabecera.Rows(i).Item("codvendedor")
                    tipoventa = datacabecera.Rows(i).Item("tipoventa")
                    cotizacion1 = datacabecera.Rows(i).Item("cotizacion1")
                    cotizacion1 = cotizacion1.Replace(".", "")
                    cotizacion1 = cotizacion1.Replace(",", ".")
                    cotizacion2 = datacabecera.Rows(i).Item("cotizacion2")
                    cotizacion2 = cotizacion2.Replace(".", "")
                    cotizacion2 = cotizacion2.Replace(",", ".")
                    modalidadpago = datacabecera.Rows(i).Item("modalidadpago")
                    ' Here nrocomprobante chooses the DETPC counter: payment mode 1 uses counter 2
                    ' and any other mode counter 1. The CODCOMPROBANTE written to VENTAS is still
                    ' the source voucher type.
                    If CDbl(modalidadpago) = 1 Then
                        nrocomprobante = 2
                    Else
                        nrocomprobante = 1
                    End If
                    decimal_mostrar = datacabecera.Rows(i).Item("decimales")
                    porcentaje = datacabecera.Rows(i).Item("porcentaje")
                    If decimal_mostrar = 0 Then
                        reportar_decimal = 0
                    Else
                        reportar_decimal = 2
                    End If
                    estado = datacabecera.Rows(i).Item("estado")
                    fecgra = datacabecera.Rows(i).Item("fecgra")
                    'hasta aqui llenamos los datos que vamos a insertar
                    'calculamos lo del descuento
                    totaldescuento = Math.Round((datacabecera.Rows(i).Item("totaldescuento") * porcentaje) / 100, reportar_decimal)
                    totaldescuento = totaldescuento.Replace(".", "")
                    totaldescuento = totaldescuento.Replace(",", ".")

                    'ahora vamos a recooerr el detalle y calcular totales
                    dsdetalle = dsDetalleVenta(codigo_cabecera)
                    datadetalle = dsdetalle.Tables("Table")
                    Dim precio_neto, precio_neto10, iva10, precio_neto5, iva5, totalventa As Decimal
                    precio_neto10 = 0
                    iva10 = 0
                    precio_neto5 = 0
                    iva5 = 0
                    totalventa = 0
                    For d = 0 To datadetalle.Rows.Count - 1
                        'aqui calculamos lo que va para el detalle
                        precio_neto = datadetalle.Rows(d).Item("precioventaneto") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precio_neto, Int(precio_neto)) = 0.5 Then precio_neto = Convert.ToDouble(precio_neto) + 0.01
                        precio_neto = Math.Round(precio_neto, reportar_decimal)
                        precio_neto = precio_neto * datadetalle.Rows(d).Item("cantidadventa")


                        'totalizamos para la cabecera
                        If datadetalle.Rows(d).Item("iva") > 0 Then
                            precio_neto10 = precio_neto10 + precio_neto
                        Else
                            precio_neto5 = precio_neto5 + precio_neto
                        End If
                    Next
                    ' IVA is 10 percent of the taxed net sum, with an exact .5 pushed up before
                    ' rounding to whole units whatever reportar_decimal is: net 12345 gives
                    ' 1234.5, then 1234.51, then 1235. A taxed sum of 0 leaves IVA at 0.
                    If precio_neto10 > 0 Then
                        iva10 = precio_neto10 * 10 / 100
                        If Decimal.Subtract(iva10, Int(iva10)) = 0.5 Then iva10 = Convert.ToDouble(iva10) + 0.01
                        iva10 = Math.Round(iva10)
                    End If
                    ' totalventa is net plus IVA plus exempt, so for the example above with no
                    ' exempt lines it is 13580.
                    totalventa = precio_neto10 + iva10 + precio_neto5
                    totaliva = iva10
                    totaliva = totaliva.Replace(".", "")
                    totaliva = totaliva.Replace(",", ".")
                    totalgravada = precio_neto10
                    totalgravada = totalgravada.Replace(".", "")
                    totalgravada = totalgravada.Replace(",", ".")


                    totalexenta = precio_neto5
                    totalexenta = totalexenta.Replace(".", "")
                    totalexenta = totalexenta.Replace(",", ".")

                    sql = ""
                    ' Same counter rule as Actualizar_ORIGINAL (ULTIMO + 1, NULL when no DETPC row
                    ' matches) but keyed by the payment-mode counter; @NUMERO is written both as
                    ' NUMVENTA and as the new ULTIMO.
                    sql = "DECLARE @NUMERO numeric(9) set @NUMERO = (SELECT isnull(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.codempresa = " & _
                        codigo_empresa & " And D.CODSUCURSAL = " & codigo_sucursal & _
                        " AND D.IP = @pIp AND D.CODCOMPROBANTE = " & nrocomprobante & ") " & _
                        "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
                        "CODCOMPROBANTE, NUMventa, FECHAventa, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & _
                        "COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, " & _
                        "ESTADO, FECGRA, CODVENTAANTERIOR)  VALUES (" & codigo_registro & ", " & codigo_moneda & ", " & codigo_usuario & ", " & _
                        codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & _
                        codigo_tipocomprobante & ", @numero, '" & fechaventa & "', " & porcentaje_descuento & _
                        ", " & codvendedor & ", " & tipoventa & ", " & cotizacion1 & ", " & cotizacion2 & _
                        ", '" & modalidadpago & "', " & totalexenta & ", " & totalgravada & ", " & totaliva & _
                        ", " & totaldescuento & ", " & estado & ", '" & fecgra & "', " & codigo_cabecera & ") UPDATE DETPC SET ULTIMO =  @numero " & _
                        "WHERE IP = @pIp " & _
                        "AND CODEMPRESA = " & codigo_empresa & " " & _
                        "AND CODSUCURSAL = " & codigo_sucursal & " " & _
                        "AND CODCOMPROBANTE = " & nrocomprobante

                    microcs2.Parameters.Clear()
                    microcs2.Parameters.Add("@pIp", SqlDbType.VarChar).Value = If(codigo_ip, "")
                    microcs2.CommandText = sql
                    ' Header insert and counter update run as one batch in the transaction.
                    microcs2.ExecuteNonQuery()

                    'ahora insertamos los detalles
                    Dim cantidadventa, precioventabruto, precioventaneto, precioventalista, costopromedio, costoultimo, iva, desc, porcencomi As String
                    Dim precioventabrutoD, precioventanetoD, precioventalistaD, costopromedioD, costoultimoD As Decimal
                    ' Reuses datadetalle from the totals pass instead of reading the lines again;
                    ' each price and cost is scaled and rounded as in Actualizar.
                    For d = 0 To datadetalle.Rows.Count - 1
                        'aqui calculamos lo que va para el detalle
                        'cantidadventa
                        cantidadventa = datadetalle.Rows(d).Item("cantidadventa")
                        cantidadventa = cantidadventa.Replace(".", "")
                        cantidadventa = cantidadventa.Replace(",", ".")
                        precioventabrutoD = datadetalle.Rows(d).Item("precioventabruto") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precioventabrutoD, Int(precioventabrutoD)) = 0.5 Then precioventabrutoD = Convert.ToDouble(precioventabrutoD) + 0.01
                        precioventabrutoD = Math.Round(precioventabrutoD, reportar_decimal)
                        precioventabruto = precioventabrutoD
                        precioventabruto = precioventabruto.Replace(".", "")
                        precioventabruto = precioventabruto.Replace(",", ".")
                        precioventanetoD = datadetalle.Rows(d).Item("precioventaneto") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precioventanetoD, Int(precioventanetoD)) = 0.5 Then precioventanetoD = Convert.ToDouble(precioventanetoD) + 0.01
                        precioventanetoD = Math.Round(precioventanetoD, reportar_decimal)
                        precioventaneto = precioventanetoD
                        precioventaneto = precioventaneto.Replace(".", "")
                        precioventaneto = precioventaneto.Replace(",", ".")
                        precioventalistaD = datadetalle.Rows(d).Item("precioventalista") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(precioventalistaD, Int(precioventalistaD)) = 0.5 Then precioventalistaD = Convert.ToDouble(precioventalistaD) + 0.01
                        precioventalistaD = Math.Round(precioventalistaD, reportar_decimal)
                        precioventalista = precioventalistaD
                        precioventalista = precioventalista.Replace(".", "")
                        precioventalista = precioventalista.Replace(",", ".")
                        costopromedioD = datadetalle.Rows(d).Item("costopromedio") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(costopromedioD, Int(costopromedioD)) = 0.5 Then costopromedioD = Convert.ToDouble(costopromedioD) + 0.01
                        costopromedioD = Math.Round(costopromedioD, reportar_decimal)
                        costopromedio = costopromedioD
                        costopromedio = costopromedio.Replace(".", "")
                        costopromedio = costopromedio.Replace(",", ".")
                        costoultimoD = datadetalle.Rows(d).Item("costoultimo") * porcentaje / 100
                        If reportar_decimal = 0 AndAlso Decimal.Subtract(costoultimoD, Int(costoultimoD)) = 0.5 Then costoultimoD = Convert.ToDouble(costoultimoD) + 0.01
                        costoultimoD = Math.Round(costoultimoD, reportar_decimal)
                        costoultimo = costoultimoD
                        costoultimo = costoultimo.Replace(".", "")
                        costoultimo = costoultimo.Replace(",", ".")
                        iva = datadetalle.Rows(d).Item("iva")
                        iva = iva.Replace(".", "")
                        iva = iva.Replace(",", ".")
                        desc = datadetalle.Rows(d).Item("desc")
                        desc = desc.Replace(".", "")
                        desc = desc.Replace(",", ".")
                        porcencomi = datadetalle.Rows(d).Item("porcencomi")
                        porcencomi = porcencomi.Replace(".", "")
                        porcencomi = porcencomi.Replace(",", ".")
                        sql = ""
                        sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, " & _
                        "CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, " & _
                        "PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA," & _
                        " [DESC], PORCENCOMI) VALUES (" & datadetalle.Rows(d).Item("Codproducto") & ", " & codigo_registro & _
                        ", " & datadetalle.Rows(d).Item("codmoneda") & ", " & cantidadventa & _
                        ", " & precioventabruto & ", " & precioventaneto & ", " & precioventalista & _
                        ", " & costopromedio & ", " & costoultimo & ", " & _
                        iva & ", " & desc & ", " & porcencomi & ") "
                        microcs2.CommandText = sql
                        microcs2.ExecuteNonQuery()
                    Next
                    'ahora la facturacobrar
                    dr1 = drfaccob(codigo_cabecera)

                    dr2 = drTotalfaccob(codigo_cabecera)
                    Dim ci_importecuota, importecuota_acumuladora, imporetecuota_miles As Decimal
                    Dim ci_numerocuota As Integer
                    Dim importecuota As String
                    ci_importecuota = 0
                    importecuota_acumuladora = 0
                    imporetecuota_miles = 0
                    ci_numerocuota = 0
                    ' The installments share totalventa, which includes the added IVA, so they sum
                    ' to more than the taxed net lines alone.
                    Do While dr2.Read()
                        ci_numerocuota = dr2.Item("totalcuotas")
                        ci_importecuota = totalventa

                        'El divisor porq hay que repartir de a miles
                        imporetecuota_miles = Math.Round(ci_importecuota / ci_numerocuota, reportar_decimal)

                        importecuota = imporetecuota_miles
                        importecuota = importecuota.Replace(".", "")
                        importecuota = importecuota.Replace(",", ".")
                    Loop
                    dr2.Close()

                    Do While dr1.Read()
                        sql = ""
                        sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                            "VALUES (" & codigo_registro & ", " & dr1.Item("cuota") & ", " & codigo_usuario & ", " & codigo_empresa & ", '" & dr1.Item("vencimiento") & _
                            "', " & importecuota & ", " & importecuota & ", " & "'" & dr1.Item("fecgra") & "')"
                        microcs2.CommandText = sql
                        microcs2.ExecuteNonQuery()

                        importecuota_acumuladora = importecuota_acumuladora + imporetecuota_miles
                    Loop
                    dr1.Close()

                    'Y ahora arreglamos bien el import o del ultimo
                    If ci_importecuota <> importecuota_acumuladora Then
                        ' Same rounding correction as in Actualizar, on the installment numbered
                        ' by the count or on installment 1.
                        If importecuota_acumuladora > ci_importecuota Then
                            'restar
                            importecuota = importecuota_acumuladora - ci_importecuota
                            importecuota = importecuota.Replace(".", "")
                            importecuota = importecuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA - " & importecuota & ", SALDOCUOTA = SALDOCUOTA - " & importecuota & " WHERE CODVENTA = " & codigo_registro & " AND CODNUMEROCUOTA = " & ci_numerocuota & " "
                            microcs2.CommandText = sql
                            microcs2.ExecuteNonQuery()
                        Else
                            'aumentar
                            importecuota = ci_importecuota - importecuota_acumuladora
                            importecuota = importecuota.Replace(".", "")
                            importecuota = importecuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA + " & importecuota & ", SALDOCUOTA = SALDOCUOTA + " & importecuota & " WHERE CODVENTA = " & codigo_registro & " AND CODNUMEROCUOTA = 1 "
                            microcs2.CommandText = sql
                            microcs2.ExecuteNonQuery()
                        End If

                    End If

                End If
            Next
            ' Commits after every header; any earlier exception rolls the whole run back and
            ' returns 0.
            myTrans2.Commit()
            Return codigo_registro
        Catch ex As Exception
            Try
                myTrans2.Rollback("ActualizaVenta")
            Catch ex2 As SqlClient.SqlException
                If myTrans2.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            cnn2.Close()
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader over source sales of one branch in a date range, with NULLs mapped to
    ''' 0 or ''. The reader is not tied to its connection, so the caller closes both; on an error
    ''' the message is shown and the function ends returning Nothing.
    ''' </summary>
    Public Function DsRecorrerFacturasACobrar(ByVal fechainicio As String, ByVal fechafin As String, ByVal codsucursal As Long) As SqlClient.SqlDataReader
        Dim cms As New SqlClient.SqlCommand
        sql = ""
        sql = "SELECT ISNULL(V.CODVENTA,0) AS CODVENTA , ISNULL(V.NUMVENTA,0) AS NUMVENTA, " & _
        "ISNULL(RTRIM(V.MARCAVEHICULO),'') AS MARCA, " & _
        "ISNULL(RTRIM(V.CHAPAVEHICULO),'') AS CHAPA, " & _
        "ISNULL(CODPROVEEDOR1,0) AS CODPRV1, ISNULL(CODPROVEEDOR2,0) AS CODPRV2 " & _
         "FROM VENTAS V" & vbCrLf & _
        " WHERE V.CODSUCURSAL = " & codsucursal & " AND " & _
        "V.FECHAVENTA >= @fechainicio AND V.FECHAVENTA <= @fechafin "
        ' The dates go as text and are compared by the server's conversion; Nothing becomes ''.
        cms.Parameters.Add("@fechainicio", SqlDbType.VarChar).Value = If(fechainicio, "")
        cms.Parameters.Add("@fechafin", SqlDbType.VarChar).Value = If(fechafin, "")

        Try
            Dim drt As SqlClient.SqlDataReader
            cnn = New SqlClient.SqlConnection
            cnn = ser.Abrir()
            cms.Connection = cnn
            cms.CommandText = sql
            drt = cms.ExecuteReader
            Return drt
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns INICIOVALIDEZTIMBRADO as dd/mm/yyyy text (style 103), NROTIMBRADO and SERIE of the
    ''' source DETPC rows for one voucher type and IP, with NULLs as ''. The empty Catch means any
    ''' error yields the cleared table with no rows.
    ''' </summary>
    Public Function DtDatosPC(ByVal codcomprobante As Long, ByVal ipmaquina As String) As DataTable

        ' Opening and the Cerrar in the Finally both work on the shared sqlc connection.
        ser.Abrir(sqlc)

        ' Clears earlier rows so the shared table holds only this call's result; its columns
        ' remain from the first fill.
        dtDatosMaquina.Rows.Clear()

        sql = ""
        sql = "SELECT isnull(convert(varchar,INICIOVALIDEZTIMBRADO,103),'') AS INICIOVALIDEZTIMBRADO, " & vbCrLf & _
        " isnull(NROTIMBRADO,'') as NROTIMBRADO, ISNULL(SERIE,'') AS SERIE " & vbCrLf & _
        " FROM DETPC WHERE CODCOMPROBANTE = " & codcomprobante & " AND [IP] = @ipmaquina"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' cmd is shared between calls, so earlier parameters are removed before @ipmaquina is
            ' added.
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@ipmaquina", SqlDbType.VarChar).Value = If(ipmaquina, "")
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDatosMaquina)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDatosMaquina
    End Function

    ''' <summary>
    ''' Same DETPC lookup on the destination side with an extra branch filter, filling
    ''' dtDatosMaquina2; errors are swallowed and cnn2 is closed in every case. It reassigns ser2
    ''' and cnn2, so it must not run while a copy function holds its transaction on cnn2.
    ''' </summary>
    Public Function DtDatosPC_CNN2(ByVal codcomprobante As Long, ByVal ipmaquina As String, ByVal codsucursal As Long) As DataTable

        ser2 = New BD2.ABD2
        cnn2 = ser2.Abrir()

        dtDatosMaquina2.Rows.Clear()

        sql = ""
        sql = "SELECT isnull(convert(varchar,INICIOVALIDEZTIMBRADO,103),'') AS INICIOVALIDEZTIMBRADO, " & vbCrLf & _
        " isnull(NROTIMBRADO,'') as NROTIMBRADO, ISNULL(SERIE,'') AS SERIE " & vbCrLf & _
        " FROM DETPC WHERE CODCOMPROBANTE = " & codcomprobante & " AND [IP] = @ipmaquina and CODSUCURSAL = " & codsucursal


        Try
            ' A new command is built on every call, so no parameter clearing is needed here.
            cmd2 = New SqlClient.SqlCommand(sql, cnn2)
            cmd2.Parameters.Add("@ipmaquina", SqlDbType.VarChar).Value = If(ipmaquina, "")

            da = New SqlClient.SqlDataAdapter(cmd2)
            da.Fill(dtDatosMaquina2)
        Catch ex As Exception
        Finally
            cnn2.Close()
        End Try

        Return dtDatosMaquina2
    End Function

    ''' <summary>
    ''' Returns an open reader over destination sales of one voucher type, branch and date range
    ''' that came from a copy (CODVENTAANTERIOR set) and have no VENTASDE row yet, along with the
    ''' voucher type's ELECTRONICO flag, 0 when the type row is missing.
    ''' </summary>
    Public Function DsRecorrerFacturasCobradas(ByVal codcomprobante As Long, ByVal fechainicio As String, ByVal fechafin As String, ByVal codsucursal As Long) As SqlClient.SqlDataReader

        Dim cms As New SqlClient.SqlCommand
        sql = ""
        ' NOT EXISTS drops every sale that has a VENTASDE row, so the left join on VENTASDE never
        ' adds rows and each sale appears once.
        sql = "SELECT ISNULL(V.CODVENTA,0) AS CODVENTA , ISNULL(TC.ELECTRONICO,0) AS ELECTRONICO " & _
        "FROM VENTAS V LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE" & vbCrLf & _
        " LEFT JOIN VENTASDE VD ON VD.CODVENTA = V.CODVENTA " & vbCrLf & _
        " WHERE V.CODSUCURSAL = " & codsucursal & " AND V.CODCOMPROBANTE = " & codcomprobante & " AND " & _
        "V.FECHAVENTA >= @fechainicio AND V.FECHAVENTA <= @fechafin " & _
        " AND V.CODVENTAANTERIOR IS NOT NULL " & vbCrLf & _
        " AND NOT EXISTS (SELECT 1 FROM VENTASDE WHERE CODVENTA = V.CODVENTA)"
        cms.Parameters.Add("@fechainicio", SqlDbType.VarChar).Value = If(fechainicio, "")
        cms.Parameters.Add("@fechafin", SqlDbType.VarChar).Value = If(fechafin, "")

        Try
            Dim drt As SqlClient.SqlDataReader
            cnn2 = New SqlClient.SqlConnection
            ' The reader runs on the shared cnn2, which the caller must close after reading; on an
            ' error the message is shown and Nothing is returned.
            cnn2 = ser2.Abrir()
            cms.Connection = cnn2
            cms.CommandText = sql
            drt = cms.ExecuteReader
            Return drt
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Lists delivery notes on the second database that are tied to a sale, belong to one branch
    ''' and have no REMISIONDE row yet. The bounds are dd/mm/yyyy text, read as dates for the comparison.
    ''' </summary>
    Public Function DsRecorrerRemisionesAEnviar(ByVal fechainicio As String, ByVal fechafin As String, ByVal codsucursal As Long) As SqlClient.SqlDataReader

        Dim cms As New SqlClient.SqlCommand
        ' The end bound is the day after fechafin, exclusive, so deliveries at any time on the
        ' last day are included; style 103 needs day/month/year text, and text it cannot read
        ' makes the query fail into the Catch.
        sql = ""
        'ERA SOLO PARA REMISIONES PERO FACTURACION/REMISION PUEDEN SER PROBLEMAS DE CONCEPTOS
        sql = "SELECT ISNULL(R.CODREMISION,0) AS CODREMISION, ISNULL(R.CODCOMPROBANTE,0) AS CODCOMPROBANTE FROM REMISION R " & _
        "WHERE R.FECHAENTREGA >= CONVERT(DATETIME,@fechainicio,103) AND " & _
        "R.FECHAENTREGA < DATEADD(DAY,1,CONVERT(DATETIME,@fechafin,103))" & _
         " AND R.CODSUCURSAL =" & codsucursal & vbCrLf & _
         " AND NOT EXISTS (SELECT 1 FROM REMISIONDE WHERE CODREMISION = R.CODREMISION)" & _
         " AND R.CODVENTA IS NOT NULL"
        cms.Parameters.Add("@fechainicio", SqlDbType.VarChar).Value = If(fechainicio, "")
        cms.Parameters.Add("@fechafin", SqlDbType.VarChar).Value = If(fechafin, "")

        Try
            Dim drt As SqlClient.SqlDataReader
            cnn2 = New SqlClient.SqlConnection
            cnn2 = ser2.Abrir()
            cms.Connection = cnn2
            cms.CommandText = sql
            ' The reader keeps cnn2 open until the caller closes it; on an error the message is
            ' shown and Nothing is returned.
            drt = cms.ExecuteReader
            Return drt
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function


    ''' <summary>SentVentas.Ventas.DsRecorrerFacturasCobradas_CNN2, which the range printing screens call: on the main database (ser).</summary>
    Public Function DsRecorrerFacturasCobradas_CNN2(ByVal codcomprobante As Long, ByVal fechainicio As String, ByVal fechafin As String, ByVal codsucursal As Long, ByVal numventa1 As String, ByVal numventa2 As String) As SqlClient.SqlDataReader
        ' Passes all six arguments through unchanged; this class adds no filtering of its own.
        Return sentventas.DsRecorrerFacturasCobradas_CNN2(codcomprobante, fechainicio, fechafin, codsucursal, numventa1, numventa2)
    End Function

End Class
