Imports System.Data.SqlClient
Imports System.Globalization

Namespace SentProducto
''' <summary>
''' The products (PRODUCTOS) as the program's product screens use them: the product data that
''' Producto_Normal keeps, with the product's view that the screens bind, the insert of the
''' generated variants and of the workbook import, the minimum stock worked out from the sales, the
''' purge, the purchase suggestion, the branch stock rows, the scale and TV exports and the racks
''' (Producto.Ubicacion.vb).
''' </summary>
Partial Public Class Producto
    Inherits SentProducto_Normal.Producto_Normal

    ''' <summary>
    ''' The messages of the inserts of Insertar_REGISTRANDO that failed, one a line, for the import's
    ''' log.
    ''' </summary>
    Public Property txt_error As String

    ''' <summary>
    ''' The product with the numbers and descriptions of what it refers to (table "Table"); costs
    ''' rounded to the decimals given, and its stock in the branch (EXISTENCIA) when one is given.
    ''' </summary>
    Public Overloads Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal decimales As Integer, ByVal codEmpresa As Long, Optional ByVal opcion As Integer = 0, Optional ByVal codSucursal As Long = 0) As DataSet
        Return SentTablas.Consulta.Datos("SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.CODIGOORIGINAL), '') AS CODIGOORIGINAL, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
                                         "P.CODFAMILIA, ISNULL(RTRIM(F.NUMFAMILIA), '') AS NUMFAMILIA, ISNULL(RTRIM(F.DESFAMILIA), '') AS DESFAMILIA, P.CODLINEA, ISNULL(RTRIM(L.NUMLINEA), '') AS NUMLINEA, ISNULL(RTRIM(L.DESLINEA), '') AS DESLINEA, " &
                                         "P.CODRUBRO, ISNULL(RTRIM(R.NUMRUBRO), '') AS NUMRUBRO, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, P.CODIVA, ISNULL(RTRIM(I.NUMIVA), '') AS NUMIVA, ISNULL(RTRIM(I.DESIVA), '') AS DESIVA, " &
                                         "P.CODMEDIDA, ISNULL(RTRIM(UM.NUMMEDIDA), '') AS NUMMEDIDA, ISNULL(RTRIM(UM.DESMEDIDA), '') AS DESMEDIDA, P.CODMONEDA, ISNULL(RTRIM(M.NUMMONEDA), '') AS NUMMONEDA, ISNULL(RTRIM(M.DESMONEDA), '') AS DESMONEDA, " &
                                         "P.CODESTADOPRODUCTO, ISNULL(RTRIM(EP.NUMESTADOPRODUCTO), '') AS NUMESTADOPRODUCTO, ISNULL(RTRIM(EP.DESESTADOPRODUCTO), '') AS DESESTADOPRODUCTO, " &
                                         "P.CODDESCUENTO, ISNULL(RTRIM(DP.NUMDESCUENTO), '') AS NUMDESCUENTO, ISNULL(DP.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, " &
                                         "P.CODPROVEEDOR, ISNULL(RTRIM(PV.NUMPROVEEDOR), '') AS NUMPROVEEDOR, ISNULL(RTRIM(PV.NOMBRE), '') AS NOMBREPROVEEDOR, " &
                                         "P.CODPROCEDENCIA, ISNULL(RTRIM(PC.NUMPROCEDENCIA), '') AS NUMPROCEDENCIA, ISNULL(RTRIM(PC.DESPROCEDENCIA), '') AS DESPROCEDENCIA, " &
                                         "ISNULL(RTRIM(P.NUMCOLOR), '') AS NUMCOLOR, ISNULL(RTRIM(C.DESCOLOR), '') AS DESCOLOR, ISNULL(RTRIM(P.NUMTALLE), '') AS NUMTALLE, ISNULL(RTRIM(T.DESTALLE), '') AS DESTALLE, " &
                                         "P.CUENTAMERCADERIA, ISNULL(RTRIM(C1.NUMPLANCUENTA), '') AS CTAMER, ISNULL(RTRIM(C1.DESPLANCUENTA), '') AS DESCTAMER, " &
                                         "P.CUENTACOSTO, ISNULL(RTRIM(C2.NUMPLANCUENTA), '') AS CTACOS, ISNULL(RTRIM(C2.DESPLANCUENTA), '') AS DESCTACOS, " &
                                         "P.CUENTAVENTA, ISNULL(RTRIM(C3.NUMPLANCUENTA), '') AS CTAVTA, ISNULL(RTRIM(C3.DESPLANCUENTA), '') AS DESCTAVTA, " &
                                         "ROUND(ISNULL(P.COSTOANTERIOR, 0), @DECIMALES) AS COSTOANTERIOR, ROUND(ISNULL(P.ULTIMOCOSTO, 0), @DECIMALES) AS ULTIMOCOSTO, ROUND(ISNULL(P.COSTOPP, 0), @DECIMALES) AS COSTOPROMEDIO, " &
                                         "ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO, 0) AS STOCKMAXIMO, ISNULL(P.PORCENCOMI, 0) AS PORCENCOMI, CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO, " &
                                         "ISNULL(P.PRODUCTOACTIVO, 1) AS PRODUCTOACTIVO, ISNULL(P.ORDPRE, 0) AS ORDENPRECIO, ISNULL(P.MODIFICAPRECIONC, 0) AS MODIFICAPRECIONC, P.IMAGEN, " &
                                         "ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = @SUCURSAL), 0) AS EXISTENCIA " &
                                         "FROM PRODUCTOS P LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
                                         "LEFT JOIN IVA I ON I.CODIVA = P.CODIVA LEFT JOIN UNIDADMEDIDA UM ON UM.CODMEDIDA = P.CODMEDIDA LEFT JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " &
                                         "LEFT JOIN ESTADOPRODUCTO EP ON EP.CODESTADOPRODUCTO = P.CODESTADOPRODUCTO LEFT JOIN DESCUENTOPRODUCTO DP ON DP.CODDESCUENTO = P.CODDESCUENTO " &
                                         "LEFT JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR LEFT JOIN PROCEDENCIA PC ON PC.CODPROCEDENCIA = P.CODPROCEDENCIA " &
                                         "LEFT JOIN COLOR C ON C.NUMCOLOR = P.NUMCOLOR AND C.CODEMPRESA = P.CODEMPRESA LEFT JOIN TALLE T ON T.NUMTALLE = P.NUMTALLE AND T.CODEMPRESA = P.CODEMPRESA " &
                                         "LEFT JOIN PLANCUENTAS C1 ON C1.CODPLANCUENTA = P.CUENTAMERCADERIA LEFT JOIN PLANCUENTAS C2 ON C2.CODPLANCUENTA = P.CUENTACOSTO LEFT JOIN PLANCUENTAS C3 ON C3.CODPLANCUENTA = P.CUENTAVENTA " &
                                         "WHERE P.CODPRODUCTO = @CODIGO AND P.CODEMPRESA = @EMPRESA",
                                         "@DECIMALES", decimales, "@SUCURSAL", codSucursal, "@CODIGO", codigo, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' A product that the variant generation makes: the base product's data with the colour and size
    ''' of the variant and its own barcode. The image is a file's path (none when empty).
    ''' </summary>
    Public Overloads Function Insertar(ByVal codRubro As Object, ByVal codFamilia As Object, ByVal codLinea As Object, ByVal numColor As String, ByVal colCodEmpresa As Object,
                                       ByVal numTalle As String, ByVal talCodEmpresa As Object, ByVal codIva As Object, ByVal codMedida As Object, ByVal codMoneda As Object,
                                       ByVal codEstadoProducto As Object, ByVal cuentaMercaderia As Object, ByVal cuentaVenta As Object, ByVal cuentaCosto As Object, ByVal codDescuento As Object,
                                       ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal desProducto As String, ByVal codigoBarra As String, ByVal costoAnterior As String,
                                       ByVal stockMinimo As String, ByVal stockMaximo As String, ByVal fechaIngreso As String, ByVal codigoOriginal As String, ByVal productoActivo As Object,
                                       ByVal ultimoCosto As String, ByVal porcenComi As String, ByVal imagen As String, ByVal codProveedor As Object, ByVal ordenListaPrecio As Object,
                                       ByVal codProcedencia As Object, ByVal pesable As Integer, ByVal observacion As String) As Boolean
        Dim valores As New Dictionary(Of String, Object) From {
            {"CODRUBRO", Sentencia.Nulo(codRubro)}, {"CODFAMILIA", Sentencia.Nulo(codFamilia)}, {"CODLINEA", Sentencia.Nulo(codLinea)}, {"NUMCOLOR", Sentencia.Texto(numColor)},
            {"COL_CODEMPRESA", If(Sentencia.Texto(numColor) Is DBNull.Value, DBNull.Value, Sentencia.Nulo(colCodEmpresa))}, {"NUMTALLE", Sentencia.Texto(numTalle)},
            {"TAL_CODEMPRESA", If(Sentencia.Texto(numTalle) Is DBNull.Value, DBNull.Value, Sentencia.Nulo(talCodEmpresa))}, {"CODIVA", Sentencia.Nulo(codIva)}, {"CODMEDIDA", Sentencia.Nulo(codMedida)},
            {"CODMONEDA", Sentencia.Nulo(codMoneda)}, {"CODESTADOPRODUCTO", Sentencia.Nulo(codEstadoProducto)}, {"CUENTAMERCADERIA", Sentencia.Nulo(cuentaMercaderia)},
            {"CUENTAVENTA", Sentencia.Nulo(cuentaVenta)}, {"CUENTACOSTO", Sentencia.Nulo(cuentaCosto)}, {"CODDESCUENTO", Sentencia.Nulo(codDescuento)},
            {"DESPRODUCTO", desProducto & ""}, {"CODIGOBARRA", codigoBarra & ""}, {"COSTOANTERIOR", Val(costoAnterior)}, {"STOCKMINIMO", Val(stockMinimo)},
            {"STOCKMAXIMO", Val(stockMaximo)}, {"FECHAINGRESO", Sentencia.Texto(fechaIngreso)}, {"CODIGOORIGINAL", codigoOriginal & ""}, {"PRODUCTOACTIVO", If(Val(productoActivo & "") = 0, 0, 1)},
            {"ULTIMOCOSTO", Val(ultimoCosto)}, {"COSTOPP", Val(ultimoCosto)}, {"PORCENCOMI", Val(porcenComi)}, {"CODPROVEEDOR", Sentencia.Nulo(codProveedor)},
            {"ORDPRE", Val(ordenListaPrecio & "")}, {"CODPROCEDENCIA", Sentencia.Nulo(codProcedencia)}, {"PESABLE", pesable}, {"OBSERVACION", Sentencia.Texto(observacion)},
            {"IMAGEN", Archivo(imagen)}}
        Try
            Alta(valores, codUsuario, codEmpresa)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A product of the workbook import, with the codes that the import resolved (0 or "" for none).
    ''' A service ("1") updates no stock. The sheet's quantity goes to the branch's stock row, which
    ''' the import writes itself. A failure adds its message to txt_error instead of showing it.
    ''' </summary>
    Public Function Insertar_REGISTRANDO(ByVal codigoBarra As String, ByVal codigoOriginal As String, ByVal codProveedor As Object, ByVal codFamilia As Object, ByVal codLinea As Object,
                                         ByVal codRubro As Object, ByVal numColor As String, ByVal colCodEmpresa As Object, ByVal numTalle As String, ByVal talCodEmpresa As Object,
                                         ByVal codIva As Object, ByVal codMedidaEquivalencia As Object, ByVal codEstadoProducto As Object, ByVal codMoneda As Object, ByVal codDescuento As Object,
                                         ByVal cuentaMercaderia As Object, ByVal cuentaVenta As Object, ByVal cuentaCosto As Object, ByVal desProducto As String, ByVal fechaIngreso As String,
                                         ByVal servicio As String, ByVal ultimoCosto As String, ByVal costoAnterior As Object, ByVal porcenComi As Object, ByVal codMedidaPresentacion As Object,
                                         ByVal paisOrigen As String, ByVal observacion As String, ByVal stockMinimo As String, ByVal stockMaximo As String, ByVal pesable As String,
                                         ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codCategoria As Object, ByVal codSubCategoria As Object, ByVal codMarca As Object,
                                         ByVal codMedida As Object, ByVal codAtributo1 As Object, ByVal codAtributo2 As Object, ByVal codSegmento As Object, ByVal ordenListaPrecio As String,
                                         ByVal nroHabSenacsa As String, ByVal lineaPresentacion As String, ByVal cortesPresentacion As String, ByVal imagen As String, ByVal cantidad As String) As Boolean
        Dim valores As New Dictionary(Of String, Object) From {
            {"CODIGOBARRA", codigoBarra & ""}, {"CODIGOORIGINAL", codigoOriginal & ""}, {"CODPROVEEDOR", Sentencia.Nulo(codProveedor)}, {"CODFAMILIA", Sentencia.Nulo(codFamilia)},
            {"CODLINEA", Sentencia.Nulo(codLinea)}, {"CODRUBRO", Sentencia.Nulo(codRubro)}, {"NUMCOLOR", Sentencia.Texto(numColor)},
            {"COL_CODEMPRESA", If(Sentencia.Texto(numColor) Is DBNull.Value, DBNull.Value, Sentencia.Nulo(colCodEmpresa))}, {"NUMTALLE", Sentencia.Texto(numTalle)},
            {"TAL_CODEMPRESA", If(Sentencia.Texto(numTalle) Is DBNull.Value, DBNull.Value, Sentencia.Nulo(talCodEmpresa))}, {"CODIVA", Sentencia.Nulo(codIva)},
            {"CODMEDIDAEQUIVALENCIA", Sentencia.Nulo(codMedidaEquivalencia)}, {"CODESTADOPRODUCTO", Sentencia.Nulo(codEstadoProducto)}, {"CODMONEDA", Sentencia.Nulo(codMoneda)},
            {"CODDESCUENTO", Sentencia.Nulo(codDescuento)}, {"CUENTAMERCADERIA", Sentencia.Nulo(cuentaMercaderia)}, {"CUENTAVENTA", Sentencia.Nulo(cuentaVenta)},
            {"CUENTACOSTO", Sentencia.Nulo(cuentaCosto)}, {"DESPRODUCTO", desProducto & ""}, {"FECHAINGRESO", Sentencia.Texto(fechaIngreso)},
            {"ACTUALIZARSTOCK", If((servicio & "").Trim = "1", 0, 1)}, {"ULTIMOCOSTO", Val(ultimoCosto)}, {"COSTOPP", Val(ultimoCosto)}, {"COSTOANTERIOR", Val(costoAnterior & "")},
            {"PORCENCOMI", Val(porcenComi & "")}, {"CODMEDIDAPRESENTACION", Sentencia.Nulo(codMedidaPresentacion)}, {"PAISORIGEN", Sentencia.Texto(paisOrigen)},
            {"OBSERVACION", Sentencia.Texto(observacion)}, {"STOCKMINIMO", Val(stockMinimo)}, {"STOCKMAXIMO", Val(stockMaximo)}, {"PESABLE", CInt(Val(pesable))},
            {"PRODUCTOACTIVO", 1}, {"CODCATEGORIA", Sentencia.Nulo(codCategoria)}, {"CODSUBCATEGORIA", Sentencia.Nulo(codSubCategoria)}, {"CODMARCA", Sentencia.Nulo(codMarca)},
            {"CODMEDIDA", Sentencia.Nulo(codMedida)}, {"CODATRIBUTO1PRO", Sentencia.Nulo(codAtributo1)}, {"CODATRIBUTO2PRO", Sentencia.Nulo(codAtributo2)},
            {"CODSEGMENTO", Sentencia.Nulo(codSegmento)}, {"ORDPRE", Val(ordenListaPrecio)}, {"NROHABSENACSA", Sentencia.Texto(nroHabSenacsa)},
            {"LINEAPRESENTACION", Sentencia.Texto(lineaPresentacion)}, {"CORTESPRESENTACION", Sentencia.Texto(cortesPresentacion)}, {"IMAGEN", Archivo(imagen)}}
        Try
            Alta(valores, codUsuario, codEmpresa)
            Return True
        Catch ex As Exception
            txt_error &= "Codigo de barra " & codigoBarra & ": " & ex.Message & Environment.NewLine
            Return False
        End Try
    End Function

    Public Function ModificaCODIGOORIGINAL(ByVal codigo As Long, ByVal codigoOriginal As String, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Producto", CStr(codigo), "Codigo Original = " & codigoOriginal, SentTablas.Consulta.MODIFICAR, 0, codEmpresa,
                                          "UPDATE PRODUCTOS SET CODIGOORIGINAL = @ORIGINAL, FECGRA = GETDATE() WHERE CODPRODUCTO = @CODIGO AND CODEMPRESA = @EMPRESA",
                                          "@ORIGINAL", codigoOriginal & "", "@CODIGO", codigo, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The products' minimum stock becomes what was sold of each in the period before the date
    ''' (the interval in days when unidad is 0, in months when 1), for the product given or, with
    ''' none, for every product of the company: 0 when done, 1 on a failure.
    ''' </summary>
    Public Function ModificarStockMinimo(ByVal codProducto As Object, ByVal unidad As Object, ByVal intervalo As String, ByVal fecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Long
        Return If(Sentencia.Grabar(Sub(t)
                                       t.Ejecutar("UPDATE PRODUCTOS SET STOCKMINIMO = ISNULL((" & Vendido("PRODUCTOS.CODPRODUCTO") & "), 0), FECGRA = GETDATE() " &
                                                  "WHERE CODEMPRESA = @EMPRESA AND (@PRODUCTO = 0 OR CODPRODUCTO = @PRODUCTO)", Periodo(codProducto, unidad, intervalo, fecha, codEmpresa))
                                       t.Auditar("Stock Minimo", CStr(Val(codProducto & "")), "Ventas de " & intervalo & If(Val(unidad & "") = 0, " dias", " meses") & " hasta " & fecha,
                                                 SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa)
                                   End Sub), 0, 1)
    End Function

    ''' <summary>
    ''' What ModificarStockMinimo would set: each product with its minimum stock now and the new one.
    ''' </summary>
    Public Function VerificacionPreviaStockMinimo(ByVal codEmpresa As Long, ByVal codProducto As Object, ByVal unidad As Object, ByVal intervalo As String, ByVal fecha As String) As DataTable
        Return Sentencia.Tabla("RESULTADO", "SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, " &
                               "ISNULL((" & Vendido("P.CODPRODUCTO") & "), 0) AS NUEVOSTOCKMINIMO FROM PRODUCTOS P " &
                               "WHERE P.CODEMPRESA = @EMPRESA AND (@PRODUCTO = 0 OR P.CODPRODUCTO = @PRODUCTO) ORDER BY P.CODIGOBARRA", Periodo(codProducto, unidad, intervalo, fecha, codEmpresa))
    End Function

    ''' <summary>
    ''' The stock of the product in each branch of the company (DESSUCURSAL, CANTIDAD).
    ''' </summary>
    Public Function existenciasVencimientos(ByVal codProducto As Object, ByVal codEmpresa As Long) As DataSet
        Return SentTablas.Consulta.Datos("SELECT S.CODSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(PS.CANTIDAD, 0) AS CANTIDAD FROM PRODUCTOSUCURSAL PS " &
                                         "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL WHERE PS.CODPRODUCTO = @PRODUCTO AND S.CODEMPRESA = @EMPRESA ORDER BY S.NUMSUCURSAL",
                                         "@PRODUCTO", Val(codProducto & ""), "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The purchase suggestion of the branch: for the products of the supplier given by its number
    ''' (every product when none is), with the screen's condition on them, the stock, what was sold
    ''' from the date to today, what was sold in as many days before it, and the quantity to buy (the
    ''' sales of the period less the stock, 0 when the stock covers them). condicionStock filters the
    ''' rows on STOCK.
    ''' </summary>
    Public Function dTProductoCompraSugerido(ByVal numProveedor As String, ByVal fecha As String, ByVal codSucursal As Long, ByVal condicion As String, ByVal agrupacion As String,
                                             ByVal condicionStock As String) As DataTable
        Dim desde As Date = If(fecha Is Nothing OrElse fecha.Trim = "", Today.AddMonths(-1), Date.ParseExact(fecha.Trim, "dd/MM/yyyy", CultureInfo.InvariantCulture))
        Dim anterior As Date = desde.AddDays(-(Today - desde).Days - 1)
        Dim ventas As String = "ISNULL((SELECT SUM(VD.CANTIDADVENTA) FROM VENTASDETALLE VD INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA WHERE VD.CODPRODUCTO = P.CODPRODUCTO " &
                               "AND V.CODSUCURSAL = @SUCURSAL AND V.ESTADO <> 5 AND V.FECHAVENTA >= {0} AND V.FECHAVENTA < {1}), 0)"
        Return Sentencia.Tabla("detProdSugeridoCompras", "SELECT * FROM (SELECT CAST(P.CODPRODUCTO AS VARCHAR(20)) AS CodProdcuto, RTRIM(P.CODIGOBARRA) AS CodigoBarra, " &
                               "RTRIM(P.DESPRODUCTO) AS DesProducto, ISNULL(PS.CANTIDAD, 0) AS Stock, " & String.Format(ventas, "@DESDE", "@MANANA") & " AS CantVentaActual, " &
                               String.Format(ventas, "@ANTERIOR", "@DESDE") & " AS CantVentaAnterior, " &
                               "CASE WHEN " & String.Format(ventas, "@DESDE", "@MANANA") & " > ISNULL(PS.CANTIDAD, 0) THEN " & String.Format(ventas, "@DESDE", "@MANANA") & " - ISNULL(PS.CANTIDAD, 0) ELSE 0 END AS CantidadSugerido, " &
                               "CAST(0 AS BIT) AS MarcarProducto FROM PRODUCTOS P LEFT JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = @SUCURSAL " &
                               "WHERE ISNULL(P.ACTUALIZARSTOCK, 1) = 1 AND (@PROVEEDOR = '' OR P.CODPROVEEDOR IN (SELECT PV.CODPROVEEDOR FROM PROVEEDOR PV WHERE PV.NUMPROVEEDOR = @PROVEEDOR)) " & condicion & ") X " &
                               condicionStock & " ORDER BY CodigoBarra",
                               "@SUCURSAL", codSucursal, "@DESDE", desde, "@MANANA", Today.AddDays(1), "@ANTERIOR", anterior, "@PROVEEDOR", (numProveedor & "").Trim)
    End Function

    ''' <summary>
    ''' The products with the columns asked for; the accounts of goods, cost and sale can be named
    ''' through PL, PL1 and PL2 (PLANCUENTAS).
    ''' </summary>
    Public Function DsRecorrerTabla(ByVal campos As String) As DataTable
        Return Sentencia.Tabla("PRODUCTOS", "SELECT " & campos & " FROM PRODUCTOS P LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = P.CUENTAMERCADERIA " &
                               "LEFT JOIN PLANCUENTAS PL1 ON PL1.CODPLANCUENTA = P.CUENTACOSTO LEFT JOIN PLANCUENTAS PL2 ON PL2.CODPLANCUENTA = P.CUENTAVENTA ORDER BY P.CODPRODUCTO")
    End Function

    ''' <summary>
    ''' The active products that match the screen's condition, to choose which to purge (DEPURAR 0).
    ''' </summary>
    Public Function DsRecorrerDepurar(ByVal condicion As String, ByVal orden As String, ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("DESCRIPCION", "SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO, 0 AS DEPURAR FROM PRODUCTOS " &
                               "WHERE ISNULL(PRODUCTOACTIVO, 1) = 1 AND " & condicion & " " & orden)
    End Function

    ''' <summary>
    ''' Purging takes the products (codes separated by commas) out of use: they are no longer
    ''' active, so the lists of active products leave them out; their movements stay.
    ''' </summary>
    Public Function Depurar(ByVal codigos As String) As Boolean
        Dim valores As New List(Of Object)
        Dim marcas As New List(Of String)
        For Each codigo As String In codigos.Split(","c)
            marcas.Add("@P" & marcas.Count)
            valores.AddRange({marcas.Last, Val(codigo)})
        Next
        Return SentTablas.Consulta.Grabar("Producto", codigos, "Depuracion de productos", SentTablas.Consulta.MODIFICAR, 0, 0,
                                          "UPDATE PRODUCTOS SET PRODUCTOACTIVO = 0, FECGRA = GETDATE() WHERE CODPRODUCTO IN (" & String.Join(", ", marcas) & ")", valores.ToArray())
    End Function

    ''' <summary>
    ''' Adds the missing stock rows of the company's products in the branch (every branch when 0),
    ''' empty and inventoried on the date given: how many were added, or 10 on a failure.
    ''' </summary>
    Public Function GeneracionCodigo(ByVal fecha As String, ByVal codSucursal As Object, ByVal codEmpresa As Long) As Long
        Return Sentencia.Grabar(Function(t)
                                    Dim agregados As Integer = t.Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " &
                                        "SELECT P.CODPRODUCTO, S.CODSUCURSAL, 0, 0, @FECHA, GETDATE() FROM PRODUCTOS P INNER JOIN SUCURSAL S ON S.CODEMPRESA = P.CODEMPRESA " &
                                        "WHERE P.CODEMPRESA = @EMPRESA AND (@SUCURSAL = 0 OR S.CODSUCURSAL = @SUCURSAL) " &
                                        "AND NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = S.CODSUCURSAL)",
                                        "@FECHA", fecha & "", "@EMPRESA", codEmpresa, "@SUCURSAL", Val(codSucursal & ""))
                                    Return agregados
                                End Function, 10)
    End Function

    ''' <summary>
    ''' What the import orders still to arrive bring of the product: one row with the latest date
    ''' expected (FECHAESTIMADA, "" with none) and the quantity (CANTIDAD).
    ''' </summary>
    Public Function recorrerPedido(ByVal codProducto As Long) As SqlDataReader
        Return Sentencia.Lector("SELECT ISNULL(CONVERT(VARCHAR(10), MAX(P.PLAZOENTREGA), 103), '') AS FECHAESTIMADA, ISNULL(SUM(PD.CANTIDAD), 0) AS CANTIDAD " &
                                "FROM PEDIDOIMPORTACION P INNER JOIN PEDIDOIMPORTACIONDETALLE PD ON PD.CODPEDIDOIMPORTACION = P.CODPEDIDOIMPORTACION " &
                                "WHERE PD.CODPRODUCTO = @PRODUCTO AND P.PLAZOENTREGA > GETDATE()", "@PRODUCTO", codProducto)
    End Function

    ''' <summary>
    ''' The scale's file (BALANZA.txt in the folder): a PLU line per product with its sale price for
    ''' the client type (every type when none), its code, description and whether it is weighed. The
    ''' screen's condition can name the product (P), its price (PR) and the price's branch (S). False
    ''' when there is nothing to export or the file cannot be written.
    ''' </summary>
    Public Function Exportartxt(ByVal carpeta As String, ByVal codEmpresa As Long, ByVal condiciones As String, ByVal codTipoCliente As Object) As Boolean
        Dim dt As DataTable = Precios(codEmpresa, condiciones, codTipoCliente)
        If dt.Rows.Count = 0 Then Return False
        Dim texto As New Text.StringBuilder
        For Each fila As DataRow In dt.Rows
            texto.AppendLine(String.Join(",", "PLU", fila("CODIGOBARRA"), fila("DESPRODUCTO").ToString.PadRight(26).Substring(0, 26),
                                         If(CInt(fila("PESABLE")) = 1, "PE", "NP"), CDec(fila("PRECIOVENTA")).ToString("0", CultureInfo.InvariantCulture)))
        Next
        Return Escribir(carpeta, "BALANZA.txt", texto.ToString)
    End Function

    ''' <summary>
    ''' The same products and prices as a page for the shop's TV (productos.html in the folder).
    ''' </summary>
    Public Function ExportarHtml(ByVal carpeta As String, ByVal codEmpresa As Long, ByVal condiciones As String, ByVal codTipoCliente As Object) As Boolean
        Dim dt As DataTable = Precios(codEmpresa, condiciones, codTipoCliente)
        If dt.Rows.Count = 0 Then Return False
        Dim texto As New Text.StringBuilder("<html><head><meta charset=""utf-8""><title>Precios</title></head><body><table>")
        For Each fila As DataRow In dt.Rows
            texto.Append("<tr><td>" & Net.WebUtility.HtmlEncode(fila("DESPRODUCTO").ToString) & "</td><td>" &
                         CDec(fila("PRECIOVENTA")).ToString("#,##0", CultureInfo.CurrentCulture) & "</td></tr>")
        Next
        texto.Append("</table></body></html>")
        Return Escribir(carpeta, "productos.html", texto.ToString)
    End Function

    Private Function Precios(ByVal codEmpresa As Long, ByVal condiciones As String, ByVal codTipoCliente As Object) As DataTable
        Return Sentencia.Tabla("PRECIOS", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(P.PESABLE, 0) AS PESABLE, MAX(PR.PRECIOVENTA) AS PRECIOVENTA " &
                               "FROM PRODUCTOS P INNER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = PR.CODSUCURSAL " &
                               "WHERE P.CODEMPRESA = @EMPRESA AND (@TIPOCLIENTE = 0 OR PR.CODTIPOCLIENTE = @TIPOCLIENTE) " & condiciones &
                               " GROUP BY P.CODIGOBARRA, P.DESPRODUCTO, P.PESABLE ORDER BY P.DESPRODUCTO", "@EMPRESA", codEmpresa, "@TIPOCLIENTE", Val(codTipoCliente & ""))
    End Function

    Private Function Escribir(ByVal carpeta As String, ByVal nombre As String, ByVal texto As String) As Boolean
        Try
            IO.File.WriteAllText(IO.Path.Combine(carpeta, nombre), texto)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts the product with the columns given and its audit row; the new code is one more than
    ''' the highest.
    ''' </summary>
    Private Sub Alta(ByVal valores As Dictionary(Of String, Object), ByVal codUsuario As Long, ByVal codEmpresa As Long)
        Dim parametros As New List(Of Object) From {"@EMPRESA", codEmpresa, "@USUARIO", codUsuario}
        For Each valor In valores
            parametros.AddRange({"@" & valor.Key, valor.Value})
        Next
        Using t As New Sentencia
            t.Ejecutar("DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1 FROM PRODUCTOS) " &
                       "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODUSUARIO, FECGRA, " & String.Join(", ", valores.Keys) & ") " &
                       "VALUES (@CODIGO, @EMPRESA, @USUARIO, GETDATE(), @" & String.Join(", @", valores.Keys) & ")", parametros.ToArray())
            t.Auditar("Producto", "Codigo de Barra = " & valores("CODIGOBARRA") & " Codigo Original = " & valores("CODIGOORIGINAL"), "Descripcion = " & valores("DESPRODUCTO"),
                      SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa)
            t.Confirmar()
        End Using
    End Sub

    ''' <summary>
    ''' What the product named by the column sold in the company's valid sales of the period.
    ''' </summary>
    Private Function Vendido(ByVal producto As String) As String
        Return "SELECT SUM(VD.CANTIDADVENTA) FROM VENTASDETALLE VD INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA WHERE VD.CODPRODUCTO = " & producto &
               " AND V.CODEMPRESA = @EMPRESA AND V.ESTADO <> 5 AND V.FECHAVENTA >= @DESDE AND V.FECHAVENTA < @HASTA"
    End Function

    Private Function Periodo(ByVal codProducto As Object, ByVal unidad As Object, ByVal intervalo As String, ByVal fecha As String, ByVal codEmpresa As Long) As Object()
        Dim hasta As Date = Date.ParseExact(fecha.Trim, "dd/MM/yyyy", CultureInfo.InvariantCulture).AddDays(1)
        Dim n As Integer = CInt(Val(intervalo))
        Dim desde As Date = If(Val(unidad & "") = 0, hasta.AddDays(-n), hasta.AddMonths(-n))
        Return New Object() {"@EMPRESA", codEmpresa, "@PRODUCTO", Val(codProducto & ""), "@DESDE", desde, "@HASTA", hasta}
    End Function

    Private Function Archivo(ByVal ruta As String) As Object
        If ruta Is Nothing OrElse ruta.Trim = "" Then Return SqlTypes.SqlBinary.Null
        Return IO.File.ReadAllBytes(ruta)
    End Function
End Class
End Namespace
