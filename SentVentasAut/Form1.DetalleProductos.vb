Imports BD

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region ""

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet

        ser = New ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = " SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, ISNULL(V.CODCLIENTEPROFESIONAL,0) AS CODCLIENTEPROFESIONAL, V.COMISIONPROFESIONAL, " & _
               " CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, " & _
               " ISNULL((SELECT MAX(R.CODREMISION) FROM REMISION R WHERE R.CODVENTA=V.CODVENTA),0) AS CODREMISION," & vbCrLf & _
               "ISNULL((SELECT MAX(RTRIM(R.NUMREMISION)) FROM REMISION R WHERE R.CODVENTA=V.CODVENTA),'') AS NUMREMISION," & vbCrLf & _
               " V.COTIZACION2, V.NUMVENTA, V.FECGRA, V.TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(U.DESUSUARIO) AS USUARIO, " & _
            " ISNULL(R.CODRUTA,0) AS CODRUTA, ISNULL(RTRIM(R.DESRUTA), ' ') AS DESRUTA, ISNULL(RTRIM(R.NUMRUTA),' ') AS NUMRUTA,ISNULL(RTRIM(C.DIRECCION), ' ') AS DIRECCION, " & _
               " RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
               " RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, ISNULL(C.MAYORISTA, 0) AS MAYORISTA, " & _
               " ISNULL((SELECT RTRIM(CL.NUMCLIENTE) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NUMCLIENTEPROFESIONAL, " & _
               " ISNULL((SELECT (RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NOMBRECLIENTEPROFESIONAL, " & _
               " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
               " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
               " RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, V.PORCENTAJEDESCUENTO, V.ESTADO, V.TIPOPRECIO, V.DIRENVIO, " & _
               " RTRIM(CP.NUMCONDICION) AS NUMCONDICION, V.CODCONDICION, " & _
               " RTRIM(CP.DESCONDICION) AS DESCONDICION, " & _
               " RTRIM(TL.NUMLISTA) AS NUMLISTA, V.CODLISTA, " & _
               " RTRIM(TL.DESLISTA) AS DESLISTA, " & _
               " RTRIM(CH.NUMCHOFER) AS NUMCHOFER, V.CODCHOFER,RTRIM(V.NROTIMBRADO)NROTIMBRADO, " & _
               " RTRIM(CH.DESCHOFER) AS DESCHOFER,ISNULL(V.CODFORCOBRO,0) AS CODFORCOBRO,ISNULL(RTRIM(TF.NUMFORCOBRO),'') AS NUMFORCOBRO,ISNULL(RTRIM(TF.DESFORCOBRO),'') AS DESFORCOBRO,   " & _
               " ISNULL(PD.CODPEDIDO, 0) AS CODPEDIDO, V.ENTREGADO, " & _
               " ISNULL('PEDIDO ' + (RTRIM(TCP.NUMTIPOCOMPRO) + ' - Nº ' + RTRIM(PD.NUMPEDIDO)), 'SIN PEDIDO') AS NUMPEDIDO, " & _
               " V.CUOTAS , isnull(tc.electronico,0) as electronico " & _
               " FROM VENTAS V " & _
               " INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE " & _
               " INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA " & _
               " INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR " & _
               " LEFT OUTER JOIN TIPOFORMACOBRO TF ON V.CODFORCOBRO = TF.CODFORCOBRO --JM:se cambia a LEFT OUTER" & vbCrLf & _
               " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & _
               " INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
               " INNER JOIN CONDICIONPAGO CP ON V.CODCONDICION = CP.CODCONDICION " & _
               " INNER JOIN TIPOLISTA TL ON V.CODLISTA = TL.CODLISTA " & _
               " INNER JOIN CHOFERES CH ON V.CODCHOFER = CH.CODCHOFER " & _
               " INNER JOIN RUTAS R ON V.CODRUTA = R.CODRUTA " & _
               " INNER JOIN USUARIO U ON U.CODUSUARIO = V.CODUSUARIO " & _
               " LEFT OUTER JOIN PEDIDO PD ON PD.CODPEDIDO = V.CODPEDIDO " & _
               " LEFT OUTER JOIN TIPOCOMPROBANTE TCP ON TCP.CODCOMPROBANTE = PD.CODCOMPROBANTE " & _
               " WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5 "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function drDetalle(ByVal codigo_venta As Long) As SqlClient.SqlDataReader

        ser = New ABD
        cnn = ser.Abrir()

        sql = ""
        sql = " SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO,  V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI,  RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,CASE WHEN V.RETIRO = 18 THEN '002' ELSE '001' END AS SUCURSAL, P.CODMONEDA, P.GARANTIA, P.CODIVA, I.COHEFICIENTE, V.[DESC] AS DESCUENTOLINEA, ISNULL(V.LINEAPEDIDO, 0) AS LINEAPEDIDO,  ISNULL(V.CANTIDADAUTORIZADA, 0) AS CANTIDADAUTORIZADA, ISNULL(V.AUTORIZADOPOR, '') AS AUTORIZADOPOR FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON I.CODIVA = P.CODIVA WHERE V.CODVENTA = " & codigo_venta & " order by v.LINEANUMERO"
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox("No se pudo recuperar el detalle")
            ser.Cerrar(cnn)
        Finally

        End Try

    End Function

    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir
        sql = ""
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
        "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " SET @TIPOLI = " & codigo_tipolista & " SET @MONEDAVENTA = " & codigo_moneda & _
        " SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, " & _
        " P.CODMONEDA, P.CODESTADOPRODUCTO, ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " & _
        " ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        " P.COSTOANTERIOR, ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, " & _
        " ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI, ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, " & _
        " P.PRODUCTOACTIVO, ISNULL(P.COSTOPP,0) AS COSTOPP, ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, " & _
        " ISNULL(RTRIM(TL.DESLISTA),'') DESLISTA, ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
        " ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
        " ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
        " ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
        " ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
        " ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " & _
        " FROM PRODUCTOS P LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD IN (SELECT PP.CODPRIORIDAD FROM PRECIOPRIORIDAD PP WHERE PP.ORDEN = 1) " & _
        " LEFT OUTER JOIN TIPOLISTA TL ON PR.CODLISTA = TL.CODLISTA " & _
        " WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet

        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function BuscarConfiguracion(ByVal Codigo_Empresa As Long) As SqlClient.SqlDataReader

        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODCONFIG, V.CODEMPRESA, isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA, " & _
            " isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO, " & _
            " isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE, " & _
            " isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO, " & _
            " isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO, " & _
            " isnull(V.PORCINTERESCRED, 0) as PORCINTERESCRED FROM VENTASCONFIG V WHERE V.CODEMPRESA = " & Codigo_Empresa & ""
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try

    End Function

