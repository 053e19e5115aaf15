Imports Funcion
Imports BD
Imports System.Data.SqlClient

Partial Public Class ComprasConsignaciones

    Function Insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, _
                      ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Long, ByVal numero_compra As String, _
                      ByVal fecha_compra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                      ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, _
                      ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, _
                      ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, _
                      ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal detOrdenCompra As DataTable, _
                      ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable, _
                      ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNotaCredito As DataTable, ByVal canDecimales As Integer, _
                      Optional NROTIMBRADO As String = "", Optional ByVal nroordenpago As String = "") As Long

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCompra")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DECLARE @CODCOMPRA NUMERIC(18,5) SET @CODCOMPRA = (SELECT ISNULL(MAX(CODCOMPRA),0) + 1 FROM COMPRAS WITH (UPDLOCK, HOLDLOCK) )" & _
                "INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, " & _
                                    "NUMCOMPRA, FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, COTIZACION2, TOTALEXENTA, " & _
                                    "TOTALGRAVADA, TOTALIVA, TOTALCOMPRA,TOTALDESCUENTO, BASEIMPONIBLE, FECGRA, CODTIPOGASTODET, CODCENTRO, MODALIDADPAGO, IMPORTACION, ESTADO,NROTIMBRADO)  " & _
                     "VALUES (@CODCOMPRA," & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & _
                       codigo_sucursal & ", " & codigo_proveedor & ", " & codigo_comprobante & ", @NUMCOMPRA, " & _
                       "@FECHACOMPRA, @NUMRESPONSABLE, " & codigo_empresa & ", @COTIZACION1, @COTIZACION2, " & _
                       "@TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, @TOTALCOMPRA, @TOTALDESCUENTO, @BASEIMPONIBLE, GETDATE(), " & _
                       codigo_tipogastodet & ", " & codigo_centrocosto & ", " & modalidadPago & ", " & "0, 3, @NROTIMBRADO) SELECT @CODCOMPRA AS CODCOMPRA "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMCOMPRA", If(numero_compra, ""))
            cmd.Parameters.AddWithValue("@FECHACOMPRA", If(fecha_compra, ""))
            cmd.Parameters.AddWithValue("@NUMRESPONSABLE", If(numresponsable, ""))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", If(NROTIMBRADO, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta)
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada)
            cmd.Parameters.AddWithValue("@TOTALIVA", total_iva)
            cmd.Parameters.AddWithValue("@TOTALCOMPRA", total_compra)
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento)
            cmd.Parameters.AddWithValue("@BASEIMPONIBLE", baseImponible)
            Dim intcodigocompra As Long
            dr = cmd.ExecuteReader()
            While (dr.Read())
                intcodigocompra = dr.Item("CODCOMPRA")
            End While
            dr.Close()
            cmd.Parameters.Clear()

            sql = ""
            sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & _
                  "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                  "DECLARE @FECHA VARCHAR(10) " & _
                  "DECLARE @CANTIDAD NUMERIC(18,5) " & vbCrLf
            For x = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(x).Item("cantidad")
                cantidad = cantidad.Replace(".", "").Replace(",", ".")
                costo = detalles.Rows(x).Item("costo")
                costo = costo.Replace(".", "").Replace(",", ".")
                costoBruto = detalles.Rows(x).Item("costoBruto")
                costoBruto = costoBruto.Replace(".", "").Replace(",", ".")
                ultimocosto = detalles.Rows(x).Item("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "").Replace(",", ".")
                poriva = detalles.Rows(x).Item("poriva")
                poriva = poriva.Replace(".", "").Replace(",", ".")
                costo_promedio = detalles.Rows(x).Item("FactorPromedio")
                costo_promedio = costo_promedio.Replace(".", "").Replace(",", ".")
                costoppmaestro = detalles.Rows(x).Item("CostoPPMaestro")
                costoppmaestro = costoppmaestro.Replace(".", "").Replace(",", ".")
                costopp1 = detalles.Rows(x).Item("Costopp")
                costopp1 = costopp1.Replace(".", "").Replace(",", ".")
                mayorista = detalles.Rows(x).Item("sugemayo")
                mayorista = mayorista.Replace(".", "").Replace(",", ".")
                descuento = detalles.Rows(x).Item("DESC")
                descuento = descuento.Replace(".", "").Replace(",", ".")
                If mayorista = "" Then
                    mayorista = "0"
                End If
                detalle = detalles.Rows(x).Item("sugedeta")
                detalle = detalle.Replace(".", "").Replace(",", ".")
                If detalle = "" Then
                    detalle = "0"
                End If
                sql = sql + " INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, " +
                            "COSTOBRUTO, COSTOPROMEDIO, COSTOPROMEDIOMAESTRO, CANTIDADCOMPRA, IVA, " +
                            "[DESC], COSTOUNITARIO, FECGRA, PRECIOMAY, PRECIOMIN, LINEANUMERO, ACTUALIZARSTOCK) " +
                        "VALUES (" & detalles.Rows(x).Item("Codproducto") & ", " + _
                        "" & intcodigocompra & ", " + _
                        "" & costoBruto & ", " + _
                        "" & costo_promedio & ", " + _
                        "" & costoppmaestro & "," + _
                        "" & cantidad & ", " + _
                        "" & poriva & ", " + _
                        "" & descuento & ", " + _
                        "" & costo & ", getdate(), " + _
                        "" & mayorista & ", " + _
                        "" & detalle & ", " + _
                        "" & x & ", " + _
                        "" & 0 & ") " + vbCrLf
                sql = sql + " update PRODUCTOS set COSTOANTERIOR = ULTIMOCOSTO, " & _
                                " ULTIMOCOSTO = " & ultimocosto & ", " & _
                                " COSTOPP = " & costopp1 & _
                            " where CODPRODUCTO = " & detalles.Rows(x).Item("CODPRODUCTO") & " " + vbCrLf
            Next

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim montocuota As String
            For paganza As Integer = 0 To detpaganza.Rows.Count - 1
                montocuota = detpaganza.Rows(paganza).Item("importe")
                montocuota = montocuota.Replace(".", "")
                montocuota = montocuota.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO FACTURAPAGAR" & _
                "(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, " & _
                "FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                "VALUES (" & intcodigocompra & ", " & detpaganza.Rows(paganza).Item("cuota") & ", " + _
                        "" & codigo_usuario & ", " + _
                        "" & codigo_empresa & ", " + _
                        "@FECHAVCTO, " + _
                        "" & montocuota & ", " + _
                        "" & montocuota & ",GETDATE())"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHAVCTO", "" & detpaganza.Rows(paganza).Item("vencimiento"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            sql = ""
            If nroordenpago.Trim = "" Then
                sql = "DECLARE @NUMERO AS NUMERIC(18) " & _
                " SET @NUMERO = (SELECT ISNULL(MAX(NROORDEN), 0) + 1 FROM ORDENPAGO WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " & codigo_empresa & " ) " &
                "INSERT INTO ORDENPAGO (NROORDEN, CODMONEDA, CODPROVEEDOR, CODSUCURSAL, FECORDEN, CONCEPTO, " &
                " IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA, COTIZACION1, COTIZACION2, ESTADO, CODCOMPRA) " &
                " VALUES (@NUMERO, " & codigo_moneda & ", " & codigo_proveedor & ", " & codigo_sucursal & ", " &
                " @FECHACOMPRA, '', " & total_compra & ", " & codigo_usuario & "," &
                codigo_empresa & ", GETDATE(), " & cotizacion1 & ", " & cotizacion2 & ", 0, " & intcodigocompra & ") SELECT @NUMERO AS NUMERO "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHACOMPRA", If(fecha_compra, ""))
                dr = cmd.ExecuteReader()
                While (dr.Read())
                    nroordenpago = dr.Item("NUMERO")
                End While
                dr.Close()
                cmd.Parameters.Clear()
            Else
                sql = "UPDATE ORDENPAGO SET CODCOMPRA = " & intcodigocompra & " WHERE NROORDEN = @NROORDEN AND CODEMPRESA = " & codigo_empresa & " "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NROORDEN", nroordenpago.ToString)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End If
            sql = ""
            Dim importe As String
            Dim cotizacionuno As String
            Dim cotizaciondos As String

            For fp As Integer = 0 To detFormaPago.Rows.Count - 1
                'Levantar los formas de pagos, una por una
                cotizacionuno = detFormaPago.Rows(fp).Item("cotizacion1")
                cotizaciondos = detFormaPago.Rows(fp).Item("cotizacion2")
                importe = detFormaPago.Rows(fp).Item("importe")
                cotizacionuno = cotizacionuno.Replace(".", "")
                cotizacionuno = cotizacionuno.Replace(",", ".")
                cotizaciondos = cotizaciondos.Replace(".", "")
                cotizaciondos = cotizaciondos.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                'Insertar toda la forma de pago
                sql = "INSERT INTO COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, CODMONEDA, COTIZACION1, " & _
                    "COTIZACION2, IMPORTE) VALUES(" &
                detFormaPago.Rows(fp).Item("LIN") & ", " & intcodigocompra & ", " & detFormaPago.Rows(fp).Item("CODTIPOPAGO") & ", " & detFormaPago.Rows(fp).Item("CODMONEDA") & ", " &
                "" & cotizacionuno & ", " & cotizaciondos & ", " & "" & importe & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            'ahora generamos cheques emitidos
            Dim codleido As Long
            Dim condadd As Integer
            Dim codleido_debito As Long
            Dim lngfp As Integer
            Dim rowDetalle As DataRow
            Dim imprimecheque As Byte
            For c As Integer = 0 To detCheque.Rows.Count - 1
                lngfp = detCheque.Rows(c).Item("linea")
                rowDetalle = detFormaPago.Rows.Find(lngfp)
                'Levantar los formas de pagos, una por una
                cotizacionuno = rowDetalle.Item("cotizacion1")
                cotizaciondos = rowDetalle.Item("cotizacion2")
                importe = rowDetalle.Item("importe")
                cotizacionuno = cotizacionuno.Replace(".", "")
                cotizacionuno = cotizacionuno.Replace(",", ".")
                cotizaciondos = cotizaciondos.Replace(".", "")
                cotizaciondos = cotizaciondos.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                codleido = detCheque.Rows(c).Item("CodDebito")

                If CDate(detCheque.Rows(c).Item("VENCIMIENTO")) > CDate(fecha_compra) Then
                    condadd = 1
                Else
                    condadd = 0
                End If
                imprimecheque = funcion.Descripcion_Tabla("IMPRIMECHEQUE", "TIPODEBITO", "CODTIPODEBITO", detCheque.Rows(c).Item("CODTIPODEBITO"), codigo_empresa)
                If codleido = 0 Then
                    sql = " DECLARE @CODIGODEBITO AS NUMERIC(25), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @EXISTE NUMERIC(18) " & _
                    "SET @CODIGODEBITO = (SELECT ISNULL(MAX(CODDEBITO), 0) + 1 FROM DEBITOS WITH (UPDLOCK, HOLDLOCK)) " & _
                    "SET @CONDICION = 10 " & _
                    "SET @NUMORDEN = " & detCheque.Rows(c).Item("NUMERO") & " " & _
                    "WHILE @CONDICION = 10 " & _
                    "	BEGIN " & _
                    "		SELECT @EXISTE=ISNULL(MAX(CODDEBITO),0) FROM DEBITOS " & _
                    "       WHERE NUMBOLETA = @NUMORDEN " & _
                    "       AND CODTIPOCHEQUE = " & detCheque.Rows(c).Item("CODTIPOCHEQUE") & _
                    "  AND NUMCUENTA = @NUMCUENTA " & _
                    "       AND CODBANCO = " & detCheque.Rows(c).Item("CODBANCO") & _
                    "  AND CODEMPRESA = " & codigo_empresa & " " & _
                    "		IF @EXISTE = 0 " & _
                    "			BEGIN " & _
                    "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                    "				SET @CONDICION=20 " & _
                    "			END " & _
                    "		ELSE " & _
                    "			BEGIN " & _
                    "				SET @NUMORDEN=@NUMORDEN + 1 " & _
                    "			END " & _
                    "		END " & _
                    "INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA, NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO, " & _
                    " NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " & _
                    " VALUES ( @CODIGODEBITO, @NUMCUENTA, " & detCheque.Rows(c).Item("CODBANCO") & " , " & detCheque.Rows(c).Item("CODTIPODEBITO") & " , @NUMEROCOMPROBANTE, " & _
                    "@FECHACOMPRA, " & importe & ", '', '', '', '', '', @BENEFICIARIO, " & _
                    " " & cotizacionuno & ", " & cotizaciondos & ", " & codigo_usuario & ", " & codigo_empresa & ", GETDATE (), " & detCheque.Rows(c).Item("CODTIPOCHEQUE") & ",  " & _
                    " @FECHAVENCIMIENTO, " & condadd & ", 0)"
                    If imprimecheque = 1 Then
                        sql = sql & "UPDATE CHEQUERA SET ULTIMONUMERO =  @NUMEROCOMPROBANTE WHERE CODTIPOCHEQUE = " & detCheque.Rows(c).Item("CODTIPOCHEQUE") & " AND CODEMPRESA = " & codigo_empresa & " " & _
                        "AND NUMCUENTA = @NUMCUENTA AND CODBANCO = " & detCheque.Rows(c).Item("CODBANCO") & ""
                    End If
                    sql = sql & " SELECT @CODIGODEBITO AS CODIGODEBITO "
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@NUMCUENTA", "" & detCheque.Rows(c).Item("CUENTA"))
                    cmd.Parameters.AddWithValue("@FECHACOMPRA", If(fecha_compra, ""))
                    cmd.Parameters.AddWithValue("@BENEFICIARIO", "" & detCheque.Rows(c).Item("BENEFICIARIO"))
                    cmd.Parameters.AddWithValue("@FECHAVENCIMIENTO", "" & detCheque.Rows(c).Item("VENCIMIENTO"))
                    dr = cmd.ExecuteReader()
                    While (dr.Read())
                        codleido_debito = dr.Item("CODIGODEBITO")
                    End While
                    dr.Close()
                    cmd.Parameters.Clear()
                Else
                    sql = " UPDATE DEBITOS SET IMPORTE = IMPORTE + " & importe & " WHERE CODDEBITO = " & codleido & "  "
                    codleido_debito = codleido
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
                sql = ""
                'Asignar debitos
                sql = "DECLARE @CODAFECTADA NUMERIC(18) SET @CODAFECTADA = (SELECT ISNULL(MAX(CODAFECTADA),0) + 1 FROM ORDENPAGOCHEQUE WITH (UPDLOCK, HOLDLOCK)) " & _
                    "INSERT INTO ORDENPAGOCHEQUE(CODAFECTADA, CODDEBITO, NROORDEN, CODEMPRESA, CODMONEDA, COTIZACION1, " & _
                    "COTIZACION2, IMPORTE, IMPORTEPAGO) VALUES (@CODAFECTADA, " & codleido_debito & ", @NROORDEN, " & codigo_empresa & ", " & rowDetalle("CODMONEDA") & ", " & _
                    "" & cotizacionuno & ", " & cotizaciondos & ", " & "" & importe & ", " & importe & ")"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NROORDEN", "" & nroordenpago)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                sql = ""
                sql = "INSERT INTO COMPRASCHEQUESEMITIDOS(CODPAGO, CODCOMPRA, CODDEBITO, CODMONEDA, IMPORTE, " & _
                    "COTIZACION1, COTIZACION2) VALUES(" & lngfp & ", " & intcodigocompra & ", " & codleido_debito & ", " & rowDetalle("CODMONEDA") & ", " & _
                    "" & importe & ", " & cotizacionuno & ", " & cotizaciondos & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            sql = ""
            For tr As Integer = 0 To detTarjeta.Rows.Count - 1
                lngfp = detTarjeta.Rows(tr).Item("linea")
                rowDetalle = detFormaPago.Rows.Find(lngfp)
                'Levantar los formas de pagos, una por una
                cotizacionuno = rowDetalle.Item("cotizacion1")
                cotizaciondos = rowDetalle.Item("cotizacion2")
                importe = rowDetalle.Item("importe")
                cotizacionuno = cotizacionuno.Replace(".", "")
                cotizacionuno = cotizacionuno.Replace(",", ".")
                cotizaciondos = cotizaciondos.Replace(".", "")
                cotizaciondos = cotizaciondos.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")
                sql = " "
                sql = "INSERT COMPRASTARJETAS(CODPAGO, CODCOMPRA, CODTARJETA, " & _
                    "NUMTARJETA, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & lngfp & ", " & intcodigocompra & ", " & detTarjeta.Rows(tr).Item("CODTARJETA") & ", " & _
                    "" & detTarjeta.Rows(tr).Item("NUMERO") & ", " & importe & ", " & rowDetalle.Item("CODMONEDA") & ", " & _
                    "" & cotizacionuno & ", " & cotizaciondos & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            Dim intcodcomprobante As Long = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codigo_empresa)

            sql = ""
            For nc As Integer = 0 To detNotaCredito.Rows.Count - 1
                lngfp = detNotaCredito.Rows(nc).Item("linea")
                rowDetalle = detFormaPago.Rows.Find(lngfp)
                'Levantar los formas de pagos, una por una
                cotizacionuno = rowDetalle.Item("cotizacion1")
                cotizaciondos = rowDetalle.Item("cotizacion2")
                importe = rowDetalle.Item("importe")
                cotizacionuno = cotizacionuno.Replace(".", "")
                cotizacionuno = cotizacionuno.Replace(",", ".")
                cotizaciondos = cotizaciondos.Replace(".", "")
                cotizaciondos = cotizaciondos.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")
                sql = ""
                sql = "INSERT COMPRASNOTACREDITO(CODPAGO, CODCOMPRA, CODCOMPROBANTE, " & _
                    "NUMNOTACREDITO, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & lngfp & ", " & intcodigocompra & ", " & intcodcomprobante & ", " & _
                    "" & detNotaCredito.Rows(nc).Item("NUMERO") & ", " & importe & ", " & rowDetalle.Item("CODMONEDA") & ", " & _
                    "" & cotizacionuno & ", " & cotizaciondos & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next


            Dim codigo_orden As Long
            codigo_orden = funcion.Maximo("CODDETORDEN", "COMPRASORDENCOMPRA")
            If codigo_orden = 0 Then
                codigo_orden = 1
            Else
                codigo_orden = codigo_orden + 1
            End If
            For htm = 0 To detOrdenCompra.Rows.Count - 1
                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, CODORDENCOMPRA, CODCOMPRA) " & _
                    "VALUES(" & codigo_orden & ", " & detOrdenCompra.Rows(htm).Item("CODORDENCOMPRA") & ", " & _
                    "" & intcodigocompra & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                codigo_orden = codigo_orden + 1
            Next

            For gtm As Integer = 0 To detGastoCompra.Rows.Count - 1
                cotizacionuno = detGastoCompra.Rows(gtm).Item("COTIZACION1")
                cotizacionuno = cotizacionuno.Replace(".", "")
                cotizacionuno = cotizacionuno.Replace(",", ".")
                cotizaciondos = detGastoCompra.Rows(gtm).Item("COTIZACION2")
                cotizaciondos = cotizaciondos.Replace(".", "")
                cotizaciondos = cotizaciondos.Replace(",", ".")
                importe = detGastoCompra.Rows(gtm).Item("IMPORTE")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODGASTO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                    "VALUES(" & intcodigocompra & ", " & detGastoCompra.Rows(gtm).Item("CODGASTO") & ", " & _
                    "" & detGastoCompra.Rows(gtm).Item("CODMONEDA") & ", " & _
                    "" & cotizacionuno & ", " & cotizaciondos & ", " & importe & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            For pp As Integer = 0 To detPorcentajePrecio.Rows.Count - 1
                porcentaje = detPorcentajePrecio.Rows(pp).Item("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, CODUSUARIO, CODEMPRESA, " & _
                    "FECGRA) VALUES(" & intcodigocompra & ", " & detPorcentajePrecio.Rows(pp).Item("CODTIPOCLIENTE") & ", " & _
                    "" & porcentaje & ", " & codigo_usuario & ", " & _
                    "" & codigo_empresa & ", GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            For dt As Integer = 0 To detalles.Rows.Count - 1 'Recorrer todos los detalles
                For prec As Integer = 0 To detPorcentajePrecio.Rows.Count - 1 'Recorremos todos los precios
                    Dim ppventa As String
                    Dim prventa As String
                    Dim cotihebe As String
                    ppventa = "0"
                    If detPorcentajePrecio.Rows(prec).Item("CODTIPOCLIENTE") = 1 Then
                        ppventa = detalles.Rows(dt).Item("sugemayo")
                        ppventa = ppventa.Replace(".", "")
                        ppventa = ppventa.Replace(",", ".")
                    End If
                    If detPorcentajePrecio.Rows(prec).Item("CODTIPOCLIENTE") = 2 Then
                        ppventa = detalles.Rows(dt).Item("sugedeta")
                        ppventa = ppventa.Replace(".", "")
                        ppventa = ppventa.Replace(",", ".")
                    End If
                    prventa = detalles.Rows(dt).Item("COTIZACION")
                    prventa = prventa.Replace(".", "")
                    prventa = prventa.Replace(",", ".")
                    cotihebe = detalles.Rows(dt).Item("COHEFICIENTE")
                    cotihebe = cotihebe.Replace(".", "")
                    cotihebe = cotihebe.Replace(",", ".")
                    If ppventa <> "0" AndAlso ppventa <> "" Then
                        sql = ""
                        sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), @CODSUCURSAL AS NUMERIC(9), @CODPRODUCTO AS NUMERIC(9), @CODUSUARIO AS NUMERIC(9), @CODEMPRESA AS NUMERIC(9), @MONEDAPRODUCTO AS NUMERIC(9), @PRECIOVENTA AS NUMERIC(18,5), @COTIZACION AS NUMERIC(18,5) " & _
                                "SET @CODTIPOCLIENTE = " & detPorcentajePrecio.Rows(prec).Item("CODTIPOCLIENTE") & " " & _
                                "SET @CODSUCURSAL	= " & codigo_sucursal & " " & _
                                "SET @CODPRODUCTO	= " & detalles.Rows(dt).Item("CODPRODUCTO") & " " & _
                                "SET @CODUSUARIO	= " & codigo_usuario & " " & _
                                "SET @CODEMPRESA	= " & codigo_empresa & " " & _
                                "SET @MONEDAPRODUCTO	= (SELECT CODMONEDA FROM PRODUCTOS WHERE CODPRODUCTO = " & detalles.Rows(dt).Item("CODPRODUCTO") & ") " & _
                                "SET @PRECIOVENTA	= (" & ppventa & " / " & cotihebe & ") " & _
                                "SET @COTIZACION	= " & prventa & " " & _
                                "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " & _
                                "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                                "		AND CODSUCURSAL = @CODSUCURSAL " & _
                                "		AND CODPRODUCTO = @CODPRODUCTO " & _
                                "		AND CODEMPRESA = @CODEMPRESA) " & _
                                "	BEGIN " & _
                                "		UPDATE PRECIO SET PRECIOVENTA = ROUND(@PRECIOVENTA * " & cotizacion1 & " / @COTIZACION, " & canDecimales & ") " & _
                                "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                                "		AND CODSUCURSAL = @CODSUCURSAL " & _
                                "		AND CODPRODUCTO = @CODPRODUCTO " & _
                                "		AND CODEMPRESA = @CODEMPRESA " & _
                                "	END " & _
                                "ELSE " & _
                                "	BEGIN " & _
                                "		DECLARE @CODPRIORIDAD AS NUMERIC(9) " & _
                                "		SET @CODPRIORIDAD = (SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD  " & _
                                "		WHERE ORDEN = '1' AND CODEMPRESA = @CODEMPRESA) " & _
                                " " & _
                                "		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " & _
                                "		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " & _
                                "		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " & _
                                "		@CODPRODUCTO, @MONEDAPRODUCTO, @CODUSUARIO, @CODEMPRESA, ROUND(@PRECIOVENTA * " & cotizacion1 & " / @COTIZACION, " & canDecimales & "), GETDATE()) " & _
                                "	END"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Next

            Next

            auditoria.InsertarMovimiento("Compras", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa), _
                               funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) + " ", _
                               numero_compra + " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), _
                               cotizacion1, cotizacion2, fecha_compra, Now.ToShortDateString, "", total_compra, detalles.Rows.Count, 1, 0, 0, codigo_usuario, codigo_empresa, cmd)


            myTrans.Commit()
            Return intcodigocompra

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarCompra")
            Catch exRollback As Exception
                MsgBox(exRollback.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return Nothing
                End If
            End Try
            Return Nothing
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
End Class
