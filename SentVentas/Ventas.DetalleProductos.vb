' Reads sales and product data from SQL Server for the sales screens: a sale header with its
' descriptive lookups, its detail lines, its installments, the company's sales settings, a
' product's data, its stock in a branch and its price rows. Every method builds its SQL by writing
' the numeric arguments straight into the text. Each one runs that text through the ser, cnn, sql,
' da, ds, cmd and dr variables declared outside these methods, so each call overwrites what the
' previous call left in them. Methods that return a DataSet fill it and then close the connection
' through ser.Cerrar. Methods that return a SqlDataReader hand it back while the connection is
' still open, and closing it is left to the caller. Productos_Datos, Producto_Precio and
' Producto_Precio2_AL_18032022 open their connection through the existing ser without creating
' one, so ser must already hold an instance when they run.
Imports System.Data.SqlClient
Imports System.Data.Sql
Partial Public Class Ventas

    ''' <summary>
    ''' Returns one table with the sale's header plus the codes, numbers and names of its customer,
    ''' currency, seller, branch, voucher type, payment condition, price list, driver, route, user
    ''' and order. A sale that does not exist, or whose ESTADO is 5, gives an empty table. Every
    ''' join except the two order joins is inner, so a sale that lacks any of those related rows,
    ''' the driver or route included, also gives no row.
    ''' </summary>
    Public Function DsRecorrerDescripcion_ANTES(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        ' The SqlConnection created on the line above is replaced by the connection Abrir returns,
        ' and that is the one the adapter and ser.Cerrar use.
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' CONVERT with style 103 gives FECHAVENTA as dd/mm/yyyy text. NUMPEDIDO builds text such
        ' as 'PEDIDO FC - Nº 12' when the sale has an order. With no order, the PD and TCP columns
        ' are null, the concatenation becomes null and ISNULL puts 'SIN PEDIDO' instead. The two
        ' professional-customer subqueries give '' when CODCLIENTEPROFESIONAL is null or matches
        ' no customer.
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, " &
              "V.CODCOMPROBANTE, V.CODSUCURSAL, " &
              "ISNULL(V.CODCLIENTEPROFESIONAL,0) AS CODCLIENTEPROFESIONAL, " &
              "V.COMISIONPROFESIONAL, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, " &
              "V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, V.COTIZACION2, V.NUMVENTA, V.FECGRA, V.TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(U.DESUSUARIO) AS USUARIO, " &
              "ISNULL(R.CODRUTA,0) AS CODRUTA, ISNULL(RTRIM(R.DESRUTA), ' ') AS DESRUTA, " &
              "ISNULL(RTRIM(R.NUMRUTA),' ') AS NUMRUTA, " &
              "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, " &
              "RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " &
              "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
              "(RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " &
              "C.MAYORISTA, " &
              "ISNULL((SELECT RTRIM(CL.NUMCLIENTE) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NUMCLIENTEPROFESIONAL, " &
              "ISNULL((SELECT (RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NOMBRECLIENTEPROFESIONAL, " &
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " &
              "RTRIM(M.DESMONEDA) AS DESMONEDA, " &
              "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
              "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
              "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " &
              "V.PORCENTAJEDESCUENTO, " &
              "V.ESTADO, " &
              "V.TIPOPRECIO, " &
              "V.DIRENVIO, " &
              "RTRIM(CP.NUMCONDICION) AS NUMCONDICION, " &
              "V.CODCONDICION, " &
              "RTRIM(CP.DESCONDICION) AS DESCONDICION, " &
              "RTRIM(TL.NUMLISTA) AS NUMLISTA, " &
              "V.CODLISTA, " &
              "RTRIM(TL.DESLISTA) AS DESLISTA, " &
              "RTRIM(CH.NUMCHOFER) AS NUMCHOFER, " &
              "V.CODCHOFER, " &
              "RTRIM(CH.DESCHOFER) AS DESCHOFER, " &
              "ISNULL(PD.CODPEDIDO, 0) AS CODPEDIDO, " &
              "V.ENTREGADO, " &
              "ISNULL('PEDIDO ' + (RTRIM(TCP.NUMTIPOCOMPRO) + ' - Nº ' + RTRIM(PD.NUMPEDIDO)), 'SIN PEDIDO') AS NUMPEDIDO, " &
              "V.CUOTAS " &
              "FROM VENTAS V " &
              "INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE " &
              "INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA " &
              "INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR " &
              "INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " &
              "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
              "INNER JOIN CONDICIONPAGO CP ON V.CODCONDICION = CP.CODCONDICION " &
              "INNER JOIN TIPOLISTA TL ON V.CODLISTA = TL.CODLISTA " &
              "INNER JOIN CHOFERES CH ON V.CODCHOFER = CH.CODCHOFER " &
              "INNER JOIN RUTAS R ON V.CODRUTA = R.CODRUTA " &
              "INNER JOIN USUARIO U ON U.CODUSUARIO = V.CODUSUARIO " &
              "LEFT OUTER JOIN PEDIDO PD ON PD.CODPEDIDO = V.CODPEDIDO " &
              "LEFT OUTER JOIN TIPOCOMPROBANTE TCP ON TCP.CODCOMPROBANTE = PD.CODCOMPROBANTE " &
              "WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5 "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ' Cerrar runs only after Fill succeeds; an error from Fill reaches the caller before this
        ' line is reached.
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Runs the same query as DsRecorrerDescripcion_ANTES and adds the customer's DESCUENTOPERMISO,
    ''' with 0 when it is null. Callers that read that column need this version. The driver and the
    ''' route are joined outer: insertar writes neither (its CODCHOFER and CODRUTA are left out). The
    ''' carrier and driver (suppliers) and the vehicle are read as the sales listing of 156 reads them,
    ''' for the sales screens (Ventas, VentasConsignacion) that show them.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' Because of the outer joins, a sale with no driver or route still returns its row, with
        ' CODRUTA 0, DESRUTA and NUMRUTA set to a single space, and NUMCHOFER and DESCHOFER null.
        ' Each provider subquery gives '' when its code is null or matches no PROVEEDOR. Provider
        ' names join APELLIDO and NOMBRE with a plain space, while customer names use a comma and
        ' a space.
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, " &
              "V.CODCOMPROBANTE, V.CODSUCURSAL, " &
              "ISNULL(V.CODCLIENTEPROFESIONAL,0) AS CODCLIENTEPROFESIONAL, " &
              "V.COMISIONPROFESIONAL, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, " &
              "V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, V.COTIZACION2, V.NUMVENTA, V.FECGRA, V.TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(U.DESUSUARIO) AS USUARIO, " &
              "ISNULL(R.CODRUTA,0) AS CODRUTA, ISNULL(RTRIM(R.DESRUTA), ' ') AS DESRUTA, " &
              "ISNULL(RTRIM(R.NUMRUTA),' ') AS NUMRUTA, " &
              "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, " &
              "RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " &
              "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
              "(RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " &
              "C.MAYORISTA, " &
              "ISNULL(C.DESCUENTOPERMISO,0) AS DESCUENTOPERMISO, " &
              "ISNULL((SELECT RTRIM(CL.NUMCLIENTE) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NUMCLIENTEPROFESIONAL, " &
              "ISNULL((SELECT (RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NOMBRECLIENTEPROFESIONAL, " &
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " &
              "RTRIM(M.DESMONEDA) AS DESMONEDA, " &
              "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
              "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
              "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " &
              "V.PORCENTAJEDESCUENTO, " &
              "V.ESTADO, " &
              "V.TIPOPRECIO, " &
              "V.DIRENVIO, " &
              "RTRIM(CP.NUMCONDICION) AS NUMCONDICION, " &
              "V.CODCONDICION, " &
              "RTRIM(CP.DESCONDICION) AS DESCONDICION, " &
              "RTRIM(TL.NUMLISTA) AS NUMLISTA, " &
              "V.CODLISTA, " &
              "RTRIM(TL.DESLISTA) AS DESLISTA, " &
              "RTRIM(CH.NUMCHOFER) AS NUMCHOFER, " &
              "V.CODCHOFER, " &
              "RTRIM(CH.DESCHOFER) AS DESCHOFER, " &
              "ISNULL(PD.CODPEDIDO, 0) AS CODPEDIDO, " &
              "V.ENTREGADO, " &
              "ISNULL('PEDIDO ' + (RTRIM(TCP.NUMTIPOCOMPRO) + ' - Nº ' + RTRIM(PD.NUMPEDIDO)), 'SIN PEDIDO') AS NUMPEDIDO, " &
              "V.CUOTAS, " &
              "ISNULL(V.CODPROVEEDOR1,0) AS CODPROVEEDOR1, ISNULL(V.CODPROVEEDOR2,0) AS CODPROVEEDOR2, ISNULL(V.MARCAVEHICULO,'') AS MARCAVEHICULO, ISNULL(V.CHAPAVEHICULO,'') AS CHAPAVEHICULO, " &
              "ISNULL((SELECT RTRIM(PR.NUMPROVEEDOR) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR1=PR.CODPROVEEDOR), '') AS NUMPROVEEDOR1, " &
              "ISNULL((SELECT RTRIM(PR.NUMPROVEEDOR) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR2=PR.CODPROVEEDOR), '') AS NUMPROVEEDOR2, " &
              "ISNULL((SELECT (RTRIM(PR.APELLIDO)+' ' + RTRIM(PR.NOMBRE)) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR1=PR.CODPROVEEDOR), '') AS DESPROVEEDOR1, " &
              "ISNULL((SELECT (RTRIM(PR.APELLIDO)+' ' + RTRIM(PR.NOMBRE)) FROM PROVEEDOR PR WHERE V.CODPROVEEDOR2=PR.CODPROVEEDOR), '') AS DESPROVEEDOR2 " &
              "FROM VENTAS V " &
              "INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE " &
              "INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA " &
              "INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR " &
              "INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " &
              "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
              "INNER JOIN CONDICIONPAGO CP ON V.CODCONDICION = CP.CODCONDICION " &
              "INNER JOIN TIPOLISTA TL ON V.CODLISTA = TL.CODLISTA " &
              "LEFT OUTER JOIN CHOFERES CH ON V.CODCHOFER = CH.CODCHOFER " &
              "LEFT OUTER JOIN RUTAS R ON V.CODRUTA = R.CODRUTA " &
              "INNER JOIN USUARIO U ON U.CODUSUARIO = V.CODUSUARIO " &
              "LEFT OUTER JOIN PEDIDO PD ON PD.CODPEDIDO = V.CODPEDIDO " &
              "LEFT OUTER JOIN TIPOCOMPROBANTE TCP ON TCP.CODCOMPROBANTE = PD.CODCOMPROBANTE " &
              "WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5 "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' The Finally closes the connection whether Fill succeeds or throws; an exception still
        ' propagates to the caller after the close.
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns an open reader over the sale's detail lines in LINEANUMERO order, each joined to its
    ''' product and to that product's IVA row. A line whose product or IVA row is missing is
    ''' therefore left out. DESC is bracketed because it is an SQL keyword, and its value comes back
    ''' twice, as DESC and as DESCUENTOLINEA.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_venta As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA, " &
        "ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, ISNULL(V.CODPROMOCION,0) AS CODPROMOCION, " &
        "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, " &
        "V.IVA, V.[DESC], V.PORCENCOMI, ISNULL(IMPORTE_DESC,0) AS IMPORTE, " &
        "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.GARANTIA, P.CODIVA, I.COHEFICIENTE, " &
        "V.[DESC] AS DESCUENTOLINEA, ISNULL(V.LINEAPEDIDO, 0) AS LINEAPEDIDO " &
        "FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " &
        "INNER JOIN IVA I ON I.CODIVA = P.CODIVA " &
        "WHERE V.CODVENTA = " & codigo_venta & " order by v.LINEANUMERO"
        Try
            cmd = New SqlCommand(sql, cnn)
            ' CommandTimeout is measured in seconds, so the query may run for up to 5000 seconds
            ' before it fails.
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ' On failure the connection is closed and the full exception text is shown. Execution
            ' then falls out of the function, which returns Nothing, so callers must check for
            ' Nothing before reading.
            ser.Cerrar(cnn)
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns a product of the company with its classification codes and names, IVA rate and
    ''' coefficient, accounts and list price. The outer join to PRECIO is not filtered by list,
    ''' branch or currency, so the table holds one row per PRECIO row of the product, each with that
    ''' row's CODLISTA, NUMLISTA and DESLISTA, while PRECIOVENTA is the same in all of them. For
    ''' example, a product with three price rows gives three rows, and a product with no prices
    ''' gives one row with CODLISTA 0.
    ''' </summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet
        cnn = New SqlConnection
        da = New SqlDataAdapter
        ' ser is not created here, so an earlier call must have assigned it before Abrir can be
        ' called on it.
        cnn = ser.Abrir
        sql = ""
        ' The four arguments are placed in T-SQL variables so the subqueries can reuse them.
        ' @EMPRE limits each lookup to the company, and a lookup with no match gives '' or 0.
        ' PRECIOVENTA takes the price for the given branch, list and currency whose priority has
        ' ORDEN 1, or 0 when there is none; if several prices match, SQL Server raises an error
        ' because a scalar subquery may return only one value. COSTOPP is returned under two
        ' names, COSTOPP and COSTOPROMEDIO, with the same value.
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " &
              "SET @EMPRE = " & codigo_empresa & " " &
              "SET @SUCU = " & codigo_sucursal & " " &
              "SET @TIPOLI = " & codigo_tipolista & " " &
              "SET @MONEDAVENTA = " & codigo_moneda & " " &
              "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
              "P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, P.CODIVA, " &
              "P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, " &
              "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " &
              "ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " &
              "ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " &
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
              "P.COSTOANTERIOR, " &
              "ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, " &
              "ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , " &
              "P.FECHAINGRESO, " &
              "ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, " &
              "ISNULL(P.PORCENCOMI,0) AS PORCENCOMI, " &
              "ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, " &
              "P.PRODUCTOACTIVO, " &
              "ISNULL(P.COSTOPP,0) AS COSTOPP, " &
              "ISNULL(P.COSTOPP,0) AS COSTOPROMEDIO, " &
              "ISNULL(TL.CODLISTA,0) AS CODLISTA, " &
              "ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, " &
              "ISNULL(RTRIM(TL.DESLISTA),'') DESLISTA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " &
              "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " &
              "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " &
              "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " &
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " &
              "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " &
              "FROM PRODUCTOS P LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN TIPOLISTA TL ON PR.CODLISTA = TL.CODLISTA " &
              "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""
        sql = sql & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ' Cerrar is reached only when Fill succeeds; an error from Fill propagates with no Catch
        ' here.
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns an open reader over the company's VENTASCONFIG rows, with each null setting read as
    ''' 0, so callers never see DBNull in these columns. A company with no configuration row gives
    ''' an empty reader rather than Nothing.
    ''' </summary>
    Public Function BuscarConfiguracion(ByVal Codigo_Empresa As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODCONFIG, V.CODEMPRESA, isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA, " &
              " isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO, " &
              " isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE, " &
              " isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO, " &
              " isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO, " &
              " isnull(V.PORCINTERESCRED, 0) as PORCINTERESCRED " &
              "FROM VENTASCONFIG V " &
              "WHERE V.CODEMPRESA = " & Codigo_Empresa & ""

        ' The Catch closes the connection and swallows any error, and the function then returns Nothing.
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch e As Exception
            ser.Cerrar(cnn)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns an open reader over a sale's installments in FACTURACOBRAR, with the columns renamed
    ''' to cuota, importe and vencimiento, which are the names callers read. There is no ORDER BY,
    ''' so the rows come back in whatever order the server returns.
    ''' </summary>
    Public Function drfaccob(ByVal codigo_venta As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select f.codventa, f.codnumerocuota as cuota, f.importecuota as importe, f.fechavcto as vencimiento, " + _
              "f.fecgra " + _
              "from facturacobrar f " + _
              "where f.codventa = " & codigo_venta & " "

        ' With no Catch, an error from ExecuteReader reaches the caller directly.
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns an open reader with the stock quantity of a product in a branch. The join to
    ''' SUCURSAL drops the row when the branch code has no SUCURSAL entry. A product with no
    ''' PRODUCTOSUCURSAL row for that branch gives an empty reader rather than 0; ISNULL only covers
    ''' a row whose CANTIDAD is null.
    ''' </summary>
    Public Function Producto_Sucursal(ByVal codigo_de_producto As Long, ByVal codigo_sucursal As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(PS.CANTIDAD,0) AS CANTIDAD " &
              "FROM PRODUCTOSUCURSAL PS, SUCURSAL S WHERE PS.CODPRODUCTO = " & codigo_de_producto & " AND PS.CODSUCURSAL = " & codigo_sucursal & " AND PS.CODSUCURSAL = S.CODSUCURSAL "
        ' The Catch closes the connection and turns any error into a Nothing result.
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader

            Return dr
        Catch
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function


    ''' <summary>
    ''' Returns every PRECIO row of the product in the company, across all lists, priorities and
    ''' currencies, with a null price read as 0. CODLISTA is selected twice, once raw and once
    ''' through ISNULL. Fill names the duplicate column CODLISTA1, so reading CODLISTA returns the
    ''' raw value, which may be DBNull.
    ''' </summary>
    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet
        cnn = New SqlConnection
        ' As in Productos_Datos, this line relies on ser having been assigned by an earlier call.
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " " +
              "SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.CODLISTA,0) AS CODLISTA, " +
              "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE "
        sql = sql & ""

        ' The connection is closed on both paths. On failure the error text is shown and the
        ' function falls through to return Nothing.
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            ser.Cerrar(cnn)
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as Producto_Precio with CODTIPOCLIENTE added, read as 0 when null. The
    ''' duplicated CODLISTA column leaves the raw value under CODLISTA and the ISNULL value under
    ''' CODLISTA1.
    ''' </summary>
    Public Function Producto_Precio2_AL_18032022(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " " +
              "SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, " +
              "ISNULL(PR.CODLISTA,0) AS CODLISTA, " +
              "ISNULL(PR.CODTIPOCLIENTE,0) AS CODTIPOCLIENTE," +
              "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " +
              "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE "
        sql = sql & ""

        ' Closing and error handling match Producto_Precio: the connection is closed on both
        ' paths, and a failure shows the error and returns Nothing.
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            ser.Cerrar(cnn)
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function
End Class
