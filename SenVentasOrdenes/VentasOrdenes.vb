Imports System.Data.SqlClient
Public Class VentasOrdenes
    Dim sql As String
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection

    'Data Table Globales 
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtDetalle As New DataTable("DETALLE")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtPrioridad As New DataTable("PRIORIDAD")
    Private dtPrecio As New DataTable("PRECIO")
    Private dtFormaCobro As New DataTable("FORMACOBRO")
    Private dtCheque As New DataTable("CHEQUE")
    Private dtTarjeta As New DataTable("TARJETA")
    Private dtNotaCredito As New DataTable("NOTACREDITO")
    Private dtPresupuestoVenta As New DataTable("PRESUPUESTOVENTA")
    Dim dt As New DataTable
    Dim dtEnvase As New DataTable("ENVASE")
    Dim costo_promedio As String
    Dim importeLinea As String

    Private cmd As New SqlCommand
    Private sqlc As New SqlConnection
    Private myTrans As SqlTransaction

    Public Function Insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal numsucursal As String, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal numVentaTimbrado As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal DirEnvio As String, ByVal codigo_ip As String, ByVal dtPresupuestoVenta As DataTable, ByVal importedescontado As String) As Long

        Dim global_costo_promedio As String
        Dim global_importe_linea As String
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "insertarventas")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim codigo_venta As Long
        Dim cantidad As String
        Dim numero_comprobante As String
        Dim cien As Decimal = 100
        Dim vuelto_global As Decimal = 0
        Dim iden As Long
        Dim codigo_caja_ingreso As Long
        Dim idenCaja As Integer
        Dim fecha_cobro As String
        Dim importe_cobro As String
        Dim totalaux_cobro As Decimal
        Dim idenCobro As Integer
        Dim lineanumeroInsertar As Integer
        Dim CodigoIngreso As Long
        Dim cotizacionCaja As String
        Dim cantidadCheque As Integer
        Dim fila_actual As Integer
        Dim fila As DataRow
        Dim costo_prom As String
        Dim costo_ultimo As String
        Dim porcentaje_iva As String
        Dim porcentaje_desc As String
        Dim porcentaje_comision As String
        Dim numero_cheque As String
        Dim numero_tarjeta As String
        Dim numero_nota_credito As String


        Try
            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf &
                "@CONDICION INTEGER, " & vbCrLf &
                "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf &
                "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf &
                "@NUMORDEN NUMERIC(18), " & vbCrLf &
                "@CODIGO AS NUMERIC(18), " & vbCrLf &
                "@NUMSUCURSAL AS CHAR(3) " & vbCrLf &
                "SET @CODIGO = (SELECT ISNULL(MAX(CODVENTA), 0) + 1 FROM VENTAS) " & vbCrLf &
                "SET @NUMSUCURSAL = @pNumSucursal" & vbCrLf &
                "SET @CONDICION = 10 " & vbCrLf &
                "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf &
                "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                "AND D.IP = @pIp " & vbCrLf &
                "AND D.CODCOMPROBANTE = " & codComprobante & "), 1) " & vbCrLf &
                "WHILE @CONDICION = 10 " & vbCrLf &
                "	BEGIN " & vbCrLf &
                "       SET @NUMEROCOMPROBANTE1 = '001' + @pIp + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf &
                "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf &
                "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf &
                "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf &
                "		IF @EXISTE = 0 " & vbCrLf &
                "			BEGIN " & vbCrLf &
                "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf &
                "				SET @CONDICION = 20 " & vbCrLf &
                "			END " & vbCrLf &
                "		ELSE " & vbCrLf &
                "			BEGIN " & vbCrLf &
                "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf &
                "			END " & vbCrLf &
                "	END " & vbCrLf &
                "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf &
                "CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & vbCrLf &
                "COTIZACION1, COTIZACION2, MODALIDADPAGO, " & vbCrLf &
                "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, IMPORTEDESCONTADO) " & vbCrLf &
                "VALUES (@CODIGO," & codMoneda & ", " & codUsuario & ", " & vbCrLf &
                codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & vbCrLf &
                codComprobante & ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & fechaVenta & "', " & vbCrLf &
                porcendescuento & ", " & codvendedor & ", " & tipoVenta & ", " & vbCrLf &
                cotizacion1 & ", " & cotizacion2 & ", @pModalidad, " & vbCrLf &
                total_exenta & ", " & total_gravada & ", " & total_iva & ", " & vbCrLf &
                total_descuento & ", " & estado & ", GETDATE(), @pDirEnvio, " & importedescontado & ") " & vbCrLf &
                "UPDATE DETPC SET ULTIMO =  @NUMORDEN " & vbCrLf &
                "WHERE IP = @pIp AND CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf &
                "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pNumSucursal", If(numsucursal, ""))
            cmd.Parameters.AddWithValue("@pIp", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@pModalidad", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@pDirEnvio", If(DirEnvio, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                codigo_venta = dr.Item("CODIGO")
                numero_comprobante = dr.Item("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()
            sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
            For fila_actual = 0 To detalles.Rows.Count - 1 Step 1
                cantidad = detalles.Rows(fila_actual).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                importe_cobro = detalles.Rows(fila_actual).Item("PrecioVentaBruto")
                importe_cobro = importe_cobro.Replace(".", "")
                importe_cobro = importe_cobro.Replace(",", ".")

                global_importe_linea = detalles.Rows(fila_actual).Item("PrecioVentaNeto")
                global_importe_linea = global_importe_linea.Replace(".", "")
                global_importe_linea = global_importe_linea.Replace(",", ".")

                global_costo_promedio = detalles.Rows(fila_actual).Item("PrecioVentaLista")
                global_costo_promedio = global_costo_promedio.Replace(".", "")
                global_costo_promedio = global_costo_promedio.Replace(",", ".")

                costo_prom = detalles.Rows(fila_actual).Item("CostoPromedio")
                costo_prom = costo_prom.Replace(".", "")
                costo_prom = costo_prom.Replace(",", ".")

                costo_ultimo = detalles.Rows(fila_actual).Item("UltimoCosto")
                costo_ultimo = costo_ultimo.Replace(".", "")
                costo_ultimo = costo_ultimo.Replace(",", ".")

                porcentaje_iva = detalles.Rows(fila_actual).Item("PorIva")
                porcentaje_iva = porcentaje_iva.Replace(".", "")
                porcentaje_iva = porcentaje_iva.Replace(",", ".")

                porcentaje_desc = detalles.Rows(fila_actual).Item("PorDesc")
                porcentaje_desc = porcentaje_desc.Replace(".", "")
                porcentaje_desc = porcentaje_desc.Replace(",", ".")

                porcentaje_comision = detalles.Rows(fila_actual).Item("PorcenComi")
                porcentaje_comision = porcentaje_comision.Replace(".", "")
                porcentaje_comision = porcentaje_comision.Replace(",", ".")

                If detalles.Rows(fila_actual).Item("Exenta") > 0 Then
                    importeLinea = detalles.Rows(fila_actual).Item("Exenta")
                    importeLinea = importeLinea.Replace(".", "")
                    importeLinea = importeLinea.Replace(",", ".")
                Else
                    importeLinea = detalles.Rows(fila_actual).Item("Gravada")
                    importeLinea = importeLinea.Replace(".", "")
                    importeLinea = importeLinea.Replace(",", ".")
                End If


                sql = sql & "SET @CODPRODUCTO = " & detalles.Rows(fila_actual).Item("CodProducto") & " " & vbCrLf &
                    "SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                    "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " &
                    "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO,COSTOULTIMO, IVA, " &
                    "[DESC], PORCENCOMI, LINEANUMERO, IMPORTELINEA) " &
                    "VALUES (@CODPRODUCTO, " & codigo_venta & ", " & detalles.Rows(fila_actual).Item("CodMonedaProducto") & ", " &
                    cantidad & ", " & importe_cobro & ", " & global_importe_linea & ", " &
                    global_costo_promedio & ", " & costo_prom & ", " &
                    costo_ultimo & ", " & porcentaje_iva & ", " &
                    porcentaje_desc & ", " & porcentaje_comision & ", " &
                    fila_actual & ", " & importeLinea & ")" & vbCrLf
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""

            For fila_actual = 0 To detcobranza.Rows.Count - 1 Step 1

                fecha_cobro = detcobranza.Rows(fila_actual).Item("Importe")
                fecha_cobro = fecha_cobro.Replace(".", "")
                fecha_cobro = fecha_cobro.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO," &
                    " IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & codigo_venta & ", " & detcobranza.Rows(fila_actual).Item("CUOTA") & ", " &
                    "" & codUsuario & ", " & codEmpresa & ", '" & detcobranza.Rows(fila_actual).Item("VENCIMIENTO") & "', " & fecha_cobro & ", " &
                    fecha_cobro & ", GETDATE()) "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            For fila_actual = 0 To dtPresupuestoVenta.Rows.Count - 1 Step 1
                If dtPresupuestoVenta.Rows(fila_actual).Item("MARCA") = 1 Then
                    sql = ""
                    sql = "INSERT INTO VENTASEXPEDICION(CODVENTA, CODEXPEDICION) " &
                        "VALUES(" & codigo_venta & ", " & dtPresupuestoVenta.Rows(fila_actual).Item("CODEXPEDICION") & ")"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next

            auditoria.InsertarMovimiento("Ventas",
                                          funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                                          funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ",
                                          numero_comprobante, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa),
                                          cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, "CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)",
                                                                                                                   "CLIENTES", "CODCLIENTE",
                                                                                                                   codCliente, codEmpresa), fecha_cobro,
                                                           detalles.Rows.Count, 1, 0, 0,
                                          codUsuario, codEmpresa, cmd)

            myTrans.Commit()

        Catch exc As Exception
            MsgBox(exc.ToString)
            Try
                myTrans.Rollback("insertarventas")
            Catch exc2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return codigo_venta
    End Function

    Public Function Eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codempresa As Long, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal numero As String, ByVal codcomprobante As Long, ByVal codusuario As Long, ByVal fecha As String, ByVal importes As String, ByVal codcliente As Long) As Boolean
        ser.Abrir(sqlc)

        Dim cantidad As String
        Dim cont As Integer
        Dim transaccion As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarVentas")
        cmd.Connection = sqlc
        cmd.Transaction = transaccion

        Dim codigo_ingreso As Long

        Try
            codigo_ingreso = funcion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)
            sql = ""
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If detcobranza.Rows.Count > 0 Then '(Cobro Parcial) 
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            sql = "DELETE FROM VENTASPRESUPUESTO WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM VENTASEXPEDICION WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM VENTASDETALLE WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM VENTAS WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Ventas",
                                          funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                                          funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & "  ",
                                          numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                                          cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)",
                                                                                                                   "CLIENTES", "CODCLIENTE",
                                                                                                                   codcliente, codempresa),
                                                           importes, detalles.Rows.Count, 0, 0, 1,
                                          codusuario, codempresa, cmd)

            transaccion.Commit()
            Eliminar = True
        Catch exc As Exception
            Try
                transaccion.Rollback("EliminarVentas")
            Catch exc2 As SqlException
                If Not transaccion.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function anular(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable,
                          ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long,
                          ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, ByVal clientes As String,
                          ByVal importes As String, ByVal codusuario As Long) As Boolean
        ser.Abrir(sqlc)

        Dim cantidad As String
        Dim cont As Integer
        Dim transaccion As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularVentas")
        cmd.Connection = sqlc
        cmd.Transaction = transaccion

        Try
            sql = ""
            For cont = 0 To detalles.Rows.Count - 1 Step 1
                cantidad = detalles.Rows(cont).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & detalles.Rows(cont).Item("Codproducto") & " " & vbCrLf
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If detcobranza.Rows.Count > 0 Then '(Cobro Parcial) 
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            sql = "UPDATE VENTAS SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Ventas",
                                          funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                                          funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ANULACIÓN DE FACTURAS. ",
                                          numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                                          cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ANULACIÓN DE FACTURAS DEL CLIENTE : " & clientes,
                                                           importes, detalles.Rows.Count, 0, 0, 1,
                                          codusuario, codempresa, cmd)

            transaccion.Commit()
            anular = True
        Catch exc As Exception
            Try
                transaccion.Rollback("AnularVentas")
            Catch exc2 As SqlException
                If Not transaccion.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function CambiarDatos(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long, ByVal vendedor As Long, ByVal fechanueva As String, ByVal vendedornuevo As Long, ByVal tipo As Integer) As Boolean
        ser.Abrir(sqlc)

        Dim cantidad As String
        Dim cont As Integer
        Dim transaccion As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "Cambiar")
        cmd.Connection = sqlc
        cmd.Transaction = transaccion

        Try
            sql = ""
            If tipo = 0 Then
                sql = "UPDATE VENTAS SET FECHAVENTA = @pFechaNueva WHERE CODVENTA = " & cod_venta & " "
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pFechaNueva", If(fechanueva, ""))
            ElseIf tipo = 1 Then
                sql = "UPDATE VENTAS SET CODVENDEDOR = " & vendedornuevo & " WHERE CODVENTA = " & cod_venta & " "
            End If
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim tipo_cambio As String
            If tipo = 0 Then
                tipo_cambio = "FECHA"
            Else
                tipo_cambio = "VENDEDOR"
            End If

            auditoria.InsertarMovimiento("Ventas",
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " CAMBIO DE DATOS EN LA FACTURA - TIPO " & tipo_cambio & " ",
                                         numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                                         cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "CAMBIO DE DATOS DE FACTURAS DEL CLIENTE : " & clientes,
                                                          importes, 0, 0, 0, 1,
                                         codusuario, codempresa, cmd)

            transaccion.Commit()
            CambiarDatos = True
        Catch exc As Exception
            Try
                transaccion.Rollback("Cambiar")
            Catch exc2 As SqlException
                If Not transaccion.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODVENTA AS CODVENTA FROM VENTAS " &
              "WHERE CODEMPRESA = " & codigo_empresa & " AND ESTADO <> 5 " &
              "AND CODVENTA IN (SELECT CODVENTA FROM VENTASEXPEDICION) "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, CONVERT(VARCHAR(10), " &
            "V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, " &
            "V.COTIZACION2, V.NUMVENTA,ISNULL(RTRIM(V.NUMVENTATIMBRADO),'') AS NUMVENTATIMBRADO, V.FECGRA, V.TIPOVENTA, V.MODALIDADPAGO, " &
            "V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
            "(RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " &
            "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
            "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, V.PORCENTAJEDESCUENTO, " &
            "V.ESTADO, ISNULL(RTRIM(V.DIRENVIO), '') AS DIRENVIO, " &
            "ISNULL((SELECT SUM(CFC.IMPORTE * CFC.COTIZACION1) / CI.COTIZACION1 " &
            "FROM CAJAFORMACOBRO CFC WHERE CFC.CODINGRESO = CI.CODINGRESO), 0) AS IMPORTECOBRO, ISNULL(CI.VUELTO, 0) AS VUELTO " &
            "FROM VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA " &
            "INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR " &
            "INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " &
            "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
            "INNER JOIN USUARIO US ON V.CODUSUARIO = US.CODUSUARIO " &
            "LEFT OUTER JOIN CAJAFACTURASCOBRADAS CF ON V.CODVENTA = CF.CODVENTA " &
            "LEFT OUTER JOIN CAJAINGRESOS CI ON CF.CODINGRESO = CI.CODINGRESO " &
            "WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    Public Function DsRecorrerDetalle(ByVal codigo As Long, Optional tipo As Integer = 0) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        If tipo = 0 Then
            sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA AS CANTIDAD, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " &
                "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, " &
                "V.IVA, V.[DESC], V.PORCENCOMI, ISNULL(V.IMPORTELINEA,0) AS IMPORTELINEA, " &
                "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, " &
                "P.CODIVA, I.COHEFICIENTE, V.CODSUCURSAL AS CODSUCURSAL, CL.CLIENTEEXENTO " &
                "FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " &
                "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
                "INNER JOIN VENTAS VE ON V.CODVENTA = VE.CODVENTA " &
                "INNER JOIN CLIENTES CL ON VE.CODCLIENTE = CL.CODCLIENTE " &
                "WHERE V.CODVENTA = " & codigo & " " &
                "ORDER BY V.LINEANUMERO"
        Else
            sql = "SELECT PRE.CODEXPEDICION, PRE.CODPRODUCTO, " &
                "PRE.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO, PRE.PRECIOVENTABRUTO, PRE.PRECIOVENTANETO, PRE.PRECIOVENTALISTA, PRE.COSTOULTIMO,   " &
                "ISNULL(PRE.IMPORTELINEA,0) AS IMPORTELINEA, PRE.IVA, PRE.DESCUENTO AS 'DESC', PRE.PORCENCOMI, PREV.CODMONEDA AS MONEDAPRESUPUESTO, " &
                "PREV.COTIZACION1 AS COTIZACION, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
                "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, CL.CLIENTEEXENTO " &
                "FROM EXPEDICIONDETALLE PRE INNER JOIN PRODUCTOS P ON PRE.CODPRODUCTO = P.CODPRODUCTO " &
                "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
                "INNER JOIN EXPEDICION PREV ON PRE.CODEXPEDICION = PREV.CODEXPEDICION " &
                "INNER JOIN CLIENTES CL ON PREV.CODCLIENTE = CL.CODCLIENTE " &
                "WHERE PRE.CODEXPEDICION = " & codigo & " " &
                "ORDER BY PRE.LINEANUMERO"
        End If

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    Public Function DsRecorrerFormasCobro(ByVal CodigoIngreso As Long) As DataTable
        ser.Abrir(sqlc)
        dtFormaCobro.Rows.Clear()
        sql = ""
        sql = "SELECT FC.CODFORMACOBRO AS CODFORMACOBRO, " &
            "FC.CODFORCOBRO AS CODFORCOBRO, " &
            "RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO, " &
            "FC.CODMONEDA AS CODMONEDA, " &
            "RTRIM(M.NUMMONEDA) AS MONEDA, " &
            "FC.IMPORTE AS IMPORTEFORMACOBRO, " &
            "COTIZACION1 AS COTIZACION1, " &
            "COTIZACION2 AS COTIZACION2 " &
            "FROM CAJAFORMACOBRO FC " &
            "INNER JOIN TIPOFORMACOBRO TF ON FC.CODFORCOBRO = TF.CODFORCOBRO " &
            "INNER JOIN MONEDA M ON FC.CODMONEDA = M.CODMONEDA " &
            "WHERE FC.CODINGRESO = " & CodigoIngreso & " " &
            "ORDER BY CODFORMACOBRO"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtFormaCobro)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtFormaCobro
    End Function

    Public Function DsRecorrerCheque(ByVal CodigoIngreso As Long) As DataTable
        ser.Abrir(sqlc)
        dtCheque.Rows.Clear()

        sql = ""
        sql = "SELECT C.CODFORMACOBRO AS CODFORMACOBRO, C.CODBANCO AS CODBANCO, " &
                "RTRIM(B.NUMBANCO) AS NUMBANCO, RTRIM(B.DESBANCO)AS DESBANCO, RTRIM(C.NUMCHEQUE) AS NUMCHEQUE, " &
                "C.CODESTADO AS CODESTADO, " &
                "RTRIM(C.LIBRADOR) AS LIBRADOR,CONVERT(VARCHAR(10), C.FECHAVCTO, 103) " &
                "AS VENCIMIENTO FROM CAJACHEQUESRECIBIDOS C " &
                "INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " &
                "WHERE C.CODINGRESO = " & CodigoIngreso & " " &
                "ORDER BY CODFORMACOBRO"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCheque)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCheque
    End Function

    Public Function DsRecorrerTarjeta(ByVal CodigoIngreso As Long) As DataTable
        ser.Abrir(sqlc)
        dtTarjeta.Rows.Clear()

        sql = ""
        sql = "SELECT CT.CODFORMACOBRO AS CODFORMACOBRO, CT.CODTARJETA AS CODTARJETA, " &
            "RTRIM(T.DESTARJETA) AS DESTARJETA, RTRIM(CT.NUMTARJETA) AS NUMTARJETA " &
            "FROM CAJATARJETAS CT " &
            "INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " &
            "WHERE CT.CODINGRESO = " & CodigoIngreso & " " &
            "ORDER BY CODFORMACOBRO"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtTarjeta)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtTarjeta
    End Function

    Public Function DsRecorrerNotaCredito(ByVal CodigoIngreso As Long) As DataTable
        ser.Abrir(sqlc)
        dtNotaCredito.Rows.Clear()

        sql = ""
        sql = "SELECT NC.CODFORMACOBRO, NC.NUMNOTACREDITO FROM CAJANOTACREDITO NC WHERE CODINGRESO = " & CodigoIngreso & " " &
              "ORDER BY CODFORMACOBRO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtNotaCredito)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtNotaCredito
    End Function
    Public Function DsRecorrerCuotas(ByVal codigo_venta As Long) As DataTable
        Dim dtCobranza As New DataTable("COBRANZA")
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT F.CODVENTA, F.CODNUMEROCUOTA AS CUOTA, F.IMPORTECUOTA AS IMPORTE, F.FECHAVCTO AS VENCIMIENTO, " &
              "F.FECGRA " &
              "FROM FACTURACOBRAR F WHERE F.CODVENTA = " & codigo_venta & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCobranza)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCobranza
    End Function
    Public Function DsRecorrerPresupuestoVenta(ByVal codigo As Long) As DataTable

        ser.Abrir(sqlc)

        dtPresupuestoVenta.Rows.Clear()

        sql = ""
        sql = "SELECT P.CODPRESUPUESTO, T.CODCOMPROBANTE, " &
            "RTRIM(T.NUMTIPOCOMPRO) AS COMPROBANTE, P.NUMPRESUPUESTO " &
            "FROM VENTASPRESUPUESTO VP " &
            "INNER JOIN PRESUPUESTOVENTAS P ON VP.CODPRESUPUESTO = P.CODPRESUPUESTO " &
            "INNER JOIN TIPOCOMPROBANTE T ON P.CODCOMPROBANTE = T.CODCOMPROBANTE " &
            "WHERE VP.CODVENTA = " & codigo & " " &
            "ORDER BY COMPROBANTE, NUMPRESUPUESTO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPresupuestoVenta)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPresupuestoVenta
    End Function
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()

        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, " &
            "CODMONEDA, PORCENTAJEDESCUENTO, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE " &
            "FROM PRODUCTOS P " &
            "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
            "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " &
            "WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function
    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrioridad.Rows.Clear()
        sql = ""
        sql = "SELECT " & campo_Cod & " , RTRIM(" & campo_Num & ") AS " & campo_Num & " , RTRIM(" & campo_Des & ") AS  " & campo_Des & " " &
                " FROM " & nombre_tabla & " " &
                " WHERE CODEMPRESA = " & valor_empresa & " " &
                " AND ORDEN = 1"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrioridad)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrioridad
    End Function
    Public Function ProductoPrecio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrecio.Rows.Clear()

        sql = ""
        If codigo_sucursal <> 0 Then
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " &
                    "SET @EMPRE = " & codigo_empresa & " " &
                    "SET @SUCU = " & codigo_sucursal & " " &
                    "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, " &
                    "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " &
                    "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " &
                    "AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU"
        Else
            sql = "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, " &
                    "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " &
                    "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " &
                    "AND PR.CODEMPRESA = " & codigo_empresa & " "

        End If

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrecio
    End Function

    Public Function anular(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, codCliente As Long, ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long) As Boolean
        ser.Abrir(sqlc)
        Dim cantidad As String
        Dim cont As Integer
        Dim transaccion As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularVentas")
        cmd.Connection = sqlc
        cmd.Transaction = transaccion
        Dim codigo_ingreso As Long
        Try
            codigo_ingreso = funcion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)

            sql = ""
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            For cont = 0 To detalles.Rows.Count - 1 Step 1
                cantidad = detalles.Rows(cont).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & detalles.Rows(cont).Item("Codproducto") & " " & vbCrLf
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If detcobranza.Rows.Count > 0 Then '(Cobro Parcial) 
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            sql = "DELETE FROM VENTASPRESUPUESTO WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE VENTAS SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Ventas",
                                          funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                                          funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ANULACIÓN DE FACTURAS. ",
                                          numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                                          cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ANULACIÓN DE FACTURAS DEL CLIENTE : " & clientes,
                                                           importes, detalles.Rows.Count, 0, 0, 1,
                                          codusuario, codempresa, cmd)

            transaccion.Commit()
            anular = True
        Catch exc As Exception
            Try
                transaccion.Rollback("AnularVentas")
            Catch exc2 As SqlException
                If Not transaccion.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function DsRecorrerEnvase(ByVal codigo As Long) As DataTable
        ser.Abrir(sqlc)
        dtEnvase.Rows.Clear()

        sql = ""
        sql = " SELECT VE.CODPRODUCTO, VE.LINEANUMERO, " &
              " E.CODENVASE, RTRIM(E.NUMENVASE) AS NUMENVASE, RTRIM(E.DESENVASE) AS DESENVASE, " &
              " VE.CANTIDAD, VE.PESO, (VE.CANTIDAD * VE.PESO) AS SUBTOTAL, " &
              " VE.CONTROLARPESO, VE.CONTROLARSTOCK " &
              " FROM VENTASENVASE VE " &
              "INNER JOIN ENVASE E ON E.CODENVASE = VE.CODENVASE " &
              " WHERE VE.CODVENTA = " & codigo

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtEnvase)
        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtEnvase
    End Function

    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " " &
        "AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                Return dr.Item("CANTIDAD")
            Else
                Return 0
            End If
        Catch exc As Exception
            Return 0
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function DsDetalle(ByVal Codigo_Busqueda As String, ByVal CodEmpresa As String) As DataTable

        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")
        dtPresupuestoVenta.Rows.Clear()

        Dim ser As New BD.ABD
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT EX.NROTICKET,EX.CODEXPEDICION, EX.CODCOMPROBANTE, " &
              " RTRIM(TC.DESCOMPROBANTE) AS COMPROBANTE, NUMEXPEDICION AS NUMERO, " &
              " (EX.TOTALEXENTA+EX.TOTALGRAVADA+EX.TOTALIVA-EX.TOTALDESCUENTO)*COTIZACION1 AS IMPORTE, " &
              " CONVERT(DATETIME,EX.FECHAEXPEDICION,103) AS FECHA, 0 AS MARCA " &
              " FROM EXPEDICION EX " &
              " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = EX.CODCOMPROBANTE " &
              " INNER JOIN CLIENTES CL ON CL.CODCLIENTE = EX.CODCLIENTE " &
              " WHERE EX.CODCLIENTE = @pCodCliente " &
              " AND EX.CODEMPRESA = @pCodEmpresa" &
              " AND EX.CONTROLADO = 1 " &
              " and ex.codexpedicion NOT IN (SELECT CODEXPEDICION FROM VENTASEXPEDICION) " &
              " ORDER BY CONVERT(DATETIME,EX.FECHAEXPEDICION,103) " &
              " "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.CommandTimeout = 500000
            cmd.Parameters.AddWithValue("@pCodCliente", If(Codigo_Busqueda, ""))
            cmd.Parameters.AddWithValue("@pCodEmpresa", If(CodEmpresa, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPresupuestoVenta)
        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(cnn)
        End Try
        Return dtPresupuestoVenta

    End Function
    Public Function DsDetalle2(ByVal Codigo_Busqueda As String, ByVal CodEmpresa As String, ByVal condicionfiltro As String) As DataTable

        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")
        dtPresupuestoVenta.Rows.Clear()

        Dim ser As New BD.ABD
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT EX.NROTICKET, EX.CODEXPEDICION, EX.CODCOMPROBANTE, " &
              " RTRIM(TC.DESCOMPROBANTE) AS COMPROBANTE, NUMEXPEDICION AS NUMERO, " &
              " (EX.TOTALEXENTA+EX.TOTALGRAVADA+EX.TOTALIVA-EX.TOTALDESCUENTO)*COTIZACION1 AS IMPORTE, " &
              " CONVERT(DATETIME,EX.FECHAEXPEDICION,103) AS FECHA, 0 AS MARCA " &
              " FROM EXPEDICION EX " &
              " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = EX.CODCOMPROBANTE " &
              " INNER JOIN CLIENTES CL ON CL.CODCLIENTE = EX.CODCLIENTE " &
              " WHERE EX.CODCLIENTE = @pCodCliente " &
              " AND EX.CODEMPRESA = @pCodEmpresa " + condicionfiltro &
              " AND EX.CONTROLADO = 1 " &
              " and ex.codexpedicion NOT IN (SELECT CODEXPEDICION FROM VENTASEXPEDICION) " &
              " ORDER BY CONVERT(DATETIME,EX.FECHAEXPEDICION,103) " &
              " "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@pCodCliente", If(Codigo_Busqueda, ""))
            cmd.Parameters.AddWithValue("@pCodEmpresa", If(CodEmpresa, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPresupuestoVenta)
        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(cnn)
        End Try
        Return dtPresupuestoVenta

    End Function
    Public Function Modificar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal numsucursal As String, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal numVentaTimbrado As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal DirEnvio As String, ByVal codigo_ip As String, ByVal codventa As Long) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "modificarventas")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim cantidad As String
        Dim cien As Decimal = 100
        Dim vuelto_global As Decimal = 0
        Dim iden As Long
        Dim fila_actual As Integer
        Dim codigo_caja_ingreso As Long
        Dim numero_comprobante As String
        Dim idenCaja As Integer
        Dim fecha_cobro As String
        Dim idenCobro As Integer
        Dim lineanumeroInsertar As Integer
        Dim totalaux_cobro As Decimal
        Dim importe_cobro As String
        Dim cotizacionCaja As String
        Dim costo_prom As String
        Dim costo_ultimo As String
        Dim porcentaje_iva As String
        Dim porcentaje_desc As String
        Dim porcentaje_comision As String
        Dim numero_cheque As String
        Dim numero_tarjeta As String
        Dim fila As DataRow
        Dim numero_nota_credito As String
        Dim global_costo_promedio As String
        Dim global_importe_linea As String
        Dim cantidadCheque As Integer

        Try
            sql = ""
            sql = "UPDATE VENTAS SET CODCLIENTE =" & codCliente & " WHERE CODVENTA = " & codventa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Ventas", "CODVENTA :" & codventa & " ,NROVENTA :" & numVenta, "SUCURSAL : " &
                                    funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa) &
                                    " ,COMPROBANTE : " & funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) &
                                    "  ,MONEDA : " & funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa) &
                                    "  ,FECHAVENTA : " & fechaVenta &
                                    " ,FECHAPROCESO : " & Now.ToShortDateString & " ,CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)",
                                                                                                                   "CLIENTES", "CODCLIENTE",
                                                                                                                   codCliente, codEmpresa), 0, 1, 0,
                                                           codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return codventa

        Catch exc As Exception
            MsgBox(exc.ToString)
            Try
                myTrans.Rollback("modificarventas")
            Catch exc2 As SqlException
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
