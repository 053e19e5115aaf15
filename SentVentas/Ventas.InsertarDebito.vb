Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class Ventas


    Public Function insertar_Debito(ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal codSucursal As Int32, ByVal codCliente As Int64, ByVal codComprobante As Integer,
       ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String,
       ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer,
       ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Int32,
       ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Int32, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Int64,
       ByVal codcondicion As Int64, ByVal codlista As Int64, ByVal codchofer As Int64, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String,
       ByVal PuntoExpedicion2 As String, ByVal numCaja As Int64, ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable,
       ByVal dtNotaCredito As DataTable, ByVal codCobrador As String, ByVal stocknegativo As String, ByVal _importe As String, ByVal _iva As String, ByVal dtMaq As DataTable,
       ByVal BOLETA As String, ByVal ForPago As String, ByVal _exento As String, ByVal horario As String, ByVal _llamar As String, ByVal _llamardesde As String,
       ByVal _llamarhasta As String, ByVal cobrodesde As String, ByVal cobrohasta As String, ByVal ModPago As String, ByVal FecVcto As String, ByVal SucCob As String,
       ByVal TimbradoVenta As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, Optional ByVal codPedido As String = "0",
       Optional ByVal codpresupuesto As Int64 = 0, Optional ByVal entregado As Int64 = 0, Optional ByVal cuotas As String = "0", Optional ByVal whatsapp As String = "", Optional ByVal ruc As String = "") As Int64
        If codPedido = "0" Then
            codPedido = "NULL"
        End If
        Dim sqlcmd As New SqlCommand
        Dim numeroFactura, nrotimbrado, numVentaNueva As String
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim CodigoVenta, CodigoIngreso As Int64
        Dim tran As SqlTransaction
        costo_promedio = 0
        Dim pc, idMaquina, numMaquina As String
        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If
        Fecha = Date.Parse(Now, formato)
        strFecha = Fecha
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        sqlcmd.Connection = cnn
        sqlcmd.Transaction = tran
        'Validamos si existe el numero de la factura
        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")
        _iva = _iva.Replace(".", "")
        _iva = _iva.Replace(",", ".")
        Try
            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf _
            & "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf _
            & "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf _
            & "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf _
            & "@NUMORDEN NUMERIC(18), " & vbCrLf _
            & "@NUMSUCURSAL AS CHAR(3), " & vbCrLf _
            & "@NROTIMBRADO AS CHAR(3), " & vbCrLf _
            & "@TIMBRADO AS VARCHAR(18) " & vbCrLf _
            & "SET @NUMSUCURSAL = @NUMSUCURSALPERTENECE" & vbCrLf _
            & "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) " _
            & "SET @CONDICION = 10 " & vbCrLf _
            & "SET @NROTIMBRADO = @PUNTOEXPEDICION " & vbCrLf _
            & "SET @TIMBRADO = (SELECT NROTIMBRADO FROM DETPC WHERE CODSUCURSAL = " & codSucursal & " AND CODEMPRESA = " & codEmpresa & "AND CODCOMPROBANTE = " & codComprobante & " AND IP = " & codigo_ip & ") " & vbCrLf _
            & "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf _
            & "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf _
            & "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf _
            & "AND D.IP = @IP " & vbCrLf _
            & "AND D.CODCOMPROBANTE = " & codCompro & "), 1) " & vbCrLf _
            & "WHILE @CONDICION = 10 " & vbCrLf _
            & vbTab & "BEGIN " & vbCrLf _
            & "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf _
            & vbTab & vbTab & "SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf _
            & "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf _
            & "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf _
            & "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf _
            & vbTab & vbTab & "IF @EXISTE = 0 " & vbCrLf _
            & vbTab & vbTab & vbTab & "BEGIN " & vbCrLf _
            & vbTab & vbTab & vbTab & vbTab & "SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf _
            & vbTab & vbTab & vbTab & vbTab & "SET @CONDICION = 20 " & vbCrLf _
            & vbTab & vbTab & vbTab & "END " & vbCrLf _
            & vbTab & vbTab & "ELSE " & vbCrLf _
            & vbTab & vbTab & vbTab & "BEGIN " & vbCrLf _
            & vbTab & vbTab & vbTab & vbTab & "SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf _
            & vbTab & vbTab & vbTab & "END " & vbCrLf _
            & vbTab & "END " & vbCrLf _
            & "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2," _
            & " MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, BOLETA, NROTIMBRADO, HORARIO, LLAMAR, LLAMARDESDE, LLAMARHASTA, COBRARDESDE, COBRARHASTA, CODSUCCOBRADOR, CODCOBRADOR, " & vbCrLf _
            & "                    IMPUTAIVA," & vbTab & "IMPUTAIRE," & vbTab & "IMPUTAIRP_RSP," & vbTab & "NOIMPUTA, WHATSAPP)" & vbCrLf _
            & " VALUES (@CODVENTA, 1, " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & ", /*@NUMEROCOMPROBANTE1*/@NUMVENTA, @NUMORDEN, '" & fechaVenta & "', " & porcendescuento & ", " & codvendedor & ", " & tipoVenta & ", 1, 1, @MODALIDAD, "
            If _exento = 0 Then
                sql = sql & "0, " & (Decimal.Parse(_importe, CultureInfo.InvariantCulture) - Decimal.Parse(_iva, CultureInfo.InvariantCulture)).ToString(CultureInfo.InvariantCulture) & ", " & _iva & ", " & total_descuento & ", " & estado & ", GETDATE(), " & tipoprecio & ", @DIRENVIO, " & comisionprofesional & ", " & codClienteprofesional & ", NULL, " & codcondicion & ", " & codlista & ", NULL, " & promedioComision & ", " & codPedido & ", " & entregado & ", " & cuotas & ", @BOLETA, /*@TIMBRADO*/" & TimbradoVenta & ", @HORARIO, @LLAMAR, @LLAMARDESDE, @LLAMARHASTA, @COBRARDESDE, @COBRARHASTA, " & SucCob & ", " & codCobrador & "," & IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ", @WHATSAPP) " & vbCrLf _
            & "SELECT @CODVENTA AS CODIGO, /*@NUMEROCOMPROBANTE*/@NUMVENTA AS NUMERO "
            Else
                sql = sql & _importe & ", 0, 0, " & total_descuento & ", " & estado & ", GETDATE(), " & tipoprecio & ", @DIRENVIO, " & comisionprofesional & ", " & codClienteprofesional & ", NULL, " & codcondicion & ", " & codlista & ", NULL, " & promedioComision & ", " & codPedido & ", " & entregado & ", " & cuotas & ", @BOLETA, /*@TIMBRADO*/" & TimbradoVenta & ", @HORARIO, @LLAMAR, @LLAMARDESDE, @LLAMARHASTA, @COBRARDESDE, @COBRARHASTA, " & SucCob & ", " & codCobrador & "," & IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ", @WHATSAPP) " & vbCrLf _
            & "SELECT @CODVENTA AS CODIGO, /*@NUMEROCOMPROBANTE*/@NUMVENTA AS NUMERO "
            End If

            sqlcmd.CommandText = sql
            sqlcmd.Parameters.AddWithValue("@NUMSUCURSALPERTENECE", If(numSucursalPertenece, ""))
            sqlcmd.Parameters.AddWithValue("@PUNTOEXPEDICION", If(PuntoExpedicion2, ""))
            sqlcmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            sqlcmd.Parameters.AddWithValue("@NUMVENTA", If(numVenta, ""))
            sqlcmd.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            sqlcmd.Parameters.AddWithValue("@DIRENVIO", If(direnvio, ""))
            sqlcmd.Parameters.AddWithValue("@BOLETA", If(BOLETA, ""))
            sqlcmd.Parameters.AddWithValue("@HORARIO", If(horario, ""))
            sqlcmd.Parameters.AddWithValue("@LLAMAR", If(_llamar, ""))
            sqlcmd.Parameters.AddWithValue("@LLAMARDESDE", If(_llamardesde, ""))
            sqlcmd.Parameters.AddWithValue("@LLAMARHASTA", If(_llamarhasta, ""))
            sqlcmd.Parameters.AddWithValue("@COBRARDESDE", If(cobrodesde, ""))
            sqlcmd.Parameters.AddWithValue("@COBRARHASTA", If(cobrohasta, ""))
            sqlcmd.Parameters.AddWithValue("@WHATSAPP", If(whatsapp, ""))
            dr = sqlcmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                CodigoVenta = dr.Item("CODIGO")
                numeroFactura = dr.Item("NUMERO")
                dr.Close()
            End If
            sqlcmd.Parameters.Clear()

            'Insertar detalles de la venta
            Dim cantidad, precioBruto, precioNeto, precioLista As String
            Dim ult_cos, cos_prom, por_iva, por_desc, por_coco As String
            Dim Codigo, Descripcion As String
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precioBruto = detalles.Rows(i).Item("precioventabruto")
                precioBruto = precioBruto.Replace(".", "")
                precioBruto = precioBruto.Replace(",", ".")
                precioNeto = detalles.Rows(i).Item("precioventaneto")
                precioNeto = precioNeto.Replace(".", "")
                precioNeto = precioNeto.Replace(",", ".")
                precioLista = detalles.Rows(i).Item("precioventalista")
                precioLista = precioLista.Replace(".", "")
                precioLista = precioLista.Replace(",", ".")
                cos_prom = detalles.Rows(i).Item("costopromedio")
                cos_prom = cos_prom.Replace(".", "")
                cos_prom = cos_prom.Replace(",", ".")
                ult_cos = detalles.Rows(i).Item("ultimocosto")
                ult_cos = ult_cos.Replace(".", "")
                ult_cos = ult_cos.Replace(",", ".")
                por_iva = detalles.Rows(i).Item("poriva")
                por_iva = por_iva.Replace(".", "")
                por_iva = por_iva.Replace(",", ".")
                por_desc = detalles.Rows(i).Item("pordesc")
                por_desc = por_desc.Replace(".", "")
                por_desc = por_desc.Replace(",", ".")
                por_coco = detalles.Rows(i).Item("porcencomi")
                por_coco = por_coco.Replace(".", "")
                por_coco = por_coco.Replace(",", ".")
                Codigo = detalles.Rows(i).Item("Codigo")
                Descripcion = detalles.Rows(i).Item("Descripcion")
                If detalles.Rows(i).Item("CODPRODUCTO") = 7 Or detalles.Rows(i).Item("CODPRODUCTO") = 8 Or detalles.Rows(i).Item("CODPRODUCTO") = 9 Then
                    'CUENTAS A COBRAR POR MOVIMIENTO DE CLIENTES
                    'DEBITOS Y CREDITOS POR AJUSTES
                    sql = " "
                Else
                    sql = ""
                    sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, " _
                    & "CODVENTA, " _
                    & "CODMONEDA, " _
                    & "CANTIDADVENTA, " _
                    & "PRECIOVENTABRUTO, " _
                    & "PRECIOVENTANETO, " _
                    & "PRECIOVENTALISTA, " _
                    & "COSTOPROMEDIO, " _
                    & "COSTOULTIMO, " _
                    & "IVA, " _
                    & "[DESC], " _
                    & "PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO) " _
                    & "VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " _
                    & CodigoVenta & ", " _
                    & "" & detalles.Rows(i).Item("codmoneda") & ", " _
                    & "" & cantidad & ", " _
                    & "" & precioBruto & ", " _
                    & "" & precioNeto & ", " _
                    & "" & precioLista & ", " _
                    & "" & cos_prom & ", " _
                    & "" & ult_cos & ", " _
                    & "" & por_iva & ", " _
                    & "" & por_desc & ", " _
                    & "" & por_coco & ", " _
                    & i & " + 1, " _
                    & detalles.Rows(i).Item("LINEAPEDIDO") & ", " _
                    & "@DESCRIPCIONPRODUCTO) "
                    sqlcmd.Parameters.AddWithValue("@DESCRIPCIONPRODUCTO", If(Descripcion, ""))
                End If
                sqlcmd.CommandText = sql
                sqlcmd.ExecuteNonQuery()
                sqlcmd.Parameters.Clear()
            Next

            'INSERTAR EN MAQUINA CLIENTE
            Dim cortoAn, largoAn, cortadoAn, clecheAn, capuAn, chocoAn, solaAn, cocidoAn As String
            Dim cortoAc, largoAc, cortadoAc, clecheAc, capuAc, chocoAc, solaAc, cocidoAc As String
            Dim cuentaCorto, cuentaLargo, cuentaCortado, cuentaCleche, cuentaCapu, cuentaChoco, cuentaSola, cuentaCocido As String
            For o As Integer = 0 To dtMaq.Rows.Count - 1
                numMaquina = dtMaq.Rows(o).Item("Cod")
                numMaquina = numMaquina.Replace(".", "")
                numMaquina = numMaquina.Replace(",", ".")
                pc = dtMaq.Rows(o).Item("Nro")
                pc = pc.Replace(".", "")
                pc = pc.Replace(",", ".")
                cortoAc = dtMaq.Rows(o).Item("ACT")
                cortoAc = cortoAc.Replace(".", "")
                cortoAc = cortoAc.Replace(",", ".")

                largoAc = dtMaq.Rows(o).Item("ACT" & ChrW(160))
                largoAc = largoAc.Replace(".", "")
                largoAc = largoAc.Replace(",", ".")

                cortadoAc = dtMaq.Rows(o).Item("ACT" & ChrW(160) & ChrW(160))
                cortadoAc = cortadoAc.Replace(".", "")
                cortadoAc = cortadoAc.Replace(",", ".")
                clecheAc = dtMaq.Rows(o).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160))
                clecheAc = clecheAc.Replace(".", "")
                clecheAc = clecheAc.Replace(",", ".")
                capuAc = dtMaq.Rows(o).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                capuAc = capuAc.Replace(".", "")
                capuAc = capuAc.Replace(",", ".")
                chocoAc = dtMaq.Rows(o).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                chocoAc = chocoAc.Replace(".", "")
                chocoAc = chocoAc.Replace(",", ".")
                solaAc = dtMaq.Rows(o).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                solaAc = solaAc.Replace(".", "")
                solaAc = solaAc.Replace(",", ".")
                cocidoAc = dtMaq.Rows(o).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                cocidoAc = cocidoAc.Replace(".", "")
                cocidoAc = cocidoAc.Replace(",", ".")

                cortoAn = dtMaq.Rows(o).Item("ANT")
                cortoAn = cortoAn.Replace(".", "")
                cortoAn = cortoAn.Replace(",", ".")
                largoAn = dtMaq.Rows(o).Item("ANT" & ChrW(160))
                largoAn = largoAn.Replace(".", "")
                largoAn = largoAn.Replace(",", ".")
                cortadoAn = dtMaq.Rows(o).Item("ANT" & ChrW(160) & ChrW(160))
                cortadoAn = cortadoAn.Replace(".", "")
                cortadoAn = cortadoAn.Replace(",", ".")
                clecheAn = dtMaq.Rows(o).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160))
                clecheAn = clecheAn.Replace(".", "")
                clecheAn = clecheAn.Replace(",", ".")
                capuAn = dtMaq.Rows(o).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                capuAn = capuAn.Replace(".", "")
                capuAn = capuAn.Replace(",", ".")
                chocoAn = dtMaq.Rows(o).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                chocoAn = chocoAn.Replace(".", "")
                chocoAn = chocoAn.Replace(",", ".")
                solaAn = dtMaq.Rows(o).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                solaAn = solaAn.Replace(".", "")
                solaAn = solaAn.Replace(",", ".")
                cocidoAn = dtMaq.Rows(o).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160))
                cocidoAn = cocidoAn.Replace(".", "")
                cocidoAn = cocidoAn.Replace(",", ".")

                If cortoAc = 0 Then
                    cortoAc = cortoAn
                End If
                If largoAc = 0 Then
                    largoAc = largoAn
                End If
                If cortadoAc = 0 Then
                    cortadoAc = cortadoAn
                End If
                If clecheAc = 0 Then
                    clecheAc = clecheAn
                End If
                If capuAc = 0 Then
                    capuAc = capuAn
                End If
                If chocoAc = 0 Then
                    chocoAc = chocoAn
                End If
                If solaAc = 0 Then
                    solaAc = solaAn
                End If
                If cocidoAc = 0 Then
                    cocidoAc = cocidoAn
                End If


                cuentaCorto = cortoAc - cortoAn
                cuentaLargo = largoAc - largoAn
                cuentaCortado = cortadoAc - cortadoAn
                cuentaCleche = clecheAc - clecheAn
                cuentaCapu = capuAc - capuAn
                cuentaChoco = chocoAc - chocoAn
                cuentaSola = solaAc - solaAn
                cuentaCocido = cocidoAc - cocidoAn

                sql = ""
                sql = "DECLARE @CORTO AS VARCHAR(10), @LARGO AS VARCHAR(10), @CORTADO AS VARCHAR(10), @CLECHE AS VARCHAR(10), @CAPU AS VARCHAR(10), @CHOCO AS VARCHAR(10), @SOLA AS VARCHAR(10), @COCIDO AS VARCHAR(10), @NRO AS VARCHAR(10) " &
                "SET @NRO = (SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @NUMMAQUINA) " &
                "UPDATE MAQUINACLIENTE SET BOLETA = @BOLETA, CORTOAN = '" & cortoAn & "', LARGOAN = '" & largoAn & "', CORTADOAN = '" & cortadoAn & "', " &
                "CLECHEAN = '" & clecheAn & "', CAPUAN = '" & capuAn & "', " &
                "CHOCOAN = '" & chocoAn & "', SOLAAN = '" & solaAn & "', COCIDOAN = '" & cocidoAn & "', " &
                "CORTOAC = '" & cortoAc & "', LARGOAC = '" & largoAc & "', CORTADOAC = '" & cortadoAc & "', " &
                "CLECHEAC = '" & clecheAc & "', CAPUAC = '" & capuAc & "', CHOCOAC = '" & chocoAc & "', SOLAAC = '" & solaAc & "', COCIDOAC = '" & cocidoAc & "', FECGRA = GETDATE() " &
                "WHERE CODCLIENTE = " & codCliente & " AND CODMAQUINA = @NRO AND NUMMAQUINA = " & pc & " "
                sqlcmd.CommandText = sql
                sqlcmd.Parameters.AddWithValue("@NUMMAQUINA", If(numMaquina, ""))
                sqlcmd.Parameters.AddWithValue("@BOLETA", If(BOLETA, ""))
                sqlcmd.ExecuteNonQuery()
                sqlcmd.Parameters.Clear()

                sql = ""
                sql = "INSERT INTO MAQUINACONSUMO(CODMAQUINA, NUMMAQUINA, CODCLIENTE, CODVENTA, CORTO, LARGO, CORTADO, CLECHE, CAPU, CHOCO, SOLA, COCIDO) " &
