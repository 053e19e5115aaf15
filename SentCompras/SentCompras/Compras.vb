Option Strict Off
Imports Funcion
Imports BD.Serializacion
Imports System.Data.SqlClient
Namespace SentCompras
Partial Public Class Compras

    Public Function Insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Long, ByVal numero_compra As String, ByVal fecha_compra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Int32, ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable, ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNotaCredito As DataTable, ByVal canDecimales As Int32, Optional ByVal nroordenpago As String = "") As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCompra")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DECLARE @CODCOMPRA NUMERIC(18,5) SET @CODCOMPRA = (SELECT ISNULL(MAX(CODCOMPRA),0) + 1 FROM COMPRAS )" &
                "INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, " &
                "CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, NUMCOMPRA, " &
                "FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, COTIZACION2, " &
                "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA,TOTALDESCUENTO, " &
                "BASEIMPONIBLE, FECGRA, CODTIPOGASTODET, CODCENTRO, MODALIDADPAGO, IMPORTACION) " &
                " VALUES (@CODCOMPRA," & codigo_moneda & ", " & codigo_usuario & ", " &
                "" & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_proveedor & ", " &
                "" & codigo_comprobante & ", @NUMCOMPRA, @FECHACOMPRA, " &
                "@NUMRESPONSABLE, " & codigo_empresa & ", " &
                "" & cotizacion1 & ", " & cotizacion2 & ", " &
                "" & total_exenta & ", " & total_gravada & ", " &
                "" & total_iva & ", " & total_compra & ", " &
                "" & total_descuento & ", " & baseImponible & ", GETDATE(), " & codigo_tipogastodet & ", " &
                "" & codigo_centrocosto & ", " & modalidadPago & ", 0) SELECT @CODCOMPRA AS CODCOMPRA "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMCOMPRA", "" & numero_compra)
            cmd.Parameters.AddWithValue("@FECHACOMPRA", "" & fecha_compra)
            cmd.Parameters.AddWithValue("@NUMRESPONSABLE", "" & numresponsable)
            dr = cmd.ExecuteReader
            Dim codigo_compra As Long
            While dr.Read
                codigo_compra = dr("CODCOMPRA")
            End While
            dr.Close()
            cmd.Parameters.Clear()


            sql = ""
            sql = " DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE @CANTIDAD NUMERIC(18,5) " & vbCrLf
            Dim puntero As Integer
            For puntero = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(puntero)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(puntero)("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costoBruto = detalles.Rows(puntero)("costoBruto")
                costoBruto = costoBruto.Replace(".", "")
                costoBruto = costoBruto.Replace(",", ".")
                ultimocosto = detalles.Rows(puntero)("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")
                poriva = detalles.Rows(puntero)("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")
                costo_promedio = detalles.Rows(puntero)("FactorPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                costoppmaestro = detalles.Rows(puntero)("CostoPPMaestro")
                costoppmaestro = costoppmaestro.Replace(".", "")
                costoppmaestro = costoppmaestro.Replace(",", ".")
                costopp1 = detalles.Rows(puntero)("Costopp")
                costopp1 = costopp1.Replace(".", "")
                costopp1 = costopp1.Replace(",", ".")
                mayorista = detalles.Rows(puntero)("sugemayo")
                mayorista = mayorista.Replace(".", "")
                mayorista = mayorista.Replace(",", ".")
                If mayorista = "" Then
                    mayorista = "0"
                End If
                detalle = detalles.Rows(puntero)("sugedeta")
                detalle = detalle.Replace(".", "")
                detalle = detalle.Replace(",", ".")
                If detalle = "" Then
                    detalle = "0"
                End If

                sql = sql & " INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, " &
                    "COSTOBRUTO, COSTOPROMEDIO, COSTOPROMEDIOMAESTRO, CANTIDADCOMPRA, IVA, COSTOUNITARIO, FECGRA, PRECIOMAY, PRECIOMIN, LINEANUMERO, ACTUALIZARSTOCK) " &
                    "VALUES (" & detalles.Rows(puntero)("Codproducto") & ", " & codigo_compra & ", " &
                    "" & "" & costoBruto & ", " & costo_promedio & ", " & costoppmaestro & "," & "" & cantidad & ", " & "" & poriva & ", " & "" & costo & ",GETDATE(), " & "" & mayorista & ", " & detalle & ", " & puntero & ", " & detalles.Rows(puntero)("ActualizarStock") & ") " & vbCrLf

                'ACTUALIZAMOS EL PRECIO DE COMPRA DE PRODUCTOS
                sql = sql & " UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = " & ultimocosto & ", COSTOPP = " & costopp1 & " WHERE CODPRODUCTO = " & detalles.Rows(puntero)("Codproducto") & " " & vbCrLf

                'actualizamos el stock
                If detalles.Rows(puntero)("ActualizarStock") = "1" Then
                    sql = sql & " SET @CODPRODUCTO = " & detalles.Rows(puntero)("Codproducto") & " " &
                      "SET @CODSUCURSAL = " & codigo_sucursal & " " &
                      "SET @FECHA = @FECHACOMPRA " &
                      "SET @CANTIDAD  = " & cantidad & " " &
                      "IF EXISTS(SELECT CODPRODUCTO " &
                      "         FROM PRODUCTOSUCURSAL " &
                      "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " &
                      "BEGIN " &
                      "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " &
                      "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " &
                      "END " &
                      "ELSE " &
                      "BEGIN " &
                      "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " &
                      "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " &
                      "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " &
                      "END " & vbCrLf

                End If
            Next puntero
            cmd.CommandText = sql
            Dim cantidad_cuotas As Integer
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHACOMPRA", "" & fecha_compra)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim importe_cuota_comprobante As String
            cantidad_cuotas = detpaganza.Rows.Count - 1
            For puntero = 0 To cantidad_cuotas
                importe_cuota_comprobante = detpaganza.Rows(puntero)("importe")
                importe_cuota_comprobante = importe_cuota_comprobante.Replace(".", "")
                importe_cuota_comprobante = importe_cuota_comprobante.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, " &
                    "CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " &
                    "VALUES (" & codigo_compra & ", " & detpaganza.Rows(puntero)("cuota") & ", " & codigo_usuario & ", " &
                    "" & "" & codigo_empresa & ", @FECHAVCTO, " & "" & importe_cuota_comprobante & ", " & importe_cuota_comprobante & ",GETDATE())"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHAVCTO", "" & detpaganza.Rows(puntero)("vencimiento"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next puntero

            sql = ""
            If nroordenpago.Trim <> "" Then
                sql = "UPDATE ORDENPAGO SET CODCOMPRA = " & codigo_compra & " WHERE NROORDEN = " & nroordenpago & " AND CODEMPRESA = " & codigo_empresa & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Else
                sql = "DECLARE @NUMERO AS NUMERIC(18)  SET @NUMERO = (SELECT ISNULL(MAX(NROORDEN), 0) + 1 FROM ORDENPAGO WHERE CODEMPRESA = " & codigo_empresa & " ) INSERT INTO ORDENPAGO (NROORDEN, CODMONEDA, CODPROVEEDOR, CODSUCURSAL, FECORDEN, CONCEPTO, " &
                      " IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA, COTIZACION1, COTIZACION2, ESTADO, CODCOMPRA) " &
                      " VALUES (@NUMERO, " & codigo_moneda & ", " & codigo_proveedor & ", " & codigo_sucursal & ", " &
                      " @FECHACOMPRA, '', " & total_compra & ", " & codigo_usuario & "," & codigo_empresa & ", GETDATE(), " & cotizacion1 & ", " & cotizacion2 & ", 0, " & codigo_compra & ") SELECT @NUMERO AS NUMERO "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHACOMPRA", "" & fecha_compra)
                dr = cmd.ExecuteReader
                While dr.Read
                    nroordenpago = dr("NUMERO")
                End While
                dr.Close()
                cmd.Parameters.Clear()
            End If

            sql = ""
            Dim cotizacion11 As String
            Dim cotizacion22 As String
            Dim importe As String
            For puntero = 0 To detFormaPago.Rows.Count - 1

                cotizacion11 = detFormaPago.Rows(puntero)("cotizacion1")
                cotizacion22 = detFormaPago.Rows(puntero)("cotizacion2")
                importe = detFormaPago.Rows(puntero)("importe")
                cotizacion11 = cotizacion11.Replace(".", "")
                cotizacion11 = cotizacion11.Replace(",", ".")
                cotizacion22 = cotizacion22.Replace(".", "")
                cotizacion22 = cotizacion22.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, " &
                            "CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " &
                            "VALUES(" & detFormaPago.Rows(puntero)("LIN") & ", " & codigo_compra & ", " & detFormaPago.Rows(puntero)("CODTIPOPAGO") & ", " &
                            "" & detFormaPago.Rows(puntero)("CODMONEDA") & ", " & cotizacion11 & ", " & cotizacion22 & ", " & "" & importe & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next puntero

            sql = ""

            'desglozamiento de cheques
            Dim lineaforma As Integer
            Dim coddebito As Long
            Dim codigoDebito As Long
            Dim tipdeb As Byte
            Dim fechacheque As Byte

            For puntero = 0 To detCheque.Rows.Count - 1
                'buscamos el desglose 
                lineaforma = detCheque.Rows(puntero)("linea")
                Dim filaPago As DataRow = detFormaPago.Rows.Find(lineaforma)

                cotizacion11 = filaPago("cotizacion1")
                cotizacion22 = filaPago("cotizacion2")
                importe = filaPago("importe")

                cotizacion11 = cotizacion11.Replace(".", "")
                cotizacion11 = cotizacion11.Replace(",", ".")
                cotizacion22 = cotizacion22.Replace(".", "")
                cotizacion22 = cotizacion22.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                coddebito = detCheque.Rows(puntero)("CodDebito")

                If CDate(detCheque.Rows(puntero)("VENCIMIENTO")) > CDate(fecha_compra) Then
                    fechacheque = 1
                Else
                    fechacheque = 0
                End If
                tipdeb = funcion.Descripcion_Tabla("IMPRIMECHEQUE", "TIPODEBITO", "CODTIPODEBITO", detCheque.Rows(puntero)("CODTIPODEBITO"), codigo_empresa)
                If coddebito = 0 Then
                    sql = " DECLARE @CODIGODEBITO AS NUMERIC(25), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @EXISTE NUMERIC(18) SET @CODIGODEBITO = (SELECT ISNULL(MAX(CODDEBITO), 0) + 1 FROM DEBITOS) SET @CONDICION = 10 SET @NUMORDEN = " & detCheque.Rows(puntero)("NUMERO") & " " &
                            "WHILE @CONDICION = 10 " &
                            "	BEGIN " &
                            "		SELECT @EXISTE=ISNULL(MAX(CODDEBITO),0) FROM DEBITOS " &
                            "       WHERE NUMBOLETA = @NUMORDEN " &
                            "       AND CODTIPOCHEQUE = " & detCheque.Rows(puntero)("CODTIPOCHEQUE") & "  AND NUMCUENTA = @NUMCUENTA " &
                            "       AND CODBANCO = " & detCheque.Rows(puntero)("CODBANCO") & "  AND CODEMPRESA = " & codigo_empresa & " " &
                            "		IF @EXISTE = 0 " &
                            "			BEGIN " &
                            "				SET @NUMEROCOMPROBANTE = @NUMORDEN " &
                            "				SET @CONDICION=20 " &
                            "			END " &
                            "		ELSE " &
                            "			BEGIN " &
                            "				SET @NUMORDEN=@NUMORDEN + 1 " &
                            "			END " &
                            "		END " &
                            "INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, " &
                            "NUMBOLETA, FECHA, " &
                            "IMPORTE, NUMCEDULA, NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO, " &
                            " NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, " &
                            "FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " &
                            " VALUES ( @CODIGODEBITO, @NUMCUENTA, " & detCheque.Rows(puntero)("CODBANCO") & " , " & detCheque.Rows(puntero)("CODTIPODEBITO") & " , " & "" &
                                "@NUMEROCOMPROBANTE, @FECHACOMPRA, " & "" & importe & ", " & "'', " & "'', '', '', '', @NOMBREBENE, " & " " & "" & cotizacion11 & ", " & cotizacion22 & ", " &
                                "" & codigo_usuario & ", " & "" &
                                "" & codigo_empresa & ", GETDATE (), " & detCheque.Rows(puntero)("CODTIPOCHEQUE") & ",  " & " @FECHAVENCIMIENTO, " & "" & fechacheque & ", 0)"
                    If tipdeb = 1 Then
                        sql = sql & "UPDATE CHEQUERA SET ULTIMONUMERO =  @NUMEROCOMPROBANTE WHERE CODTIPOCHEQUE = " & detCheque.Rows(puntero)("CODTIPOCHEQUE") & " AND CODEMPRESA = " & codigo_empresa & " " &
                            "AND NUMCUENTA = @NUMCUENTA AND CODBANCO = " & detCheque.Rows(puntero)("CODBANCO") & ""
                    End If

                    sql = sql & " SELECT @CODIGODEBITO AS CODIGODEBITO "

                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@NUMCUENTA", "" & detCheque.Rows(puntero)("CUENTA"))
                    cmd.Parameters.AddWithValue("@FECHACOMPRA", "" & fecha_compra)
                    cmd.Parameters.AddWithValue("@NOMBREBENE", "" & detCheque.Rows(puntero)("BENEFICIARIO"))
                    cmd.Parameters.AddWithValue("@FECHAVENCIMIENTO", "" & detCheque.Rows(puntero)("VENCIMIENTO"))
                    dr = cmd.ExecuteReader
                    While dr.Read
                        codigoDebito = dr("CODIGODEBITO")
                    End While
                    dr.Close()
                    cmd.Parameters.Clear()

                Else

                    sql = " UPDATE DEBITOS SET IMPORTE = IMPORTE + " & importe & " WHERE CODDEBITO = " & coddebito & "  "
                    codigoDebito = coddebito
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                End If
                sql = ""

                sql = "DECLARE @CODAFECTADA NUMERIC(18) SET @CODAFECTADA = (SELECT ISNULL(MAX(CODAFECTADA),0) + 1 FROM ORDENPAGOCHEQUE) " &
                    "INSERT INTO ORDENPAGOCHEQUE(CODAFECTADA, CODDEBITO, NROORDEN, CODEMPRESA, " &
                    "CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, IMPORTEPAGO) " &
                    "VALUES (@CODAFECTADA, " & codigoDebito & ", " & nroordenpago & ", " & codigo_empresa & ", " &
                    filaPago("CODMONEDA") & ", " & "" & cotizacion11 & ", " & cotizacion22 & ", " & "" & importe & ", " & importe & ")"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                'insertamos
                sql = "INSERT INTO COMPRASCHEQUESEMITIDOS(CODPAGO, CODCOMPRA, CODDEBITO, " &
                    "CODMONEDA, IMPORTE, COTIZACION1, COTIZACION2) " &
                    "VALUES(" & lineaforma & ", " & codigo_compra & ", " & codigoDebito & ", " &
                                filaPago("CODMONEDA") & ", " & "" & importe & ", " & cotizacion11 & ", " & cotizacion22 & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next puntero

            sql = ""
            For puntero = 0 To detTarjeta.Rows.Count - 1
                'buscamos el desglose 
                lineaforma = detTarjeta.Rows(puntero)("linea")
                Dim filaPago As DataRow = detFormaPago.Rows.Find(lineaforma)

                cotizacion11 = filaPago("cotizacion1")
                cotizacion22 = filaPago("cotizacion2")
                importe = filaPago("importe")

                cotizacion11 = cotizacion11.Replace(".", "")
                cotizacion11 = cotizacion11.Replace(",", ".")
                cotizacion22 = cotizacion22.Replace(".", "")
                cotizacion22 = cotizacion22.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")
                sql = " "
                sql = "INSERT COMPRASTARJETAS(CODPAGO, CODCOMPRA, CODTARJETA, " &
                    "NUMTARJETA, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) " &
                    "VALUES(" & lineaforma & ", " & codigo_compra & ", " & detTarjeta.Rows(puntero)("CODTARJETA") & ", " &
                                "" & detTarjeta.Rows(puntero)("NUMERO") & ", " & "" & importe & ", " & filaPago("CODMONEDA") & ", " & "" & cotizacion11 & ", " & cotizacion22 & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next puntero

            Dim codcomprobante As Long
            codcomprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codigo_empresa)
            sql = ""


            For puntero = 0 To detNotaCredito.Rows.Count - 1
                'buscamos el desglose 
                lineaforma = detNotaCredito.Rows(puntero)("linea")
                Dim filaPago As DataRow = detFormaPago.Rows.Find(lineaforma)

                cotizacion11 = filaPago("cotizacion1")
                cotizacion22 = filaPago("cotizacion2")
                importe = filaPago("importe")

                cotizacion11 = cotizacion11.Replace(".", "")
                cotizacion11 = cotizacion11.Replace(",", ".")
                cotizacion22 = cotizacion22.Replace(".", "")
                cotizacion22 = cotizacion22.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")
                sql = ""
                sql = "INSERT COMPRASNOTACREDITO(CODPAGO, CODCOMPRA, CODCOMPROBANTE, " &
                            "NUMNOTACREDITO, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) " &
                            "VALUES(" & lineaforma & ", " & codigo_compra & ", " & codcomprobante & ", " &
                                        "" & detNotaCredito.Rows(puntero)("NUMERO") & ", " & "" & importe & ", " & filaPago("CODMONEDA") & ", " & "" & cotizacion11 & ", " & cotizacion22 & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next puntero


            Dim cant_ordencompra As Long

            cmd.CommandText = "SELECT ISNULL(MAX(CODDETORDEN),0) FROM COMPRASORDENCOMPRA WITH (UPDLOCK, HOLDLOCK)"
            cant_ordencompra = CLng(cmd.ExecuteScalar())
            If cant_ordencompra = 0 Then
                cant_ordencompra = 1
            Else
                cant_ordencompra = cant_ordencompra + 1
            End If

            For puntero = 0 To detOrdenCompra.Rows.Count - 1
                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, CODORDENCOMPRA, CODCOMPRA) " &
                        "VALUES(" & cant_ordencompra & ", " & detOrdenCompra.Rows(puntero)("CODORDENCOMPRA") & ", " & "" & codigo_compra & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cant_ordencompra = cant_ordencompra + 1
            Next puntero

            Dim cotizacion111 As String
            Dim cotizacion222 As String
            Dim importe123 As String

            For puntero = 0 To detGastoCompra.Rows.Count - 1
                cotizacion111 = detGastoCompra.Rows(puntero)("COTIZACION1")
                cotizacion111 = cotizacion111.Replace(".", "")
                cotizacion111 = cotizacion111.Replace(",", ".")
                cotizacion222 = detGastoCompra.Rows(puntero)("COTIZACION2")
                cotizacion222 = cotizacion222.Replace(".", "")
                cotizacion222 = cotizacion222.Replace(",", ".")
                importe123 = detGastoCompra.Rows(puntero)("IMPORTE")
                importe123 = importe123.Replace(".", "")
                importe123 = importe123.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODGASTO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " &
                    "VALUES(" & codigo_compra & ", " & detGastoCompra.Rows(puntero)("CODGASTO") & ", " & "" & detGastoCompra.Rows(puntero)("CODMONEDA") & ", " & "" & cotizacion111 & ", " & cotizacion222 & ", " & importe123 & ")"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next puntero

            For puntero = 0 To detPorcentajePrecio.Rows.Count - 1
                porcentaje = detPorcentajePrecio.Rows(puntero)("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, CODUSUARIO, CODEMPRESA, FECGRA) " &
                        "VALUES(" & codigo_compra & ", " & detPorcentajePrecio.Rows(puntero)("CODTIPOCLIENTE") & ", " & "" & porcentaje & ", " & codigo_usuario & ", " & "" & codigo_empresa & ", GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next puntero
            Dim puntero1 As Integer
            Dim precioVenta As String
            For puntero = 0 To detalles.Rows.Count - 1
                For puntero1 = 0 To detPorcentajePrecio.Rows.Count - 1
                    precioVenta = "0"
                    If detPorcentajePrecio.Rows(puntero1)("CODTIPOCLIENTE") = 1 Then
                        precioVenta = detalles.Rows(puntero)("sugemayo")
                        precioVenta = precioVenta.Replace(".", "")
                        precioVenta = precioVenta.Replace(",", ".")
                    End If
                    If detPorcentajePrecio.Rows(puntero1)("CODTIPOCLIENTE") = 2 Then
                        precioVenta = detalles.Rows(puntero)("sugedeta")
                        precioVenta = precioVenta.Replace(".", "")
                        precioVenta = precioVenta.Replace(",", ".")
                    End If

                    cotizacion111 = detalles.Rows(puntero)("COTIZACION")
                    cotizacion111 = cotizacion111.Replace(".", "")
                    cotizacion111 = cotizacion111.Replace(",", ".")

                    Dim coeficiente As String = detalles.Rows(puntero)("COHEFICIENTE")
                    coeficiente = coeficiente.Replace(".", "")
                    coeficiente = coeficiente.Replace(",", ".")

                    If precioVenta <> "0" Then
                        sql = ""
                        sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), @CODSUCURSAL AS NUMERIC(9), @CODPRODUCTO AS NUMERIC(9), @CODUSUARIO AS NUMERIC(9), @CODEMPRESA AS NUMERIC(9), @MONEDAPRODUCTO AS NUMERIC(9), @PRECIOVENTA AS NUMERIC(18,5), @COTIZACION AS NUMERIC(18,5) " &
                                "SET @CODTIPOCLIENTE = " & detPorcentajePrecio.Rows(puntero1)("CODTIPOCLIENTE") & " " &
                                "SET @CODSUCURSAL	= " & codigo_sucursal & " " &
                                "SET @CODPRODUCTO	= " & detalles.Rows(puntero)("CODPRODUCTO") & " " &
                                "SET @CODUSUARIO	= " & codigo_usuario & " " &
                                "SET @CODEMPRESA	= " & codigo_empresa & " " &
                                "SET @MONEDAPRODUCTO	= (SELECT CODMONEDA FROM PRODUCTOS WHERE CODPRODUCTO = " & detalles.Rows(puntero)("CODPRODUCTO") & ") " &
                                "SET @PRECIOVENTA	= (" & precioVenta & " / " & coeficiente & ") " &
                                "SET @COTIZACION	= " & cotizacion111 & " " &
                                "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " &
                                "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " &
                                "		AND CODSUCURSAL = @CODSUCURSAL " &
                                "		AND CODPRODUCTO = @CODPRODUCTO " &
                                "		AND CODEMPRESA = @CODEMPRESA) " &
                                "	BEGIN " &
                                "		UPDATE PRECIO SET PRECIOVENTA = ROUND(@PRECIOVENTA * " & cotizacion1 & " / @COTIZACION, " & canDecimales & ") " &
                                "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " &
                                "		AND CODSUCURSAL = @CODSUCURSAL " &
                                "		AND CODPRODUCTO = @CODPRODUCTO " &
                                "		AND CODEMPRESA = @CODEMPRESA " &
                                "	END " &
                                "ELSE " &
                                "	BEGIN " &
                                "		DECLARE @CODPRIORIDAD AS NUMERIC(9) " &
                                "		SET @CODPRIORIDAD = (SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD  " &
                                "		WHERE ORDEN = '1' AND CODEMPRESA = @CODEMPRESA) " &
                                " " &
                                "		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " &
                                "		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " &
                                "		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " &
                                "		@CODPRODUCTO, @MONEDAPRODUCTO, @CODUSUARIO, @CODEMPRESA, ROUND(@PRECIOVENTA * " & cotizacion1 & " / @COTIZACION, " & canDecimales & "), GETDATE()) " &
                                "	END"

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Next puntero1
            Next puntero

            auditoria.InsertarMovimiento("Compras",
                                                funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa),
                                                funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & " ",
                                                numero_compra & " ",
                                                funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa),
                                                cotizacion1, cotizacion2, fecha_compra,
                                                Now.ToShortDateString, "", total_compra,
                                                detalles.Rows.Count, 1, 0, 0, codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()
            Return codigo_compra
        Catch oExcept As Exception
            MsgBox(oExcept.ToString)
            Try
                myTrans.Rollback("InsertarCompra")
            Catch ex1 As SqlException
                MsgBox(ex1.ToString)
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
End Namespace
