Imports System.Data.SqlClient
Imports BD

#Region "VentasPunto"
Partial Public Class VentasPunto

    Public Function dtDetalle(ByVal codigo_venta As Long) As DataTable
        'PARA MUCHOS REGISTROS, NO CONVIENE USAR DATASET
        Dim dtt As New DataTable("DETALLE")
        ser = New ABD
        da = New SqlDataAdapter
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT V.CODVENTA, " & _
            "V.CODPRODUCTO, " & _
            "V.CANTIDADVENTA, " & _
            "ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
            "V.PRECIOVENTABRUTO, " & _
            "V.PRECIOVENTANETO, " & _
            "V.PRECIOVENTALISTA, " & _
            "V.COSTOULTIMO, " & _
            "V.IVA, " & _
            "V.[DESC], " & _
            "V.PORCENCOMI, " & _
            "ISNULL(RTRIM(P.CODIGOBARRA), '') AS CODIGOBARRA, " & _
            "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
            "P.CODMONEDA, " & _
            "P.CODIVA, " & _
            "I.COHEFICIENTE " & _
            "FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & _
            "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
            "WHERE V.CODVENTA = " & codigo_venta & ""
        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dtt) '--> OBTENGO TODos los datos de la consulta mediante un select en sql
            Return dtt
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    'cargar datos en dataset
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, _
                                    ByVal codigo_tipocli As Long, ByVal codigo_moneda As Long) As DataSet
        cnn = New System.Data.SqlClient.SqlConnection()

        da = New System.Data.SqlClient.SqlDataAdapter

        cnn = ser.Abrir() 'llama a la funcion abrir

        sql = "" 'linea que almacena el codigo sql


        sql = _
            "DECLARE @EMPRE NUMERIC(9), " & _
            "@SUCU NUMERIC(9), " & _
            "@TIPOCLI NUMERIC(9), " & _
            "@MONEDAVENTA NUMERIC(9) " & _
            "SET @EMPRE = " & codigo_empresa & " " & _
             "SET @SUCU = " & codigo_sucursal & " " & _
            "SET @TIPOCLI = " & codigo_tipocli & " " & _
            "SET @MONEDAVENTA = " & codigo_moneda & " " & _
            "SELECT P.CODPRODUCTO, " & _
         "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
            "P.CODFAMILIA, " & _
            "P.CODLINEA, " & _
            "P.CODRUBRO, " & _
            "P.CODIVA, " & _
            "P.CODMEDIDA, " & _
            "P.CODMONEDA, " & _
            "P.CODESTADOPRODUCTO, " & _
            "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " & _
            "ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " & _
            "ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
            "P.COSTOANTERIOR, " & _
            "ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, " & _
            "ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , " & _
            "P.FECHAINGRESO, " & _
            "ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, " & _
            "ISNULL(P.PORCENCOMI,0) AS PORCENCOMI," & _
            "ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, " & _
            "isnull(P.COSTOPP,0) AS COSTOPROMEDIO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
            "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
            "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
            "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
            "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " & _
            "FROM PRODUCTOS P " & _
            "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet

            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function
    Public Function BuscarConfiguracion(ByVal Codigo_Empresa As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""

        sql = "SELECT V.CODCONFIG, " & _
                "V.CODEMPRESA, " & _
                "isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA, " & _
                " isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO, " & _
                " isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE, " & _
                " isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO, " & _
                " isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO " & _
                " FROM VENTASCONFIG V WHERE V.CODEMPRESA = " & Codigo_Empresa & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function
    Public Function drfaccob(ByVal codigo_venta As Long) As SqlDataReader 'carga las cuotas de la factura a cobrar en un datareader
        ser = New ABD 'carga la bd
        cnn = ser.Abrir() 'carga el SqlConnection
        sql = "" 'cargamos sql vacio
        sql = "select f.codventa, " & _
            "f.codnumerocuota as cuota, " & _
            "f.importecuota as importe, " & _
            "f.fechavcto as vencimiento, " & _
            "f.fecgra " & _
            "from facturacobrar f " & _
            "where f.codventa = " & codigo_venta & " "
        Try
            cmd = New SqlCommand(sql, cnn) 'creamos el comando con la consulta sql y el sqlconnection
            dr = cmd.ExecuteReader() 'carga el new sqlcommand a un SqlDataReader
            Return dr
        Catch
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try
    End Function
    'carga la lista de precios del producto
    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal tipo_cliente As Long) As DataSet
        'PRECIOS 
        cnn = New System.Data.SqlClient.SqlConnection()
        cnn = ser.Abrir()


        da = New System.Data.SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = " & codigo_empresa & " and PR.CODTIPOCLIENTE = " & tipo_cliente & " "
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet

            da.Fill(ds)
            ser.Cerrar(cnn)

            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function

    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataSet
        cnn = New System.Data.SqlClient.SqlConnection()
        cnn = ser.Abrir()

        da = New System.Data.SqlClient.SqlDataAdapter()

        sql = "" 'variable sql inicia en vacio
        sql = "SELECT  " & campo_Cod & " , rtrim(" & campo_Num & ") as " & campo_Num & " , rtrim(" & campo_Des & ") as  " & campo_Des & "  FROM " & nombre_tabla & "  WHERE CODEMPRESA = " & valor_empresa & "  AND ORDEN = 1" 'el select en SQL

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn) 'asigna la consulta sql y la conexion a una consulta
            ds = New DataSet

            da.Fill(ds) '--> lo uso para rellenar los datos obtenidos del ADAPTADOR DA
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds 'retorna
    End Function


    Public Function CargarComprobantes(ByVal codigo_empresa As Long, ByVal condicion As String) As SqlDataReader

        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT V.CODVENTA, " & _
        "V.CODCLIENTE, " & _
        "V.CODMONEDA, " & _
        "V.CODCOMPROBANTE, " & _
        "V.CODSUCURSAL, " & _
        "V.FECHAVENTA, " & _
        "ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, " & _
            "ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, " & _
            "ISNULL(V.TOTALIVA, 0) AS TOTALIVA, " & _
            "ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, " & _
            "ISNULL(V.COTIZACION1, 0) AS COTIZACION1, " & _
            "ISNULL(V.COTIZACION2, 0) AS COTIZACION2, " & _
            "V.NUMVENTA, " & _
            "V.FECGRA, " & _
            "ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, " & _
            "V.MODALIDADPAGO, " & _
            "V.CODVENDEDOR, " & _
            "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, " & _
            "RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
            "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " & _
            "(RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
            "ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, " & _
            "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
            "RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
            "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
            "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
            "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
            "ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, " & _
            "V.ESTADO " & _
            "FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VD " & _
            "WHERE V.CODEMPRESA = " & codigo_empresa & " " & _
            "AND V.CODCLIENTE = C.CODCLIENTE " & _
            "AND V.CODMONEDA = M.CODMONEDA " & _
            "AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "AND V.CODSUCURSAL = S.CODSUCURSAL " & _
            "AND V.CODVENDEDOR = VD.CODVENDEDOR " & _
            "AND V.ESTADO = 9 "
        sql = sql & condicion
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try
    End Function

    Public Function ModificaEstado(ByVal dtGenerar As DataTable, ByVal usuCodigo As Long, _
                               ByVal empCodigo As Long) As Boolean
        cnn = New System.Data.SqlClient.SqlConnection()

        Dim i As Integer
        cnn = ser.Abrir()
        Dim trans As SqlTransaction
        Dim cmd As SqlCommand = cnn.CreateCommand()

        'Se Inicializa la Transaccion El Mismo Tiempo que se crea el objeto Command
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDesmarca")

        'setea la propiedades para utilizar el objeto command
        cmd.Connection = cnn
        cmd.Transaction = trans

        b = Date.Parse(Now(), formato)
        strFecha = b
        Try

            For i = 0 To dtGenerar.Rows.Count - 1

                If Not IsDBNull(dtGenerar.Rows(i).Item("autorizado")) Then
                    If dtGenerar.Rows(i).Item("autorizado") Then
                        sql = ""
                        sql = "UPDATE VENTAS SET ESTADO = 0, CODUSUARIO = " & usuCodigo & ", FECGRA = GETDATE() WHERE CODVENTA = " & dtGenerar.Rows(i).Item("codventa") & " "

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        Dim contador As Integer = 0
                        Dim numeroCuotas As Integer = 0
                        Dim DiasVencimiento As Integer = 0
                        Dim validaDecimal As Integer = 0
                        Dim totalFactura As Decimal = 0
                        Dim MontoCuota As Decimal = 0
                        Dim sumaCuotas As Decimal = 0
                        Dim CuotaValor As String
                        Dim nroCuota As Integer

                        contador = 0
                        numeroCuotas = dtGenerar.Rows(i).Item("NumeroCuotas") 'Genera cuotas
                        DiasVencimiento = dtGenerar.Rows(i).Item("DiasVencimiento")
                        validaDecimal = dtGenerar.Rows(i).Item("CantDecimales")
                        fecha = dtGenerar.Rows(i).Item("PrimerVencimiento")
                        totalFactura = CDec(dtGenerar.Rows(i).Item("TotalFactura")) 'Obtiene el valor total de la venta

                        sumaCuotas = Math.Round((totalFactura / numeroCuotas), validaDecimal) 'Obtiene el valor de las cuotas

                        For contador = 1 To numeroCuotas 'Genera los registros de cuota
                            If contador > 1 Then fecha = fecha.AddDays(DiasVencimiento)
                            MontoCuota = MontoCuota + sumaCuotas
                            If contador = numeroCuotas Then
                                Select Case MontoCuota
                                    Case Is < totalFactura
                                        Dim diferencia As Decimal = totalFactura - MontoCuota
                                        sumaCuotas = sumaCuotas + diferencia
                                    Case Is > totalFactura
                                        Dim diferencia As Decimal = MontoCuota - totalFactura
                                        sumaCuotas = sumaCuotas - diferencia
                                End Select
                            End If
                            CuotaValor = ""
                            CuotaValor = sumaCuotas
                            CuotaValor = CuotaValor.Replace(".", "")
                            CuotaValor = CuotaValor.Replace(",", ".")
                            If numeroCuotas = 1 Then
                                nroCuota = 0
                            Else
                                nroCuota = contador
                            End If

                            sql = ""
                            sql = "INSERT INTO FACTURACOBRAR(CODNUMEROCUOTA, CODUSUARIO, " & _
                                            "CODEMPRESA, CODVENTA, FECHAVCTO, " & _
                                            "SALDOCUOTA,IMPORTECUOTA, FECGRA)" & _
                                            "VALUES(" & nroCuota & ", " & usuCodigo & ", " & empCodigo & ", " & dtGenerar.Rows(i).Item("codventa") & ", " & _
                                            "'" & fecha & "', " & CuotaValor & ", " & CuotaValor & ", GETDATE())"

                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                        Next

                    End If
                End If
            Next
            'por cada uno confirmamos la transaccion para todas las filas de la tabla actual
            trans.Commit()
            Return True
        Catch ex As Exception
            Try
                trans.Rollback("ComprobanteDesmarca")
            Catch ex2 As SqlException
                If trans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try




    End Function

    Public Function DevuelveMoneda(ByVal codVenta As Long) As Long
        Dim cmdM As New SqlCommand
        Dim drM As SqlDataReader


        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        sql = ""

        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta & ""
        cmdM.Connection = cnn
        cmdM.CommandText = sql
        Try
            drM = cmdM.ExecuteReader

            While drM.Read
                DevuelveMoneda = drM.Item("CODMONEDA")
                Exit While

            End While
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            If drM IsNot Nothing Then drM.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function Existencia_total_Producto(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New System.Data.SqlClient.SqlConnection()
        cnn = ser.Abrir()


        da = New System.Data.SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT S.DESSUCURSAL, ISNULL(PS.CANTIDAD,0) AS CANTIDAD " & _
            "FROM PRODUCTOSUCURSAL PS, SUCURSAL S " & _
            "WHERE PS.CODSUCURSAL = S.CODSUCURSAL " & _
            "AND PS.CODPRODUCTO = " & codigo_de_producto & " "
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet

            da.Fill(ds)
            cnn.Close()

            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
            cnn.Close()
        Finally
        End Try
    End Function

    Public Function DsRecorrerFormasCobro(ByVal CodigoIngreso As Long) As SqlDataReader
        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand

        sql = ""

        sql = "SELECT FC.CODFORMACOBRO AS CODFORMACOBRO, " & _
                    "FC.CODFORCOBRO AS CODFORCOBRO, " & _
                    "RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO, " & _
                    "FC.CODMONEDA AS CODMONEDA, " & _
                    "RTRIM(M.NUMMONEDA) AS MONEDA, " & _
                    "FC.IMPORTE AS IMPORTEFORMACOBRO, " & _
                    "COTIZACION1 AS COTIZACION1, " & _
                    "COTIZACION2 AS COTIZACION2 " & _
               "FROM CAJAFORMACOBRO FC " & _
                    "INNER JOIN TIPOFORMACOBRO TF ON FC.CODFORCOBRO = TF.CODFORCOBRO " & _
                    "INNER JOIN MONEDA M ON FC.CODMONEDA = M.CODMONEDA " & _
               "WHERE FC.CODINGRESO = " & CodigoIngreso & _
               " ORDER BY CODFORMACOBRO"
        Try
            cnn = New SqlClient.SqlConnection
            cnn = ser.Abrir
            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function

End Class
#End Region
