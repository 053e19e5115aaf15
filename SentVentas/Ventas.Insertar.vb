Imports System.Data.SqlClient

Partial Public Class Ventas

    Public Function insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal PuntoExpedicion2 As String, ByVal numCaja As Long, ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal codCobrador As String, ByVal stocknegativo As String, ByVal Timbrado As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long
        If codPedido = "0" Then
            codPedido = "NULL"
        End If
        Dim cms As New SqlCommand
        Dim codVenta As Long
        Dim codCobro As Long
        Dim numFactura As String
        Dim precioventabruto As String
        Dim precioventaneto As String
        Dim precioventalista As String
        Dim costopromedio As String
        Dim ultimocosto As String
        Dim cantidadventa As String
        Dim ivadetalle As String
        Dim dtoDetalle As String
        Dim comisionDetalle As String
        Dim codproducto As String
        Dim descripcion As String
        Dim existencia As Integer
        Dim cantidadExistencia As Decimal
        Dim contCantidad As Decimal
        Dim importeCuota As String

        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir

        costo_promedio = 0

        b = Date.Parse(Now, formato)
        strFecha = b

        Dim trx As SqlTransaction
        trx = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cms.Connection = cnn
        cms.Transaction = trx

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
                  "SET @NUMSUCURSAL = @PNUMSUCURSAL" & vbCrLf & _
                  "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) " & _
                  "SET @CONDICION = 10 " & vbCrLf & _
                  "SET @NROTIMBRADO = @PNROTIMBRADO " & vbCrLf & _
                  "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                  "AND D.IP = @IP " & vbCrLf & _
                  "AND D.CODCOMPROBANTE = " & codCompro & "), 1) " & vbCrLf & _
                  "WHILE @CONDICION = 10 " & vbCrLf & _
                  "	BEGIN " & vbCrLf & _
                  "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf & _
                  "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1 " & _
                  " " & vbCrLf & _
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
                  "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, /*CODRUTA,*/ CODCONDICION, CODLISTA, /*CODCHOFER,*/ PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, NROTIMBRADO, CODSUCCOBRADOR, " & vbCrLf & _
                  "                    IMPUTAIVA,	IMPUTAIRE,	IMPUTAIRP_RSP,	NOIMPUTA)  VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & ", /*@NUMEROCOMPROBANTE1*/ @NUMVENTA, @NUMORDEN, '" & fechaVenta & "', " & porcendescuento & ", " & codvendedor & ", " & tipoVenta & ", " & cotizacion1 & ", " & cotizacion2 & ", @MODALIDAD, " & total_exenta & ", " & total_gravada & ", " & total_iva & ", " & total_descuento & ", " & estado & ", GETDATE(), " & tipoprecio & ", @DIRENVIO, " & comisionprofesional & ", " & codClienteprofesional & ", /*" & codruta & ", " & codcondicion & "*/ 1, " & codlista & ", /*" & codchofer & ",*/ " & promedioComision & ", " & codPedido & ", " & entregado & ", " & cuotas & ", @TIMBRADO, " & codvendedor & "," & IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ") " & _
                  "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codCompro & " " & _
                  "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cms.Parameters.Clear()
            cms.Parameters.AddWithValue("@DIRENVIO", If(direnvio, ""))
            cms.Parameters.AddWithValue("@PNUMSUCURSAL", If(numSucursalPertenece, ""))
            cms.Parameters.AddWithValue("@PNROTIMBRADO", If(PuntoExpedicion2, ""))
            cms.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cms.Parameters.AddWithValue("@NUMVENTA", If(numVenta, ""))
            cms.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            cms.Parameters.AddWithValue("@TIMBRADO", If(Timbrado, ""))
            cms.CommandText = sql
            dr = cms.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codVenta = dr.Item("CODIGO")
                numFactura = dr.Item("NUMERO")
                dr.Close()
            End If
            cms.Parameters.Clear()

            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1
                precioventabruto = detalles.Rows(i).Item("precioventabruto")
                cantidadventa = detalles.Rows(i).Item("cantidad")
                precioventabruto = precioventabruto.Replace(".", "")
                cantidadventa = cantidadventa.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")
                cantidadventa = cantidadventa.Replace(",", ".")

                precioventaneto = detalles.Rows(i).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")

                precioventalista = detalles.Rows(i).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")

                costopromedio = detalles.Rows(i).Item("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                ultimocosto = detalles.Rows(i).Item("ultimocosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                ivadetalle = detalles.Rows(i).Item("poriva")
                ivadetalle = ivadetalle.Replace(".", "")
                ivadetalle = ivadetalle.Replace(",", ".")

                dtoDetalle = detalles.Rows(i).Item("pordesc")
                dtoDetalle = dtoDetalle.Replace(".", "")
                dtoDetalle = dtoDetalle.Replace(",", ".")

                comisionDetalle = detalles.Rows(i).Item("porcencomi")
                comisionDetalle = comisionDetalle.Replace(".", "")
                comisionDetalle = comisionDetalle.Replace(",", ".")

                codproducto = detalles.Rows(i).Item("Codigo")
                descripcion = detalles.Rows(i).Item("Descripcion")

                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO) VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codVenta & ", " & "" & detalles.Rows(i).Item("codmoneda") & ", " & "" & cantidadventa & ", " & "" & precioventabruto & ", " & "" & precioventaneto & ", " & "" & precioventalista & ", " & "" & costopromedio & ", " & "" & ultimocosto & ", " & "" & ivadetalle & ", " & "" & dtoDetalle & ", " & "" & comisionDetalle & ", " & i & " + 1, " & detalles.Rows(i).Item("LINEAPEDIDO") & ", " & "@DESCRIPCIONPRODUCTO) "

                cms.Parameters.AddWithValue("@DESCRIPCIONPRODUCTO", If(descripcion, ""))
                cms.CommandText = sql
                cms.ExecuteNonQuery()
                cms.Parameters.Clear()
            Next

            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("CODPRODUCTO") & ""
                cms.CommandText = sql
                dr = cms.ExecuteReader
                existencia = 0
                cantidadExistencia = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existencia = 0
                    Else
                        existencia = 1
                        cantidadExistencia = dr.Item("EXISTENCIA")
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                contCantidad = detalles.Rows(i).Item("cantidad")
                If contCantidad > cantidadExistencia And stocknegativo = "0" Then
                    codVenta = 0
                    MsgBox("El producto: " + detalles.Rows(i).Item("CODIGO") + " " + detalles.Rows(i).Item("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    GoTo Salir
                End If
                cantidadventa = detalles.Rows(i).Item("cantidad")
                cantidadventa = cantidadventa.Replace(".", "")
                cantidadventa = cantidadventa.Replace(",", ".")
                If existencia = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codSucursal & ", " & cantidadventa & " *-1, 0, '" & fechaVenta & "', GETDATE())"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidadventa & " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                End If
                cms.CommandText = sql
                cms.ExecuteNonQuery()
            Next

            If estado = 0 And Val(modalidad) = 1 Then
                For i = 0 To detcobranza.Rows.Count - 1

                    importeCuota = detcobranza.Rows(i).Item("importe")
                    importeCuota = importeCuota.Replace(".", "")
                    importeCuota = importeCuota.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & codVenta & ", " & detcobranza.Rows(i).Item("cuota") & ", " & codUsuario & ", " & "" & codEmpresa & ", '" & detcobranza.Rows(i).Item("vencimiento") & "', " & "" & importeCuota & ", " & importeCuota & ", " & "GETDATE())"
                    cms.CommandText = sql
                    cms.ExecuteNonQuery()
                Next
            End If

            If codpresupuesto > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codVenta & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                cms.CommandText = sql
                cms.ExecuteNonQuery()
            End If

            If dtFormaCobro.Rows.Count > 0 Then

                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")

                sql = ""
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbCrLf & _
                      "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) VALUES(@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", /*" & numCaja & "*/1, " & codMoneda & ", " & cotizacion1 & ", " & cotizacion2 & ", " & vuelto & ", '" & fechaVenta & "', GETDATE(), '', /*" & codCobrador & "*/5) " & vbCrLf & _
                      "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codVenta & ") SELECT @CODIGO AS CODIGO "
                cms.CommandText = sql

                dr = cms.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    codCobro = dr.Item("CODIGO")
                    dr.Close()
                End If

                sql = ""

                Dim cotizacion1FormaCobro As String
                Dim cotizacion2FormaCobro As String
                Dim importeFormaCobro As String

                For i = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacion1FormaCobro = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    cotizacion2FormaCobro = dtFormaCobro.Rows(i).Item("Cotizacion2")
                    importeFormaCobro = dtFormaCobro.Rows(i).Item("Importe")
                    cotizacion1FormaCobro = cotizacion1FormaCobro.Replace(".", "")
                    cotizacion1FormaCobro = cotizacion1FormaCobro.Replace(",", ".")
                    cotizacion2FormaCobro = cotizacion2FormaCobro.Replace(".", "")
                    cotizacion2FormaCobro = cotizacion2FormaCobro.Replace(",", ".")
                    importeFormaCobro = importeFormaCobro.Replace(".", "")
                    importeFormaCobro = importeFormaCobro.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) VALUES(" & dtFormaCobro.Rows(i).Item("Linea") & ", " & codCobro & ", " & dtFormaCobro.Rows(i).Item("CodForCobro") & ", " & "" & dtFormaCobro.Rows(i).Item("CodMoneda") & ", " & cotizacion1FormaCobro & ", " & cotizacion2FormaCobro & ", " & "" & importeFormaCobro & ")"
                    cms.CommandText = sql
                    cms.ExecuteNonQuery()
                Next

                sql = ""
                Dim cotizacion1Cheque As String
                Dim cotizacion2Cheque As String
                Dim importeCheque As String
                Dim lineaCheque As Integer
                Dim drCheque As DataRow

                For i = 0 To dtCheque.Rows.Count - 1

                    lineaCheque = dtCheque.Rows(i).Item("Linea")
                    drCheque = dtFormaCobro.Rows.Find(lineaCheque)

                    cotizacion1Cheque = drCheque.Item("Cotizacion1")
                    cotizacion2Cheque = drCheque.Item("Cotizacion2")
                    importeCheque = drCheque.Item("Importe")

                    cotizacion1Cheque = cotizacion1Cheque.Replace(".", "")
                    cotizacion1Cheque = cotizacion1Cheque.Replace(",", ".")
                    cotizacion2Cheque = cotizacion2Cheque.Replace(".", "")
                    cotizacion2Cheque = cotizacion2Cheque.Replace(",", ".")
                    importeCheque = importeCheque.Replace(".", "")
                    importeCheque = importeCheque.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) VALUES(" & lineaCheque & ", " & codCobro & ", " & dtCheque.Rows(i).Item("CodBanco") & ", @NUMCHEQUE, " & "" & drCheque.Item("CodMoneda") & ", " & codSucursal & ", " & dtCheque.Rows(i).Item("CodEstado") & ", " & codUsuario & ", " & codEmpresa & ", " & "'" & dtCheque.Rows(i).Item("Vencimiento") & "', " & importeCheque & ", " & cotizacion1Cheque & ", " & cotizacion2Cheque & ", GETDATE(), @LIBRADOR)"
                    cms.Parameters.AddWithValue("@NUMCHEQUE", dtCheque.Rows(i).Item("Numero").ToString())
                    cms.Parameters.AddWithValue("@LIBRADOR", dtCheque.Rows(i).Item("Librador").ToString())
                    cms.CommandText = sql
                    cms.ExecuteNonQuery()
                    cms.Parameters.Clear()
                Next

                sql = ""
                Dim cotizacion1Tarjeta As String
                Dim cotizacion2Tarjeta As String
                Dim importeTarjeta As String
                Dim lineaTarjeta As Integer
                Dim drTarjeta As DataRow

                For i = 0 To dtTarjeta.Rows.Count - 1

                    lineaTarjeta = dtTarjeta.Rows(i).Item("Linea")
                    drTarjeta = dtFormaCobro.Rows.Find(lineaTarjeta)

                    cotizacion1Tarjeta = drTarjeta.Item("Cotizacion1")
                    cotizacion2Tarjeta = drTarjeta.Item("Cotizacion2")
                    importeTarjeta = drTarjeta.Item("Importe")

                    cotizacion1Tarjeta = cotizacion1Tarjeta.Replace(".", "")
                    cotizacion1Tarjeta = cotizacion1Tarjeta.Replace(",", ".")
                    cotizacion2Tarjeta = cotizacion2Tarjeta.Replace(".", "")
                    cotizacion2Tarjeta = cotizacion2Tarjeta.Replace(",", ".")
                    importeTarjeta = importeTarjeta.Replace(".", "")
                    importeTarjeta = importeTarjeta.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & lineaTarjeta & ", " & codCobro & ", " & dtTarjeta.Rows(i).Item("CodTarjeta") & ", @NUMTARJETA, " & importeTarjeta & ", 0, " & drTarjeta.Item("CodMoneda") & ", " & "" & cotizacion1Tarjeta & ", " & cotizacion2Tarjeta & ")"
                    cms.Parameters.AddWithValue("@NUMTARJETA", dtTarjeta.Rows(i).Item("Numero").ToString())
                    cms.CommandText = sql
                    cms.ExecuteNonQuery()
                    cms.Parameters.Clear()
                Next

                Dim codFormaCobroNC As Long
                codFormaCobroNC = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)

                Dim lineaNC As Integer
                Dim drNotaCredito As DataRow

                For i = 0 To dtNotaCredito.Rows.Count - 1

                    lineaNC = dtNotaCredito.Rows(i).Item("Linea")
                    drNotaCredito = dtFormaCobro.Rows.Find(lineaNC)
                    If codFormaCobroNC = 0 Then
                        codFormaCobroNC = drNotaCredito.Item("CODFORCOBRO")
                    End If

                    Dim cotizacion1NC As String
                    Dim cotizacion2NC As String
                    Dim importeNC As String

                    cotizacion1NC = drNotaCredito.Item("Cotizacion1")
                    cotizacion2NC = drNotaCredito.Item("Cotizacion2")
                    importeNC = drNotaCredito.Item("Importe")

                    cotizacion1NC = cotizacion1NC.Replace(".", "")
                    cotizacion1NC = cotizacion1NC.Replace(",", ".")
                    cotizacion2NC = cotizacion2NC.Replace(".", "")
                    cotizacion2NC = cotizacion2NC.Replace(",", ".")
                    importeNC = importeNC.Replace(".", "")
                    importeNC = importeNC.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & lineaNC & ", " & codCobro & ", " & codFormaCobroNC & ", @NUMNOTACREDITO, " & importeNC & ", 0, " & drNotaCredito.Item("CodMoneda") & ", " & "" & cotizacion1NC & ", " & cotizacion2NC & ")"
                    cms.Parameters.AddWithValue("@NUMNOTACREDITO", dtNotaCredito.Rows(i).Item("Numero").ToString())
                    cms.CommandText = sql
                    cms.ExecuteNonQuery()
                    cms.Parameters.Clear()

                Next
            End If

            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numFactura, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString(), "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), importeCuota, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cms)

            trx.Commit()

            Return codVenta

        Catch ex As SqlException
            MsgBox("Error" & vbCrLf & ex.Message)
            Try
                trx.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                If Not trx.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

Salir:
    End Function

End Class
