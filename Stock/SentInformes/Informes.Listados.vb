Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The listings of Informes > Listados and of the stock controls: each returns the rows that its
''' report prints, with the screen's range descriptions as columns for the header. The condition
''' and the order come from the screen (" AND column ..." text and a column of the listing).
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' Customers of the ranges that bought nothing (no sale in force) between the two dates, with
    ''' their last sale. The condition uses CL (CLIENTES), TC (TIPOCLIENTE), V (VENDEDOR) and CO
    ''' (COBRADOR); orden is NUMCLIENTE or CLIENTE.
    ''' </summary>
    Public Function infRangoClienteSinMovimiento(ByVal desdeCliente As String, ByVal hastaCliente As String, ByVal desdeVendedor As String, ByVal hastaVendedor As String,
                                                 ByVal desdeCobrador As String, ByVal hastaCobrador As String, ByVal desdeTipo As String, ByVal hastaTipo As String,
                                                 ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal orden As String) As DataSet
        Return Listado("RangoClienteSinMovimiento",
            "SELECT RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(CL.RUC, '')) AS RUC, " &
            "RTRIM(ISNULL(CL.TELEFONO, '')) AS TELEFONO, RTRIM(ISNULL(TC.DESTIPOCLIENTE, '')) AS TIPOCLIENTE, RTRIM(ISNULL(V.DESVENDEDOR, '')) AS VENDEDOR, " &
            "RTRIM(ISNULL(CO.DESCOBRADOR, '')) AS COBRADOR, (SELECT CONVERT(VARCHAR(10), MAX(U.FECHAVENTA), 103) FROM VENTAS U WHERE U.CODCLIENTE = CL.CODCLIENTE AND ISNULL(U.ESTADO, 0) = 0) AS ULTIMAVENTA, " &
            "@P0 AS DESDECLIENTE, @P1 AS HASTACLIENTE, @P2 AS DESDEVENDEDOR, @P3 AS HASTAVENDEDOR, @P4 AS DESDECOBRADOR, @P5 AS HASTACOBRADOR, @P6 AS DESDETIPO, @P7 AS HASTATIPO, " &
            "@P8 AS FECHADESDE, @P9 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM CLIENTES CL LEFT JOIN TIPOCLIENTE TC ON TC.CODTIPOCLIENTE = CL.CODTIPOCLIENTE LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = CL.CODVENDEDOR " &
            "LEFT JOIN COBRADOR CO ON CO.CODCOBRADOR = CL.CODCOBRADOR " &
            "WHERE CL.CODEMPRESA = @EMPRESA AND NOT EXISTS (SELECT 1 FROM VENTAS M WHERE M.CODCLIENTE = CL.CODCLIENTE AND ISNULL(M.ESTADO, 0) = 0 " &
            "AND M.FECHAVENTA >= CONVERT(DATETIME, @P8, 103) AND M.FECHAVENTA < DATEADD(DAY, 1, CONVERT(DATETIME, @P9, 103))) ",
            condicion, orden, desdeCliente, hastaCliente, desdeVendedor, hastaVendedor, desdeCobrador, hastaCobrador, desdeTipo, hastaTipo, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The customers of the ranges with their data. The condition uses CL, TC and V as
    ''' infRangoClienteSinMovimiento; orden is NUMCLIENTE or CLIENTE.
    ''' </summary>
    Public Function InfRangoCliente(ByVal desdeCliente As String, ByVal hastaCliente As String, ByVal desdeTipo As String, ByVal hastaTipo As String,
                                    ByVal desdeVendedor As String, ByVal hastaVendedor As String, ByVal condicion As String, ByVal orden As String) As DataSet
        Return Listado("RangoCliente",
            "SELECT RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(CL.RUC, '')) AS RUC, " &
            "RTRIM(ISNULL(CL.DIRECCION, '')) AS DIRECCION, RTRIM(ISNULL(CL.TELEFONO, '')) AS TELEFONO, RTRIM(ISNULL(CL.EMAIL, '')) AS EMAIL, " &
            "RTRIM(ISNULL(TC.DESTIPOCLIENTE, '')) AS TIPOCLIENTE, RTRIM(ISNULL(V.DESVENDEDOR, '')) AS VENDEDOR, " &
            "@P0 AS DESDECLIENTE, @P1 AS HASTACLIENTE, @P2 AS DESDETIPO, @P3 AS HASTATIPO, @P4 AS DESDEVENDEDOR, @P5 AS HASTAVENDEDOR, @EMPRESADES AS EMPRESA " &
            "FROM CLIENTES CL LEFT JOIN TIPOCLIENTE TC ON TC.CODTIPOCLIENTE = CL.CODTIPOCLIENTE LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = CL.CODVENDEDOR " &
            "WHERE CL.CODEMPRESA = @EMPRESA ",
            condicion, orden, desdeCliente, hastaCliente, desdeTipo, hastaTipo, desdeVendedor, hastaVendedor)
    End Function

    ''' <summary>
    ''' The products of the ranges with their group, cost and total stock. The condition uses P
    ''' (PRODUCTOS), F (FAMILIA), L (LINEA) and R (RUBRO); orden is CODIGOBARRA or DESPRODUCTO.
    ''' </summary>
    Public Function InfRangoProducto(ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal desdeFamilia As String, ByVal hastaFamilia As String,
                                     ByVal desdeLinea As String, ByVal hastaLinea As String, ByVal desdeRubro As String, ByVal hastaRubro As String,
                                     ByVal condicion As String, ByVal orden As String) As DataSet
        Return Listado("RangoProducto",
            "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, RTRIM(ISNULL(F.DESFAMILIA, '')) AS FAMILIA, " &
            "RTRIM(ISNULL(L.DESLINEA, '')) AS LINEA, RTRIM(ISNULL(R.DESRUBRO, '')) AS RUBRO, ISNULL(P.COSTOPP, 0) AS COSTO, " &
            "(SELECT ISNULL(SUM(PS.CANTIDAD), 0) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO) AS EXISTENCIA, " &
            "@P0 AS DESDEPRODUCTO, @P1 AS HASTAPRODUCTO, @P2 AS DESDEFAMILIA, @P3 AS HASTAFAMILIA, @P4 AS DESDELINEA, @P5 AS HASTALINEA, @P6 AS DESDERUBRO, @P7 AS HASTARUBRO, @EMPRESADES AS EMPRESA " &
            "FROM PRODUCTOS P LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE P.CODEMPRESA = @EMPRESA ",
            condicion, orden, desdeProducto, hastaProducto, desdeFamilia, hastaFamilia, desdeLinea, hastaLinea, desdeRubro, hastaRubro)
    End Function

    ''' <summary>
    ''' The suppliers of the range with their data. The condition uses PR (PROVEEDOR); orden is
    ''' NUMPROVEEDOR or PROVEEDOR.
    ''' </summary>
    Public Function InfRangoProveedor(ByVal desdeProveedor As String, ByVal hastaProveedor As String, ByVal condicion As String, ByVal orden As String) As DataSet
        Return Listado("RangoProveedor",
            "SELECT RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, LTRIM(RTRIM(ISNULL(PR.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PR.NOMBRE, ''))) AS PROVEEDOR, RTRIM(ISNULL(PR.RUC, '')) AS RUC, " &
            "RTRIM(ISNULL(PR.DIRECCION, '')) AS DIRECCION, RTRIM(ISNULL(PR.TELEFONO, '')) AS TELEFONO, RTRIM(ISNULL(PR.EMAIL, '')) AS EMAIL, " &
            "@P0 AS DESDEPROVEEDOR, @P1 AS HASTAPROVEEDOR, @EMPRESADES AS EMPRESA FROM PROVEEDOR PR WHERE PR.CODEMPRESA = @EMPRESA ",
            condicion, orden, desdeProveedor, hastaProveedor)
    End Function

    ''' <summary>
    ''' The exchange rates of the currencies of the range, a row a currency and date. The condition
    ''' uses M (MONEDA) and C (COTIZACION, its FECHAMOVIMIENTO).
    ''' </summary>
    Public Function InfRangoMonedaCotizacion(ByVal desdeMoneda As String, ByVal hastaMoneda As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                             ByVal condicion As String) As DataSet
        Return Listado("RangoMonedaCotizacion",
            "SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, CONVERT(VARCHAR(10), C.FECHAMOVIMIENTO, 103) AS FECHA, " &
            "ISNULL(C.FACTORCOBRO, 0) AS COMPRA, ISNULL(C.FACTORVENTA, 0) AS VENTA, @P0 AS DESDEMONEDA, @P1 AS HASTAMONEDA, @P2 AS FECHADESDE, @P3 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM MONEDA M INNER JOIN COTIZACION C ON C.CODMONEDA = M.CODMONEDA WHERE M.CODEMPRESA = @EMPRESA ",
            condicion, "M.NUMMONEDA, C.FECHAMOVIMIENTO", desdeMoneda, hastaMoneda, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The accounts of each product in each branch (CUENTASUCURSAL). The condition uses S
    ''' (SUCURSAL) and P (PRODUCTOS).
    ''' </summary>
    Public Function InfRangoCuentaProductoporSucursal(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeProducto As String, ByVal hastaProducto As String,
                                                      ByVal condicion As String) As DataSet
        Return Listado("RangoCuentaProductoporSucursal",
            "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "RTRIM(ISNULL(CS.CUENTAMERCADERIA, '')) AS CUENTAMERCADERIA, RTRIM(ISNULL(CS.CUENTACOSTO, '')) AS CUENTACOSTO, RTRIM(ISNULL(CS.CUENTAVENTAPRIVADO, '')) AS CUENTAVENTAPRIVADO, " &
            "RTRIM(ISNULL(CS.CUENTAVENTAPUBLICO, '')) AS CUENTAVENTAPUBLICO, RTRIM(ISNULL(CS.CUENTAVENTAEXENTA, '')) AS CUENTAVENTAEXENTA, " &
            "@P0 AS DESDESUCURSAL, @P1 AS HASTASUCURSAL, @P2 AS DESDEPRODUCTO, @P3 AS HASTAPRODUCTO, @EMPRESADES AS EMPRESA " &
            "FROM CUENTASUCURSAL CS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = CS.CODSUCURSAL INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CS.CODPRODUCTO " &
            "WHERE CS.CODEMPRESA = @EMPRESA ",
            condicion, "S.NUMSUCURSAL, P.CODIGOBARRA", desdeSucursal, hastaSucursal, desdeProducto, hastaProducto)
    End Function

    ''' <summary>
    ''' The products of each branch at or below their minimum stock, with what brings them back to
    ''' their maximum (A REPONER). The condition uses S (SUCURSAL), F (FAMILIA) and P (PRODUCTOS).
    ''' </summary>
    Public Function InfReposicionStock(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeFamilia As String, ByVal hastaFamilia As String,
                                       ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal condicion As String) As DataSet
        Return Listado("ReposicionStock",
            "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(PS.CANTIDAD, 0) AS EXISTENCIA, ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO, 0) AS STOCKMAXIMO, " &
            "ISNULL(P.STOCKMAXIMO, 0) - ISNULL(PS.CANTIDAD, 0) AS AREPONER, @P0 AS DESDESUCURSAL, @P1 AS HASTASUCURSAL, @P2 AS DESDEFAMILIA, @P3 AS HASTAFAMILIA, " &
            "@P4 AS DESDEPRODUCTO, @P5 AS HASTAPRODUCTO, @EMPRESADES AS EMPRESA " &
            "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " &
            "WHERE P.CODEMPRESA = @EMPRESA AND ISNULL(PS.CANTIDAD, 0) <= ISNULL(P.STOCKMINIMO, 0) ",
            condicion, "S.NUMSUCURSAL, P.CODIGOBARRA", desdeSucursal, hastaSucursal, desdeFamilia, hastaFamilia, desdeProducto, hastaProducto)
    End Function

    ''' <summary>
    ''' The age of the stock: the products in stock in each branch with their last purchase in it
    ''' and the days since, the cost in the report's currency (cotizacion of that currency). The
    ''' conditions are the screen's: sucursal on S, productos on P, F, L and R, compra on C
    ''' (COMPRAS.FECHACOMPRA). orden 1 lists by original code, else by bar code.
    ''' </summary>
    Public Function InfAntiguedadStock(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal moneda As String, ByVal cotizacion As Decimal,
                                       ByVal canDecimales As Integer, ByVal orden As Integer, ByVal condicionProductos As String,
                                       ByVal condicionSucursal As String, ByVal condicionCompra As String) As DataSet
        If cotizacion = 0 Then cotizacion = 1
        Return Listado("AntiguedadStock",
            "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(ISNULL(P.CODIGOORIGINAL, '')) AS CODIGOORIGINAL, " &
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(PS.CANTIDAD, 0) AS EXISTENCIA, CONVERT(VARCHAR(10), MAX(C.FECHACOMPRA), 103) AS ULTIMACOMPRA, " &
            "DATEDIFF(DAY, MAX(C.FECHACOMPRA), GETDATE()) AS DIAS, ROUND(ISNULL(P.COSTOPP, 0) / @P3, @P4) AS COSTO, " &
            "ROUND(ISNULL(PS.CANTIDAD, 0) * ISNULL(P.COSTOPP, 0) / @P3, @P4) AS TOTAL, @P0 AS FECHADESDE, @P1 AS FECHAHASTA, @P2 AS MONEDA, @EMPRESADES AS EMPRESA " &
            "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "INNER JOIN COMPRASDETALLE CD ON CD.CODPRODUCTO = P.CODPRODUCTO INNER JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA AND C.CODSUCURSAL = PS.CODSUCURSAL " &
            "WHERE P.CODEMPRESA = @EMPRESA AND ISNULL(PS.CANTIDAD, 0) > 0 " & condicionProductos & " " & condicionSucursal & " " & condicionCompra & " " &
            "GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, P.CODIGOBARRA, P.CODIGOORIGINAL, P.DESPRODUCTO, PS.CANTIDAD, P.COSTOPP ",
            "", If(orden = 1, "NUMSUCURSAL, CODIGOORIGINAL", "NUMSUCURSAL, CODIGOBARRA"), fechaDesde, fechaHasta, moneda, cotizacion, canDecimales)
    End Function

    ''' <summary>
    ''' The sale's printed invoice in the layout of the sales screens (Cabecera and Detalle, as
    ''' ImpfacturaautoimpresorDE fills them); cantidadLineas, the lines the form has room for, does
    ''' not change the data.
    ''' </summary>
    Public Function impFacturaNuevoFormato(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                           ByVal desSucursal As String, ByVal codVenta As Long, ByVal canDecimales As Integer,
                                           Optional ByVal cantidadLineas As Integer = 0) As DataSet
        Return ImpfacturaautoimpresorDE(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales)
    End Function

    ''' <summary>The same invoice for continuous paper (the total discount that VentasLX hands in is in the sale's data already).</summary>
    Public Function impFacturaNuevoFormatoContinuo(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                                   ByVal desSucursal As String, ByVal codVenta As Long, ByVal canDecimales As Integer,
                                                   Optional ByVal cantidadLineas As Integer = 0, Optional ByVal totalDescuento As String = "0") As DataSet
        Return ImpfacturaautoimpresorDE(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales)
    End Function

    ''' <summary>
    ''' Runs the listing's query with the condition and the order added, for the company of the
    ''' session (@EMPRESA, @EMPRESADES), with the values as @P0, @P1 ... (Nothing as ""), into the
    ''' table named tabla.
    ''' </summary>
    Private Function Listado(ByVal tabla As String, ByVal consulta As String, ByVal condicion As String, ByVal orden As String, ByVal ParamArray valores() As Object) As DataSet
        consulta &= " " & condicion
        If Not String.IsNullOrEmpty(orden) Then consulta &= " ORDER BY " & orden
        Dim ds As New DataSet
        cnn = ser.Abrir
        Try
            Dim cmd As New SqlCommand(consulta, cnn)
            cmd.Parameters.AddWithValue("@EMPRESA", empCodigo)
            cmd.Parameters.AddWithValue("@EMPRESADES", empDescripcion & "")
            For i As Integer = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@P" & i, If(valores(i), ""))
            Next
            Call New SqlDataAdapter(cmd).Fill(ds, tabla)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
End Class
End Namespace
