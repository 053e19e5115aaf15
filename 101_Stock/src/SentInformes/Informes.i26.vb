Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reports of the screens whose names begin with R (the Rango* listings, the reprints, the
''' replenishment): the rows for the company of the session, filtered by the conditions that each
''' screen builds (SQL fragments that begin with AND, on the aliases named in each query). The
''' screen's texts are the report's header columns.
''' </summary>
Partial Public Class Informes

#Region " Control de carga y cobranzas (the customers' sales and receipts by collector branch) "

    ''' <summary>
    ''' Control de Carga Mensual, Diaria and Mensual Total: the sales of the ranges (condicion on V,
    ''' the customer's city CU and the collectors' branch SCO) by customer, with their seller, zone,
    ''' customer group, type and city, which the screen groups by (tipo) and orders by (orden, on
    ''' those columns and ORDENCLIENTE, NOMBRE, DESCLIENTE). titulo names the listing.
    ''' </summary>
    Public Function infControlCargaMensual(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                           ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                           ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                           ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                           ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer,
                                           ByVal titulo As String) As DataSet
        Return LlenarInforme("ControlCargaMensual", "SELECT " & SucursalDeCobro & ClienteDeCarga() & ", RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " &
            "ROUND(ISNULL(V.TOTALVENTA, 0), @DECIMALES) AS TOTAL, ISNULL((SELECT SUM(FC.SALDOCUOTA) FROM FACTURACOBRAR FC WHERE FC.CODVENTA = V.CODVENTA), 0) AS SALDO " &
            "FROM VENTAS V INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " & JoinSucursalDeCobro & JoinsDeCarga() & "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condicion &
            Ordenado("NUMSUCURSALCOB", orden & If(orden = "", "", ", ") & "FECHAVENTA"),
            "@DECIMALES", decimales, "TIPO", tipo, "TITULO", titulo, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta,
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDECOBRADOR", desCobradorDesde, "HASTACOBRADOR", desCobradorHasta,
            "DESDETIPO", desTipoDesde, "HASTATIPO", desTipoHasta, "DESDEZONA", desZonaDesde, "HASTAZONA", desZonaHasta, "DESDERUBRO", desRubroDesde, "HASTARUBRO", desRubroHasta,
            "DESDELISTA", desListaDesde, "HASTALISTA", desListaHasta)
    End Function

    ''' <summary>
    ''' Control de Carga Faltante: the customers of the cities of condicion that bought nothing in its
    ''' dates (and collectors' branches), with the last day they bought.
    ''' </summary>
    Public Function infControlCargaFaltante(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                            ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                            ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                            ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                            ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer,
                                            ByVal titulo As String) As DataSet
        Dim ciudad As String = "", ventas As String = ""
        For Each parte As String In Global.System.Text.RegularExpressions.Regex.Split(condicion, "(?=AND )")
            If parte.Contains("CU.") Then ciudad &= parte & " " Else ventas &= parte & " "
        Next
        Return LlenarInforme("ControlCargaFaltante", "SELECT " & ClienteDeCarga() &
            ", ISNULL((SELECT CONVERT(VARCHAR(10), MAX(V.FECHAVENTA), 103) FROM VENTAS V WHERE V.CODCLIENTE = CL.CODCLIENTE), '') AS ULTIMAVENTA " &
            "FROM CLIENTES CL " & JoinsDeCarga() &
            "WHERE CL.CODEMPRESA = @EMPRESA " & ciudad & "AND NOT EXISTS (SELECT 1 FROM VENTAS V " & JoinSucursalDeCobro &
            "WHERE V.CODCLIENTE = CL.CODCLIENTE AND ISNULL(V.ESTADO, 0) <> 5 " & ventas & ")" & Ordenado("ORDENCLIENTE", orden),
            "TIPO", tipo, "TITULO", titulo, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
            "DESDEZONA", desZonaDesde, "HASTAZONA", desZonaHasta)
    End Function

    ''' <summary>
    ''' Control de Carga Mensual Cobrado: the sales of condicion with what the receipts of
    ''' condicion2 (COB, the same cities and branches) applied to them, and what is still owed.
    ''' </summary>
    Public Function infControlCargaMensualCobrado(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                  ByVal moneda As Integer, ByVal condicion As String, ByVal condicion2 As String, ByVal orden As String,
                                                  ByVal decimales As Integer, ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return VentasCobradas("ControlCargaMensualCobrado", desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, condicion, condicion2, orden, decimales, tipo, titulo)
    End Function

    ''' <summary>
    ''' Cobranzas de Meses Anteriores: the sales of the months before the first date (condicion) and
    ''' what the receipts of the dates (condicion2) applied to them.
    ''' </summary>
    Public Function infCobranzasMesAnterior(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                            ByVal moneda As Integer, ByVal condicion As String, ByVal condicion2 As String, ByVal orden As String,
                                            ByVal decimales As Integer, ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return VentasCobradas("CobranzasMesAnterior", desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, condicion, condicion2, orden, decimales, tipo, titulo)
    End Function

    ''' <summary>
    ''' Consulta de Cobranzas del Mes: the receipts (CO, with their collector) of the ranges; tipo 0
    ''' one row a receipt, 3 only the invoices they paid, 4 the receipts that paid none, else each
    ''' receipt with the documents it paid.
    ''' </summary>
    Public Function infConsultaCobranzasMes(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                            ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                            ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                            ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                            ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Cobranzas("ConsultaCobranzasMes", condicion, orden, tipo, fechaDesde, fechaHasta, desCobradorDesde, desCobradorHasta)
    End Function

    ''' <summary>Listado de Cobranzas del Mes: the receipts of the dates (and the customers' city CI) with the invoices they paid.</summary>
    Public Function infListadoCobranzasMes(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                           ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                           ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                           ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                           ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Cobranzas("ListadoCobranzasMes", condicion, orden, 1, fechaDesde, fechaHasta, desCobradorDesde, desCobradorHasta)
    End Function

    ''' <summary>Listado de Cobranzas del Mes por Cobrador: the same receipts, by collector first.</summary>
    Public Function infListadoCobranzasMesCobrador(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                   ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                                   ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                                   ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                                   ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Cobranzas("ListadoCobranzasMesCobrador", condicion, "NUMCOBRADOR" & If(orden = "", "", ", " & orden), 1, fechaDesde, fechaHasta, desCobradorDesde, desCobradorHasta)
    End Function

    '''<summary>The collectors' branch of a sale V (SCO), first of the load listings' columns.</summary>
    Private Const SucursalDeCobro As String = "ISNULL(SCO.NUMSUCURSALCOB, '') AS NUMSUCURSALCOB, ISNULL(RTRIM(SCO.DESSUCURSALCOB), '') AS DESSUCURSALCOB, "
    Private Const JoinSucursalDeCobro As String = "LEFT JOIN SUCURSAL_COB SCO ON SCO.CODSUCURSALCOB = V.CODSUCCOBRADOR "

    ''' <summary>The customer columns of the load listings: the groups the screens choose (tipo) and the orders they name.</summary>
    Private Shared Function ClienteDeCarga() As String
        Return "RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " &
            "RIGHT(REPLICATE('0', 20) + RTRIM(CL.NUMCLIENTE), 20) AS ORDENCLIENTE, ISNULL(RTRIM(CL.NOMBRE), '') AS NOMBRE, " &
            "ISNULL(RTRIM(CL.APELLIDO), '') + ' ' + ISNULL(RTRIM(CL.NOMBRE), '') AS DESCLIENTE, ISNULL(RTRIM(CL.RUC), '') AS RUC, ISNULL(RTRIM(CL.DIRECCION), '') AS DIRECCION, " &
            "ISNULL(VE.NUMVENDEDOR, '') AS NUMVENDEDOR, ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR, ISNULL(Z.NUMZONA, '') AS NUMZONA, ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " &
            "ISNULL(RC.NUMRUBROCLIENTE, '') AS NUMRUBROCLIENTE, ISNULL(RTRIM(RC.DESRUBROCLIENTE), '') AS DESRUBROCLIENTE, ISNULL(TC.NUMTIPOCLIENTE, '') AS NUMTIPOCLIENTE, " &
            "ISNULL(RTRIM(TC.DESTIPOCLIENTE), '') AS DESTIPOCLIENTE, ISNULL(CU.NUMCIUDAD, '') AS NUMCIUDAD, ISNULL(RTRIM(CU.DESCIUDAD), '') AS DESCIUDAD"
    End Function

    ''' <summary>The joins of ClienteDeCarga from the customer CL.</summary>
    Private Shared Function JoinsDeCarga() As String
        Return "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = CL.CODVENDEDOR " &
            "LEFT JOIN ZONA Z ON Z.CODZONA = CL.CODZONA LEFT JOIN RUBROCLIENTE RC ON RC.CODRUBROCLIENTE = CL.CODRUBROCLIENTE " &
            "LEFT JOIN TIPOCLIENTE TC ON TC.CODTIPOCLIENTE = CL.CODTIPOCLIENTE LEFT JOIN CIUDAD CU ON CU.CODCIUDAD = CL.CODCIUDAD "
    End Function

    ''' <summary>The sales of condicion with what the receipts of condicion2 (COB) applied to each, and their balance.</summary>
    Private Function VentasCobradas(ByVal tabla As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                    ByVal condicion As String, ByVal condicion2 As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Dim desde As String = "FROM VENTAS V INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " & JoinSucursalDeCobro & JoinsDeCarga() & "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 "
        Return LlenarInforme(tabla, "SELECT * FROM (SELECT " & SucursalDeCobro & ClienteDeCarga() & ", RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " &
            "ROUND(ISNULL(V.TOTALVENTA, 0), @DECIMALES) AS TOTAL, ISNULL((SELECT SUM(FA.IMPORTE) FROM FACTURAAFECTADA FA INNER JOIN COBRANZAS COB ON COB.CODCOBRANZA = FA.CODCOBRANZA " &
            "WHERE FA.CODVENTA = V.CODVENTA " & condicion2 & "), 0) AS COBRADO, " &
            "ISNULL((SELECT SUM(FC.SALDOCUOTA) FROM FACTURACOBRAR FC WHERE FC.CODVENTA = V.CODVENTA), 0) AS SALDO " &
            desde & condicion & ") X" & Ordenado("NUMSUCURSALCOB, NUMCLIENTE", orden.Trim.TrimEnd(","c)),
            "@DECIMALES", decimales, "TIPO", tipo, "TITULO", titulo, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

    ''' <summary>
    ''' The receipts (CO: COBRANZAS with the collector's number, name and branch) of condicion, with
    ''' the customer (CL, city CI) and the invoices (V) they paid; tipo as infConsultaCobranzasMes.
    ''' </summary>
    Private Function Cobranzas(ByVal tabla As String, ByVal condicion As String, ByVal orden As String, ByVal tipo As Integer, ByVal fechaDesde As String, ByVal fechaHasta As String,
                               ByVal desCobradorDesde As String, ByVal desCobradorHasta As String) As DataSet
        Dim recibo As String = "CO.NUMCOBRADOR, CO.DESCOBRADOR, RTRIM(CO.NUMCOMPROBANTE) AS RECIBO, CONVERT(VARCHAR(10), CO.FECHACOBRO, 103) AS FECHACOBRO, CO.IMPORTECOBRO, " &
            "RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, ISNULL(RTRIM(CL.APELLIDO), '') + ' ' + ISNULL(RTRIM(CL.NOMBRE), '') AS DESCLIENTE, ISNULL(RTRIM(CI.DESCIUDAD), '') AS DESCIUDAD"
        Dim desde As String = "FROM (SELECT COB.*, ISNULL(C.NUMCOBRADOR, '') AS NUMCOBRADOR, ISNULL(RTRIM(C.DESCOBRADOR), '') AS DESCOBRADOR FROM COBRANZAS COB " &
            "LEFT JOIN COBRADOR C ON C.CODCOBRADOR = COB.CODCOBRADOR) CO LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = CO.CODCLIENTE LEFT JOIN CIUDAD CI ON CI.CODCIUDAD = CL.CODCIUDAD " &
            If(tipo = 3, "INNER", "LEFT") & " JOIN FACTURAAFECTADA FA ON FA.CODCOBRANZA = CO.CODCOBRANZA LEFT JOIN VENTAS V ON V.CODVENTA = FA.CODVENTA " &
            "WHERE CO.CODEMPRESA = @EMPRESA " & If(tipo = 4, "AND FA.CODCOBRANZA IS NULL ", "") & condicion
        Dim consulta As String
        If tipo = 0 OrElse tipo = 4 Then
            consulta = "SELECT DISTINCT " & recibo & " " & desde
        Else
            consulta = "SELECT " & recibo & ", ISNULL(RTRIM(V.NUMVENTA), '') AS NUMVENTA, ISNULL(CONVERT(VARCHAR(10), V.FECHAVENTA, 103), '') AS FECHAVENTA, ISNULL(FA.IMPORTE, 0) AS IMPORTE " & desde
        End If
        Return LlenarInforme(tabla, "SELECT * FROM (" & consulta & ") X" & Ordenado("FECHACOBRO, RECIBO", orden),
            "TIPO", tipo, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDECOBRADOR", desCobradorDesde, "HASTACOBRADOR", desCobradorHasta)
    End Function

#End Region

#Region " Facturas pendientes de cobro (the open instalments of the credit sales) "

    ''' <summary>
    ''' Consulta de Facturas Pendientes: the instalments with a balance (FC) of the sales (V) of
    ''' condicion, with their customer (C, city CU, zone Z) and collector (CO: the sale's, else the
    ''' customer's), by collector and customer; zonaPorCliente groups by the customer's zone first.
    ''' </summary>
    Public Function infRangoFacPendientes(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                          ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                          ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                          ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                          ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer,
                                          ByVal zonaPorCliente As Boolean) As DataSet
        Return Pendientes("FacPendientes", condicion, If(zonaPorCliente, "NUMZONA, ", "") & "NUMCOBRADOR, NUMCLIENTE, NUMVENTA, CUOTA", orden, fechaDesde, fechaHasta, desCobradorDesde, desCobradorHasta)
    End Function

    ''' <summary>Facturas Pendientes al Cierre: the same instalments, by collector and customer.</summary>
    Public Function infRangoFacPendientes_Cierre(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                 ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                                 ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                                 ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                                 ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Pendientes("FacPendientesCierre", condicion, "NUMCOBRADOR, NUMCLIENTE, NUMVENTA, CUOTA", orden, fechaDesde, fechaHasta, desCobradorDesde, desCobradorHasta)
    End Function

    ''' <summary>Facturas Pendientes por Grupo: the instalments of the customers of one RUC (condicion on V and C), by RUC.</summary>
    Public Function infRangoFacPendientesGrupal(ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                ByVal condicion As String, ByVal orden As String) As DataSet
        Return Pendientes("FacPendientesGrupal", condicion, "RUC, NUMCLIENTE, NUMVENTA, CUOTA", orden, fechaDesde, fechaHasta, desCobradorDesde, desCobradorHasta)
    End Function

    ''' <summary>
    ''' Listado de Facturas Pendientes de Cobro: the instalments by collector, customer and due date;
    ''' porNumero lists them by the sale's number alone.
    ''' </summary>
    Public Function infListadoFacPendCobro(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                           ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                           ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                           ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                           ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer,
                                           ByVal porNumero As Boolean) As DataSet
        Return Pendientes("ListadoFacPendCobro", condicion, If(porNumero, "NUMVENTA, CUOTA", "NUMCOBRADOR, NUMCLIENTE, VENCIMIENTO, NUMVENTA, CUOTA"), orden, fechaDesde, fechaHasta, desCobradorDesde, desCobradorHasta)
    End Function

    ''' <summary>The same listing summed by collector and customer (RESUMIDO).</summary>
    Public Function infListadoFacPendCobroFechaRes(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                   ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                                   ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                                   ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                                   ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer,
                                                   ByVal porNumero As Boolean) As DataSet
        Return LlenarInforme("ListadoFacPendCobroRes", "SELECT NUMCOBRADOR, DESCOBRADOR, NUMCLIENTE, DESCLIENTE, COUNT(*) AS CUOTAS, SUM(IMPORTECUOTA) AS IMPORTECUOTA, SUM(SALDOCUOTA) AS SALDOCUOTA " &
            "FROM (" & CuotasPendientes(condicion) & ") X GROUP BY NUMCOBRADOR, DESCOBRADOR, NUMCLIENTE, DESCLIENTE" & Ordenado("NUMCOBRADOR, NUMCLIENTE", orden),
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDECOBRADOR", desCobradorDesde, "HASTACOBRADOR", desCobradorHasta)
    End Function

    ''' <summary>The same listing by the month of the sale (DEB x Mes; condicion on the sale's date).</summary>
    Public Function infListadoFacPendCobroFecha(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                                ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                                ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                                ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer,
                                                ByVal porNumero As Boolean) As DataSet
        Return Pendientes("ListadoFacPendCobroFecha", condicion, "MES, NUMCOBRADOR, NUMCLIENTE, NUMVENTA, CUOTA", orden, fechaDesde, fechaHasta, desCobradorDesde, desCobradorHasta)
    End Function

    Private Function Pendientes(ByVal tabla As String, ByVal condicion As String, ByVal primero As String, ByVal orden As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                ByVal desCobradorDesde As String, ByVal desCobradorHasta As String) As DataSet
        Return LlenarInforme(tabla, "SELECT * FROM (" & CuotasPendientes(condicion) & ") X" & Ordenado(primero, orden),
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDECOBRADOR", desCobradorDesde, "HASTACOBRADOR", desCobradorHasta)
    End Function

    ''' <summary>Each instalment with a balance (FC) of a sale V of condicion, its customer C (city CU, zone Z) and collector CO.</summary>
    Private Shared Function CuotasPendientes(ByVal condicion As String) As String
        Return "SELECT ISNULL(CO.NUMCOBRADOR, '') AS NUMCOBRADOR, ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR, ISNULL(Z.NUMZONA, '') AS NUMZONA, ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " &
            "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, ISNULL(RTRIM(C.APELLIDO), '') + ' ' + ISNULL(RTRIM(C.NOMBRE), '') AS DESCLIENTE, ISNULL(RTRIM(C.RUC), '') AS RUC, " &
            "ISNULL(RTRIM(C.DIRECCION), '') AS DIRECCION, ISNULL(RTRIM(C.TELEFONO), '') AS TELEFONO, ISNULL(RTRIM(CU.DESCIUDAD), '') AS DESCIUDAD, RTRIM(V.NUMVENTA) AS NUMVENTA, " &
            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, CONVERT(VARCHAR(7), V.FECHAVENTA, 120) AS MES, FC.CODNUMEROCUOTA AS CUOTA, " &
            "CONVERT(VARCHAR(10), FC.FECHAVCTO, 103) AS FECHAVCTO, CONVERT(VARCHAR(10), FC.FECHAVCTO, 120) AS VENCIMIENTO, FC.IMPORTECUOTA, FC.SALDOCUOTA, " &
            "DATEDIFF(DAY, FC.FECHAVCTO, GETDATE()) AS DIASATRASO FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON V.CODVENTA = FC.CODVENTA " &
            "INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT JOIN CIUDAD CU ON CU.CODCIUDAD = C.CODCIUDAD LEFT JOIN ZONA Z ON Z.CODZONA = C.CODZONA " &
            "LEFT JOIN COBRADOR CO ON CO.CODCOBRADOR = ISNULL(V.CODCOBRADOR, C.CODCOBRADOR) " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(FC.SALDOCUOTA, 0) > 0 AND ISNULL(V.ESTADO, 0) <> 5 " & condicion
    End Function

#End Region

End Class
End Namespace
