' Records sales in SQL Server and reads them back for the sales screens. Most writers open a
' connection through BD.ABD, begin a named ReadCommitted transaction, and send hand-built SQL
' through one SqlCommand tied to that transaction. They pass that same command to auditoria for
' the log entry, then commit, or show a message box and roll back. Amounts arrive as text with '.'
' for thousands and ',' for decimals and are rewritten to SQL literals before use, e.g. "1.234,56"
' becomes "1234.56". Fields such as sql, cnn, cmd, dr, da, ds, sqlc and the cached DataTables are
' overwritten by most calls, so one instance should run one call at a time.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class VentasDescuento

    ''' <summary>
    ''' sql and Me.sql name this same field. Each method rebuilds it from scratch, often assigning
    ''' "" first and then the real text, so nothing from an earlier call carries into the next
    ''' statement. strFecha holds the text form of b and is used for FECGRA literals in Modificar
    ''' and ModificaEstado.
    ''' </summary>
    Private sql, strFecha As String
    ''' <summary>
    ''' Shared command for eliminar, Anular, InsertarAuditoria, ActualizaPromedioComision and the
    ''' reader and DataTable loaders. insertar, insertarConDescuento, Modificar, GenerarGarantia,
    ''' ModificaEstado, ModificarComision and DevuelveMoneda declare a local cmd that hides it.
    ''' Settings such as Transaction and CommandTimeout stay on this object between calls unless a
    ''' method replaces it with a new command.
    ''' </summary>
    Private cmd As New SqlCommand
    ''' <summary>
    ''' Holds the reader opened last. Methods that return a reader give the caller this same object,
    ''' so a later call reassigns the field without touching the caller's reference.
    ''' </summary>
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    ''' <summary>
    ''' cnn receives the result of each ser.Abrir() call made without an argument. cnn2 belongs to
    ''' DsIva and DsDescuento together with ser2, so those two can run without replacing cnn.
    ''' </summary>
    Private cnn, cnn2 As SqlConnection
    ''' <summary>
    ''' Several methods recreate ser before opening. ser2 is kept only for DsIva and DsDescuento.
    ''' </summary>
    Private ser, ser2 As New BD.ABD
    Private max As New Funcion.Funcion
    ''' <summary>
    ''' Supplies Descripcion_Tabla for the names written to the audit log and
    ''' Validar_Tabla_Sin_Empresa for Anular.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private sentFuncion2 As New Funcion.Cadenas
    Private sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private codA As Long
    Private costo_promedio As Decimal
    Private ds As DataSet
    Private myTrans As SqlTransaction
    ''' <summary>
    ''' es-PY culture with user overrides allowed (the True argument). It is used to parse the
    ''' current time back into b.
    ''' </summary>
    Private formato As New CultureInfo("es-PY", True)
    ''' <summary>
    ''' Shared date that ModificaEstado moves forward one installment at a time; Anular's parameter
    ''' of the same name hides it inside that method.
    ''' </summary>
    Private fecha As Date
    ''' <summary>
    ''' Holds the current time after a round trip through text; Modificar and ModificaEstado copy it
    ''' into strFecha.
    ''' </summary>
    Private b As Date
    Public mIVA As DataTable

    ''' <summary>
    ''' Creates a sale and returns its new CODVENTA, or 0 when a SqlException rolls back or a line
    ''' lacks stock. Inside the transaction the order is: header plus number, one VENTASDETALLE row
    ''' per detalles row, a stock check and movement per row, FACTURACOBRAR installments, the budget
    ''' link, the audit row, then Commit. detalles needs Codproducto, codmoneda, cantidad, the price
    ''' and cost columns, poriva, pordesc, porcencomi, LINEAPEDIDO, CODIGO and DESCRIPCION;
    ''' detcobranza needs cuota, importe and vencimiento.
    ''' </summary>
    Public Function insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                        ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date,
                        ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                        ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, _
                        ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String,
                        ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, _
                        ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String,
                        ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, _
                        ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal NroTimbrado As String, ByVal stocknegativo As String,
                        ByVal NroRemision As String, ByVal _NroTimbrado As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String,
                        ByVal NOIMPUTA_VENTAS As String, ByVal IMPDESCUENT As String, Optional ByVal codPedido As String = "0", _
                        Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, _
                        Optional ByVal cuotas As String = "0") As Long
        'CORREGIDO HISTORIAL PARA LA TIMBRACION

        If codPedido = "0" Then
            ' The word NULL is spliced into the SQL unquoted, so the header stores CODPEDIDO as
            ' NULL instead of 0; any other text goes in as a literal.
            codPedido = "NULL"
        End If

        ' Local command that hides the cmd field; it is bound below to this method's connection
        ' and transaction.
        Dim cmd As New SqlCommand
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim codGenerado As Long
        Dim numeroGenerado As String
        costo_promedio = 0
        ' The string is compared with the number 0 through late-bound conversion, so "0" becomes
        ' the unquoted word NULL for CODCLIENTEPROFESIONAL. This runs before the Try, so a value
        ' that cannot convert to a number raises its error straight to the caller.
        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If
        b = Date.Parse(Now, formato)
        strFecha = b
        ' Named transaction; the Catch passes the same name to Rollback. Every statement from the
        ' header batch to the audit call goes through cmd with this transaction, so a SqlException
        ' at any step undoes all of them.
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        ' The commission average arrives in local format. Dropping '.' and turning ',' into '.'
        ' gives a SQL literal, e.g. "1.250,5" becomes "1250.5".
        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")
        Try
            sql = ""
            ' One batch takes MAX(CODVENTA)+1 as the new code and reads the terminal's next order
            ' number from DETPC. It then loops until the composed number is free in VENTAS,
            ' inserts the header, stores the order used back in DETPC, and selects the code and
            ' number. @CONDICION is a loop flag: 10 keeps probing and 20 ends the loop. The number
            ' is branch (CHAR(3)) + stamp (CHAR(3)) + order zero-padded to 7 digits, so '001',
            ' '002' and order 45 give '00100200000045'; if that number exists, order 46 is tried.
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf & _
                "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf & _
                "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf & _
                "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf & _
                "@NUMORDEN NUMERIC(18), " & vbCrLf & _
                "@NUMSUCURSAL AS CHAR(3), " & vbCrLf & _
                "@NROTIMBRADO AS CHAR(3) " & vbCrLf & _
                "SET @NUMSUCURSAL = @PARNUMSUCURSAL" & vbCrLf & _
                "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS) " & _
                "SET @CONDICION = 10 " & vbCrLf & _
                "SET @NROTIMBRADO = @PARNROTIMBRADO " & vbCrLf & _
                "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                " AND NROTIMBRADO = @PARTIMBRADO " & vbCrLf & _
                "AND D.IP = @PARIP " & vbCrLf & _
                "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbCrLf & _
                "WHILE @CONDICION = 10 " & vbCrLf & _
                "	BEGIN " & vbCrLf & _
                "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf & _
                "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf & _
                "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                "       AND CODCOMPROBANTE = " & codComprobante & " AND NROTIMBRADO = @PARTIMBRADO" & _
                "  " & vbCrLf & _
                "		IF @EXISTE = 0 " & vbCrLf & _
                "			BEGIN " & vbCrLf & _
                "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                "				SET @CONDICION = 20 " & vbCrLf & _
                "			END " & vbCrLf & _
                "		ELSE " & vbCrLf & _
                "			BEGIN " & vbCrLf & _
                "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                "			END " & vbCrLf & _
                "	END " & vbCrLf & _
                "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, " & vbCrLf & _
                "PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, NOTAREMISION, NROTIMBRADO, " & vbCrLf & _
                "                    IMPUTAIVA,	IMPUTAIRE,	IMPUTAIRP_RSP,	NOIMPUTA, DESCUENESP) " & vbCrLf & _
                " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", "
            ' NUMVENTA gets the composed number and NUMVENTATIMBRADO the bare order, e.g.
            ' '00100200000045' and 45. fechaVenta is turned into text by the current culture and
            ' quoted, so the server must be able to read that text as a date.
            sql = sql & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & _
                            ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & fechaVenta & "', "
            ' porcendescuento, tipoVenta and both cotizaciones are spliced with no quotes and no
            ' reformatting. Callers must pass them already in '.'-decimal form such as 6950.00;
            ' the totals on the next lines follow the same rule.
            sql = sql + porcendescuento & ", " & codvendedor & ", " & tipoVenta & ", " & cotizacion1 & ", "
            sql = sql + cotizacion2 & ", @PARMODALIDAD, " & total_exenta & ", " & total_gravada & ", " & total_iva & ", "
            sql = sql + total_descuento & ", " & estado & ", GETDATE(), " & tipoprecio & ", "
            ' direnvio goes in as a parameter. comisionprofesional and codClienteprofesional are
            ' spliced, the latter possibly as the word NULL set above; CODRUTA through CODCHOFER
            ' are numbers and need no formatting.
            sql = sql & "@PARDIRENVIO, " & comisionprofesional & ", " & codClienteprofesional & ", " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer & ", " & promedioComision & ", "
            ' entregado and cuotas default to 0 and "0" when omitted. The remision number and the
            ' stamp go in as parameters.
            sql = sql + codPedido & ", " & entregado & ", " & cuotas & ", @PARNOTAREMISION, @PARTIMBRADO ,"
            ' The DETPC lookup starts from ULTIMO + 1, or 1 when a matching row has a NULL ULTIMO,
            ' and is keyed by codCompro; the free-number probe and the header use codComprobante,
            ' so callers pass both. Writing @NUMORDEN back as ULTIMO records the order actually
            ' used after any retries, so the next sale from the same IP begins one above it.
            sql = sql + IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ", " & IMPDESCUENT & ") " & vbCrLf & _
                "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @PARIP AND CODEMPRESA = " & codEmpresa & " " & _
                "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codCompro
            ' The trailing SELECT is the only result set of the batch. Its CODIGO and NUMERO feed
            ' the detail rows and the audit entry.
            Me.sql = sql + " SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            ' Text values go in as parameters. If(x, "") replaces Nothing with an empty string, so
            ' AddWithValue never receives Nothing.
            cmd.Parameters.AddWithValue("@PARNUMSUCURSAL", If(numSucursalPertenece, ""))
            cmd.Parameters.AddWithValue("@PARNROTIMBRADO", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@PARTIMBRADO", If(_NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@PARIP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@PARMODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@PARDIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@PARNOTAREMISION", If(NroRemision, ""))
            ' Executes the whole batch; the header insert and the DETPC update are done before the
            ' reader returns the final SELECT row.
            dr = cmd.ExecuteReader
            ' The parameters are removed because cmd is reused for the detail statements, which do
            ' not contain these names.
            cmd.Parameters.Clear()

            ' When the batch returns a row, CODIGO and NUMERO are read and the reader is closed. A
            ' SqlConnection accepts one open reader at a time unless MARS is enabled, so the
            ' reader must be closed before the detail inserts.
            If dr.HasRows Then
                dr.Read()
                codGenerado = dr("CODIGO")
                numeroGenerado = dr("NUMERO")
                dr.Close()
            End If

            Dim cantidades As String
            Dim porDescuento As String
            Dim poriva As String
            Dim precioventaneto As String
            Dim precioventabruto As String
            Dim precioventalista As String
            Dim preciocosto As String
            Dim precioultimocosto As String
            Dim porcencomi As String
            Dim i As Integer
            ' Writes one VENTASDETALLE row per detalles row, in table order. The quantity, price,
            ' cost and percentage cells are each converted from local format the same way: remove
            ' '.', then turn ',' into '.'. So "12.500,75" becomes "12500.75", and "3" stays "3".
            For i = 0 To detalles.Rows.Count - 1
                cantidades = detalles.Rows(i).Item("cantidad")
                cantidades = cantidades.Replace(".", "")
                cantidades = cantidades.Replace(",", ".")
                precioventabruto = detalles.Rows(i).Item("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")
                precioventaneto = detalles.Rows(i).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")
                precioventalista = detalles.Rows(i).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")
                preciocosto = detalles.Rows(i).Item("costopromedio")
                preciocosto = preciocosto.Replace(".", "")
                preciocosto = preciocosto.Replace(",", ".")
                precioultimocosto = detalles.Rows(i).Item("ultimocosto")
                precioultimocosto = precioultimocosto.Replace(".", "")
                precioultimocosto = precioultimocosto.Replace(",", ".")
                poriva = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")
                porDescuento = detalles.Rows(i).Item("pordesc")
                porDescuento = porDescuento.Replace(".", "")
                porDescuento = porDescuento.Replace(",", ".")
                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                sql = ""
                ' poriva goes into IVA and pordesc into [DESC], which is bracketed because DESC is
                ' a reserved word in T-SQL. LINEANUMERO is written as the expression "i + 1", so
                ' the first row gets 1; LINEAPEDIDO is spliced exactly as the row holds it.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, " & _
                            "CANTIDADVENTA, PRECIOVENTABRUTO, " & _
                            "PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, " & _
                            "IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO) " & _
                            "VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & _
                            codGenerado & ", " & _
                            detalles.Rows(i).Item("codmoneda") & ", " & _
                            cantidades & ", " & _
                            precioventabruto & ", " & _
                            precioventaneto & ", " & _
                            precioventalista & ", " & preciocosto & ", " & precioultimocosto & ", " & _
                            poriva & ", " & porDescuento & ", " & porcencomi & ", " & i & " + 1, " & detalles.Rows(i).Item("LINEAPEDIDO") & " ) "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            'BUSCAMOS SI LA EXISTENCIA ES MAYOR AL STOCK
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                ' Second pass over the same rows: read the branch's stock row for the product,
                ' decide whether the sale may continue, then insert or update PRODUCTOSUCURSAL.
                ' ISNULL(CODPRODUCTO,0) only affects a row that exists; with no row for this
                ' branch and product, the reader returns nothing at all.
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA " & _
                       "FROM PRODUCTOSUCURSAL " & _
                       "WHERE CODSUCURSAL = " & codSucursal & _
                       " AND CODPRODUCTO = " & detalles.Rows(i).Item("CODPRODUCTO") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Dim existe As Integer = 0
                Dim existenciaa As Decimal = 0
                Try
                    ' With no stock row, Read returns False and reading dr("existe") throws. The
                    ' empty Catch swallows that, so existe and existenciaa stay 0 and the product
                    ' counts as absent with zero stock. The Finally closes the reader before the
                    ' next command runs.
                    dr.Read()
                    If dr("existe") = CInt("0") Then
                        existe = 0
                    Else
                        existe = 1
                        existenciaa = CDec(dr("EXISTENCIA"))
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                ' CDec reads the raw cell with the current culture, while the SQL below uses the
                ' reformatted text. This comparison therefore depends on the current culture being
                ' able to read the row's format.
                Dim cantsolic As Decimal = CDec(detalles.Rows(i).Item("cantidad"))
                ' The sale stops only when stocknegativo converts to 0. For example, stock 2 and
                ' quantity 5 stops with "0", while "1" lets the update below leave -3. A product
                ' with no stock row has existence 0, so any positive quantity stops it when
                ' negatives are disallowed. VB's And evaluates both sides, so stocknegativo must
                ' always convert to a number.
                If cantsolic > existenciaa And CDbl(stocknegativo) = 0 Then
                    codGenerado = 0
                    MsgBox("El producto: " + detalles.Rows(i).Item("CODIGO") + " " + detalles.Rows(i).Item("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    ' Exit Function returns 0 without calling Commit. By then the header, all
                    ' lines and the stock moves of earlier rows have already been sent on the
                    ' transaction; the Finally still calls ser.Cerrar.
                    Exit Function
                Else
                    cantidades = detalles.Rows(i).Item("cantidad")
                    cantidades = cantidades.Replace(".", "")
                    cantidades = cantidades.Replace(",", ".")

                    ' An absent product gets a new branch row whose CANTIDAD is the sold quantity
                    ' negated, e.g. 4 gives -4. STOCKINICIAL is 0 and ULTIMOINVENTARIO is the sale
                    ' date.
                    If existe = CInt("0") Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                                "STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                                "VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codSucursal & ", " & _
                                cantidades & " *-1, 0, '" & fechaVenta & "', GETDATE())"
                    Else
                        sql = ""
                        ' An existing row is reduced by the sold quantity inside the transaction,
                        ' e.g. stock 10 and quantity 4 leave 6.
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidades & _
                        " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next

            Dim cuota As String

            ' Installments are written only when estado is 0 and modalidad reads as 1. Val takes
            ' leading digits, so "1" gives 1 and an empty string gives 0.
            If estado = 0 And Val(modalidad) = 1 Then
                For i = 0 To detcobranza.Rows.Count - 1
                    cuota = detcobranza.Rows(i).Item("importe")
                    cuota = cuota.Replace(".", "")
                    cuota = cuota.Replace(",", ".")

                    sql = ""
                    ' IMPORTECUOTA and SALDOCUOTA both receive the installment's amount. The
                    ' installment number comes from column cuota, and the due date comes from
                    ' vencimiento, quoted as text.
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, " & _
                            "CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, " & _
                            "SALDOCUOTA, FECGRA) " & _
                            "VALUES (" & codGenerado & ", " & detcobranza.Rows(i).Item("cuota") & ", " & _
                            codUsuario & ", " & codEmpresa & ", '" & detcobranza.Rows(i).Item("vencimiento") & "', " & _
                            cuota & ", " & cuota & ", GETDATE())"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If
            ' A positive codpresupuesto writes the new sale code onto that budget row.
            If codpresupuesto > 0 Then
                sql = ""
                ' Me.sql is the same field as sql, so this assignment replaces the empty string
                ' set just before.
                Me.sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codGenerado & _
                    " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' Descripcion_Tabla turns codes into branch, comprobante, currency and client names
            ' for the log. cuota is the last installment amount written, or Nothing when no
            ' installment was written. The final cmd argument carries this method's transaction.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                                         sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", _
                                         numeroGenerado, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
                                         cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString(), _
                                         "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), cuota, _
                                         detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commit comes after the audit call, so a SqlException raised there also rolls the
            ' sale back.
            myTrans.Commit()
            Return codGenerado
        Catch ex As SqlException
            MsgBox("Error" & vbCrLf & ex.Message)
            Try
                ' Rolls back by the transaction's name. Whether the rollback succeeds or throws,
                ' the method returns 0.
                myTrans.Rollback("Comprobanteventas")
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & Ex2.Message)
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Runs on every exit, including the stock stop and exceptions that are not caught
            ' above.
            ser.Cerrar(cnn)

        End Try
    End Function

    'Modificado 2013-06-17 19:50
    Public Function insertarConDescuento(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, _
                        ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, _
                        ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                        ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, _
                        ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, _
                        ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, _
                        ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, _
                        ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, _
                        ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal NroTimbrado As String, ByVal stocknegativo As String, _
                        ByVal NroRemision As String, ByVal _NroTimbrado As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, _
                        ByVal NOIMPUTA_VENTAS As String, ByVal IMPDESCUENT As String, Optional ByVal codPedido As String = "0", _
                        Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, _
                        Optional ByVal cuotas As String = "0") As Long
        'CORREGIDO HISTORIAL PARA LA TIMBRACION

        If codPedido = "0" Then
            codPedido = "NULL"
        End If

        ' Follows insertar step for step, with one data difference: each line also stores
        ' PRECIONETODESCUENTO from the row's precionetodescuento column, so detalles must carry
        ' that column too. It returns the new CODVENTA, or 0 after a SqlException or a stock stop.
        ' This local cmd hides the field.
        Dim cmd As New SqlCommand
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim codGenerado As Long
        Dim numeroGenerado As String
        costo_promedio = 0
        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If
        b = Date.Parse(Now, formato)
        strFecha = b
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")
        Try
            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf & _
                "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf & _
                "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf & _
                "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf & _
                "@NUMORDEN NUMERIC(18), " & vbCrLf & _
                "@NUMSUCURSAL AS CHAR(3), " & vbCrLf & _
                "@NROTIMBRADO AS CHAR(3) " & vbCrLf & _
                "SET @NUMSUCURSAL = @PARNUMSUCURSAL" & vbCrLf & _
                "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS) " & _
                "SET @CONDICION = 10 " & vbCrLf & _
                "SET @NROTIMBRADO = @PARNROTIMBRADO " & vbCrLf & _
                "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                " AND NROTIMBRADO = @PARTIMBRADO " & vbCrLf & _
                "AND D.IP = @PARIP " & vbCrLf & _
                "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbCrLf & _
                "WHILE @CONDICION = 10 " & vbCrLf & _
                "	BEGIN " & vbCrLf & _
                "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf & _
                "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf & _
                "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                "       AND CODCOMPROBANTE = " & codComprobante & " AND NROTIMBRADO = @PARTIMBRADO" & _
                "" & vbCrLf & _
                "		IF @EXISTE = 0 " & vbCrLf & _
                "			BEGIN " & vbCrLf & _
                "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                "				SET @CONDICION = 20 " & vbCrLf & _
                "			END " & vbCrLf & _
                "		ELSE " & vbCrLf & _
                "			BEGIN " & vbCrLf & _
                "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                "			END " & vbCrLf & _
                "	END " & vbCrLf & _
                "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, " & vbCrLf & _
                "PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, NOTAREMISION, NROTIMBRADO, " & vbCrLf & _
                "                    IMPUTAIVA,	IMPUTAIRE,	IMPUTAIRP_RSP,	NOIMPUTA, DESCUENESP) " & vbCrLf & _
                " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", "
            sql = sql & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & _
                            ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & fechaVenta & "', "
            sql = sql + porcendescuento & ", " & codvendedor & ", " & tipoVenta & ", " & cotizacion1 & ", "
            sql = sql + cotizacion2 & ", @PARMODALIDAD, " & total_exenta & ", " & total_gravada & ", " & total_iva & ", "
            sql = sql + total_descuento & ", " & estado & ", GETDATE(), " & tipoprecio & ", "
            sql = sql & "@PARDIRENVIO, " & comisionprofesional & ", " & codClienteprofesional & ", " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer & ", " & promedioComision & ", "
            sql = sql + codPedido & ", " & entregado & ", " & cuotas & ", @PARNOTAREMISION, @PARTIMBRADO ,"
            sql = sql + IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ", " & IMPDESCUENT & ") " & vbCrLf & _
                "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @PARIP AND CODEMPRESA = " & codEmpresa & " " & _
                "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codCompro

            ' Same batch as insertar: MAX+1 code, DETPC order, free-number loop, header insert,
            ' ULTIMO write-back and the final SELECT of CODIGO and NUMERO.
            Me.sql = sql + " SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PARNUMSUCURSAL", If(numSucursalPertenece, ""))
            cmd.Parameters.AddWithValue("@PARNROTIMBRADO", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@PARTIMBRADO", If(_NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@PARIP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@PARMODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@PARDIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@PARNOTAREMISION", If(NroRemision, ""))
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()

            If dr.HasRows Then
                dr.Read()
                codGenerado = dr("CODIGO")
                numeroGenerado = dr("NUMERO")
                dr.Close()
            End If

            Dim cantidades As String
            Dim porDescuento As String
            Dim poriva As String
            Dim preciototalneto As String
            Dim precioventaneto As String
            Dim precioventabruto As String
            Dim precioventalista As String
            Dim preciocosto As String
            Dim precioultimocosto As String
            Dim porcencomi As String
            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1
                cantidades = detalles.Rows(i).Item("cantidad")
                cantidades = cantidades.Replace(".", "")
                cantidades = cantidades.Replace(",", ".")
                precioventabruto = detalles.Rows(i).Item("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")
                ' precionetodescuento is converted like the other amount cells; it is the one
                ' value this method writes that insertar does not.
                preciototalneto = detalles.Rows(i).Item("precionetodescuento")
                preciototalneto = preciototalneto.Replace(".", "")
                preciototalneto = preciototalneto.Replace(",", ".")
                precioventaneto = detalles.Rows(i).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")
                precioventalista = detalles.Rows(i).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")
                preciocosto = detalles.Rows(i).Item("costopromedio")
                preciocosto = preciocosto.Replace(".", "")
                preciocosto = preciocosto.Replace(",", ".")
                precioultimocosto = detalles.Rows(i).Item("ultimocosto")
                precioultimocosto = precioultimocosto.Replace(".", "")
                precioultimocosto = precioultimocosto.Replace(",", ".")
                poriva = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")
                porDescuento = detalles.Rows(i).Item("pordesc")
                porDescuento = porDescuento.Replace(".", "")
                porDescuento = porDescuento.Replace(",", ".")
                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                sql = ""
                ' Same column list as insertar, plus PRECIONETODESCUENTO as the last value.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, " & _
                            "CANTIDADVENTA, PRECIOVENTABRUTO, " & _
                            "PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, " & _
                            "IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO, PRECIONETODESCUENTO) " & _
                            "VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & _
                            codGenerado & ", " & _
                            detalles.Rows(i).Item("codmoneda") & ", " & _
                            cantidades & ", " & _
                            precioventabruto & ", " & _
                            precioventaneto & ", " & _
                            precioventalista & ", " & preciocosto & ", " & precioultimocosto & ", " & _
                            poriva & ", " & porDescuento & ", " & porcencomi & ", " & i & " + 1, " & detalles.Rows(i).Item("LINEAPEDIDO") & ", " & _
                           preciototalneto & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            'BUSCAMOS SI LA EXISTENCIA ES MAYOR AL STOCK
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA " & _
                       "FROM PRODUCTOSUCURSAL " & _
                       "WHERE CODSUCURSAL = " & codSucursal & _
                       " AND CODPRODUCTO = " & detalles.Rows(i).Item("CODPRODUCTO") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Dim existe As Integer = 0
                Dim existenciaa As Decimal = 0
                Try
                    dr.Read()
                    If dr("existe") = CInt("0") Then
                        existe = 0
                    Else
                        existe = 1
                        existenciaa = CDec(dr("EXISTENCIA"))
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                Dim cantsolic As Decimal = CDec(detalles.Rows(i).Item("cantidad"))
                ' Same stop rule as insertar. When stocknegativo converts to 0, a quantity above
                ' the branch stock ends the method with 0 and no Commit.
                If cantsolic > existenciaa And CDbl(stocknegativo) = 0 Then
                    codGenerado = 0
                    MsgBox("El producto: " + detalles.Rows(i).Item("CODIGO") + " " + detalles.Rows(i).Item("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Function
                Else
                    cantidades = detalles.Rows(i).Item("cantidad")
                    cantidades = cantidades.Replace(".", "")
                    cantidades = cantidades.Replace(",", ".")

                    If existe = CInt("0") Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                                "STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                                "VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codSucursal & ", " & _
                                cantidades & " *-1, 0, '" & fechaVenta & "', GETDATE())"
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidades & _
                        " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next

            Dim cuota As String

            If estado = 0 And Val(modalidad) = 1 Then
                For i = 0 To detcobranza.Rows.Count - 1
                    cuota = detcobranza.Rows(i).Item("importe")
                    cuota = cuota.Replace(".", "")
                    cuota = cuota.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, " & _
                            "CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, " & _
                            "SALDOCUOTA, FECGRA) " & _
                            "VALUES (" & codGenerado & ", " & detcobranza.Rows(i).Item("cuota") & ", " & _
                            codUsuario & ", " & codEmpresa & ", '" & detcobranza.Rows(i).Item("vencimiento") & "', " & _
                            cuota & ", " & cuota & ", GETDATE())"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If
            If codpresupuesto > 0 Then
                sql = ""
                Me.sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codGenerado & _
                    " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                                         sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", _
                                         numeroGenerado, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
                                         cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString(), _
                                         "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), cuota, _
                                         detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return codGenerado
        Catch ex As SqlException
            MsgBox("Error" & vbCrLf & ex.Message)
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & Ex2.Message)
                    Return 0
                End If
            End Try
            ' The error text is shown a second time after the rollback attempt. When the rollback
            ' itself fails while the connection is still set, the method returns before reaching
            ' this line.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ser.Cerrar(cnn)

        End Try
    End Function


    ''' <summary>
    ''' Deletes a sale outright and returns True on commit, False after any exception. When anulado
    ''' is 0, the lines' quantities are added back to branch stock and, if detcobranza has rows, the
    ''' sale's receivables are deleted; with any other anulado both steps are skipped. Then the
    ''' budget link rows, the lines and the header are deleted, and the deletion is logged. detalles
    ''' needs cantidad and Codproducto.
    ''' </summary>
    Public Function eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, _
                        ByVal detalles As DataTable, ByVal detcobranza As DataTable, _
                        ByVal Usucodigo As Long, ByVal codempresa As Long, _
                        ByVal numero As String, ByVal codcomprobante As Long, ByVal codmoneda As Long, ByVal codcliente As Long, _
                        ByVal importes As String, ByVal cotizacion1 As String, _
                       ByVal cotizacion2 As String, ByVal anulado As Long, ByVal fechaventa As String) As Boolean

        'Se agregaron parametros para el historial

        importes = importes.Replace(".", "")
        ' importes is used only in the audit entry; "1.500,00" becomes "1500.00".
        importes = importes.Replace(",", ".")


        ser = New BD.ABD
        cnn = New SqlConnection
        ' Replaces the shared cmd field with a new command for this call.
        cmd = New SqlCommand
        cnn = ser.Abrir()

        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim i As Integer
        Dim cantidad As String


        Try
            If anulado = 0 Then

                'se devuelven las cantidades al stock del producto
                For i = 0 To detalles.Rows.Count - 1
                    cantidad = detalles.Rows(i).Item("cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    sql = ""
                    ' Adds the line's quantity back, e.g. stock -2 and quantity 5 give 3. A
                    ' product with no stock row in this branch is left as it is, because the
                    ' UPDATE matches nothing.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & _
                        cantidad & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND " & _
                        "CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
                ' Only the row count of detcobranza is used. The DELETE removes every
                ' FACTURACOBRAR row of the sale.
                If detcobranza.Rows.Count > 0 Then
                    sql = ""
                    sql = "DELETE FROM FACTURACOBRAR " & _
                        "WHERE CODVENTA = " & cod_venta & ""
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            End If

            sql = ""
            ' Rows that refer to the sale by CODVENTA are removed first, and the VENTAS header
            ' goes last.
            sql = "DELETE FROM VENTASPRESUPUESTO " & _
                "WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM ventasdetalle " & _
                "WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM ventas " & _
                "WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            ' The flags after the row count are 0, 0, 1, where insertar passes 1, 0, 0.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", _
                                        codigo_sucursal, codempresa), _
                                        sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", _
                                        codcomprobante, codempresa) & "  ", _
                                        numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", _
                                        "CODMONEDA", codmoneda, codempresa), _
                                        cotizacion1, cotizacion2, fechaventa, Now.ToShortDateString(), _
                                        "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", _
                                        "CODCLIENTE", codcliente, codempresa), _
                                        importes, detalles.Rows.Count, 0, 0, 1, Usucodigo, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Any exception is shown, the transaction is rolled back by name, and then deletes for
            ' this CODVENTA are sent to VENTASDETALLE_ELI and VENTAS_ELI through the same command.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("Comprobanteventas")
                sql = ""
                sql = "DELETE FROM VENTASDETALLE_ELI WHERE CODVENTA = " & cod_venta & " " & vbCrLf
                sql = sql & "DELETE FROM VENTAS_ELI WHERE CODVENTA = " & cod_venta & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try


    End Function

    ''' <summary>
    ''' Voids a sale without deleting its header or lines, in one transaction. It removes the cash
    ''' receipt rows linked to the sale, returns the lines' quantities to stock, deletes its
    ''' receivables and budget link rows, sets ESTADO to 1 and logs the change. Returns True on
    ''' commit, False after any exception. It works on the shared sqlc connection and the cmd field,
    ''' which keep this call's settings afterwards.
    ''' </summary>
    Public Function Anular(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, _
                      ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codcomprobante As Long, ByVal codempresa As Long, _
                           ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, _
                           ByVal cotizacion2 As String, ByVal fecha As String, ByVal codCliente As Long, _
                           ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long) As Boolean


        ' ser.Abrir(sqlc) must leave sqlc open, since BeginTransaction requires an open
        ' connection.
        ser.Abrir(sqlc)
        Dim myTrans As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularVentas")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim i As Integer
        Dim cantidad As String

        Try

            Dim codingreso As Long
            ' codingreso comes from sentFuncion.Validar_Tabla_Sin_Empresa over
            ' CAJAFACTURASCOBRADAS by CODVENTA. Every cash-side delete below is keyed by it.
            codingreso = sentFuncion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)

            'Eliminar Cheques
            sql = ""
            ' CAJACHEQUESRECIBIDOS, CAJANOTACREDITO, CAJATARJETAS and CAJAFORMACOBRO are cleared
            ' first. Then CAJAFACTURASCOBRADAS goes, and last the CAJAINGRESOS row they all share
            ' CODINGRESO with.
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS " & _
                "WHERE CODINGRESO = " & codingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Eliminar notas de credito
            sql = ""
            sql = "DELETE FROM CAJANOTACREDITO " & _
                "WHERE CODINGRESO = " & codingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Eliminar tarjetas
            sql = ""
            sql = "DELETE FROM CAJATARJETAS " & _
                "WHERE CODINGRESO = " & codingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Eliminar formas de cobro
            sql = ""
            sql = "DELETE FROM CAJAFORMACOBRO " & _
                "WHERE CODINGRESO = " & codingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            sql = "DELETE FROM CAJAFACTURASCOBRADAS " & _
                  "WHERE CODINGRESO = " & codingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAINGRESOS " & _
                 "WHERE CODINGRESO = " & codingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            'se devuelven las cantidades al stock del producto

            For i = 0 To detalles.Rows.Count - 1
                ' All stock returns are sent as one batch, one UPDATE per line joined by line
                ' breaks. Two lines with quantities "3" and "1,5" produce "... CANTIDAD + 3 WHERE
                ' ..." and "... CANTIDAD + 1.5 WHERE ...".
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & _
                    cantidad & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND " & _
                "CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " & vbCrLf
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' As in eliminar, only the row count of detcobranza decides whether the receivables
            ' are deleted.
            If detcobranza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR " & _
                    "WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            sql = "DELETE FROM VENTASPRESUPUESTO " & _
                "WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Voiding is this update: ESTADO becomes 1, and the VENTAS and VENTASDETALLE rows stay
            ' in place.
            sql = "UPDATE VENTAS SET ESTADO = 1 " & _
                "WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The log entry appends " ANULACIÓN DE FACTURAS. " to the comprobante name and takes
            ' the client text from clientes instead of a lookup.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", _
                                        codigo_sucursal, codempresa), _
                                        sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", _
                                        codcomprobante, codempresa) & " ANULACIÓN DE FACTURAS. ", _
                                        numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", _
                                        "CODMONEDA", codmoneda, codempresa), _
                                        cotizacion1, cotizacion2, fecha, Now.ToShortDateString(), _
                                        "ANULACIÓN DE FACTURAS DEL CLIENTE : " & clientes, _
                                        importes, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Every exception type lands here, unlike insertar, which catches only SqlException.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("AnularVentas")
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Closes sqlc through ser on every exit.
            ser.Cerrar(sqlc)
        End Try


    End Function


    ''' <summary>
    ''' Rewrites an existing sale in place and returns True on commit, or False after any exception
    ''' with no message. Stored line quantities go back to stock, the lines are deleted and the
    ''' header is updated. The new lines are then inserted, their quantities taken from stock when
    ''' estado is 0, and FACTURACOBRAR is rebuilt. Unlike insertar, there is no stock sufficiency
    ''' check, no renumbering through DETPC and no LINEAPEDIDO.
    ''' </summary>
    Public Function Modificar(ByVal cod_venta As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                            ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, _
                            ByVal numVenta As String, _
                            ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                            ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, _
                            ByVal total_descuento As String, ByVal porcendescuento As String, _
                            ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, _
                            ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, _
                            ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, _
                            ByVal numSucursal As Integer, ByVal promedioComision As String, ByVal numSucursalPertenece As String, Optional ByVal codpresupuesto As Long = 0) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()
        ' Local command created from cnn; it hides the cmd field.
        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        ' Now is turned into text with the current culture and parsed with es-PY. strFecha, the
        ' text of b, becomes the FECGRA literal for the header, new stock rows and installments.
        b = Date.Parse(Now, formato)
        strFecha = b

        Try
            'devolvemos al stock el detalle anterior
            sql = ""
            ' The stored lines are read first so their quantities can be returned to stock before
            ' the lines are deleted.
            sql = "select * from ventasdetalle where codventa = " & cod_venta & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' The reader's rows are copied into dtAnterior because the connection allows one open
            ' reader, and the stock updates below need that connection.
            Dim dtAnterior As New DataTable("detanterior")
            Dim dcLin, dcCod, dcCan As DataColumn
            Dim drfila As DataRow
            Dim contador As Integer
            dcLin = New DataColumn("Lin", GetType(Long))
            dcCod = New DataColumn("CodProducto", GetType(Long))
            dcCan = New DataColumn("Cantidad", GetType(String))

            ' Columns are read by name, so the order they are added in does not matter.
            ' "Codproducto" finds "CodProducto" because DataTable column lookup ignores case when
            ' the name is unique.
            dtAnterior.Columns.Add(dcLin)
            dtAnterior.Columns.Add(dcCan)
            dtAnterior.Columns.Add(dcCod)
            ' Each row is added with its Lin number first, then filled through its index, contador
            ' - 1.
            Do While dr.Read
                contador = dtAnterior.Rows.Count + 1
                drfila = dtAnterior.NewRow
                drfila("Lin") = contador
                dtAnterior.Rows.Add(drfila)
                dtAnterior.Rows(contador - 1).Item("Codproducto") = dr("Codproducto")
                dtAnterior.Rows(contador - 1).Item("Cantidad") = dr("Cantidadventa")
            Loop
            dr.Close()
            Dim i As Integer
            For i = 0 To dtAnterior.Rows.Count - 1
                sql = ""
                ' The quantity is quoted, so the server converts the text to CANTIDAD's type; it
                ' passes through Funcion.Cadenas.Reemplazar with "," and "." before quoting. These
                ' add-backs run whatever estado is.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + '" & _
                        Funcion.Cadenas.Reemplazar(dtAnterior.Rows(i).Item("Cantidad"), ",", ".") & "' WHERE CODSUCURSAL = " & codSucursal & " AND " & _
                        "CODPRODUCTO = " & dtAnterior.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            ' The old lines are deleted only after their quantities have been returned.
            sql = "DELETE FROM ventasdetalle WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            promedioComision = promedioComision.Replace(".", "")
            promedioComision = promedioComision.Replace(",", ".")

            sql = ""
            ' Only the listed columns change; for example, CODVENDEDOR, TIPOPRECIO, DIRENVIO and
            ' CODLISTA keep their stored values. NUMVENTA, TIPOVENTA, the cotizaciones and
            ' modalidad go in as parameters. The totals and porcendescuento are spliced and must
            ' already be numeric literals.
            Me.sql = "UPDATE VENTAS SET " & _
                        "CODMONEDA = " & codMoneda & ", CODUSUARIO = " & codUsuario & ", " & _
                        "CODSUCURSAL = " & codSucursal & ", CODCLIENTE = " & codCliente & ", " & _
                        "CODCOMPROBANTE = " & codComprobante & ", NUMVENTA = @PARNUMVENTA, " & _
                        "PORCENTAJEDESCUENTO = " & porcendescuento & ", FECHAVENTA = '" & fechaVenta & "', " & _
                        "TIPOVENTA = @PARTIPOVENTA, COTIZACION1 = @PARCOTIZACION1, " & _
                        "COTIZACION2 = @PARCOTIZACION2, MODALIDADPAGO = @PARMODALIDAD, " & _
                        "ESTADO = " & estado & ", " & _
                        "TOTALEXENTA = " & total_exenta & ", TOTALGRAVADA = " & total_gravada & ", " & _
                        "TOTALIVA = " & total_iva & ", CODRUTA = " & codruta & ", " & _
                        "TOTALDESCUENTO = " & total_descuento & ", FECGRA = '" & strFecha & "', PROMEDIOCOMISION = " & promedioComision & " " & _
                        "WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PARNUMVENTA", If(numVenta, ""))
            cmd.Parameters.AddWithValue("@PARTIPOVENTA", If(tipoVenta, ""))
            ' The cotizaciones pass through Funcion.Cadenas.Reemplazar with "," and "." and go in
            ' as text parameters for the server to convert.
            cmd.Parameters.AddWithValue("@PARCOTIZACION1", Funcion.Cadenas.Reemplazar(cotizacion1, ",", "."))
            cmd.Parameters.AddWithValue("@PARCOTIZACION2", Funcion.Cadenas.Reemplazar(cotizacion2, ",", "."))
            cmd.Parameters.AddWithValue("@PARMODALIDAD", If(modalidad, ""))
            cmd.ExecuteNonQuery()
            ' The parameters are cleared so that the line inserts reusing cmd do not carry them.
            cmd.Parameters.Clear()

            Dim cantidades As String
            Dim porDescuento As String
            Dim poriva As String
            Dim precioventaneto As String
            Dim precioventabruto As String
            Dim precioventalista As String
            Dim preciocosto As String
            Dim precioultimocosto As String
            Dim porcencomi As String
            For i = 0 To detalles.Rows.Count - 1
                cantidades = detalles.Rows(i).Item("cantidad")
                cantidades = cantidades.Replace(".", "")
                cantidades = cantidades.Replace(",", ".")
                precioventabruto = detalles.Rows(i).Item("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")
                precioventaneto = detalles.Rows(i).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")
                precioventalista = detalles.Rows(i).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")
                preciocosto = detalles.Rows(i).Item("costopromedio")
                preciocosto = preciocosto.Replace(".", "")
                preciocosto = preciocosto.Replace(",", ".")
                precioultimocosto = detalles.Rows(i).Item("ultimocosto")
                precioultimocosto = precioultimocosto.Replace(".", "")
                precioultimocosto = precioultimocosto.Replace(",", ".")
                poriva = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")
                porDescuento = detalles.Rows(i).Item("pordesc")
                porDescuento = porDescuento.Replace(".", "")
                porDescuento = porDescuento.Replace(",", ".")
                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                sql = ""

                ' Lines are re-inserted under the same cod_venta and numbered from 1 by the
                ' expression "i + 1"; no LINEAPEDIDO column is written.
                Me.sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, " & _
                            "CANTIDADVENTA, PRECIOVENTABRUTO, " & _
                            "PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, " & _
                            "IVA, [DESC], PORCENCOMI, LINEANUMERO) " & _
                            "VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & _
                            cod_venta & ", " & _
                            detalles.Rows(i).Item("codmoneda") & ", " & _
                            cantidades & ", " & _
                            precioventabruto & ", " & _
                            precioventaneto & ", " & _
                            precioventalista & ", " & preciocosto & ", " & precioultimocosto & ", " & _
                            poriva & ", " & porDescuento & ", " & porcencomi & ", " & i & " + 1) "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' Stock was returned above for every stored line regardless of estado, but here it is
            ' taken again only when estado is 0. A sale saved with any other estado therefore ends
            ' with its quantities back in stock.
            If estado = CDbl("0") Then
                For i = 0 To detalles.Rows.Count - 1
                    sql = ""
                    sql = "select isnull(codproducto,0) as existe from productosucursal " & _
                           "where codsucursal = " & codSucursal & " " & _
                           "and codproducto = " & detalles.Rows(i).Item("Codproducto") & ""
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Dim detexiste As Integer = 0
                    Try
                        ' As in insertar, a missing stock row makes dr("existe") throw, and the
                        ' empty Catch leaves detexiste at 0, so a new negative row is inserted
                        ' below.
                        dr.Read()
                        If dr("existe") = CInt("0") Then
                            detexiste = 0
                        Else
                            detexiste = 1
                        End If
                    Catch
                    Finally
                        dr.Close()
                    End Try

                    'Actualizamos el stock
                    If detexiste = CInt("0") Then
                        sql = ""
                        ' New stock row with the negated quantity, the sale date as
                        ' ULTIMOINVENTARIO and strFecha as FECGRA.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                           "STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                           "VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codSucursal & ", '" & _
                           CStr(detalles.Rows(i).Item("Cantidad")).Replace(".", "").Replace(",", ".") & "' *-1, 0, '" & fechaVenta & "', '" & strFecha & "')"
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - '" & CStr(detalles.Rows(i).Item("Cantidad")).Replace(".", "").Replace(",", ".") & _
                        "' WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If
            sql = ""
            ' Existing receivables are removed whatever estado is, and they are recreated only
            ' below.
            sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim cuota As String
            ' Installments are recreated for estado 0 regardless of modalidad, which insertar also
            ' checks.
            If estado = CDbl("0") Then
                For i = 0 To detcobranza.Rows.Count - 1
                    cuota = detcobranza.Rows(i).Item("importe")
                    cuota = cuota.Replace(".", "")
                    cuota = cuota.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, " & _
                    "CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, " & _
                    "SALDOCUOTA, FECGRA) " & _
                    "VALUES (" & cod_venta & ", " & detcobranza.Rows(i).Item("cuota") & ", " & _
                    codUsuario & ", " & codEmpresa & ", '" & detcobranza.Rows(i).Item("vencimiento") & "', " & _
                    cuota & ", " & cuota & ", '" & strFecha & "')"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The rollback is attempted without any message; both outcomes return False.
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    'Generar garantías
    Public Function GenerarGarantia(ByVal cod_venta As Long, ByVal codClienteFinal As String, ByVal codClienteMayorista As String, ByVal codigo_empresa As Long, _
                                    ByVal codUsuario As Long, ByVal dtVentaGarantia As DataTable) As Boolean

        ' Marks a sale as delivered and replaces its warranty rows with those in dtVentaGarantia,
        ' then logs, all in one transaction. Returns True on commit, False after any exception.
        ' Rows need CODPRODUCTO, SERIE, GARANTIA, TIPOGARANTIA, FECINIGARANTIA and FECFINGARANTIA.
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim fecI, fecF As String

        ' "0" for either client becomes the unquoted word NULL, so that column is stored as NULL.
        If codClienteFinal = "0" Then
            codClienteFinal = "NULL"
        End If
        If codClienteMayorista = "0" Then
            codClienteMayorista = "NULL"
        End If

        Try
            sql = ""
            ' ENTREGADO is set to 1 and FECGRA to the server time.
            sql = "UPDATE VENTAS SET ENTREGADO = 1, FECGRA = GETDATE() WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' All previous warranty rows of the sale are deleted first, so calling this again
            ' replaces the rows instead of adding to them.
            sql = "DELETE FROM VENTASGARANTIA WHERE CODVENTA = " & cod_venta
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim i As Integer
            For i = 0 To dtVentaGarantia.Rows.Count - 1
                ' DBNull.Value.ToString() returns an empty string, so a missing date becomes ""
                ' here and DBNull.Value in the parameter below.
                fecI = dtVentaGarantia.Rows(i).Item("FECINIGARANTIA").ToString()
                fecF = dtVentaGarantia.Rows(i).Item("FECFINGARANTIA").ToString()
                sql = ""
                ' Each row computes its own key as MAX(CODVTAGARANTIA)+1 inside the transaction,
                ' so it sees the rows inserted before it; with a maximum of 10, three rows get 11,
                ' 12 and 13. GARANTIA is spliced as a literal, while the text values and dates go
                ' in as parameters.
                sql = "DECLARE @CODVTAGARANTIA NUMERIC(18) " & vbCrLf & _
                      "SET @CODVTAGARANTIA = (SELECT ISNULL(MAX(CODVTAGARANTIA), 0) + 1 FROM VENTASGARANTIA)" & vbCrLf & _
                      "INSERT INTO VENTASGARANTIA(CODVTAGARANTIA, CODVENTA, CODPRODUCTO, CODEMPRESA, " & vbCrLf & _
                      "SERIE, GARANTIA, TIPOGARANTIA, FECINIGARANTIA, FECFINGARANTIA, CODUSUARIO, " & vbCrLf & _
                      "FECGRA, CODCLIENTEMAYORISTA, CODCLIENTEFINAL)" & vbCrLf & _
                      "VALUES(@CODVTAGARANTIA, " & cod_venta & ", " & vbCrLf & _
                      dtVentaGarantia.Rows(i).Item("CODPRODUCTO") & ", " & codigo_empresa & ", " & vbCrLf & _
                      "@SERIE, " & dtVentaGarantia.Rows(i).Item("GARANTIA") & ", " & vbCrLf & _
                      "@TIPOGARANTIA, " & vbCrLf & _
                      "@FECINIGARANTIA, " & vbCrLf & _
                      "@FECFINGARANTIA, " & vbCrLf & _
                      codUsuario & ", GETDATE(), " & codClienteMayorista & ", " & codClienteFinal & ")"
                cmd.CommandText = sql
                ' Parameters are cleared before and after each row, so names from the previous row
                ' are never repeated on the command.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@SERIE", dtVentaGarantia.Rows(i).Item("SERIE").ToString())
                cmd.Parameters.AddWithValue("@TIPOGARANTIA", dtVentaGarantia.Rows(i).Item("TIPOGARANTIA").ToString())
                cmd.Parameters.AddWithValue("@FECINIGARANTIA", If(fecI = "", CObj(DBNull.Value), CObj(fecI)))
                cmd.Parameters.AddWithValue("@FECFINGARANTIA", If(fecF = "", CObj(DBNull.Value), CObj(fecF)))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            '---AUDITORIA---
            auditoria.InsertarTabla("Ventas Garantía", cod_venta, "Generación de Garantía.", 1, 0, 0, codUsuario, codigo_empresa, cmd)
            '---FIN AUDITORIA---
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' The message is shown after the rollback attempt, unless the rollback itself failed
            ' while the connection was still set.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Lists the codventa of the company's sales whose ESTADO is not 5, as one table in a new
    ''' DataSet; the connection is closed through ser before returning.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer, Optional ByVal con_presupuesto As String = "N") As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        sql = "select codventa from ventas V " & _
                "where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5 "

        da = New SqlDataAdapter(Me.sql, cnn)
        ds = New DataSet

        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Same as DsRecorrerCodigo, but it also excludes ESTADO 1 and keeps only rows whose ENTREGADO
    ''' equals entregado.
    ''' </summary>
    Public Function DsRecorrerCodigoEntregado(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer,
                                    ByVal entregado As Short, Optional ByVal con_presupuesto As String = "N") As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        sql = "select codventa from ventas V " & _
                "where V.codempresa = " & codigo_empresa & " and V.ESTADO NOT IN(1,5) AND V.ENTREGADO = " & entregado


        da = New SqlDataAdapter(Me.sql, cnn)
        ds = New DataSet

        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Same list, limited to one branch. codSucPertenece goes in as a text parameter compared with
    ''' codsucursal, and Nothing becomes an empty string.
    ''' </summary>
    Public Function DsRecorrerCodigoSursalPertenece(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer, _
                                                    ByVal codSucPertenece As String, Optional ByVal con_presupuesto As String = "N") As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        Me.sql = "SELECT codventa FROM ventas V " & _
                "WHERE V.codempresa = " & codigo_empresa & " AND codsucursal = @CODSUCURSAL AND V.ESTADO <> 5 "

        da = New SqlDataAdapter(Me.sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CODSUCURSAL", If(codSucPertenece, ""))
        ds = New DataSet

        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Branch-limited list that excludes ESTADO 1 and 5 and filters by ENTREGADO.
    ''' </summary>
    Public Function DsRecorrerCodigoSursalPerteneceEntregado(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer,
                                        ByVal codSucPertenece As String, ByVal entregado As Short, Optional ByVal con_presupuesto As String = "N") As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        Me.sql = "SELECT codventa FROM ventas V " & _
                "WHERE V.codempresa = " & codigo_empresa & " AND codsucursal = @CODSUCURSAL AND V.ESTADO NOT IN(1,5) AND V.ENTREGADO = " & entregado

        da = New SqlDataAdapter(Me.sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CODSUCURSAL", If(codSucPertenece, ""))
        ds = New DataSet

        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Returns the full header of one sale, with names from related tables, in a new DataSet. A
    ''' sale whose ESTADO is 5 gives an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet

        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()

        da = New SqlDataAdapter

        sql = ""
        ' The INNER JOINs drop a sale that lacks a matching CLIENTES, MONEDA, VENDEDOR, SUCURSAL,
        ' TIPOCOMPROBANTE, CONDICIONPAGO, TIPOLISTA, CHOFERES, RUTAS or USUARIO row. FECHAVENTA
        ' comes back as text in style 103, dd/mm/yyyy. Under the default setting, 'PEDIDO ' + NULL
        ' is NULL, so a sale with no order shows 'SIN PEDIDO'.
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, " & _
        "ISNULL(V.CODCLIENTEPROFESIONAL,0) AS CODCLIENTEPROFESIONAL, V.COMISIONPROFESIONAL, " & _
        "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, " & _
        "V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, V.COTIZACION2, V.NUMVENTA, V.FECGRA, " & _
        "V.TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(U.DESUSUARIO) AS USUARIO, " & _
        "ISNULL(R.CODRUTA,0) AS CODRUTA, ISNULL(RTRIM(R.DESRUTA), ' ') AS DESRUTA, ISNULL(RTRIM(R.NUMRUTA),' ') AS NUMRUTA, " & _
        "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
        "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, C.MAYORISTA, " & _
        "ISNULL((SELECT RTRIM(CL.NUMCLIENTE) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NUMCLIENTEPROFESIONAL, " & _
        "ISNULL((SELECT (RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NOMBRECLIENTEPROFESIONAL, " & _
        "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
        "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
        "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, V.PORCENTAJEDESCUENTO, V.ESTADO, " & _
        "V.TIPOPRECIO, V.DIRENVIO, RTRIM(CP.NUMCONDICION) AS NUMCONDICION, V.CODCONDICION, RTRIM(CP.DESCONDICION) AS DESCONDICION, " & _
        "RTRIM(TL.NUMLISTA) AS NUMLISTA, V.CODLISTA, RTRIM(TL.DESLISTA) AS DESLISTA, RTRIM(CH.NUMCHOFER) AS NUMCHOFER, " & _
        "V.CODCHOFER, RTRIM(CH.DESCHOFER) AS DESCHOFER, ISNULL(PD.CODPEDIDO, 0) AS CODPEDIDO, V.ENTREGADO, " & _
        "ISNULL('PEDIDO ' + (RTRIM(TCP.NUMTIPOCOMPRO) + ' - Nº ' + RTRIM(PD.NUMPEDIDO)), 'SIN PEDIDO') AS NUMPEDIDO, " & _
        "V.CUOTAS, isnull(v.notaremision,'') as notaremision,isnull(v.descuenesp,0) as descuenesp " & _
        "FROM VENTAS V " & _
        "INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE " & _
        "INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA " & _
        "INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR " & _
        "INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & _
        "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        "INNER JOIN CONDICIONPAGO CP ON V.CODCONDICION = CP.CODCONDICION " & _
        "INNER JOIN TIPOLISTA TL ON V.CODLISTA = TL.CODLISTA " & _
        "INNER JOIN CHOFERES CH ON V.CODCHOFER = CH.CODCHOFER " & _
        "INNER JOIN RUTAS R ON V.CODRUTA = R.CODRUTA " & _
        "INNER JOIN USUARIO U ON U.CODUSUARIO = V.CODUSUARIO " & _
        "LEFT OUTER JOIN PEDIDO PD ON PD.CODPEDIDO = V.CODPEDIDO " & _
        "LEFT OUTER JOIN TIPOCOMPROBANTE TCP ON TCP.CODCOMPROBANTE = PD.CODCOMPROBANTE " & _
        "WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5 "

        da = New SqlDataAdapter(Me.sql, cnn)
        ds = New DataSet

        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Returns the lines of a sale as an open reader ordered by LINEANUMERO.
    ''' CommandBehavior.CloseConnection makes closing the reader close the connection too. On error
    ''' the message is shown and the function returns Nothing.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_venta As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        ' [DESC] is returned twice, as DESC and as DESCUENTOLINEA. The INNER JOIN with IVA drops
        ' any line whose product has no matching IVA row.
        sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, " & _
        "V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.GARANTIA, P.CODIVA, I.COHEFICIENTE, " & _
        "V.[DESC] AS DESCUENTOLINEA, ISNULL(V.LINEAPEDIDO, 0) AS LINEAPEDIDO " & _
        "FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
        "WHERE V.CODVENTA = " & codigo_venta & " order by v.LINEANUMERO"

        Try
            cmd = New SqlCommand(sql, cnn)
            ' CommandTimeout is in seconds, so 5000 lets this query run for over 80 minutes.
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
            MsgBox(ex.ToString)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns one product's catalogue data, with names from related tables, and its sale price for
    ''' the given branch, list and currency. The LEFT JOIN with PRECIO yields one row per price row
    ''' of the product, or a single row with empty list fields when it has none. The price subquery
    ''' takes the PRECIO row whose priority has ORDEN = 1 and falls back to 0.
    ''' </summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, _
                           ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet

        cnn = New SqlConnection
        da = New SqlDataAdapter
        cnn = ser.Abrir()
        sql = ""
        Me.sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
        "SET @EMPRE = " & codigo_empresa & " " & _
        "SET @SUCU = " & codigo_sucursal & " " & _
        "SET @TIPOLI = " & codigo_tipolista & " " & _
        "SET @MONEDAVENTA = " & codigo_moneda & _
        " SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
        "P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, " & _
        "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " & _
        "ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & _
        "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, " & _
        "ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, " & _
        "ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI, " & _
        "ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, P.PRODUCTOACTIVO, ISNULL(P.COSTOPP,0) AS COSTOPP, ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, ISNULL(RTRIM(TL.DESLISTA),'') DESLISTA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
        "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
        "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
        "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
        "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA " & _
        "AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " & _
        "FROM PRODUCTOS P LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
        "LEFT OUTER JOIN TIPOLISTA TL ON PR.CODLISTA = TL.CODLISTA " & _
        "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & _
        ""
        da = New SqlDataAdapter(Me.sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function
    ''' <summary>
    ''' Returns the company's VENTASCONFIG as an open reader, with each option set to 0 when NULL.
    ''' The connection stays open after return; on error it is closed and the exception rethrown.
    ''' </summary>
    Public Function BuscarConfiguracion(ByVal Codigo_Empresa As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT V.CODCONFIG, V.CODEMPRESA, " & _
              "isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA, " & _
              " isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO, " & _
              " isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE, " & _
              " isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO, " & _
              " isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO, " & _
              " isnull(V.PORCINTERESCRED, 0) as PORCINTERESCRED," & _
              " isnull(V.RANGOTICKET, 0) as RANGOTICKET " & _
              "FROM VENTASCONFIG V " & _
              "WHERE V.CODEMPRESA = " & Codigo_Empresa & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns a sale's installments as an open reader. The aliases cuota, importe and vencimiento
    ''' match the column names insertar and Modificar read from detcobranza.
    ''' </summary>
    Public Function drfaccob(ByVal codigo_venta As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select f.codventa, f.codnumerocuota as cuota, f.importecuota as importe, " & _
                "f.fechavcto as vencimiento, f.fecgra " & _
                "from facturacobrar f " & _
                "where f.codventa = " & codigo_venta & " "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns the stock quantity of one product in one branch. A missing stock row gives no row at
    ''' all, because ISNULL only replaces a NULL CANTIDAD; the join with SUCURSAL also drops a stock
    ''' row whose branch has no SUCURSAL match.
    ''' </summary>
    Public Function Producto_Sucursal(ByVal codigo_de_producto As Long, ByVal codigo_sucursal As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()

        sql = ""
        sql = "SELECT ISNULL(PS.CANTIDAD,0) AS CANTIDAD " & _
              "FROM PRODUCTOSUCURSAL PS, SUCURSAL S " & _
              "WHERE PS.CODPRODUCTO = " & codigo_de_producto & " " & _
              "AND PS.CODSUCURSAL = " & codigo_sucursal & "" & _
              " AND PS.CODSUCURSAL = S.CODSUCURSAL "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns every PRECIO row of a product for the company. CODLISTA is selected twice, so the
    ''' filled DataTable names the second copy CODLISTA1. On error the message is shown and Nothing
    ''' is returned.
    ''' </summary>
    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, _
                                    ByVal codigo_sucursal As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        Me.sql = "DECLARE @empre numeric(9), @sucu numeric(9) " & _
        "set @empre = " & codigo_empresa & " " & _
        "set @sucu = " & codigo_sucursal & _
        " SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.CODLISTA,0) AS CODLISTA, " & _
        "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & _
        "FROM PRECIO PR " & _
        "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
        "AND PR.CODEMPRESA = @EMPRE "

        Try
            da = New SqlDataAdapter(Me.sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Builds a SELECT from the caller's column and table names and returns the company's rows
    ''' whose ORDEN is 1. campo_Num and campo_Des are trimmed and aliased back to their own names,
    ''' so callers read them under the names they passed.
    ''' </summary>
    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, _
            ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        Me.sql = "SELECT  " & campo_Cod & " , rtrim(" & campo_Num & ") as " & _
                  campo_Num & " , rtrim(" & campo_Des & ") as  " & campo_Des & _
                   "  FROM " & nombre_tabla & "  WHERE CODEMPRESA = " & valor_empresa & _
                   "  AND ORDEN = 1"

        da = New SqlDataAdapter(Me.sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
    ''' <summary>
    ''' Returns, as an open reader, the company's sales with ESTADO 9 and the names of their client,
    ''' currency, branch, comprobante and seller. The comma-separated FROM with equality conditions
    ''' acts as a set of inner joins; DIASVENCIMIENTO defaults to 0.
    ''' </summary>
    Public Function CargarComprobantes(ByVal codigo_empresa As Long, ByVal condicion As String) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        Me.sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, " & _
        "V.CODCOMPROBANTE, V.CODSUCURSAL, V.FECHAVENTA, ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, " & _
        "ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, ISNULL(V.TOTALIVA, 0) AS TOTALIVA, " & _
        "ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, " & _
        "ISNULL(V.COTIZACION1, 0) AS COTIZACION1, " & _
        "ISNULL(V.COTIZACION2, 0) AS COTIZACION2, " & _
        "V.NUMVENTA, V.FECGRA, ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, V.MODALIDADPAGO, " & _
        "V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) " & _
        "AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " & _
        "(RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, " & _
        "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
        "ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO " & _
        "FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VD " & _
        "WHERE V.CODEMPRESA = " & codigo_empresa & _
        " AND V.CODCLIENTE = C.CODCLIENTE " & _
        "AND V.CODMONEDA = M.CODMONEDA " & _
        "AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        "AND V.CODSUCURSAL = S.CODSUCURSAL " & _
        "AND V.CODVENDEDOR = VD.CODVENDEDOR AND V.ESTADO = 9 "

        ' condicion is appended verbatim after "V.ESTADO = 9 ". It must therefore begin with AND,
        ' ORDER BY or another clause that can follow; an empty string adds nothing.
        Me.sql = Me.sql + condicion
        Try
            cmd = New SqlCommand(Me.sql, cnn)
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader
            Return dr
        Finally
        End Try

    End Function

    ''' <summary>
    ''' For each authorized row of dtGenerar, sets the sale's ESTADO to 0 and writes its
    ''' installments split from TotalFactura, all in one transaction. Returns True on commit, False
    ''' after any exception. Rows need autorizado, codventa, NumeroCuotas, DiasVencimiento,
    ''' CantDecimales, PrimerVencimiento and TotalFactura.
    ''' </summary>
    Public Function ModificaEstado(ByVal dtGenerar As DataTable, _
                               ByVal usuCodigo As Long, ByVal empCodigo As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDesmarca")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Date.Parse(Now, formato)
        strFecha = b

        Try

            Dim i As Integer
            For i = 0 To dtGenerar.Rows.Count - 1
                ' A NULL autorizado skips the row before CBool can fail on it.
                If Not IsDBNull(dtGenerar.Rows(i).Item("autorizado")) Then
                    If CBool(dtGenerar.Rows(i).Item("autorizado")) Then
                        'actualizo en ventas el estado a pendiente(0)
                        sql = ""
                        sql = "UPDATE VENTAS SET ESTADO = 0, CODUSUARIO = " & usuCodigo & ", FECGRA = '" & strFecha & "' WHERE CODVENTA = " & dtGenerar.Rows(i).Item("codventa") & " "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        Dim NumeroCuo As Integer = 0
                        Dim CantidadCu As Integer = 0
                        Dim DiasVenc As Integer = 0
                        Dim CantDecimales As Integer = 0

                        Dim TotalFactura As Decimal = 0
                        Dim SumCuotas As Decimal = 0
                        Dim ImporteCuota As Decimal = 0

                        NumeroCuo = 0
                        ' A NumeroCuotas of 0 makes the division below raise
                        ' DivideByZeroException, which is caught and rolls back every row.
                        CantidadCu = CInt(dtGenerar.Rows(i).Item("NumeroCuotas"))
                        DiasVenc = CInt(dtGenerar.Rows(i).Item("DiasVencimiento"))
                        CantDecimales = CInt(dtGenerar.Rows(i).Item("CantDecimales"))
                        ' The shared fecha field holds the first due date and is moved forward in
                        ' the loop.
                        fecha = CDate(dtGenerar.Rows(i).Item("PrimerVencimiento"))
                        TotalFactura = CDec(dtGenerar.Rows(i).Item("TotalFactura"))
                        ' Every installment except the last gets this rounded share. Math.Round
                        ' with a decimal count rounds halves to even, so 2.5 with 0 decimals gives
                        ' 2.
                        ImporteCuota = System.Math.Round(TotalFactura / CantidadCu, CantDecimales)
                        Dim Dif, DifImporte As Decimal

                        For NumeroCuo = 1 To CantidadCu
                            ' The first installment falls on PrimerVencimiento, and each following
                            ' one DiasVencimiento days after the previous one. With 30 days, the
                            ' dates are the first date, then +30 and +60 days.
                            If NumeroCuo > 1 Then fecha = fecha.AddDays(DiasVenc)
                            SumCuotas = SumCuotas + ImporteCuota
                            ' The last installment absorbs the rounding difference. 100 in 3 with
                            ' 0 decimals gives 33 each; the sum reaches 99 at the third, so the
                            ' last becomes 34. 200 in 3 gives 67 each and a sum of 201, so the
                            ' last becomes 66.
                            If NumeroCuo = CantidadCu Then
                                Select Case SumCuotas
                                    Case Is < TotalFactura
                                        Dif = TotalFactura - SumCuotas
                                        ImporteCuota = ImporteCuota + Dif
                                    Case Is > TotalFactura
                                        DifImporte = SumCuotas - TotalFactura
                                        ImporteCuota = ImporteCuota - DifImporte
                                End Select
                            End If
                            Dim importCuota As String
                            importCuota = ""
                            ' CStr uses the current culture, and the two replacements assume it
                            ' writes ',' as the decimal separator. CStr adds no group separators,
                            ' so 1234,5 becomes "1234.5".
                            importCuota = CStr(ImporteCuota)
                            importCuota = importCuota.Replace(".", "")
                            importCuota = importCuota.Replace(",", ".")
                            Dim NumeroCuota As Integer
                            ' A single installment is numbered 0; with several, they are numbered
                            ' from 1.
                            If CantidadCu = 1 Then
                                NumeroCuota = 0
                            Else
                                NumeroCuota = NumeroCuo
                            End If
                            sql = ""
                            ' SALDOCUOTA and IMPORTECUOTA get the same amount, and fecha goes in
                            ' as culture-formatted text in quotes.
                            sql = "INSERT INTO FACTURACOBRAR(CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA," & _
                                        " CODVENTA, FECHAVCTO, SALDOCUOTA,IMPORTECUOTA, FECGRA)" & _
                                        "VALUES(" & CInt(NumeroCuota) & ", " & usuCodigo & ", " & empCodigo & _
                                        ", " & dtGenerar.Rows(i).Item("codventa") & ", '" & fecha & "', " & _
                                         importCuota & ", " & importCuota & ", GETDATE())"
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        Next

                    End If
                End If
            Next

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ComprobanteDesmarca")
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the CODMONEDA of a sale, read from the first row, or 0 when the sale is not found.
    ''' </summary>
    Public Function DevuelveMoneda(ByVal codVenta As Long) As Long

        Dim cmd As New SqlCommand
        Dim codigov As Long
        Dim dr As SqlDataReader

        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()

        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE " & _
        "CODVENTA = " & codVenta & ""

        cmd.Connection = cnn
        cmd.CommandText = sql

        Try
            dr = cmd.ExecuteReader

            While dr.Read()
                codigov = dr("CODMONEDA")
                Exit While
            End While

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            ser.Cerrar(cnn)
        End Try


        Return codigov
    End Function

    ''' <summary>
    ''' Returns the lines of a budget as an open reader ordered by LINEANUMERO. CANTIDAD and
    ''' DESCUENTO are aliased to CANTIDADVENTA and DESC, the names drDetalle uses for sale lines.
    ''' </summary>
    Public Function drDetallePresupuesto(ByVal codigo_presupuesto As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD AS CANTIDADVENTA, " & _
        "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESCUENTO] as [DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA FROM PRESUPUESTOVENTASDETALLE V " & _
        "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & _
        "WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " " & _
        "ORDER BY V.LINEANUMERO "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns 1, 2 or 3 for the first of ESTADO 1, 2 and 3 under which rows with the given value
    ''' and company have a positive MAX of nombre_campo, and 0 otherwise. Field and table names are
    ''' spliced, while the value and the company go in as parameters.
    ''' </summary>
    Public Function Validar_Presupuesto(ByVal nombre_campo As String, ByVal nombre_tabla As String, _
                               ByVal campo_buscado As String, ByVal variable_ingresada As String, _
                               ByVal codigo_empresa As String) As Long

        ser = New BD.ABD
        cnn = ser.Abrir()

        sql = ""
        ' The CASE tests in order, so a value with rows under both ESTADO 1 and 2 returns 1; when
        ' none match, the CASE yields NULL.
        Me.sql = "select case when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & _
           nombre_tabla & " where " & campo_buscado & " = @VALOR and codempresa = @EMPRESA AND ESTADO=1) > 0  then 1 " & _
           "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & _
          nombre_tabla & " where " & campo_buscado & " = @VALOR and codempresa = @EMPRESA AND ESTADO=2) > 0  then 2 " & _
          "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & _
          nombre_tabla & " where " & campo_buscado & " = @VALOR and codempresa = @EMPRESA AND ESTADO=3) > 0  then 3 end as Existe"

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@VALOR", If(variable_ingresada, ""))
            cmd.Parameters.AddWithValue("@EMPRESA", If(codigo_empresa, ""))
            dr = cmd.ExecuteReader
            Try

                dr.Read()
                Dim maximo As Long
                ' A NULL result arrives as DBNull, which cannot be assigned to Long. The cast
                ' error lands in the Catch, and the method returns 0.
                maximo = dr("existe")
                Return maximo
            Catch
                Return 0
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns each branch where the product has nonzero stock, with its number, name and location;
    ''' a product with no stock rows gives an empty table. On error the connection is closed and the
    ''' exception rethrown.
    ''' </summary>
    Public Function Existencia_total_Producto(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
        "S.DESSUCURSAL, ISNULL(PS.CANTIDAD,0) AS CANTIDAD, " & _
        "ISNULL(PS.UBICACION,'') AS UBICACION FROM PRODUCTOSUCURSAL PS, SUCURSAL S " & _
        "WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND PS.CODPRODUCTO = " & _
        codigo_de_producto & " AND PS.CANTIDAD<>0 "

        Try
            da = New SqlDataAdapter(Me.sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try

    End Function
    ''' <summary>
    ''' Connection shared by Anular, ActualizaPromedioComision, DsRecorrerDetalle, DsRecorrerCuotas,
    ''' ProductoDatos, ProductoPrecio and the two order loaders; each of them passes it to ser.Abrir
    ''' and ser.Cerrar.
    ''' </summary>
    Private sqlc As New SqlClient.SqlConnection
    ''' <summary>
    ''' Writes the log entries; the writers hand it their command, which carries their transaction.
    ''' </summary>
    Private auditoria As New SentAuditoria.Auditoria
    Private dt As New DataTable
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' dtDetalle, dtDescripcion, dtProducto and dtPrecio are cleared of rows, refilled by their
    ''' loaders and returned by reference. A caller holding an earlier result sees it change on the
    ''' next call. dtDetalle is shared by DsRecorrerDetalle and RecorrerDetallePedido, and
    ''' Rows.Clear keeps columns, so after both have run it carries the union of their columns.
    ''' </summary>
    Private dtDetalle As New DataTable("DETALLE")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtPrioridad As New DataTable("PRIORIDAD")
    Private dtPrecio As New DataTable("PRECIO")
    Private dtFormaCobro, dtCheque As DataTable
    Private dtTarjeta, dtNotaCredito, dtPresupuestoVenta, dtEnvase As DataTable
    ''' <summary>
    ''' For each row of detalleMIVA, inserts a MAGICIVA row with Codigo, Importe and Impuesto,
    ''' linked by whichever code argument is non-empty. If several are given, the last test wins:
    ''' Codigo_Ventas over Codigo_ConVentas over Codigo_ConCompras. Statements run through the
    ''' caller's cmd and join whatever transaction it carries. Returns False after showing the
    ''' message of any exception, True otherwise.
    ''' </summary>
    Private Function InsertardetalleMIVA(ByVal detalleMIVA As DataTable, ByVal myTrans As SqlTransaction, ByVal cnn As SqlConnection _
                                         , ByVal cmd As SqlCommand _
                                         , Optional ByVal Codigo_ConCompras As String = "" _
                                         , Optional ByVal Codigo_ConVentas As String = "" _
                                         , Optional ByVal Codigo_Ventas As String = "") As Boolean
        Dim i As Integer
        Dim cantidades As String
        Dim importes As String
        Try
            For i = 0 To detalleMIVA.Rows.Count - 1
                ' "Importe" is converted into cantidades and "Impuesto" into importes, each from
                ' local format, e.g. "1.000,50" becomes "1000.50".
                cantidades = detalleMIVA.Rows(i).Item("Importe")
                cantidades = cantidades.Replace(".", "")
                cantidades = cantidades.Replace(",", ".")
                importes = detalleMIVA.Rows(i).Item("Impuesto")
                importes = importes.Replace(".", "")
                importes = importes.Replace(",", ".")
                sql = ""
                ' With all three codes empty, sql stays "" and executing it fails, which makes the
                ' method return False.
                If Codigo_ConCompras <> "" Then
                    sql = "INSERT INTO MAGICIVA (codiva, importe, impuesto, codconcompra) VALUES (  " _
                    & detalleMIVA.Rows(i).Item("Codigo") & ", " & cantidades & ", " _
                    & importes & ", " & Codigo_ConCompras & ")"
                End If
                If Codigo_ConVentas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codconventas) VALUES (  " _
                    & detalleMIVA.Rows(i).Item("Codigo") & ", " & cantidades & ", " _
                    & importes & ", " & Codigo_ConVentas & ")"
                End If
                If Codigo_Ventas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codventa) VALUES (  " _
                    & detalleMIVA.Rows(i).Item("Codigo") & ", " & cantidades & ", " _
                    & importes & ", " & Codigo_Ventas & ")"
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

        Catch ex As Exception
            MsgBox(ex.Message)

            Return False
        Finally
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Returns the company's IVA rates and coefficients with an added IMPORTE column set to 0.00.
    ''' It uses ser2 and cnn2, so cnn is left untouched.
    ''' </summary>
    Public Function DsIva(ByVal cod_empresa As Long) As DataSet

        cnn2 = New SqlConnection
        cnn2 = ser2.Abrir()

        da = New SqlDataAdapter

        da = New SqlDataAdapter("SELECT PORCENTAJEIVA, COHEFICIENTE, 0.00 as IMPORTE" & _
            " FROM IVA " & _
            "WHERE CODEMPRESA = " & cod_empresa & "", cnn2)

        ds = New DataSet
        da.Fill(ds)

        ser2.Cerrar(cnn2)

        Return ds

    End Function

    ''' <summary>
    ''' Returns the company's discount percentages with an IMPORTE column set to 0.00, using ser2
    ''' and cnn2 like DsIva.
    ''' </summary>
    Public Function DsDescuento(ByVal cod_empresa As Long) As DataSet

        cnn2 = New SqlConnection
        cnn2 = ser2.Abrir()

        da = New SqlDataAdapter

        da = New SqlDataAdapter("SELECT PORCENTAJEDESCUENTO, 0.00 as IMPORTE" & _
            " FROM DESCUENTOPRODUCTO " & _
            "WHERE CODEMPRESA = " & cod_empresa & "", cnn2)


        ds = New DataSet
        da.Fill(ds)

        ser2.Cerrar(cnn2)

        Return ds

    End Function

    ''' <summary>
    ''' Calls the stored procedure paVentasEli with the sale code, user and action in its own
    ''' transaction. A return value of 0 commits and gives True; 10 gives False with neither commit
    ''' nor rollback; any other value also ends in False. An exception from the call shows a message
    ''' and returns False.
    ''' </summary>
    Public Function InsertarAuditoria(ByVal codventa As Long, ByVal codusuario As Long, ByVal accion As Long) As Boolean

        ser = New BD.ABD
        cnn = New SqlConnection
        cmd = New SqlCommand

        cnn = ser.Abrir()

        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarAuditoria")

        cmd.Connection = cnn
        cmd.Transaction = myTrans
        'Establece los datos de la transacción

        Try
            cmd.CommandText = "paVentasEli"
            cmd.CommandType = CommandType.StoredProcedure


            ' The return-value parameter has to be added so the procedure's RETURN code can be
            ' read after execution.
            Dim retValor As SqlParameter = cmd.Parameters.Add("RetValor", SqlDbType.Int)
            retValor.Direction = ParameterDirection.ReturnValue

            Dim parCodigo As SqlParameter = cmd.Parameters.Add("@CODIGO", SqlDbType.Int)
            parCodigo.Direction = ParameterDirection.Input
            Dim parCodusuario As SqlParameter = cmd.Parameters.Add("@USUARIOELIMINACION", SqlDbType.Int)
            parCodusuario.Direction = ParameterDirection.Input
            Dim paraccion As SqlParameter = cmd.Parameters.Add("@ACCION", SqlDbType.Int)
            paraccion.Direction = ParameterDirection.Input


            parCodigo.Value = codventa
            parCodusuario.Value = codusuario
            paraccion.Value = accion


            Try

                cmd.ExecuteNonQuery()
                If (retValor.Value = 0) Then
                    'Envia los datos en esta transacción
                    myTrans.Commit()
                    'Devuelve True
                    Return True
                ElseIf retValor.Value = 10 Then
                    Return False
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)

                Return False
            End Try

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarAuditoria")
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' cmd is the shared field, so its command type and parameters are reset for the text
            ' commands other methods run on it. The connection is closed here directly rather than
            ' through ser.
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cnn.Close()
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Fills and returns the shared dtDetalle with the lines of a sale (tipo 0) or of a budget (any
    ''' other tipo), ordered by LINEANUMERO. Both forms expose CANTIDAD, DESC and CLIENTEEXENTO
    ''' under the same names. Errors are shown, and the table is returned as it stands.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long, Optional ByVal tipo As Integer = 0) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        If tipo = 0 Then
            sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA AS CANTIDAD, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, " & _
            "V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, VE.CODMONEDA, " & _
            "P.CODIVA, I.COHEFICIENTE, V.CODSUCURSAL AS CODSUCURSAL, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO FROM VENTASDETALLE V " & _
            "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & _
            "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
            "INNER JOIN VENTAS VE ON V.CODVENTA = VE.CODVENTA " & _
            "INNER JOIN CLIENTES CL ON VE.CODCLIENTE = CL.CODCLIENTE " & _
            "WHERE V.CODVENTA = " & codigo & " " & _
            "ORDER BY V.LINEANUMERO"
        Else
            ' The budget branch supplies 0 as COSTOPROMEDIO and adds the budget's currency as
            ' MONEDAPRESUPUESTO and its COTIZACION1 as COTIZACION.
            sql = "SELECT PRE.CODPRESUPUESTO, PRE.CODPRODUCTO, PRE.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO, PRE.PRECIOVENTABRUTO, PRE.PRECIOVENTANETO, " & _
            "PRE.PRECIOVENTALISTA, PRE.COSTOULTIMO, PRE.IVA, PRE.DESCUENTO AS 'DESC', PRE.PORCENCOMI, PREV.CODMONEDA AS MONEDAPRESUPUESTO, PREV.COTIZACION1 AS COTIZACION, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, " & _
            "P.CODIVA, I.COHEFICIENTE, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO FROM PRESUPUESTOVENTASDETALLE PRE " & _
            "INNER JOIN PRODUCTOS P ON PRE.CODPRODUCTO = P.CODPRODUCTO " & _
            "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
            "INNER JOIN PRESUPUESTOVENTAS PREV ON PRE.CODPRESUPUESTO = PREV.CODPRESUPUESTO " & _
            "INNER JOIN CLIENTES CL ON PREV.CODCLIENTE = CL.CODCLIENTE " & _
            "WHERE PRE.CODPRESUPUESTO = " & codigo & " " & _
            "ORDER BY PRE.LINEANUMERO"
        End If
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle

    End Function
    ''' <summary>
    ''' Returns a sale's installments in a new table on each call, with the aliases cuota, importe
    ''' and vencimiento that insertar and Modificar read from detcobranza. Errors are not caught,
    ''' but the Finally still closes sqlc.
    ''' </summary>
    Public Function DsRecorrerCuotas(ByVal codigo_venta As Long) As DataTable
        Dim dtCuotas As New DataTable("COBRANZA")
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT F.CODVENTA, F.CODNUMEROCUOTA AS CUOTA, F.IMPORTECUOTA AS IMPORTE, " & _
                "F.FECHAVCTO AS VENCIMIENTO, F.FECGRA FROM FACTURACOBRAR F " & _
                "WHERE F.CODVENTA = " & codigo_venta & " "

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCuotas)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCuotas

    End Function
    ''' <summary>
    ''' Fills the shared dtProducto with one product's description, currency, discount percentage,
    ''' costs and IVA data. The INNER JOINs with IVA and DESCUENTOPRODUCTO mean that a product
    ''' lacking either match gives no row.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable

        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Fills the shared dtPrecio with every PRECIO row of the product for the company. Both
    ''' branches return the same rows; the nonzero-branch form passes the company through a batch
    ''' variable.
    ''' </summary>
    Public Function ProductoPrecio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, _
                               ByVal codigo_sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrecio.Rows.Clear()
        sql = ""
        If codigo_sucursal <> 0 Then
            Me.sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " & _
            "SET @EMPRE = " & codigo_empresa & " " & _
            "SET @SUCU = " & codigo_sucursal & " " & _
            "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & _
            "FROM PRECIO PR " & _
            "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
            "AND PR.CODEMPRESA = @EMPRE "
        Else
            Me.sql = "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, " & _
            "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & _
            "FROM PRECIO PR " & _
            "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
            "AND PR.CODEMPRESA = " & codigo_empresa & " "
        End If


        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtPrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrecio

    End Function
    ''' <summary>
    ''' Stores importes, converted from local format, as the sale's PROMEDIOCOMISION and logs it, in
    ''' one transaction on sqlc and the cmd field. Returns True on commit, or False with no message
    ''' after any exception.
    ''' </summary>
    Public Function ActualizaPromedioComision(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, _
                       ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codcomprobante As Long, ByVal codempresa As Long, _
                            ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, _
                            ByVal cotizacion2 As String, ByVal fecha As String, ByVal codCliente As Long, _
                            ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long) As Boolean


        ser.Abrir(sqlc)

        Dim myTrans As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaPromedioComision")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            ' "2.500,75" becomes "2500.75"; the log entry receives this converted text as well.
            importes = importes.Replace(".", "")
            importes = importes.Replace(",", ".")
            sql = ""
            Me.sql = "UPDATE VENTAS SET PROMEDIOCOMISION = " & importes & " WHERE CODVENTA = " & cod_venta & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), _
                                        sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ACTUALIZA PROMEDIO COMISION. ", _
                                        numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), _
                                        cotizacion1, cotizacion2, fecha, Now.ToShortDateString(), _
                                        "ACTUALIZA PROMEDIO COMISION : ", _
                                        importes, detalles.Rows.Count, 0, 0, 0, codusuario, codempresa, cmd)


            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ActualizaPromedioComision")
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function


    'Actualización de comisión
    Public Function ModificarComision(ByVal cod_venta As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                            ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, _
                            ByVal numVenta As String, _
                            ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                            ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, _
                            ByVal total_descuento As String, ByVal porcendescuento As String, _
                            ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, _
                            ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, _
                            ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, _
                            ByVal numSucursal As Integer, ByVal promedioComision As String, ByVal numSucursalPertenece As String, Optional ByVal codpresupuesto As Long = 0) As Boolean

        ' Updates PORCENCOMI on the sale's lines from detalles and logs it, in one transaction.
        ' Returns True on commit, or False with no message after any exception. Lines are matched
        ' by CODVENTA and CODPRODUCTO, so a product on several lines receives the value of the
        ' last such row processed.
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comisionventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        b = Date.Parse(Now, formato)
        strFecha = b

        Try
            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1
                Dim porcencomi As String
                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")

                sql = ""

                sql = "UPDATE VENTASDETALLE SET PORCENCOMI = " & porcencomi & _
                      " WHERE CODVENTA = " & cod_venta & _
                      " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & "  "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ' The log entry passes 0 as the amount and the flags 0, 1, 0 after the row count.
            auditoria.InsertarMovimiento("Ventas - Actualización de Comisión", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                                         sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", _
                                         numVenta, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
                                         cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString(), _
                                         "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), 0, _
                                         detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comisionventas")
            Catch Ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try


    End Function

    ''' <summary>
    ''' Fills the shared dtDescripcion with an order's header and related names. The INNER JOINs
    ''' drop an order lacking any related row, and FECHAPEDIDO comes back as dd/mm/yyyy text.
    ''' </summary>
    Public Function RecorrerDescripcionPedido(ByVal codPedido As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT P.CODPEDIDO, P.CODCLIENTE, P.CODMONEDA, " & _
        "P.CODCOMPROBANTE, P.CODSUCURSAL, CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHAPEDIDO, P.TOTALEXENTA, " & _
        "P.TOTALGRAVADA, P.TOTALIVA, P.TOTALDESCUENTO, P.COTIZACION1, P.COTIZACION2, P.NUMPEDIDO, " & _
        "P.FECGRA, P.TIPOPEDIDO, P.MODALIDADPAGO, P.CODVENDEDOR, RTRIM(U.DESUSUARIO) AS USUARIO, " & _
        "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
        "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
        "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
        "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
        "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, P.PORCENTAJEDESCUENTO, P.ESTADO, " & _
        "P.TIPOPRECIO, P.DIRENVIO, RTRIM(CP.NUMCONDICION) AS NUMCONDICION, " & _
        "P.CODCONDICION, RTRIM(CP.DESCONDICION) AS DESCONDICION, " & _
        "RTRIM(TL.NUMLISTA) AS NUMLISTA, P.CODLISTA, RTRIM(TL.DESLISTA) AS DESLISTA " & _
        "FROM PEDIDO P INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE " & _
        "INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA " & _
        "INNER JOIN VENDEDOR VD ON P.CODVENDEDOR = VD.CODVENDEDOR " & _
        "INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & _
        "INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        "INNER JOIN CONDICIONPAGO CP ON P.CODCONDICION = CP.CODCONDICION " & _
        "INNER JOIN TIPOLISTA TL ON P.CODLISTA = TL.CODLISTA " & _
        "INNER JOIN USUARIO U ON U.CODUSUARIO = P.CODUSUARIO " & _
        "WHERE P.CODPEDIDO = " & codPedido

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Fills the shared dtDetalle with an order's lines in LINEANUMERO order, replacing whatever
    ''' DsRecorrerDetalle left there. The quantity keeps its own name, CANTIDADPEDIDO, instead of
    ''' the CANTIDAD alias the sale loader uses.
    ''' </summary>
    Public Function RecorrerDetallePedido(ByVal codPedido As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT V.CODPEDIDO, V.CODPRODUCTO, V.CANTIDADPEDIDO, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
        "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, " & _
        "V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, V.[DESC] AS DESCUENTOLINEA, V.LINEANUMERO, I.PORCENTAJEIVA FROM PEDIDODETALLE V " & _
        "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & _
        "INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
        "WHERE V.CODPEDIDO = " & codPedido & " ORDER BY V.LINEANUMERO"


        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle

    End Function

End Class
