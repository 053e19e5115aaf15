' Records a sale in one SQL Server transaction. It numbers and inserts the header in VENTAS, adds
' one VENTASDETALLE row per line, subtracts each line's quantity from PRODUCTOSUCURSAL stock,
' creates FACTURACOBRAR instalments for credit sales, links an optional budget and writes an audit
' entry. Every statement runs through a single SqlCommand whose Transaction is set once, so its
' parameters are cleared between steps and each reader is closed before the next statement.
' Amounts arrive as text with '.' thousands and ',' decimals and are turned into '.'-decimal
' strings, while ValorSql turns NULL markers into DBNull before binding. The new CODVENTA is
' returned, or 0 when the sale is refused for stock or a SQL error rolls it back.
Imports System.Data.SqlClient
Imports BD.ABD

Partial Public Class Ventas

    'VARIABLES DE CONSUMO
    Private _GGrano As Decimal
    Private _GSolu As Decimal
    Private _GChoco As Decimal
    Private _GLeche As Decimal
    Private _GCocido As Decimal
    Private _GAzu As Decimal

    Dim sqlConsumo As String

    ''' <summary>
    ''' Maps Nothing or the text NULL (trimmed, any letter case) to DBNull.Value so the column is
    ''' stored as SQL NULL; any other string is bound unchanged. For example " null " gives DBNull
    ''' while "0" stays "0".
    ''' </summary>
    Private Shared Function ValorSql(ByVal valor As String) As Object
        If valor Is Nothing OrElse String.Equals(valor.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return valor
    End Function

#Region "Venta ANTES de caja"
    ''' <summary>
    ''' Returns the new CODVENTA once everything is committed. Optional values are passed as the
    ''' text NULL, or as zero for codPedido and codClienteprofesional. detalles must provide
    ''' cantidad, the price, cost, poriva, pordesc and porcencomi columns, Codproducto, codmoneda,
    ''' LINEAPEDIDO, CODIGO and DESCRIPCION. detcobranza must provide cuota, vencimiento and importe
    ''' when the sale is on credit.
    ''' </summary>
    Public Function insertar_ANTES(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal NroTimbrado As String, Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long

        ' A codPedido of "0" becomes the NULL marker, which ValorSql later binds as DBNull, so a
        ' sale without an order stores CODPEDIDO as NULL.
        If codPedido = "0" Then
            codPedido = "NULL"
        End If
        Dim cmd As New SqlCommand

        ' CDbl throws on non-numeric text before the transaction exists. A zero professional
        ' client code is turned into the NULL marker so CODCLIENTEPROFESIONAL is stored as NULL.
        If CDbl(codClienteprofesional) = 0 Then
            codClienteprofesional = "NULL"
        End If

        ' Removes '.' thousands separators first and then turns the ',' decimal into '.', so
        ' "1.234,5" becomes "1234.5". Reversing the order would delete the decimal point just
        ' created.
        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")

        ' Opens the connection that every later statement and the audit call share.
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()

        costo_promedio = 0

        b = Date.Parse(Now, formato)
        strFecha = b

        Dim myTrans As SqlTransaction
        ' The named transaction wraps every write below, and the error handler rolls back by that
        ' same name.
        myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        ' SqlClient rejects commands on a connection with a pending transaction unless they are
        ' enlisted in it, so the shared command carries the transaction for every statement.
        cmd.Transaction = myTrans

        Try
            Dim codventa As Long
            Dim numero As String
            Dim importe As String

            sql = ""
            ' One batch reserves the header numbers. CODVENTA is MAX+1 over VENTAS, and NUMORDEN
            ' starts at DETPC.ULTIMO+1 for this company, branch, terminal IP and codCompro. The
            ' loop builds the branch code, the stamp code and the order padded to six digits, and
            ' bumps the order until no VENTAS row of this branch and codComprobante has that
            ' number: "001", "002" and 45 give "001002000045", and if that exists 46 is tried.
            ' Both codes are CHAR(3), so longer text is cut to three characters. DETPC.ULTIMO then
            ' stores the order used.
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf & _
            "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf & _
            "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf & _
            "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf & _
            "@NUMORDEN NUMERIC(18), " & vbCrLf & _
            "@NUMSUCURSAL AS CHAR(3), " & vbCrLf & _
            "@NROTIMBRADO AS CHAR(3) " & vbCrLf & _
            "SET @NUMSUCURSAL = @PNUMSUCURSAL" & vbCrLf & _
            "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS) SET @CONDICION = 10 " & vbCrLf & _
            "SET @NROTIMBRADO = @PNROTIMBRADO " & vbCrLf & _
            "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
            "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
            "AND D.IP = @PIP " & vbCrLf & _
            "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbCrLf & _
            "WHILE @CONDICION = 10 " & vbCrLf & _
            "	BEGIN " & vbCrLf & _
            "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 6 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf & _
            "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf & _
            "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
            "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
            "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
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
            "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
            "CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, " & _
            "CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, " & _
            "TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, " & _
            "DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, " & _
            "CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS) " & _
            " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & _
            codSucursal & ", " & codCliente & ", " & codComprobante & ", @NUMEROCOMPROBANTE1, " & _
            "@NUMORDEN, '" & fechaVenta & "', @PPORCENDESCUENTO, " & _
            codvendedor & ", @PTIPOVENTA, @PCOTIZACION1, @PCOTIZACION2, @PMODALIDAD, " & _
            "@PTOTALEXENTA, @PTOTALGRAVADA, @PTOTALIVA, @PTOTALDESCUENTO" & _
            ", " & estado & ", GETDATE(), " & tipoprecio & ", @PDIRENVIO, @PCOMISIONPROFESIONAL" & _
            ", @PCODCLIENTEPROFESIONAL, " & codruta & ", " & codcondicion & ", " & codlista & _
            ", " & codchofer & ", @PPROMEDIOCOMISION, @PCODPEDIDO, " & entregado & ", @PCUOTAS) " & _
            "UPDATE DETPC SET ULTIMO =  @NUMORDEN " & _
            "WHERE IP = @PIP " & _
            "AND CODEMPRESA = " & codEmpresa & " " & _
            "AND CODSUCURSAL = " & codSucursal & " " & _
            "AND CODCOMPROBANTE = " & codCompro & " " & _
            "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' Parameters that are always text are bound with Nothing replaced by an empty string.
            ' Numeric and optional ones go through ValorSql so a NULL marker reaches the table as
            ' SQL NULL.
            cmd.Parameters.AddWithValue("@PNUMSUCURSAL", If(numSucursalPertenece, ""))
            cmd.Parameters.AddWithValue("@PNROTIMBRADO", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@PIP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@PMODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@PDIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@PPORCENDESCUENTO", ValorSql(porcendescuento))
            cmd.Parameters.AddWithValue("@PTIPOVENTA", ValorSql(tipoVenta))
            cmd.Parameters.AddWithValue("@PCOTIZACION1", ValorSql(cotizacion1))
            cmd.Parameters.AddWithValue("@PCOTIZACION2", ValorSql(cotizacion2))
            cmd.Parameters.AddWithValue("@PTOTALEXENTA", ValorSql(total_exenta))
            cmd.Parameters.AddWithValue("@PTOTALGRAVADA", ValorSql(total_gravada))
            cmd.Parameters.AddWithValue("@PTOTALIVA", ValorSql(total_iva))
            cmd.Parameters.AddWithValue("@PTOTALDESCUENTO", ValorSql(total_descuento))
            cmd.Parameters.AddWithValue("@PCOMISIONPROFESIONAL", ValorSql(comisionprofesional))
            cmd.Parameters.AddWithValue("@PCODCLIENTEPROFESIONAL", ValorSql(codClienteprofesional))
            cmd.Parameters.AddWithValue("@PPROMEDIOCOMISION", ValorSql(promedioComision))
            cmd.Parameters.AddWithValue("@PCODPEDIDO", ValorSql(codPedido))
            cmd.Parameters.AddWithValue("@PCUOTAS", ValorSql(cuotas))
            cmd.CommandText = sql
            ' The reader yields the single row from the batch's final SELECT, holding the new code
            ' and comprobante number.
            dr = cmd.ExecuteReader()

            ' The reader must be closed because the connection cannot run the following commands
            ' while it is open. If no row came back, codventa and numero keep their defaults.
            If dr.HasRows Then
                dr.Read()
                codventa = CLng(dr("CODIGO"))
                numero = CStr(dr("NUMERO"))

                dr.Close()
            End If
            ' Clearing stops the header's parameters from being sent again with the detail
            ' inserts, which reuse the same command.
            cmd.Parameters.Clear()

            ' Each detail row gets its own insert. Every numeric column is read as text and
            ' converted the same way as promedioComision, so "2.500,75" becomes "2500.75".
            For i = 0 To detalles.Rows.Count - 1
                Dim precioventabruto, precioventaneto, precioventalista, costopromedio As String, ultimocosto As String, iva As String, descuento As String, cantidad As String, porcencomi As String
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

                iva = detalles.Rows(i)("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                descuento = detalles.Rows(i)("pordesc")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")

                porcencomi = detalles.Rows(i)("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")

                sql = ""
                ' LINEANUMERO is written as i + 1, so lines are numbered from 1 in table order.
                ' codventa is the value read back from the header batch.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " & _
                "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, " & _
                "IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO) " & _
                "VALUES (@PCODPRODUCTO, " & codventa & ", " & _
                "@PCODMONEDA, @PCANTIDAD, " & _
                "@PPRECIOVENTABRUTO, @PPRECIOVENTANETO, @PPRECIOVENTALISTA, @PCOSTOPROMEDIO, @PCOSTOULTIMO, " & _
                "@PIVA, @PDESC, @PPORCENCOMI, " & i & " + 1, @PLINEAPEDIDO) "

                cmd.Parameters.AddWithValue("@PCODPRODUCTO", detalles.Rows(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@PCODMONEDA", detalles.Rows(i)("codmoneda"))
                cmd.Parameters.AddWithValue("@PCANTIDAD", ValorSql(cantidad))
                cmd.Parameters.AddWithValue("@PPRECIOVENTABRUTO", ValorSql(precioventabruto))
                cmd.Parameters.AddWithValue("@PPRECIOVENTANETO", ValorSql(precioventaneto))
                cmd.Parameters.AddWithValue("@PPRECIOVENTALISTA", ValorSql(precioventalista))
                cmd.Parameters.AddWithValue("@PCOSTOPROMEDIO", ValorSql(costopromedio))
                cmd.Parameters.AddWithValue("@PCOSTOULTIMO", ValorSql(ultimocosto))
                cmd.Parameters.AddWithValue("@PIVA", ValorSql(iva))
                cmd.Parameters.AddWithValue("@PDESC", ValorSql(descuento))
                cmd.Parameters.AddWithValue("@PPORCENCOMI", ValorSql(porcencomi))
                cmd.Parameters.AddWithValue("@PLINEAPEDIDO", detalles.Rows(i)("LINEAPEDIDO"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            ' Stock is checked and updated in a second pass, after all detail rows are inserted. A
            ' shortage on any line therefore leaves every earlier write uncommitted.
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL " & _
                "WHERE CODSUCURSAL = " & codSucursal & " " & _
                "AND CODPRODUCTO = @PCODPRODUCTO"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCODPRODUCTO", detalles.Rows(i)("CODPRODUCTO"))
                cmd.CommandText = sql
                dr = cmd.ExecuteReader()
                ' Both start at zero, so a product with no PRODUCTOSUCURSAL row in this branch
                ' counts as having no stock.
                Dim existe As Integer = 0
                Dim existencia As Decimal = 0

                ' With no matching row, Read returns False and reading a column throws. The empty
                ' Catch swallows that and leaves existe and existencia at 0, and Finally closes
                ' the reader before the next command.
                Try
                    dr.Read()
                    ' ISNULL(CODPRODUCTO,0) gives 0 only for a row whose product code is NULL. Any
                    ' real code marks the row as existing and loads its quantity.
                    If dr("existe") = 0 Then
                        existe = 0
                    Else
                        existe = 1
                        existencia = dr("EXISTENCIA")
                    End If
                Catch
                Finally
                    dr.Close()
                End Try

                ' The unconverted quantity is compared with available stock. With 5 in stock, a
                ' quantity of 7 is refused and a quantity of 3 is accepted.
                Dim cantidad2 As Decimal = detalles.Rows(i)("cantidad")
                If cantidad2 > existencia Then 'Modifique para que no grabe si es que no tiene stock...
                    ' On a shortage the function exits without committing and returns 0, because
                    ' its return value was never assigned. The Finally block still calls Cerrar.
                    codventa = 0
                    MsgBox("El producto: " + detalles.Rows(i)("CODIGO") + " " + detalles.Rows(i)("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Function
                End If

                ' The quantity text is converted again for binding, because the first loop's
                ' variable is out of scope here.
                Dim cantidad As String
                cantidad = detalles.Rows(i)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' Without a stock row, a new row is created holding the negative of the sold
                ' quantity. Since a missing row counts as zero stock, this branch is reached only
                ' for quantities not above zero. Otherwise the quantity is subtracted from
                ' CANTIDAD, so 5 - 3 leaves 2.
                If existe = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA)" & _
                    " VALUES (@PCODPRODUCTO, " & codSucursal & ", CAST(@PCANTIDAD AS FLOAT) *-1, 0, " & "'" & fechaVenta & "', GETDATE())"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL" & _
                    " SET CANTIDAD = CANTIDAD - @PCANTIDAD " & _
                    "WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @PCODPRODUCTO"
                End If


                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCODPRODUCTO", detalles.Rows(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@PCANTIDAD", ValorSql(cantidad))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            'Inserta para cuenta a cobrar
            If estado = 0 And Val(modalidad) = 1 Then 'Credito-Cuota
                ' Only a sale with estado 0 and a modalidad whose Val is 1 gets instalments. Each
                ' detcobranza row becomes one FACTURACOBRAR row whose balance starts equal to its
                ' amount, so "150.000" is stored as 150000 in both IMPORTECUOTA and SALDOCUOTA.
                For i = 0 To detcobranza.Rows.Count - 1
                    ' After the loop, importe keeps the last instalment's amount, and that is the
                    ' amount passed to the audit entry. For a sale without instalments it is still
                    ' Nothing.
                    importe = detcobranza.Rows(i)("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                    "VALUES (" & codventa & ", @PCUOTA, " & codUsuario & ", " & "" & codEmpresa & ", @PVENCIMIENTO, " & _
                    "@PIMPORTE, @PIMPORTE, " & "GETDATE())"

                    cmd.Parameters.AddWithValue("@PCUOTA", detcobranza.Rows(i)("cuota"))
                    cmd.Parameters.AddWithValue("@PVENCIMIENTO", detcobranza.Rows(i)("vencimiento"))
                    cmd.Parameters.AddWithValue("@PIMPORTE", ValorSql(importe))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next
            End If

            ' A positive codpresupuesto points that budget to this sale. The command has no
            ' parameters here because the stock loop cleared them.
            If codpresupuesto > 0 Then

                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codventa & " " & _
                "WHERE CODPRESUPUESTO = " & codpresupuesto & " "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If


            'Auditoria
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", _
                                                                                        "SUCURSAL", _
                                                                                        "CODSUCURSAL", _
                                                                                        codSucursal, _
                                                                                        codEmpresa), _
                                                                                        sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", _
                                                                                        "TIPOCOMPROBANTE", _
                                                                                        "CODCOMPROBANTE", _
                                                                                        codComprobante, _
                                                                                        codEmpresa) & "  ", _
                                                                                        numero, _
                                                                                        sentFuncion.Descripcion_Tabla("DESMONEDA", _
                                                                                        "MONEDA", _
                                                                                        "CODMONEDA", _
                                                                                        codMoneda, _
                                                                                        codEmpresa), _
                                                                                        cotizacion1, _
                                                                                        cotizacion2, _
                                                                                        fechaVenta, _
                                                                                        Now.ToShortDateString, _
                                                                                        "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", _
                                                                                        "CLIENTES", _
                                                                                        "CODCLIENTE", _
                                                                                        codCliente, _
                                                                                        codEmpresa), _
                                                                                        importe, _
                                                                                        CStr(detalles.Rows.Count), _
                                                                                        1, _
                                                                                        0, _
                                                                                        0, _
                                                                                        codUsuario, _
                                                                                        codEmpresa, _
                                                                                        cmd)



            ' The audit call above receives cmd, which still carries this sale's connection and
            ' transaction. Commit then makes the header, details, stock changes, instalments and
            ' budget link permanent together.
            myTrans.Commit()

            ' This is the only path that returns codventa; the stock refusal and the SQL error
            ' paths return 0.
            insertar_ANTES = codventa


        Catch err As SqlException

            ' Only SqlException is caught here. Conversion errors and any other exception reach
            ' the caller after Finally runs.
            MsgBox("Error" & vbCrLf & err.Message)
            Try
                ' Rolls back by the transaction's name. If the rollback itself fails while the
                ' connection still exists, that error is shown and 0 is returned. Otherwise the
                ' original error is shown a second time before returning 0.
                myTrans.Rollback("Comprobanteventas")
            Catch exRoll As SqlException
                If Not myTrans.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & exRoll.Message)
                    insertar_ANTES = 0
                    Exit Function
                End If
            End Try
            MsgBox("Error" & vbCrLf & err.Message)
            insertar_ANTES = 0
        Finally
            ' Runs on every exit, including the stock refusal's Exit Function and exceptions that
            ' are not caught here.
            ser.Cerrar(cnn)
        End Try

    End Function
#End Region

End Class
