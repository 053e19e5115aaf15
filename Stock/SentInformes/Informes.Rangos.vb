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

#Region " Comisiones (sub-agents, supervisors and sellers) "

    ''' <summary>
    ''' Comisión de Sub-Agentes: the lines of the commission sheets (COMIBANDETALLE CD) of the
    ''' sub-agents (P, the supplier whose NUMEROTOL is the line's agent code) of condicion, each with
    ''' what the agent bought in the ranges of condicioncompra (CO, S) paid as tipoPago names (1 the
    ''' operator's cards, 2 money orders, 3 top-ups, 4 against receipt, else any), and the commission
    ''' on it: importeMillon a million, plus importePlus.
    ''' </summary>
    Public Function infRangoComisionSubAgente(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                              ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal importeMillon As String, ByVal condicion As String,
                                              ByVal importePlus As String, ByVal desImporte As String, ByVal condicioncompra As String, ByVal condicioncobro As String,
                                              ByVal tipoPago As String) As DataSet
        Return ComisionSubAgente("ComisionSubAgente", desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, importeMillon, condicion, importePlus, desImporte, condicioncompra, tipoPago)
    End Function

    ''' <summary>Control de Comisión de Sub-Agentes: the same lines, for any payment form.</summary>
    Public Function infRangoComisionSubAgente_Control(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                      ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal importeMillon As String, ByVal condicion As String,
                                                      ByVal importePlus As String, ByVal desImporte As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
        Return ComisionSubAgente("ComisionSubAgenteControl", desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, importeMillon, condicion, importePlus, desImporte, condicioncompra, "0")
    End Function

    ''' <summary>
    ''' Adelantos de Sub-Agentes: the advances (ADELANTOSDETALLE AD; the screen names their operation
    ''' and sequence CD, as Generar Adelanto does) of the sub-agents (P) of condicion, each with what
    ''' the agent, as a customer of the same code, bought in the sales of condicionVenta (V, S); tipo
    ''' 1, 2 and 3 name the state of the operator's cards, the money orders and the top-ups.
    ''' </summary>
    Public Function infRangoAdelantoSubAgente(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                              ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal condicionVenta As String,
                                              ByVal tipo As String) As DataSet
        Dim estado As String = If(tipo = "2", "AD.ESTADOGIROS", If(tipo = "3", "AD.ESTADOMINI", "AD.ESTADO"))
        Return LlenarInforme("AdelantoSubAgente", "SELECT RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(AD.AGECOD) AS AGECOD, RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS AGENTE, " &
            "ISNULL(RTRIM(AD.NROZONA), '') AS NROZONA, ISNULL(RTRIM(AD.DESZONA), '') AS DESZONA, AD.CODOPERACION, ISNULL(AD.CODSECUENCIA, 0) AS CODSECUENCIA, " &
            "CONVERT(VARCHAR(10), AD.FECHAADELANTO, 103) AS FECHAADELANTO, ISNULL(AD.ADELANTO, 0) AS ADELANTO, ISNULL(" & estado & ", 0) AS ESTADO, " &
            "ISNULL((SELECT SUM(V.TOTALVENTA) FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "WHERE CL.NUMEROTOL = P.NUMEROTOL AND V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condicionVenta & "), 0) AS VENTAS " &
            "FROM ADELANTOSDETALLE AD INNER JOIN PROVEEDOR P ON P.NUMEROTOL = AD.AGECOD WHERE P.CODEMPRESA = @EMPRESA " & condicion.Replace("CD.", "AD.") &
            " ORDER BY P.NUMPROVEEDOR, AD.FECHAADELANTO",
            "TIPO", tipo, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

    ''' <summary>
    ''' Comisión de Supervisores: the units that each seller (V) sold in the sales (VE, branch S) of
    ''' condicion, less those of its returns in condicionDevolucion, paid importe a unit.
    ''' </summary>
    Public Function infComisionSupervisor(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                          ByVal vendedorDesde As String, ByVal vendedorHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                          ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal importe As String, ByVal condicion As String,
                                          ByVal condicionDevolucion As String) As DataSet
        Return VentasPorVendedor("ComisionSupervisor", "(SELECT SUM(D.CANTIDADVENTA) FROM VENTASDETALLE D WHERE D.CODVENTA = VE.CODVENTA)",
            "(SELECT SUM(DD.CANTIDADDEVUELTA) FROM DEVOLUCIONDETALLE DD WHERE DD.CODDEVOLUCION = VE.CODDEVOLUCION)", "0",
            "(SUM(VENDIDO) - SUM(DEVUELTO)) * @IMPORTE", condicion, condicionDevolucion, importe, "0", fechaDesde, fechaHasta, desSucursalDesde, desSucursalHasta, desVendedorDesde, desVendedorHasta)
    End Function

    ''' <summary>
    ''' Comisión de Vendedores Desarrolladores: the SIM cards (SIMCCARDSTOCK) and handsets
    ''' (EQUIPOSSTOCK) that each seller sold in the sales of condicion, less the SIM cards of the sales
    ''' returned in condicionDevolucion, paid importeSim and importeEquipo each.
    ''' </summary>
    Public Function infComisionVendedorDesarrollador(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                     ByVal vendedorDesde As String, ByVal vendedorHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal importeSim As String, ByVal condicion As String,
                                                     ByVal condicionDevolucion As String, ByVal importeEquipo As String) As DataSet
        Const sims As String = "(SELECT COUNT(*) FROM SIMCCARDSTOCK SC WHERE SC.CODVENTA = VE.CODVENTA)"
        Const equipos As String = "(SELECT COUNT(*) FROM EQUIPOSSTOCK EQ WHERE EQ.CODVENTA = VE.CODVENTA)"
        Return VentasPorVendedor("ComisionSupervisor", sims, sims, equipos, "(SUM(VENDIDO) - SUM(DEVUELTO)) * @IMPORTE + SUM(EQUIPOS) * @IMPORTE2", condicion, condicionDevolucion,
            importeSim, importeEquipo, fechaDesde, fechaHasta, desSucursalDesde, desSucursalHasta, desVendedorDesde, desVendedorHasta)
    End Function

    ''' <summary>
    ''' Comisión de Vendedores por Tarjetas: each sale (VE) of the sellers (V) and branches (S) of
    ''' condicion, with the seller's commission on it: importeMillon a million, plus importePlus.
    ''' </summary>
    Public Function infComisionVendedorTarjeta(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                               ByVal vendedorDesde As String, ByVal vendedorHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                               ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal importeMillon As String, ByVal condicion As String,
                                               ByVal importePlus As String, ByVal desImporte As String) As DataSet
        Return LlenarInforme("ComisionVendedorTarjeta", "SELECT V.NUMVENDEDOR, RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(VE.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), VE.FECHAVENTA, 103) AS FECHAVENTA, ISNULL(VE.TOTALVENTA, 0) AS TOTAL, " &
            "ROUND(ISNULL(VE.TOTALVENTA, 0) * @MILLON / 1000000, 0) AS COMISION, @PLUS AS PLUS, @DESPLUS AS DESPLUS " &
            "FROM VENTAS VE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = VE.CODSUCURSAL INNER JOIN VENDEDOR V ON V.CODVENDEDOR = VE.CODVENDEDOR " &
            "WHERE VE.CODEMPRESA = @EMPRESA AND ISNULL(VE.ESTADO, 0) <> 5 " & condicion & " ORDER BY V.NUMVENDEDOR, VE.FECHAVENTA",
            "@MILLON", Val(importeMillon), "@PLUS", Val(importePlus), "@DESPLUS", desImporte, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta)
    End Function

    ''' <summary>
    ''' What each seller (V) sold in the sales (VE, branch S) of condicion and had returned in the
    ''' returns (DEVOLUCION, also VE) of condicionDevolucion, a document's share given by vendido,
    ''' devuelto and equipos (expressions on VE),
    ''' with the commission that comision reckons on VENDIDO, DEVUELTO and EQUIPOS.
    ''' </summary>
    Private Function VentasPorVendedor(ByVal tabla As String, ByVal vendido As String, ByVal devuelto As String, ByVal equipos As String, ByVal comision As String,
                                       ByVal condicion As String, ByVal condicionDevolucion As String, ByVal importe As String, ByVal importe2 As String,
                                       ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                       ByVal desVendedorDesde As String, ByVal desVendedorHasta As String) As DataSet
        Const ventas As String = "FROM VENTAS VE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = VE.CODSUCURSAL INNER JOIN VENDEDOR V ON V.CODVENDEDOR = VE.CODVENDEDOR " &
            "WHERE VE.CODEMPRESA = @EMPRESA AND ISNULL(VE.ESTADO, 0) <> 5 "
        Return LlenarInforme(tabla, "SELECT NUMVENDEDOR, DESVENDEDOR, SUM(VENDIDO) AS VENDIDO, SUM(DEVUELTO) AS DEVUELTO, SUM(VENDIDO) - SUM(DEVUELTO) AS NETO, SUM(EQUIPOS) AS EQUIPOS, " &
            comision & " AS COMISION FROM (SELECT V.NUMVENDEDOR, RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, ISNULL(" & vendido & ", 0) AS VENDIDO, 0 AS DEVUELTO, ISNULL(" & equipos & ", 0) AS EQUIPOS " &
            ventas & condicion & " UNION ALL SELECT V.NUMVENDEDOR, RTRIM(V.DESVENDEDOR), 0, ISNULL(" & devuelto & ", 0), 0 " & ventas.Replace("FROM VENTAS VE", "FROM DEVOLUCION VE") & condicionDevolucion &
            ") X GROUP BY NUMVENDEDOR, DESVENDEDOR ORDER BY NUMVENDEDOR",
            "@IMPORTE", Val(importe), "@IMPORTE2", Val(importe2), "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
            "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta)
    End Function

    Private Function ComisionSubAgente(ByVal tabla As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                       ByVal importeMillon As String, ByVal condicion As String, ByVal importePlus As String, ByVal desImporte As String,
                                       ByVal condicioncompra As String, ByVal tipoPago As String) As DataSet
        Dim pago As String = ""
        Select Case tipoPago
            Case "1" : pago = "AND CF.CODTIPOPAGO = 10 "
            Case "2" : pago = "AND CF.CODTIPOPAGO = 24 "
            Case "3" : pago = "AND CF.CODTIPOPAGO = 38 "
            Case "4" : pago = "AND CF.CODTIPOPAGO IN (2, 16) "
        End Select
        Dim compras As String = "ISNULL((SELECT SUM(CO.TOTALCOMPRA) FROM COMPRAS CO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = CO.CODSUCURSAL " &
            "WHERE CO.NUMEROTOL = P.NUMEROTOL AND CO.CODEMPRESA = @EMPRESA AND EXISTS (SELECT 1 FROM COMPRASFORMAPAGO CF WHERE CF.CODCOMPRA = CO.CODCOMPRA " & pago & ") " &
            condicioncompra & "), 0)"
        Return LlenarInforme(tabla, "SELECT RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(CD.AGECOD) AS AGECOD, RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS AGENTE, " &
            "ISNULL(RTRIM(CD.SUPERVISOR), '') AS SUPERVISOR, CD.CODOPERACION, ISNULL(CD.CODSECUENCIA, 0) AS CODSECUENCIA, ISNULL(CD.COMISION, 0) AS COMISIONPLANILLA, " &
            "ISNULL(CD.APAGAR, 0) AS APAGAR, ISNULL(CD.ESTADO, 0) AS ESTADO, " & compras & " AS COMPRAS, ROUND(" & compras & " * @MILLON / 1000000, 0) + @PLUS AS COMISION, " &
            "@MILLON AS IMPORTEMILLON, @PLUS AS PLUS, @DESPLUS AS DESPLUS FROM COMIBANDETALLE CD INNER JOIN PROVEEDOR P ON P.NUMEROTOL = CD.AGECOD " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY P.NUMPROVEEDOR, CD.CODOPERACION",
            "@MILLON", Val(importeMillon), "@PLUS", Val(importePlus), "@DESPLUS", desImporte, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

#End Region

#Region " Planillas de caja (the cash registers' and branches' sheets) "

    ''' <summary>
    ''' Planilla de Rendición de Caja: what came into the register (CI, CAJAINGRESOS), what went out
    ''' (CE, CAJAEGRESOS) and the sales it collected (V, with the register's opening) on the day,
    ''' register C and openings of the conditions, in the report currency.
    ''' </summary>
    Public Function infPlanillaRendicionCaja(ByVal caja As String, ByVal fecha As String, ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String,
                                             ByVal decimales As Integer, ByVal condicionesIngreso As String, ByVal condicionesEgreso As String,
                                             ByVal condicionesVenta As String) As DataSet
        Return LlenarInforme("PlanillaRendicionCaja", "SELECT * FROM (" &
            "SELECT 'INGRESOS' AS CONCEPTO, CI.CODAPERTURA, ISNULL(RTRIM(CI.OBSERVACION), '') AS DESCRIPCION, " & EnMoneda("ISNULL(CI.IMPORTE, 0)", "CI") & " AS IMPORTE " &
            "FROM CAJAINGRESOS CI INNER JOIN CAJA C ON C.NUMCAJA = CI.NUMCAJA WHERE CI.CODEMPRESA = @EMPRESA " & condicionesIngreso & " UNION ALL " &
            "SELECT 'EGRESOS', CE.CODAPERTURA, ISNULL(RTRIM(TE.DESTIPOEGRESO), '') + ' ' + ISNULL(RTRIM(CE.OBSERVACION), ''), -" & EnMoneda("ISNULL(CE.IMPORTE, 0)", "CE") & " " &
            "FROM CAJAEGRESOS CE INNER JOIN CAJA C ON C.NUMCAJA = CE.NUMCAJA LEFT JOIN TIPOEGRESO TE ON TE.CODTIPOEGRESO = CE.CODTIPOEGRESO WHERE CE.CODEMPRESA = @EMPRESA " & condicionesEgreso & " UNION ALL " &
            "SELECT 'VENTAS', V.CODAPERTURA, RTRIM(V.NUMVENTA), " & EnMoneda("ISNULL(V.TOTALVENTA, 0)", "V") & " " &
            "FROM (SELECT VE.*, CI.CODAPERTURA, CI.NUMCAJA FROM VENTAS VE INNER JOIN CAJAFACTURASCOBRADAS CF ON CF.CODVENTA = VE.CODVENTA INNER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = CF.CODINGRESO) V " &
            "INNER JOIN CAJA C ON C.NUMCAJA = V.NUMCAJA WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condicionesVenta & ") X ORDER BY CONCEPTO, CODAPERTURA",
            ConMoneda(moneda, cotizacion, decimales, "CAJA", caja, "FECHA", fecha, "MONEDA", desMoneda))
    End Function

    ''' <summary>
    ''' Planilla Mensual: each day's sales (V) of the branches (S) and sellers (VE) of the conditions
    ''' by kind of sale, what the registers took in (CI, for the sales of those sellers) and, when
    ''' condicionesDevolucion is given, the returns (D).
    ''' </summary>
    Public Function infPlanillaMensual(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                       ByVal condicionesVenta As String, ByVal condicionesIngreso As String, ByVal condicionesDevolucion As String) As DataSet
        Return LlenarInforme("PlanillaMensual", "SELECT NUMSUCURSAL, DESSUCURSAL, DIA, CONVERT(VARCHAR(10), DIA, 103) AS FECHA, CONCEPTO, SUM(IMPORTE) AS IMPORTE FROM (" &
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, CAST(V.FECHAVENTA AS DATE) AS DIA, " &
            "CASE WHEN ISNULL(V.MODALIDADPAGO, 0) = 2 THEN 'VENTAS CREDITO' ELSE 'VENTAS CONTADO' END AS CONCEPTO, ISNULL(V.TOTALVENTA, 0) AS IMPORTE " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condicionesVenta & " UNION ALL " &
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL), CAST(CI.FECINGRESO AS DATE), 'COBRANZAS', ISNULL(CI.IMPORTE, 0) " &
            "FROM CAJAINGRESOS CI INNER JOIN CAJA C ON C.NUMCAJA = CI.NUMCAJA INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = (SELECT TOP 1 VV.CODVENDEDOR FROM CAJAFACTURASCOBRADAS CF INNER JOIN VENTAS VV ON VV.CODVENTA = CF.CODVENTA WHERE CF.CODINGRESO = CI.CODINGRESO) " &
            "WHERE CI.CODEMPRESA = @EMPRESA " & condicionesIngreso &
            If(condicionesDevolucion Is Nothing, "", " UNION ALL SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL), CAST(D.FECHADEVOLUCION AS DATE), 'DEVOLUCIONES', " &
            "-ISNULL((SELECT SUM(DD.CANTIDADDEVUELTA * DD.PRECIONETO) FROM DEVOLUCIONDETALLE DD WHERE DD.CODDEVOLUCION = D.CODDEVOLUCION), 0) " &
            "FROM DEVOLUCION D INNER JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSALCOB LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = D.CODVENDEDOR " &
            "WHERE D.CODEMPRESA = @EMPRESA " & condicionesDevolucion) &
            ") X GROUP BY NUMSUCURSAL, DESSUCURSAL, DIA, CONCEPTO ORDER BY NUMSUCURSAL, DIA, CONCEPTO",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Compras, IVA y maestros "

    ''' <summary>
    ''' Compras con Saldo a Favor: the purchases (C) of the suppliers (P) of condicion whose
    ''' instalments (FACTURAPAGAR) were paid beyond their amount, with what is in the supplier's favour.
    ''' </summary>
    Public Function InfRamgoCompraSaldoFavor(ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                             ByVal condicion As String) As DataSet
        Return LlenarInforme("CompraSaldoFavor", "SELECT RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS PROVEEDOR, " &
            "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, ISNULL(C.TOTALCOMPRA, 0) AS TOTALCOMPRA, -SUM(FP.SALDOCUOTA) AS SALDOFAVOR " &
            "FROM COMPRAS C INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR INNER JOIN FACTURAPAGAR FP ON FP.CODCOMPRA = C.CODCOMPRA " &
            "WHERE C.CODEMPRESA = @EMPRESA " & condicion & " GROUP BY P.NUMPROVEEDOR, P.APELLIDO, P.NOMBRE, C.NUMCOMPRA, C.FECHACOMPRA, C.TOTALCOMPRA " &
            "HAVING SUM(FP.SALDOCUOTA) < 0 ORDER BY P.NUMPROVEEDOR, C.FECHACOMPRA",
            "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Control de Bonificaciones: the lines given free (at no cost) in the purchases (C) of the
    ''' suppliers (PRV) of condicion, with the product and the quantity.
    ''' </summary>
    Public Function infRangoBonificacionPrvCompra(ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal numeroDesde As String, ByVal numeroHasta As String,
                                                  ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal codEmpresa As Long) As DataSet
        Return LlenarInforme("BonificacionPrvCompra", "SELECT RTRIM(PRV.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PRV.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PRV.NOMBRE, '')) AS PROVEEDOR, " &
            "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, RTRIM(PR.CODIGOBARRA) AS CODIGO, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, " &
            "D.CANTIDADCOMPRA AS CANTIDAD FROM COMPRAS C INNER JOIN PROVEEDOR PRV ON PRV.CODPROVEEDOR = C.CODPROVEEDOR " &
            "INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(D.COSTOUNITARIO, 0) = 0 " & condicion & " ORDER BY PRV.NUMPROVEEDOR, C.FECHACOMPRA, C.NUMCOMPRA",
            "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta, "DESDENUMERO", numeroDesde, "HASTANUMERO", numeroHasta,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Ventas con IVA: the sales (V) of the branches (S) and customers (CLI) of condiciones with
    ''' their exempt, taxed, VAT and total amounts.
    ''' </summary>
    Public Function infVentasIVA(ByVal codEmpresa As Long, ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                 ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String) As DataSet
        Return DeLaEmpresa(codEmpresa, empDescripcion).LlenarInforme("VentasIVA", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(V.NUMVENTA) AS NUMERO, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, " &
            "ISNULL(RTRIM(CLI.RUC), '') AS RUC, RTRIM(ISNULL(CLI.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CLI.NOMBRE, '')) AS CLIENTE, ISNULL(V.TOTALEXENTA, 0) AS EXENTA, " &
            "ISNULL(V.TOTALGRAVADA, 0) AS GRAVADA, ISNULL(V.TOTALIVA, 0) AS IVA, ISNULL(V.TOTALVENTA, 0) AS TOTAL " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN CLIENTES CLI ON CLI.CODCLIENTE = V.CODCLIENTE " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones & " ORDER BY S.NUMSUCURSAL, V.FECHAVENTA, V.NUMVENTA",
            "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

    ''' <summary>
    ''' Notas de Crédito con IVA: the returns (D) of the branches (S) and customers (CLI) of
    ''' condiciones with their net and VAT amounts, from their lines.
    ''' </summary>
    Public Function infNCIVA(ByVal codEmpresa As Long, ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                             ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String) As DataSet
        Return DeLaEmpresa(codEmpresa, empDescripcion).LlenarInforme("NCIVA", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(D.NUMDEVOLUCION) AS NUMERO, CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHA, " &
            "ISNULL(RTRIM(CLI.RUC), '') AS RUC, RTRIM(ISNULL(CLI.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CLI.NOMBRE, '')) AS CLIENTE, " &
            "ISNULL(SUM(DD.CANTIDADDEVUELTA * DD.PRECIONETO), 0) AS GRAVADA, ISNULL(SUM(DD.CANTIDADDEVUELTA * DD.IVA), 0) AS IVA, " &
            "ISNULL(SUM(DD.CANTIDADDEVUELTA * DD.PRECIOBRUTO), 0) AS TOTAL FROM DEVOLUCION D INNER JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL " &
            "LEFT JOIN CLIENTES CLI ON CLI.CODCLIENTE = D.CODCLIENTE LEFT JOIN DEVOLUCIONDETALLE DD ON DD.CODDEVOLUCION = D.CODDEVOLUCION " &
            "WHERE D.CODEMPRESA = @EMPRESA AND ISNULL(D.ESTADO, 0) <> 5 " & condiciones &
            " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, D.NUMDEVOLUCION, D.FECHADEVOLUCION, CLI.RUC, CLI.APELLIDO, CLI.NOMBRE ORDER BY S.NUMSUCURSAL, D.FECHADEVOLUCION, D.NUMDEVOLUCION",
            "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

    ''' <summary>
    ''' Máquinas Definidas: the machines (m) of the company, with their customer when one has it;
    ''' condicion keeps those with or without one, opcion names the choice in the header.
    ''' </summary>
    Public Function InfRangoMaquinasDefinidas(ByVal condicion As String, ByVal opcion As String) As DataSet
        Return LlenarInforme("MaquinasDefinidas", "SELECT RTRIM(m.NUMMAQUINA) AS NUMMAQUINA, RTRIM(m.DESMAQUINA) AS DESMAQUINA, " &
            "ISNULL((SELECT TOP 1 RTRIM(CL.NUMCLIENTE) + ' ' + RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) FROM MAQUINACLIENTE MC " &
            "INNER JOIN CLIENTES CL ON CL.CODCLIENTE = MC.CODCLIENTE WHERE MC.CODMAQUINA = m.CODMAQUINA), '') AS CLIENTE " &
            "FROM MAQUINA m WHERE m.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY m.NUMMAQUINA", "OPCION", opcion)
    End Function

    ''' <summary>
    ''' Proveedor por Producto: the stock (PS, also PRS) of each product (P) of its supplier (PRV) in
    ''' the branches (S) of condicion, by the screen's order (PROVEEDOR, RUC or CODIGOBARRA).
    ''' </summary>
    Public Function InfProveedorProducto(ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                         ByVal condicion As String, ByVal orden As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                         ByVal codEmpresa As Long) As DataSet
        Return LlenarInforme("ProveedorProducto", "SELECT * FROM (SELECT RTRIM(PRV.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PRV.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PRV.NOMBRE, '')) AS PROVEEDOR, " &
            "ISNULL(RTRIM(PRV.RUC), '') AS RUC, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "ISNULL(PS.CANTIDAD, 0) AS CANTIDAD FROM PRODUCTOS P INNER JOIN PROVEEDOR PRV ON PRV.CODPROVEEDOR = P.CODPROVEEDOR " &
            "INNER JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO INNER JOIN PRODUCTOSUCURSAL PRS ON PRS.CODPRODUCTO = PS.CODPRODUCTO AND PRS.CODSUCURSAL = PS.CODSUCURSAL " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL WHERE P.CODEMPRESA = @EMPRESA " & condicion & ") X" & Ordenado("PROVEEDOR, CODIGOBARRA, NUMSUCURSAL", orden),
            "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta, "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta,
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

#End Region

#Region " Movimientos, IVA a pagar, inventarios y reposiciones "

    ''' <summary>
    ''' Pago de IVA: for each branch of the codes desde-hasta (either may be 0 for no bound), the VAT
    ''' of its sales (debit) and of its purchases (credit) in the dates (dd/mm/yyyy, either may be
    ''' empty), and what is left to pay.
    ''' </summary>
    Public Function infRangoPAgoIVA(ByVal sucursalDesde As Object, ByVal sucursalHasta As Object, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim rango As String = If(Val(sucursalDesde & "") > 0, "AND S.CODSUCURSAL >= @DESDE ", "") & If(Val(sucursalHasta & "") > 0, "AND S.CODSUCURSAL <= @HASTA ", "")
        Dim fechas As String = If(IsDate(fechaDesde), "AND {0} >= @FECHADESDE ", "") & If(IsDate(fechaHasta), "AND {0} < DATEADD(DAY, 1, @FECHAHASTA) ", "")
        Return LlenarInforme("PagoIVA", "SELECT NUMSUCURSAL, DESSUCURSAL, SUM(DEBITO) AS IVADEBITO, SUM(CREDITO) AS IVACREDITO, SUM(DEBITO) - SUM(CREDITO) AS IVAPAGAR FROM (" &
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(V.TOTALIVA, 0) AS DEBITO, 0 AS CREDITO FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & rango & String.Format(fechas, "V.FECHAVENTA") & " UNION ALL " &
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL), 0, ISNULL(C.TOTALIVA, 0) FROM COMPRAS C INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "WHERE C.CODEMPRESA = @EMPRESA " & rango & String.Format(fechas, "C.FECHACOMPRA") & ") X GROUP BY NUMSUCURSAL, DESSUCURSAL ORDER BY NUMSUCURSAL",
            "@DESDE", Val(sucursalDesde & ""), "@HASTA", Val(sucursalHasta & ""), "@FECHADESDE", If(IsDate(fechaDesde), CObj(CDate(fechaDesde)), DBNull.Value),
            "@FECHAHASTA", If(IsDate(fechaHasta), CObj(CDate(fechaHasta)), DBNull.Value), "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Resumen de Movimientos: the receipts (COBRANZAS) of the branches (S) and dates of condiciones
    ''' summed by branch and day, in the report currency.
    ''' </summary>
    Public Function InfResumenMovimientos(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal sucursalDesde As String,
                                          ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String,
                                          ByVal fechaHasta As String, ByVal condiciones As String, ByVal agrupadoPor As Byte) As DataSet
        Return LlenarInforme("ResumenMovimientos", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, CONVERT(VARCHAR(10), CB.FECHACOBRO, 103) AS FECHA, " &
            "COUNT(*) AS RECIBOS, SUM(" & EnMoneda("ISNULL(CB.IMPORTECOBRO, 0)", "CB") & ") AS IMPORTE " &
            "FROM COBRANZAS CB INNER JOIN SUCURSAL S ON S.CODSUCURSAL = CB.CODSUCURSAL WHERE CB.CODEMPRESA = @EMPRESA " & condiciones &
            " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, CB.FECHACOBRO ORDER BY S.NUMSUCURSAL, CB.FECHACOBRO",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Resumen de Movimientos de Clientes: the sales (V) of the branches (S), customers (CL) and
    ''' payment (condiciones) summed by customer, in the report currency; pedido names the payment.
    ''' </summary>
    Public Function InfResumenMovimientosClientes(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal sucursalDesde As String,
                                                  ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String,
                                                  ByVal fechaHasta As String, ByVal condiciones As String, ByVal desdeHasta As Byte, ByVal pedido As String) As DataSet
        Return LlenarInforme("ResumenMovimientosClientes", "SELECT RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS CLIENTE, " &
            "COUNT(*) AS VENTAS, SUM(" & EnMoneda("ISNULL(V.TOTALVENTA, 0)", "V") & ") AS IMPORTE " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones & " GROUP BY CL.NUMCLIENTE, CL.APELLIDO, CL.NOMBRE ORDER BY CL.NUMCLIENTE",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde,
                      "FECHAHASTA", fechaHasta, "PEDIDO", pedido))
    End Function

    ''' <summary>
    ''' Productos no Inventariados: the products (P) of the branches (PS, S) of condiciones that no
    ''' inventory (I, of condicionesInventario) of their branch counted, by code (orden 0) or name.
    ''' </summary>
    Public Function infProductosNoInventariados(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String, ByVal titulo As Byte, ByVal orden As Byte,
                                                ByVal condicionesInventario As String) As DataSet
        Return LlenarInforme("ProductosNoInventariados", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "ISNULL(PS.CANTIDAD, 0) AS EXISTENCIA, ISNULL(CONVERT(VARCHAR(10), PS.ULTIMOINVENTARIO, 103), '') AS ULTIMOINVENTARIO " &
            "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condiciones & " AND NOT EXISTS (SELECT 1 FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON ID.CODINVENTARIO = I.CODINVENTARIO " &
            "WHERE ID.CODPRODUCTO = P.CODPRODUCTO AND I.CODSUCURSAL = PS.CODSUCURSAL " & condicionesInventario & ") " &
            "ORDER BY S.NUMSUCURSAL, " & If(orden = 0, "P.CODIGOBARRA", "P.DESPRODUCTO"),
            "TITULO", titulo, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Reposición de Stock Vendido: what the transfers (T) of the dates sent from the branches SO to
    ''' the branches S, of the products (P) of the suppliers (PR) of condicion, summed by receiving
    ''' branch and product, with the stock it holds now.
    ''' </summary>
    Public Function infReposicionStockVendidos(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                               ByVal desOrigenDesde As String, ByVal desOrigenHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                               ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal condicion As String, ByVal titulo As Byte) As DataSet
        Return LlenarInforme("ReposicionStockVendidos", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "ISNULL(RTRIM(PR.NUMPROVEEDOR), '') AS NUMPROVEEDOR, SUM(D.CANTIDADTRANFERENCIA) AS REPUESTO, " &
            "ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = S.CODSUCURSAL), 0) AS EXISTENCIA " &
            "FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA INNER JOIN SUCURSAL SO ON SO.CODSUCURSAL = T.CODSUCURSAL " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.SUCURSALDESTINO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR " &
            "WHERE T.CODEMPRESA = @EMPRESA " & condicion & " GROUP BY S.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL, P.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, PR.NUMPROVEEDOR " &
            "ORDER BY S.NUMSUCURSAL, P.CODIGOBARRA",
            "TITULO", titulo, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
            "DESDEORIGEN", desOrigenDesde, "HASTAORIGEN", desOrigenHasta, "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta,
            "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta)
    End Function

    ''' <summary>The same replenishment, as the newer screen asks for it.</summary>
    Public Function infReposicionStockVendidosNuevo(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                    ByVal desOrigenDesde As String, ByVal desOrigenHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                    ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal condicion As String, ByVal titulo As Byte) As DataSet
        Return infReposicionStockVendidos(fechaDesde, fechaHasta, desSucursalDesde, desSucursalHasta, desOrigenDesde, desOrigenHasta, desProductoDesde, desProductoHasta,
                                          desProveedorDesde, desProveedorHasta, condicion, titulo)
    End Function

#End Region

#Region " Estadísticos "

    ''' <summary>
    ''' Estadístico de Compras por Cantidad: the quantities bought (purchases in force) of each
    ''' product in each branch and month from fechaDesde to fechaHasta (dd/MM/yyyy); the condition
    ''' uses C, S, P, F, L, R, CO (COLOR) and TA (TALLE).
    ''' </summary>
    Public Function infEstadisticoComprasCantidad(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return LlenarInforme("EstadisticoComprasCantidad", "SELECT RTRIM(MAX(S.DESSUCURSAL)) AS SUCURSAL, RTRIM(MAX(P.CODIGOBARRA)) AS CODIGOBARRA, RTRIM(MAX(P.DESPRODUCTO)) AS DESPRODUCTO, " &
            "YEAR(C.FECHACOMPRA) * 100 + MONTH(C.FECHACOMPRA) AS MES, SUM(ISNULL(D.CANTIDADCOMPRA, 0)) AS CANTIDAD " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA " &
            "LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN COLOR CO ON CO.NUMCOLOR = P.NUMCOLOR AND CO.CODEMPRESA = P.COL_CODEMPRESA " &
            "LEFT JOIN TALLE TA ON TA.NUMTALLE = P.NUMTALLE AND TA.CODEMPRESA = P.TAL_CODEMPRESA WHERE C.CODEMPRESA = @EMPRESA " &
            "AND C.FECHACOMPRA >= CAST(@DESDE AS DATETIME) AND C.FECHACOMPRA < DATEADD(DAY, 1, CAST(@HASTA AS DATETIME)) " & condicion &
            " GROUP BY C.CODSUCURSAL, D.CODPRODUCTO, YEAR(C.FECHACOMPRA) * 100 + MONTH(C.FECHACOMPRA) ORDER BY SUCURSAL, DESPRODUCTO, MES",
            "@DESDE", fechaDesde, "@HASTA", fechaHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Estadístico de Ventas por Importe: the amounts sold (sales V in force, customers CL, branch
    ''' S of condiciones) in each month from fechaDesde to fechaHasta, by customer (porSucursal
    ''' False) or by branch.
    ''' </summary>
    Public Function infEstadisticoVentasImporte(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String, ByVal porSucursal As Boolean) As DataSet
        Dim grupo As String = If(porSucursal, "S.NUMSUCURSAL AS CODIGO, RTRIM(S.DESSUCURSAL) AS DESCRIPCION",
                                 "RTRIM(CL.NUMCLIENTE) AS CODIGO, RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS DESCRIPCION")
        Return LlenarInforme("EstadisticoVentasImporte", "SELECT CODIGO, DESCRIPCION, MES, SUM(IMPORTE) AS IMPORTE FROM (" &
            "SELECT " & grupo & ", " &
            "YEAR(V.FECHAVENTA) * 100 + MONTH(V.FECHAVENTA) AS MES, ISNULL(V.TOTALVENTA, 0) AS IMPORTE FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " &
            "AND V.FECHAVENTA >= CAST(@DESDE AS DATETIME) AND V.FECHAVENTA < DATEADD(DAY, 1, CAST(@HASTA AS DATETIME)) " & condiciones &
            ") X GROUP BY CODIGO, DESCRIPCION, MES ORDER BY CODIGO, MES",
            "@DESDE", fechaDesde, "@HASTA", fechaHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Estadístico Anual de Compras y Ventas: for each product (P, F, L, R of condiciones) and
    ''' month from fechaDesde to fechaHasta, the quantities bought and sold.
    ''' </summary>
    Public Function infEstadisticoCompraVentaAnual(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String) As DataSet
        Const producto As String = "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " &
            "LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO "
        Return LlenarInforme("EstadisticoCompraVentaAnual", "SELECT CODIGOBARRA, DESPRODUCTO, MES, SUM(COMPRADO) AS COMPRADO, SUM(VENDIDO) AS VENDIDO FROM (" &
            "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, YEAR(C.FECHACOMPRA) * 100 + MONTH(C.FECHACOMPRA) AS MES, " &
            "ISNULL(D.CANTIDADCOMPRA, 0) AS COMPRADO, 0 AS VENDIDO FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA " & producto &
            "WHERE C.CODEMPRESA = @EMPRESA AND C.FECHACOMPRA >= CAST(@DESDE AS DATETIME) AND C.FECHACOMPRA < DATEADD(DAY, 1, CAST(@HASTA AS DATETIME)) " & condiciones & " UNION ALL " &
            "SELECT RTRIM(P.CODIGOBARRA), RTRIM(P.DESPRODUCTO), YEAR(V.FECHAVENTA) * 100 + MONTH(V.FECHAVENTA), 0, ISNULL(D.CANTIDADVENTA, 0) " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA " & producto &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 AND V.FECHAVENTA >= CAST(@DESDE AS DATETIME) AND V.FECHAVENTA < DATEADD(DAY, 1, CAST(@HASTA AS DATETIME)) " & condiciones &
            ") X GROUP BY CODIGOBARRA, DESPRODUCTO, MES ORDER BY CODIGOBARRA, MES",
            "@DESDE", fechaDesde, "@HASTA", fechaHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Sistemas, usuarios y descuentos "

    ''' <summary>Módulos por Sistema: the modules (M) of the systems (S) of condiciones, by system and module.</summary>
    Public Function infModuloSistema(ByVal desSistemaDesde As String, ByVal desSistemaHasta As String, ByVal condiciones As String) As DataSet
        Return LlenarInforme("ModuloSistema", "SELECT S.NUMSISTEMAS, RTRIM(S.DESSISTEMAS) AS DESSISTEMAS, M.CODMODULO, RTRIM(M.DESMODULO) AS DESMODULO " &
            "FROM MODULOS M INNER JOIN SISTEMAS S ON S.CODSISTEMAS = M.CODSISTEMAS WHERE M.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY S.NUMSISTEMAS, M.CODMODULO",
            "DESDESISTEMA", desSistemaDesde, "HASTASISTEMA", desSistemaHasta)
    End Function

    ''' <summary>
    ''' Permisos de Usuarios: what each user (U) may do (MODULOUSUARIO) in each module of the systems
    ''' (S) of condiciones, 1 where it may.
    ''' </summary>
    Public Function infPermisosUsuario(ByVal desSistema As String, ByVal desUsuario As String, ByVal condiciones As String) As DataSet
        Return LlenarInforme("PermisosUsuario", "SELECT RTRIM(U.DESUSUARIO) AS DESUSUARIO, S.NUMSISTEMAS, RTRIM(S.DESSISTEMAS) AS DESSISTEMAS, RTRIM(M.DESMODULO) AS DESMODULO, " &
            "ISNULL(MU.[SELECT], 0) AS CONSULTAR, ISNULL(MU.[INSERT], 0) AS INSERTAR, ISNULL(MU.[UPDATE], 0) AS MODIFICAR, ISNULL(MU.[DELETE], 0) AS ELIMINAR, " &
            "ISNULL(MU.[PRINT], 0) AS IMPRIMIR, ISNULL(MU.ANULAR, 0) AS ANULAR FROM MODULOUSUARIO MU INNER JOIN USUARIO U ON U.CODUSUARIO = MU.CODUSUARIO " &
            "INNER JOIN MODULOS M ON M.CODMODULO = MU.CODMODULO INNER JOIN SISTEMAS S ON S.CODSISTEMAS = M.CODSISTEMAS " &
            "WHERE MU.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY U.DESUSUARIO, S.NUMSISTEMAS, M.DESMODULO",
            "SISTEMA", desSistema, "USUARIO", desUsuario)
    End Function

    ''' <summary>
    ''' Planilla Mensual de Descuentos: each day's sales (V, dates of condicionesVenta) with their
    ''' gross amount, the discounts given and the net.
    ''' </summary>
    Public Function infPlanillaMensualDescuento(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicionesVenta As String) As DataSet
        Return LlenarInforme("PlanillaMensualDescuento", "SELECT DIA, CONVERT(VARCHAR(10), DIA, 103) AS FECHA, COUNT(*) AS VENTAS, SUM(TOTAL + DESCUENTO) AS BRUTO, " &
            "SUM(DESCUENTO) AS DESCUENTO, SUM(TOTAL) AS NETO FROM (SELECT CAST(V.FECHAVENTA AS DATE) AS DIA, ISNULL(V.TOTALVENTA, 0) AS TOTAL, " &
            "ISNULL(V.TOTALDESCUENTO, 0) AS DESCUENTO FROM VENTAS V WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condicionesVenta & ") X " &
            "GROUP BY DIA ORDER BY DIA", "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Documentos anulados y pendientes "

    ''' <summary>
    ''' Facturas Pendientes con Condición: the sales (V) of the branches (S), voucher types (TC),
    ''' numbers, dates and payment conditions (CP) of condiciones that still owe (FACTURACOBRAR), by
    ''' branch and the screen's order (", NUMVENTA", ", APELLIDO" or ", DESCOMPROBANTE").
    ''' </summary>
    Public Function infFacturasPendientesCondicion(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String, ByVal orden As String) As DataSet
        Return LlenarInforme("FacturasPendientesCondicion", "SELECT * FROM (SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(V.NUMVENTA) AS NUMVENTA, " &
            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS DESCOMPROBANTE, ISNULL(RTRIM(CP.DESCONDICION), '') AS CONDICION, " &
            "ISNULL(RTRIM(CL.APELLIDO), '') AS APELLIDO, ISNULL(RTRIM(CL.NOMBRE), '') AS NOMBRE, ISNULL(V.TOTALVENTA, 0) AS TOTAL, " &
            "(SELECT SUM(FC.SALDOCUOTA) FROM FACTURACOBRAR FC WHERE FC.CODVENTA = V.CODVENTA) AS SALDO " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN CONDICIONPAGO CP ON CP.CODCONDICION = V.CODCONDICION LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones & ") X WHERE SALDO > 0" & Ordenado("NUMSUCURSAL", If(orden, "")),
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

    ''' <summary>
    ''' Notas de Crédito Anuladas: the returns (TRA) of the branches (SD), voucher types (T) and
    ''' numbers of condiciones that were voided (ESTADO 1, as Inutilización leaves them).
    ''' </summary>
    Public Function infNotaCreditoAnulado(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String) As DataSet
        Return LlenarInforme("NotaCreditoAnulado", "SELECT SD.NUMSUCURSAL, RTRIM(SD.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTE, " &
            "RTRIM(TRA.NUMDEVOLUCION) AS NUMDEVOLUCION, CONVERT(VARCHAR(10), TRA.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, " &
            "RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS CLIENTE FROM DEVOLUCION TRA INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = TRA.CODSUCURSAL " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = TRA.CODCOMPROBANTE LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = TRA.CODCLIENTE " &
            "WHERE TRA.CODEMPRESA = @EMPRESA AND TRA.ESTADO = 1 " & condiciones & " ORDER BY SD.NUMSUCURSAL, TRA.NUMDEVOLUCION",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

#End Region

#Region " Recepciones, clientes y vendedores "

    ''' <summary>
    ''' Control de Carga de Recepciones: the receptions (CR) of the branches (S), suppliers (P),
    ''' voucher types (T), numbers and dates of condiciones, one row a line with its product and
    ''' quantity.
    ''' </summary>
    Public Function infControlCargaRecepcion(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                             ByVal condiciones As String, ByVal orden As String) As DataSet
        Return LlenarInforme("ControlCargaRecepcion", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTE, " &
            "RTRIM(CR.NUMRECEPCION) AS NUMRECEPCION, CONVERT(VARCHAR(10), CR.FECHARECEPCION, 103) AS FECHA, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " &
            "RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS PROVEEDOR, ISNULL(RTRIM(C.NUMCOMPRA), '') AS NUMCOMPROBANTE, " &
            "RTRIM(PR.CODIGOBARRA) AS CODIGO, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, D.CANTIDAD " &
            "FROM COMPRASRECEPCION CR INNER JOIN COMPRASRECEPCIONDETALLE D ON D.CODRECEPCION = CR.CODRECEPCION INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = CR.CODSUCURSAL LEFT JOIN PROVEEDOR P ON P.CODPROVEEDOR = CR.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = CR.CODCOMPROBANTE LEFT JOIN COMPRAS C ON C.CODCOMPRA = D.CODCOMPRA " &
            "WHERE CR.CODEMPRESA = @EMPRESA " & condiciones & Ordenado("S.NUMSUCURSAL, CR.FECHARECEPCION, NUMRECEPCION", orden),
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Compras por Cliente: what each customer (CLI) bought in the sales (V) of the branches (S) and
    ''' dates of condiciones, one row a sale.
    ''' </summary>
    Public Function infCompraCliente(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String, ByVal orden As String) As DataSet
        Return LlenarInforme("CompraCliente", "SELECT RTRIM(CLI.NUMCLIENTE) AS NUMCLIENTE, RTRIM(ISNULL(CLI.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CLI.NOMBRE, '')) AS CLIENTE, " &
            "S.NUMSUCURSAL, RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, ISNULL(V.TOTALVENTA, 0) AS TOTAL " &
            "FROM VENTAS V INNER JOIN CLIENTES CLI ON CLI.CODCLIENTE = V.CODCLIENTE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones & Ordenado("CLI.NUMCLIENTE, V.FECHAVENTA", orden),
            "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Acumulados por Vendedor: what each seller (VN) sold of the lines (L) and groups (R) in the
    ''' sales (V) of the branches (S) and dates of condiciones, summed by seller, line and group.
    ''' </summary>
    Public Function infAcumuladosPorVendedor(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                             ByVal condiciones As String) As DataSet
        Return LlenarInforme("AcumuladosPorVendedor", "SELECT RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS DESVENDEDOR, ISNULL(RTRIM(L.DESLINEA), '') AS DESLINEA, " &
            "ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, SUM(D.CANTIDADVENTA) AS CANTIDAD, SUM(D.CANTIDADVENTA * D.PRECIOVENTABRUTO) AS IMPORTE " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN VENDEDOR VN ON VN.CODVENDEDOR = V.CODVENDEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones &
            " GROUP BY VN.NUMVENDEDOR, VN.DESVENDEDOR, L.DESLINEA, R.DESRUBRO ORDER BY VN.NUMVENDEDOR, DESLINEA, DESRUBRO",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta)
    End Function

#End Region

#Region " Producción "

    ''' <summary>
    ''' Control de Carga de Órdenes de Producción: the orders (OP) of the branches (S), suppliers (P),
    ''' voucher types (T), numbers and dates of condiciones, one row a line with its product.
    ''' </summary>
    Public Function infControlCargaOrdenProduccion(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                   ByVal condiciones As String, ByVal orden As String) As DataSet
        Return ControlCargaProduccion("ControlCargaOrdenProduccion", "OP.NUMEROOP", "OP.FECHAOP", "ORDENPRODUCCION OP INNER JOIN ORDENPRODUCCIONDETALLE D ON D.CODORDENPRODUCCION = OP.CODORDENPRODUCCION ",
                                      desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, condiciones, orden)
    End Function

    ''' <summary>Control de Carga de Ingreso de Productos Terminados: the entries (OP) of condiciones, one row a line with its product.</summary>
    Public Function infControlCargaIngProdTerminado(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                    ByVal condiciones As String, ByVal orden As String) As DataSet
        Return ControlCargaProduccion("ControlCargaIngProdTerminado", "OP.NUMCOMPROBANTE", "OP.FECHACOMPROBANTE",
                                      "PRODUCCIONINGRESOPRODUCTO OP INNER JOIN PRODUCCIONINGRESOPRODUCTODET D ON D.CODINGRESOPROTER = OP.CODINGRESOPROTER ",
                                      desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, condiciones, orden)
    End Function

    ''' <summary>The lines (D, with CODPRODUCTO and CANTIDAD) of the documents OP of desde, with their branch, supplier and voucher type.</summary>
    Private Function ControlCargaProduccion(ByVal tabla As String, ByVal numero As String, ByVal fecha As String, ByVal desde As String, ByVal desSucursalDesde As String,
                                            ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String,
                                            ByVal orden As String) As DataSet
        Return LlenarInforme(tabla, "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTE, RTRIM(" & numero & ") AS NUMERO, " &
            "CONVERT(VARCHAR(10), " & fecha & ", 103) AS FECHA, ISNULL(RTRIM(P.NUMPROVEEDOR), '') AS NUMPROVEEDOR, RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS PROVEEDOR, " &
            "RTRIM(PR.CODIGOBARRA) AS CODIGO, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, D.CANTIDAD FROM " & desde &
            "INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = D.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = OP.CODSUCURSAL LEFT JOIN PROVEEDOR P ON P.CODPROVEEDOR = OP.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = OP.CODCOMPROBANTE WHERE OP.CODEMPRESA = @EMPRESA " & condiciones &
            Ordenado("S.NUMSUCURSAL, " & fecha & ", NUMERO", orden),
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Existencia por referencia "

    ''' <summary>
    ''' Existencia por Referencia: the products (P) of the references of condiciones with their colour,
    ''' size and stock in every branch, kept by condicionExistencia (positive, negative or zero stock,
    ''' in all branches or in one); condiciones ends with the screen's ORDER BY (CODIGOORIGINAL,
    ''' DESPRODUCTO, DESCOLOR, DESTALLE) when it has one.
    ''' </summary>
    Public Function infExistenciaPorReferencia(ByVal referenciaDesde As String, ByVal referenciaHasta As String, ByVal condiciones As String, ByVal condicionExistencia As String) As DataSet
        Dim orden As Integer = condiciones.IndexOf(" ORDER BY ", StringComparison.OrdinalIgnoreCase)
        Dim filtro As String = If(orden < 0, condiciones, condiciones.Substring(0, orden))
        Return LlenarInforme("ExistenciaPorReferencia", "SELECT RTRIM(P.CODIGOORIGINAL) AS CODIGOORIGINAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(RTRIM(CO.DESCOLOR), '') AS DESCOLOR, ISNULL(RTRIM(TA.DESTALLE), '') AS DESTALLE, " &
            "ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO), 0) AS EXISTENCIA FROM PRODUCTOS P " &
            "LEFT JOIN COLOR CO ON CO.NUMCOLOR = P.NUMCOLOR AND CO.CODEMPRESA = P.COL_CODEMPRESA LEFT JOIN TALLE TA ON TA.NUMTALLE = P.NUMTALLE AND TA.CODEMPRESA = P.TAL_CODEMPRESA " &
            "WHERE P.CODEMPRESA = @EMPRESA " & filtro & condicionExistencia & If(orden < 0, " ORDER BY CODIGOORIGINAL", condiciones.Substring(orden)),
            "DESDEREFERENCIA", referenciaDesde, "HASTAREFERENCIA", referenciaHasta)
    End Function

#End Region

#Region " Cheques de caja "

    ''' <summary>
    ''' Cheques Especiales: the cheques that the registers (C) of condicionesIngreso received with
    ''' their income (I) and those that they paid out (E, CAJAEGRESOS with a cheque number) in
    ''' condicionesEgreso, by register and date.
    ''' </summary>
    Public Function infRangoPlanillaCaja(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicionesIngreso As String, ByVal condicionesEgreso As String) As DataSet
        Return LlenarInforme("PlanillaCaja", "SELECT * FROM (SELECT 'RECIBIDO' AS TIPO, RTRIM(C.NUMEROCAJA) AS NUMEROCAJA, I.FECINGRESO AS FECHAORDEN, " &
            "CONVERT(VARCHAR(10), I.FECINGRESO, 103) AS FECHA, RTRIM(CH.NUMCHEQUE) AS NUMCHEQUE, ISNULL(RTRIM(B.DESBANCO), '') AS BANCO, " &
            "ISNULL(RTRIM(CH.LIBRADOR), '') AS LIBRADOR, ISNULL(CH.IMPORTE, 0) AS IMPORTE FROM CAJACHEQUESRECIBIDOS CH INNER JOIN CAJAINGRESOS I ON I.CODINGRESO = CH.CODINGRESO " &
            "INNER JOIN CAJA C ON C.NUMCAJA = I.NUMCAJA LEFT JOIN BANCO B ON B.CODBANCO = CH.CODBANCO WHERE C.CODEMPRESA = @EMPRESA " & condicionesIngreso & " UNION ALL " &
            "SELECT 'EMITIDO', RTRIM(C.NUMEROCAJA), E.FECHAMOVIMIENTO, CONVERT(VARCHAR(10), E.FECHAMOVIMIENTO, 103), RTRIM(E.NUMCHEQUE), '', ISNULL(RTRIM(E.OBSERVACION), ''), " &
            "ISNULL(E.IMPORTE, 0) FROM CAJAEGRESOS E INNER JOIN CAJA C ON C.NUMCAJA = E.NUMCAJA " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(E.NUMCHEQUE, '') <> '' " & condicionesEgreso & ") X ORDER BY NUMEROCAJA, FECHAORDEN, TIPO",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Resumen por sucursal "

    ''' <summary>
    ''' Resumen por Sucursal: for each branch (S) and day, what its registers (C) took in (CI, of
    ''' condiciones) and the sales they collected (V, of condicionVenta).
    ''' </summary>
    Public Function infRangoDiarioCaja(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String, ByVal condicionVenta As String) As DataSet
        Return LlenarInforme("DiarioCaja", "SELECT NUMSUCURSAL, DESSUCURSAL, DIA, CONVERT(VARCHAR(10), DIA, 103) AS FECHA, SUM(COBRADO) AS COBRADO, SUM(VENDIDO) AS VENDIDO FROM (" &
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, CAST(CI.FECINGRESO AS DATE) AS DIA, ISNULL(CI.IMPORTE, 0) AS COBRADO, 0 AS VENDIDO " &
            "FROM CAJAINGRESOS CI INNER JOIN CAJA C ON C.NUMCAJA = CI.NUMCAJA INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "WHERE CI.CODEMPRESA = @EMPRESA " & condiciones & " UNION ALL " &
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL), CAST(V.FECHAVENTA AS DATE), 0, ISNULL(V.TOTALVENTA, 0) FROM VENTAS V " &
            "INNER JOIN CAJAFACTURASCOBRADAS CF ON CF.CODVENTA = V.CODVENTA INNER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = CF.CODINGRESO " &
            "INNER JOIN CAJA C ON C.NUMCAJA = CI.NUMCAJA INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condicionVenta & ") X GROUP BY NUMSUCURSAL, DESSUCURSAL, DIA ORDER BY NUMSUCURSAL, DIA",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Costo de compras por producto "

    ''' <summary>
    ''' Compras por Costo de Producto: for each product bought in the purchases (C) of the dates and
    ''' branches (S) of condiciones, the quantity, the lowest, highest and average unit cost and the
    ''' total.
    ''' </summary>
    Public Function infRangoCompraCostoProducto(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                ByVal condiciones As String) As DataSet
        Return LlenarInforme("CompraCostoProducto", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, SUM(D.CANTIDADCOMPRA) AS CANTIDAD, " &
            "MIN(D.COSTOUNITARIO) AS COSTOMINIMO, MAX(D.COSTOUNITARIO) AS COSTOMAXIMO, " &
            "CASE WHEN SUM(D.CANTIDADCOMPRA) = 0 THEN 0 ELSE SUM(D.CANTIDADCOMPRA * D.COSTOUNITARIO) / SUM(D.CANTIDADCOMPRA) END AS COSTOPROMEDIO, " &
            "SUM(D.CANTIDADCOMPRA * D.COSTOUNITARIO) AS TOTAL FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "WHERE C.CODEMPRESA = @EMPRESA " & condiciones & " GROUP BY P.CODIGOBARRA, P.DESPRODUCTO ORDER BY CODIGO",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Comisión por fecha "

    ''' <summary>
    ''' Comisión de Vendedores Detallada por Fecha: for each seller (VE) and day, what it sold (V, of
    ''' condiciones) less its returns (D, of condicionesDevolucion), and its commission at its
    ''' percentage (VENDEDOR.PORCOMISION).
    ''' </summary>
    Public Function infComisionFecha(ByVal desVendedorDesde As String, ByVal desVendedorHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                     ByVal condiciones As String, ByVal condicionesDevolucion As String) As DataSet
        Return LlenarInforme("ComisionFecha", "SELECT NUMVENDEDOR, DESVENDEDOR, DIA, CONVERT(VARCHAR(10), DIA, 103) AS FECHA, SUM(VENDIDO) AS VENDIDO, SUM(DEVUELTO) AS DEVUELTO, " &
            "SUM(VENDIDO) - SUM(DEVUELTO) AS NETO, PORCOMISION, ROUND((SUM(VENDIDO) - SUM(DEVUELTO)) * PORCOMISION / 100, 0) AS COMISION FROM (" &
            "SELECT VE.NUMVENDEDOR, RTRIM(VE.DESVENDEDOR) AS DESVENDEDOR, ISNULL(VE.PORCOMISION, 0) AS PORCOMISION, CAST(V.FECHAVENTA AS DATE) AS DIA, " &
            "ISNULL(V.TOTALVENTA, 0) AS VENDIDO, 0 AS DEVUELTO FROM VENTAS V INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones & " UNION ALL " &
            "SELECT VE.NUMVENDEDOR, RTRIM(VE.DESVENDEDOR), ISNULL(VE.PORCOMISION, 0), CAST(D.FECHADEVOLUCION AS DATE), 0, " &
            "ISNULL((SELECT SUM(DD.CANTIDADDEVUELTA * DD.PRECIONETO) FROM DEVOLUCIONDETALLE DD WHERE DD.CODDEVOLUCION = D.CODDEVOLUCION), 0) " &
            "FROM DEVOLUCION D INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = D.CODVENDEDOR WHERE D.CODEMPRESA = @EMPRESA " & condicionesDevolucion &
            ") X GROUP BY NUMVENDEDOR, DESVENDEDOR, PORCOMISION, DIA ORDER BY NUMVENDEDOR, DIA",
            "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Promociones y máquinas "

    ''' <summary>
    ''' Promociones: the promotions (P) of the branches (S), products (PP: NUMPRODUCTO is the
    ''' product's code) and dates and state of condicion, with their list, discount and limit.
    ''' </summary>
    Public Function infRangoPromociones(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                        ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal moneda As Integer, ByVal condicion As String, ByVal tipo As Integer) As DataSet
        Return LlenarInforme("Promociones", "SELECT RTRIM(P.NUMPROMOCION) AS NUMPROMOCION, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "PP.NUMPRODUCTO, PP.DESPRODUCTO, ISNULL(RTRIM(LP.DESLISTA), '') AS DESLISTA, CONVERT(VARCHAR(10), P.FECHA_INICIO, 103) AS FECHAINICIO, " &
            "CONVERT(VARCHAR(10), P.FECHA_FIN, 103) AS FECHAFIN, ISNULL(P.PORCEN_DESC, 0) AS PORCENTAJE, ISNULL(P.CANTIDAD, 0) AS CANTIDAD, ISNULL(P.TOTAL_LIM_DESC, 0) AS LIMITE, " &
            "ISNULL(P.UTILIZADO_DESC, 0) AS UTILIZADO, ISNULL(P.SALDO_DESC, 0) AS SALDO, CASE ISNULL(P.ESTADO, 0) WHEN 0 THEN 'ACTIVO' ELSE 'INACTIVO' END AS ESTADO " &
            "FROM PROMOCION P INNER JOIN (SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS NUMPRODUCTO, RTRIM(DESPRODUCTO) AS DESPRODUCTO FROM PRODUCTOS) PP ON PP.CODPRODUCTO = P.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL LEFT JOIN TIPOLISTA LP ON LP.CODLISTA = P.CODLISTA " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY NUMSUCURSAL, NUMPROMOCION",
            "TIPO", tipo, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>Máquinas, cantidades: what the machines of each customer served (MAQUINACONSUMO) in the sales of the dates, by customer and machine.</summary>
    Public Function infRangoMaquinasCant(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                         ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                         ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                         ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                         ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return ConsumoMaquinas("MaquinasCant", "CL.NUMCLIENTE, CL.APELLIDO, CL.NOMBRE, M.NUMMAQUINA, M.DESMAQUINA", "RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " &
            "ISNULL(RTRIM(CL.APELLIDO), '') + ' ' + ISNULL(RTRIM(CL.NOMBRE), '') AS DESCLIENTE, RTRIM(M.NUMMAQUINA) AS NUMMAQUINA, RTRIM(M.DESMAQUINA) AS DESMAQUINA",
            "NUMCLIENTE, NUMMAQUINA", condicion, fechaDesde, fechaHasta, tipo, desClienteDesde, desClienteHasta, desVendedorDesde, desVendedorHasta)
    End Function

    ''' <summary>Máquinas, totales: the same, one row a machine.</summary>
    Public Function infRangoMaquinasCantTotal(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                              ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                              ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                              ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                              ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return ConsumoMaquinas("MaquinasCantTotal", "M.NUMMAQUINA, M.DESMAQUINA", "RTRIM(M.NUMMAQUINA) AS NUMMAQUINA, RTRIM(M.DESMAQUINA) AS DESMAQUINA", "NUMMAQUINA",
                               condicion, fechaDesde, fechaHasta, tipo, desClienteDesde, desClienteHasta, desVendedorDesde, desVendedorHasta)
    End Function

    ''' <summary>
    ''' The sums of each kind of cup that the machines (M) served in the sales (V) of the dates, by
    ''' the columns of grupo (shown as columnas), for the customers (CL, city C, seller VE) of condicion.
    ''' </summary>
    Private Function ConsumoMaquinas(ByVal tabla As String, ByVal grupo As String, ByVal columnas As String, ByVal orden As String, ByVal condicion As String,
                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal tipo As Integer, ByVal desClienteDesde As String, ByVal desClienteHasta As String,
                                     ByVal desVendedorDesde As String, ByVal desVendedorHasta As String) As DataSet
        Return LlenarInforme(tabla, "SELECT " & columnas & ", SUM(ISNULL(MCO.CORTO, 0)) AS CORTO, SUM(ISNULL(MCO.LARGO, 0)) AS LARGO, SUM(ISNULL(MCO.CORTADO, 0)) AS CORTADO, " &
            "SUM(ISNULL(MCO.CLECHE, 0)) AS CLECHE, SUM(ISNULL(MCO.CAPU, 0)) AS CAPU, SUM(ISNULL(MCO.CHOCO, 0)) AS CHOCO, SUM(ISNULL(MCO.SOLA, 0)) AS SOLA, " &
            "SUM(ISNULL(MCO.COCIDO, 0)) AS COCIDO FROM MAQUINACONSUMO MCO INNER JOIN VENTAS V ON V.CODVENTA = MCO.CODVENTA " &
            "INNER JOIN MAQUINA M ON M.CODMAQUINA = MCO.CODMAQUINA INNER JOIN CLIENTES CL ON CL.CODCLIENTE = MCO.CODCLIENTE " &
            "LEFT JOIN CIUDAD C ON C.CODCIUDAD = CL.CODCIUDAD LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = CL.CODVENDEDOR " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 AND (@DESDE IS NULL OR V.FECHAVENTA >= @DESDE) " &
            "AND (@HASTA IS NULL OR V.FECHAVENTA < DATEADD(DAY, 1, @HASTA)) " & condicion & " GROUP BY " & grupo & " ORDER BY " & orden,
            "@DESDE", Fecha(fechaDesde), "@HASTA", Fecha(fechaHasta), "TIPO", tipo, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
            "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta)
    End Function

    ''' <summary>
    ''' Máquinas por Cliente: the machines that each customer (CL, city CU, seller V) of condicion
    ''' holds (MC), those with a sale in the dates of condicionFecha.
    ''' </summary>
    Public Function infRangoMaquinasClientes(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                             ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                             ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                             ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                             ByVal moneda As Integer, ByVal condicion As String, ByVal condicionFecha As String, ByVal orden As String, ByVal decimales As Integer,
                                             ByVal tipo As Integer) As DataSet
        Return LlenarInforme("MaquinasClientes", "SELECT RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, ISNULL(RTRIM(CL.APELLIDO), '') + ' ' + ISNULL(RTRIM(CL.NOMBRE), '') AS DESCLIENTE, " &
            "ISNULL(RTRIM(CU.DESCIUDAD), '') AS DESCIUDAD, ISNULL(RTRIM(V.DESVENDEDOR), '') AS DESVENDEDOR, RTRIM(MC.NUMMAQUINA) AS NUMMAQUINA, " &
            "ISNULL(RTRIM(M.DESMAQUINA), '') AS DESMAQUINA, ISNULL(RTRIM(MC.OBSERVACION), '') AS OBSERVACION FROM MAQUINACLIENTE MC " &
            "INNER JOIN CLIENTES CL ON CL.CODCLIENTE = MC.CODCLIENTE LEFT JOIN MAQUINA M ON M.CODMAQUINA = MC.CODMAQUINA " &
            "LEFT JOIN CIUDAD CU ON CU.CODCIUDAD = CL.CODCIUDAD LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = CL.CODVENDEDOR " &
            "WHERE CL.CODEMPRESA = @EMPRESA " & condicion & condicionFecha & " ORDER BY NUMCLIENTE, NUMMAQUINA",
            "TIPO", tipo, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta,
            "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta)
    End Function

#End Region

#Region " Remisiones anuladas "

    ''' <summary>
    ''' Remisiones Anuladas: the customers' remissions (R, REMISIONCLIENTE) voided (ESTADO 1, as
    ''' Devolucion's annulment leaves them) of the branches (S), sellers (VE), numbers, voucher types
    ''' (TC) and dates of condiciones, with their total in the report's currency.
    ''' </summary>
    Public Function InfRemisionesAnuladas(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal sucursalDesde As String, ByVal sucursalHasta As String,
                                          ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal desMoneda As String, ByVal comprobanteDesde As String,
                                          ByVal comprobanteHasta As String, ByVal cotizacion As String, ByVal moneda As Long, ByVal desSucursalDesde As String,
                                          ByVal desSucursalHasta As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal decimales As Integer,
                                          ByVal desVendedorDesde As String, ByVal desVendedorHasta As String, ByVal condiciones As String) As DataSet
        Return LlenarInforme("RemisionesAnuladas", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS DESCOMPROBANTE, " &
            "RTRIM(R.NUMREMISIONCLIENTE) AS NUMERO, CONVERT(VARCHAR(10), R.FECHADEVOLUCION, 103) AS FECHA, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR, " &
            EnMoneda("ISNULL(R.TOTALDEVOLUCION, 0)", "R") & " AS TOTAL, ISNULL(RTRIM(R.OBSERVACION), '') AS OBSERVACION " &
            "FROM REMISIONCLIENTE R INNER JOIN SUCURSAL S ON S.CODSUCURSAL = R.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = R.CODCOMPROBANTE " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = R.CODVENDEDOR LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = R.CODCLIENTE " &
            "WHERE R.CODEMPRESA = @EMPRESA AND R.ESTADO = 1 " & condiciones & " ORDER BY NUMSUCURSAL, R.FECHADEVOLUCION, NUMERO",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde,
                      "HASTASUCURSAL", desSucursalHasta, "DESDENUMERO", numeroDesde, "HASTANUMERO", numeroHasta, "DESDECOMPROBANTE", desComprobanteDesde,
                      "HASTACOMPROBANTE", desComprobanteHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta))
    End Function

    ''' <summary>
    ''' Remisiones Anuladas (RangoRemisionAnulado): the delivery notes (VE, REMISION) voided (ESTADO
    ''' 1) of the branches (SD), voucher types (T), numbers and dates of condiciones.
    ''' </summary>
    Public Function infRemisionAnulado(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String) As DataSet
        Return LlenarInforme("RemisionAnulado", "SELECT SD.NUMSUCURSAL, RTRIM(SD.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTE, " &
            "RTRIM(VE.NUMREMISION) AS NUMREMISION, CONVERT(VARCHAR(10), VE.FECHAENTREGA, 103) AS FECHAENTREGA, " &
            "RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS CLIENTE FROM REMISION VE INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = VE.CODSUCURSAL " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = VE.CODCOMPROBANTE LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = VE.CODCLIENTE " &
            "WHERE VE.CODEMPRESA = @EMPRESA AND VE.ESTADO = 1 " & condiciones & " ORDER BY SD.NUMSUCURSAL, VE.NUMREMISION",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

#End Region

#Region " Estadístico de ventas consolidado con stock "

    ''' <summary>
    ''' Estadístico de Ventas Consolidado con Stock: for each product (P, family F, line L, rubro R)
    ''' sold in the sales (V) of the branches (S) and dates of condiciones, the quantity and amount
    ''' sold and its stock in all branches now.
    ''' </summary>
    Public Function infEstadisticoVentaConsolidadoStock(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                        ByVal condiciones As String) As DataSet
        Return LlenarInforme("EstadisticoVentaConsolidadoStock", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(RTRIM(F.DESFAMILIA), '') AS DESFAMILIA, ISNULL(RTRIM(L.DESLINEA), '') AS DESLINEA, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, " &
            "SUM(ISNULL(D.CANTIDADVENTA, 0)) AS CANTIDAD, SUM(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0)) AS IMPORTE, " &
            "ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO), 0) AS EXISTENCIA " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " &
            "LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones &
            " GROUP BY P.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, F.DESFAMILIA, L.DESLINEA, R.DESRUBRO ORDER BY DESFAMILIA, DESLINEA, DESRUBRO, CODIGOBARRA",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Entrega de mercaderías "

    ''' <summary>
    ''' Entrega de Mercaderías: each product (P, line L, rubro R) of the sales (V) of the branches
    ''' (S), sellers (VN), customers (C, segment RP), voucher types (TC), numbers and dates of
    ''' condiciones, with what was sold, what its deliveries (VENTASENTREGA) took and what is left.
    ''' </summary>
    Public Function infEntregaMercaderia(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                         ByVal condiciones As String, ByVal tipoVenta As String) As DataSet
        Return LlenarInforme("EntregaMercaderia", "SELECT NUMSUCURSAL, DESSUCURSAL, NUMVENTA, FECHAVENTA, CLIENTE, CODIGOBARRA, DESPRODUCTO, VENDIDO, ENTREGADO, VENDIDO - ENTREGADO AS PENDIENTE FROM (" &
            "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " &
            "V.FECHAVENTA AS FECHAORDEN, LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, SUM(ISNULL(D.CANTIDADVENTA, 0)) AS VENDIDO, ISNULL((SELECT SUM(E.CANTIDAD) FROM VENTASENTREGA E " &
            "WHERE E.CODVENTA = V.CODVENTA AND E.CODPRODUCTO = P.CODPRODUCTO), 0) AS ENTREGADO FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE " &
            "LEFT JOIN RUBROCLIENTE RP ON RP.CODRUBROCLIENTE = C.CODRUBROCLIENTE LEFT JOIN VENDEDOR VN ON VN.CODVENDEDOR = V.CODVENDEDOR " &
            "LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones &
            " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, V.CODVENTA, V.NUMVENTA, V.FECHAVENTA, C.APELLIDO, C.NOMBRE, P.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO" &
            ") X ORDER BY NUMSUCURSAL, FECHAORDEN, NUMVENTA, CODIGOBARRA",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TIPOVENTA", tipoVenta)
    End Function

#End Region

#Region " Comisiones por cobros "

    ''' <summary>
    ''' Comisión por Cobros, by form of payment: for each seller (VN) of condicionVendedor, what the
    ''' receipts of the dates applied to its invoices by the receipt's form of payment, and its
    ''' commission at the seller's percentage.
    ''' </summary>
    Public Function InfComisionResumenFormaPago(ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                ByVal desVendedorDesde As String, ByVal desVendedorHasta As String, ByVal decimales As Integer,
                                                ByVal condicionVendedor As String) As DataSet
        Return LlenarInforme("ComisionResumenFp", "SELECT NUMVENDEDOR, DESVENDEDOR, FORMAPAGO, PORCOMISION, SUM(IMPORTE) AS COBRADO, " &
            "ROUND(SUM(IMPORTE) * PORCOMISION / 100, @DECIMALES) AS COMISION, @DESEMPRESA AS EMPRESA FROM (SELECT VN.NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS DESVENDEDOR, " &
            "ISNULL(VN.PORCOMISION, 0) AS PORCOMISION, ISNULL((SELECT RTRIM(TF.DESFORCOBRO) FROM TIPOFORMACOBRO TF WHERE TF.CODFORCOBRO = CB.CODFORCOBRO), '') AS FORMAPAGO, " &
            "FA.IMPORTE " & Cobros() & condicionVendedor & ") X GROUP BY NUMVENDEDOR, DESVENDEDOR, FORMAPAGO, PORCOMISION ORDER BY NUMVENDEDOR, FORMAPAGO",
            "@CODEMPRESA", codEmpresa, "@DESEMPRESA", desEmpresa, "@DECIMALES", decimales, "@DESDE", Fecha(fechaDesde), "@HASTA", Fecha(fechaHasta),
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta)
    End Function

    ''' <summary>
    ''' Comparativo de Comisión (Cobranzas por Vendedor y Venta): for each seller (VN) of
    ''' condicionVendedor, what it sold in the dates and what the receipts of the dates applied to its
    ''' invoices, and its commission on each at its percentage.
    ''' </summary>
    Public Function infComparativoComision(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                           ByVal condicionVendedor As String) As DataSet
        Return LlenarInforme("ComparativoComision", "SELECT RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS DESVENDEDOR, ISNULL(VN.PORCOMISION, 0) AS PORCOMISION, " &
            "VENDIDO, COBRADO, ROUND(VENDIDO * ISNULL(VN.PORCOMISION, 0) / 100, 0) AS COMISIONVENTA, ROUND(COBRADO * ISNULL(VN.PORCOMISION, 0) / 100, 0) AS COMISIONCOBRO FROM (" &
            "SELECT VN.CODVENDEDOR, ISNULL((SELECT SUM(V.TOTALVENTA) FROM VENTAS V WHERE V.CODVENDEDOR = VN.CODVENDEDOR AND ISNULL(V.ESTADO, 0) <> 5 " &
            "AND V.FECHAVENTA >= @DESDE AND V.FECHAVENTA < DATEADD(DAY, 1, @HASTA)), 0) AS VENDIDO, ISNULL((SELECT SUM(FA.IMPORTE) FROM COBRANZAS CB " &
            "INNER JOIN FACTURAAFECTADA FA ON FA.CODCOBRANZA = CB.CODCOBRANZA INNER JOIN VENTAS V ON V.CODVENTA = FA.CODVENTA WHERE V.CODVENDEDOR = VN.CODVENDEDOR " &
            "AND CB.FECHACOBRO >= @DESDE AND CB.FECHACOBRO < DATEADD(DAY, 1, @HASTA)), 0) AS COBRADO FROM VENDEDOR VN WHERE VN.CODEMPRESA = @EMPRESA " & condicionVendedor &
            ") X INNER JOIN VENDEDOR VN ON VN.CODVENDEDOR = X.CODVENDEDOR WHERE VENDIDO <> 0 OR COBRADO <> 0 ORDER BY NUMVENDEDOR",
            "@DESDE", Fecha(fechaDesde), "@HASTA", Fecha(fechaHasta), "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
            "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta)
    End Function

#End Region

#Region " Productos y componentes "

    ''' <summary>
    ''' Control de Productos/Componentes: the products (P) of the codes of condiciones that have a
    ''' recipe (PRODUCCIONRECETA) with, in detail (detalle 1), each component (C) and its quantity,
    ''' or (2) a row a product with how many components it has.
    ''' </summary>
    Public Function infControlProdComponentes(ByVal desde As String, ByVal hasta As String, ByVal condiciones As String, ByVal detalle As Long) As DataSet
        Dim desdeReceta As String = "FROM PRODUCTOS P INNER JOIN PRODUCCIONRECETA RE ON RE.CODPRODUCTO = P.CODPRODUCTO INNER JOIN PRODUCCIONRECETADET D ON D.CODRECETA = RE.CODRECETA " &
            "INNER JOIN PRODUCTOS C ON C.CODPRODUCTO = D.CODPRODUCTO WHERE P.CODEMPRESA = @EMPRESA " & condiciones
        Dim consulta As String
        If detalle = 1 Then
            consulta = "SELECT RTRIM(P.CODIGOORIGINAL) AS CODIGOORIGINAL, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, RTRIM(RE.NUMRECETA) AS NUMRECETA, " &
                "RTRIM(C.CODIGOORIGINAL) AS CODIGOCOMPONENTE, RTRIM(C.DESPRODUCTO) AS DESCOMPONENTE, ISNULL(D.CANTIDAD, 0) AS CANTIDAD " & desdeReceta &
                " ORDER BY CODIGOORIGINAL, NUMRECETA, CODIGOCOMPONENTE"
        Else
            consulta = "SELECT RTRIM(P.CODIGOORIGINAL) AS CODIGOORIGINAL, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, COUNT(*) AS COMPONENTES " & desdeReceta &
                " GROUP BY P.CODIGOORIGINAL, P.DESPRODUCTO ORDER BY CODIGOORIGINAL"
        End If
        Return LlenarInforme("ControlProdComponentes", consulta, "DESDE", desde, "HASTA", hasta, "DETALLE", detalle)
    End Function

#End Region

#Region " Control de documentos "

    ''' <summary>
    ''' Control de Documentos: the sales (V) of the branches (S), dates, numbers, voucher types (TC),
    ''' sellers (VE) and customers' segments (RP) of condiciones, each with its total, what is owed
    ''' of it and whether it was voided (ESTADO 1); conSaldo keeps those with a balance, anulados
    ''' the voided ones.
    ''' </summary>
    Public Function infControlDocumentos(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                         ByVal condiciones As String, ByVal conSaldo As Boolean, ByVal anulados As Boolean) As DataSet
        Return LlenarInforme("ControlDocumentos", "SELECT * FROM (SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS DESCOMPROBANTE, RTRIM(V.NUMVENTA) AS NUMVENTA, V.FECHAVENTA AS FECHAORDEN, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR, ISNULL(V.TOTALVENTA, 0) AS TOTAL, " &
            "ISNULL((SELECT SUM(FC.SALDOCUOTA) FROM FACTURACOBRAR FC WHERE FC.CODVENTA = V.CODVENTA), 0) AS SALDO, " &
            "CASE ISNULL(V.ESTADO, 0) WHEN 1 THEN 'ANULADO' ELSE '' END AS ESTADO FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN RUBROCLIENTE RP ON RP.CODRUBROCLIENTE = CL.CODRUBROCLIENTE " &
            "WHERE V.CODEMPRESA = @EMPRESA " & If(anulados, "AND V.ESTADO = 1 ", "") & condiciones & ") X " & If(conSaldo, "WHERE SALDO > 0 ", "") &
            "ORDER BY NUMSUCURSAL, FECHAORDEN, NUMVENTA",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Movimientos extraordinarios "

    ''' <summary>
    ''' Movimientos Extraordinarios: the stock movements outside purchases and sales, the adjustments
    ''' (A) of the branches (S) of the company, a row a product, with their voucher, quantity and cost;
    ''' in the order of orden (the screen's columns), else by branch and voucher.
    ''' </summary>
    Public Function infMovimientosExtraordinarios(ByVal condiciones As String, ByVal orden As String) As DataSet
        Return LlenarInforme("MovimientosExtraordinarios", "SELECT * FROM (SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(A.NUMAJUSTE) AS NROCOMPROBANTE, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHA, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DETALLE, ISNULL(D.CANTIDADAJUSTE, 0) AS CANTIDAD, " &
            "ISNULL(D.CANTIDADAJUSTE, 0) * ISNULL(D.COSTOPROMEDIO, 0) AS TOTALMOVIMIENTO FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = A.CODCOMPROBANTE WHERE A.CODEMPRESA = @EMPRESA " & condiciones & ") X" &
            Ordenado("NUMSUCURSAL, NROCOMPROBANTE", orden))
    End Function

#End Region

#Region " Comisión de profesionales "

    ''' <summary>
    ''' Comisión de Profesionales: the sales (V) of the dates of condiciones that name a professional
    ''' (CP, the customer CODCLIENTEPROFESIONAL), with the professional's commission at the sale's
    ''' percentage (COMISIONPROFESIONAL); by professional, then in the screen's order.
    ''' </summary>
    Public Function infComisionProfesionales(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                             ByVal condiciones As String, ByVal orden As String) As DataSet
        Return LlenarInforme("ComisionProfesionales", "SELECT * FROM (SELECT RTRIM(CP.NUMCLIENTE) AS NUMPROFESIONAL, " &
            "LTRIM(RTRIM(ISNULL(CP.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CP.NOMBRE, ''))) AS PROFESIONAL, ISNULL(RTRIM(TC.NUMTIPOCOMPRO), '') AS NUMTIPOCOMPROORDEN, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, V.FECHAVENTA AS FECHAVENTAORDEN, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTEORDEN, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, ISNULL(V.TOTALVENTA, 0) AS TOTALVENTA, " &
            "ISNULL(V.COMISIONPROFESIONAL, 0) AS PORCENTAJE, ROUND(ISNULL(V.TOTALVENTA, 0) * ISNULL(V.COMISIONPROFESIONAL, 0) / 100, 0) AS COMISION " &
            "FROM VENTAS V INNER JOIN CLIENTES CP ON CP.CODCLIENTE = V.CODCLIENTEPROFESIONAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 1 " & condiciones & ") X" &
            Ordenado("NUMPROFESIONAL", orden), "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Productos bonificados "

    ''' <summary>
    ''' Productos Bonificados: the lines (VD) of the sales (V) of the branches (S), customers (CLI,
    ''' route R), products (PRO, supplier P), sellers (VEN) and dates of condiciones that carry a
    ''' discount (condiciones: 100% given, or a part granted), with what the discount took.
    ''' </summary>
    Public Function infRangoBonificados(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                        ByVal condiciones As String, ByVal titulo As String) As DataSet
        Return LlenarInforme("Bonificados", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(V.NUMVENTA) AS NUMVENTA, " &
            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, RTRIM(CLI.NUMCLIENTE) AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(CLI.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CLI.NOMBRE, ''))) AS CLIENTE, " &
            "ISNULL(RTRIM(VEN.DESVENDEDOR), '') AS DESVENDEDOR, RTRIM(PRO.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PRO.DESPRODUCTO) AS DESPRODUCTO, ISNULL(VD.CANTIDADVENTA, 0) AS CANTIDAD, " &
            "ISNULL(VD.PRECIOVENTABRUTO, 0) AS PRECIO, ISNULL(VD.[DESC], 0) AS DESCUENTO, " &
            "ROUND(ISNULL(VD.CANTIDADVENTA, 0) * ISNULL(VD.PRECIOVENTABRUTO, 0) * ISNULL(VD.[DESC], 0) / 100, 0) AS BONIFICADO " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = VD.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN CLIENTES CLI ON CLI.CODCLIENTE = V.CODCLIENTE LEFT JOIN RUTAS R ON R.CODRUTA = CLI.CODRUTA " &
            "LEFT JOIN PROVEEDOR P ON P.CODPROVEEDOR = PRO.CODPROVEEDOR LEFT JOIN VENDEDOR VEN ON VEN.CODVENDEDOR = V.CODVENDEDOR " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 1 " & condiciones & " ORDER BY NUMSUCURSAL, V.FECHAVENTA, NUMVENTA, VD.LINEANUMERO",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULO", titulo)
    End Function

#End Region

#Region " Etiquetas de clientes "

    ''' <summary>
    ''' Etiquetas de Clientes: the address labels of the customers (C) that condicion names (their
    ''' numbers joined by OR; all of the company when it is empty), in the screen's order.
    ''' </summary>
    Public Function infEtiquetas(ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                 ByVal desCobradorDesde As String, ByVal desCobradorHasta As String, ByVal desTipoDesde As String, ByVal desTipoHasta As String,
                                 ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desZonaDesde As String, ByVal desZonaHasta As String,
                                 ByVal desRubroHasta As String, ByVal desRubroDesde As String, ByVal desListaDesde As String, ByVal desListaHasta As String,
                                 ByVal moneda As Integer, ByVal condicion As String, ByVal orden As String, ByVal ordenNum As Byte, ByVal tipo As Byte) As DataSet
        Return LlenarInforme("Etiquetas", "SELECT RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, ISNULL(RTRIM(C.NOMBRE), '') AS NOMBRE, " &
            "LTRIM(ISNULL(RTRIM(C.APELLIDO), '') + ' ' + ISNULL(RTRIM(C.NOMBRE), '')) AS DESCLIENTE, ISNULL(RTRIM(C.RUC), '') AS RUC, ISNULL(RTRIM(C.DIRECCION), '') AS DIRECCION, " &
            "ISNULL(RTRIM(C.TELEFONO), '') AS TELEFONO, ISNULL(RTRIM(CI.DESCIUDAD), '') AS DESCIUDAD FROM CLIENTES C LEFT JOIN CIUDAD CI ON CI.CODCIUDAD = C.CODCIUDAD " &
            "WHERE C.CODEMPRESA = @EMPRESA " & If(condicion = "", "", "AND (" & condicion & ") ") & Ordenado("NUMCLIENTE", orden), "TIPO", CInt(tipo))
    End Function

#End Region

#Region " Errores de depósito "

    ''' <summary>
    ''' Errores de Depósito: the errors found when checking the sales (V) out of the warehouse
    ''' (DE, DEPOSITOERROR: the sale's preparer PR and controller CN, customer C) of the ranges of
    ''' condicion; in detail a row a product wrong (DEPOSITOERRORDETALLE), in summary (resumen) how
    ''' many errors each preparer and controller made.
    ''' </summary>
    Public Function infRangoDepositoErrores(ByVal condicion As String, ByVal desPreparadorDesde As String, ByVal desPreparadorHasta As String, ByVal desControladorDesde As String,
                                            ByVal desControladorHasta As String, ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal ventaDesde As String,
                                            ByVal ventaHasta As String, ByVal errorDesde As String, ByVal errorHasta As String, ByVal ventaFechaDesde As String,
                                            ByVal ventaFechaHasta As String, ByVal codEmpresa As Long, ByVal resumen As Boolean) As DataSet
        Dim desde As String = "FROM DEPOSITOERROR DE INNER JOIN VENTAS V ON V.CODVENTA = DE.CODVENTA LEFT JOIN PREPARADOR PR ON PR.CODPREPARADOR = V.CODPREPARADOR " &
            "LEFT JOIN CONTROLADOR CN ON CN.CODCONTROLADOR = V.CODCONTROLADOR LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE "
        Dim donde As String = "WHERE V.CODEMPRESA = @EMPRESA " & condicion
        Dim personas As String = "ISNULL(RTRIM(PR.NUMPREPARADOR), '') AS NUMPREPARADOR, ISNULL(RTRIM(PR.DESPREPARADOR), '') AS DESPREPARADOR, " &
            "ISNULL(RTRIM(CN.NUMCONTROLADOR), '') AS NUMCONTROLADOR, ISNULL(RTRIM(CN.DESCONTROLADOR), '') AS DESCONTROLADOR"
        Dim consulta As String
        If resumen Then
            consulta = "SELECT NUMPREPARADOR, DESPREPARADOR, NUMCONTROLADOR, DESCONTROLADOR, COUNT(*) AS ERRORES FROM (SELECT " & personas & " " & desde & donde &
                ") X GROUP BY NUMPREPARADOR, DESPREPARADOR, NUMCONTROLADOR, DESCONTROLADOR ORDER BY NUMPREPARADOR, NUMCONTROLADOR"
        Else
            consulta = "SELECT " & personas & ", RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " &
                "CONVERT(VARCHAR(10), DE.FECHAERROR, 103) AS FECHAERROR, LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, " &
                "ISNULL(RTRIM(P.CODIGOBARRA), '') AS CODIGOBARRA, ISNULL(RTRIM(DD.DESCRIPCION), RTRIM(P.DESPRODUCTO)) AS DESCRIPCION, ISNULL(DD.CANTIDAD, 0) AS CANTIDAD " & desde &
                "LEFT JOIN DEPOSITOERRORDETALLE DD ON DD.CODDEPOSITOERROR = DE.CODDEPOSITOERROR LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = DD.CODPRODUCTO " & donde &
                " ORDER BY NUMPREPARADOR, DE.FECHAERROR, NUMVENTA"
        End If
        Return LlenarInforme("DepositoErrores", consulta, "DESDEPREPARADOR", desPreparadorDesde, "HASTAPREPARADOR", desPreparadorHasta, "DESDECONTROLADOR", desControladorDesde,
                             "HASTACONTROLADOR", desControladorHasta, "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "DESDEVENTA", ventaDesde, "HASTAVENTA", ventaHasta,
                             "FECHADESDE", errorDesde, "FECHAHASTA", errorHasta, "VENTADESDE", ventaFechaDesde, "VENTAHASTA", ventaFechaHasta)
    End Function

#End Region

#Region " Resumen de ventas por proveedor y laboratorio "

    ''' <summary>
    ''' Resumen de Ventas por Proveedor y Laboratorio: what the sales (V) of the branches (S),
    ''' currencies (M), voucher types (TC), dates and form of payment of condiciones sold of the
    ''' products of each supplier (PR, of condicionesProv) and laboratory (L, of condicionesLab),
    ''' in the report's currency.
    ''' </summary>
    Public Function infResumenVentasProvLab(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                            ByVal proveedorDesde As String, ByVal proveedorHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                            ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String,
                                            ByVal moneda As Long, ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As Decimal, ByVal decimales As Integer,
                                            ByVal condiciones As String, ByVal desMonedaDesde As String, ByVal desMonedaHasta As String, ByVal modalidadPago As Byte,
                                            ByVal laboratorioDesde As String, ByVal laboratorioHasta As String, ByVal desLaboratorioDesde As String, ByVal desLaboratorioHasta As String,
                                            ByVal condicionesProv As String, ByVal condicionesLab As String) As DataSet
        Return LlenarInforme("ResumenVentasProvLab", "SELECT NUMPROVEEDOR, PROVEEDOR, NUMLABORATORIO, DESLABORATORIO, SUM(CANTIDAD) AS CANTIDAD, SUM(IMPORTE) AS IMPORTE FROM (" &
            "SELECT ISNULL(RTRIM(PR.NUMPROVEEDOR), '') AS NUMPROVEEDOR, LTRIM(ISNULL(RTRIM(PR.NOMBRE), '') + ' ' + ISNULL(RTRIM(PR.APELLIDO), '')) AS PROVEEDOR, " &
            "ISNULL(RTRIM(L.NUMLABORATORIO), '') AS NUMLABORATORIO, ISNULL(RTRIM(L.DESLABORATORIO), '') AS DESLABORATORIO, ISNULL(D.CANTIDADVENTA, 0) AS CANTIDAD, " &
            EnMoneda("ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0)", "V") & " AS IMPORTE FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR " &
            "LEFT JOIN LABORATORIO L ON L.CODLABORATORIO = P.CODLABORATORIO WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 1 " & condiciones & condicionesProv & condicionesLab &
            ") X GROUP BY NUMPROVEEDOR, PROVEEDOR, NUMLABORATORIO, DESLABORATORIO ORDER BY NUMPROVEEDOR, NUMLABORATORIO",
            ConMoneda(moneda, CStr(cotizacion), decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                      "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta, "DESDELABORATORIO", desLaboratorioDesde, "HASTALABORATORIO", desLaboratorioHasta,
                      "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

#End Region

#Region " Resumen de ventas general "

    ''' <summary>
    ''' Resumen de Ventas General (its Excel sheet): for each product, and each seller, zone and
    ''' customer where vend, zona and cli are 1, and each month of the dates, the units and amount
    ''' sold (the sales of condiciones: S, C, VE, MC, PR) less those returned (condiciones2: S2, CL2,
    ''' VE2, MC2, PR2); table Detalle, Campo1 to Campo6 the group's columns, Campo7 the month,
    ''' Campo8 the units, Campo9 the amount, Campo10 the group's key.
    ''' </summary>
    Public Function infRangoResumenVentasGeneral(ByVal decimales As Integer, ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String,
                                                 ByVal desSucursalHasta As String, ByVal clienteDesde As String, ByVal desClienteDesde As String, ByVal clienteHasta As String,
                                                 ByVal desClienteHasta As String, ByVal vendedorDesde As String, ByVal desVendedorDesde As String, ByVal vendedorHasta As String,
                                                 ByVal desVendedorHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal marcaDesde As String,
                                                 ByVal desMarcaDesde As String, ByVal marcaHasta As String, ByVal desMarcaHasta As String, ByVal proveedorDesde As String,
                                                 ByVal desProveedorDesde As String, ByVal proveedorHasta As String, ByVal desProveedorHasta As String, ByVal condiciones As String,
                                                 ByVal condiciones2 As String, ByVal vend As Integer, ByVal zona As Integer, ByVal cli As Integer) As DataSet
        Dim vendedor As String = If(vend = 1, "ISNULL(RTRIM(VE.DESVENDEDOR), '')", "''")
        Dim zonas As String = If(zona = 1, "ISNULL(RTRIM(Z.DESZONA), '')", "''")
        Dim cliente As String = If(cli = 1, "LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')))", "''")
        Dim lineas = Function(documento As String, detalle As String, fecha As String, cantidad As String, precio As String, sufijo As String, condicion As String, signo As String) _
            "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, " & vendedor.Replace("VE.", "VE" & sufijo & ".") & " AS Campo2, " & zonas.Replace("Z.", "Z" & sufijo & ".") & " AS Campo3, " &
            cliente.Replace("C.", If(sufijo = "", "C.", "CL2.")) & " AS Campo4, ISNULL(RTRIM(F.DESFAMILIA), '') AS Campo5, RTRIM(P.DESPRODUCTO) AS Campo6, MONTH(D." & fecha & ") AS Campo7, " &
            signo & "ISNULL(L." & cantidad & ", 0) AS UNIDADES, " & signo & "ISNULL(L." & cantidad & ", 0) * ISNULL(L." & precio & ", 0) AS MONTO " &
            "FROM " & documento & " D INNER JOIN " & detalle & " L ON L.COD" & If(sufijo = "", "VENTA = D.CODVENTA", "DEVOLUCION = D.CODDEVOLUCION") &
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = L.CODPRODUCTO INNER JOIN SUCURSAL S" & sufijo & " ON S" & sufijo & ".CODSUCURSAL = D.CODSUCURSAL " &
            "LEFT JOIN CLIENTES " & If(sufijo = "", "C", "CL2") & " ON " & If(sufijo = "", "C", "CL2") & ".CODCLIENTE = D.CODCLIENTE " &
            "LEFT JOIN ZONA Z" & sufijo & " ON Z" & sufijo & ".CODZONA = " & If(sufijo = "", "C", "CL2") & ".CODZONA LEFT JOIN VENDEDOR VE" & sufijo & " ON VE" & sufijo & ".CODVENDEDOR = D.CODVENDEDOR " &
            "LEFT JOIN MARCA MC" & sufijo & " ON MC" & sufijo & ".CODMARCA = P.CODMARCA LEFT JOIN PROVEEDOR PR" & sufijo & " ON PR" & sufijo & ".CODPROVEEDOR = P.CODPROVEEDOR " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA WHERE D.CODEMPRESA = @EMPRESA AND ISNULL(D.ESTADO, 0) <> 1 AND (@DESDE IS NULL OR D." & fecha & " >= @DESDE) " &
            "AND (@HASTA IS NULL OR D." & fecha & " < DATEADD(DAY, 1, @HASTA)) " & condicion
        Return LlenarInforme("Detalle", "SELECT Campo1, Campo2, Campo3, Campo4, Campo5, Campo6, Campo7, ROUND(SUM(UNIDADES), 2) AS Campo8, " &
            "ROUND(SUM(MONTO), @DECIMALES) AS Campo9, Campo2 + '|' + Campo3 + '|' + Campo4 + '|' + Campo1 AS Campo10 FROM (" &
            lineas("VENTAS", "VENTASDETALLE", "FECHAVENTA", "CANTIDADVENTA", "PRECIOVENTANETO", "", condiciones, "") & " UNION ALL " &
            lineas("DEVOLUCION", "DEVOLUCIONDETALLE", "FECHADEVOLUCION", "CANTIDADDEVUELTA", "PRECIONETO", "2", condiciones2, "-") &
            ") X GROUP BY Campo1, Campo2, Campo3, Campo4, Campo5, Campo6, Campo7 ORDER BY Campo10, Campo7",
            "@DECIMALES", decimales, "@DESDE", Fecha(fechaDesde), "@HASTA", Fecha(fechaHasta), "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#End Region

#Region " Compras realizadas por los clientes "

    ''' <summary>
    ''' Compras Realizadas: the purchases that the customers (CL, of an agreement company) made, the
    ''' sales (V) of the branches (S), sellers (VN) and dates of condicionesCliente, in the report's
    ''' currency; with resumen 1 a row a customer, else a row a sale.
    ''' </summary>
    Public Function InfComprasRealizadas(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal desEmpresaConvenio As String,
                                         ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMoneda As String, ByVal condiciones1 As String,
                                         ByVal condiciones2 As String, ByVal condicionesCliente As String, ByVal moneda As Object, ByVal cotizacion As String,
                                         ByVal decimales As Integer, ByVal resEmpresa As Integer, ByVal resTitulo As Integer, ByVal resumen As Integer) As DataSet
        Dim ventas As String = "SELECT RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, V.FECHAVENTA AS FECHAORDEN, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " & EnMoneda("ISNULL(V.TOTALVENTA, 0)", "V") & " AS TOTAL " &
            "FROM VENTAS V INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN VENDEDOR VN ON VN.CODVENDEDOR = V.CODVENDEDOR WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 1 " & condiciones1 & condiciones2 & condicionesCliente
        Return DeLaEmpresa(codEmpresa, desEmpresa).LlenarInforme("ComprasRealizadas", If(resumen = 1, "SELECT NUMCLIENTE, CLIENTE, COUNT(*) AS COMPRAS, SUM(TOTAL) AS TOTAL FROM (" & ventas &
            ") X GROUP BY NUMCLIENTE, CLIENTE ORDER BY NUMCLIENTE", ventas & " ORDER BY NUMCLIENTE, FECHAORDEN"),
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "EMPRESACONVENIO", desEmpresaConvenio, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
                      "RESEMPRESA", resEmpresa, "RESTITULO", resTitulo, "RESUMEN", resumen))
    End Function

#End Region

#Region " Documentos pendientes (the customers' open invoice instalments and promissory notes) "

    ''' <summary>
    ''' Documentos Pendientes: the instalments with a balance of the customers' credit sales (FC of V,
    ''' condiciones1) and of their promissory notes (PC of P, condiciones2), with the customer (CL, its
    ''' branch S and seller VN: the sale's, else the customer's; condicionesCliente), the document's kind
    ''' (TC) and currency (M), in the report's currency; fecha1 and fecha2 are the date each kind is
    ''' listed by (tipoFecha names it), and the customer's credit limit is turned from its currency.
    ''' With resumen 1 a row a customer.
    ''' </summary>
    Public Function InfDocumentosPendientes(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal desEmpresaConvenio As String,
                                            ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal comprobanteDesde As String, ByVal comprobanteHasta As String,
                                            ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal monedaDesde As String, ByVal monedaHasta As String,
                                            ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                            ByVal desVendedorDesde As String, ByVal desVendedorHasta As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String,
                                            ByVal desMonedaDesde As String, ByVal desMonedaHasta As String, ByVal moneda As Object, ByVal monedaLimite As Long,
                                            ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String, ByVal cotizacionLimite As String,
                                            ByVal decimales As Integer, ByVal condiciones1 As String, ByVal condiciones2 As String, ByVal condicionesCliente As String,
                                            ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal tipoFecha As String, ByVal fecha1 As String,
                                            ByVal fecha2 As String, ByVal unaHoja As Integer, ByVal numMonedaReporte As String, ByVal tituloDireccion As Integer,
                                            ByVal resumen As Integer) As DataSet
        Dim cliente As String = "RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, " &
            "ISNULL(RTRIM(CL.DIRECCION), '') AS DIRECCION, ISNULL(RTRIM(CL.TELEFONO), '') AS TELEFONO, ISNULL(RTRIM(VN.DESVENDEDOR), '') AS VENDEDOR, " &
            "ROUND(CASE WHEN @MONEDA = @MONEDALIMITE THEN ISNULL(CL.LIMCREDITO, 0) ELSE ISNULL(CL.LIMCREDITO, 0) * @COTIZACIONLIMITE / @COTIZACION END, @DECIMALES) AS LIMITECREDITO, " &
            "RTRIM(TC.DESCOMPROBANTE) AS COMPROBANTE, RTRIM(M.DESMONEDA) AS MONEDADOCUMENTO, "
        Dim documentos As String = "SELECT " & cliente & "RTRIM(V.NUMVENTA) AS NUMERO, FC.CODNUMEROCUOTA AS CUOTA, " & fecha1 & " AS FECHAORDEN, " &
            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAEMISION, CONVERT(VARCHAR(10), FC.FECHAVCTO, 103) AS FECHAVENCIMIENTO, " &
            EnMoneda("ISNULL(FC.IMPORTECUOTA, 0)", "V") & " AS IMPORTE, " & EnMoneda("FC.SALDOCUOTA", "V") & " AS SALDO " &
            "FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON V.CODVENTA = FC.CODVENTA INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE INNER JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN VENDEDOR VN ON VN.CODVENDEDOR = ISNULL(V.CODVENDEDOR, CL.CODVENDEDOR) " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 AND ISNULL(FC.SALDOCUOTA, 0) > 0 " & condiciones1 & condicionesCliente & " UNION ALL " &
            "SELECT " & cliente & "RTRIM(P.NUMPAGARE), PC.NUMEROCUOTA, " & fecha2 & ", CONVERT(VARCHAR(10), P.FECHAEMISION, 103), CONVERT(VARCHAR(10), PC.FECVENCIMIENTO, 103), " &
            EnMoneda("ISNULL(PC.IMPORTE, 0)", "P") & ", " & EnMoneda("PC.SALDO", "P") & " " &
            "FROM PAGARECUOTAS PC INNER JOIN PAGARE P ON P.CODPAGARE = PC.CODPAGARE INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE " &
            "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE INNER JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = CL.CODSUCURSAL LEFT JOIN VENDEDOR VN ON VN.CODVENDEDOR = CL.CODVENDEDOR " &
            "WHERE P.CODEMPRESA = @EMPRESA AND ISNULL(PC.SALDO, 0) > 0 " & condiciones2 & condicionesCliente
        Return DeLaEmpresa(codEmpresa, desEmpresa).LlenarInforme("DocumentosPendientes", If(resumen = 1, "SELECT NUMCLIENTE, CLIENTE, DIRECCION, TELEFONO, VENDEDOR, LIMITECREDITO, COUNT(*) AS DOCUMENTOS, " &
            "SUM(IMPORTE) AS IMPORTE, SUM(SALDO) AS SALDO FROM (" & documentos & ") X GROUP BY NUMCLIENTE, CLIENTE, DIRECCION, TELEFONO, VENDEDOR, LIMITECREDITO ORDER BY NUMCLIENTE",
            "SELECT * FROM (" & documentos & ") X ORDER BY NUMCLIENTE, FECHAORDEN, NUMERO, CUOTA"),
            ConMoneda(moneda, cotizacion, decimales, "@MONEDALIMITE", monedaLimite, "@COTIZACIONLIMITE", If(IsNumeric(cotizacionLimite), CDbl(cotizacionLimite), 1.0),
                      "MONEDA", desMoneda, "EMPRESACONVENIO", desEmpresaConvenio, "TIPOFECHA", tipoFecha, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
                      "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta,
                      "DESDECOMPROBANTE", desComprobanteDesde, "HASTACOMPROBANTE", desComprobanteHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                      "UNAHOJA", unaHoja, "TITULODIRECCION", tituloDireccion, "RESUMEN", resumen))
    End Function

#End Region


#Region " Retenciones (the withholdings the customers made on their payments, or the company on its suppliers) "

    ''' <summary>
    ''' Retenciones: with tipo 1 the withholdings that the customers (CL) made on what they paid, in the
    ''' currencies (M) and dates of the screen: the withholding lines of the cash receipts (CF of CI,
    ''' condicionesContado; the customer of the invoices the receipt paid) and the withholdings of the
    ''' collections (CRT of C, condicionesCredito and condicionesCobrador); with tipo 0 the withholdings
    ''' that the company made on its suppliers' purchases (PR, supplier P, condicionesCompra), the
    ''' voided ones left out. Amounts in the report's currency (to the cent: the screen hands on no
    ''' decimals), by party and date.
    ''' </summary>
    Public Function InfRetenciones(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desDesde As String, ByVal desHasta As String,
                                   ByVal desMonedaDesde As String, ByVal desMonedaHasta As String, ByVal moneda As Object, ByVal desMoneda As String,
                                   ByVal cotizacion As String, ByVal condicionesContado As String, ByVal condicionesCredito As String, ByVal condicionesCobrador As String,
                                   ByVal condicionesCompra As String, ByVal verSaldos As Integer, ByVal tipo As Long, ByVal tipoBusqueda As Long) As DataSet
        Dim cliente As String = "RTRIM(CL.NUMCLIENTE) AS NUMERO, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS NOMBRE, ISNULL(RTRIM(CL.RUC), '') AS RUC, "
        Dim consulta As String
        If tipo = 0 Then
            consulta = "SELECT 'COMPRA' AS ORIGEN, RTRIM(P.NUMPROVEEDOR) AS NUMERO, LTRIM(RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS NOMBRE, " &
                "ISNULL(RTRIM(P.RUC), '') AS RUC, RTRIM(PR.NUMRETEN) AS RETENCION, PR.FECHA AS FECHAORDEN, CONVERT(VARCHAR(10), PR.FECHA, 103) AS FECHA, " &
                EnMoneda("ISNULL(PR.IMPORTE, 0)", "PR") & " AS IMPORTE FROM PAGORETENCION PR INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = PR.CODPROVEEDOR " &
                "INNER JOIN MONEDA M ON M.CODMONEDA = PR.CODMONEDA WHERE PR.CODEMPRESA = @EMPRESA AND ISNULL(PR.ESTADO, 0) = 0 " & condicionesCompra
        Else
            consulta = "SELECT 'CONTADO' AS ORIGEN, " & cliente & "RTRIM(CF.NUMRETENCION) AS RETENCION, CI.FECINGRESO AS FECHAORDEN, CONVERT(VARCHAR(10), CI.FECINGRESO, 103) AS FECHA, " &
                EnMoneda("ISNULL(CF.IMPORTE, 0)", "CF") & " AS IMPORTE FROM CAJAFORMACOBRO CF INNER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = CF.CODINGRESO " &
                "INNER JOIN CLIENTES CL ON CL.CODCLIENTE = (SELECT MAX(V.CODCLIENTE) FROM CAJAFACTURASCOBRADAS CFC INNER JOIN VENTAS V ON V.CODVENTA = CFC.CODVENTA WHERE CFC.CODINGRESO = CI.CODINGRESO) " &
                "INNER JOIN MONEDA M ON M.CODMONEDA = CF.CODMONEDA WHERE CI.CODEMPRESA = @EMPRESA AND ISNULL(CF.NUMRETENCION, '') <> '' " & condicionesContado & " UNION ALL " &
                "SELECT 'CREDITO', " & cliente & "RTRIM(CRT.NUMCOMPRARETEN), C.FECHACOBRO, CONVERT(VARCHAR(10), C.FECHACOBRO, 103), " &
                "ROUND(CASE WHEN CR.CODMONEDA = @MONEDA THEN ISNULL(CRT.IMPORTE, 0) ELSE ISNULL(CRT.IMPORTE, 0) * ISNULL(C.COTIZACION1, 1) / @COTIZACION END, @DECIMALES) " &
                "FROM COBRORETENCION CRT INNER JOIN COBRORETEN CR ON CR.CODCOMPRARETEN = CRT.CODCOMPRARETEN INNER JOIN COBRANZAS C ON C.CODCOBRANZA = CR.CODCOBRANZA " &
                "INNER JOIN CLIENTES CL ON CL.CODCLIENTE = C.CODCLIENTE INNER JOIN MONEDA M ON M.CODMONEDA = CR.CODMONEDA " &
                "WHERE CRT.CODEMPRESA = @EMPRESA " & condicionesCredito & condicionesCobrador
        End If
        Return LlenarInforme("Retenciones", "SELECT * FROM (" & consulta & ") X ORDER BY NUMERO, FECHAORDEN, RETENCION",
            ConMoneda(moneda, cotizacion, 2, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDE", desDesde, "HASTA", desHasta,
                      "DESDEMONEDA", desMonedaDesde, "HASTAMONEDA", desMonedaHasta, "VERSALDOS", verSaldos, "TIPO", tipo))
    End Function

#End Region


#Region " Control de facturas (the service station's invoices, dispatches and returns) "

    ''' <summary>
    ''' Control de Facturas: the invoices (V of VENTAS, condiciones), the dispatches (EXPEDICION,
    ''' condicionesExp) and the returns (DEVOLUCION, condicionesDev) of the branches, registers, turns,
    ''' users and customers of the screen, each with what its lines of the products of tipoProducto add
    ''' up to (1 the fuels, the family 1 that the dispatch screens name COMBUSTIBLES; 2 the other
    ''' products; else all) in the report's currency; a document with no such line is left out. With
    ''' resumen 1 a row a kind of document; orden (" , FECHA", " , NUMERO"...) orders within a kind.
    ''' </summary>
    Public Function infControlFacturas(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                       ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                       ByVal condiciones As String, ByVal resumen As Integer, ByVal caja As String, ByVal desTurnoDesde As String,
                                       ByVal desTurnoHasta As String, ByVal condicionesExp As String, ByVal tipoProducto As Integer, ByVal modalidadPago As String,
                                       ByVal tipo As String, ByVal condicionesDev As String, ByVal orden As String, ByVal codEmpresa As Long,
                                       ByVal tipoPago As String) As DataSet
        Dim familia As String = If(tipoProducto = 1, " AND P.CODFAMILIA = 1", If(tipoProducto = 2, " AND ISNULL(P.CODFAMILIA, 0) <> 1", ""))
        Dim documentos As String = "SELECT * FROM (" & DocumentoControlado("FACTURA", "VENTAS", "CODVENTA", "NUMVENTA", "FECHAVENTA", "VENTASDETALLE", "D.CANTIDADVENTA * D.PRECIOVENTANETO", familia, condiciones) &
            " UNION ALL " & DocumentoControlado("EXPEDICION", "EXPEDICION", "CODEXPEDICION", "NUMEXPEDICION", "FECHAEXPEDICION", "EXPEDICIONDETALLE", "D.CANTIDAD * D.PRECIOVENTANETO", familia, condicionesExp) &
            " UNION ALL " & DocumentoControlado("DEVOLUCION", "DEVOLUCION", "CODDEVOLUCION", "NUMDEVOLUCION", "FECHADEVOLUCION", "DEVOLUCIONDETALLE", "D.CANTIDADDEVUELTA * D.PRECIONETO", familia, condicionesDev) &
            ") X WHERE IMPORTE IS NOT NULL"
        Return DeLaEmpresa(codEmpresa, empDescripcion).LlenarInforme("ControlFacturas", If(resumen = 1, "SELECT TIPO, COUNT(*) AS DOCUMENTOS, SUM(IMPORTE) AS IMPORTE FROM (" & documentos & ") Y GROUP BY TIPO ORDER BY TIPO",
            documentos & Ordenado(If(orden = "", "TIPO, FECHA, NUMERO", "TIPO"), orden)),
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                      "CAJA", caja, "DESDETURNO", desTurnoDesde, "HASTATURNO", desTurnoHasta, "MODALIDAD", modalidadPago, "PRODUCTOS", tipo, "TIPOPAGO", tipoPago, "RESUMEN", resumen))
    End Function

    ''' <summary>A document (V of tabla) with its kind, customer CL, register C, turn TU, user U and the sum of its lines (D of detalle, product P) of familia.</summary>
    Private Shared Function DocumentoControlado(ByVal tipo As String, ByVal tabla As String, ByVal clave As String, ByVal numero As String, ByVal fecha As String,
                                                ByVal detalle As String, ByVal importe As String, ByVal familia As String, ByVal condicion As String) As String
        Return "SELECT '" & tipo & "' AS TIPO, V." & clave & " AS ORDEN, RTRIM(V." & numero & ") AS NUMERO, V." & fecha & " AS FECHA, RTRIM(TC.DESCOMPROBANTE) AS COMPROBANTE, " &
            "ISNULL(RTRIM(CL.NUMCLIENTE), '') AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, ISNULL(RTRIM(C.NUMEROCAJA), '') AS CAJA, " &
            "ISNULL(RTRIM(TU.DESTURNO), '') AS TURNO, ISNULL(RTRIM(U.DESUSUARIO), '') AS USUARIO, ISNULL(RTRIM(V.OBSERVACION), '') AS OBSERVACION, " &
            EnMoneda("(SELECT SUM(" & importe & ") FROM " & detalle & " D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D." & clave & " = V." & clave & familia & ")", "V") & " AS IMPORTE " &
            "FROM " & tabla & " V INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN USUARIO U ON U.CODUSUARIO = V.CODUSUARIO LEFT JOIN CAJA C ON C.NUMCAJA = V.NUMCAJA " &
            "LEFT JOIN TURNO TU ON TU.CODTURNO = V.CODTURNO WHERE V.CODEMPRESA = @EMPRESA " & condicion
    End Function

#End Region


#Region " Comprobantes de vendedores (the sellers' voucher ranges) "

    ''' <summary>
    ''' Comprobantes de Vendedores: the voucher ranges that the sellers (VD) hold (NR, the RANGOVENDEDOR
    ''' that the sales screens number their vouchers from) of the branches (S), voucher kinds (T),
    ''' validity dates and sellers of condiciones, with their point of issue, stamp, range and last
    ''' number used; in the screen's order, else by branch, kind and seller.
    ''' </summary>
    Public Function infRangoVendedor(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal comprobanteDesde As String, ByVal comprobanteHasta As String,
                                     ByVal vendedorDesde As String, ByVal vendedorHasta As String, ByVal desVendedorDesde As String, ByVal desVendedorHasta As String,
                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codEmpresa As Long, ByVal titulo As String,
                                     ByVal condiciones As String, ByVal orden As String) As DataSet
        Return DeLaEmpresa(codEmpresa, empDescripcion).LlenarInforme("RangoVendedor", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
            "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(NR.PUNTOEXPEDISION) AS PUNTOEXPEDISION, " &
            "RTRIM(NR.NROTIMBRADO) AS NROTIMBRADO, NR.RANGO1, NR.RANGO2, NR.ULTIMO, CONVERT(VARCHAR(10), NR.FECHAVALIDEZ, 103) AS FECHAVALIDEZ FROM RANGOVENDEDOR NR " &
            "INNER JOIN VENDEDOR VD ON VD.CODVENDEDOR = NR.CODVENDEDOR INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = NR.CODCOMPROBANTE " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = NR.CODSUCURSAL WHERE NR.CODEMPRESA = @EMPRESA " & condiciones & Ordenado("NUMSUCURSAL, NUMTIPOCOMPRO, NUMVENDEDOR", orden),
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDECOMPROBANTE", comprobanteDesde, "HASTACOMPROBANTE", comprobanteHasta,
            "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULO", titulo)
    End Function

#End Region


    ''' <summary>
    ''' These listings for the company that the screen hands in: the screens that make their own
    ''' Informes leave its company unset.
    ''' </summary>
    Private Function DeLaEmpresa(ByVal codEmpresa As Long, ByVal desEmpresa As String) As Informes
        Return New Informes With {.empCodigo = codEmpresa, .empDescripcion = desEmpresa}
    End Function


#Region " Existencia detallada por depósito (the stock of each deposit of a branch) "

    ''' <summary>
    ''' Existencia de Productos Detallado: the stock of the products (P, its family F, line L, group R,
    ''' supplier PR and business line LN) of condicion in each deposit (SUC, a branch marked ESTADO2 1)
    ''' of the branches S it belongs to; with serie, one row a serialised unit in stock (TPYSTOCK or
    ''' EQUIPOSSTOCK) and its number; the cost is the average one when promedio is 1. Its rows are the
    ''' layout's Detalle: Campo1-2 the product, Campo9-10 the deposit, Campo15 the branch, Campo16 the
    ''' unit's number, Numero1 the quantity.
    ''' </summary>
    Public Function infRangoExistenciaDetallado2(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                                 ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal producto1 As String, ByVal desFamiliaDesde As String,
                                                 ByVal desFamiliaHasta As String, ByVal desLineaNegocioDesde As String, ByVal desLineaNegocioHasta As String, ByVal producto2 As String,
                                                 ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal producto3 As String, ByVal desRubroDesde As String,
                                                 ByVal desRubroHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal titulo As Byte,
                                                 ByVal condicion As String, ByVal orden As String, ByVal tipo As Integer, ByVal promedio As Byte,
                                                 ByVal existenciaNegativa As Byte, ByVal total As Byte, ByVal serie As Boolean) As DataSet
        Return ExistenciaPorDeposito(condicion, orden, If(serie, UnidadesEnStock("TPYSTOCK", "NUMPTY") & " UNION ALL " & UnidadesEnStock("EQUIPOSSTOCK", "ESN"), ""), "",
            "Campo1", "Campo2", "Campo9", "@COSTO", promedio, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEPROVEEDOR", desProveedorDesde,
            "HASTAPROVEEDOR", desProveedorHasta, "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta, "DESDEFAMILIA", desFamiliaDesde, "HASTAFAMILIA", desFamiliaHasta,
            "DESDELINEANEGOCIO", desLineaNegocioDesde, "HASTALINEANEGOCIO", desLineaNegocioHasta, "DESDELINEA", desLineaDesde, "HASTALINEA", desLineaHasta,
            "DESDERUBRO", desRubroDesde, "HASTARUBRO", desRubroHasta, "PRODUCTO1", producto1, "PRODUCTO2", producto2, "PRODUCTO3", producto3, "FECHADESDE", fechaDesde,
            "FECHAHASTA", fechaHasta, "TITULO", titulo, "TIPO", tipo, "EXISTENCIANEGATIVA", existenciaNegativa, "TOTAL", total)
    End Function

    ''' <summary>
    ''' Existencia de Productos Detallado Reconstruido: the same stock by deposit as it stood at the end
    ''' of the cut-off day (corte; the stock now less what came in and went out after it), the units of
    ''' TPYSTOCK (soloTpy 0) or of EQUIPOSSTOCK (1) that were in stock then with serie. Detalle: Campo7-8
    ''' the product, Campo12 and Campo10 the deposit, Campo15 the branch, Campo16 the unit's number,
    ''' Numero1 the quantity.
    ''' </summary>
    Public Function infRangoExistenciaDetalladoReconstruido(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                            ByVal producto1 As String, ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String, ByVal desLineaNegocioDesde As String,
                                                            ByVal desLineaNegocioHasta As String, ByVal producto2 As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String,
                                                            ByVal producto3 As String, ByVal desRubroDesde As String, ByVal desRubroHasta As String, ByVal fechaDesde As String,
                                                            ByVal fechaHasta As String, ByVal titulo As Byte, ByVal condicion As String, ByVal orden As String, ByVal tipo As Byte,
                                                            ByVal corteCodigo As Byte, ByVal corteFamilia As Byte, ByVal corteDescripcion As Byte, ByVal serie As Boolean,
                                                            ByVal corte As String, ByVal soloTpy As Integer) As DataSet
        Dim despues As String = If(corte = "", "", "(SELECT SUM(MV.ENTRADA - MV.SALIDA) FROM (" & MovimientosProducto & ") MV WHERE MV.CODPRODUCTO = PSS.CODPRODUCTO " &
            "AND MV.CODSUCURSAL = PSS.CODSUCURSAL AND MV.FECHA >= DATEADD(DAY, 1, CAST(@CORTE AS DATETIME)))")
        Dim unidades As String = If(soloTpy = 0, UnidadesEnStock("TPYSTOCK", "NUMPTY", corte <> ""), UnidadesEnStock("EQUIPOSSTOCK", "ESN", corte <> ""))
        Return ExistenciaPorDeposito(condicion, orden, If(serie, unidades, ""), despues, "Campo7", "Campo8", "Campo12", "@CORTE", corte, "@COSTO", 0,
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta,
            "DESDEFAMILIA", desFamiliaDesde, "HASTAFAMILIA", desFamiliaHasta, "DESDELINEANEGOCIO", desLineaNegocioDesde, "HASTALINEANEGOCIO", desLineaNegocioHasta,
            "DESDELINEA", desLineaDesde, "HASTALINEA", desLineaHasta, "DESDERUBRO", desRubroDesde, "HASTARUBRO", desRubroHasta, "PRODUCTO1", producto1, "PRODUCTO2", producto2,
            "PRODUCTO3", producto3, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "FECHACORTE", corte, "TITULO", titulo, "TIPO", tipo,
            "CORTECODIGO", corteCodigo, "CORTEFAMILIA", corteFamilia, "CORTEDESCRIPCION", corteDescripcion)
    End Function

    ''' <summary>
    ''' The stock records (PSS) of the deposits (SUC) and their branch (S), less despues when one is
    ''' given; with unidades (a query of CODPRODUCTO, CODSUCURSAL, SERIE), one row a unit, each counting 1.
    ''' The product's code, description and the deposit's number go to the columns that the layout names.
    ''' </summary>
    Private Function ExistenciaPorDeposito(ByVal condicion As String, ByVal orden As String, ByVal unidades As String, ByVal despues As String, ByVal campoCodigo As String,
                                           ByVal campoDescripcion As String, ByVal campoDeposito As String, ByVal ParamArray valores() As Object) As DataSet
        Dim cantidad As String = If(unidades = "", "ISNULL(PSS.CANTIDAD, 0)" & If(despues = "", "", " - ISNULL(" & despues & ", 0)"), "1")
        Return LlenarInforme("Detalle", "SELECT X.*, CODIGO AS " & campoCodigo & ", DESCRIPCION AS " & campoDescripcion & ", DEPOSITO AS " & campoDeposito & ", DESDEPOSITO AS Campo10, " &
            "SUCURSAL AS Campo15, SERIE AS Campo16, CANTIDAD AS Numero1, COSTO AS Numero2, CANTIDAD * COSTO AS Numero3 FROM (SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, " &
            "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, P.FECHAINGRESO AS ORDENFECHAINGRESO, ISNULL(RTRIM(F.DESFAMILIA), '') AS FAMILIA, RTRIM(SUC.NUMSUCURSAL) AS DEPOSITO, " &
            "RTRIM(SUC.DESSUCURSAL) AS DESDEPOSITO, RTRIM(S.DESSUCURSAL) AS SUCURSAL, " & If(unidades = "", "''", "RTRIM(U.SERIE)") & " AS SERIE, " & cantidad & " AS CANTIDAD, " &
            "CASE WHEN @COSTO = 1 THEN ISNULL(P.COSTOPP, 0) ELSE 0 END AS COSTO FROM PRODUCTOSUCURSAL PSS " &
            "INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = PSS.CODSUCURSAL AND SUC.ESTADO2 = 1 INNER JOIN SUCURSAL S ON S.CODSUCURSAL = SUC.CODSUCURSALPERTENECE " &
            If(unidades = "", "", "INNER JOIN (" & unidades & ") U ON U.CODPRODUCTO = PSS.CODPRODUCTO AND U.CODSUCURSAL = PSS.CODSUCURSAL ") &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PSS.CODPRODUCTO LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA " &
            "LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR LEFT JOIN LINEANEGOCIO LN ON LN.CODLINEANEGOCIO = P.CODLINEANEGOCIO " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condicion & ") X" & Ordenado("SUCURSAL, DEPOSITO", orden), valores)
    End Function

    ''' <summary>
    ''' The serialised units of tabla (their number in numero) in stock, or, enElCorte, also those
    ''' that a sale after the cut-off day (@CORTE) took out.
    ''' </summary>
    Private Shared Function UnidadesEnStock(ByVal tabla As String, ByVal numero As String, Optional ByVal enElCorte As Boolean = False) As String
        Return "SELECT T.CODPRODUCTO, T.CODSUCURSAL, T." & numero & " AS SERIE FROM " & tabla & " T WHERE ISNULL(T.ESTADO, 0) = 0" &
            If(enElCorte, " OR EXISTS (SELECT 1 FROM VENTAS V WHERE V.CODVENTA = T.CODVENTA AND V.FECHAVENTA >= DATEADD(DAY, 1, CAST(@CORTE AS DATETIME)))", "")
    End Function

#End Region


#Region " Cobranzas POS (the collections taken on the POS devices) "

    ''' <summary>
    ''' Cobranzas POS: the collections (C) that the billing agents (F) took on the POS devices (E) in
    ''' the ranges of condiciones, with their customer (CL); agrupado 1 orders them by date, agent and
    ''' device, 2 by date and device, 3 sums them by date and device.
    ''' </summary>
    Public Function infCobranzasPOS(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desEquipoDesde As String, ByVal desEquipoHasta As String,
                                    ByVal desFacturadorDesde As String, ByVal desFacturadorHasta As String, ByVal condiciones As String, ByVal agrupado As Integer) As DataSet
        Dim cobranzas As String = "SELECT C.FECHAPROCESO AS FECHAORDEN, CONVERT(VARCHAR(10), C.FECHAPROCESO, 103) AS FECHA, RTRIM(F.NUMFACTURADOR) AS NUMFACTURADOR, " &
            "RTRIM(F.DESFACTURADOR) AS FACTURADOR, RTRIM(E.NUMEQUIPO) AS NUMEQUIPO, RTRIM(E.DESEQUIPO) AS EQUIPO, RTRIM(C.NUMCOMPROBANTE) AS COMPROBANTE, " &
            "ISNULL(RTRIM(CL.NUMCLIENTE), '') AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, ISNULL(C.IMPORTECOBRO, 0) AS IMPORTE " &
            "FROM COBRANZAS C INNER JOIN FACTURADOR F ON F.CODFACTURADOR = C.CODFACTURADOR INNER JOIN EQUIPOSPOS E ON E.CODEQUIPO = C.CODEQUIPO " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = C.CODCLIENTE WHERE C.CODEMPRESA = @EMPRESA " & condiciones
        Return LlenarInforme("CobranzasPOS", If(agrupado = 3, "SELECT FECHAORDEN, FECHA, NUMEQUIPO, EQUIPO, COUNT(*) AS COBRANZAS, SUM(IMPORTE) AS IMPORTE FROM (" & cobranzas &
            ") X GROUP BY FECHAORDEN, FECHA, NUMEQUIPO, EQUIPO ORDER BY FECHAORDEN, NUMEQUIPO",
            "SELECT * FROM (" & cobranzas & ") X ORDER BY FECHAORDEN, " & If(agrupado = 1, "NUMFACTURADOR, ", "") & "NUMEQUIPO, COMPROBANTE"),
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDEEQUIPO", desEquipoDesde, "HASTAEQUIPO", desEquipoHasta,
            "DESDEFACTURADOR", desFacturadorDesde, "HASTAFACTURADOR", desFacturadorHasta, "AGRUPADO", agrupado)
    End Function

#End Region


#Region " Estadístico de ventas consolidado (quantities by month, or the profit, of every branch together) "

    ''' <summary>
    ''' Estadístico de Ventas Consolidado, quantities: what each product (P, line L, group R) sold in the
    ''' sales in force of all the branches of condiciones (V, S, P, F, L, R) in each month from
    ''' fechaDesde to fechaHasta (dd/MM/yyyy), by line and/or group when the screen sections them.
    ''' </summary>
    Public Function InfEstadisticoVentasCantidadC(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal sucursalDesde As String,
                                                  ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String, ByVal productoDesde As String,
                                                  ByVal desProductoDesde As String, ByVal productoHasta As String, ByVal desProductoHasta As String, ByVal familiaDesde As String,
                                                  ByVal desFamiliaDesde As String, ByVal familiaHasta As String, ByVal desFamiliaHasta As String, ByVal lineaDesde As String,
                                                  ByVal desLineaDesde As String, ByVal lineaHasta As String, ByVal desLineaHasta As String, ByVal rubroDesde As String,
                                                  ByVal desRubroDesde As String, ByVal rubroHasta As String, ByVal desRubroHasta As String, ByVal fechaDesde As String,
                                                  ByVal fechaHasta As String, ByVal seccionarLinea As Boolean, ByVal seccionarRubro As Boolean, ByVal condiciones As String,
                                                  ByVal orden As String) As DataSet
        Return DeLaEmpresa(codEmpresa, desEmpresa).LlenarInforme("EstadisticoVentasConsolidado", "SELECT ISNULL(RTRIM(L.DESLINEA), '') AS DESLINEA, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, YEAR(V.FECHAVENTA) * 100 + MONTH(V.FECHAVENTA) AS MES, SUM(ISNULL(D.CANTIDADVENTA, 0)) AS CANTIDAD " &
            VentasProducto & "AND V.FECHAVENTA >= CAST(@DESDE AS DATETIME) AND V.FECHAVENTA < DATEADD(DAY, 1, CAST(@HASTA AS DATETIME)) " & condiciones &
            " GROUP BY L.DESLINEA, R.DESRUBRO, P.CODIGOBARRA, P.DESPRODUCTO, YEAR(V.FECHAVENTA) * 100 + MONTH(V.FECHAVENTA)" & Seccionado(seccionarLinea, seccionarRubro, orden, "DESPRODUCTO, MES"),
            "@DESDE", fechaDesde, "@HASTA", fechaHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
            "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta, "DESDEFAMILIA", desFamiliaDesde, "HASTAFAMILIA", desFamiliaHasta,
            "DESDELINEA", desLineaDesde, "HASTALINEA", desLineaHasta, "DESDERUBRO", desRubroDesde, "HASTARUBRO", desRubroHasta)
    End Function

    ''' <summary>
    ''' Estadístico de Ventas Consolidado, profit: what each product (P, line LI, group R) sold in the
    ''' sales in force of condicionesVenta (V, S, F, LI, R) and what came back in the returns in force
    ''' of condicionesDevolucion (D, S, FA, LI, RU), netted: units, amount and average cost in the
    ''' report's currency and the profit, by line and/or group when the screen sections them.
    ''' </summary>
    Public Function InfEstadisticoVentasUtilidad(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal fechaDesde As String,
                                                 ByVal fechaHasta As String, ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal productoDesde As String,
                                                 ByVal productoHasta As String, ByVal familiaDesde As String, ByVal familiaHasta As String, ByVal lineaDesde As String,
                                                 ByVal lineaHasta As String, ByVal rubroDesde As String, ByVal rubroHasta As String, ByVal moneda As Long,
                                                 ByVal cotizacion As String, ByVal cotizacionValor As Double, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                                 ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String,
                                                 ByVal desRubroDesde As String, ByVal desRubroHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                 ByVal decimales As Integer, ByVal seccionarLinea As Boolean, ByVal seccionarRubro As Boolean, ByVal condicionesVenta As String,
                                                 ByVal condicionesDevolucion As String) As DataSet
        Dim ventas As String = "SELECT ISNULL(RTRIM(LI.DESLINEA), '') AS DESLINEA, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(VD.CANTIDADVENTA, 0) AS CANTIDAD, " & EnMoneda("ISNULL(VD.CANTIDADVENTA, 0) * ISNULL(VD.PRECIOVENTANETO, 0)", "V") & " AS IMPORTE, " &
            EnMoneda("ISNULL(VD.CANTIDADVENTA, 0) * ISNULL(VD.COSTOPROMEDIO, 0)", "V") & " AS COSTO FROM VENTAS V INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " &
            "LEFT JOIN LINEA LI ON LI.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 " & condicionesVenta
        Dim devoluciones As String = "SELECT ISNULL(RTRIM(LI.DESLINEA), ''), ISNULL(RTRIM(RU.DESRUBRO), ''), RTRIM(P.CODIGOBARRA), RTRIM(P.DESPRODUCTO), -ISNULL(DD.CANTIDADDEVUELTA, 0), " &
            "-" & EnMoneda("ISNULL(DD.CANTIDADDEVUELTA, 0) * ISNULL(DD.PRECIONETO, 0)", "D") & ", -" & EnMoneda("ISNULL(DD.CANTIDADDEVUELTA, 0) * ISNULL(DD.COSTOPROMEDIO, 0)", "D") & " " &
            "FROM DEVOLUCION D INNER JOIN DEVOLUCIONDETALLE DD ON DD.CODDEVOLUCION = D.CODDEVOLUCION INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = DD.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL LEFT JOIN FAMILIA FA ON FA.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA LI ON LI.CODLINEA = P.CODLINEA " &
            "LEFT JOIN RUBRO RU ON RU.CODRUBRO = P.CODRUBRO WHERE D.CODEMPRESA = @EMPRESA AND ISNULL(D.ESTADO, 0) = 0 " & condicionesDevolucion
        Return DeLaEmpresa(codEmpresa, desEmpresa).LlenarInforme("EstadisticoVentasUtilidad", "SELECT DESLINEA, DESRUBRO, CODIGOBARRA, DESPRODUCTO, SUM(CANTIDAD) AS CANTIDAD, " &
            "SUM(IMPORTE) AS IMPORTE, SUM(COSTO) AS COSTO, SUM(IMPORTE) - SUM(COSTO) AS UTILIDAD FROM (" & ventas & " UNION ALL " & devoluciones & ") X " &
            "GROUP BY DESLINEA, DESRUBRO, CODIGOBARRA, DESPRODUCTO" & Seccionado(seccionarLinea, seccionarRubro, "", "DESPRODUCTO"),
            ConMoneda(moneda, cotizacion, decimales, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                      "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta, "DESDEFAMILIA", desFamiliaDesde, "HASTAFAMILIA", desFamiliaHasta,
                      "DESDELINEA", desLineaDesde, "HASTALINEA", desLineaHasta, "DESDERUBRO", desRubroDesde, "HASTARUBRO", desRubroHasta))
    End Function

    ''' <summary>The ORDER BY of a statistic sectioned by line and/or group: those first, then the screen's order or the rest.</summary>
    Private Shared Function Seccionado(ByVal linea As Boolean, ByVal rubro As Boolean, ByVal orden As String, ByVal resto As String) As String
        Dim secciones As String = If(linea, "DESLINEA, ", "") & If(rubro, "DESRUBRO, ", "")
        Return Ordenado(secciones & resto, If(orden <> "", secciones & orden.Trim.TrimStart(","c), ""))
    End Function

#End Region


End Class
End Namespace
