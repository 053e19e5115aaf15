' Records a distributor sale in a single SQL Server transaction and returns the new sale code, or
' 0 when it stops. The steps run in a fixed order: allocate the sale code and receipt number and
' insert the VENTAS header, then insert the detail lines, then check and reduce branch stock, then
' add installments for credit sales, then link the quotation, then write the audit entry, and
' finally commit. The header must come first because every later insert uses the code it returns.
' ValorNumerico turns each incoming value into a SQL parameter value.
Imports BD
Imports System.Data
Imports System.Data.SqlClient
Imports Funcion
Imports SentRangoComprobanteDetalle
Imports SentAuditoria

Partial Public Class VentasDistribuidora

    ''' <summary>
    ''' insertar_ANTES reuses the fields sql, cnn and dr. Inside that method, the fields cmd,
    ''' myTrans and costo_promedio are hidden by local variables with the same names.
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
    Dim fecha, b As Date

    Public mIVA As DataTable
    Dim dtCodigo, dtDescripcion, dtDetalle, dtProducto, dtPrioridad As DataTable
    Dim dtPrecio, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito As DataTable
    Dim dtPresupuestoVenta, dtEnvase, dt As DataTable
    Dim sqlc As SqlConnection

    ''' <summary>
    ''' Returns the new CODVENTA after the commit. It returns 0 after a SqlException or a stock
    ''' shortage. Header amounts go to ValorNumerico as they arrive, so they must already use a dot
    ''' as the decimal mark to be stored as numbers. Only promedioComision is converted here from
    ''' the "1.234,5" style.
    ''' </summary>
    Public Function insertar_ANTES(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, _
    ByVal numVenta As String, ByVal fechaVenta As Date, _
    ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
    ByVal total_exenta As String, ByVal total_gravada As String, _
    ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, _
    ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, _
    ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long, _
    ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal NroTimbrado As String, Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long

        ' ValorNumerico turns the text "NULL" into DBNull, so a default order code of "0" is
        ' stored as a NULL CODPEDIDO.
        If codPedido = "0" Then codPedido = "NULL"
        Dim cmd As New SqlCommand
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir

        costo_promedio = 0

        ' Val returns 0 for "0", for empty text and for non-numeric text, so in each of these
        ' cases the professional client is stored as NULL.
        If Val(codClienteprofesional) = 0 Then
            codClienteprofesional = "NULL"
        End If

        b = Date.Parse(Now, formato)
        strFecha = b

        ' Every command below runs on this named transaction through cmd.Transaction. The rollback
        ' in the Catch block uses the same name.
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")

        cmd.Connection = cnn
        cmd.Transaction = myTrans

        ' Removes thousands separators and then makes the comma the decimal point. For example,
        ' "1.234,5" becomes "1234.5", which ValorNumerico parses as 1234.5. The If guard turns
        ' Nothing into empty text.
        promedioComision = If(promedioComision, "").Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")
        Try

            sql = ""
            ' The batch takes MAX(CODVENTA)+1 under UPDLOCK and HOLDLOCK, so other transactions
            ' that try to allocate a code wait until this one ends. The order number starts at
            ' DETPC.ULTIMO+1 for the company, branch, IP and codCompro, or at 1 when no DETPC row
            ' exists. The loop builds the branch code, then the timbrado (both CHAR(3)), then the
            ' order padded to six digits. It raises the order until no VENTAS row has that number
            ' for the branch and codComprobante. For example, "001", "002" and 45 give
            ' "001002000045".
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf _
                & "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf _
                & "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf _
                & "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf _
                & "@NUMORDEN NUMERIC(18), " & vbCrLf _
                & "@NUMSUCURSAL AS CHAR(3), " & vbCrLf _
                & "@NROTIMBRADO AS CHAR(3) " & vbCrLf _
                & "SET @NUMSUCURSAL = @pNUMSUCURSAL" & vbCrLf _
                & "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) " _
                & "SET @CONDICION = 10 " & vbCrLf _
                & "SET @NROTIMBRADO = @pNROTIMBRADO " & vbCrLf _
                & "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf _
                & "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf _
                & "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf _
                & "AND D.IP = @pIP " & vbCrLf _
                & "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbCrLf _
                & "IF @NUMORDEN IS NULL SET @NUMORDEN = 1 " & vbCrLf _
                & "WHILE @CONDICION = 10 " & vbCrLf _
                & "	BEGIN " & vbCrLf _
                & "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 6 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf _
                & "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf _
                & "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf _
                & "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf _
                & "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf _
                & "		IF @EXISTE = 0 " & vbCrLf _
                & "			BEGIN " & vbCrLf _
                & "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf _
                & "				SET @CONDICION = 20 " & vbCrLf _
                & "			END " & vbCrLf _
                & "		ELSE " & vbCrLf _
                & "			BEGIN " & vbCrLf _
                & "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf _
                & "			END " & vbCrLf _
                & "	END " & vbCrLf _
                & "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS) " _
            & " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & fechaVenta & "', @pPORCENDESCUENTO, " & codvendedor & ", @pTIPOVENTA, @pCOTIZACION1, " _
            & "@pCOTIZACION2, @pMODALIDAD, @pTOTALEXENTA, @pTOTALGRAVADA, @pTOTALIVA, @pTOTALDESCUENTO, " & estado & ", GETDATE(), " & tipoprecio & ", @pDIRENVIO, @pCOMISIONPROFESIONAL, @pCODCLIENTEPROFESIONAL, " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer & ", @pPROMEDIOCOMISION, @pCODPEDIDO, " & entregado & ", @pCUOTAS) " _
            & "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @pIP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codCompro & " " _
            & "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' The header row stores the full number in NUMVENTA and the bare order in
            ' NUMVENTATIMBRADO. Next, DETPC.ULTIMO is set to the order that was used, so the next
            ' sale on that IP starts after it. The final SELECT returns CODIGO and NUMERO to the
            ' reader below.
            cmd.CommandText = sql
            ' Text columns get an empty string in place of Nothing. Numeric columns pass through
            ' ValorNumerico, so "NULL" is stored as a database NULL.
            cmd.Parameters.AddWithValue("@pNUMSUCURSAL", If(numSucursalPertenece, ""))
            cmd.Parameters.AddWithValue("@pNROTIMBRADO", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@pIP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@pMODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@pDIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@pPORCENDESCUENTO", ValorNumerico(porcendescuento))
            cmd.Parameters.AddWithValue("@pTIPOVENTA", ValorNumerico(tipoVenta))
            cmd.Parameters.AddWithValue("@pCOTIZACION1", ValorNumerico(cotizacion1))
            cmd.Parameters.AddWithValue("@pCOTIZACION2", ValorNumerico(cotizacion2))
            cmd.Parameters.AddWithValue("@pTOTALEXENTA", ValorNumerico(total_exenta))
            cmd.Parameters.AddWithValue("@pTOTALGRAVADA", ValorNumerico(total_gravada))
            cmd.Parameters.AddWithValue("@pTOTALIVA", ValorNumerico(total_iva))
            cmd.Parameters.AddWithValue("@pTOTALDESCUENTO", ValorNumerico(total_descuento))
            cmd.Parameters.AddWithValue("@pCOMISIONPROFESIONAL", ValorNumerico(comisionprofesional))
            cmd.Parameters.AddWithValue("@pCODCLIENTEPROFESIONAL", ValorNumerico(codClienteprofesional))
            cmd.Parameters.AddWithValue("@pPROMEDIOCOMISION", ValorNumerico(promedioComision))
            cmd.Parameters.AddWithValue("@pCODPEDIDO", ValorNumerico(codPedido))
            cmd.Parameters.AddWithValue("@pCUOTAS", ValorNumerico(cuotas))
            ' The reader is closed before any further command runs, because ADO.NET refuses a new
            ' command while a reader is still open on the connection.
            dr = cmd.ExecuteReader
            Dim codigo As Long
            Dim numero As String
            If dr.HasRows Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If
            ' Later commands reuse the same names, so these parameters are removed to stop the
            ' header's parameters from carrying over.
            cmd.Parameters.Clear()

            Dim precioVentaBruto, precioVentaNeto, precioVentaLista, cantidad, costo_promedio, costo_ultimo, iva, descu, porcenComi As String
            Dim bandera As Integer
            Dim Existencia, cantidadVenta As Decimal
            ' Each row of detalles becomes one VENTASDETALLE row under the new code. Every amount
            ' cell is read as text in "1.234,56" style and turned into "1234.56" before it is
            ' bound.
            For i = 0 To detalles.Rows.Count - 1 'DATATABLE que almacena los productos que van a ser vendidos
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "") 'CANTIDAD DE PRODUCTOS VENDIDOS
                cantidad = cantidad.Replace(",", ".")
                precioVentaBruto = detalles.Rows(i).Item("precioventabruto")
                precioVentaBruto = precioVentaBruto.Replace(".", "") 'PRECIO
                precioVentaBruto = precioVentaBruto.Replace(",", ".")
                precioVentaNeto = detalles.Rows(i).Item("precioventaneto")
                precioVentaNeto = precioVentaNeto.Replace(".", "")
                precioVentaNeto = precioVentaNeto.Replace(",", ".")
                precioVentaLista = detalles.Rows(i).Item("precioventalista")
                precioVentaLista = precioVentaLista.Replace(".", "")
                precioVentaLista = precioVentaLista.Replace(",", ".")
                costo_promedio = detalles.Rows(i).Item("costopromedio") 'COSTO DE PRODUCTO VENDIDO.
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                costo_ultimo = detalles.Rows(i).Item("ultimocosto") 'ULTIMO COSTO
                costo_ultimo = costo_ultimo.Replace(".", "")
                costo_ultimo = costo_ultimo.Replace(",", ".")
                iva = detalles.Rows(i).Item("poriva") 'PORCENTAJE DE IVA
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")
                descu = detalles.Rows(i).Item("pordesc") 'PORCENTAJE DE DESCUENTO
                descu = descu.Replace(".", "")
                descu = descu.Replace(",", ".")
                porcenComi = detalles.Rows(i).Item("porcencomi") 'COMISION
                porcenComi = porcenComi.Replace(".", "")
                porcenComi = porcenComi.Replace(",", ".")
                sql = ""
                ' LINEANUMERO is i + 1, which numbers the lines from 1 in the order they appear in
                ' detalles.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO) " _
                & "VALUES (@pCODPRODUCTO, " _
                & codigo & ", " _
                & "@pCODMONEDA, " _
                & "@pCANTIDAD, " _
                & "@pPRECIOVENTABRUTO, " _
                & "@pPRECIOVENTANETO, " _
                & "@pPRECIOVENTALISTA, " _
                & "@pCOSTOPROMEDIO, " _
                & "@pCOSTOULTIMO, " _
                & "@pIVA, " _
                & "@pDESC, " _
                & "@pPORCENCOMI, " _
                & i & " + 1, " _
                & "@pLINEAPEDIDO) "
                cmd.CommandText = sql
                ' The parameters are cleared on every row because each row adds the same names
                ' again.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCODPRODUCTO", ValorNumerico(detalles.Rows(i).Item("Codproducto")))
                cmd.Parameters.AddWithValue("@pCODMONEDA", ValorNumerico(detalles.Rows(i).Item("codmoneda")))
                cmd.Parameters.AddWithValue("@pCANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@pPRECIOVENTABRUTO", ValorNumerico(precioVentaBruto))
                cmd.Parameters.AddWithValue("@pPRECIOVENTANETO", ValorNumerico(precioVentaNeto))
                cmd.Parameters.AddWithValue("@pPRECIOVENTALISTA", ValorNumerico(precioVentaLista))
                cmd.Parameters.AddWithValue("@pCOSTOPROMEDIO", ValorNumerico(costo_promedio))
                cmd.Parameters.AddWithValue("@pCOSTOULTIMO", ValorNumerico(costo_ultimo))
                cmd.Parameters.AddWithValue("@pIVA", ValorNumerico(iva))
                cmd.Parameters.AddWithValue("@pDESC", ValorNumerico(descu))
                cmd.Parameters.AddWithValue("@pPORCENCOMI", ValorNumerico(porcenComi))
                cmd.Parameters.AddWithValue("@pLINEAPEDIDO", ValorNumerico(detalles.Rows(i).Item("LINEAPEDIDO")))
                cmd.ExecuteNonQuery()
            Next

            ' EXISTENCIA DE CADA PRODUCTO II------------------------
            ' BUSCAR EN PRODUCTOSUCURSAL EXISTENCIA DE C/PRODUCTO X SUCURSAL I
            ' SI NO HAY -> GUARDA EL STOCKS DIRECTAMENTE EN PRODUCTOSUCURSAL
            ' SI EXISTE UN PRODUCTO X SUCURSAL -> HACE UN UPDATE.=

            For i = 0 To detalles.Rows.Count - 1
                ' Reads the current stock for this branch and product. A missing row produces no
                ' data to read.
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @pCODPRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCODPRODUCTO", ValorNumerico(detalles.Rows(i).Item("CODPRODUCTO")))
                dr = cmd.ExecuteReader
                bandera = 0
                Existencia = 0
                ' When no row exists, dr.Read returns False and reading the item throws. The empty
                ' Catch absorbs that error and leaves bandera at 0 and Existencia at 0. Finally
                ' always closes the reader.
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        bandera = 0
                    Else
                        bandera = 1
                        Existencia = dr.Item("EXISTENCIA")
                    End If
                Catch

                Finally
                    dr.Close()
                End Try

                ' This takes the raw cell value, not the normalized text. A product with no stock
                ' row therefore passes the check only when its quantity is 0 or less.
                cantidadVenta = detalles.Rows(i).Item("cantidad")
                If cantidadVenta > Existencia Then
                    codigo = 0
                    ' Exit Function returns the Long default of 0 before Commit is reached. The
                    ' detail rows inserted above stay inside the uncommitted transaction, and the
                    ' outer Finally still closes the connection.
                    MsgBox("El producto: " + detalles.Rows(i).Item("CODIGO") + " " + detalles.Rows(i).Item("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Function
                End If

                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' When no stock row exists, a new row is created with the sold quantity negated,
                ' so a sale of 5 leaves CANTIDAD at -5. When the row exists, the quantity is
                ' subtracted from it.
                If bandera = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " _
                    & "VALUES (@pCODPRODUCTO, " _
                    & codSucursal & ", " _
                    & "@pCANTIDAD *-1, " _
                    & "0, " _
                    & "'" & fechaVenta & "', " _
                    & "GETDATE())"
                Else

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @pCANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @pCODPRODUCTO"
                End If
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCODPRODUCTO", ValorNumerico(detalles.Rows(i).Item("Codproducto")))
                cmd.Parameters.AddWithValue("@pCANTIDAD", ValorNumerico(cantidad))
                cmd.ExecuteNonQuery()
            Next


            'CREDITO
            Dim importe As String
            ' Installments are written only when estado is 0 and modalidad evaluates to 1. Each
            ' detcobranza row becomes a FACTURACOBRAR installment whose SALDOCUOTA starts equal to
            ' its IMPORTECUOTA.
            If estado = 0 And Val(modalidad) = 1 Then ' Venta al crédito
                For i = 0 To detcobranza.Rows.Count - 1
                    importe = detcobranza.Rows(i).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " _
                    & "VALUES (" & codigo & ", " _
                    & "@pCUOTA, " _
                    & "" & codUsuario & ", " _
                    & "" & codEmpresa & ", " _
                    & "@pVENCIMIENTO, " _
                    & "@pIMPORTE, " _
                    & "@pIMPORTE, " _
                    & "GETDATE())" ' creacion con fecha de hoy.

                    ' The due date is bound as the raw cell value, while the amount goes through
                    ' ValorNumerico after the separators are converted.
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCUOTA", ValorNumerico(detcobranza.Rows(i).Item("cuota")))
                    cmd.Parameters.AddWithValue("@pVENCIMIENTO", detcobranza.Rows(i).Item("vencimiento"))
                    cmd.Parameters.AddWithValue("@pIMPORTE", ValorNumerico(importe))
                    cmd.ExecuteNonQuery()
                Next
            End If

            ' Clears the installment parameters so the presupuesto UPDATE and the audit call start
            ' with an empty parameter list.
            cmd.Parameters.Clear()

            'Acualizar el código de venta del presupuesto
            If codpresupuesto > 0 Then
                ' Records the new sale code on the quotation it came from. This runs only when a
                ' positive codpresupuesto was passed.
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codigo & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' The audit entry receives cmd, which still carries the open transaction, so it is
            ' committed or rolled back together with the sale. The importe argument holds the last
            ' installment amount assigned in the credit loop.
            auditoria.InsertarMovimiento("Ventas",
                                     (sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)),
                                     (sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa)) & "  ",
                                     numero,
                                     sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa),
                                     cotizacion1,
                                     cotizacion2,
                                     fechaVenta,
                                     Now.ToShortDateString,
                                     "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa),
                                     importe,
                                     detalles.Rows.Count,
                                     1, 0, 0,
                                     codUsuario,
                                     codEmpresa,
                                     cmd)

            ' The commit happens only after every insert and update above has succeeded. The new
            ' sale code is returned only at this point.
            myTrans.Commit()
            Return codigo
        Catch ex As SqlException
            MsgBox("Error" + vbCrLf + ex.Message)
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" + vbCrLf + ex2.Message)
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' The connection is closed on every exit path, including the Exit Function taken on a
            ' stock shortage.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Nothing and DBNull become DBNull, and values that are not strings pass through unchanged.
    ''' Trimmed text equal to "NULL" in any letter case becomes DBNull. Text that parses with the
    ''' invariant culture becomes a Decimal, and anything else is returned as the trimmed text.
    ''' NumberStyles.Float does not allow thousands separators, so "1234.5" returns 1234.5 but "1,5"
    ''' comes back as text. For that reason callers convert the separators before calling this.
    ''' </summary>
    Private Shared Function ValorNumerico(ByVal valor As Object) As Object
        If valor Is Nothing OrElse IsDBNull(valor) Then Return DBNull.Value
        If Not TypeOf valor Is String Then Return valor
        Dim texto As String = CStr(valor).Trim()
        If texto.ToUpper() = "NULL" Then Return DBNull.Value
        Dim numero As Decimal
        If Decimal.TryParse(texto, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, numero) Then Return numero
        Return texto
    End Function


End Class
