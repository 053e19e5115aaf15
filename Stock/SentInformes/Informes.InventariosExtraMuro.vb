Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reports of the screens E, I and L: labels, inventory closings and listings, the sellers'
''' ranking, the orders' listings, the outside-the-walls (extramuro) statistics and the patients'
''' listing. Each screen's condition is a run of SQL fragments that begin with AND on the aliases
''' named at each query; its texts are the report's header columns.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The labels of the lines typed on the label screens (Impresión de Código de Barra): a row a
    ''' label, each line as many times as its quantity, with the shop's phone. The schema's path,
    ''' which the screens pass, is not needed.
    ''' </summary>
    Public Function ImpEtiqueta(ByVal detalle As DataTable, ByVal telefono As String, Optional ByVal esquema As String = "") As DataSet
        Return Etiquetas("Etiqueta", detalle, telefono)
    End Function

    ''' <summary>The shelf labels (flejes) of the lines, as ImpEtiqueta.</summary>
    Public Function ImpEtiquetaFleje(ByVal detalle As DataTable, ByVal telefono As String) As DataSet
        Return Etiquetas("EtiquetaFleje", detalle, telefono)
    End Function

    Private Function Etiquetas(ByVal tabla As String, ByVal detalle As DataTable, ByVal telefono As String) As DataSet
        Dim ds As New DataSet
        Dim filas As DataTable = detalle.Clone
        filas.TableName = tabla
        filas.Columns.Add("TELEFONO", GetType(String))
        filas.Columns.Add("EMPRESA", GetType(String))
        For Each linea As DataRow In detalle.Rows
            Dim cantidad As Object = linea("Cantidad")
            Dim copias As Integer = If(IsNumeric(cantidad), CInt(Math.Ceiling(CDec(cantidad))), 1)
            For i As Integer = 1 To copias
                Dim fila As DataRow = filas.NewRow
                fila.ItemArray = linea.ItemArray.Concat({telefono, empDescripcion}).ToArray
                filas.Rows.Add(fila)
            Next
        Next
        ds.Tables.Add(filas)
        Return ds
    End Function

    ''' <summary>
    ''' Stock a la Fecha de Inventario: the closings of the dates (INVENTARIODIFERENCIA, its date as
    ''' FECHA), a row a branch, date and product with what was found and the stock of the system; the
    ''' condition on P, PL, S and FECHA. The chickens' codes (codPollito, codPollo) need nothing apart.
    ''' </summary>
    Public Function InfStockFechaInventario(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                            ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                            ByVal condicion As String, ByVal pagina As Byte, ByVal codPollito As Object, ByVal codPollo As Object) As DataSet
        Return Cierres("StockFechaInventario", False, condicion, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDEPRODUCTO", desProductoDesde,
                       "HASTAPRODUCTO", desProductoHasta, "DESDECUENTA", desCuentaDesde, "HASTACUENTA", desCuentaHasta, "DESDESUCURSAL", desSucursalDesde,
                       "HASTASUCURSAL", desSucursalHasta, "PAGINA", CInt(pagina))
    End Function

    ''' <summary>
    ''' Proceso de Diferencias por Fecha de Inventario: the same closings with their differences
    ''' (found less stock) and their value at the closing's cost; sinDesglose 1 sums them by branch
    ''' and date.
    ''' </summary>
    Public Function InfProcesoDifFechaInventario(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                 ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                 ByVal condicion As String, ByVal sinDesglose As Byte, ByVal codPollito As Object, ByVal codPollo As Object) As DataSet
        Return Cierres("ProcesoDifFechaInventario", sinDesglose = 1, condicion, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDEPRODUCTO", desProductoDesde,
                       "HASTAPRODUCTO", desProductoHasta, "DESDECUENTA", desCuentaDesde, "HASTACUENTA", desCuentaHasta, "DESDESUCURSAL", desSucursalDesde,
                       "HASTASUCURSAL", desSucursalHasta)
    End Function

    Private Function Cierres(ByVal tabla As String, ByVal resumido As Boolean, ByVal condicion As String, ByVal ParamArray encabezado() As Object) As DataSet
        Dim desde As String = "FROM (SELECT CODSUCURSAL, CODPRODUCTO, FECHACIERRE AS FECHA, ISNULL(CANTIDADENCONTRADA, 0) AS ENCONTRADA, ISNULL(STOCKACTUAL, 0) AS SISTEMA, " &
            "ISNULL(COSTOPPALCIERRE, 0) AS COSTO FROM INVENTARIODIFERENCIA) ID INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = ID.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = ID.CODSUCURSAL LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = P.CUENTAMERCADERIA " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condicion
        Dim consulta As String
        If resumido Then
            consulta = "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, CONVERT(VARCHAR(10), ID.FECHA, 103) AS FECHA, SUM(ID.ENCONTRADA) AS ENCONTRADA, " &
                "SUM(ID.SISTEMA) AS SISTEMA, SUM(ID.ENCONTRADA - ID.SISTEMA) AS DIFERENCIA, SUM((ID.ENCONTRADA - ID.SISTEMA) * ID.COSTO) AS IMPORTE " & desde &
                " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, ID.FECHA ORDER BY S.NUMSUCURSAL, ID.FECHA"
        Else
            consulta = "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, CONVERT(VARCHAR(10), ID.FECHA, 103) AS FECHA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
                "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ID.ENCONTRADA, ID.SISTEMA, ID.ENCONTRADA - ID.SISTEMA AS DIFERENCIA, ID.COSTO, (ID.ENCONTRADA - ID.SISTEMA) * ID.COSTO AS IMPORTE " &
                desde & " ORDER BY S.NUMSUCURSAL, ID.FECHA, P.CODIGOBARRA"
        End If
        Return LlenarInforme(tabla, consulta, encabezado)
    End Function

    ''' <summary>
    ''' Ranking de Ventas por Vendedor, resumido: what each seller sold of each product in the sales
    ''' in force of the range (condition on S, VEN and V), the most sold first. Updating the monthly
    ''' sales (actualizarCarga) needs nothing here: the sales are read as they stand.
    ''' </summary>
    Public Function infRangoVendedorxVentasxProductosResumidos(ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                                               ByVal vendedorDesde As String, ByVal vendedorHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                               ByVal actualizarCarga As String, ByVal condicion As String, ByVal codEmpresa As Long) As DataSet
        Return LlenarInforme("RankingVendedorProductos", "SELECT RTRIM(VEN.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VEN.DESVENDEDOR) AS VENDEDOR, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, SUM(D.CANTIDADVENTA) AS CANTIDAD, SUM(D.CANTIDADVENTA * D.PRECIOVENTABRUTO) AS IMPORTE " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN VENDEDOR VEN ON VEN.CODVENDEDOR = V.CODVENDEDOR " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 " & condicion &
            " GROUP BY VEN.NUMVENDEDOR, VEN.DESVENDEDOR, P.CODIGOBARRA, P.DESPRODUCTO ORDER BY VEN.NUMVENDEDOR, CANTIDAD DESC",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEVENDEDOR", vendedorDesde, "HASTAVENDEDOR", vendedorHasta,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Listado de Inventarios: the lines of the counts (I, ID) of the ranges (condition on P, F, L,
    ''' R, I, ID and AP, the opening of the branch's inventory that day), with their product's family,
    ''' line and rubro.
    ''' </summary>
    Public Function InfListadoInventario(ByVal condicion As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                         ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String, ByVal desRubroDesde As String, ByVal desRubroHasta As String,
                                         ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal inventarioDesde As String, ByVal inventarioHasta As String,
                                         ByVal aperturaDesde As String, ByVal aperturaHasta As String, ByVal codEmpresa As Long, ByVal desEmpresa As String) As DataSet
        Return LlenarInforme("ListadoInventario", "SELECT RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(I.NUMINVENTARIO) AS NUMINVENTARIO, CONVERT(VARCHAR(10), I.FECHAINVENTARIO, 103) AS FECHA, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(RTRIM(F.DESFAMILIA), '') AS FAMILIA, ISNULL(RTRIM(L.DESLINEA), '') AS LINEA, " &
            "ISNULL(RTRIM(R.DESRUBRO), '') AS RUBRO, ID.CANTIDAD, ISNULL(ID.COSTOULTIMO, 0) AS COSTO " &
            "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON ID.CODINVENTARIO = I.CODINVENTARIO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = ID.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = I.CODSUCURSAL LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA " &
            "LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN APERTURACIERREINVENTARIOCAB AP ON AP.CODSUCURSAL = I.CODSUCURSAL " &
            "AND CAST(AP.FECHAINICIO AS DATE) = CAST(I.FECHAINVENTARIO AS DATE) WHERE I.CODEMPRESA = @EMPRESA " & condicion &
            " ORDER BY I.FECHAINVENTARIO, I.NUMINVENTARIO, ID.LINEANUMERO",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta, "DESDEFAMILIA", desFamiliaDesde,
            "HASTAFAMILIA", desFamiliaHasta, "DESDERUBRO", desRubroDesde, "HASTARUBRO", desRubroHasta, "DESDELINEA", desLineaDesde, "HASTALINEA", desLineaHasta,
            "DESDEINVENTARIO", inventarioDesde, "HASTAINVENTARIO", inventarioHasta, "DESDEAPERTURA", aperturaDesde, "HASTAAPERTURA", aperturaHasta)
    End Function

    ''' <summary>
    ''' Listado de Pedidos, detallado: each order of the ranges (condition on P, the order, S, CL, TC,
    ''' M and U) with its lines, in the report currency, grouped by the column orden names
    ''' (NUMVENDEDORORDEN, DESCOMPROBANTE or DESTIPOCLIENTE).
    ''' </summary>
    Public Function infFacturasDetalladas(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                          ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                          ByVal clienteDesde As String, ByVal desClienteDesde As String, ByVal clienteHasta As String, ByVal desClienteHasta As String,
                                          ByVal comprobanteDesde As String, ByVal desComprobanteDesde As String, ByVal comprobanteHasta As String, ByVal desComprobanteHasta As String,
                                          ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal monedaDesde As String, ByVal desMonedaDesde As String,
                                          ByVal monedaHasta As String, ByVal desMonedaHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                          ByVal condiciones As String, ByVal clientes As Byte, ByVal facturas As Byte, ByVal usuario As String, ByVal orden As String, ByVal tipo As Integer) As DataSet
        Return Pedidos("PedidosDetallado", True, moneda, desMoneda, cotizacion, decimales, condiciones, orden, desSucursalDesde, desSucursalHasta, desClienteDesde, desClienteHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>Listado de Pedidos, simple: a row an order with its total, as infFacturasDetalladas.</summary>
    Public Function infFacturasEmitidasSimple2(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                               ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                               ByVal clienteDesde As String, ByVal desClienteDesde As String, ByVal clienteHasta As String, ByVal desClienteHasta As String,
                                               ByVal comprobanteDesde As String, ByVal desComprobanteDesde As String, ByVal comprobanteHasta As String, ByVal desComprobanteHasta As String,
                                               ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal monedaDesde As String, ByVal desMonedaDesde As String,
                                               ByVal monedaHasta As String, ByVal desMonedaHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                               ByVal condiciones As String, ByVal clientes As Byte, ByVal facturas As Byte, ByVal usuario As String, ByVal orden As String, ByVal tipo As Integer) As DataSet
        Return Pedidos("PedidosSimple", False, moneda, desMoneda, cotizacion, decimales, condiciones, orden, desSucursalDesde, desSucursalHasta, desClienteDesde, desClienteHasta, fechaDesde, fechaHasta)
    End Function

    Private Function Pedidos(ByVal tabla As String, ByVal detallado As Boolean, ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                             ByVal condiciones As String, ByVal orden As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                             ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim importe As String = EnMoneda("ISNULL(D.CANTIDAD, 0) * ISNULL(D.PRECIO, 0)", "P")
        Dim columnas As String = "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.NUMPEDIDO) AS NUMPEDIDO, CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHA, " &
            "ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS DESCOMPROBANTE, ISNULL(RTRIM(VE.NUMVENDEDOR), '') AS NUMVENDEDORORDEN, ISNULL(RTRIM(TCL.DESTIPOCLIENTE), '') AS DESTIPOCLIENTE, " &
            "ISNULL(RTRIM(CL.NUMCLIENTE), '') AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE"
        If detallado Then columnas &= ", RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD, " & importe & " AS IMPORTE"
        Dim consulta As String = "SELECT " & columnas & If(detallado, "", ", SUM(" & importe & ") AS IMPORTE") &
            " FROM PEDIDOS P INNER JOIN PEDIDOSDETALLE D ON D.CODPEDIDO = P.CODPEDIDO INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE LEFT JOIN TIPOCLIENTE TCL ON TCL.CODTIPOCLIENTE = CL.CODTIPOCLIENTE " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = P.CODVENDEDOR LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA LEFT JOIN USUARIO U ON U.CODUSUARIO = P.CODUSUARIO WHERE P.CODEMPRESA = @EMPRESA " & condiciones
        If Not detallado Then consulta &= " GROUP BY S.DESSUCURSAL, P.NUMPEDIDO, P.FECHAPEDIDO, TC.DESCOMPROBANTE, VE.NUMVENDEDOR, TCL.DESTIPOCLIENTE, CL.NUMCLIENTE, CL.APELLIDO, CL.NOMBRE"
        consulta &= " ORDER BY " & orden & ", P.FECHAPEDIDO, P.NUMPEDIDO"
        Return LlenarInforme(tabla, consulta, ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                                                      "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Estadístico de Extramuros, órdenes de cirugía: the patients of the outings (C, EXTRAMURO; its
    ''' doctor M, its branch S) counted by the surgery ordered; orden 0 by description, else the most
    ''' ordered first.
    ''' </summary>
    Public Function infEstadisticoOrdenCirugiasExtraMuro(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                         ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal medicoDesde As String, ByVal desMedicoDesde As String,
                                                         ByVal medicoHasta As String, ByVal desMedicoHasta As String, ByVal condicion As String, ByVal cabecera As Byte, ByVal orden As Byte) As DataSet
        Return ExtraMuro("EstadisticoCirugias", "PROCEDIMIENTOEXTRAMURO X ON X.CODPROCEDIMIENTOEXTRAMURO = AD.CODPROCEDIMIENTOEXTRAMURO", "X.DESPROCEDIMIENTOEXTRAMURO",
                         condicion, orden, desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, desMedicoDesde, desMedicoHasta, cabecera)
    End Function

    ''' <summary>The patients counted by the study ordered (ORDENESTUDIO), as the surgeries.</summary>
    Public Function infEstadisticoOrdenEstudioExtraMuro(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                        ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal medicoDesde As String, ByVal desMedicoDesde As String,
                                                        ByVal medicoHasta As String, ByVal desMedicoHasta As String, ByVal condicion As String, ByVal cabecera As Byte, ByVal orden As Byte) As DataSet
        Return ExtraMuro("EstadisticoEstudios", "ORDENESTUDIO X ON X.CODORDENESTUDIO = AD.CODORDENESTUDIO", "X.DESORDENESTUDIO",
                         condicion, orden, desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, desMedicoDesde, desMedicoHasta, cabecera)
    End Function

    ''' <summary>The patients counted by the procedure ordered (ESTUDIOPROCEDIMIENTO), as the surgeries.</summary>
    Public Function infEstadisticoOrdenProcedimiento(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal medicoDesde As String, ByVal desMedicoDesde As String,
                                                     ByVal medicoHasta As String, ByVal desMedicoHasta As String, ByVal condicion As String, ByVal cabecera As Byte, ByVal orden As Byte) As DataSet
        Return ExtraMuro("EstadisticoProcedimientos", "ESTUDIOPROCEDIMIENTO X ON X.CODESTUDIOPROCEDIMIENTO = AD.CODESTUDIOPROCEDIMIENTO", "X.DESESTUDIOPROCEDIMIENTO",
                         condicion, orden, desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, desMedicoDesde, desMedicoHasta, cabecera)
    End Function

    ''' <summary>The patients counted by the inter-consultation ordered (INTERCONSULTAS), as the surgeries.</summary>
    Public Function infEstadisticoInterConsultasExtraMuro(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                          ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal medicoDesde As String, ByVal desMedicoDesde As String,
                                                          ByVal medicoHasta As String, ByVal desMedicoHasta As String, ByVal condicion As String, ByVal cabecera As Byte, ByVal orden As Byte) As DataSet
        Return ExtraMuro("EstadisticoInterConsultas", "INTERCONSULTAS X ON X.CODINTERCONSULTAS = AD.CODINTERCONSULTAS", "X.DESINTERCONSULTAS",
                         condicion, orden, desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, desMedicoDesde, desMedicoHasta, cabecera)
    End Function

    ''' <summary>The patients counted by their first diagnosis (DIAGNOSTICOPACIENTE), as the surgeries.</summary>
    Public Function infEstadisticoDiagnosticoPacienteExtraMuro(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                               ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal medicoDesde As String, ByVal desMedicoDesde As String,
                                                               ByVal medicoHasta As String, ByVal desMedicoHasta As String, ByVal condicion As String, ByVal cabecera As Byte, ByVal orden As Byte) As DataSet
        Return ExtraMuro("EstadisticoDiagnosticos", "DIAGNOSTICOPACIENTE X ON X.CODDIAGNOSTICO = AD.CODDIAGNOSTICO1", "X.DESDIAGNOSTICO",
                         condicion, orden, desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, desMedicoDesde, desMedicoHasta, cabecera)
    End Function

    ''' <summary>The patients counted by their disability (DISCAPACIDAD), as the surgeries.</summary>
    Public Function infEstadisticoDiscapacidadExtraMuro(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                        ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal medicoDesde As String, ByVal desMedicoDesde As String,
                                                        ByVal medicoHasta As String, ByVal desMedicoHasta As String, ByVal condicion As String, ByVal cabecera As Byte, ByVal orden As Byte) As DataSet
        Return ExtraMuro("EstadisticoDiscapacidad", "DISCAPACIDAD X ON X.CODDISCAPACIDAD = AD.CODDISCAPACIDAD", "X.DESDISCAPACIDAD",
                         condicion, orden, desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, desMedicoDesde, desMedicoHasta, cabecera)
    End Function

    ''' <summary>The patients counted by their antecedents (diabetes, hypertension, the flags of the patient's line).</summary>
    Public Function infEstadisticoAntecedenteExtraMuro(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                       ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal medicoDesde As String, ByVal desMedicoDesde As String,
                                                       ByVal medicoHasta As String, ByVal desMedicoHasta As String, ByVal condicion As String, ByVal cabecera As Byte, ByVal orden As Byte) As DataSet
        Return ExtraMuro("EstadisticoAntecedentes", "(SELECT 'DIABETES' AS DESANTECEDENTE UNION ALL SELECT 'HIPERTENSION') X ON (X.DESANTECEDENTE = 'DIABETES' AND AD.DIABETES = 1) " &
                         "OR (X.DESANTECEDENTE = 'HIPERTENSION' AND AD.HIPERTENSION = 1)", "X.DESANTECEDENTE",
                         condicion, orden, desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, desMedicoDesde, desMedicoHasta, cabecera)
    End Function

    Private Function ExtraMuro(ByVal tabla As String, ByVal union As String, ByVal descripcion As String, ByVal condicion As String, ByVal orden As Byte,
                               ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                               ByVal desMedicoDesde As String, ByVal desMedicoHasta As String, ByVal cabecera As Byte) As DataSet
        Return LlenarInforme(tabla, "SELECT RTRIM(" & descripcion & ") AS DESCRIPCION, COUNT(*) AS CANTIDAD " &
            "FROM EXTRAMURO C INNER JOIN EXTRAMURODETALLE AD ON AD.CODEXTRAMURO = C.CODEXTRAMURO INNER JOIN " & union & " " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL LEFT JOIN MEDICO M ON M.CODMEDICO = C.CODMEDICO " &
            "WHERE C.CODEMPRESA = @EMPRESA " & condicion & " GROUP BY " & descripcion & " ORDER BY " & If(orden = 0, "DESCRIPCION", "CANTIDAD DESC"),
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
            "DESDEMEDICO", desMedicoDesde, "HASTAMEDICO", desMedicoHasta, "CABECERA", CInt(cabecera))
    End Function

    ''' <summary>
    ''' Informe ROP: the patients (C, the customers, by the date they came in) of the ranges, with
    ''' their doctor (M) and branch (S); ordered by code or by name (orden).
    ''' </summary>
    Public Function InfRop(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                           ByVal desMedicoDesde As String, ByVal desMedicoHasta As String, ByVal condicion As String, ByVal orden As String) As DataSet
        Return LlenarInforme("Rop", "SELECT RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS PACIENTE, " &
            "CONVERT(VARCHAR(10), C.FECHAINGRESO, 103) AS FECHAINGRESO, ISNULL(RTRIM(M.NUMMEDICO), '') AS NUMMEDICO, ISNULL(RTRIM(M.DESMEDICO), '') AS MEDICO " &
            "FROM CLIENTES C LEFT JOIN MEDICO M ON M.CODMEDICO = C.CODMEDICO LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "WHERE C.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY " & If(orden = "", "C.NUMCLIENTE", orden),
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
            "DESDEMEDICO", desMedicoDesde, "HASTAMEDICO", desMedicoHasta)
    End Function

    ''' <summary>The signed XML of the sale's electronic document (VENTASDE.XML_FIRMADO), empty when it has none.</summary>
    Public Function recuperarxmld(ByVal codVenta As Object) As String
        Return Escalar("SELECT ISNULL(XML_FIRMADO, '') FROM VENTASDE WHERE CODVENTA = @CODIGO", codVenta)
    End Function

    ''' <summary>
    ''' The printed receipt of a factory production entry (Ingreso de Producción): Cabecera holds
    ''' company, branch, voucher, number, date, supplier and user (Campo1-7), Detalle a row a line:
    ''' barcode and description (Campo1-2), quantity, cost and amount (Numero1-3) to decimales.
    ''' </summary>
    Public Function ImpIngresoProductoFabrica(ByVal codIngreso As Long, ByVal decimales As Integer) As DataSet
        Return IngresoProduccion("PRODUCCIONINGRESOPRODUCTOFABRICA", "PRODUCCIONINGRESOPRODUCTODETFABRICA", codIngreso, decimales)
    End Function

    ''' <summary>The receipt of a by-products entry (Ingreso de Productos Derivados), as the factory's.</summary>
    Public Function ImpIngresoProductoDerivado(ByVal codIngreso As Long, ByVal decimales As Integer) As DataSet
        Return IngresoProduccion("PRODUCCIONDERIVADOINGRESOPRODUCTO", "PRODUCCIONDERIVADOINGRESOPRODUCTODET", codIngreso, decimales)
    End Function

    ''' <summary>The receipt of a pre-mix entry (Ingreso de Pre-Mezcla), as the factory's.</summary>
    Public Function ImpIngresoPreMezcla_Derivado(ByVal codIngreso As Long, ByVal decimales As Integer) As DataSet
        Return IngresoProduccion("PRODUCCIONPREMEZCLAINGRESOPRODUCTO", "PRODUCCIONPREMEZCLAINGRESOPRODUCTODET", codIngreso, decimales)
    End Function

    ''' <summary>The receipt of a pasta entry (Ingreso de Pasta), as the factory's.</summary>
    Public Function ImpIngresoPasta(ByVal codIngreso As Long, ByVal decimales As Integer) As DataSet
        Return IngresoProduccion("PRODUCCIONPASTAINGRESOPRODUCTO", "PRODUCCIONPASTAINGRESOPRODUCTODET", codIngreso, decimales)
    End Function

    Private Function IngresoProduccion(ByVal tabla As String, ByVal detalle As String, ByVal codIngreso As Long, ByVal decimales As Integer) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo2, RTRIM(ISNULL(T.DESCOMPROBANTE, '')) AS Campo3, RTRIM(PT.NUMCOMPROBANTE) AS Campo4, " &
            "CONVERT(VARCHAR(10), PT.FECHACOMPROBANTE, 103) AS Campo5, RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS Campo6, RTRIM(ISNULL(U.DESUSUARIO, '')) AS Campo7 " &
            "FROM " & tabla & " PT INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PT.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = PT.CODCOMPROBANTE " &
            "LEFT JOIN PROVEEDOR P ON P.CODPROVEEDOR = PT.CODPROVEEDOR LEFT JOIN USUARIO U ON U.CODUSUARIO = PT.CODUSUARIO WHERE PT.CODINGRESOPROTER = @CODIGO"
        Dim lineas As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDAD AS Numero1, ROUND(D.COSTO, @DECIMALES) AS Numero2, " &
            "ROUND(D.CANTIDAD * D.COSTO, @DECIMALES) AS Numero3 FROM " & detalle & " D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE D.CODINGRESOPROTER = @CODIGO ORDER BY D.CODLINEA"
        Return Comprobante("", cabecera, lineas, empCodigo, empDescripcion, "", codIngreso, decimales)
    End Function

    ''' <summary>
    ''' The printed delivery note of that number and voucher (impNotaRemisionACTUAL), as NotaRemision
    ''' lays a stored note out; the screens name the note by its number, its voucher type and date.
    ''' </summary>
    Public Function ImpEntregaMercaderia(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numero As Object,
                                         ByVal numComprobante As String, ByVal codComprobante As Object, ByVal fecha As String) As DataSet
        Return NotaRemision(esquema, codEmpresa, desEmpresa, RemisionPorNumero(numero, codComprobante))
    End Function

    ''' <summary>
    ''' The same note printed on the self-printing stamp (impNotaRemisionAutoimpresor), with the stamp,
    ''' its kind, validity, the copy and the branch and point of issue, as ImpEntregaMercaderiaElectronico
    ''' prints them.
    ''' </summary>
    Public Function ImpEntregaMercaderiaAutoimpresor(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numero As Object,
                                                     ByVal numComprobante As String, ByVal codComprobante As Object, ByVal fecha As String, ByVal timbrado As String,
                                                     ByVal habilitacion As String, ByVal inicioVigencia As String, ByVal finVigencia As String, ByVal copia As Object,
                                                     ByVal codigo As Long, ByVal sucursalTimbrado As String, ByVal puntoExpedicion As String) As DataSet
        Return ImpEntregaMercaderiaElectronico(esquema, codEmpresa, desEmpresa, CStr(numero), numComprobante, codComprobante, fecha, timbrado, habilitacion,
                                               inicioVigencia, finVigencia, CStr(copia), RemisionPorNumero(numero, codComprobante), sucursalTimbrado, puntoExpedicion, 0, 1)
    End Function

    Private Function RemisionPorNumero(ByVal numero As Object, ByVal codComprobante As Object) As Long
        Return CLng(Val(Escalar("SELECT MAX(CODREMISION) FROM REMISION WHERE CODEMPRESA = @EMPRESA AND CODCOMPROBANTE = @CODIGO AND NUMREMISION = @NUMERO",
                                CLng(Val(CStr(If(codComprobante, "")))), "@EMPRESA", CStr(empCodigo), "@NUMERO", CStr(numero))))
    End Function

    ''' <summary>
    ''' Prints the ticket of a delivery of goods (Entrega de Mercaderías) on the printer, on the
    ''' delivery note's layout (impNotaRemision): Cabecera holds the company, the delivery's number,
    ''' its date and the sale's number (Campo1-4); Detalle a row a product delivered under that
    ''' number: code, description (Campo1-2) and quantity (Numero1).
    ''' </summary>
    Public Sub ImprimirTicketEntrega(ByVal impresora As String, ByVal numero As String)
        Dim cabecera As String = "SELECT TOP 1 @EMPRESADES AS Campo1, RTRIM(E.NUMREMISION) AS Campo2, CONVERT(VARCHAR(10), E.FECHAENTREGA, 103) AS Campo3, RTRIM(V.NUMVENTA) AS Campo4 " &
              "FROM VENTASENTREGA E LEFT JOIN VENTAS V ON V.CODVENTA = E.CODVENTA WHERE E.CODEMPRESA = @EMPRESA AND RTRIM(E.NUMREMISION) = @NUMERO"
        Dim detalle As String = "SELECT RTRIM(ISNULL(P.CODIGOBARRA, '')) AS Campo1, RTRIM(ISNULL(P.DESPRODUCTO, '')) AS Campo2, E.CANTIDAD AS Numero1 " &
              "FROM VENTASENTREGA E LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = E.CODPRODUCTO WHERE E.CODEMPRESA = @EMPRESA AND RTRIM(E.NUMREMISION) = @NUMERO"
        Dim reporte As New Stock.impNotaRemision
        reporte.SetDataSource(Comprobante(Esquema(), cabecera, detalle, empCodigo, Empresa(empCodigo), "", 0, 0, "@NUMERO", numero))
        reporte.PrintOptions.PrinterName = impresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' The printed electronic delivery note (impRemisionElectronica): ImpEntregaMercaderiaElectronico2's
    ''' note of that code with the logo handed in, its stamp's fields blank.
    ''' </summary>
    Public Function ImpRemisionElectronica(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numRemision As String,
                                           ByVal codRemision As Long, Optional ByVal logo As Byte() = Nothing) As DataSet
        Return ImpEntregaMercaderiaElectronico2(esquema, codEmpresa, desEmpresa, numRemision, "", Nothing, "", "", "", "", "", "", codRemision, "", "", 0, 0, logo)
    End Function

    ''' <summary>
    ''' Estadístico de Ventas por Clientes: the sales in force of the ranges (condition on V, S, CL,
    ''' CLA, the customer's grouping, Z, VEN, P, PR, F, L and R) summed by customer and branch; numerico
    ''' 0 orders the customers by name, else by number; bruto 1 sums the gross prices, else the net.
    ''' </summary>
    Public Function infEstadisticoVentasCliente(ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal producto1 As String, ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String,
            ByVal producto2 As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal producto3 As String, ByVal desRubroDesde As String, ByVal desRubroHasta As String,
            ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMoneda As String, ByVal cotizacion As String,
            ByVal decimales As Integer, ByVal condicion As String, ByVal pagina As Byte, ByVal numerico As Byte, ByVal bruto As Byte, ByVal desClienteDesde As String, ByVal desClienteHasta As String,
            ByVal desVendedorDesde As String, ByVal desVendedorHasta As String, ByVal codClienteAsociado As Object, ByVal desClienteAsociado As String, ByVal desZonaDesde As String,
            ByVal desZonaHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal desAgrupacionDesde As String, ByVal desAgrupacionHasta As String) As DataSet
        Return EstadisticoClientes("EstadisticoVentasClientes", False, True, condicion, numerico, bruto, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                                    "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta, "CLIENTEASOCIADO", desClienteAsociado,
                                    "PAGINA", CInt(pagina))
    End Function

    ''' <summary>The same with the products each customer bought.</summary>
    Public Function infEstadisticoVentasClienteDet(ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal producto1 As String, ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String,
            ByVal producto2 As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal producto3 As String, ByVal desRubroDesde As String, ByVal desRubroHasta As String,
            ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMoneda As String, ByVal cotizacion As String,
            ByVal decimales As Integer, ByVal condicion As String, ByVal pagina As Byte, ByVal numerico As Byte, ByVal bruto As Byte, ByVal desClienteDesde As String, ByVal desClienteHasta As String,
            ByVal desVendedorDesde As String, ByVal desVendedorHasta As String, ByVal codClienteAsociado As Object, ByVal desClienteAsociado As String, ByVal desZonaDesde As String,
            ByVal desZonaHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal desAgrupacionDesde As String, ByVal desAgrupacionHasta As String) As DataSet
        Return EstadisticoClientes("EstadisticoVentasClientesDet", True, True, condicion, numerico, bruto, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                                    "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta, "CLIENTEASOCIADO", desClienteAsociado,
                                    "PAGINA", CInt(pagina))
    End Function

    ''' <summary>The same summed by customer alone, over all the branches of the range.</summary>
    Public Function infEstadisticoVentasClienteSinSucursal(ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal producto1 As String, ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String,
            ByVal producto2 As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal producto3 As String, ByVal desRubroDesde As String, ByVal desRubroHasta As String,
            ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMoneda As String, ByVal cotizacion As String,
            ByVal decimales As Integer, ByVal condicion As String, ByVal pagina As Byte, ByVal numerico As Byte, ByVal bruto As Byte, ByVal desClienteDesde As String, ByVal desClienteHasta As String,
            ByVal desVendedorDesde As String, ByVal desVendedorHasta As String, ByVal codClienteAsociado As Object, ByVal desClienteAsociado As String, ByVal desZonaDesde As String,
            ByVal desZonaHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal desAgrupacionDesde As String, ByVal desAgrupacionHasta As String) As DataSet
        Return EstadisticoClientes("EstadisticoVentasClientesSinSucursal", False, False, condicion, numerico, bruto, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                                    "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta, "CLIENTEASOCIADO", desClienteAsociado,
                                    "PAGINA", CInt(pagina))
    End Function

    ''' <summary>The customers' products over all the branches of the range.</summary>
    Public Function infEstadisticoVentasClienteSinSucursalDET(ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal producto1 As String, ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String,
            ByVal producto2 As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal producto3 As String, ByVal desRubroDesde As String, ByVal desRubroHasta As String,
            ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMoneda As String, ByVal cotizacion As String,
            ByVal decimales As Integer, ByVal condicion As String, ByVal pagina As Byte, ByVal numerico As Byte, ByVal bruto As Byte, ByVal desClienteDesde As String, ByVal desClienteHasta As String,
            ByVal desVendedorDesde As String, ByVal desVendedorHasta As String, ByVal codClienteAsociado As Object, ByVal desClienteAsociado As String, ByVal desZonaDesde As String,
            ByVal desZonaHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal desAgrupacionDesde As String, ByVal desAgrupacionHasta As String) As DataSet
        Return EstadisticoClientes("EstadisticoVentasClientesSinSucursalDet", True, False, condicion, numerico, bruto, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                                    "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta, "CLIENTEASOCIADO", desClienteAsociado,
                                    "PAGINA", CInt(pagina))
    End Function

    Private Function EstadisticoClientes(ByVal tabla As String, ByVal porProducto As Boolean, ByVal porSucursal As Boolean, ByVal condicion As String,
                                         ByVal numerico As Byte, ByVal bruto As Byte, ByVal ParamArray encabezado() As Object) As DataSet
        Dim grupo As String = If(porSucursal, "S.NUMSUCURSAL, S.DESSUCURSAL, ", "") & "CL.NUMCLIENTE, CL.APELLIDO, CL.NOMBRE" & If(porProducto, ", P.CODIGOBARRA, P.DESPRODUCTO", "")
        Dim columnas As String = If(porSucursal, "S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ", "") & "RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE" & If(porProducto, ", RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO", "")
        Dim precio As String = If(bruto = 1, "D.PRECIOVENTABRUTO", "ISNULL(D.PRECIOVENTANETO, D.PRECIOVENTABRUTO)")
        Return LlenarInforme(tabla, "SELECT " & columnas & ", SUM(D.CANTIDADVENTA) AS CANTIDAD, SUM(D.CANTIDADVENTA * " & precio & ") AS IMPORTE " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "LEFT JOIN CLIENTEAGRUPACION CLA ON CLA.CODCLIENTEAGRUPACION = CL.CODCLIENTEAGRUPACION LEFT JOIN ZONA Z ON Z.CODZONA = CL.CODZONA " &
            "LEFT JOIN VENDEDOR VEN ON VEN.CODVENDEDOR = V.CODVENDEDOR LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 " & condicion & " GROUP BY " & grupo &
            " ORDER BY " & If(porSucursal, "S.NUMSUCURSAL, ", "") & If(numerico = 0, "CLIENTE", "NUMCLIENTE"), encabezado)
    End Function

    ''' <summary>
    ''' The outing sheet of that number printed (Planilla de ExtraMuro): Cabecera holds company,
    ''' branch, number, date, doctor, technician, city and neighbourhood (Campo1-8); Detalle a row a
    ''' patient: document, name, telephone and the procedure ordered (Campo1-4).
    ''' </summary>
    Public Function ImpExtrasMuros(ByVal numero As Long, ByVal decimales As Integer) As DataSet
        Return HojaExtraMuro(numero, decimales, "ISNULL(RTRIM(AD.NUMTELEFONO), '') AS Campo3, ISNULL(RTRIM(R.DESPROCEDIMIENTOEXTRAMURO), '') AS Campo4")
    End Function

    ''' <summary>The services of the day of that sheet (Carga Diaria): its patients with the study and the inter-consultation ordered (Campo3-4).</summary>
    Public Function ImpServicioDelDia(ByVal numero As Long, ByVal decimales As Integer) As DataSet
        Return HojaExtraMuro(numero, decimales, "ISNULL(RTRIM(OE.DESORDENESTUDIO), '') AS Campo3, ISNULL(RTRIM(IC.DESINTERCONSULTAS), '') AS Campo4")
    End Function

    Private Function HojaExtraMuro(ByVal numero As Long, ByVal decimales As Integer, ByVal columnas As String) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo2, RTRIM(E.NUMEXTRAMURO) AS Campo3, CONVERT(VARCHAR(10), E.FECHAEXTRAMURO, 103) AS Campo4, " &
            "ISNULL(RTRIM(M.DESMEDICO), '') AS Campo5, ISNULL(RTRIM(T.DESMEDICO), '') AS Campo6, ISNULL(RTRIM(CI.DESCIUDAD), '') AS Campo7, ISNULL(RTRIM(E.BARRIO), '') AS Campo8 " &
            "FROM EXTRAMURO E INNER JOIN SUCURSAL S ON S.CODSUCURSAL = E.CODSUCURSAL LEFT JOIN MEDICO M ON M.CODMEDICO = E.CODMEDICO LEFT JOIN MEDICO T ON T.CODMEDICO = E.CODTECNICO " &
            "LEFT JOIN CIUDAD CI ON CI.CODCIUDAD = E.CODCIUDAD WHERE E.CODEMPRESA = @EMPRESA AND E.NUMEXTRAMURO = CAST(@CODIGO AS VARCHAR(20))"
        Dim lineas As String = "SELECT RTRIM(AD.NUMCEDULA) AS Campo1, RTRIM(AD.DESCRIPCIONCLIENTE) AS Campo2, " & columnas & " " &
            "FROM EXTRAMURO E INNER JOIN EXTRAMURODETALLE AD ON AD.CODEXTRAMURO = E.CODEXTRAMURO LEFT JOIN PROCEDIMIENTOEXTRAMURO R ON R.CODPROCEDIMIENTOEXTRAMURO = AD.CODPROCEDIMIENTOEXTRAMURO " &
            "LEFT JOIN ORDENESTUDIO OE ON OE.CODORDENESTUDIO = AD.CODORDENESTUDIO LEFT JOIN INTERCONSULTAS IC ON IC.CODINTERCONSULTAS = AD.CODINTERCONSULTAS " &
            "WHERE E.CODEMPRESA = @EMPRESA AND E.NUMEXTRAMURO = CAST(@CODIGO AS VARCHAR(20)) ORDER BY AD.DESCRIPCIONCLIENTE"
        Return Comprobante("", cabecera, lineas, empCodigo, empDescripcion, "", numero, decimales)
    End Function

End Class
End Namespace
