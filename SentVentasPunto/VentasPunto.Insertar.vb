' Records one point-of-sale invoice in a single SQL Server transaction and returns the new
' CODVENTA, or 0 once a caught error has been rolled back. Amount text arrives in comma-decimal
' form and is normalised first. Then the sale and register codes are taken under locks, a
' server-side batch picks the next free fiscal receipt number from DETPC and inserts the VENTAS
' header, and the lines go to VENTASDETALLE and change PRODUCTOSUCURSAL stock. Credit sales
' (estado 0) add caller-supplied instalments to FACTURACOBRAR. Register payments (modalidad "0")
' add a CAJAINGRESOS entry with its payment forms, cheques, cards and credit notes, all joined to
' dtFormaCobro through Linea, and each card payment also creates its own VENTAS row for the card's
' client with an instalment schedule. One SqlCommand bound to the transaction runs every SQL
' statement written here, and a few steps depend on parameters left attached by the statement
' before them.
Imports System.Data.SqlClient
Imports System.Math
Imports BD
Imports Funcion

Partial Public Class VentasPunto

    ''' <summary>
    ''' Inserta una factura de venta
    ''' </summary>
    ''' <param name="codMoneda"></param>
    ''' <param name="codUsuario"></param>
    ''' <param name="codEmpresa"></param>
    ''' <param name="codCliente"></param>
    ''' <param name="codComprobante">Codigo del comprobante "Factura"</param>
    ''' <param name="NumeradorComprobante">Numerador del comprobante</param>
    ''' <param name="numVenta">Numero de Venta</param>
    ''' <param name="fechaVenta">Fecha de la Venta</param>
    ''' <param name="cotizacion1">Cotizacion 1</param>
    ''' <param name="cotizacion2">Cotizacion 2</param>
    ''' <param name="total_exenta"></param>
    ''' <param name="total_gravada"></param>
    ''' <param name="total_iva"></param>
    ''' <param name="total_descuento"></param>
    ''' <param name="codvendedor">Codigo de Vendedor</param>
    ''' <param name="estado">Condicion contado o Credito</param>
    ''' <param name="tipoVenta">Corresponde el tipo de venta normal 1 o con pedido 2 para facturacion</param>
    ''' <param name="detalles">Detalle de la venta</param>
    ''' <param name="detcobranza">Detalle de las fechas y montos de cobranza a credito</param>
    'Proceso que actualiza la siguientes tablas:
    '[ventas] [ventasDetalle] [DETPC] [PRODUCTOSUCURSAL]
    '[facturacobrar] [cajaingresos] [cajaformacobro] [cajachequesrecibidos]
    '[cajatarjetas] [CAJAFACTURASCOBRADAS] [CAJANOTACREDITO]
    Public Function Insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal NumeradorComprobante As String, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal DirEnvio As String, ByVal codigo_ip As String, ByVal numCaja As Long, ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal tipoprecio As Integer, ByVal gentileza As String, ByVal CodEncargado As String, ByVal PorEncargado As String, ByVal PorVendedor As String, ByVal IpMaquinasuc As String, ByVal IpMaquina As String, ByVal PuntoExpedicion As String, ByVal TotalVenta As String, ByVal NroTimbrado As String, ByVal Serie As String, ByVal InicioValidezTimbrado As String) As Long
        ' This single command carries every statement below once it is bound to the transaction.
        ' Most steps clear its parameters before adding their own, but the stock update and the
        ' card-sale insert read parameters added by the statement just before them, so moving a
        ' Clear call changes what those statements receive.
        Dim comando As New SqlCommand()
        Dim codigoVenta As Long
        Dim codVentaTarjeta As Long
        Dim codCliente_tarjeta As Long
        Dim codComprobante_tarjeta As Long
        ' j holds the Linea of a cheque, card or credit note row; it is looked up in dtFormaCobro
        ' and also written as CODFORMACOBRO, which ties that row to the payment form inserted for
        ' the same line.
        Dim i, j As Integer
        Dim drFormaCobro As DataRow
        Dim trans As SqlTransaction
        ' Receives the full fiscal receipt number built by the server batch; it later becomes the
        ' prefix of each card sale number and is passed to the audit record.
        Dim NumeroComprobante As String
        ' Numeric text arrives with '.' as thousands separator and ',' as decimal mark; removing
        ' the dots and then turning the comma into a dot gives text SQL Server can convert, e.g.
        ' '1.234,50' becomes '1234.50'. A value already written with a decimal point loses it
        ' ('12.5' becomes '125'), so callers must send the comma form. The same pair of Replace
        ' calls is applied to every amount below.
        gentileza = gentileza.Replace(".", "")
        gentileza = gentileza.Replace(",", ".")
        PorEncargado = PorEncargado.Replace(".", "")
        PorEncargado = PorEncargado.Replace(",", ".")
        PorVendedor = PorVendedor.Replace(".", "")
        PorVendedor = PorVendedor.Replace(",", ".")
        porcendescuento = porcendescuento.Replace(".", "")
        porcendescuento = porcendescuento.Replace(",", ".")

        ' The connection opened here is closed by the Finally block at the end, which runs on the
        ' commit path and on both early returns of 0 in the error handler.
        ser = New ABD()
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        ' Both codes are taken here and taken again inside the transaction below, under locks held
        ' until it ends.
        codigoVenta = max.MaximoMas1("CODVENTA", "VENTAS", cnn)
        Dim codIngreso As Long = max.MaximoMas1("CODINGRESO", "CAJAINGRESOS", cnn)
        costo_promedio = 0


        ' These are fallbacks only: codigoVenta is read again inside the transaction, and
        ' codVentaTarjeta, still 0 from its declaration, is recomputed from VENTAS for each card
        ' payment before it is used.
        If codigoVenta = 0 Then codigoVenta = 1
        If codVentaTarjeta = 0 Then codVentaTarjeta = 1

        ' An empty manager code is replaced by 1 before it is written to VENTAS.codencargado; any
        ' other text is passed through unchanged.
        If CodEncargado = "" Then CodEncargado = 1
        ' The value obtained here is written only into CODTIPOTRANSACCION of the main sale row;
        ' the card sales inserted further down do not set that column.
        Dim CodTipoTransaccion As Integer = sentFuncion.Validar_Tabla("CODTIPOTRANSACCION", "VENTASCONFIG", "CODCONFIG", 1, codEmpresa)

        b = Date.Parse(Now, formato)
        strFecha = b
        ' Everything from here up to the commit runs in this ReadCommitted transaction, and the
        ' handler rolls back using the same name 'Comprobanteventas'. SqlClient refuses to execute
        ' a command on a connection with a pending transaction unless the command's Transaction is
        ' set, which is why the next two assignments must come before any statement.
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        comando.Connection = cnn
        comando.Transaction = trans

        Try
            ' ISNULL makes an empty table start at 1; otherwise the code is the current maximum
            ' plus one, e.g. 499 gives 500. These values replace the ones read before the
            ' transaction and are the ones used by every insert below.
            comando.CommandText = "SELECT ISNULL(MAX(CODVENTA),0) + 1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)"
            codigoVenta = comando.ExecuteScalar()
            comando.CommandText = "SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK)"
            codIngreso = comando.ExecuteScalar()
            '**************************************************************************************
            'Insertar en la tabla ventas
            '**************************************************************************************
            sql = ""
            ' This batch picks the fiscal receipt number on the server inside the transaction.
            ' @NUMERO is DETPC.ULTIMO + 1 for this company, branch, IP, numerator and stamp
            ' number, and @NUMORDEN is the same value left-padded with zeros to 7 digits, e.g.
            ' ULTIMO 41 gives 42 and '0000042'. The loop prefixes the machine and expedition point
            ' codes, e.g. '001' + '002' + '0000042', and checks VENTAS for that number, series,
            ' voucher type and stamp. If the number is taken, @NUMORDEN + 1 turns the padded text
            ' into a number, so '0000042' becomes 43, which is padded again to '0000043'. The free
            ' number becomes NUMVENTA. @NUMERO, which steps along with @NUMORDEN, goes into
            ' numventatimbrado and is written back to DETPC.ULTIMO. The final SELECT returns both
            ' values.
            sql = "DECLARE @NUMERO NUMERIC(18), @EXISTE NUMERIC(18), @NUMORDEN VARCHAR(18), " & vbCrLf & _
                    "@CONDICION INTEGER, " & vbCrLf & vbCrLf & _
                    "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf & _
                    "@NUMEROCOMPROBANTE1 AS VARCHAR(20) " & vbCrLf & _
                    "SET @NUMERO = (SELECT " & vbCrLf & _
                        "ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                        "FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                        "AND D.IP = @IP AND D.CODCOMPROBANTE = @NUMERADOR AND D.NROTIMBRADO = @NROTIMBRADO) " & vbCrLf & _
                    "SET @CONDICION = 10 " & vbCrLf & _
                    "SET @NUMORDEN = (SELECT ISNULL(REPLICATE('0',7-LEN(RTRIM(D.ULTIMO + 1 )))+ LTRIM(RTRIM(D.ULTIMO + 1)),1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                        "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                        "AND D.IP = @IP " & vbCrLf & _
                        "AND D.CODCOMPROBANTE = @NUMERADOR AND D.NROTIMBRADO = @NROTIMBRADO) " & vbCrLf & _
                    "WHILE @CONDICION = 10 " & vbCrLf & _
                    "	BEGIN " & vbCrLf & _
                        "       SET @NUMEROCOMPROBANTE1 = @IPMAQUINASUC + @PUNTOEXPEDICION +@NUMORDEN " & vbCrLf & _
                    "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf & _
                        "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                        "       AND SERIE = @SERIE " & vbCrLf & _
                        "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                        "       AND NROTIMBRADO = @NROTIMBRADO " & vbCrLf & _
                    "		IF @EXISTE = 0 " & vbCrLf & _
                    "			BEGIN " & vbCrLf & _
                    "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                    "				SET @CONDICION = 20 " & vbCrLf & _
                    "			END " & vbCrLf & _
                    "		ELSE " & vbCrLf & _
                    "			BEGIN " & vbCrLf & _
                    "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                    "				SET @NUMERO = @NUMERO + 1 " & vbCrLf & _
                    "				SET @NUMORDEN = ISNULL(REPLICATE('0',7-LEN(RTRIM(@NUMORDEN)))+ LTRIM(RTRIM(@NUMORDEN)),1) " & vbCrLf & _
                    "			END " & vbCrLf & _
                    "	END " & vbCrLf & _
                    "INSERT INTO VENTAS(CODVENTA, NUMCAJA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
                    "CODCLIENTE, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & vbCrLf & _
                    "COTIZACION1, COTIZACION2, MODALIDADPAGO, " & vbCrLf & _
                    "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, tipoprecio, gentileza,codencargado, " & vbCrLf & _
                    "porccomienc, porccomiven, numventatimbrado, nrotimbrado, CODTIPOTRANSACCION, INICIOVALIDEZTIMBRADO, SERIE) " & vbCrLf & _
                    " VALUES (" & _
                            "" & codigoVenta & ", " & numCaja & ", " & codMoneda & ", " & codUsuario & ", " & vbCrLf & _
                            codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & vbCrLf & _
                            codComprobante & ", @numerocomprobante, '" & fechaVenta & "', " & vbCrLf & _
                            "@PORCENDESCUENTO, " & codvendedor & ", @TIPOVENTA, " & vbCrLf & _
                            "@COTIZACION1, @COTIZACION2, @MODALIDAD, " & vbCrLf & _
                            "@TOTALEXENTA, @TOTALGRAVADA, " & vbCrLf & _
                            "@TOTALIVA, " & vbCrLf & _
                             "@TOTALDESCUENTO, " & estado & ", getdate() , @DIRENVIO, " & tipoprecio & ", " & vbCrLf & _
                            "@GENTILEZA, @CODENCARGADO, @PORENCARGADO, @PORVENDEDOR, @numero, @NROTIMBRADO, " & vbCrLf & _
                            CodTipoTransaccion & ", @INICIOVALIDEZTIMBRADO, @SERIE) " & vbCrLf & _
                    "UPDATE DETPC SET ULTIMO =  @numero " & vbCrLf & _
                        "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = @NUMERADOR AND NROTIMBRADO = @NROTIMBRADO " & vbCrLf & _
                    "SELECT @NUMERO AS NUMVENTA, @numerocomprobante AS NUMEROCOMPROBANTE "
            ' The batch needs a DETPC row for this company, branch, IP, numerator and stamp:
            ' without one @NUMERO and @NUMORDEN stay NULL, the receipt number comes back NULL,
            ' converting it to a String fails, and the whole sale is rolled back.
            comando.CommandText = sql
            comando.Parameters.Clear()
            ' Concatenating with "" turns a Nothing argument into an empty string, so none of
            ' these parameters is sent without a value. They all go in as text and SQL Server
            ' converts them to the column types; company, branch, voucher, seller, state and price
            ' type are concatenated into the SQL instead.
            comando.Parameters.AddWithValue("@IP", "" & codigo_ip)
            comando.Parameters.AddWithValue("@NROTIMBRADO", "" & NroTimbrado)
            comando.Parameters.AddWithValue("@IPMAQUINASUC", "" & IpMaquinasuc)
            comando.Parameters.AddWithValue("@PUNTOEXPEDICION", "" & PuntoExpedicion)
            comando.Parameters.AddWithValue("@SERIE", "" & Serie)
            comando.Parameters.AddWithValue("@DIRENVIO", "" & DirEnvio)
            comando.Parameters.AddWithValue("@INICIOVALIDEZTIMBRADO", "" & InicioValidezTimbrado)
            comando.Parameters.AddWithValue("@NUMERADOR", "" & NumeradorComprobante)
            comando.Parameters.AddWithValue("@PORCENDESCUENTO", "" & porcendescuento)
            comando.Parameters.AddWithValue("@TIPOVENTA", "" & tipoVenta)
            comando.Parameters.AddWithValue("@COTIZACION1", "" & cotizacion1)
            comando.Parameters.AddWithValue("@COTIZACION2", "" & cotizacion2)
            comando.Parameters.AddWithValue("@MODALIDAD", "" & modalidad)
            comando.Parameters.AddWithValue("@TOTALEXENTA", "" & total_exenta)
            comando.Parameters.AddWithValue("@TOTALGRAVADA", "" & total_gravada)
            comando.Parameters.AddWithValue("@TOTALIVA", "" & total_iva)
            comando.Parameters.AddWithValue("@TOTALDESCUENTO", "" & total_descuento)
            comando.Parameters.AddWithValue("@GENTILEZA", "" & gentileza)
            comando.Parameters.AddWithValue("@CODENCARGADO", "" & CodEncargado)
            comando.Parameters.AddWithValue("@PORENCARGADO", "" & PorEncargado)
            comando.Parameters.AddWithValue("@PORVENDEDOR", "" & PorVendedor)
            ' INSERT and UPDATE return no result sets, so the first result the reader sees is the
            ' closing SELECT, one row holding the stepped counter and the full receipt number.
            dr = comando.ExecuteReader()

            If dr.HasRows Then
                dr.Read()
                numVenta = dr("NUMVENTA")
                NumeroComprobante = dr("NUMEROCOMPROBANTE")
                dr.Close()
            End If
            comando.Parameters.Clear()


            '**************************************************************************************
            'Insertar en la tabla ventas detalle
            '**************************************************************************************
            Dim cantidad, precioventabruto, precioventaneto, precioventalista, costopromedio, ultimocosto As String
            Dim poriva, pordesc, porcencomi As String

            ' First pass over the lines: each detalles row becomes one VENTASDETALLE row under the
            ' new codigoVenta. Every column read below must exist and be non-null, because a
            ' missing column or a DBNull assigned to a String throws and rolls back the whole
            ' sale. For example a quantity of '2,5' is stored as 2.5.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                precioventabruto = detalles.Rows(i)("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")

                precioventaneto = detalles.Rows(i)("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")

                precioventalista = detalles.Rows(i)("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")

                costopromedio = detalles.Rows(i)("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                ultimocosto = detalles.Rows(i)("ultimocosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                poriva = detalles.Rows(i)("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                pordesc = detalles.Rows(i)("pordesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")

                porcencomi = detalles.Rows(i)("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")


                sql = ""
                ' DESC is a T-SQL reserved word, so that column name has to stay in brackets.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " _
                    & "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, " _
                    & "IVA, [DESC], PORCENCOMI) " _
                    & "VALUES (@CODPRODUCTO, " & codigoVenta & ", @CODMONEDA, " _
                    & "@CANTIDAD, @PRECIOVENTABRUTO, " _
                    & "@PRECIOVENTANETO, @PRECIOVENTALISTA, " _
                    & "@COSTOPROMEDIO, @COSTOULTIMO, " _
                    & "@IVA, @DESC, @PORCENCOMI) "
                comando.CommandText = sql
                comando.Parameters.Clear()
                ' Product and currency codes go in as raw cell values, not converted text. DataRow
                ' lookup by column name ignores case, so 'Codproducto' here and 'CODPRODUCTO' in
                ' the stock pass reach the same column.
                comando.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codproducto"))
                comando.Parameters.AddWithValue("@CODMONEDA", detalles.Rows(i)("codmoneda"))
                comando.Parameters.AddWithValue("@CANTIDAD", "" & cantidad)
                comando.Parameters.AddWithValue("@PRECIOVENTABRUTO", "" & precioventabruto)
                comando.Parameters.AddWithValue("@PRECIOVENTANETO", "" & precioventaneto)
                comando.Parameters.AddWithValue("@PRECIOVENTALISTA", "" & precioventalista)
                comando.Parameters.AddWithValue("@COSTOPROMEDIO", "" & costopromedio)
                comando.Parameters.AddWithValue("@COSTOULTIMO", "" & ultimocosto)
                comando.Parameters.AddWithValue("@IVA", "" & poriva)
                comando.Parameters.AddWithValue("@DESC", "" & pordesc)
                comando.Parameters.AddWithValue("@PORCENCOMI", "" & porcencomi)
                comando.ExecuteNonQuery()
                comando.Parameters.Clear()
            Next

            ' The stock pass walks the same lines again after all detail rows exist, still inside
            ' the transaction, so a stock failure also undoes the detail rows and the header.
            Dim existe As Integer
            '**********************************************************************************
            ' Actualiza o Inserta Stock de Producto
            ' codProducto
            ' codSucursal
            ' cantidad
            '**********************************************************************************
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                ' Yields a row only when the product already has a stock row for this branch; with
                ' no row the read loop never runs and existe stays 0.
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                comando.CommandText = sql
                comando.Parameters.Clear()
                comando.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("CODPRODUCTO"))
                dr = comando.ExecuteReader()
                ' Reset for each line so one product's result never carries over to the next.
                existe = 0
                Try
                    While dr.Read()
                        If dr("existe") = 0 Then
                            existe = 0
                        Else
                            existe = 1
                        End If
                    End While
                Catch ex As System.Exception
                    ' A read error here is only shown in a message box; the reader is still closed
                    ' in Finally and existe keeps the value it had, 0 unless a row was read first.
                    MsgBox(ex.ToString)
                Finally
                    dr.Close()
                End Try

                cantidad = detalles.Rows(i)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' A product with no stock row for the branch starts at the negative of the
                ' quantity sold, e.g. selling 3 creates CANTIDAD -3; an existing row is reduced,
                ' e.g. 10 becomes 7. The text quantity is cast to DECIMAL(38,10) on the server, so
                ' '2.5' takes away two and a half units.
                If existe = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " _
                        & "VALUES (@CODPRODUCTO, " & codSucursal & ",CAST(@CANTIDAD AS DECIMAL(38,10)) * - 1, 0, '" & fechaVenta & "', GETDATE())"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - CAST(@CANTIDAD AS DECIMAL(38,10)) WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                End If

                comando.CommandText = sql
                ' @CODPRODUCTO is still attached from the existence check because the parameters
                ' were not cleared after it; both the INSERT and the UPDATE read it, so a Clear
                ' before this line would leave them without a product code.
                comando.Parameters.AddWithValue("@CANTIDAD", "" & cantidad)
                comando.ExecuteNonQuery()
                comando.Parameters.Clear()
            Next
            '*************************************************************
            'Fin de Insercion en VentasDetalles
            '*************************************************************
            'insertar en factura cobrar si en el caso el estado es 0=credito
            '*************************************************************

            If estado = 0 Then
                ' Credit sale (estado 0): each detcobranza row becomes one instalment whose
                ' balance starts equal to its amount. Cash sales write no receivable here.
                Dim importe As String
                For i = 0 To detcobranza.Rows.Count - 1
                    ' The instalment amount is normalised like the other amounts, e.g. '150.000'
                    ' becomes '150000', and the same @IMPORTE parameter fills both IMPORTECUOTA
                    ' and SALDOCUOTA.
                    importe = detcobranza.Rows(i)("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, " _
                            & "CODEMPRESA, FECHAVCTO, IMPORTECUOTA, " _
                            & "SALDOCUOTA, FECGRA) " _
                            & "VALUES (" & codigoVenta & ", @CUOTA, " _
                            & codUsuario & ", " & "" & codEmpresa & ", @FECHAVCTO, " _
                            & "@IMPORTE, @IMPORTE, " & " GETDATE() )"
                    comando.CommandText = sql
                    comando.Parameters.Clear()
                    ' Instalment number and due date come straight from the caller's schedule;
                    ' this code does not check that the numbers are consecutive or that the
                    ' amounts add up to the sale total.
                    comando.Parameters.AddWithValue("@CUOTA", detcobranza.Rows(i)("cuota"))
                    comando.Parameters.AddWithValue("@FECHAVCTO", "" & detcobranza.Rows(i)("vencimiento"))
                    comando.Parameters.AddWithValue("@IMPORTE", "" & importe)
                    comando.ExecuteNonQuery()
                    comando.Parameters.Clear()
                Next
            End If

            '*********************************************************************************
            'insertar en ingreso de caja
            '*********************************************************************************
            If modalidad = "0" Then
                ' Only with modalidad "0" is payment taken at the register: one CAJAINGRESOS row
                ' with TIPOINGRESO 0 under codIngreso, the code every register table below repeats
                ' as CODINGRESO. Any other modalidad skips the register, cheque, card and credit
                ' note inserts entirely.
                sql = ""
                sql = "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, " & _
                        "CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, " & _
                        "COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION) " & _
                        "VALUES(" & codIngreso & ", " & _
                            "0, " & _
                            "" & codUsuario & ", " & _
                            "" & codEmpresa & ", " & _
                            "" & numCaja & ", " & _
                            "" & codMoneda & ", " & _
                            "@COTIZACION1, " & _
                            "@COTIZACION2, " & _
                            "@VUELTO, " & _
                            "'" & fechaVenta & "', " & _
                            "GETDATE(), " & _
                            "'')"

                comando.CommandText = sql
                comando.Parameters.Clear()
                comando.Parameters.AddWithValue("@COTIZACION1", "" & cotizacion1)
                comando.Parameters.AddWithValue("@COTIZACION2", "" & cotizacion2)
                comando.Parameters.AddWithValue("@VUELTO", "" & vuelto)
                comando.ExecuteNonQuery()
                comando.Parameters.Clear()

                '**********************************************************************************
                'insertar en caja factura cobradas
                '**********************************************************************************
                sql = ""
                ' Links the register entry to the main sale; the parameters were cleared after the
                ' previous insert and this statement uses none.
                sql = "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) " & _
                       "VALUES(" & codIngreso & ", " & _
                           "" & codigoVenta & ")"

                comando.CommandText = sql
                comando.ExecuteNonQuery()

                '**********************************************************************************
                ' Insertar formas de cobro dadas
                '**********************************************************************************
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    ' Each payment form is written with its own Linea as CODFORMACOBRO, and the
                    ' cheque, card and credit note loops find their payment form by that same
                    ' Linea.
                    strCotizacion1 = dtFormaCobro.Rows(i)("Cotizacion1")
                    strCotizacion2 = dtFormaCobro.Rows(i)("Cotizacion2")
                    strImporte = dtFormaCobro.Rows(i)("ImporteFormaCobro")

                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")

                    sql = ""

                    'Insertando Formas de Cobro
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " _
                            & "VALUES(@LINEA, " _
                                & codIngreso & ", " _
                                & "@CODFORCOBRO, " _
                                & "@CODMONEDA, " _
                                & "@COTIZACION1, " _
                                & "@COTIZACION2, " _
                                & "@IMPORTE)"
                    comando.CommandText = sql
                    comando.Parameters.Clear()
                    comando.Parameters.AddWithValue("@LINEA", dtFormaCobro.Rows(i)("Linea"))
                    comando.Parameters.AddWithValue("@CODFORCOBRO", dtFormaCobro.Rows(i)("CodForCobro"))
                    comando.Parameters.AddWithValue("@CODMONEDA", dtFormaCobro.Rows(i)("CodMoneda"))
                    comando.Parameters.AddWithValue("@COTIZACION1", "" & strCotizacion1)
                    comando.Parameters.AddWithValue("@COTIZACION2", "" & strCotizacion2)
                    comando.Parameters.AddWithValue("@IMPORTE", "" & strImporte)
                    comando.ExecuteNonQuery()
                    comando.Parameters.Clear()

                Next

                'Insertando Cheques
                '**********************************************************************************
                For i = 0 To dtCheque.Rows.Count - 1
                    ' Rows.Find searches the primary key of dtFormaCobro, so that table must have
                    ' a key whose values are the Linea numbers. Without a key Find throws, and an
                    ' unknown Linea returns Nothing, which fails on the next line; either way the
                    ' sale is rolled back.
                    j = dtCheque.Rows(i)("Linea")
                    drFormaCobro = dtFormaCobro.Rows.Find(j)
                    ' Amount, rates and currency of the cheque come from its payment form row
                    ' rather than from the cheque row, so they match what was written to
                    ' CAJAFORMACOBRO for that line.
                    strCotizacion1 = drFormaCobro("Cotizacion1")
                    strCotizacion2 = drFormaCobro("Cotizacion2")
                    strImporte = drFormaCobro("ImporteFormaCobro")

                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " _
                        & "VALUES(" & j & ", " & codIngreso & ", @CODBANCO, @NUMCHEQUE, " _
                        & "@CODMONEDA, " _
                        & "" & codSucursal & ", @CODESTADO, " _
                        & "" & codUsuario & ", " & codEmpresa & ", @FECHAVCTO, " _
                        & "@IMPORTE, @COTIZACION1, " _
                        & "@COTIZACION2, GETDATE(), @LIBRADOR)"
                    comando.CommandText = sql
                    comando.Parameters.Clear()
                    comando.Parameters.AddWithValue("@CODBANCO", dtCheque.Rows(i)("CodBanco"))
                    comando.Parameters.AddWithValue("@CODMONEDA", drFormaCobro("CodMoneda"))
                    comando.Parameters.AddWithValue("@CODESTADO", dtCheque.Rows(i)("CodEstado"))
                    comando.Parameters.AddWithValue("@IMPORTE", "" & strImporte)
                    comando.Parameters.AddWithValue("@COTIZACION1", "" & strCotizacion1)
                    comando.Parameters.AddWithValue("@COTIZACION2", "" & strCotizacion2)
                    comando.Parameters.AddWithValue("@NUMCHEQUE", "" & dtCheque.Rows(i)("Numero"))
                    comando.Parameters.AddWithValue("@FECHAVCTO", "" & dtCheque.Rows(i)("Vencimiento"))
                    comando.Parameters.AddWithValue("@LIBRADOR", "" & dtCheque.Rows(i)("Librador"))
                    comando.ExecuteNonQuery()
                    comando.Parameters.Clear()

                Next

                '**********************************************************************************
                'Insertando Tarjetas
                '**********************************************************************************
                Dim importeCuota, importeAcumulado, importeDiferencia As Decimal
                Dim strImporteCuota As String
                Dim vencimiento As String
                Dim codNumeroCuota, cantidadCuotas As Integer
                ' For each card payment: a CAJATARJETAS row, then a separate sale in VENTAS billed
                ' to the card's client, then that sale's instalments in FACTURACOBRAR.
                For i = 0 To dtTarjeta.Rows.Count - 1

                    j = dtTarjeta.Rows(i)("Linea")
                    drFormaCobro = dtFormaCobro.Rows.Find(j)
                    strCotizacion1 = drFormaCobro("Cotizacion1")
                    strCotizacion2 = drFormaCobro("Cotizacion2")
                    strImporte = drFormaCobro("ImporteFormaCobro")

                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, " _
                        & "NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " _
                        & "VALUES(" & j & ", " & codIngreso & ", @CODTARJETA, " _
                        & "@NUMERO, @IMPORTE, 0, @CODMONEDA, @COTIZACION1, " _
                        & "@COTIZACION2) "

                    comando.CommandText = sql
                    comando.Parameters.Clear()
                    comando.Parameters.AddWithValue("@CODTARJETA", dtTarjeta.Rows(i)("CODTARJETA"))
                    comando.Parameters.AddWithValue("@NUMERO", dtTarjeta.Rows(i)("NUMERO"))
                    comando.Parameters.AddWithValue("@IMPORTE", "" & strImporte)
                    comando.Parameters.AddWithValue("@CODMONEDA", drFormaCobro("CODMONEDA"))
                    comando.Parameters.AddWithValue("@COTIZACION1", "" & strCotizacion1)
                    comando.Parameters.AddWithValue("@COTIZACION2", "" & strCotizacion2)
                    ' Parameters stay attached after this insert: @CODTARJETA feeds the
                    ' TIPOTARJETA lookup, and @CODMONEDA, @COTIZACION1, @COTIZACION2 and @NUMERO
                    ' feed the card-sale insert, where the card number lands in DIRENVIO. Clearing
                    ' here would leave those statements without values.
                    comando.ExecuteNonQuery()

                    '******************************************************************************************
                    '                           INSERCION EN VENTAS POR LAS TARJETAS
                    '******************************************************************************************
                    'Esto lo hago por que al pasar por las tarjetas se genera facturacion venta. dejando en cta corriente
                    'a los clientes tarjeta. en las cuotas.
                    'Consiste por insertar registros en tabla ventas
                    '******************************************************************************************
                    'Obteniendo el maximo CODVENTA de la tabla venta
                    '******************************************************************************************
                    sql = "SELECT MAX(CODVENTA) AS maximo FROM VENTAS "
                    ' MAX over VENTAS already sees the main sale and any earlier card sale of this
                    ' transaction, so codes follow on, e.g. main sale 500 gives card sales 501 and
                    ' 502. An aggregate without GROUP BY returns one row, so HasRows is true.
                    comando.CommandText = sql
                    dr = comando.ExecuteReader()

                    If dr.HasRows Then
                        dr.Read()
                        codVentaTarjeta = dr("MAXIMO") + 1
                        dr.Close()
                    End If

                    sql = "SELECT CODCLIENTE FROM TIPOTARJETA WHERE CODTARJETA = @CODTARJETA AND CODEMPRESA = " & codEmpresa & " "
                    comando.CommandText = sql

                    ' Reset for each card so a card type with no TIPOTARJETA row bills client 0
                    ' instead of the previous card's client.
                    codCliente_tarjeta = 0
                    dr = comando.ExecuteReader()
                    If dr.HasRows Then
                        dr.Read()
                        codCliente_tarjeta = dr("CODCLIENTE")
                    End If
                    dr.Close()

                    ' Looks up the voucher type whose NUMTIPOCOMPRO is 'TAR' for the company; with
                    ' no such row codComprobante_tarjeta keeps its previous value, which starts at
                    ' 0.
                    sql = "SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TAR' AND CODEMPRESA = " & codEmpresa & " "
                    comando.CommandText = sql

                    dr = comando.ExecuteReader()
                    If dr.HasRows Then
                        dr.Read()
                        codComprobante_tarjeta = dr("CODCOMPROBANTE")
                    End If
                    dr.Close()

                    ' The card amount is treated as including 10% VAT: the base is the amount
                    ' divided by 1.1 and the VAT is 10% of that rounded base, e.g. 110000 gives
                    ' 100000 and 10000, and 55000 gives 50000 and 5000. Math.Round with 0 digits
                    ' rounds halves to even, and both results are whole numbers, so they are
                    ' concatenated into the SQL as plain digits.
                    strImportegravada = Math.Round(drFormaCobro("ImporteFormaCobro") / 1.1, 0)
                    strImportegravada = strImportegravada.Replace(".", "")
                    strImportegravada = strImportegravada.Replace(",", ".")
                    striva = Math.Round((Math.Round(drFormaCobro("ImporteFormaCobro") / 1.1, 0) * 10) / 100, 0)
                    Dim strCodComprobanteComp As String
                    ' Card sale number is the main receipt number followed by the card's 1-based
                    ' position, e.g. '0010020000042' with the first card gives '00100200000421'.
                    strCodComprobanteComp = NumeroComprobante & (i + 1)
                    ' The card sale reuses the main sale's register, user, company, branch,
                    ' seller, date, discount percentage, price type and courtesy value, takes
                    ' currency and rates from the card's payment form, and bills
                    ' codCliente_tarjeta under the 'TAR' voucher with MODALIDADPAGO 1, ESTADO 5,
                    ' no exempt amount and no discount total.
                    sql = "INSERT INTO VENTAS(CODVENTA, NUMCAJA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " _
                        & "CODCLIENTE, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " _
                        & "COTIZACION1, COTIZACION2, MODALIDADPAGO, " _
                        & "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, tipoprecio, gentileza) " _
                        & " VALUES (" & codVentaTarjeta & ", " & numCaja & ", @CODMONEDA, " & codUsuario & ", " _
                        & "" & "" & codEmpresa & ", " & codSucursal & ", " & codCliente_tarjeta & ", " _
                        & "" & "" & codComprobante_tarjeta & ", @NUMVENTA, '" & fechaVenta & "', " _
                        & "@PORCENDESCUENTO, " & codvendedor & ", @TIPOVENTA, " _
                        & "@COTIZACION1, @COTIZACION2, 1, " _
                        & "" & "" & "0, " & strImportegravada & ", " _
                        & "" & "" & striva & ", " _
                        & "" & "" & "0, 5, GETDATE(), @NUMERO, " & tipoprecio & ", @GENTILEZA) "

                    comando.CommandText = sql
                    ' These four are added to the parameters kept from the card insert; the Clear
                    ' right after the insert drops all of them before the instalments are written.
                    comando.Parameters.AddWithValue("@NUMVENTA", "" & strCodComprobanteComp)
                    comando.Parameters.AddWithValue("@PORCENDESCUENTO", "" & porcendescuento)
                    comando.Parameters.AddWithValue("@TIPOVENTA", "" & tipoVenta)
                    comando.Parameters.AddWithValue("@GENTILEZA", "" & gentileza)
                    comando.ExecuteNonQuery()
                    comando.Parameters.Clear()
                    '******************************************************************************************
                    '                           INSERCION EN FACTURA A COBRAR
                    '******************************************************************************************
                    'Calculando el importe de la cuota
                    importeCuota = 0
                    importeAcumulado = 0
                    importeDiferencia = 0
                    cantidadCuotas = 0
                    cantidadCuotas = dtTarjeta.Rows(i)("cuotas")
                    ' importeCuota holds the whole card amount, not one instalment;
                    ' importeDiferencia is the rounded amount of each instalment and
                    ' importeAcumulado the running total of what has been written.
                    importeCuota = drFormaCobro("ImporteFormaCobro")
                    ' Each instalment is the card amount divided by the number of instalments,
                    ' rounded to whole units. Zero instalments write no instalments.
                    If cantidadCuotas > 0 Then importeDiferencia = Math.Round(importeCuota / cantidadCuotas, 0)
                    ' The Decimal becomes text so it can be concatenated; the Replace calls drop
                    ' group separators and turn a decimal comma into a point, leaving plain digits
                    ' for a whole amount.
                    strImporteCuota = importeDiferencia
                    strImporteCuota = strImporteCuota.Replace(".", "")
                    strImporteCuota = strImporteCuota.Replace(",", ".")
                    ' The card row's due date is the first instalment's; each pass writes one
                    ' FACTURACOBRAR row with the same rounded amount as both amount and balance,
                    ' then moves the date on.
                    vencimiento = dtTarjeta.Rows(i)("vencimiento")
                    For codNumeroCuota = 1 To cantidadCuotas
                        sql = ""
                        sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, " _
                            & "CODEMPRESA, FECHAVCTO, IMPORTECUOTA, " _
                            & "SALDOCUOTA, FECGRA) " _
                            & "VALUES (" & codVentaTarjeta & ", " & codNumeroCuota & ", " _
                            & codUsuario & ", " & "" & codEmpresa & ", @FECHAVCTO, " _
                            & "" & strImporteCuota & ", " & strImporteCuota & ", GETDATE())"
                        comando.CommandText = sql
                        comando.Parameters.Clear()
                        comando.Parameters.AddWithValue("@FECHAVCTO", "" & vencimiento)
                        comando.ExecuteNonQuery()
                        comando.Parameters.Clear()
                        ' Due dates on the 1st move 31 days in a 31-day month and one calendar
                        ' month otherwise, so a schedule starting on 1 March stays on the 1st: 1 Mar,
                        ' 1 Apr, 1 May. Other dates simply move 30 days, e.g. 15 Jan to 14 Feb.
                        If CDate(vencimiento).Day = 1 Then
                            If Date.DaysInMonth(CDate(vencimiento).Year, CDate(vencimiento).Month) = 31 Then
                                vencimiento = CDate(vencimiento).AddDays(31)
                            Else
                                vencimiento = CDate(vencimiento).AddMonths(1)
                            End If
                        Else
                            vencimiento = CDate(vencimiento).AddDays(30)
                        End If
                        ' The running total adds the same rounded value written to each row, so it
                        ' equals the sum actually stored for this card sale.
                        importeAcumulado = importeAcumulado + importeDiferencia
                    Next
                    ' Rounding leftovers go into one instalment so the schedule adds up to the
                    ' card amount: an excess comes off the last one, a shortfall goes onto the
                    ' first. E.g. 100000 in 3 gives 33333 each, total 99999, so instalment 1
                    ' becomes 33334; 200000 in 3 gives 66667 each, total 200001, so instalment 3
                    ' becomes 66666. The UPDATE filters on codVentaTarjeta, so only this card sale
                    ' changes; with zero instalments it matches no row.
                    If importeCuota <> importeAcumulado Then
                        If importeAcumulado > importeCuota Then
                            strImporteCuota = importeAcumulado - importeCuota
                            strImporteCuota = strImporteCuota.Replace(".", "")
                            strImporteCuota = strImporteCuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA - " & strImporteCuota & ", " _
                                                      & "SALDOCUOTA = SALDOCUOTA - " & strImporteCuota _
                                & " WHERE CODVENTA = " & codVentaTarjeta & " AND CODNUMEROCUOTA = " & cantidadCuotas & " "
                            comando.CommandText = sql
                            comando.ExecuteNonQuery()
                        Else
                            strImporteCuota = importeCuota - importeAcumulado
                            strImporteCuota = strImporteCuota.Replace(".", "")
                            strImporteCuota = strImporteCuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA + " & strImporteCuota & ", " _
                                                      & "SALDOCUOTA = SALDOCUOTA + " & strImporteCuota _
                                & " WHERE CODVENTA = " & codVentaTarjeta & " AND CODNUMEROCUOTA = 1 "
                            comando.CommandText = sql
                            comando.ExecuteNonQuery()
                        End If
                    End If
                Next

                'Insertando NotaCredito
                '**********************************************************************************
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    ' Credit notes used as payment are linked by Linea just like cheques, and each
                    ' becomes a CAJANOTACREDITO row with ESTADO 0 under the same codIngreso.
                    j = dtNotaCredito.Rows(i)("Linea")
                    drFormaCobro = dtFormaCobro.Rows.Find(j)
                    strCotizacion1 = drFormaCobro("Cotizacion1")
                    strCotizacion2 = drFormaCobro("Cotizacion2")
                    strImporte = drFormaCobro("ImporteFormaCobro")

                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, " _
                        & "NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " _
                        & "VALUES(" & j & ", " & codIngreso & ", @CODCOMPROBANTE, " _
                        & "@NUMERO, @IMPORTE, 0, @CODMONEDA, @COTIZACION1, " _
                        & "@COTIZACION2) "

                    comando.CommandText = sql
                    comando.Parameters.Clear()
                    comando.Parameters.AddWithValue("@CODCOMPROBANTE", dtNotaCredito.Rows(i)("CODCOMPROBANTE"))
                    comando.Parameters.AddWithValue("@NUMERO", dtNotaCredito.Rows(i)("NUMERO"))
                    comando.Parameters.AddWithValue("@IMPORTE", "" & strImporte)
                    comando.Parameters.AddWithValue("@CODMONEDA", drFormaCobro("CODMONEDA"))
                    comando.Parameters.AddWithValue("@COTIZACION1", "" & strCotizacion1)
                    comando.Parameters.AddWithValue("@COTIZACION2", "" & strCotizacion2)
                    comando.ExecuteNonQuery()
                    comando.Parameters.Clear()

                Next

            End If


            '**********************************************************************************
            'Insertar en la tabla auditoria 
            '**********************************************************************************
            auditoria.InsertarMovimiento("Ventas" _
                  , sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa) _
                  , sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  " _
                  , NumeroComprobante _
                  , sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa) _
                  , cotizacion1 _
                  , cotizacion2 _
                  , fechaVenta _
                  , Now.ToShortDateString() _
                  , "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa) _
                  , TotalVenta _
                  , detalles.Rows.Count _
                  , 1 _
                  , 0 _
                  , 0 _
                  , codUsuario _
                  , codEmpresa _
                  , comando)
            '**********************************************************************************

            trans.Commit()

            ' Reached only after the audit call, which was given comando while it was still bound
            ' to the transaction, and after the commit. The value returned is the internal
            ' CODVENTA of the main sale, not the printed receipt number.
            Return codigoVenta

        Catch ex As System.Exception
            ' The caught exception is kept so its message can still be shown after the rollback
            ' attempt, which may raise its own SqlException.
            Dim IDEx As System.Exception
            IDEx = ex
            Try
                ' Rolling back to the transaction's own name undoes every insert and update since
                ' BeginTransaction, including the card sales, receivables, register rows and stock
                ' changes.
                trans.Rollback("Comprobanteventas")
            Catch exSQL As SqlException
                ' SqlTransaction.Connection is Nothing once the transaction is no longer usable;
                ' in that case nothing is shown here and control falls through to the general
                ' message below.
                If trans.Connection Is Nothing Then
                    'Tell the user the connection is gone here.
                Else
                    MsgBox("Error" & vbCrLf & exSQL.Message)
                    Return 0
                End If
            End Try
            ' This path shows the message and returns 0 rather than rethrowing, so callers detect
            ' failure only by the 0 result.
            MsgBox("Error:" & vbCrLf & IDEx.Message)
            Return 0
        Finally
            ' Runs after either Return as well, so the connection is closed whether the sale
            ' committed or was rolled back.
            ser.Cerrar(cnn)
        End Try

    End Function

End Class
