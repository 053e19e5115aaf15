Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reports of the screens whose names begin with C (registers, cheques, commissions, the
''' control listings, the units' tracing): the rows for the company of the session, filtered by the
''' conditions that each screen builds (SQL fragments that begin with AND, on the aliases named in
''' each query). The screen's texts are the report's header columns.
''' </summary>
Partial Public Class Informes

    ''' <summary>The registers (CAJA) with their branch, account and collector, for Reportes.infCaja.</summary>
    Public Function InfCaja() As DataSet
        Return LlenarInforme("Caja", "SELECT RTRIM(C.NUMEROCAJA) AS NUMEROCAJA, ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, " &
            "ISNULL(RTRIM(PL.NUMPLANCUENTA), '') AS NUMPLANCUENTA, ISNULL(RTRIM(PL.DESPLANCUENTA), '') AS DESPLANCUENTA, ISNULL(RTRIM(CB.DESCOBRADOR), '') AS DESCOBRADOR " &
            "FROM CAJA C LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = C.CODPLANCUENTA " &
            "LEFT JOIN COBRADOR CB ON CB.CODCOBRADOR = C.CODCOBRADOR WHERE C.CODEMPRESA = @EMPRESA ORDER BY C.NUMEROCAJA")
    End Function

    ''' <summary>
    ''' Cheques Diferidos por Cliente: the cheques taken in (CR, the dates in condicion on their due
    ''' date) with their customer, by customer and due date; tipoResumen 1 sums them by customer.
    ''' </summary>
    Public Function InfCajaChequesDiferidos(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal tipoResumen As Integer) As DataSet
        Dim desde As String = "FROM CHEQUERECIBIDO CR INNER JOIN COBRANZAS CB ON CB.CODCOBRANZA = CR.CODCOBRANZA LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = CB.CODCLIENTE " &
            "LEFT JOIN BANCO B ON B.CODBANCO = CR.CODBANCO WHERE CR.CODEMPRESA = @EMPRESA " & condicion
        Dim cliente As String = "ISNULL(CL.NUMCLIENTE, '') AS NUMCLIENTE, ISNULL(RTRIM(CL.NOMBRE), '') + ' ' + ISNULL(RTRIM(CL.APELLIDO), '') AS CLIENTE, "
        If tipoResumen = 1 Then
            Return LlenarInforme("ChequeCliente", "SELECT " & cliente & "COUNT(*) AS CANTIDAD, SUM(CR.IMPORTE) AS IMPORTE " & desde &
                "GROUP BY CL.NUMCLIENTE, CL.NOMBRE, CL.APELLIDO ORDER BY NUMCLIENTE", "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
        End If
        Return LlenarInforme("ChequeCliente", "SELECT " & cliente & "RTRIM(CR.NUMCHEQUE) AS NUMCHEQUE, ISNULL(RTRIM(B.DESBANCO), '') AS BANCO, RTRIM(ISNULL(CR.LIBRADOR, '')) AS LIBRADOR, " &
            "CONVERT(VARCHAR(10), CR.FECHAVCTO, 103) AS FECHAVCTO, CR.IMPORTE " & desde & "ORDER BY NUMCLIENTE, CR.FECHAVCTO",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>The dependants (CLIENTEDEPENDIENTE) of the customer codCliente, for Reportes.ClienteDependiente.</summary>
    Public Function infClienteDependiente(ByVal codCliente As Long) As DataSet
        Return LlenarInforme("ClienteDependiente", "SELECT CL.NUMCLIENTE, ISNULL(RTRIM(CL.NOMBRE), '') + ' ' + ISNULL(RTRIM(CL.APELLIDO), '') AS CLIENTE, " &
            "RTRIM(D.CEDULADEPEN) AS CEDULADEPEN, RTRIM(D.APELLIDODEPEN) + ' ' + RTRIM(D.NOMBREDEPEN) AS DEPENDIENTE, D.ACTIVO " &
            "FROM CLIENTEDEPENDIENTE D INNER JOIN CLIENTES CL ON CL.CODCLIENTE = D.CODCLIENTE WHERE D.CODEMPRESA = @EMPRESA AND D.CODCLIENTE = @CLIENTE " &
            "ORDER BY DEPENDIENTE", "@CLIENTE", codCliente)
    End Function

    ''' <summary>
    ''' Comisiones de Vendedores: the commissions of the runs (PROCESOCOMISIONDETALLE CV, one row a
    ''' sale) of the sellers (V) and dates of condiciones, which names @DESDEFECHA, @HASTAFECHA,
    ''' @DESDEVEND and @HASTAVEND.
    ''' </summary>
    Public Function InfComisionesVendedores(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                            ByVal codVendedorDesde As Object, ByVal codVendedorHasta As Object, ByVal porRemitente As Integer, ByVal porConsignatario As Integer,
                                            ByVal condiciones As String) As DataSet
        Return LlenarInforme("ComisionesVendedores", "SELECT CV.IDPROCESOCOMISION, V.NUMVENDEDOR, RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, RTRIM(VT.NUMVENTA) AS NUMVENTA, " &
            "CONVERT(VARCHAR(10), CV.FECHAVENTA, 103) AS FECHAVENTA, CV.TOTALVENTA, CV.PORCENCOMI, CV.IMPORTECOMISION " &
            "FROM PROCESOCOMISIONDETALLE CV INNER JOIN VENDEDOR V ON V.CODVENDEDOR = CV.CODVENDEDOR LEFT JOIN VENTAS VT ON VT.CODVENTA = CV.CODVENTA " &
            "WHERE V.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY V.NUMVENDEDOR, CV.FECHAVENTA",
            "@DESDEFECHA", Fecha(fechaDesde), "@HASTAFECHA", Fecha(fechaHasta), "@DESDEVEND", vendedorDesde.Trim, "@HASTAVEND", vendedorHasta.Trim,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Consulta de ESN / TPY: where a serialised unit went (opcion 1 the phone, EQUIPOSSTOCK; 0 the
    ''' TPY unit, TPYSTOCK): its product, branch and state and the purchase, sale, transfer and
    ''' adjustment that moved it.
    ''' </summary>
    Public Function infConsultaESN(ByVal codigo As Long, ByVal opcion As Integer) As DataSet
        Dim tabla As String = If(opcion = 1, "EQUIPOSSTOCK E WHERE E.CODEQUIPO = @CODIGO", "TPYSTOCK E WHERE E.CODTPY = @CODIGO")
        Return LlenarInforme("ConsultaESN", "SELECT " & If(opcion = 1, "RTRIM(E.ESN)", "RTRIM(E.NUMPTY)") & " AS NUMERO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, E.ESTADO, ISNULL(RTRIM(C.NUMCOMPRA), '') AS NUMCOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " &
            "ISNULL(RTRIM(V.NUMVENTA), '') AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, ISNULL(RTRIM(T.NUMTRANSFERENCIA), '') AS NUMTRANSFERENCIA, " &
            "ISNULL(RTRIM(A.NUMAJUSTE), '') AS NUMAJUSTE FROM (SELECT * FROM " & tabla & ") E LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = E.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = E.CODSUCURSAL LEFT JOIN COMPRAS C ON C.CODCOMPRA = E.CODCOMPRA LEFT JOIN VENTAS V ON V.CODVENTA = E.CODVENTA " &
            "LEFT JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = E.CODTRANSFERENCIA LEFT JOIN AJUSTE A ON A.CODAJUSTE = E.CODAJUSTE", "@CODIGO", codigo)
    End Function

    ''' <summary>A date typed on a screen (dd/mm/yyyy) as a date for a parameter; DBNull when it is empty.</summary>
    Private Shared Function Fecha(ByVal texto As String) As Object
        Dim valor As Date
        If Date.TryParse(If(texto, "").Trim, valor) Then Return valor
        Return DBNull.Value
    End Function
End Class
End Namespace
