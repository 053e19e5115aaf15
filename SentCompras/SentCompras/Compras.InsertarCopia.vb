Imports System.Data.SqlClient
Imports funcion
Imports BD
Imports SentAuditoria.ModAuditoria
Imports SentCompras.ModVentas
Namespace SentCompras
Partial Public Class Compras

    Public Function InsertarCopia(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, _
                                    ByVal codigo_comprobante As Long, ByVal numero_compra As String, ByVal fecha_compra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                                    ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String, _
                                    ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal codigo_ip As String, _
                                    ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal fechaproceso As String, ByVal detOrdenCompra As DataTable, _
                                    ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable, ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, _
                                    ByVal detNotaCredito As DataTable, ByVal canDecimales As Integer, ByVal nrotimbrado As String, ByVal detRetencion As DataTable, ByVal desResponsable As String, _
                                    ByVal desUsuario As String, ByVal sucursal_timbrado As String, ByVal porcentajeRet As String, ByVal importeRetencion As String, ByVal CodSucursalLogin As Long, _
                                    ByVal IVA_COMPRAS As String, ByVal IRE_COMPRAS As String, ByVal IRP_RSP_COMPRAS As String, ByVal NOIMPUTA_COMPRAS As String, Optional ByVal nroordenpago As String = "") As Long

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCompra")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim codigoretencion As Long
        Dim codigo, codigoCheque As Long
        Dim f, l_cantidad As Integer
        Dim importe, cotiz1, cotiz2, codpago As String
        Dim row As DataRow
        Dim vencida, imprime As Byte


        For lc = 0 To detRetencion.Rows.Count - 1 Step 1
            Dim cod As Long
            If Integer.Parse(Date.Parse(detRetencion.Rows(lc).Item("FECHARET")).Month.ToString) >= 4 Then
                cod = Validar_Tabla("CODRETEN", "PAGORETENCION", "NUMRETEN", (detRetencion.Rows(lc).Item("NUMERORET")), codigo_empresa & " AND (YEAR([FECHA]) = " & Date.Parse(detRetencion.Rows(lc).Item("FECHARET")).Year & " AND MONTH([FECHA]) > '3' ) AND CODSUCURSAL = " & codigo_sucursal & "  AND CODCOMPROBANTE = " & Val(detRetencion.Rows(lc).Item("CODCOMPROBANTERET")) & " ")
            Else
                cod = Validar_Tabla("CODRETEN", "PAGORETENCION", "NUMRETEN", (detRetencion.Rows(lc).Item("NUMERORET")), codigo_empresa & " AND ((YEAR([FECHA])= " & Date.Parse(detRetencion.Rows(lc).Item("FECHARET")).Year & " AND MONTH([FECHA]) < '4') OR (YEAR([FECHA])+1 = " & Date.Parse(detRetencion.Rows(lc).Item("FECHARET")).Year & " AND MONTH([FECHA]) > '3')) AND CODSUCURSAL = " & codigo_sucursal & "  AND CODCOMPROBANTE = " & Val(detRetencion.Rows(lc).Item("CODCOMPROBANTERET")) & " ")
            End If
            If cod > 0 Then
                myTrans.Rollback("InsertarCompra")
                ser.Cerrar(sqlc)
                Return 0
            End If
        Next

        Try
            sql = ""
            sql = "DECLARE @CODCOMPRA NUMERIC(18,5) " & _
                    "SET @CODCOMPRA = (SELECT ISNULL(MAX(CODCOMPRA),0) + 1 FROM COMPRAS )" & _
                    "INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, NUMCOMPRA, " & _
                    "FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA," & _
                    "TOTALDESCUENTO, BASEIMPONIBLE, FECGRA, CODTIPOGASTODET, CODCENTRO, MODALIDADPAGO, IMPORTACION,NROTIMBRADO,IMPORTERETENCION " & vbCrLf & _
                    " ,IMPUTAIVA," & vbTab & "IMPUTAIRE," & vbTab & "IMPUTAIRP_RSP," & vbTab & "NOIMPUTA) " & _
                    " VALUES (@CODCOMPRA," & codigo_moneda & ", " & _
                    codigo_usuario & ", " & _
                    codigo_empresa & ", " & _
                    codigo_sucursal & ", " & _
                    codigo_proveedor & ", " & _
                    codigo_comprobante & ", " & _
                    "@pNUMCOMPRA, " & _
                    "@pFECHACOMPRA, " & _
                    "@pNUMRESPONSABLE, " & _
                    codigo_empresa & ", " & _
                    cotizacion1 & ", " & _
                    cotizacion2 & ", " & _
                    total_exenta & ", " & _
                    total_gravada & ", " & _
                    total_iva & ", " & _
                    total_compra & ", " & _
                    total_descuento & ", " & _
                    baseImponible & ", " & _
                    "GETDATE()" & ", " & _
                    codigo_tipogastodet & ", " & _
                    codigo_centrocosto & ", " & _
                    modalidadPago & ", " & 0 & ", " & nrotimbrado & ", " & importeRetencion & " " & _
                   "," & IVA_COMPRAS & ", " & IRE_COMPRAS & ", " & IRP_RSP_COMPRAS & ", " & NOIMPUTA_COMPRAS & ") " & _
                   "SELECT @CODCOMPRA AS CODCOMPRA "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pNUMCOMPRA", numero_compra)
            cmd.Parameters.AddWithValue("@pFECHACOMPRA", fecha_compra)
            cmd.Parameters.AddWithValue("@pNUMRESPONSABLE", numresponsable)
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            While dr.Read
                codigo = dr("CODCOMPRA")
            End While
            dr.Close()

            sql = ""

            sql = " DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE @CANTIDAD NUMERIC(18,5) " & Chr(13)
            For f = 0 To detalles.Rows.Count - 1 Step 1

                cantidad = detalles.Rows(f).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(f).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costoBruto = detalles.Rows(f).Item("costoBruto")
                costoBruto = costoBruto.Replace(".", "")
                costoBruto = costoBruto.Replace(",", ".")

                ultimocosto = detalles.Rows(f).Item("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                poriva = detalles.Rows(f).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                costo_promedio = detalles.Rows(f).Item("FactorPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                costoppmaestro = detalles.Rows(f).Item("CostoPPMaestro")
                costoppmaestro = costoppmaestro.Replace(".", "")
                costoppmaestro = costoppmaestro.Replace(",", ".")

                costopp1 = detalles.Rows(f).Item("Costopp")
                costopp1 = costopp1.Replace(".", "") : costopp1 = costopp1.Replace(",", ".")

                mayorista = detalles.Rows(f).Item("sugemayo")
                mayorista = mayorista.Replace(".", "")
                mayorista = mayorista.Replace(",", ".")

                If mayorista = "" Then mayorista = "0"

                detalle = detalles.Rows(f).Item("sugedeta")
                detalle = detalle.Replace(".", "")
                detalle = detalle.Replace(",", ".")

                If detalle = "" Then detalle = "0"

                Dim codlistaprecio As Long = 0
                Dim monedaPRE As Long = 0
                Dim precio As String
                precio = Validar_Tabla_Con_Decimal("PRECIOVENTA", "PRECIO", "CODPRODUCTO", detalles.Rows(f).Item("Codproducto"), codigo_empresa & "  and CODLISTA = 1 ")
                precio = precio.Replace(".", "")
                precio = precio.Replace(",", ".")

                codlistaprecio = funcion.Validar_Tabla("CODPRODUCTO", "PRECIO", "CODPRODUCTO", detalles.Rows(f).Item("Codproducto"), codigo_empresa & "  and CODLISTA = 1 ")

                monedaPRE = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "PRIORIDAD", "1", codigo_empresa)

                sql = sql & " INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOBRUTO, COSTOPROMEDIO, COSTOPROMEDIOMAESTRO, CANTIDADCOMPRA, IVA, " & _
                        "COSTOUNITARIO, FECGRA, PRECIOMAY, PRECIOMIN, LINEANUMERO, ACTUALIZARSTOCK) " & _
                        "VALUES (" & detalles.Rows(f).Item("Codproducto") & ", " & codigo & ", " & _
                        "" & costoBruto & ", " & costo_promedio & ", " & costoppmaestro & "," & "" & cantidad & ", " & "" & poriva & ", " & "" & costo & ",GETDATE(), " & _
                        "" & mayorista & ", " & detalle & ", " & _
                        f & ", " & detalles.Rows(f).Item("ActualizarStock") & ") " & vbCrLf

                sql = sql & " UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = " & ultimocosto & ", COSTOPP = " & costopp1 & " WHERE CODPRODUCTO = " & detalles.Rows(f).Item("Codproducto") & " " & vbCrLf

                If Math.Round(CDec(costo.Replace(".", ",")), 4) > Math.Round(CDec(precio.Replace(".", ",")), 4) Then
                    If Not codlistaprecio = 0 Then
                        sql = sql & " UPDATE PRECIO SET PRECIOVENTA = " & costo.Replace(",", ".") & " WHERE CODPRODUCTO = " & detalles.Rows(f).Item("Codproducto") & " AND CODLISTA = 1 " & vbCrLf
                    Else
                        sql = sql & " INSERT INTO  PRECIO (CODTIPOCLIENTE,CODSUCURSAL,CODPRIORIDAD,CODPRODUCTO,CODMONEDA,CODUSUARIO,CODEMPRESA,PRECIOVENTA,CODLISTA,PORCENTAJE,CODLISTABASE,REDONDEO,ESTADO,FECGRA) " & _
                                    "VALUES(" & 1 & ", " & 1 & ", " & 1 & ", " & detalles.Rows(f).Item("Codproducto") & ", " & monedaPRE & ", " & codigo_usuario & ", " & codigo_empresa & ", " & costo.Replace(",", ".") & ", " & 1 & ", " & 0 & ", Null, " & 0 & ", " & 1 & ", getdate()) " & vbCrLf
                    End If
                End If

                If detalles.Rows(f).Item("ActualizarStock") = "1" Then


                    sql = sql & _
                            "SET @CODPRODUCTO = " & detalles.Rows(f).Item("Codproducto") & " " & _
                            "SET @CODSUCURSAL = " & codigo_sucursal & " " & _
                            "SET @FECHA = @pFECHACOMPRA " & _
                            "SET @CANTIDAD  = " & cantidad & " " & _
                            "IF EXISTS(SELECT CODPRODUCTO " & _
                            "         FROM PRODUCTOSUCURSAL " & _
                            "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                            "BEGIN " & _
                            "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                            "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                            "END " & _
                            "ELSE " & _
                            "BEGIN " & _
                            "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                            "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & _
                            "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " & _
                            "END " & vbCrLf
                End If

            Next
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pFECHACOMPRA", fecha_compra)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For f = 0 To detpaganza.Rows.Count - 1 Step 1

                importe = detpaganza.Rows(f).Item("importe")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, " & _
                         "FECGRA) " & _
                    "VALUES (" & codigo & ", " & detpaganza.Rows(f).Item("cuota") & ", " & codigo_usuario & ", " & _
                            "" & codigo_empresa & ", @pVENCIMIENTO, " & "" & importe & ", " & "" & importe & ",GETDATE())"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pVENCIMIENTO", detpaganza.Rows(f).Item("vencimiento"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ''****** CREACION DE ORDEN DE PAGO ***** ''
            sql = ""
            If nroordenpago.Trim <> "" Then
                sql = "UPDATE ORDENPAGO SET CODCOMPRA = " & codigo & " WHERE NROORDEN = " & nroordenpago & " AND CODEMPRESA = " & codigo_empresa & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Else
                sql = "DECLARE @NUMERO AS NUMERIC(18)  SET @NUMERO = (SELECT ISNULL(MAX(NROORDEN), 0) + 1 FROM ORDENPAGO WHERE CODEMPRESA = " & codigo_empresa & " ) " & vbCrLf & _
                    "INSERT INTO ORDENPAGO (NROORDEN, CODMONEDA, CODPROVEEDOR, CODSUCURSAL, " & _
                    "FECORDEN, CONCEPTO, " & _
                    " IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA, COTIZACION1, COTIZACION2, ESTADO, CODCOMPRA) " & _
                    " VALUES (@NUMERO, " & codigo_moneda & ", " & _
                    codigo_proveedor & ", " & _
                    codigo_sucursal & ", " & _
                    " @pFECHACOMPRA, " & _
                    "'', " & _
                    total_compra & ", " & _
                    codigo_usuario & "," & _
                    codigo_empresa & ", " & _
                    "GETDATE(), " & _
                    cotizacion1 & ", " & _
                    cotizacion2 & ", " & _
                    0 & ", " & _
                    codigo & ") " & _
                    "SELECT @NUMERO AS NUMERO "
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pFECHACOMPRA", fecha_compra)
                cmd.CommandText = sql
                dr = cmd.ExecuteReader()
                While dr.Read
                    nroordenpago = dr("NUMERO")
                End While
                dr.Close()
            End If

            '''  INSERT COMPRAS FORMAS DE PAGO
            sql = ""
            For f = 0 To detFormaPago.Rows.Count - 1 Step 1

                cotiz1 = detFormaPago.Rows(f).Item("cotizacion1")
                cotiz2 = detFormaPago.Rows(f).Item("cotizacion2")
                importe = detFormaPago.Rows(f).Item("importe")

                cotiz1 = cotiz1.Replace(".", "")
                cotiz1 = cotiz1.Replace(",", ".")
                cotiz2 = cotiz2.Replace(".", "")
                cotiz2 = cotiz2.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")
                Dim codigocaja As Long
                codigocaja = funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "EFE", codigo_empresa)
                If detFormaPago.Rows(f).Item("NUMTIPOPAGO") = "EFE" Then
                    Dim concepto_aux As String
                    concepto_aux = "PAGO DE FACTURA Nº: " & numero_compra
                    sql = ""
                    sql = "DECLARE @NUMERO AS NUMERIC(18)  SET @NUMERO = (SELECT ISNULL(MAX(CODEGRESO), 0) + 1 FROM CAJAEGRESOS ) " & vbCrLf & _
                          "INSERT INTO CAJAEGRESOS(CODEGRESO, CODTIPOEGRESO, NUMCAJA, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2, " & _
                          " FECHAMOVIMIENTO, OBSERVACION, CODFORCOBRO, FECGRA, CODUSUARIO, CODEMPRESA) " & _
                          "VALUES(@NUMERO, " & detFormaPago.Rows(f).Item("CODCONCEPTO") & ", " & detFormaPago.Rows(f).Item("NUMCAJA") & ", " & importe & ", " & _
                          " " & detFormaPago.Rows(f).Item("CODMONEDA") & ", " & cotiz1 & ", " & cotiz2 & ", " & _
                          " @pFECHAPROCESO, " & _
                          " @pCONCEPTO, " & codigocaja & ", " & _
                          " GETDATE(), " & _
                          codigo_usuario & ", " & _
                          codigo_empresa & "  " & _
                          ") " & vbCrLf & _
                         "SELECT @NUMERO AS NUMERO "
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pFECHAPROCESO", fechaproceso)
                    cmd.Parameters.AddWithValue("@pCONCEPTO", concepto_aux)
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Try
                        dr.Read()
                        codpago = dr("NUMERO")
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                    Finally
                        dr.Close()
                    End Try
                Else
                    codpago = "NULL"
                End If

                sql = ""
                sql = "INSERT INTO COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                      "VALUES(" & detFormaPago.Rows(f).Item("LIN") & ", " & codigo & ", " & detFormaPago.Rows(f).Item("CODTIPOPAGO") & ", " & "" & _
                      detFormaPago.Rows(f).Item("CODMONEDA") & ", " & "" & cotiz1 & ", " & cotiz2 & ", " & "" & importe & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            '''  INSERT COMPRAS CHEQUES EMITIDOS 
            sql = ""
            For f = 0 To detCheque.Rows.Count - 1 Step 1

                l_cantidad = detCheque.Rows(f).Item("linea")
                row = detFormaPago.Rows.Find(l_cantidad)

                cotiz1 = row("cotizacion1")
                cotiz2 = row("cotizacion2")
                importe = row("importe")

                cotiz1 = cotiz1.Replace(".", "")
                cotiz1 = cotiz1.Replace(",", ".")
                cotiz2 = cotiz2.Replace(".", "")
                cotiz2 = cotiz2.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                codigoCheque = (detCheque.Rows(f).Item("CodDebito"))
                If CDate(detCheque.Rows(f).Item("VENCIMIENTO")) > CDate(fecha_compra) Then
                    vencida = 1
                Else
                    vencida = 0
                End If

                imprime = Validar_Tabla("IMPRIMECHEQUE", "TIPODEBITO", "CODTIPODEBITO", detCheque.Rows(f).Item("CODTIPODEBITO"), codigo_empresa)


                If codigoCheque = 0 Then
                    sql = " DECLARE @CODIGODEBITO AS NUMERIC(25), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @EXISTE NUMERIC(18) SET @CODIGODEBITO = (SELECT ISNULL(MAX(CODDEBITO), 0) + 1 FROM DEBITOS) SET @CONDICION = 10 SET @NUMORDEN = " & detCheque.Rows(f).Item("NUMERO") & " " & vbCrLf & _
               "WHILE @CONDICION = 10 " & vbCrLf & _
               "	BEGIN " & vbCrLf & _
               "		SELECT @EXISTE=ISNULL(MAX(CODDEBITO),0) FROM DEBITOS " & vbCrLf & _
               "       WHERE NUMBOLETA = @NUMORDEN " & vbCrLf & _
               "       AND CODTIPOCHEQUE = " & detCheque.Rows(f).Item("CODTIPOCHEQUE") & "  AND NUMCUENTA = @pCUENTA " & vbCrLf & _
               "       AND CODBANCO = " & detCheque.Rows(f).Item("CODBANCO") & "  AND CODEMPRESA = " & codigo_empresa & " " & vbCrLf & _
               "		IF @EXISTE = 0 " & vbCrLf & _
               "			BEGIN " & vbCrLf & _
               "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
               "				SET @CONDICION=20 " & vbCrLf & _
               "			END " & vbCrLf & _
               "		ELSE " & vbCrLf & _
               "			BEGIN " & vbCrLf & _
               "				SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf & _
               "			END " & vbCrLf & _
               "       END " & vbCrLf & _
               "INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA, NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO, " & vbCrLf & _
               " NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " & vbCrLf & _
               " VALUES ( @CODIGODEBITO, @pCUENTA, " & detCheque.Rows(f).Item("CODBANCO") & " , " & detCheque.Rows(f).Item("CODTIPODEBITO") & " , @NUMEROCOMPROBANTE, @pFECHACOMPRA, " & "" & importe & ", '', " & _
               "'', '', '', '', @pBENEFICIARIO, " & " " & cotiz1 & ", " & cotiz2 & ", " & codigo_usuario & ", " & codigo_empresa & ", " & _
               " GETDATE (), " & detCheque.Rows(f).Item("CODTIPOCHEQUE") & ",  " & " @pVENCIMIENTO, " & vencida & ", 0)"

                    If imprime = 1 Then

                        sql = sql & "UPDATE CHEQUERA SET ULTIMONUMERO =  @NUMEROCOMPROBANTE WHERE CODTIPOCHEQUE = " & detCheque.Rows(f).Item("CODTIPOCHEQUE") & " AND CODEMPRESA = " & codigo_empresa & " " & _
                                     "AND NUMCUENTA = @pCUENTA AND CODBANCO = " & detCheque.Rows(f).Item("CODBANCO") & ""
                    End If

                    sql = sql & " SELECT @CODIGODEBITO AS CODIGODEBITO "
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCUENTA", detCheque.Rows(f).Item("CUENTA"))
                    cmd.Parameters.AddWithValue("@pFECHACOMPRA", fecha_compra)
                    cmd.Parameters.AddWithValue("@pBENEFICIARIO", detCheque.Rows(f).Item("BENEFICIARIO"))
                    cmd.Parameters.AddWithValue("@pVENCIMIENTO", detCheque.Rows(f).Item("VENCIMIENTO"))

                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader()
                    While dr.Read
                        codigoCheque = dr("CODIGODEBITO")
                    End While
                    dr.Close()

                Else

                    '/**  UPDATE CUENTA BANCARIA ***/
                    sql = " UPDATE DEBITOS SET IMPORTE = IMPORTE + " & importe & " WHERE CODDEBITO = " & codigoCheque & "  "
                    codigoCheque = codigoCheque

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

                sql = ""
                sql = "DECLARE @CODAFECTADA NUMERIC(18) SET @CODAFECTADA = (SELECT ISNULL(MAX(CODAFECTADA),0) + 1 FROM ORDENPAGOCHEQUE)" & _
                    "INSERT INTO ORDENPAGOCHEQUE(CODAFECTADA, CODDEBITO, NROORDEN, CODEMPRESA, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, " & _
                    "IMPORTEPAGO) " & _
                    "VALUES (@CODAFECTADA," & codigoCheque & ", " & _
                    nroordenpago & ", " & _
                    codigo_empresa & ", " & _
                    row("CODMONEDA") & ", " & "" & cotiz1 & ", " & cotiz2 & ", " & "" & _
                    importe & ", " & _
                    importe & ")"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "INSERT INTO COMPRASCHEQUESEMITIDOS(CODPAGO, CODCOMPRA, CODDEBITO, CODMONEDA, IMPORTE, COTIZACION1, COTIZACION2) " & _
                    "VALUES(" & l_cantidad & ", " & codigo & ", " & codigoCheque & ", " & row("CODMONEDA") & ", " & _
                    importe & ", " & cotiz1 & ", " & cotiz2 & ")"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next f

            ''''  INSERT COMPRAS TARJETAS
            sql = ""
            For f = 0 To detTarjeta.Rows.Count - 1 Step 1

                l_cantidad = detTarjeta.Rows(f).Item("linea")
                row = detFormaPago.Rows.Find(l_cantidad)

                cotiz1 = row("cotizacion1")
                cotiz2 = row("cotizacion2")
                importe = row("importe")

                cotiz1 = cotiz1.Replace(".", "")
                cotiz1 = cotiz1.Replace(",", ".")
                cotiz2 = cotiz2.Replace(".", "")
                cotiz2 = cotiz2.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = " "
                sql = "INSERT COMPRASTARJETAS(CODPAGO, CODCOMPRA, CODTARJETA, NUMTARJETA, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                    "VALUES(" & l_cantidad & ", " & codigo & ", " & detTarjeta.Rows(f).Item("CODTARJETA") & ", " & _
                    "" & detTarjeta.Rows(f).Item("NUMERO") & ", " & "" & importe & ", " & row("CODMONEDA") & ", " & "" & _
                    cotiz1 & ", " & cotiz2 & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next f

            ''''  BUSCAR NOTA DE CREDITO 
            Dim codpagocheque As Long
            codpagocheque = Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codigo_empresa)

            ''''  INSERT COMPRAS NOTA DE CREDITO VENTA         
            sql = ""
            For f = 0 To detNotaCredito.Rows.Count - 1 Step 1

                l_cantidad = detNotaCredito.Rows(f).Item("linea")
                row = detFormaPago.Rows.Find(l_cantidad)

                cotiz1 = row("cotizacion1")
                cotiz2 = row("cotizacion2")
                importe = row("importe")

                cotiz1 = cotiz1.Replace(".", "")
                cotiz1 = cotiz1.Replace(",", ".")
                cotiz2 = cotiz2.Replace(".", "")
                cotiz2 = cotiz2.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                sql = "INSERT COMPRASNOTACREDITO(CODPAGO, CODCOMPRA, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                    "VALUES(" & l_cantidad & ", " & codigo & ", " & codpagocheque & ", " & "" & detNotaCredito.Rows(f).Item("NUMERO") & ", " & "" & _
                   importe & ", " & row("CODMONEDA") & ", " & "" & cotiz1 & ", " & cotiz2 & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next f


            '''' INSERTAR COMPRAS ORDENCOMPRA  
            cmd.CommandText = "SELECT ISNULL(MAX(CODDETORDEN),0) FROM COMPRASORDENCOMPRA WITH (UPDLOCK, HOLDLOCK)"
            codpagocheque = CLng(cmd.ExecuteScalar())
            If codpagocheque = 0 Then
                codpagocheque = 1
            Else
                codpagocheque = codpagocheque + 1
            End If

            For f = 0 To detOrdenCompra.Rows.Count - 1 Step 1

                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, CODORDENCOMPRA, CODCOMPRA) " & _
                   "VALUES(" & codpagocheque & ", " & detOrdenCompra.Rows(f).Item("CODORDENCOMPRA") & ", " & "" & codigo & ")"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                codpagocheque = codpagocheque + 1
            Next f


            ''''  INSERT COMPRAS GASTOS  

            For f = 0 To detGastoCompra.Rows.Count - 1 Step 1

                cotiz1 = detGastoCompra.Rows(f).Item("COTIZACION1")
                cotiz1 = cotiz1.Replace(".", "")
                cotiz1 = cotiz1.Replace(",", ".")
                cotiz2 = detGastoCompra.Rows(f).Item("COTIZACION2")
                cotiz2 = cotiz2.Replace(".", "")
                cotiz2 = cotiz2.Replace(",", ".")
                importe = detGastoCompra.Rows(f).Item("IMPORTE")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODGASTO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                        "VALUES(" & codigo & ", " & detGastoCompra.Rows(f).Item("CODGASTO") & ", " & "" & detGastoCompra.Rows(f).Item("CODMONEDA") & ", " & _
                        "" & cotiz1 & ", " & cotiz2 & ", " & "" & importe & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            For f = 0 To detPorcentajePrecio.Rows.Count - 1 Step 1

                porcentaje = detPorcentajePrecio.Rows(f).Item("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                        "VALUES(" & codigo & ", " & detPorcentajePrecio.Rows(f).Item("CODTIPOCLIENTE") & ", " & "" & porcentaje & ", " & "" & _
                        codigo_usuario & ", " & "" & codigo_empresa & ", GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ''''  ACTUALIZAR PRECIO PRECIOVENTA EN TABLA PRECIO
            For f = 0 To detalles.Rows.Count - 1 Step 1

                For g = 0 To detPorcentajePrecio.Rows.Count - 1 Step 1
                    Dim importeporcen, precio, cohe As String
                    importeporcen = "0"
                    If detPorcentajePrecio.Rows(g).Item("CODTIPOCLIENTE") = 1 Then
                        importeporcen = detalles.Rows(f).Item("sugemayo")
                        importeporcen = importeporcen.Replace(".", "")
                        importeporcen = importeporcen.Replace(",", ".")
                    End If
                    If detPorcentajePrecio.Rows(g).Item("CODTIPOCLIENTE") = 2 Then
                        importeporcen = detalles.Rows(f).Item("sugedeta")
                        importeporcen = importeporcen.Replace(".", "")
                        importeporcen = importeporcen.Replace(",", ".")
                    End If
                    precio = detalles.Rows(f).Item("COTIZACION")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")
                    cohe = detalles.Rows(f).Item("COHEFICIENTE")
                    cohe = cohe.Replace(".", "")
                    cohe = cohe.Replace(",", ".")
                    ''' solo se actualizara si existe porcentaje creado
                    If Not importeporcen = "0" Then
                        sql = ""
                        sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), @CODSUCURSAL AS NUMERIC(9), @CODPRODUCTO AS NUMERIC(9), @CODUSUARIO AS NUMERIC(9), @CODEMPRESA AS NUMERIC(9), @MONEDAPRODUCTO AS NUMERIC(9), @PRECIOVENTA AS NUMERIC(18,5), @COTIZACION AS NUMERIC(18,5) " & _
                                "SET @CODTIPOCLIENTE = " & detPorcentajePrecio.Rows(g).Item("CODTIPOCLIENTE") & " " & _
                                "SET @CODSUCURSAL	= " & codigo_sucursal & " " & _
                                "SET @CODPRODUCTO	= " & detalles.Rows(f).Item("CODPRODUCTO") & " " & _
                                "SET @CODUSUARIO	= " & codigo_usuario & " " & _
                                "SET @CODEMPRESA	= " & codigo_empresa & " " & _
                                "SET @MONEDAPRODUCTO	= (SELECT CODMONEDA FROM PRODUCTOS WHERE CODPRODUCTO = " & detalles.Rows(f).Item("CODPRODUCTO") & ") " & _
                                "SET @PRECIOVENTA	= (" & importeporcen & " / " & cohe & ") " & _
                                "SET @COTIZACION	= " & precio & " " & _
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

            sql = ""
            For f = 0 To detRetencion.Rows.Count - 1 Step 1

                l_cantidad = detRetencion.Rows(f).Item("LINEA")
                row = detFormaPago.Rows.Find(l_cantidad)

                cotiz1 = row("cotizacion1")
                cotiz2 = row("cotizacion2")
                importe = row("importe")

                cotiz1 = cotiz1.Replace(".", "")
                cotiz1 = cotiz1.Replace(",", ".")
                cotiz2 = cotiz2.Replace(".", "")
                cotiz2 = cotiz2.Replace(",", ".")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                sql = "DECLARE " & vbCrLf & _
                        "@EXISTE NUMERIC(18), " & vbCrLf & _
                        "@CONDICION INTEGER, " & vbCrLf & _
                        "@CODIGO AS NUMERIC(25), " & vbCrLf & _
                        "@NUMERORETENCION AS VARCHAR(20), " & vbCrLf & _
                        "@NUMERORETENCION1 AS VARCHAR(20)," & vbCrLf & _
                        "@NUMORDEN NUMERIC(18), " & vbCrLf & _
                        "@NUMSUCURSAL CHAR(3), " & vbCrLf & _
                        "@SUCTIMBRADO CHAR(3) " & vbCrLf & _
                        "SET @CODIGO = (SELECT ISNULL(MAX(CODRETEN), 0) + 1 FROM PAGORETENCION) " & vbCrLf & _
                        "SET @CONDICION = 10 " & vbCrLf & _
                        "SET @NUMERORETENCION1 = @pNUMERORET " & vbCrLf & _
                        "SET @NUMSUCURSAL =	(SELECT s.NUMSUCURSAL FROM SUCURSAL S WHERE S.CODSUCURSAL = " & codigo_sucursal & ") " & vbCrLf & _
                        "SET @SUCTIMBRADO = @pSUCTIMBRADO " & vbCrLf & _
                        "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1, 1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                        "WHERE(D.CODEMPRESA = " & codigo_empresa & ") " & vbCrLf & _
                        "AND D.CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf & _
                        "AND D.IP = @pIP " & vbCrLf & _
                        "AND D.CODCOMPROBANTE = " & detRetencion.Rows(f).Item("CODCOMPROBANTERET") & ") " & vbCrLf & _
                        "WHILE @CONDICION = 10 " & vbCrLf & _
                        "   BEGIN " & vbCrLf & _
                        "		SET @NUMERORETENCION1 = @SUCTIMBRADO + @pIP + REPLICATE('0',7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf & _
                        "		SELECT @EXISTE= ISNULL(MAX(CODRETEN),0) FROM PAGORETENCION PG " & vbCrLf & _
                        "		WHERE PG.NUMRETEN = @NUMERORETENCION1 " & vbCrLf & _
                        "		--AND (YEAR(PG.FECHA) = YEAR(@pFECHARET) " & vbCrLf & _
                        "		--OR PG.FECHA = @pFECHARET) " & vbCrLf & _
                        "		AND PG.CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf & _
                        "		AND PG.CODCOMPROBANTE = " & detRetencion.Rows(f).Item("CODCOMPROBANTERET") & " " & vbCrLf & _
                        "		IF @EXISTE = 0 " & vbCrLf & _
                        "            BEGIN " & vbCrLf & _
                        "				SET @NUMERORETENCION = @NUMERORETENCION1 " & vbCrLf & _
                        "				SET @CONDICION = 20 " & vbCrLf & _
                        "            END " & vbCrLf & _
                        "		ELSE " & vbCrLf & _
                        "            BEGIN " & vbCrLf & _
                        "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                        "            END " & vbCrLf & _
                        "   END " & vbCrLf & _
                        "INSERT INTO PAGORETENCION " & vbCrLf & _
                        "(CODRETEN, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                        "CODSUCURSAL, NUMRETEN, FECHA, " & vbCrLf & _
                        "CONCEPTO, VALORRENTA, VALORRENTA2, " & vbCrLf & _
                        "EXENTA, VALORIVA, MONTO, " & vbCrLf & _
                        "BASE, IMPORTE, RESPONSABLE, " & vbCrLf & _
                        "RUCCI, FECGRA, CODPROVEEDOR, " & vbCrLf & _
                        "CODMONEDA, COTIZACION1, COTIZACION2, " & vbCrLf & _
                        "FECHAEMISION, NUMEROEMISION, ESTADO, " & vbCrLf & _
                        "MONTORENTA, MONTOIVA, CODCOMPROBANTE) " & vbCrLf & _
                        "VALUES (@CODIGO, " & codigo_usuario & ", " & codigo_empresa & ", " & vbCrLf & _
                        "" & codigo_sucursal & ", @NUMERORETENCION, @pFECHARET, " & vbCrLf & _
                        "'RETENCION GENERADA POR COMPRA STOCK', 0, 0, " & vbCrLf & _
                        "" & total_exenta & ", " & total_iva & ", " & total_compra & ", " & vbCrLf & _
                        "" & total_gravada & ", " & importe & ", @pRESPONSABLE, " & vbCrLf & _
                        "@pUSUARIO, GETDATE(), " & codigo_proveedor & " , " & vbCrLf & _
                        "" & codigo_moneda & ", " & cotiz1 & ", " & cotiz2 & ", " & vbCrLf & _
                        "@pFECHARET, SUBSTRING(@pNUMERORET, 7,7), 0, " & vbCrLf & _
                        " 0, " & importe & ", " & detRetencion.Rows(f).Item("CODCOMPROBANTERET") & " )" & vbCrLf & _
                        "UPDATE DETPC SET ULTIMO =  SUBSTRING(@NUMERORETENCION, 7,7) " & vbCrLf & _
                        "WHERE IP = @pIP AND CODEMPRESA = " & codigo_empresa & "  " & vbCrLf & _
                        "AND CODSUCURSAL = " & CodSucursalLogin & " " & vbCrLf & _
                        "AND CODCOMPROBANTE = " & detRetencion.Rows(f).Item("CODCOMPROBANTERET") & ""
                sql = sql & vbCrLf & "SELECT @CODIGO AS CODIGO"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pNUMERORET", detRetencion.Rows(f).Item("NUMERORET"))
                cmd.Parameters.AddWithValue("@pSUCTIMBRADO", sucursal_timbrado)
                cmd.Parameters.AddWithValue("@pIP", codigo_ip)
                cmd.Parameters.AddWithValue("@pFECHARET", detRetencion.Rows(f).Item("FECHARET"))
                cmd.Parameters.AddWithValue("@pRESPONSABLE", desResponsable)
                cmd.Parameters.AddWithValue("@pUSUARIO", desUsuario)

                cmd.CommandText = sql
                dr = cmd.ExecuteReader()
                If dr.HasRows Then
                    dr.Read()
                    codigoretencion = dr("CODIGO")
                    dr.Close()
                End If

                sql = ""
                sql = " INSERT INTO PAGORETENFACTURA (CODRETEN, CODTIPORETEN, CODCOMPRA, IMPMONEDACOMPRA, " & vbCrLf & _
                        " CODMONEDA, COTIZACION1, COTIZACION2, PORCENTAJEIVA, IMPORTEIVA, PORCENTAJERENTA, IMPORTERENTA, " & vbCrLf & _
                        " GRAVADAMR, IVAMR, EXENTAMR, TOTALMR, CUOTA) " & vbCrLf & _
                        " VALUES(" & codigoretencion & ", NULL, " & codigo & ", " & total_compra & ", " & vbCrLf & _
                        " " & codigo_moneda & ", " & cotizacion1 & ", " & cotizacion2 & ", " & vbCrLf & _
                        " " & porcentajeRet & ", " & importe & ", 0, 0, " & vbCrLf & _
                        " " & total_gravada & "," & total_iva & ", " & total_exenta & ", " & total_compra & ", 0) "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "INSERT COMPRASRETENCION(CODPAGO, CODCOMPRA, CODRETEN, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                    "VALUES(" & l_cantidad & ", " & codigo & ", " & codigoretencion & ", " & "" & importe & ", " & row("CODMONEDA") & ", " & _
                   "" & cotiz1 & ", " & cotiz2 & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next f

            '''' AUDITORIA 
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Compras", _
                                          funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa), _
                                          funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & " ", numero_compra & " ", _
                                         "" & funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), "" & cotizacion1, "" & cotizacion2, fecha_compra, Now.ToShortDateString, "", "" & total_compra, "" & detalles.Rows.Count, 1, 0, 0, codigo_usuario, codigo_empresa, cmd)
            myTrans.Commit()

            Return codigo

        Catch ex As Exception

            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarCompra")
            Catch ex1 As SqlClient.SqlException
                MsgBox(ex1.ToString)
                If myTrans.Connection Is Nothing = False Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function
End Class
End Namespace