"VALUES((SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @NUMMAQUINA), @PC, " & codCliente & ", " & CodigoVenta & ", '" & cuentaCorto & "', '" & cuentaLargo & "', '" & cuentaCortado & "', '" & cuentaCleche & "', '" & cuentaCapu & "', '" & cuentaChoco & "', '" & cuentaSola & "', '" & cuentaCocido & "')"
                sqlcmd.CommandText = sql
                sqlcmd.Parameters.AddWithValue("@NUMMAQUINA", If(numMaquina, ""))
                sqlcmd.Parameters.AddWithValue("@PC", If(pc, ""))
                sqlcmd.ExecuteNonQuery()
                sqlcmd.Parameters.Clear()
            Next

            sql = ""
            sql = "UPDATE CLIENTES SET BOLETA = @BOLETA " &
                  "WHERE CODCLIENTE = " & codCliente
            sqlcmd.CommandText = sql
            sqlcmd.Parameters.AddWithValue("@BOLETA", If(BOLETA, ""))
            sqlcmd.ExecuteNonQuery()
            sqlcmd.Parameters.Clear()


            'Insertar o actualizar los productos en productosucursal
            Dim existe As Integer
            Dim exist As Decimal
            Dim cant As Decimal
            For i As Integer = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA " _
                & "FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND " _
                & "CODPRODUCTO = " & detalles.Rows(i).Item("CODPRODUCTO") & ""
                sqlcmd.CommandText = sql
                dr = sqlcmd.ExecuteReader
                existe = 0
                exist = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existe = 0
                    Else
                        existe = 1
                        exist = dr.Item("EXISTENCIA")
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                If detalles.Rows(i).Item("CODPRODUCTO") = 7 Or detalles.Rows(i).Item("CODPRODUCTO") = 8 Or detalles.Rows(i).Item("CODPRODUCTO") = 9 Then
                    Continue For
                End If
                cant = detalles.Rows(i).Item("cantidad")
                If (cant > exist) And (stocknegativo = "0") Then
                    CodigoVenta = 0
                    MsgBox("El producto: " + detalles.Rows(i).Item("CODIGO") + " " + detalles.Rows(i).Item("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Function
                Else
                    cantidad = detalles.Rows(i).Item("cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    If existe = 0 Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codSucursal & ", " & cantidad & " *-1, 0, '" & fechaVenta & "', GETDATE())"
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                    End If

                    sqlcmd.CommandText = sql
                    sqlcmd.ExecuteNonQuery()
                End If
            Next
            Dim iMonto As String
            If estado = 0 And Val(ModPago) = 1 Then            'Ingresar los detalles en factura a cobrar si es Crédito
                iMonto = _importe
                sql = ""
                sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " _
                        & "VALUES (" & CodigoVenta & ", " _
                        & "'" & 1 & "', " _
                        & "" & codUsuario & ", " _
                        & "" & codEmpresa & ", " _
                        & "@FECHAVCTO, " _
                        & "" & iMonto & ", " _
                        & "" & iMonto & ", " _
                        & "GETDATE())"
                sqlcmd.CommandText = sql
                sqlcmd.Parameters.AddWithValue("@FECHAVCTO", If(FecVcto, ""))
                sqlcmd.ExecuteNonQuery()
                sqlcmd.Parameters.Clear()
            End If
            'Actualizar Estado en Presupuesto
            If codpresupuesto > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & CodigoVenta & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                sqlcmd.CommandText = sql
                sqlcmd.ExecuteNonQuery()
            End If
            'Registrar el ingreso en caja si no es Crédito
            If dtFormaCobro.Rows.Count > 0 And Val(ModPago) <> 1 Then
                Dim cot1, cot2, importe As String
                Dim linea As Integer
                Dim fila As DataRow
                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")
                sql = ""
                sql = "DECLARE @CODIGO NUMERIC(18) " &
                      "SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbCrLf _
                    & "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) " &
                      "VALUES(@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " & codMoneda & ", " & cotizacion1 & ", " & cotizacion2 & ", " & vuelto & ", '" & fechaVenta & "', GETDATE(), '', " & codCobrador & ") " & vbCrLf _
                    & "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & CodigoVenta & ") " &
                      "SELECT @CODIGO AS CODIGO "

                sqlcmd.CommandText = sql
                dr = sqlcmd.ExecuteReader
                If dr.HasRows = True Then
                    dr.Read()
                    CodigoIngreso = dr.Item("CODIGO")
                    dr.Close()
                End If
                sql = ""
                'Insertar los detalles de la forma de Cobro
                For i As Integer = 0 To dtFormaCobro.Rows.Count - 1
                    cot1 = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    cot2 = dtFormaCobro.Rows(i).Item("Cotizacion2")
                    importe = dtFormaCobro.Rows(i).Item("Importe")

                    cot1 = cot1.Replace(".", "")
                    cot1 = cot1.Replace(",", ".")
                    cot2 = cot2.Replace(".", "")
                    cot2 = cot2.Replace(",", ".")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                          "VALUES(" & dtFormaCobro.Rows(i).Item("Linea") & ", " & _
                                    CodigoIngreso & ", " & _
                                    dtFormaCobro.Rows(i).Item("CodForCobro") & ", " & _
                                    "" & dtFormaCobro.Rows(i).Item("CodMoneda") & ", " & _
                                    cot1 & ", " & _
                                    cot2 & ", " & _
                                    "" & importe & ")"
                    sqlcmd.CommandText = sql
                    sqlcmd.ExecuteNonQuery()
                Next

                'Insertar los detalles de la forma de Cobro Con Cheque
                sql = ""
                For i As Integer = 0 To dtCheque.Rows.Count - 1
                    linea = dtCheque.Rows(i).Item("Linea")
                    fila = dtFormaCobro.Rows.Find(linea)
                    cot1 = fila.Item("Cotizacion1")
                    cot2 = fila.Item("Cotizacion2")
                    importe = fila.Item("Importe")

                    cot1 = cot1.Replace(".", "")
                    cot1 = cot1.Replace(",", ".")
                    cot2 = cot2.Replace(".", "")
                    cot2 = cot2.Replace(",", ".")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " &
                          "VALUES(" & linea & ", " & _
                          CodigoIngreso & ", " & _
                          dtCheque.Rows(i).Item("CodBanco") & ", " & _
                          "@NUMCHEQUE, " & _
                          "" & fila.Item("CodMoneda") & ", " & _
                          codSucursal & ", " & _
                          dtCheque.Rows(i).Item("CodEstado") & ", " & _
                          codUsuario & ", " & _
                          codEmpresa & ", " & _
                          "@FECHAVCTO, " & _
                          importe & ", " & _
                          cot1 & ", " & _
                          cot2 & ", GETDATE(), " & _
                          "@LIBRADOR)"
                    sqlcmd.CommandText = sql
                    sqlcmd.Parameters.AddWithValue("@NUMCHEQUE", Convert.ToString(dtCheque.Rows(i).Item("Numero")))
                    sqlcmd.Parameters.AddWithValue("@FECHAVCTO", Convert.ToString(dtCheque.Rows(i).Item("Vencimiento")))
                    sqlcmd.Parameters.AddWithValue("@LIBRADOR", Convert.ToString(dtCheque.Rows(i).Item("Librador")))
                    sqlcmd.ExecuteNonQuery()
                    sqlcmd.Parameters.Clear()
                Next

                'Insertar los detalles de la forma de Cobro Con Tarjeta
                sql = ""
                For i As Integer = 0 To dtTarjeta.Rows.Count - 1
                    linea = dtTarjeta.Rows(i).Item("Linea")
                    fila = dtFormaCobro.Rows.Find(linea)
                    cot1 = fila.Item("Cotizacion1")
                    cot2 = fila.Item("Cotizacion2")
                    importe = fila.Item("Importe")

                    cot1 = cot1.Replace(".", "")
                    cot1 = cot1.Replace(",", ".")
                    cot2 = cot2.Replace(".", "")
                    cot2 = cot2.Replace(",", ".")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                          "VALUES(" & linea & ", " &
                          CodigoIngreso & ", " &
                          dtTarjeta.Rows(i).Item("CodTarjeta") & ", " &
                          "@NUMTARJETA, " &
                          importe & ", 0, " &
                          fila.Item("CodMoneda") & ", " &
                          "" & cot1 & ", " &
                          cot2 & ")"
                    sqlcmd.CommandText = sql
                    sqlcmd.Parameters.AddWithValue("@NUMTARJETA", Convert.ToString(dtTarjeta.Rows(i).Item("Numero")))
                    sqlcmd.ExecuteNonQuery()
                    sqlcmd.Parameters.Clear()
                Next
                Dim Comprobante As Int64
                Comprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)
                For i As Integer = 0 To dtNotaCredito.Rows.Count - 1
                    linea = dtNotaCredito.Rows(i).Item("Linea")
                    fila = dtFormaCobro.Rows.Find(linea)
                    If Comprobante = 0 Then
                        Comprobante = fila.Item("CODFORCOBRO")
                    End If
                    cot1 = fila.Item("Cotizacion1")
                    cot2 = fila.Item("Cotizacion2")
                    importe = fila.Item("Importe")

                    cot1 = cot1.Replace(".", "")
                    cot1 = cot1.Replace(",", ".")
                    cot2 = cot2.Replace(".", "")
                    cot2 = cot2.Replace(",", ".")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                          "VALUES(" & linea & ", " &
                          CodigoIngreso & ", " &
                          Comprobante & ", " &
                          "@NUMNOTACREDITO, " &
                          importe & ", 0, " &
                          fila.Item("CodMoneda") & ", " &
                          "" & cot1 & ", " &
                          cot2 & ")"
                    sqlcmd.CommandText = sql
                    sqlcmd.Parameters.AddWithValue("@NUMNOTACREDITO", Convert.ToString(dtNotaCredito.Rows(i).Item("Numero")))
                    sqlcmd.ExecuteNonQuery()
                    sqlcmd.Parameters.Clear()
                Next

            End If
            auditoria.InsertarMovimiento("Ventas", "001 - Central", "", numVenta, "GS", "1", "1", fechaVenta, Now.ToShortDateString(), "Cliente : " & codCliente, _importe, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, sqlcmd)
            tran.Commit()
            Return CodigoVenta
        Catch ex As SqlException
            MsgBox("Error" & vbCrLf & ex.Message)
            Try
                tran.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                If tran.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
