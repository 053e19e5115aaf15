Imports BD
Imports System.Data.SqlClient
Imports sentFuncion.Funcion
Imports DV = sentVentasDistribuidora.VentasDistribuidora
Imports AUD = sentAuditoria.Auditoria

Partial Public Class VentasDistribuidora
    Public Function insertar_ACTUALIZAR_LISTAPRECIOS(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal NroTimbrado As String, ByVal numCaja As Long, ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long
        Dim cantidad As Integer
        Dim codventa As Long, numeroComprobante As String
        Dim importe As String, importecobro As String, cotizac1 As String, cotizac2 As String
        Dim linea As Integer, drmoneda As DataRow
        Dim codsucursalpertenece As Long

        If codPedido = "0" Then
            codPedido = "NULL"
        End If

        Dim comando As New SqlCommand
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir

        costo_promedio = 0

        If Val(codClienteprofesional) = 0 Then
            codClienteprofesional = "NULL"
        End If
        Dim fecha As Date
        fecha = Date.Parse(Now, formato)
        strFecha = fecha

        Dim transaction As SqlClient.SqlTransaction = Me.cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        comando.Connection = Me.cnn
        comando.Transaction = transaction

        promedioComision = If(promedioComision, "").Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")

        codsucursalpertenece = sentFuncion.Validar_Tabla("isnull(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)

        If codsucursalpertenece = 0 Then
            codsucursalpertenece = codSucursal
        End If

        Try

            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), 
@CODVENTA NUMERIC(9), @CONDICION INTEGER, 
@NUMEROCOMPROBANTE VARCHAR(20), 
@NUMEROCOMPROBANTE1 AS VARCHAR(20), 
@NUMORDEN NUMERIC(18), 
@NUMSUCURSAL AS CHAR(3), 
@NROTIMBRADO AS CHAR(3) 
SET @NUMSUCURSAL = @PNUMSUCURSAL
SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) SET @CONDICION = 10 
SET @NROTIMBRADO = @PNROTIMBRADO 
SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D 
WHERE D.CODEMPRESA = " & codEmpresa & " 
AND D.CODSUCURSAL = " & codsucursalpertenece & " 
AND D.IP = @PIP 
AND D.CODCOMPROBANTE = " & codCompro & "), 1) 
WHILE @CONDICION = 10 
	BEGIN 
       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) 
		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS 
       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  
       AND CODSUCURSAL = " & codsucursalpertenece & " 
       AND CODCOMPROBANTE = " & codComprobante & " 
		IF @EXISTE = 0 
			BEGIN 
				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 
				SET @CONDICION = 20 
			END 
		ELSE 
			BEGIN 
				SET @NUMORDEN = @NUMORDEN + 1 
			END 
	END 
INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS) " &
" VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & ", " &
"@NUMEROCOMPROBANTE1, @NUMORDEN, " &
"'" & fechaVenta & "', @PPORCENDESCUENTO, " & codvendedor & ", @PTIPOVENTA, @PCOTIZACION1, @PCOTIZACION2, @PMODALIDAD, " & total_exenta & ", " & total_gravada & ", " & total_iva & ", @PTOTALDESCUENTO, " & estado & ", GETDATE(), " & tipoprecio & ", @PDIRENVIO, " & comisionprofesional & ", " & codClienteprofesional & ", " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer & ", " & promedioComision & ", " & codPedido & ", " & entregado & ", @PCUOTAS) UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @PIP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codsucursalpertenece & " AND CODCOMPROBANTE = " & codCompro & " SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            comando.CommandText = sql
            comando.Parameters.AddWithValue("@PNUMSUCURSAL", If(numSucursalPertenece, ""))
            comando.Parameters.AddWithValue("@PNROTIMBRADO", If(NroTimbrado, ""))
            comando.Parameters.AddWithValue("@PIP", If(codigo_ip, ""))
            comando.Parameters.AddWithValue("@PMODALIDAD", If(modalidad, ""))
            comando.Parameters.AddWithValue("@PDIRENVIO", If(direnvio, ""))
            comando.Parameters.AddWithValue("@PPORCENDESCUENTO", If(porcendescuento, ""))
            comando.Parameters.AddWithValue("@PTIPOVENTA", If(tipoVenta, ""))
            comando.Parameters.AddWithValue("@PCOTIZACION1", If(cotizacion1, ""))
            comando.Parameters.AddWithValue("@PCOTIZACION2", If(cotizacion2, ""))
            comando.Parameters.AddWithValue("@PTOTALDESCUENTO", If(total_descuento, ""))
            comando.Parameters.AddWithValue("@PCUOTAS", If(cuotas, ""))
            dr = comando.ExecuteReader

            If dr.HasRows = True Then
                dr.Read()
                codventa = dr.Item("CODIGO")
                numeroComprobante = dr.Item("NUMERO")
                dr.Close()
            End If
            comando.Parameters.Clear()

            For cantidad = 0 To detalles.Rows.Count - 1
                Dim cant As String
                Dim preciobruto As String = detalles.Rows(cantidad).Item("precioventabruto")
                Dim preciox As String = detalles.Rows(cantidad).Item("precioventaneto")
                Dim preciox_lista As String = detalles.Rows(cantidad).Item("precioventalista")
                Dim prom As String = detalles.Rows(cantidad).Item("costopromedio")
                Dim ult As String = detalles.Rows(cantidad).Item("ultimocosto")
                Dim iva As String = detalles.Rows(cantidad).Item("poriva")
                Dim ddesc As String = detalles.Rows(cantidad).Item("pordesc")
                Dim ddesc_comi As String = detalles.Rows(cantidad).Item("porcencomi")

                cant = detalles.Rows(cantidad).Item("cantidad")

                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")

                preciobruto = preciobruto.Replace(".", "")
                preciobruto = preciobruto.Replace(",", ".")


                preciox = preciox.Replace(".", "")
                preciox = preciox.Replace(",", ".")

                preciox_lista = preciox_lista.Replace(".", "")
                preciox_lista = preciox_lista.Replace(",", ".")

                prom = prom.Replace(".", "")
                prom = prom.Replace(",", ".")

                ult = ult.Replace(".", "")
                ult = ult.Replace(",", ".")

                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                ddesc = ddesc.Replace(".", "")
                ddesc = ddesc.Replace(",", ".")

                ddesc_comi = ddesc_comi.Replace(".", "")
                ddesc_comi = ddesc_comi.Replace(",", ".")

                Dim codproducto As String = detalles.Rows(cantidad).Item("Codigo")
                Dim Description As String = detalles.Rows(cantidad).Item("Descripcion")

                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO) VALUES (" & detalles.Rows(cantidad).Item("Codproducto") & ", " &
                codventa & ", " &
                "" & detalles.Rows(cantidad).Item("codmoneda") & ", " &
                "" & cant & ", " &
                "" & preciobruto & ", " &
                "" & preciox & ", " &
                "" & preciox_lista & ", " &
                "" & prom & ", " &
                "" & ult & ", " &
                "" & iva & ", " &
                "" & ddesc & ", " &
                "" & ddesc_comi & ", " &
                cantidad & " + 1, " & detalles.Rows(cantidad).Item("LINEAPEDIDO") & ", " &
                "@DESCRIPCION) "

                If codlista = 1 Then
                    Dim tiene_precio As String = "SELECT ISNULL(PRECIOVENTA,0) AS TIENEPRECIO FROM PRECIO WHERE CODPRODUCTO = " & detalles.Rows(cantidad).Item("Codproducto") & " AND CODLISTA = " & codlista & " "
                    comando.CommandText = tiene_precio
                    dr = comando.ExecuteReader
                    Dim precio_lista As Decimal = 0
                    While dr.Read
                        precio_lista = dr.Item("TIENEPRECIO")
                    End While
                    dr.Close()
                    If precio_lista > 0 Then
                        sql = sql & " " & vbCrLf & "update PRECIO " & vbCrLf &
                        "set PRECIOVENTA = " & preciox & " " & vbCrLf &
                        "from PRECIO PR " & vbCrLf &
                        " where PR.CODLISTA = " & codlista & " and PR.CODPRODUCTO = " & detalles.Rows(cantidad).Item("Codproducto") & " " & vbCrLf &
                        "and PR.CODSUCURSAL = " & codSucursal & " and PR.CODEMPRESA = " & codEmpresa & " " & vbCrLf
                    Else
                        sql = sql & " " & vbCrLf & "insert into PRECIO values(" & vbCrLf &
                        "1, 1, 1, " & vbCrLf &
                        "" & detalles.Rows(cantidad).Item("Codproducto") & ", " & vbCrLf &
                        "1, 1, 1, " & vbCrLf &
                        "" & preciox & ", " & vbCrLf &
                        "1, 0, null, " & vbCrLf &
                        "0, 0, getdate()) " & vbCrLf

                    End If
                End If


                comando.CommandText = sql
                comando.Parameters.AddWithValue("@DESCRIPCION", Description)
                comando.ExecuteNonQuery()
                comando.Parameters.Clear()
            Next


            For cantidad = 0 To detalles.Rows.Count - 1
                sql = ""

                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(cantidad).Item("CODPRODUCTO") & ""

                comando.CommandText = sql
                dr = comando.ExecuteReader()
                Dim cproducto As Integer = 0
                Dim existeproducto As Decimal = 0

                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        cproducto = 0
                    Else
                        cproducto = 1
                        existeproducto = dr.Item("EXISTENCIA")
                    End If
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try

                Dim cant As String

                cant = detalles.Rows(cantidad).Item("cantidad")

                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")

                If cproducto = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & detalles.Rows(cantidad).Item("Codproducto") & ", " &
                    codSucursal & ", " &
                    cant & " *-1, 0, '" &
                    fechaVenta & "', GETDATE())"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cant & " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(cantidad).Item("Codproducto") & ""
                End If
                comando.CommandText = sql
                comando.ExecuteNonQuery()
            Next

            If estado = 0 And Val(modalidad) = 1 Then
                'detalles de cobranza
                For cantidad = 0 To detcobranza.Rows.Count - 1
                    importe = detcobranza.Rows(cantidad).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & codventa & ", " &
                    detcobranza.Rows(cantidad).Item("cuota") & ", " &
                    codUsuario & ", " &
                    "" & codEmpresa & ", '" &
                    detcobranza.Rows(cantidad).Item("vencimiento") & "', " &
                    "" & importe & ", " &
                    importe & ", " &
                    "GETDATE())"

                    comando.CommandText = sql
                    comando.ExecuteNonQuery()
                Next
            End If

            If codpresupuesto > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codventa & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                comando.CommandText = sql
                comando.ExecuteNonQuery()
            End If

            If dtFormaCobro.Rows.Count > 0 Then

                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")

                sql = ""
                Dim codingreso As Long
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK))
INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION) VALUES(@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " & codMoneda & ", @PCOTIZACION1, @PCOTIZACION2, " & vuelto & ", '" & fechaVenta & "', GETDATE(), '') 
INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codventa & ") SELECT @CODIGO AS CODIGO "
                comando.CommandText = sql
                comando.Parameters.AddWithValue("@PCOTIZACION1", If(cotizacion1, ""))
                comando.Parameters.AddWithValue("@PCOTIZACION2", If(cotizacion2, ""))
                dr = comando.ExecuteReader
                If dr.HasRows = True Then
                    dr.Read()
                    codingreso = dr.Item("CODIGO")
                    dr.Close()
                End If
                sql = ""
                For cantidad = 0 To dtFormaCobro.Rows.Count - 1
                    cotizac1 = dtFormaCobro.Rows(cantidad).Item("Cotizacion1")
                    cotizac2 = dtFormaCobro.Rows(cantidad).Item("Cotizacion2")
                    importecobro = dtFormaCobro.Rows(cantidad).Item("Importe")
                    cotizac1 = cotizac1.Replace(".", "")
                    cotizac1 = cotizac1.Replace(",", ".")
                    cotizac2 = cotizac2.Replace(".", "")
                    cotizac2 = cotizac2.Replace(",", ".")
                    importecobro = importecobro.Replace(".", "")
                    importecobro = importecobro.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) VALUES(" & dtFormaCobro.Rows(cantidad).Item("Linea") & ", " & codingreso & ", " &
                    dtFormaCobro.Rows(cantidad).Item("CodForCobro") & ", " &
                    "" & dtFormaCobro.Rows(cantidad).Item("CodMoneda") & ", " &
                    cotizac1 & ", " &
                    cotizac2 & ", " &
                    "" & importecobro & ")"

                    comando.CommandText = sql
                    comando.ExecuteNonQuery()
                Next


                sql = ""
                For cantidad = 0 To dtCheque.Rows.Count - 1
                    linea = dtCheque.Rows(cantidad).Item("Linea")

                    drmoneda = dtFormaCobro.Rows.Find(linea)

                    cotizac1 = drmoneda.Item("Cotizacion1")
                    cotizac2 = drmoneda.Item("Cotizacion2")
                    importecobro = drmoneda.Item("Importe")
                    cotizac1 = cotizac1.Replace(".", "")
                    cotizac1 = cotizac1.Replace(",", ".")
                    cotizac2 = cotizac2.Replace(".", "")
                    cotizac2 = cotizac2.Replace(",", ".")
                    importecobro = importecobro.Replace(".", "")
                    importecobro = importecobro.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) VALUES(" & linea & ", " & codingreso & ", " &
                          dtCheque.Rows(cantidad).Item("CodBanco") & ", " &
                          "@NUMCHEQUE, " &
                          "" & drmoneda.Item("CodMoneda") & ", " &
                          codSucursal & ", " &
                          dtCheque.Rows(cantidad).Item("CodEstado") & ", " &
                          codUsuario & ", " &
                          codEmpresa & ", " &
                          "'" & dtCheque.Rows(cantidad).Item("Vencimiento") & "', " &
                          importecobro & ", " &
                          cotizac1 & ", " &
                          cotizac2 & ", GETDATE(), @LIBRADOR)"
                    comando.CommandText = sql
                    comando.Parameters.AddWithValue("@NUMCHEQUE", Convert.ToString(dtCheque.Rows(cantidad).Item("Numero")))
                    comando.Parameters.AddWithValue("@LIBRADOR", Convert.ToString(dtCheque.Rows(cantidad).Item("Librador")))
                    comando.ExecuteNonQuery()
                    comando.Parameters.Clear()
                Next

                sql = ""
                For cantidad = 0 To dtTarjeta.Rows.Count - 1
                    linea = dtTarjeta.Rows(cantidad).Item("Linea")

                    drmoneda = dtFormaCobro.Rows.Find(linea)

                    cotizac1 = drmoneda.Item("Cotizacion1")
                    cotizac2 = drmoneda.Item("Cotizacion2")
                    importecobro = drmoneda.Item("Importe")
                    cotizac1 = cotizac1.Replace(".", "")
                    cotizac1 = cotizac1.Replace(",", ".")
                    cotizac2 = cotizac2.Replace(".", "")
                    cotizac2 = cotizac2.Replace(",", ".")
                    importecobro = importecobro.Replace(".", "")
                    importecobro = importecobro.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & linea & ", " & codingreso & ", " &
                          dtTarjeta.Rows(cantidad).Item("CodTarjeta") & ", " &
                          "" & dtTarjeta.Rows(cantidad).Item("Numero") & ", " &
                          importecobro & ", 0, " &
                          drmoneda.Item("CodMoneda") & ", " &
                          "" & cotizac1 & ", " &
                          cotizac2 & ")"

                    comando.CommandText = sql
                    comando.ExecuteNonQuery()
                Next

                Dim codcomprobante2 As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)

                For cantidad = 0 To dtNotaCredito.Rows.Count - 1
                    linea = dtNotaCredito.Rows(cantidad).Item("Linea")

                    drmoneda = dtFormaCobro.Rows.Find(linea)

                    If codcomprobante2 = 0 Then
                        codcomprobante2 = drmoneda.Item("CODFORCOBRO")
                    End If

                    cotizac1 = drmoneda.Item("Cotizacion1")
                    cotizac2 = drmoneda.Item("Cotizacion2")
                    importecobro = drmoneda.Item("Importe")
                    cotizac1 = cotizac1.Replace(".", "")
                    cotizac1 = cotizac1.Replace(",", ".")
                    cotizac2 = cotizac2.Replace(".", "")
                    cotizac2 = cotizac2.Replace(",", ".")
                    importecobro = importecobro.Replace(".", "")
                    importecobro = importecobro.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & linea & ", " & codingreso & ", " & codcomprobante2 & ", " &
                          dtNotaCredito.Rows(cantidad).Item("Numero") & ", " &
                          importecobro & ", 0, " &
                          drmoneda.Item("CodMoneda") & ", " &
                          "" & cotizac1 & ", " &
                          cotizac2 & ")"

                    comando.CommandText = sql
                    comando.ExecuteNonQuery()
                Next

            End If
            auditoria.InsertarMovimiento("Ventas",
                     sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                     sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ",
                     numeroComprobante,
                     sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa),
                     cotizacion1,
                     cotizacion2,
                     fechaVenta,
                     Now.ToShortDateString(),
                     "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa),
                     importe, detalles.Rows.Count, 1, 0, 0,
                     codUsuario, codEmpresa, comando)

            transaction.Commit()
            Return codventa
        Catch ex As SqlClient.SqlException
            Try
                transaction.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                If Not transaction.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
