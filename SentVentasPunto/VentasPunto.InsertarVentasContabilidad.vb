' Records one point-of-sale sale inside a single SQL Server transaction and, when it is paid at
' the counter, its cash receipt too. Nothing is committed until the end. The steps run in a fixed
' order: lock and take the next sale and receipt keys, number and insert the invoice header, add
' its lines and installments, then for modalidad "0" write the receipt, its payment forms and the
' cheque, card and credit note rows tied to those forms, and finally an audit movement. One
' SqlCommand carries every statement, so its parameters are cleared after each use. Amounts arrive
' as text with "." thousands and "," decimals, and each is rewritten with a "." decimal before it
' is sent.
Imports System.Data.SqlClient


Partial Public Class VentasPunto


    ''' <summary>
    ''' Returns the CODVENTA given to the main sale, or 0 after a rollback and a message box.
    ''' dtFormaCobro needs a primary key on its Linea column, because the cheque, card and credit
    ''' note rows are matched to it with Rows.Find. numVenta is passed ByVal, so the number read
    ''' back from the database is seen only inside this method, and callers get only the return
    ''' value. The DataTables are read column by column by name.
    ''' </summary>
    Public Function InsertarVentasContabilidad(ByVal codMoneda As Long, ByVal codUsuario As Long, _
    ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal NumeradorComprobante As String, ByVal numVenta As String, _
    ByVal fechaVenta As DateTime, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, _
        ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, _
    ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, _
    ByVal modalidad As String, ByVal DirEnvio As String, ByVal codigo_ip As String, ByVal numCaja As Long, _
    ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, _
    ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal tipoprecio As Integer, ByVal gentileza As String, ByVal CodEncargado As String, ByVal PorEncargado As String, _
    ByVal PorVendedor As String, ByVal IpMaquinasuc As String, ByVal IpMaquina As String, ByVal PuntoExpedicion As String, ByVal TotalVenta As String,
    ByVal NroTimbrado As String, ByVal Serie As String, ByVal InicioValidezTimbrado As String, ByVal codTipoTransaccion As Integer, ByVal OrdenCompra As String) As Long
        sql = ""
        Dim cmd As New SqlCommand

        Dim valorOrdenCompra As Object
        ' An empty or Nothing OrdenCompra is stored as SQL NULL rather than as an empty string,
        ' since in Visual Basic Nothing = "" is True.
        If OrdenCompra = "" Then
            valorOrdenCompra = DBNull.Value
        Else
            valorOrdenCompra = OrdenCompra
        End If
        Dim valorEncargado As Object
        ' CodEncargado follows the same rule: no value means NULL in codencargado, and otherwise
        ' the text is sent exactly as given.
        If CodEncargado = "" Then
            valorEncargado = DBNull.Value
        Else
            valorEncargado = CodEncargado
        End If
        ' Converts the local number format into one SQL Server can convert. The "." thousand
        ' separators are dropped, then the "," decimal becomes ".", so "1.250,5" becomes "1250.5".
        ' The order matters, because swapping the two Replace calls would turn "1.250,5" into
        ' "12505". Input must already use the comma decimal form, since "12.5" would become "125".
        ' Every amount below gets the same pair of Replace calls.
        gentileza = gentileza.Replace(".", "")
        gentileza = gentileza.Replace(",", ".")

        PorEncargado = PorEncargado.Replace(".", "")
        PorEncargado = PorEncargado.Replace(",", ".")

        PorVendedor = PorVendedor.Replace(".", "")
        PorVendedor = PorVendedor.Replace(",", ".")

        porcendescuento = porcendescuento.Replace(".", "")
        porcendescuento = porcendescuento.Replace(",", ".")

        ' The connection comes from ser.Abrir. The Finally block hands it to ser.Cerrar on every
        ' exit path.
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        ' These keys are read here and again inside the transaction below, under locks held until
        ' it ends. MaximoVenta is the CODVENTA for the header, lines and installments, and
        ' MaximoCAJIn is the CODINGRESO for the receipt and all its payment rows.
        Dim MaximoVenta As Long = max.MaximoMas1("CODVENTA", "VENTAS", cnn)
        Dim MaximoCAJIn As Long = max.MaximoMas1("CODINGRESO", "CAJAINGRESOS", cnn)

        costo_promedio = 0

        If MaximoVenta = 0 Then
            MaximoVenta = 1
        End If
        ' Holds the CODVENTA of each card-payment sale. Its working value is read inside the card
        ' loop.
        Dim MaximoVenta2 As Long
        If MaximoVenta2 = 0 Then
            MaximoVenta2 = 1
        End If
        b = DateTime.Parse(Now, formato)
        strFecha = b
        Dim tr As SqlTransaction
        ' ReadCommitted alone would let two terminals read the same MAX. The UPDLOCK, HOLDLOCK
        ' hints on the two key queries below keep their locks until Commit or Rollback, so a
        ' second sale waits instead of taking the same key. The name given here is the one the
        ' Catch block passes to Rollback.
        tr = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        ' Every statement runs through this one command, which is tied to the transaction. While
        ' the transaction is open, ADO.NET rejects a command on this connection that has no
        ' Transaction set.
        cmd.Connection = cnn
        cmd.Transaction = tr

        Try
            ' ISNULL makes the first sale on an empty VENTAS get 1. These locked reads overwrite
            ' the values read before the transaction began, so only they decide the keys.
            cmd.CommandText = "SELECT ISNULL(MAX(CODVENTA),0) + 1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)"
            ' ExecuteScalar returns an Object, and the assignment relies on implicit conversion to
            ' Long.
            MaximoVenta = cmd.ExecuteScalar()
            cmd.CommandText = "SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK)"
            MaximoCAJIn = cmd.ExecuteScalar()
            sql = ""

            ' Batch that numbers the invoice: @NUMERO is DETPC.ULTIMO + 1 for this company,
            ' branch, terminal IP, numerator and timbrado, and @NUMORDEN is that value padded to 7
            ' digits. For example, ULTIMO 41 gives "0000042". The loop joins @IPMAQUINASUC,
            ' @PUNTOEXPEDICION and @NUMORDEN, for example "001" + "002" + "0000042" =
            ' "0010020000042". While VENTAS already holds that number for the same SERIE,
            ' CODCOMPROBANTE and NROTIMBRADO, it tries the next one. "0000042" + 1 converts to the
            ' integer 43 and is padded back to "0000043". @NUMERO then takes the number actually
            ' used, and DETPC.ULTIMO is set to it. NUMVENTA gets the composed string and
            ' numventatimbrado gets @NUMERO.
            sql = "DECLARE @NUMERO NUMERIC(18), @EXISTE NUMERIC(18), @NUMORDEN VARCHAR(18), " & vbCrLf & _
                    "@CONDICION INTEGER, " & vbCrLf & _
                    vbCrLf & _
                    "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf & _
                    "@NUMEROCOMPROBANTE1 AS VARCHAR(20) " & vbCrLf & _
                    "SET @NUMERO = (SELECT " & vbCrLf & _
                    "ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                    "FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                    "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                    "AND D.IP = @CODIGOIP AND D.CODCOMPROBANTE = @NUMERADORCOMPROBANTE AND D.NROTIMBRADO = @NROTIMBRADO) " & vbCrLf & _
                    "SET @CONDICION = 10 " & vbCrLf & _
                    "SET @NUMORDEN = (SELECT ISNULL(REPLICATE('0',7-LEN(RTRIM(D.ULTIMO + 1 )))+ LTRIM(RTRIM(D.ULTIMO + 1)),1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                    "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                    "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                    "AND D.IP = @CODIGOIP " & vbCrLf & _
                    "AND D.CODCOMPROBANTE = @NUMERADORCOMPROBANTE AND D.NROTIMBRADO = @NROTIMBRADO) " & vbCrLf & _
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
                    "				SET @NUMORDEN = ISNULL(REPLICATE('0',7-LEN(RTRIM(@NUMORDEN)))+ LTRIM(RTRIM(@NUMORDEN)),1) " & vbCrLf & _
                    "			END " & vbCrLf & _
                    "	END " & vbCrLf & _
                    "SET @NUMERO = CONVERT(NUMERIC(18), @NUMORDEN) " & vbCrLf & _
                    "INSERT INTO VENTAS(CODVENTA, NUMCAJA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
                    "CODCLIENTE, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & vbCrLf & _
                    "COTIZACION1, COTIZACION2, MODALIDADPAGO, " & vbCrLf & _
                    "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, tipoprecio, gentileza," &
                    "codencargado, " & vbCrLf & _
                    "porccomienc, porccomiven, numventatimbrado, nrotimbrado, CODTIPOTRANSACCION, INICIOVALIDEZTIMBRADO, SERIE, ORDENCOMPRA) " & vbCrLf & _
                    " VALUES (" & MaximoVenta & ", " & numCaja & ", " & codMoneda & ", " & codUsuario & ", " & vbCrLf & _
                     "" & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & vbCrLf & _
                     "" & codComprobante & ", @numerocomprobante, '" & fechaVenta & "', " & vbCrLf & _
                     "@PORCENDESCUENTO, " & codvendedor & ", @TIPOVENTA, " & vbCrLf & _
                     "@COTIZACION1, @COTIZACION2, @MODALIDAD, " & vbCrLf & _
                     "@TOTALEXENTA, @TOTALGRAVADA, " & vbCrLf & _
                     "@TOTALIVA, " & vbCrLf & _
                     "@TOTALDESCUENTO, " & estado & ", getdate() , @DIRENVIO, " & tipoprecio & ", " & vbCrLf & _
                     "@GENTILEZA, @CODENCARGADO, @PORENCARGADO, @PORVENDEDOR, @numero, @NROTIMBRADO, " & vbCrLf & _
                     "" & codTipoTransaccion & ", @INICIOVALIDEZTIMBRADO, @SERIE, @ORDENCOMPRA) " & vbCrLf & _
                     "UPDATE DETPC SET ULTIMO =  @numero " & vbCrLf & _
                     "WHERE IP = @CODIGOIP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                      "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = @NUMERADORCOMPROBANTE AND NROTIMBRADO = @NROTIMBRADO " & vbCrLf & _
                      "SELECT @NUMERO AS NUMVENTA, @numerocomprobante AS NUMEROCOMPROBANTE "

            ' Suppose no DETPC row matches the company, branch, IP, numerator and timbrado. Both
            ' subqueries then give NULL, and the loop ends at once with a NULL number. The header
            ' is stored without NUMVENTA or numventatimbrado, and the DETPC UPDATE touches no row.
            ' If more than one row matches, the scalar subquery raises an error and the sale is
            ' rolled back. Numeric codes and keys are written into the text directly. fechaVenta
            ' is written as quoted current-culture date text, so the server must be able to read
            ' that format.
            cmd.CommandText = sql
            ' Nothing is turned into an empty string because ADO.NET does not send a parameter
            ' whose Value is Nothing, and the batch would then fail for a missing parameter.
            cmd.Parameters.AddWithValue("@DIRENVIO", If(DirEnvio, ""))
            cmd.Parameters.AddWithValue("@ORDENCOMPRA", valorOrdenCompra)
            cmd.Parameters.AddWithValue("@CODIGOIP", If(codigo_ip, ""))
            ' NumeradorComprobante selects the DETPC counter row. codComprobante is what the
            ' header stores and what the duplicate check in VENTAS uses. The two are separate
            ' inputs.
            cmd.Parameters.AddWithValue("@NUMERADORCOMPROBANTE", NumeradorComprobante)
            cmd.Parameters.AddWithValue("@NROTIMBRADO", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@IPMAQUINASUC", If(IpMaquinasuc, ""))
            cmd.Parameters.AddWithValue("@PUNTOEXPEDICION", If(PuntoExpedicion, ""))
            cmd.Parameters.AddWithValue("@SERIE", If(Serie, ""))
            ' Numeric values go in as text parameters, since AddWithValue infers nvarchar from a
            ' String. SQL Server converts them to the column types, which is why they were given a
            ' "." decimal above.
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", porcendescuento)
            cmd.Parameters.AddWithValue("@TIPOVENTA", tipoVenta)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@MODALIDAD", modalidad)
            cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta)
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada)
            cmd.Parameters.AddWithValue("@TOTALIVA", total_iva)
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento)
            cmd.Parameters.AddWithValue("@GENTILEZA", gentileza)
            cmd.Parameters.AddWithValue("@CODENCARGADO", valorEncargado)
            cmd.Parameters.AddWithValue("@PORENCARGADO", PorEncargado)
            cmd.Parameters.AddWithValue("@PORVENDEDOR", PorVendedor)
            cmd.Parameters.AddWithValue("@INICIOVALIDEZTIMBRADO", If(InicioValidezTimbrado, ""))
            ' The batch ends with one row holding @NUMERO, the plain sequence number, and the
            ' composed document number. NUmeroComprobante_ is later used for the audit record and
            ' as the prefix of the card-sale numbers.
            dr = cmd.ExecuteReader
            Dim NUmeroComprobante_ As String
            If dr.HasRows Then
                dr.Read()
                numVenta = dr("NUMVENTA")
                NUmeroComprobante_ = dr("NUMEROCOMPROBANTE")
                dr.Close()
            End If
            ' Parameters must be cleared between statements. Re-adding a name already in the
            ' collection would declare the same SQL variable twice, and any leftovers would travel
            ' with the next statement.
            cmd.Parameters.Clear()
            Dim fila_detalle As Integer

            ' Writes one VENTASDETALLE row per detail row, each under MaximoVenta, and an empty
            ' detalles writes none. Each row needs the columns cantidad, precioventabruto,
            ' precioventaneto, precioventalista, costopromedio, ultimocosto, poriva, pordesc,
            ' porcencomi, Codproducto and codmoneda.
            For fila_detalle = 0 To detalles.Rows.Count - 1

                ' The cell is read into a String, so a DBNull here raises InvalidCastException and
                ' rolls the sale back. The same holds for every amount column read this way below.
                Dim strCantidad As String = detalles.Rows(fila_detalle)("cantidad")
                strCantidad = strCantidad.Replace(".", "")
                strCantidad = strCantidad.Replace(",", ".")

                Dim precioventabruto_ As String = detalles.Rows(fila_detalle)("precioventabruto")
                precioventabruto_ = precioventabruto_.Replace(".", "")
                precioventabruto_ = precioventabruto_.Replace(",", ".")

                Dim precioventaneto_ As String = detalles.Rows(fila_detalle)("precioventaneto")
                precioventaneto_ = precioventaneto_.Replace(".", "")
                precioventaneto_ = precioventaneto_.Replace(",", ".")

                Dim precioventalista As String = detalles.Rows(fila_detalle)("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")

                Dim costopromedio_ As String = detalles.Rows(fila_detalle)("costopromedio")
                costopromedio_ = costopromedio_.Replace(".", "")
                costopromedio_ = costopromedio_.Replace(",", ".")

                Dim ultimocosto_ As String = detalles.Rows(fila_detalle)("ultimocosto")
                ultimocosto_ = ultimocosto_.Replace(".", "")
                ultimocosto_ = ultimocosto_.Replace(",", ".")

                Dim PorIva As String = detalles.Rows(fila_detalle)("poriva")
                PorIva = PorIva.Replace(".", "")
                PorIva = PorIva.Replace(",", ".")

                Dim pordesc As String = detalles.Rows(fila_detalle)("pordesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")

                Dim PorCencomi As String = detalles.Rows(fila_detalle)("porcencomi")
                PorCencomi = PorCencomi.Replace(".", "")
                PorCencomi = PorCencomi.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " & _
                      "PRECIOVENTABRUTO, PRECIOVENTANETO, " & _
                      "PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI) " & _
                      "VALUES (@CODPRODUCTO, " & MaximoVenta & ", @CODMONEDA, " & _
                      "@CANTIDAD, " & _
                      "@PRECIOVENTABRUTO, @PRECIOVENTANETO, " & _
                      "@PRECIOVENTALISTA, " & _
                      "@COSTOPROMEDIO, " & _
                      "@COSTOULTIMO, " & _
                      "@IVA, " & _
                      "@DESC, " & _
                      "@PORCENCOMI) "
                cmd.CommandText = sql
                ' Product and currency codes keep the type they have in the DataTable and are not
                ' reformatted.
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(fila_detalle)("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalles.Rows(fila_detalle)("codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDAD", strCantidad)
                cmd.Parameters.AddWithValue("@PRECIOVENTABRUTO", precioventabruto_)
                cmd.Parameters.AddWithValue("@PRECIOVENTANETO", precioventaneto_)
                cmd.Parameters.AddWithValue("@PRECIOVENTALISTA", precioventalista)
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", costopromedio_)
                cmd.Parameters.AddWithValue("@COSTOULTIMO", ultimocosto_)
                cmd.Parameters.AddWithValue("@IVA", PorIva)
                cmd.Parameters.AddWithValue("@DESC", pordesc)
                cmd.Parameters.AddWithValue("@PORCENCOMI", PorCencomi)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            ' Installments from detcobranza are written only when estado is 0. Any other estado
            ' writes no FACTURACOBRAR rows for the main sale.
            If estado = 0 Then
                Dim strimportecuota As String

                For fila_detalle = 0 To detcobranza.Rows.Count - 1
                    strimportecuota = detcobranza.Rows(fila_detalle)("importe")
                    strimportecuota = strimportecuota.Replace(".", "")
                    strimportecuota = strimportecuota.Replace(",", ".")
                    sql = ""
                    ' SALDOCUOTA receives the same parameter as IMPORTECUOTA, so every new
                    ' installment starts with its whole amount outstanding. The installment number
                    ' comes from the cuota column, not from the row position.
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, " & _
                         "FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                         "VALUES (" & _
                         "" & MaximoVenta & ", @CUOTA, " & codUsuario & ", " & "" & codEmpresa & ", " & _
                         "@FECHAVCTO, @IMPORTECUOTA, @IMPORTECUOTA, " & _
                         " GETDATE() )"

                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@CUOTA", detcobranza.Rows(fila_detalle)("cuota"))
                    ' vencimiento is passed with whatever type the DataTable holds. A text date is
                    ' left for SQL Server to convert.
                    cmd.Parameters.AddWithValue("@FECHAVCTO", detcobranza.Rows(fila_detalle)("vencimiento"))
                    cmd.Parameters.AddWithValue("@IMPORTECUOTA", strimportecuota)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next
            End If

            ' Only modalidad "0" creates a receipt. With any other value the sale is saved without
            ' CAJAINGRESOS, payment forms, cheques, cards or credit notes, and the payment tables
            ' are not read.
            If modalidad = "0" Then
                sql = ""
                ' The receipt uses MaximoCAJIn, with TIPOINGRESO 0 and an empty OBSERVACION.
                ' vuelto and both cotizaciones go in exactly as the caller passed them.
                sql = "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, " & _
                      "COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION) " & _
                      "VALUES(" & MaximoCAJIn & ", 0, " & codUsuario & ", " & codEmpresa & ", " & _
                      "" & numCaja & ", " & codMoneda & ", " & _
                      "@COTIZACION1, @COTIZACION2, @VUELTO, '" & fechaVenta & "', GETDATE(), '')"

                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
                cmd.Parameters.AddWithValue("@VUELTO", vuelto)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

                sql = ""

                ' Links the receipt to the sale it pays. The command has no parameters at this
                ' point because they were cleared after the receipt insert.
                sql = "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) " & _
                      "VALUES(" & MaximoCAJIn & ", " & MaximoVenta & ")"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                Dim rowFormaCobro As DataRow
                Dim i As Integer
                Dim linea As Integer
                Dim strVencimiento As String
                Dim ImporteNetoTarjeta As Decimal
                Dim strImporteCuota As String
                Dim nrocuotatarjeta As Integer
                Dim Creditoimporte As Decimal
                Dim CreditoimporteCuota As Decimal
                Dim NumeroComprobante2 As String
                Dim CodClienteTar As Int64
                Dim codcomprobantetar As Int64
                ' Each payment form becomes one CAJAFORMACOBRO row, with CODFORMACOBRO taken from
                ' its Linea. The cheque, card and credit note loops use that Linea to find their
                ' form, and it becomes their CODFORMACOBRO too.
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    ' strCotizacion1, strCotizacion2 and strImporte are shared by the form,
                    ' cheque, card and credit note loops. They are overwritten for each row.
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
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, " & _
                        "CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                        "VALUES(@LINEA, " & MaximoCAJIn & ", " & _
                        "@CODFORCOBRO, " & _
                        "@CODMONEDA, @COTIZACION1, " & _
                        "@COTIZACION2, @IMPORTE)"
                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@LINEA", dtFormaCobro.Rows(i)("Linea"))
                    cmd.Parameters.AddWithValue("@CODFORCOBRO", dtFormaCobro.Rows(i)("CodForCobro"))
                    cmd.Parameters.AddWithValue("@CODMONEDA", dtFormaCobro.Rows(i)("CodMoneda"))
                    cmd.Parameters.AddWithValue("@COTIZACION1", strCotizacion1)
                    cmd.Parameters.AddWithValue("@COTIZACION2", strCotizacion2)
                    cmd.Parameters.AddWithValue("@IMPORTE", strImporte)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()

                Next

                ' Each cheque must point to an existing form. Rows.Find throws
                ' MissingPrimaryKeyException when dtFormaCobro has no primary key. For an unknown
                ' Linea it returns Nothing, and the next line then fails. Either way the sale is
                ' rolled back. The amount, currency and rates come from the form row, not from the
                ' cheque row.
                For i = 0 To dtCheque.Rows.Count - 1
                    linea = dtCheque.Rows(i)("Linea")
                    rowFormaCobro = dtFormaCobro.Rows.Find(linea)

                    strCotizacion1 = rowFormaCobro("Cotizacion1")
                    strCotizacion2 = rowFormaCobro("Cotizacion2")
                    strImporte = rowFormaCobro("ImporteFormaCobro")
                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")

                    sql = ""
                    ' The cheque's branch is the sale's codSucursal. The bank, number, state, due
                    ' date and drawer come from the cheque row.
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, " & _
                          "CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, " & _
                          "COTIZACION2, FECGRA, LIBRADOR) " & _
                          "VALUES(" & linea & ", " & MaximoCAJIn & ", @CODBANCO, @NUMCHEQUE, " & _
                          "@CODMONEDA, " & codSucursal & ", @CODESTADO, " & _
                          codUsuario & ", " & codEmpresa & ", @FECHAVCTO, " & _
                          "@IMPORTE, @COTIZACION1, @COTIZACION2, GETDATE(), @LIBRADOR)"

                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@CODBANCO", dtCheque.Rows(i)("CodBanco"))
                    cmd.Parameters.AddWithValue("@CODMONEDA", rowFormaCobro("CodMoneda"))
                    cmd.Parameters.AddWithValue("@CODESTADO", dtCheque.Rows(i)("CodEstado"))
                    cmd.Parameters.AddWithValue("@FECHAVCTO", dtCheque.Rows(i)("Vencimiento"))
                    cmd.Parameters.AddWithValue("@IMPORTE", strImporte)
                    cmd.Parameters.AddWithValue("@COTIZACION1", strCotizacion1)
                    cmd.Parameters.AddWithValue("@COTIZACION2", strCotizacion2)
                    ' ToString turns a DBNull number or drawer into an empty string instead of
                    ' failing.
                    cmd.Parameters.AddWithValue("@NUMCHEQUE", dtCheque.Rows(i)("Numero").ToString())
                    cmd.Parameters.AddWithValue("@LIBRADOR", dtCheque.Rows(i)("Librador").ToString())
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next

                ' For each card payment the code writes a CAJATARJETAS row, then a second sale
                ' owed by the customer linked to the card type, then that sale's own installments.
                For i = 0 To dtTarjeta.Rows.Count - 1
                    linea = dtTarjeta.Rows(i)("Linea")
                    rowFormaCobro = dtFormaCobro.Rows.Find(linea)

                    strCotizacion1 = rowFormaCobro("Cotizacion1")
                    strCotizacion2 = rowFormaCobro("Cotizacion2")
                    strImporte = rowFormaCobro("ImporteFormaCobro")
                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")


                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, " & _
                        "COTIZACION1, COTIZACION2) " & _
                        "VALUES(" & linea & ", " & MaximoCAJIn & ", " & _
                        "@CODTARJETA, " & _
                        "@NUMTARJETA, @IMPORTE, 0, @CODMONEDA, " & _
                        "@COTIZACION1, @COTIZACION2) "

                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@CODTARJETA", dtTarjeta.Rows(i)("CODTARJETA"))
                    cmd.Parameters.AddWithValue("@NUMTARJETA", dtTarjeta.Rows(i)("NUMERO"))
                    cmd.Parameters.AddWithValue("@IMPORTE", strImporte)
                    cmd.Parameters.AddWithValue("@CODMONEDA", rowFormaCobro("CODMONEDA"))
                    cmd.Parameters.AddWithValue("@COTIZACION1", strCotizacion1)
                    cmd.Parameters.AddWithValue("@COTIZACION2", strCotizacion2)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()

                    ' The key is MAX(CODVENTA)+1, read inside the transaction after the main
                    ' header was inserted. The first card sale therefore gets at least MaximoVenta
                    ' + 1, and each further card row gets the next value. With a header of 500 and
                    ' two cards, they would be 501 and 502. The aggregate always returns one row,
                    ' so the reader is closed here.
                    sql = "SELECT MAX(CODVENTA) AS maximo FROM VENTAS "

                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        MaximoVenta2 = dr("MAXIMO") + 1
                        dr.Close()
                    End If

                    ' If no card type matches, CodClienteTar is 0.
                    sql = "SELECT CODCLIENTE FROM TIPOTARJETA WHERE CODTARJETA = @CODTARJETA AND CODEMPRESA = " & codEmpresa & " "

                    ' Only the first matching row is read if several exist.
                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@CODTARJETA", dtTarjeta.Rows(i)("CODTARJETA"))
                    CodClienteTar = 0
                    dr = cmd.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        CodClienteTar = dr("CODCLIENTE")
                    End If
                    dr.Close()
                    cmd.Parameters.Clear()

                    ' codcomprobantetar is not reset for each card. When no 'TAR' type exists, it
                    ' keeps its earlier value, which is 0 on the first card. The reader is closed
                    ' whether or not a row came back.
                    sql = "SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TAR' AND CODEMPRESA = " & codEmpresa & " "

                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        codcomprobantetar = dr("CODCOMPROBANTE")
                    End If
                    dr.Close()


                    ' The card sale treats the payment amount as including 10 percent VAT, and
                    ' striva is 10 percent of the rounded base. For 110000 the base is 100000 and
                    ' the VAT 10000. For 55555 the base rounds to 50505, and the VAT of 5050.5
                    ' rounds to even, giving 5050, so the two add back to 55555. The Double result
                    ' becomes text before the separator rewrite.
                    strImportegravada = Math.Round(rowFormaCobro("ImporteFormaCobro") / 1.1, 0)
                    strImportegravada = strImportegravada.Replace(".", "")
                    strImportegravada = strImportegravada.Replace(",", ".")

                    striva = Math.Round(((Math.Round(rowFormaCobro("ImporteFormaCobro") / 1.1, 0) * 10)) / 100, 0)

                    ' The card sale number is the main composed number followed by the card's
                    ' position, counting from 1. So "0010020000042" gives "00100200000421" for the
                    ' first card and "00100200000422" for the second.
                    NumeroComprobante2 = NUmeroComprobante_ & i + 1

                    ' Card sales store MODALIDADPAGO 1, ESTADO 5 and zero exempt and discount
                    ' totals, along with the card customer and 'TAR' document type found above.
                    ' They reuse the main sale's discount percentage, vendor, price type and
                    ' gentileza.
                    sql = "INSERT INTO VENTAS(CODVENTA, NUMCAJA, CODMONEDA, CODUSUARIO, CODEMPRESA, " & _
                           "CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & _
                           "COTIZACION1, COTIZACION2, MODALIDADPAGO, " & _
                           "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, tipoprecio, gentileza)  VALUES (" & MaximoVenta2 & ", " & numCaja & ", @CODMONEDA, " & _
                     codUsuario & ", " & "" & codEmpresa & ", " & codSucursal & ", " & CodClienteTar & ", " & _
                     "" & codcomprobantetar & ", @NUMVENTA, '" & fechaVenta & "', @PORCENDESCUENTO, " & codvendedor & ", " & _
                     "@TIPOVENTA, @COTIZACION1, @COTIZACION2, 1, " & _
                     "0, @TOTALGRAVADA, @TOTALIVA, " & _
                     "0, 5, GETDATE(), @DIRENVIO, " & tipoprecio & ", @GENTILEZA) "

                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@CODMONEDA", rowFormaCobro("CODMONEDA"))
                    cmd.Parameters.AddWithValue("@NUMVENTA", NumeroComprobante2)
                    cmd.Parameters.AddWithValue("@PORCENDESCUENTO", porcendescuento)
                    cmd.Parameters.AddWithValue("@TIPOVENTA", tipoVenta)
                    cmd.Parameters.AddWithValue("@COTIZACION1", strCotizacion1)
                    cmd.Parameters.AddWithValue("@COTIZACION2", strCotizacion2)
                    cmd.Parameters.AddWithValue("@TOTALGRAVADA", strImportegravada)
                    cmd.Parameters.AddWithValue("@TOTALIVA", striva)
                    ' The card sale's DIRENVIO holds the card's NUMERO.
                    cmd.Parameters.AddWithValue("@DIRENVIO", dtTarjeta.Rows(i)("NUMERO"))
                    cmd.Parameters.AddWithValue("@GENTILEZA", gentileza)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()

                    Creditoimporte = 0
                    CreditoimporteCuota = 0
                    ImporteNetoTarjeta = 0
                    nrocuotatarjeta = 0
                    ' cuotas sets how many FACTURACOBRAR rows the card sale gets.
                    nrocuotatarjeta = dtTarjeta.Rows(i)("cuotas")
                    Creditoimporte = rowFormaCobro("ImporteFormaCobro")

                    ' Each installment is the total divided by cuotas, rounded to whole units. For
                    ' example, 100000 in 3 installments is 33333 each, and the missing 1 is added
                    ' to installment 1 below. 100000 in 6 installments is 16667 each, which is
                    ' 100002, so the extra 2 is taken from the last installment. Zero cuotas
                    ' writes no installments.
                    If nrocuotatarjeta > 0 Then CreditoimporteCuota = Math.Round(Decimal.Divide(Creditoimporte, nrocuotatarjeta), 0)

                    ' The rounded installment is converted to text through the current culture and
                    ' then given a "." decimal like the other amounts.
                    strImporteCuota = CreditoimporteCuota
                    strImporteCuota = strImporteCuota.Replace(".", "")
                    strImporteCuota = strImporteCuota.Replace(",", ".")

                    strVencimiento = dtTarjeta.Rows(i)("vencimiento")

                    ' Installments are numbered 1 to cuotas, all with the same rounded amount.
                    ' ImporteNetoTarjeta adds them up so the rounding gap can be settled after the
                    ' loop.
                    For j As Integer = 1 To nrocuotatarjeta
                        sql = ""
                        sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, " & _
                              "FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                              "VALUES (" & MaximoVenta2 & ", " & j & ", " & codUsuario & ", " & codEmpresa & ", " & _
                              "@FECHAVCTO, @IMPORTECUOTA, @IMPORTECUOTA, GETDATE())"

                        cmd.CommandText = sql
                        cmd.Parameters.AddWithValue("@FECHAVCTO", strVencimiento)
                        cmd.Parameters.AddWithValue("@IMPORTECUOTA", strImporteCuota)
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()

                        ' Due dates start at the card row's vencimiento and move forward 30 days.
                        ' When the date is the 1st of a 31-day month they move 31 days instead,
                        ' and from the 1st of a shorter month one calendar month. For example,
                        ' 1 January becomes 1 February and 1 February becomes 1 March.
                        ' strVencimiento is a String, so every step is a round trip through
                        ' current-culture date text.
                        If CDate(strVencimiento).Day = 1 Then
                            If Date.DaysInMonth(CDate(strVencimiento).Year, CDate(strVencimiento).Month) = 31 Then
                                strVencimiento = CDate(strVencimiento).AddDays(31)
                            Else
                                strVencimiento = CDate(strVencimiento).AddMonths(1)
                            End If

                        Else
                            strVencimiento = CDate(strVencimiento).AddDays(30)
                        End If

                        ImporteNetoTarjeta = ImporteNetoTarjeta + CreditoimporteCuota

                    Next

                    ' The rounding gap is settled on one installment only. A surplus is subtracted
                    ' from the last installment, whose CODNUMEROCUOTA equals cuotas, and a
                    ' shortfall is added to installment 1. IMPORTECUOTA and SALDOCUOTA move
                    ' together, so the balance still equals the amount. With zero cuotas and a
                    ' nonzero amount, the shortfall update targets installment 1 of a sale that
                    ' has none and changes no row.
                    If Creditoimporte <> ImporteNetoTarjeta Then
                        If ImporteNetoTarjeta > Creditoimporte Then
                            strImporteCuota = ImporteNetoTarjeta - Creditoimporte
                            strImporteCuota = strImporteCuota.Replace(".", "")
                            strImporteCuota = strImporteCuota.Replace(",", ".")
                            sql = ""
                            ' The difference is written into the SQL text as a number literal. The
                            ' command has no parameters here, since the last installment insert
                            ' cleared them.
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA - " & strImporteCuota & ", SALDOCUOTA = SALDOCUOTA - " & strImporteCuota & " WHERE CODVENTA = " & MaximoVenta2 & " AND CODNUMEROCUOTA = " & nrocuotatarjeta & " "
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        Else
                            strImporteCuota = Creditoimporte - ImporteNetoTarjeta
                            strImporteCuota = strImporteCuota.Replace(".", "")
                            strImporteCuota = strImporteCuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA + " & strImporteCuota & ", SALDOCUOTA = SALDOCUOTA + " & strImporteCuota & " WHERE CODVENTA = " & MaximoVenta2 & " AND CODNUMEROCUOTA = 1 "
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If
                    End If
                Next
                ' Each credit note used as payment becomes a CAJANOTACREDITO row with ESTADO 0,
                ' tied to its payment form by Linea. Its amount, currency and rates come from the
                ' form row, and Find follows the same key rule as for cheques.
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    linea = dtNotaCredito.Rows(i)("Linea")
                    rowFormaCobro = dtFormaCobro.Rows.Find(linea)

                    strCotizacion1 = rowFormaCobro("Cotizacion1")
                    strCotizacion2 = rowFormaCobro("Cotizacion2")
                    strImporte = rowFormaCobro("ImporteFormaCobro")
                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, " & _
                        "ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                        "VALUES(" & linea & ", " & MaximoCAJIn & ", " & _
                        "@CODCOMPROBANTE, " & _
                        "@NUMNOTACREDITO, @IMPORTE, 0, @CODMONEDA, " & _
                        "@COTIZACION1, @COTIZACION2) "
                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@CODCOMPROBANTE", dtNotaCredito.Rows(i)("CODCOMPROBANTE"))
                    cmd.Parameters.AddWithValue("@NUMNOTACREDITO", dtNotaCredito.Rows(i)("NUMERO"))
                    cmd.Parameters.AddWithValue("@IMPORTE", strImporte)
                    cmd.Parameters.AddWithValue("@CODMONEDA", rowFormaCobro("CODMONEDA"))
                    cmd.Parameters.AddWithValue("@COTIZACION1", strCotizacion1)
                    cmd.Parameters.AddWithValue("@COTIZACION2", strCotizacion2)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()

                Next
            End If


            ' The audit movement receives cmd, which carries the open transaction, together with
            ' the composed number, the caller's TotalVenta and the number of detail lines. It runs
            ' before Commit, so an exception raised there rolls the whole sale back.
            auditoria.InsertarMovimiento("Ventas",
                                     sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                                     sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) + "  ",
                                     NUmeroComprobante_,
                                     sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa),
                                     cotizacion1,
                                     cotizacion2,
                                     fechaVenta,
                                     Now.ToShortDateString(),
                                     "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa),
                                     TotalVenta,
                                     detalles.Rows.Count,
                                     1, 0, 0, codUsuario, codEmpresa, cmd)


            ' Nothing written above is permanent until this Commit.
            tr.Commit()

            ' Returns the CODVENTA key, not the document number.
            Return MaximoVenta
        Catch ex As Exception
            ' Only a SqlException from Rollback is caught. In that case, if the transaction still
            ' has a connection, that error is shown instead of the original and 0 is returned;
            ' otherwise the original error is shown. Any other exception type from Rollback leaves
            ' the method once Finally has run.
            Try
                tr.Rollback("Comprobanteventas")
            Catch ex2 As SqlClient.SqlException
                If Not tr.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try
            ' The error text is reported only through a message box, and the caller receives 0.
            MsgBox("Error:" & vbCrLf & ex.Message)
            Return 0
        Finally
            ' Runs on every exit, including the Return statements above, so the connection from
            ' ser.Abrir is handed to ser.Cerrar each time.
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
