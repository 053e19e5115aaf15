Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reports of the P and T screens: table listings, printed sheets and the sales and
''' card reports, for the company of the session, on the helpers of the other parts (LlenarInforme,
''' ListadoTabla, Lista, ConMoneda, EnMoneda).
''' </summary>
Partial Public Class Informes

    ''' <summary>The origins of the products (PROCEDENCIA), by number (tipo 1) or description.</summary>
    Public Function infProcedencia(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("PROCEDENCIA", "PROCEDENCIA", Orden(tipo, "PROCEDENCIA"), titulo)
    End Function

    ''' <summary>The article types (TIPOARTICULO), by number (tipo 1) or description.</summary>
    Public Function infTipoArticulo(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("TIPOARTICULO", "TIPOARTICULO", Orden(tipo, "TIPOARTICULO"), titulo)
    End Function

    ''' <summary>The customer types (TIPOCLIENTE), by number (tipo 1) or description.</summary>
    Public Function infTipoCliente(ByVal tipo As Integer) As DataSet
        Return ListadoTabla("TIPOCLIENTE", "TIPOCLIENTE", Orden(tipo, "TIPOCLIENTE"), "Listado de Tipos de Cliente")
    End Function

    ''' <summary>The card terminals (POS) of the company with their network (1 Dinelco, 2 Infonet, 3 the other) and branch.</summary>
    Public Function infPOS() As DataSet
        Return Lista("POS", "SELECT RTRIM(P.NUMPOS) AS NUMPOS, RTRIM(P.DESPOS) AS DESPOS, ISNULL(P.CODRED, 0) AS CODRED, " &
                     "CASE ISNULL(P.CODRED, 0) WHEN 1 THEN 'DINELCO' WHEN 2 THEN 'INFONET' ELSE 'OTRA' END AS RED, RTRIM(ISNULL(S.DESSUCURSAL, '')) AS DESSUCURSAL, " &
                     "@EMPRESADES AS EMPRESA FROM POS P LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL WHERE P.CODEMPRESA = @EMPRESA ORDER BY P.NUMPOS")
    End Function

    ''' <summary>The card processors (PROCESADORATARJETA) of the company with their commission.</summary>
    Public Function infProcesadoraTarjeta() As DataSet
        Return Lista("ProcesadoraTarjeta", "SELECT RTRIM(NUMPROCESADORA) AS NUMPROCESADORA, RTRIM(DESPROCESADORA) AS DESPROCESADORA, ISNULL(COMISION, 0) AS COMISION, " &
                     "RTRIM(ISNULL(OBSERVACION, '')) AS OBSERVACION, @EMPRESADES AS EMPRESA FROM PROCESADORATARJETA WHERE CODEMPRESA = @EMPRESA ORDER BY NUMPROCESADORA")
    End Function

    ''' <summary>A telemarketing sheet as its screen shows it: its header (CABECERA) and its patients (DETALLE).</summary>
    Public Function ImpPacienteTelemarketing(ByVal codigo As Long, ByVal decimales As Integer) As DataSet
        Dim datos As New SentPacienteTelemarketing.PacienteTelemarketing
        Return Hoja(datos.DsRecorrerDescripcion(codigo, empCodigo), datos.DsRecorrerDetalle(codigo))
    End Function

    ''' <summary>A screening sheet (TAMIZAJE) as its screen shows it: its header (CABECERA) and its lines (DETALLE).</summary>
    Public Function ImpTamizaje(ByVal codigo As Long, ByVal decimales As Integer) As DataSet
        Dim datos As New SentTamizaje.Tamizaje
        Return Hoja(datos.DsRecorrerDescripcion(codigo, empCodigo), datos.DsRecorrerDetalle(codigo))
    End Function

    ''' <summary>
    ''' Producción de Harinas/Aceites as its screen holds it: the header's texts (branch, number, date,
    ''' currency, product, the three totals and the user's level), the lines it produced (DETALLE) and
    ''' the costs it comes from (ORIGENCOSTO).
    ''' </summary>
    Public Function infProduccionMataderoSUB(ByVal sucursal As String, ByVal numero As String, ByVal fecha As String, ByVal moneda As String, ByVal producto As String,
                                             ByVal total1 As Decimal, ByVal total2 As Decimal, ByVal total3 As Decimal, ByVal origenCosto As DataTable,
                                             ByVal detalle As DataTable, ByVal nivel As Integer) As DataSet
        Dim cabecera As New DataTable
        For Each columna As String In {"SUCURSAL", "NUMERO", "FECHA", "MONEDA", "PRODUCTO"}
            cabecera.Columns.Add(columna, GetType(String))
        Next
        For Each columna As String In {"TOTAL1", "TOTAL2", "TOTAL3"}
            cabecera.Columns.Add(columna, GetType(Decimal))
        Next
        cabecera.Columns.Add("NIVEL", GetType(Integer))
        cabecera.Rows.Add(sucursal, numero, fecha, moneda, producto, total1, total2, total3, nivel)
        Dim ds As DataSet = Hoja(cabecera, detalle)
        Dim origen As DataTable = origenCosto.Copy
        origen.TableName = "ORIGENCOSTO"
        ds.Tables.Add(origen)
        Return ds
    End Function

    ''' <summary>A printed sheet: copies of its header (CABECERA, with the company's name) and lines (DETALLE).</summary>
    Private Function Hoja(ByVal cabecera As DataTable, ByVal detalle As DataTable) As DataSet
        Dim ds As New DataSet
        Dim cab As DataTable = cabecera.Copy
        cab.TableName = "CABECERA"
        If Not cab.Columns.Contains("EMPRESA") Then cab.Columns.Add("EMPRESA", GetType(String), "'" & (empDescripcion & "").Replace("'", "''") & "'")
        Dim det As DataTable = detalle.Copy
        det.TableName = "DETALLE"
        ds.Tables.Add(cab)
        ds.Tables.Add(det)
        Return ds
    End Function

    ''' <summary>
    ''' Total de Ventas por Comprobantes: the sales of the ranges (condiciones on S and V) summed by
    ''' branch and voucher type, at their sale amounts in the report currency; sinRegistros is 1 when
    ''' there are none.
    ''' </summary>
    Public Function InfTotalVentasComprobante(ByVal moneda As Long, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal sucursalDesde As String,
                                              ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String,
                                              ByVal fechaHasta As String, ByVal condiciones As String, ByRef sinRegistros As Byte) As DataSet
        Return TotalVentasComprobante("D.CANTIDADVENTA * D.PRECIOVENTABRUTO", moneda, desMoneda, cotizacion, decimales, desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, condiciones, sinRegistros)
    End Function

    ''' <summary>Total de Ventas por Comprobantes at the cost of the lines (the product's average cost).</summary>
    Public Function InfTotalVentasComprobante_Costo(ByVal moneda As Long, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal sucursalDesde As String,
                                                    ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String,
                                                    ByVal fechaHasta As String, ByVal condiciones As String, ByRef sinRegistros As Byte) As DataSet
        Return TotalVentasComprobante("D.CANTIDADVENTA * ISNULL(P.COSTOPP, 0)", moneda, desMoneda, cotizacion, decimales, desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, condiciones, sinRegistros)
    End Function

    Private Function TotalVentasComprobante(ByVal importe As String, ByVal moneda As Long, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                            ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                            ByVal condiciones As String, ByRef sinRegistros As Byte) As DataSet
        Dim ds As DataSet = LlenarInforme("TotalVentasComprobantes", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
            "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, COUNT(DISTINCT V.CODVENTA) AS CANTIDAD, SUM(" & EnMoneda(importe, "V") & ") AS TOTAL " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones &
            "GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, TC.NUMTIPOCOMPRO, TC.DESCOMPROBANTE ORDER BY S.NUMSUCURSAL, TC.NUMTIPOCOMPRO",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                      "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
        sinRegistros = If(ds.Tables(0).Rows.Count = 0, CByte(1), CByte(0))
        Return ds
    End Function

    ''' <summary>
    ''' Total de Ventas Valorizado: the sales of the ranges (condiciones on S, L and V) summed by
    ''' laboratory and product, valued at sale price (tipo 1) or cost (0) in the report currency, with
    ''' the stock of the product in the branches sold from; sinRegistros is 1 when there are none.
    ''' </summary>
    Public Function InfTotalVentasValorizado(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                             ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                             ByVal grupoDesde As String, ByVal desGrupoDesde As String, ByVal grupoHasta As String, ByVal desGrupoHasta As String,
                                             ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String, ByRef sinRegistros As Byte, ByVal tipo As Object) As DataSet
        Return TotalVentasValorizado("LEFT JOIN LABORATORIO G ON G.CODLABORATORIO = P.CODLABORATORIO", "G.NUMLABORATORIO", "G.DESLABORATORIO", moneda, desMoneda, cotizacion, decimales,
                                     desSucursalDesde, desSucursalHasta, desGrupoDesde, desGrupoHasta, fechaDesde, fechaHasta, condiciones.Replace("L.NUMLABORATORIO", "G.NUMLABORATORIO"), sinRegistros, tipo)
    End Function

    ''' <summary>Total de Ventas Valorizado by the product's supplier (condiciones on PR) instead of its laboratory.</summary>
    Public Function InfTotalVentasValorizado_Proveedor(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                                       ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                                       ByVal grupoDesde As String, ByVal desGrupoDesde As String, ByVal grupoHasta As String, ByVal desGrupoHasta As String,
                                                       ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String, ByRef sinRegistros As Byte, ByVal tipo As Object) As DataSet
        Return TotalVentasValorizado("LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR", "PR.NUMPROVEEDOR", "PR.NOMBRE", moneda, desMoneda, cotizacion, decimales,
                                     desSucursalDesde, desSucursalHasta, desGrupoDesde, desGrupoHasta, fechaDesde, fechaHasta, condiciones, sinRegistros, tipo)
    End Function

    Private Function TotalVentasValorizado(ByVal grupo As String, ByVal numero As String, ByVal descripcion As String, ByVal moneda As Object, ByVal desMoneda As String,
                                           ByVal cotizacion As String, ByVal decimales As Integer, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                           ByVal desGrupoDesde As String, ByVal desGrupoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                           ByVal condiciones As String, ByRef sinRegistros As Byte, ByVal tipo As Object) As DataSet
        Dim precio As String = If(Val(tipo & "") = 1, "D.PRECIOVENTABRUTO", "ISNULL(P.COSTOPP, 0)")
        Dim ds As DataSet = LlenarInforme("TotalVentasValorizado", "SELECT RTRIM(ISNULL(" & numero & ", '')) AS NUMGRUPO, RTRIM(ISNULL(" & descripcion & ", '')) AS DESGRUPO, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, SUM(D.CANTIDADVENTA) AS CANTIDAD, SUM(" & EnMoneda("D.CANTIDADVENTA * " & precio, "V") & ") AS TOTAL, " &
            "(SELECT ISNULL(SUM(PS.CANTIDAD), 0) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO) AS STOCK " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " & grupo & " WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones &
            "GROUP BY " & numero & ", " & descripcion & ", P.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO ORDER BY NUMGRUPO, CODIGOBARRA",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                      "DESDEGRUPO", desGrupoDesde, "HASTAGRUPO", desGrupoHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
        sinRegistros = If(ds.Tables(0).Rows.Count = 0, CByte(1), CByte(0))
        Return ds
    End Function

    ''' <summary>Planilla de Acopio: the products of the collection's orders that the stock did not cover, with what each order asked and what was pending.</summary>
    Public Function ImpNoCubiertos(ByVal codAcopio As Object) As DataSet
        Return LlenarInforme("NoCubiertos", "SELECT RTRIM(A.NUMACOPIO) AS NUMACOPIO, CONVERT(VARCHAR(10), A.FECHAACOPIO, 103) AS FECHAACOPIO, RTRIM(PE.NUMPEDIDO) AS NUMPEDIDO, " &
            "RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS CLIENTE, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "N.CANTIDADSOLICITADA, N.CANTIDADSISTEMA, N.CANTIDADATENDIDA, N.CANTIDADPENDIENTE, RTRIM(ISNULL(N.OBSERVACION, '')) AS OBSERVACION " &
            "FROM ACOPIONOCUBIERTO N INNER JOIN ACOPIO A ON A.CODACOPIO = N.CODACOPIO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = N.CODPRODUCTO " &
            "LEFT JOIN PEDIDO PE ON PE.CODPEDIDO = N.CODPEDIDO LEFT JOIN CLIENTES C ON C.CODCLIENTE = PE.CODCLIENTE WHERE N.CODACOPIO = @ACOPIO ORDER BY NUMPEDIDO, CODIGOBARRA",
            "@ACOPIO", Val(codAcopio & ""))
    End Function

    ''' <summary>
    ''' The products of the sales that the authority rejected (their VENTASDE state), by customer and
    ''' product (condiciones on V, C and P); the ranges typed are the report's header.
    ''' </summary>
    Public Function infProductosDeVentasRechazadasPorClientes(ByVal condiciones As String, ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal productoDesde As String,
                                                              ByVal productoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Return Rechazados("VentasRechazadas", True, "VENTAS", "VENTASDETALLE", "CODVENTA", "D.CANTIDADVENTA", "D.PRECIOVENTABRUTO", condiciones,
                          clienteDesde, clienteHasta, productoDesde, productoHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>The sales that the authority rejected, one a document (condiciones on V, C and P).</summary>
    Public Function infListaComprobantesVentasRechazadas(ByVal condiciones As String, ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal productoDesde As String,
                                                         ByVal productoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Return Rechazados("VentasRechazadas", False, "VENTAS", "VENTASDETALLE", "CODVENTA", "D.CANTIDADVENTA", "D.PRECIOVENTABRUTO", condiciones,
                          clienteDesde, clienteHasta, productoDesde, productoHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>The products of the returns that the authority rejected (their DEVOLUCIONDE state), by customer and product.</summary>
    Public Function infDevolucionesRechazadasSumaProductosPorCliente(ByVal condiciones As String, ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal productoDesde As String,
                                                                     ByVal productoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Return Rechazados("DevolucionesRechazadas", True, "DEVOLUCION", "DEVOLUCIONDETALLE", "CODDEVOLUCION", "D.CANTIDADDEVUELTA", "D.PRECIOBRUTO", condiciones,
                          clienteDesde, clienteHasta, productoDesde, productoHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>The returns that the authority rejected, one a document.</summary>
    Public Function infListaComprobantesDevolucionesRechazadas(ByVal condiciones As String, ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal productoDesde As String,
                                                               ByVal productoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Return Rechazados("DevolucionesRechazadas", False, "DEVOLUCION", "DEVOLUCIONDETALLE", "CODDEVOLUCION", "D.CANTIDADDEVUELTA", "D.PRECIOBRUTO", condiciones,
                          clienteDesde, clienteHasta, productoDesde, productoHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The documents of tabla (alias V, its lines D, customer C, products P) whose answer table
    ''' (tabla & "DE") holds a rejection: summed by customer and product with productos, else one a
    ''' document with its number, date and total.
    ''' </summary>
    Private Function Rechazados(ByVal nombre As String, ByVal productos As Boolean, ByVal tabla As String, ByVal lineas As String, ByVal codigo As String,
                                ByVal cantidad As String, ByVal precio As String, ByVal condiciones As String, ByVal clienteDesde As String, ByVal clienteHasta As String,
                                ByVal productoDesde As String, ByVal productoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim numero As String = If(tabla = "VENTAS", "V.NUMVENTA", "V.NUMDEVOLUCION"), fecha As String = If(tabla = "VENTAS", "V.FECHAVENTA", "V.FECHADEVOLUCION")
        Dim cliente As String = "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS CLIENTE, "
        Dim desde As String = "FROM " & tabla & " V INNER JOIN " & tabla & "DE R ON R." & codigo & " = V." & codigo & " INNER JOIN " & lineas & " D ON D." & codigo & " = V." & codigo & " " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(R.ESTADOSET, '') LIKE 'Rechazado%' " & condiciones
        Return LlenarInforme(nombre, If(productos,
            "SELECT " & cliente & "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, SUM(" & cantidad & ") AS CANTIDAD, SUM(" & cantidad & " * " & precio & ") AS TOTAL " &
            desde & " GROUP BY C.NUMCLIENTE, C.APELLIDO, C.NOMBRE, P.CODIGOBARRA, P.DESPRODUCTO ORDER BY NUMCLIENTE, CODIGOBARRA",
            "SELECT " & cliente & "RTRIM(" & numero & ") AS NUMERO, CONVERT(VARCHAR(10), " & fecha & ", 103) AS FECHA, RTRIM(ISNULL(MAX(R.MENSAJESET), '')) AS MENSAJE, " &
            "SUM(" & cantidad & " * " & precio & ") AS TOTAL " & desde & " GROUP BY C.NUMCLIENTE, C.APELLIDO, C.NOMBRE, " & numero & ", " & fecha & " ORDER BY NUMCLIENTE, NUMERO"),
            "DESDECLIENTE", clienteDesde, "HASTACLIENTE", clienteHasta, "DESDEPRODUCTO", productoDesde, "HASTAPRODUCTO", productoHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>The product categories (CATEGORIAPRODUCTO), by number (tipo 1) or description.</summary>
    Public Function infCategoria(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("CATEGORIAPRODUCTO", "CATEGORIA", Orden(tipo, "CATEGORIA"), titulo)
    End Function

    ''' <summary>A replenishment order (its ESTADISTICO code) as Pedido de Reposición prints it: its number, date and supplier, and its lines.</summary>
    Public Function infPedidoReposicion(ByVal codigo As Object, ByVal numero As String, ByVal fecha As String, ByVal proveedor As String) As DataSet
        Dim cabecera As New DataTable
        For Each columna As String In {"NUMERO", "FECHA", "PROVEEDOR"}
            cabecera.Columns.Add(columna, GetType(String))
        Next
        cabecera.Rows.Add(numero, fecha, proveedor)
        Return Hoja(cabecera, New SentEstadistico.SentEstadistico().DsRecorrerDetalleEstadistico(CLng(Val(codigo & ""))))
    End Function

    ''' <summary>A finished products' entry (PRODUCCIONINGRESOPRODUCTO) as it was saved: its header and its lines.</summary>
    Public Function ImpIngresoProducto(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codigo As Object, ByVal decimales As Integer) As DataSet
        Dim ingreso As New SentIngresoPTerminado.IngresoPTerminado
        Dim lineas As New DataTable
        Using lector As SqlDataReader = ingreso.CargarDetalle(CLng(Val(codigo & "")))
            If lector IsNot Nothing Then lineas.Load(lector)
        End Using
        Return Hoja(ingreso.DsRecorrerDescripcion(CLng(Val(codigo & ""))), lineas)
    End Function

    ''' <summary>
    ''' A finished products' entry as its screen holds it, before or after it is saved: the header's
    ''' texts (branch, voucher, number, currency, supplier, date, totals) and its lines.
    ''' </summary>
    Public Function infConsultaPT(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Object, ByVal desSucursal As String,
                                  ByVal comprobante As String, ByVal numero As String, ByVal codMoneda As Object, ByVal desMoneda As String, ByVal tipo As Integer,
                                  ByVal lineas As DataTable, ByVal numProveedor As String, ByVal proveedor As String, ByVal fecha As String, ByVal desComprobante As String,
                                  ByVal observacion As String, ByVal numMoneda As String, ByVal total1 As String, ByVal total2 As String) As DataSet
        Dim cabecera As New DataTable
        Dim campos = {"SUCURSAL", desSucursal, "COMPROBANTE", comprobante, "DESCOMPROBANTE", desComprobante, "NUMERO", numero, "MONEDA", numMoneda, "DESMONEDA", desMoneda,
                      "NUMPROVEEDOR", numProveedor, "PROVEEDOR", proveedor, "FECHA", fecha, "OBSERVACION", observacion, "TOTAL1", total1, "TOTAL2", total2}
        For i As Integer = 0 To campos.Length - 2 Step 2
            cabecera.Columns.Add(campos(i), GetType(String))
        Next
        cabecera.Rows.Add(Enumerable.Range(0, campos.Length \ 2).Select(Function(i) CObj(If(campos(2 * i + 1), ""))).ToArray)
        Return Hoja(cabecera, lineas)
    End Function

    ''' <summary>A transaction between cost centres as it was saved: its header (centres, voucher, currency) and its lines.</summary>
    Public Function ImpTransaccion(ByVal codigo As Long) As DataSet
        Dim datos As New SentTransferencias.Transferencias
        Return Hoja(datos.DsRecorrerDescripciontTransaccion(codigo), datos.DsRecorrerDetalleTransaccion(codigo))
    End Function

    ''' <summary>ImpTransferencia of a transfer printed without the remission's transport data.</summary>
    Public Function ImpTransferencia(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                     ByVal codTransferencia As Long) As DataSet
        Return ImpTransferencia(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codTransferencia, "", "", "", "", "", "", "", "", "", "", "")
    End Function

    ''' <summary>A transfer printed as its remission note: the transfer laid out as ImpTransferencia does, without the transport data.</summary>
    Public Function ImpTranfereciaTipoRemision(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numero As Object, ByVal tipoComprobante As String,
                                               ByVal codComprobante As Long, ByVal fecha As String, ByVal codTransferencia As Long) As DataSet
        Return ImpTransferencia(esquema, codEmpresa, desEmpresa, 0, "", codTransferencia)
    End Function

    ''' <summary>The remission note (REMISION) of a transfer between branches, as the delivery notes print (NotaRemision).</summary>
    Public Function ImpRemisionEntreSucursales(ByVal esquema As String, ByVal codComprobante As Long, ByVal numero As String, ByVal codRemision As Object, ByVal codEmpresa As Long) As DataSet
        Return NotaRemision(esquema, codEmpresa, Empresa(codEmpresa), CLng(Val(codRemision & "")))
    End Function

    ''' <summary>A transfer of the company laid out as ImpTransferencia does (the balanced feed's, the products', the internal one); the rate and decimals only describe it.</summary>
    Public Function ImpTransferenciaBalanceadoProducto(ByVal codTransferencia As Long, ByVal cotizacion As Object) As DataSet
        Return ImpTransferencia("", empCodigo, empDescripcion, 0, "", codTransferencia)
    End Function

    Public Function ImpTransferenciaProducto(ByVal codTransferencia As Long, ByVal cotizacion As Object) As DataSet
        Return ImpTransferencia("", empCodigo, empDescripcion, 0, "", codTransferencia)
    End Function

    ''' <summary>The remission note of a transfer (Modificación de Transferencias), as ImpTransferencia lays it out; the kinds of units only describe it.</summary>
    Public Function ImpNotaRemisión(ByVal codTransferencia As Long, ByVal tarjetas As Object, ByVal esn As Object, ByVal simcard As Object, ByVal cargaExpres As Object) As DataSet
        Return ImpTransferencia("", empCodigo, empDescripcion, 0, "", codTransferencia)
    End Function

    Public Function ImpTransferenciaInterna(ByVal codTransferencia As Long, ByVal cotizacion As Object, ByVal decimales As Integer) As DataSet
        Return ImpTransferencia("", empCodigo, empDescripcion, 0, "", codTransferencia)
    End Function

    ''' <summary>The delivery note of goods of a transfer (its remission when it is not sent yet), as ImpTransferencia lays it out.</summary>
    Public Function infremisionnotadeentrega(ByVal codTransferencia As Long) As DataSet
        Return ImpTransferencia("", empCodigo, empDescripcion, 0, "", codTransferencia)
    End Function

    ''' <summary>The transfer printed as a ticket on the printer.</summary>
    Public Sub ImprimirTiketTmuTransferencias(ByVal impresora As String, ByVal codTransferencia As Long, ByVal codSucursal As Long, ByVal cotizacion As Object, ByVal decimales As Integer,
                                              ByVal codEmpresa As Long, ByVal codUsuario As Long)
        ImprimirTransferencia(New Reportes.impTransferenciaInterna, impresora, codEmpresa, codTransferencia, Nothing, 1)
    End Sub

    ''' <summary>The electronic transfer's ticket on the printer, with its QR (the link of its CDC).</summary>
    Public Sub ImpTCElectronicoTransferencia(ByVal codTransferencia As Long, ByVal qr As Image, ByVal codEmpresa As Long, ByVal impresora As String, ByVal cotizacion As Object,
                                             ByVal codSucursal As Long, ByVal codTicket As Object)
        ImprimirTransferencia(New Reportes.impTransferenciaInterna, impresora, codEmpresa, codTransferencia, qr, 1)
    End Sub

    ''' <summary>The delivery slip of the goods of a transfer not sent yet, copias times.</summary>
    Public Sub ImpTCElectronicoTransferenciaBoletaEntregaMercaderias(ByVal codTransferencia As Long, ByVal qr As Image, ByVal codEmpresa As Long, ByVal impresora As String,
                                                                     ByVal cotizacion As Object, ByVal codSucursal As Long, ByVal copias As Integer)
        ImprimirTransferencia(New Reportes.REMISIONENTREGADEMERCADERIAS, impresora, codEmpresa, codTransferencia, qr, copias)
    End Sub

    Public Sub imprimirBoletaDeEntregaRemision500(ByVal codTransferencia As Long, ByVal qr As Image, ByVal codEmpresa As Long, ByVal impresora As String, ByVal cotizacion As Object,
                                                  ByVal codSucursal As Long, ByVal copias As Integer)
        ImpTCElectronicoTransferenciaBoletaEntregaMercaderias(codTransferencia, qr, codEmpresa, impresora, cotizacion, codSucursal, copias)
    End Sub

    ''' <summary>The transfer (ImpTransferencia's data, the QR's picture in the header's QR when there is one) printed copias times on the printer.</summary>
    Private Sub ImprimirTransferencia(ByVal reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal impresora As String, ByVal codEmpresa As Long,
                                      ByVal codTransferencia As Long, ByVal qr As Image, ByVal copias As Integer)
        Dim datos As DataSet = ImpTransferencia(Esquema(), codEmpresa, Empresa(codEmpresa), 0, "", codTransferencia)
        If qr IsNot Nothing Then
            Dim cabecera As DataTable = datos.Tables("Cabecera")
            cabecera.Columns.Add("QR", GetType(Byte()))
            Using imagen As New IO.MemoryStream
                qr.Save(imagen, Drawing.Imaging.ImageFormat.Png)
                For Each fila As DataRow In cabecera.Rows
                    fila("QR") = imagen.ToArray
                Next
            End Using
        End If
        reporte.SetDataSource(datos)
        reporte.PrintOptions.PrinterName = impresora
        reporte.PrintToPrinter(Math.Max(1, copias), False, 0, 0)
    End Sub

    ''' <summary>
    ''' The card of a production (Producción actual de Gallinas): its header as the screen shows it
    ''' (number, branch, lot, product, dates, quantities, currency and costs) and its movements (DETALLE).
    ''' </summary>
    Public Function infProduccionActualPolloDetalle(ByVal produccion As String, ByVal sucursal As String, ByVal lote As String, ByVal producto As String, ByVal inicio As String,
                                                    ByVal fin As String, ByVal comprada As String, ByVal devuelta As String, ByVal muerta As String, ByVal transferida As String,
                                                    ByVal aTransferir As String, ByVal enProduccion As String, ByVal moneda As String, ByVal costoInicial As String,
                                                    ByVal variacion As String, ByVal costoProduccion As String, ByVal costoTotal As String, ByVal costoCompra As String,
                                                    ByVal costoDevolucion As String, ByVal costoGastos As String, ByVal costoBalanceados As String, ByVal costoMortandad As String,
                                                    ByVal costoTotalProduccion As String, ByVal detalle As DataTable) As DataSet
        Return FichaProduccion({"PRODUCCION", "SUCURSAL", "LOTE", "PRODUCTO", "FECHAINICIO", "FECHAFIN", "CANTIDADCOMPRADA", "CANTIDADDEVUELTA", "CANTIDADMUERTA",
                                "CANTIDADTRANSFERIDA", "CANTIDADATRANSFERIR", "CANTIDADACTUAL", "MONEDA", "COSTOINICIAL", "VARIACIONCOSTO", "COSTOACTUAL", "COSTOTOTAL",
                                "COSTOCOMPRA", "COSTODEVOLUCION", "COSTOGASTOS", "COSTOBALANCEADOS", "COSTOMORTANDAD", "COSTOTOTALPRODUCCION"},
                               {produccion, sucursal, lote, producto, inicio, fin, comprada, devuelta, muerta, transferida, aTransferir, enProduccion, moneda, costoInicial,
                                variacion, costoProduccion, costoTotal, costoCompra, costoDevolucion, costoGastos, costoBalanceados, costoMortandad, costoTotalProduccion}, detalle)
    End Function

    ''' <summary>The card of a finished production (Producción finalizada de Gallinas), as infProduccionActualPolloDetalle without the returns.</summary>
    Public Function infProduccionFinalizadaPolloDetalle(ByVal produccion As String, ByVal sucursal As String, ByVal lote As String, ByVal producto As String, ByVal inicio As String,
                                                        ByVal fin As String, ByVal comprada As String, ByVal muerta As String, ByVal transferida As String,
                                                        ByVal aTransferir As String, ByVal enProduccion As String, ByVal moneda As String, ByVal costoInicial As String,
                                                        ByVal variacion As String, ByVal costoProduccion As String, ByVal costoTotal As String, ByVal costoCompra As String,
                                                        ByVal costoGastos As String, ByVal costoBalanceados As String, ByVal costoMortandad As String,
                                                        ByVal costoTotalProduccion As String, ByVal detalle As DataTable) As DataSet
        Return FichaProduccion({"PRODUCCION", "SUCURSAL", "LOTE", "PRODUCTO", "FECHAINICIO", "FECHAFIN", "CANTIDADCOMPRADA", "CANTIDADMUERTA", "CANTIDADTRANSFERIDA",
                                "CANTIDADATRANSFERIR", "CANTIDADACTUAL", "MONEDA", "COSTOINICIAL", "VARIACIONCOSTO", "COSTOACTUAL", "COSTOTOTAL", "COSTOCOMPRA", "COSTOGASTOS",
                                "COSTOBALANCEADOS", "COSTOMORTANDAD", "COSTOTOTALPRODUCCION"},
                               {produccion, sucursal, lote, producto, inicio, fin, comprada, muerta, transferida, aTransferir, enProduccion, moneda, costoInicial, variacion,
                                costoProduccion, costoTotal, costoCompra, costoGastos, costoBalanceados, costoMortandad, costoTotalProduccion}, detalle)
    End Function

    Private Function FichaProduccion(ByVal columnas As String(), ByVal valores As String(), ByVal detalle As DataTable) As DataSet
        Dim cabecera As New DataTable
        For Each columna As String In columnas
            cabecera.Columns.Add(columna, GetType(String))
        Next
        cabecera.Rows.Add(valores)
        Return Hoja(cabecera, detalle)
    End Function

    ''' <summary>
    ''' The tinting order's ticket (Tintometrico): the order (TINTOMETRICO) and its colours, each with its base,
    ''' brand and size, printed on the printer given as the quote's printed form (Reportes.infPresupuestonuevo)
    ''' lays a document out: the order's number and date, the customer and the preparer, a line a colour.
    ''' </summary>
    Public Sub ImprimirBoletaVenta(ByVal impresora As String, ByVal carpeta As String, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal desEmpresa As String,
                                   ByVal codTintometrico As Long, ByVal numCliente As String, ByVal desCliente As String)
        Dim desSucursal As String = Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal)
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, @SUCURSALDES AS Campo2, RTRIM(MAX(T.NROPRESUPUESTO)) AS Campo3, CONVERT(VARCHAR(10), MAX(T.FECHATINTOMETRICO), 103) AS Campo4, " &
            "@CLIENTE AS Campo5, '' AS Campo6, '' AS Campo7, RTRIM(ISNULL(MAX(P.DESPREPARADOR), '')) AS Campo8, 'TINTOMETRICO' AS Campo9, 0 AS Numero1, " &
            "ROUND(SUM(ISNULL(T.CANTIDAD, 0) * ISNULL(T.MONTO, 0)), @DECIMALES) AS Numero2, 0 AS Numero3, 0 AS Numero4, ROUND(SUM(ISNULL(T.CANTIDAD, 0) * ISNULL(T.MONTO, 0)), @DECIMALES) AS Numero5 " &
            "FROM TINTOMETRICO T LEFT JOIN PREPARADOR P ON P.CODPREPARADOR = T.CODPREPARADOR WHERE T.CODTINTOMETRICO = @CODIGO AND T.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(T.CODIGOCOLOR) AS Campo1, RTRIM(ISNULL(T.OBSERVACION, '') + ' ' + ISNULL(B.DESBASE, '') + ' ' + ISNULL(L.DESLINEA, '') + ' ' + ISNULL(U.DESMEDIDA, '')) AS Campo2, " &
            "T.CANTIDAD AS Numero1, ROUND(T.MONTO, @DECIMALES) AS Numero2, 0 AS Numero3, ROUND(T.CANTIDAD * T.MONTO, @DECIMALES) AS Numero4 FROM TINTOMETRICO T " &
            "LEFT JOIN BASE B ON B.CODBASE = T.CODBASE LEFT JOIN LINEA L ON L.CODLINEA = T.CODLINEA LEFT JOIN UNIDADMEDIDA U ON U.CODMEDIDA = T.CODUNIDADMEDIDA " &
            "WHERE T.CODTINTOMETRICO = @CODIGO ORDER BY T.LINEA"
        Dim reporte As New Reportes.infPresupuestonuevo
        reporte.SetDataSource(Comprobante(Esquema(), cabecera, detalle, codEmpresa, desEmpresa, desSucursal, codTintometrico, 0, "@CLIENTE", (numCliente & " " & desCliente).Trim))
        reporte.PrintOptions.PrinterName = impresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>The invoice of a sale of the tinting screens (TintometricoJalralia, Tintometriconofake) on continuous paper: the sale's invoice as impFacturaNuevoFormatoContinuo gives it.</summary>
    Public Function impFacturaNuevoFormatoContinuoTINTO(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                                        ByVal desSucursal As String, ByVal codVenta As Long, ByVal canDecimales As Integer,
                                                        Optional ByVal cantidadLineas As Integer = 0) As DataSet
        Return impFacturaNuevoFormatoContinuo(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales, cantidadLineas)
    End Function

    ''' <summary>The electronic invoice of a sale of the tinting screens (impFacturaTintoFE): ImpfacturaautoimpresorDE's layout, with the timbrado, its validity and the copy that the screens hand in.</summary>
    Public Function ImpfacturaautoimpresorTintometricoDE(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                                         ByVal desSucursal As String, ByVal codVenta As Long, ByVal canDecimales As Integer,
                                                         ByVal timbrado As String, ByVal habilitacion As String, ByVal finVigencia As String, ByVal copia As String,
                                                         Optional ByVal cantidadLineas As Integer = 0) As DataSet
        Return ImpfacturaautoimpresorDE(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales, timbrado, habilitacion, finVigencia, copia)
    End Function

    ''' <summary>The ticket of a sale of the tinting screens (Tintometriconofake): ImprimirBoletaVenta's, under the name that screen calls.</summary>
    Public Sub ImprimirBoletaVentaNuevo(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                        ByVal codEmpresa As Long, ByVal vuelto As String, ByVal puerto As String, ByVal nroTimbrado As String, ByVal fechaValidez As String,
                                        ByVal ipMaquina As String, ByVal tipo As String)
        ImprimirBoletaVenta(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, puerto, nroTimbrado, fechaValidez, ipMaquina, tipo)
    End Sub

End Class
End Namespace