#End Region

    Public Function drfaccob(ByVal codigo_venta As Long) As SqlClient.SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select f.codventa, f.codnumerocuota as cuota, f.importecuota as importe, f.fechavcto as vencimiento, f.fecgra from facturacobrar f where f.codventa = " & codigo_venta & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Finally

        End Try

    End Function

    Public Function Producto_Sucursal(ByVal codigo_de_producto As String, ByVal codigo_sucursal As Long) As SqlClient.SqlDataReader

        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT ISNULL(PS.CANTIDAD,0) AS CANTIDAD FROM SUCURSAL S, PRODUCTOSUCURSAL PS  WHERE PS.CODPRODUCTO = @CODPRODUCTO AND PS.CODSUCURSAL = '" & codigo_sucursal & "' AND PS.CODSUCURSAL = S.CODSUCURSAL "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(codigo_de_producto, ""))
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox("No se pudo obtener el stock del producto")
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try

    End Function

    Public Function Producto_SucursalNuevo(ByVal codigo_de_producto As String, ByVal codigo_sucursal As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        sql = ""
        sql = "SELECT ISNULL(PS.CANTIDAD,0) AS CANTIDAD FROM PRODUCTOSUCURSAL PS, SUCURSAL S WHERE PS.CODPRODUCTO = @CODPRODUCTO AND PS.CODSUCURSAL = '" & codigo_sucursal & "' AND PS.CODSUCURSAL = S.CODSUCURSAL "

        Try
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(codigo_de_producto, ""))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) " & _
        "set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " " & _
        "SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.CODLISTA,0) AS CODLISTA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU "
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet

            da.Fill(ds)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT  " & campo_Cod & " , rtrim(" & campo_Num & ") as " & campo_Num & " , rtrim(" & campo_Des & ") as  " & campo_Des & "  FROM " & nombre_tabla & "  WHERE CODEMPRESA = " & valor_empresa & "  AND ORDEN = 1"
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet

        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

    Public Function CargarComprobantes(ByVal codigo_empresa As Long, ByVal condicion As String) As SqlClient.SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, V.FECHAVENTA, " & _
              "ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, ISNULL(V.TOTALIVA, 0) AS TOTALIVA, " & _
              "ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, ISNULL(V.COTIZACION1, 0) AS COTIZACION1, ISNULL(V.COTIZACION2, 0) AS COTIZACION2, V.NUMVENTA, V.FECGRA, " & _
              "ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
              "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, " & _
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO " & _
              "FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VD " & _
              "WHERE V.CODEMPRESA = " & codigo_empresa & " " & _
              "AND V.CODCLIENTE = C.CODCLIENTE AND V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODVENDEDOR = VD.CODVENDEDOR AND V.ESTADO = 9 "
        sql = sql & condicion
        Try

            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader
            Return dr
        Finally

        End Try
    End Function

End Class
