Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reports of the P and T screens (issue 25): table listings, printed sheets and the sales and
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

End Class
End Namespace
