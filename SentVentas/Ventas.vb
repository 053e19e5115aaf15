' Records a sale in one SQL Server transaction. insertar_ANTES reserves a new CODVENTA and a
' receipt number, then writes the VENTAS header and the VENTASDETALLE lines. It checks and lowers
' branch stock, writes installment rows in one case, links an optional quote and logs an audit
' movement before committing. Every statement goes through one SqlCommand tied to the same
' connection and transaction, so readers are closed before the next statement runs. A SqlException
' rolls back and returns 0; a stock shortage leaves before the commit and also returns 0.
Imports System.Data.SqlClient
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports BD.ABD
Imports SentAuditoria


Partial Public Class Ventas

#Region "Variables"
    ''' <summary>
    ''' Class-level working state. insertar_ANTES reuses sql, cnn, dr, ser-opened connections and b,
    ''' but declares its own local codA, cmd, myTrans and a String costo_promedio that shadow the
    ''' same-named fields inside the method.
    ''' </summary>
    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn, cnn2 As SqlConnection
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    Dim fecha As DateTime
    Dim b As DateTime
    Public mIVA As DataTable
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtDetalle As DataTable
    Dim dtProducto As DataTable
    Dim dtPrioridad As DataTable
    Dim dtPrecio As DataTable
    Dim dtFormaCobro As DataTable
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    Dim dtPresupuestoVenta As DataTable
    Dim dtEnvase As DataTable
    Dim dt As DataTable
    Dim sqlc As SqlConnection
#End Region

#Region "insertar"
    ''' <summary>
    ''' Returns the new CODVENTA once everything is committed, or 0 on a stock shortage or
    ''' SqlException. The detalles rows must carry cantidad, price, cost and percentage columns as
    ''' text in "1.234,56" form, plus Codproducto, codmoneda, LINEAPEDIDO, CODIGO and DESCRIPCION.
    ''' detcobranza needs cuota, vencimiento and importe.
    ''' </summary>
    Public Function insertar_ANTES(ByVal codMoneda As Long, _
                             ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long, _
                             ByVal codSucursal As Integer, _
                             ByVal codCliente As Long, _
                             ByVal codComprobante As Integer, _
                             ByVal numVenta As String, _
                             ByVal fechaVenta As Date, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal total_exenta As String, _
                             ByVal total_gravada As String, _
                             ByVal total_iva As String, _
                             ByVal total_descuento As String, _
                             ByVal porcendescuento As String, _
                             ByVal codvendedor As Integer, _
                             ByVal estado As Integer, _
                             ByVal tipoVenta As String, _
                             ByVal detalles As DataTable, _
                             ByVal detcobranza As DataTable, _
                             ByVal modalidad As String, _
                             ByVal codigo_ip As String, _
                             ByVal tipoprecio As Integer, _
                             ByVal direnvio As String, _
                             ByVal codigo_ip2 As String, _
                             ByVal codCompro As Integer, _
                             ByVal comisionprofesional As String, _
                             ByVal codClienteprofesional As String, _
                             ByVal codruta As Long, _
                             ByVal codcondicion As Long, _
                             ByVal codlista As Long, _
                             ByVal codchofer As Long, _
                             ByVal numSucursal As String, _
                             ByVal promedioComision As String, _
                             ByVal numSucursalPertenece As String, _
                             ByVal NroTimbrado As String, _
                             Optional codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long

        Dim codA As Long
        Dim numero, importe As String

        ' Si llega un cero lo cambia por un NULL
        If codPedido = "0" Then
            ' "NULL" is an internal marker that later becomes DBNull.Value in the @PCODPEDIDO
            ' parameter. It is not sent as SQL text.
            codPedido = "NULL"
        End If

        Dim cmd As New SqlCommand
        'verifica si el cliente profesional es indefinido
        If CDbl(codClienteprofesional) = 0 Then
            codClienteprofesional = "NULL"
        End If
        ser = New BD.ABD
        cnn = New SqlConnection
        ' The single connection from ser.Abrir carries every statement below and is closed by
        ' ser.Cerrar in the Finally block.
        cnn = ser.Abrir
        costo_promedio = 0

        b = Now
        strFecha = b.ToString(formato)

        '21-03-2018

        Dim myTrans As SqlTransaction
        ' The transaction name is reused by Rollback in the Catch block. Every command must set
        ' cmd.Transaction, because a command on a connection with a pending transaction fails
        ' without it.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        'convierte bien el promedio de comisión.
        promedioComision = promedioComision.Replace(".", "")


        ' Removing the dots before swapping the comma keeps the new decimal point from being
        ' stripped. For example, "1.234,56" becomes "1234,56" and then "1234.56".
        promedioComision = promedioComision.Replace(",", ".")

        Try
            sql = ""
            sql &= "DECLARE @EXISTE NUMERIC(18), " & vbCrLf
            sql &= "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf
            sql &= "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf
            sql &= "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf
            sql &= "@NUMORDEN NUMERIC(18), " & vbCrLf
            sql &= "@NUMSUCURSAL AS CHAR(3), " & vbCrLf
            sql &= "@NROTIMBRADO AS CHAR(3) " & vbCrLf
            sql &= "SET @NUMSUCURSAL = @PNUMSUCURSAL" & vbCrLf
            ' UPDLOCK with HOLDLOCK keeps the range lock until commit or rollback. A second caller
            ' computing MAX+1 at the same moment waits instead of getting the same CODVENTA.
            sql &= "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) "
            sql &= "SET @CONDICION = 10 " & vbCrLf
            sql &= "SET @NROTIMBRADO = @PNROTIMBRADO " & vbCrLf
            ' A missing DETPC row or a DETPC row whose ULTIMO is null starts the sequence
            ' at 1.
            sql &= "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf
            ' The DETPC counter row is keyed by empresa, sucursal, the @PIP value and codCompro,
            ' so each IP value keeps its own sequence per comprobante type.
            sql &= "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf
            sql &= "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf
            sql &= "AND D.IP = @PIP " & vbCrLf
            sql &= "AND D.CODCOMPROBANTE = " & codCompro & "), 1) " & vbCrLf
            ' This loop probes candidate numbers until one is unused. @CONDICION changes from 10
            ' to 20 only when no VENTAS row already has that number.
            sql &= "WHILE @CONDICION = 10 " & vbCrLf
            sql &= "	BEGIN " & vbCrLf
            ' The number is branch (CHAR(3)) plus timbrado (CHAR(3), so longer input is cut to
            ' three characters) plus the order number zero-padded to six digits. For example,
            ' "001", "002" and 45 give "001002000045".
            sql &= "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 6 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf
            ' The duplicate check uses codComprobante, while the DETPC counter uses codCompro. If
            ' DETPC says 44 but "…000045" already exists, 46 is tried next, and so on.
            sql &= "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf
            sql &= "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf
            sql &= "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf
            sql &= "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf
            sql &= "		IF @EXISTE = 0 " & vbCrLf
            sql &= "			BEGIN " & vbCrLf
            sql &= "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf
            sql &= "				SET @CONDICION = 20 " & vbCrLf
            sql &= "			END " & vbCrLf
            sql &= "		ELSE " & vbCrLf
            sql &= "			BEGIN " & vbCrLf
            sql &= "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf
            sql &= "			END " & vbCrLf
            sql &= "	END " & vbCrLf
            ' The header stores the full number in NUMVENTA and the bare order number in
            ' NUMVENTATIMBRADO. fechaVenta goes in as its default string form in quotes, so the
            ' server must parse that format. Afterwards DETPC.ULTIMO is set to the order number
            ' actually used, and a final SELECT returns CODVENTA and the number.
            sql &= "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS) " & _
                   " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & fechaVenta & "', @PPORCENDESCUENTO, " & codvendedor & ", @PTIPOVENTA, @PCOTIZACION1, @PCOTIZACION2, @PMODALIDAD, @PTOTALEXENTA, @PTOTALGRAVADA, @PTOTALIVA, @PTOTALDESCUENTO, " & estado & ", GETDATE(), " & tipoprecio & ", @PDIRENVIO, @PCOMISIONPROFESIONAL, @PCODCLIENTEPROFESIONAL, " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer & ", @PPROMEDIOCOMISION, @PCODPEDIDO, " & entregado & ", @PCUOTAS) UPDATE DETPC " & _
                   "SET ULTIMO =  @NUMORDEN WHERE IP = @PIP " & _
                   "AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & " " & _
                   "AND CODCOMPROBANTE = " & codCompro & " " & _
                   "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.Parameters.Clear()
            ' If(x, "") turns a Nothing argument into an empty string, since AddWithValue cannot
            ' take Nothing. Totals and rates go to the server as text and are converted there.
            cmd.Parameters.AddWithValue("@PNUMSUCURSAL", If(numSucursalPertenece, ""))
            cmd.Parameters.AddWithValue("@PNROTIMBRADO", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@PIP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@PMODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@PDIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@PPORCENDESCUENTO", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@PTIPOVENTA", If(tipoVenta, ""))
            cmd.Parameters.AddWithValue("@PCOTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@PCOTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@PTOTALEXENTA", If(total_exenta, ""))
            cmd.Parameters.AddWithValue("@PTOTALGRAVADA", If(total_gravada, ""))
            cmd.Parameters.AddWithValue("@PTOTALIVA", If(total_iva, ""))
            cmd.Parameters.AddWithValue("@PTOTALDESCUENTO", If(total_descuento, ""))
            cmd.Parameters.AddWithValue("@PCOMISIONPROFESIONAL", If(comisionprofesional, ""))
            ' Both "NULL" markers become DBNull.Value here, so the database receives a real NULL.
            cmd.Parameters.AddWithValue("@PCODCLIENTEPROFESIONAL", If(codClienteprofesional = "NULL", DBNull.Value, CObj(codClienteprofesional)))
            cmd.Parameters.AddWithValue("@PPROMEDIOCOMISION", If(promedioComision, ""))
            cmd.Parameters.AddWithValue("@PCODPEDIDO", If(codPedido = "NULL", DBNull.Value, CObj(codPedido)))
            cmd.Parameters.AddWithValue("@PCUOTAS", If(cuotas, ""))
            cmd.CommandText = sql
            ' The batch's only result set is the closing SELECT, because SET and assignment
            ' SELECTs return no rows. The reader must be closed before the next command on this
            ' connection.
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                codA = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            Dim i, j As Integer
            Dim costo_promedio, ultimo_costo, precioventalista, preciobruto, precioneto, cantidad, poriva, pordesc, porcencomi, desuentoventas As String
            ' One VENTASDETALLE row is written per detail line, all before any stock is checked.
            For j = 0 To detalles.Rows.Count - 1
                '25.052012
                cantidad = detalles.Rows(j).Item("cantidad")
                ' Each numeric column follows the same dot-then-comma rewrite. For example,
                ' cantidad "2,5" becomes "2.5" and "1.000" becomes "1000".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                preciobruto = detalles.Rows(j).Item("precioventabruto")
                preciobruto = preciobruto.Replace(".", "")
                preciobruto = preciobruto.Replace(",", ".")
                precioneto = detalles.Rows(j).Item("precioventaneto")
                precioneto = precioneto.Replace(".", "")
                precioneto = precioneto.Replace(",", ".")
                precioventalista = detalles.Rows(j).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")
                costo_promedio = detalles.Rows(j).Item("costopromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                ultimo_costo = detalles.Rows(j).Item("ultimocosto")
                ultimo_costo = ultimo_costo.Replace(".", "")
                ultimo_costo = ultimo_costo.Replace(",", ".")
                poriva = detalles.Rows(j).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")
                pordesc = detalles.Rows(j).Item("pordesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")
                porcencomi = detalles.Rows(j).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                sql = ""
                ' LINEANUMERO is sent as text such as "2 + 1", which SQL evaluates, so lines are
                ' numbered from 1 in the order of detalles.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, " & _
                                "CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, " & _
                                "PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], " & _
                                "PORCENCOMI, LINEANUMERO, LINEAPEDIDO) " & _
                                "VALUES (@CODPRODUCTO, " & codA & ", " & "" & _
                                "@CODMONEDA, " & "" & _
                                "@CANTIDAD, " & "" & _
                                "@PRECIOBRUTO, " & "" & _
                                "@PRECIONETO, " & "" & _
                                "@PRECIOLISTA, " & "" & _
                                "@COSTOPROMEDIO, " & "" & _
                                "@COSTOULTIMO, " & "" & _
                                "@PORIVA, " & "" & _
                                "@PORDESC, " & "" & _
                                "@PORCENCOMI, " & _
                                j & " + 1, " & _
                                "@LINEAPEDIDO) "
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(j).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalles.Rows(j).Item("codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@PRECIOBRUTO", preciobruto)
                cmd.Parameters.AddWithValue("@PRECIONETO", precioneto)
                cmd.Parameters.AddWithValue("@PRECIOLISTA", precioventalista)
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", costo_promedio)
                cmd.Parameters.AddWithValue("@COSTOULTIMO", ultimo_costo)
                cmd.Parameters.AddWithValue("@PORIVA", poriva)
                cmd.Parameters.AddWithValue("@PORDESC", pordesc)
                cmd.Parameters.AddWithValue("@PORCENCOMI", porcencomi)
                cmd.Parameters.AddWithValue("@LINEAPEDIDO", detalles.Rows(j).Item("LINEAPEDIDO"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            Dim t As Integer
            Dim existencia, cantidadVenta As Decimal
            ' The second pass checks and adjusts PRODUCTOSUCURSAL for each detail line, in the
            ' same order as the first pass.
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA " & _
                       "FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND " & _
                       "CODPRODUCTO = @CODPRODUCTO"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                t = 0
                existencia = 0
                Try
                    ' When the branch has no row for the product, Read finds nothing and reading
                    ' "existe" throws. The empty Catch absorbs this, so t and existencia stay 0.
                    dr.Read()
                    If dr("existe") = 0 Then
                        t = 0
                    Else
                        t = 1
                        existencia = dr("EXISTENCIA")
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                cantidadVenta = detalles.Rows(i).Item("cantidad")
                ' cantidadVenta is converted from the row's text with the current culture. A
                ' shortage sets codA to 0, shows a message and jumps out of the Try without
                ' committing, so the function returns its default of 0.
                If cantidadVenta > existencia Then
                    codA = 0
                    MsgBox("El producto: " + detalles.Rows(i).Item("CODIGO") + " " + detalles.Rows(i).Item("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Try
                End If
                'convierte la cantidad de str en dec
                '25.05.2012
                cantidad = detalles.Rows(i).Item("cantidad")
                'elimina los puntos de miles
                cantidad = cantidad.Replace(".", "")

                cantidad = cantidad.Replace(",", ".")
                ' t = 0 inserts a new branch row holding the negative quantity with STOCKINICIAL
                ' 0. Otherwise the sold quantity is subtracted from the existing CANTIDAD.
                If t = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                            "VALUES (@CODPRODUCTO, " & codSucursal & ", @CANTIDAD *-1, 0, '" & fechaVenta & "', GETDATE())"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                    "WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                End If
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                ' The stock statement is given the Decimal cantidadVenta, not the rewritten text
                ' in cantidad.
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidadVenta)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Installments are written only when estado is 0 and modalidad evaluates to 1 with
            ' Val. One FACTURACOBRAR row is written per detcobranza row.
            If estado = 0 And Val(modalidad) = 1 Then
                For i = 0 To detcobranza.Rows.Count - 1
                    'convierte el importe a str en dec
                    importe = detcobranza.Rows(i).Item("importe")
                    'elimina los puntos de miles
                    importe = importe.Replace(".", "")
                    'Convierte la coma decimal a punto
                    importe = importe.Replace(",", ".")
                    sql = ""
                    ' IMPORTECUOTA and SALDOCUOTA start out equal, so each new installment's
                    ' balance is its full amount.
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                   "VALUES (" & CLng(codA) & ", @CUOTA, " & codUsuario & ", " & "" & _
                          "" & codEmpresa & ", @VENCIMIENTO, " & "" & _
                          "@IMPORTE, @IMPORTE, " & "GETDATE())"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CUOTA", detcobranza.Rows(i).Item("cuota"))
                    cmd.Parameters.AddWithValue("@VENCIMIENTO", detcobranza.Rows(i).Item("vencimiento"))
                    cmd.Parameters.AddWithValue("@IMPORTE", importe)
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If

            'actualiza el presupuesto
            If codpresupuesto > 0 Then
                sql = ""
                ' A positive codpresupuesto links that quote to the new sale by storing codA in
                ' CODVENTAS.
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codA & " WHERE " & _
                       "CODPRESUPUESTO = " & codpresupuesto & " "
                cmd.Parameters.Clear()
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' The audit call receives cmd, which still carries the open connection and
            ' transaction. importe holds the last installment's converted amount, or Nothing when
            ' no installment was written, and the line count is taken from detalles.
            auditoria.InsertarMovimiento("Ventas", _
            sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
            sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numero, _
            sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
            cotizacion1, cotizacion2, CStr(fechaVenta), Now.ToShortDateString, _
            "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), _
            importe, CStr(detalles.Rows.Count), 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' The commit happens only after the header, details, stock, installments, quote link
            ' and audit have all run.
            myTrans.Commit()
            insertar_ANTES = codA
            Exit Try

        Catch ex As SqlException
            ' Only SqlException is caught here. Other exception types pass to the caller after the
            ' Finally block closes the connection.
            MsgBox("Error" & vbCrLf & ex.Message)
            Try
                ' Rolling back by the name given to BeginTransaction undoes every statement in the
                ' batch, including the DETPC counter update.
                myTrans.Rollback("Comprobanteventas")
            Catch exRollback As SqlException
                ' If the rollback itself fails while the transaction still has a connection, the
                ' method returns 0 at once. Otherwise it reports the original error and returns 0
                ' below.
                If Not myTrans.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & exRollback.Message)
                    insertar_ANTES = 0
                    Exit Function
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            insertar_ANTES = 0
            Exit Try
        Finally
            ' Runs on every path out of the Try, including the stock-shortage exit, and hands the
            ' connection back to ser.Cerrar.
            ser.Cerrar(cnn)
        End Try
    End Function


#End Region


End Class
