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

    ''' <summary>The dependants (CLIENTEDEPENDIENTE) of the customer codCliente, for Reportes.ClienteDependiente, by number (tipo 1) or in alphabetical order (0).</summary>
    Public Function infClienteDependiente(ByVal codCliente As Long, ByVal tipo As Integer) As DataSet
        Return LlenarInforme("ClienteDependiente", "SELECT CL.NUMCLIENTE, ISNULL(RTRIM(CL.NOMBRE), '') + ' ' + ISNULL(RTRIM(CL.APELLIDO), '') AS CLIENTE, " &
            "RTRIM(D.CEDULADEPEN) AS CEDULADEPEN, RTRIM(D.APELLIDODEPEN) + ' ' + RTRIM(D.NOMBREDEPEN) AS DEPENDIENTE, D.ACTIVO " &
            "FROM CLIENTEDEPENDIENTE D INNER JOIN CLIENTES CL ON CL.CODCLIENTE = D.CODCLIENTE WHERE D.CODEMPRESA = @EMPRESA AND D.CODCLIENTE = @CLIENTE " &
            "ORDER BY " & If(tipo = 1, "CEDULADEPEN", "DEPENDIENTE"), "@CLIENTE", codCliente)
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

    ''' <summary>
    ''' Control de Carga de Orden de Transferencias: the lines of the transfer orders (TRA, the branch
    ''' that sends SO and the one that receives SD, T; condiciones on them) at their cost in the report
    ''' currency, under the columns of the transfers' control listing.
    ''' </summary>
    Public Function InfControlCargaOrdenTransferencia(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                                      ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String) As DataSet
        Dim costo As String = EnMoneda("ISNULL(D.COSTO, 0)", "TRA")
        Return LlenarInforme("ControlCargaTransferencias", "SELECT SO.NUMSUCURSAL, RTRIM(SO.DESSUCURSAL) AS DESSUCURSAL, SD.NUMSUCURSAL AS NUMSUCURSALDESTINO, RTRIM(SD.DESSUCURSAL) AS DESSUCURSALDESTINO, " &
            "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, RTRIM(TRA.NUMORDEN) AS NROTRANSFERENCIA, CONVERT(VARCHAR(10), TRA.FECHA, 103) AS FECHATRANSFERENCIA, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, D.CANTIDAD, " & costo & " AS COSTO, D.CANTIDAD * " & costo & " AS TOTAL " &
            "FROM ORDENTRANSFERENCIA TRA INNER JOIN ORDENTRANSFERDETALLE D ON D.CODORDENTRANSFER = TRA.CODORDENTRANSFER INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL SO ON SO.CODSUCURSAL = TRA.CODSUCURSAL LEFT JOIN SUCURSAL SD ON SD.CODSUCURSAL = TRA.SUCURSALDESTINATARIO " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = TRA.CODCOMPROBANTE WHERE TRA.CODEMPRESA = @EMPRESA " & condiciones &
            " ORDER BY SO.NUMSUCURSAL, TRA.FECHA, TRA.NUMORDEN",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta))
    End Function

    ''' <summary>
    ''' Órdenes de Transferencia Pendientes: the lines of the orders of the company codEmpresa (OT, from S
    ''' to SD; Condicion on them) whose quantity the transfers made from them (ORDENESTRANFERENCIAS) have
    ''' not covered yet.
    ''' </summary>
    Public Function infOrdenTransferenciaPendiente(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desDestinoDesde As String, ByVal desDestinoHasta As String,
                                                   ByVal ordenDesde As String, ByVal ordenHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String,
                                                   ByVal codEmpresa As Long, ByVal ruta As String, ByVal desEmpresa As String) As DataSet
        Return LlenarInforme("OrdenTransferenciaPendiente", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, SD.NUMSUCURSAL AS NUMSUCURSALDESTINO, RTRIM(SD.DESSUCURSAL) AS DESSUCURSALDESTINO, " &
            "RTRIM(OT.NUMORDEN) AS NUMORDEN, CONVERT(VARCHAR(10), OT.FECHA, 103) AS FECHA, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, D.CANTIDAD, " &
            "ISNULL((SELECT SUM(OE.CANTIDAD) FROM ORDENESTRANFERENCIAS OE WHERE OE.CODORDENTRANSFER = OT.CODORDENTRANSFER AND OE.CODPRODUCTO = D.CODPRODUCTO), 0) AS TRANSFERIDO, " &
            "D.CANTIDAD - ISNULL((SELECT SUM(OE.CANTIDAD) FROM ORDENESTRANFERENCIAS OE WHERE OE.CODORDENTRANSFER = OT.CODORDENTRANSFER AND OE.CODPRODUCTO = D.CODPRODUCTO), 0) AS PENDIENTE, @DESEMPRESA AS EMPRESA " &
            "FROM ORDENTRANSFERENCIA OT INNER JOIN ORDENTRANSFERDETALLE D ON D.CODORDENTRANSFER = OT.CODORDENTRANSFER INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = OT.CODSUCURSAL LEFT JOIN SUCURSAL SD ON SD.CODSUCURSAL = OT.SUCURSALDESTINATARIO " &
            "WHERE OT.CODEMPRESA = @CODEMPRESA " & condicion & " AND D.CANTIDAD > ISNULL((SELECT SUM(OE.CANTIDAD) FROM ORDENESTRANFERENCIAS OE " &
            "WHERE OE.CODORDENTRANSFER = OT.CODORDENTRANSFER AND OE.CODPRODUCTO = D.CODPRODUCTO), 0) ORDER BY S.NUMSUCURSAL, OT.NUMORDEN",
            "@CODEMPRESA", codEmpresa, "@DESEMPRESA", desEmpresa, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEDESTINO", desDestinoDesde, "HASTADESTINO", desDestinoHasta,
            "DESDEORDEN", ordenDesde, "HASTAORDEN", ordenHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Control de Carga de ExtraMuro: the outreach days (A, EXTRAMURO; condiciones on A, S, the
    ''' technician T and the doctor M) with their patients (EXTRAMURODETALLE); resumido 1 one row a day.
    ''' </summary>
    Public Function infControlCargaExtraMuro(ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                             ByVal tecnicoDesde As String, ByVal desTecnicoDesde As String, ByVal tecnicoHasta As String, ByVal desTecnicoHasta As String,
                                             ByVal extraMuroDesde As String, ByVal extraMuroHasta As String, ByVal desMedicoDesde As String, ByVal desMedicoHasta As String,
                                             ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String, ByVal detalle As Byte, ByVal resumido As Byte) As DataSet
        Dim dia As String = "S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(A.NUMEXTRAMURO) AS NUMEXTRAMURO, CONVERT(VARCHAR(10), A.FECHAEXTRAMURO, 103) AS FECHAEXTRAMURO, " &
            "ISNULL(RTRIM(T.DESMEDICO), '') AS TECNICO, ISNULL(RTRIM(M.DESMEDICO), '') AS MEDICO"
        Dim desde As String = "FROM EXTRAMURO A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN MEDICO T ON T.CODMEDICO = A.CODTECNICO " &
            "LEFT JOIN MEDICO M ON M.CODMEDICO = A.CODMEDICO LEFT JOIN EXTRAMURODETALLE AD ON AD.CODEXTRAMURO = A.CODEXTRAMURO WHERE A.CODEMPRESA = @EMPRESA " & condiciones
        Dim consulta As String = If(resumido = 1, "SELECT " & dia & ", COUNT(AD.CODEXTRAMURO) AS PACIENTES " & desde &
            " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, A.NUMEXTRAMURO, A.FECHAEXTRAMURO, T.DESMEDICO, M.DESMEDICO",
            "SELECT " & dia & ", ISNULL(RTRIM(AD.DESCRIPCIONCLIENTE), '') AS PACIENTE, ISNULL(RTRIM(AD.NUMCEDULA), '') AS NUMCEDULA, CONVERT(VARCHAR(10), AD.FECHASERVICIO, 103) AS FECHASERVICIO " & desde)
        Return LlenarInforme("ControlCargaExtraMuro", consulta & " ORDER BY S.NUMSUCURSAL, NUMEXTRAMURO", "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
            "DESDETECNICO", desTecnicoDesde, "HASTATECNICO", desTecnicoHasta, "DESDEMEDICO", desMedicoDesde, "HASTAMEDICO", desMedicoHasta,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULO", detalle)
    End Function

    ''' <summary>
    ''' Control de Carga por Sucursal: the shares of the donations (D, its donor P and product PR)
    ''' given to each branch (S, DONACIONDETALLE DD) with the seller of the user that loaded them (VEN);
    ''' condiciones on those aliases; titulo 1 repeats the title on every page.
    ''' </summary>
    Public Function infControlCargaSucursal(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                            ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                            ByVal proveedorDesde As String, ByVal desProveedorDesde As String, ByVal proveedorHasta As String, ByVal desProveedorHasta As String,
                                            ByVal donacionDesde As String, ByVal donacionHasta As String, ByVal productoDesde As String, ByVal desProductoDesde As String,
                                            ByVal productoHasta As String, ByVal desProductoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                            ByVal condiciones As String, ByVal titulo As Byte, ByVal resumenLineal As Byte) As DataSet
        Return LlenarInforme("ControlCargaSucursal", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(D.NUMDONACION) AS NUMDONACION, CONVERT(VARCHAR(10), D.FECHAEMISION, 103) AS FECHAEMISION, " &
            "RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS DONANTE, ISNULL(RTRIM(PR.DESPRODUCTO), '') AS PRODUCTO, " &
            "ISNULL(RTRIM(VEN.DESVENDEDOR), '') AS VENDEDOR, ROUND(ISNULL(DD.MONTO, 0), @DECIMALES) AS MONTO, ROUND(ISNULL(DD.MONTODISPONIBLE, 0), @DECIMALES) AS DISPONIBLE, " &
            "ROUND(ISNULL(DD.MONTOUTILIZADO, 0), @DECIMALES) AS UTILIZADO " & Donaciones() & condiciones & " ORDER BY S.NUMSUCURSAL, D.NUMDONACION",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                      "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULO", titulo))
    End Function

    ''' <summary>
    ''' Control de Carga por Donación, summed: one row a donation (D, donor P, product PR; condiciones
    ''' on them and on the branches S of its shares) with its total, what is left and what is used.
    ''' </summary>
    Public Function infControlCargaDonacion(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                            ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                            ByVal proveedorDesde As String, ByVal desProveedorDesde As String, ByVal proveedorHasta As String, ByVal desProveedorHasta As String,
                                            ByVal donacionDesde As String, ByVal donacionHasta As String, ByVal productoDesde As String, ByVal desProductoDesde As String,
                                            ByVal productoHasta As String, ByVal desProductoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                            ByVal condiciones As String, ByVal reportado As Byte, ByVal opcion As Byte) As DataSet
        Return LlenarInforme("ControlCargaDonacion", "SELECT RTRIM(D.NUMDONACION) AS NUMDONACION, CONVERT(VARCHAR(10), D.FECHAEMISION, 103) AS FECHAEMISION, CONVERT(VARCHAR(10), D.FECHAVCTO, 103) AS FECHAVCTO, " &
            "RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS DONANTE, ISNULL(RTRIM(PR.DESPRODUCTO), '') AS PRODUCTO, " &
            "ROUND(SUM(ISNULL(DD.MONTO, 0)), @DECIMALES) AS MONTO, ROUND(SUM(ISNULL(DD.MONTODISPONIBLE, 0)), @DECIMALES) AS DISPONIBLE, ROUND(SUM(ISNULL(DD.MONTOUTILIZADO, 0)), @DECIMALES) AS UTILIZADO " &
            Donaciones() & condiciones & " GROUP BY D.NUMDONACION, D.FECHAEMISION, D.FECHAVCTO, P.NUMPROVEEDOR, P.APELLIDO, P.NOMBRE, PR.DESPRODUCTO ORDER BY NUMDONACION",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                      "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULO", reportado))
    End Function

    ''' <summary>Control de Carga por Donación, in detail: each share of a donation given to a branch, with its validity.</summary>
    Public Function infControlCargaDonacionDetalle(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                                   ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                                   ByVal proveedorDesde As String, ByVal desProveedorDesde As String, ByVal proveedorHasta As String, ByVal desProveedorHasta As String,
                                                   ByVal donacionDesde As String, ByVal donacionHasta As String, ByVal productoDesde As String, ByVal desProductoDesde As String,
                                                   ByVal productoHasta As String, ByVal desProductoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                   ByVal condiciones As String, ByVal reportado As Byte, ByVal opcion As Byte) As DataSet
        Return LlenarInforme("ControlCargaDonacionDetalle", "SELECT RTRIM(D.NUMDONACION) AS NUMDONACION, CONVERT(VARCHAR(10), D.FECHAEMISION, 103) AS FECHAEMISION, " &
            "RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS DONANTE, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(PR.DESPRODUCTO), '') AS PRODUCTO, " &
            "CONVERT(VARCHAR(10), DD.INICIOVALIDEZ, 103) AS INICIOVALIDEZ, CONVERT(VARCHAR(10), DD.FINVALIDEZ, 103) AS FINVALIDEZ, ROUND(ISNULL(DD.MONTO, 0), @DECIMALES) AS MONTO, " &
            "ROUND(ISNULL(DD.MONTODISPONIBLE, 0), @DECIMALES) AS DISPONIBLE, ROUND(ISNULL(DD.MONTOUTILIZADO, 0), @DECIMALES) AS UTILIZADO " &
            Donaciones() & condiciones & " ORDER BY NUMDONACION, DD.LINEANUMERO",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
                      "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULO", reportado))
    End Function

    ''' <summary>The donations (D) and their shares by branch (DD, S), donor (P), product (PR) and the seller (VEN) of the user that loaded them.</summary>
    Private Shared Function Donaciones() As String
        Return "FROM DONACION D INNER JOIN DONACIONDETALLE DD ON DD.CODDONACION = D.CODDONACION INNER JOIN SUCURSAL S ON S.CODSUCURSAL = DD.CODSUCURSAL " &
            "INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = D.CODPROVEEDOR LEFT JOIN PRODUCTOS PR ON PR.CODPRODUCTO = ISNULL(DD.CODPRODUCTO, D.CODPRODUCTO) " &
            "LEFT JOIN VENDEDOR VEN ON VEN.CODUSUARIO = D.CODUSUARIO AND VEN.CODEMPRESA = D.CODEMPRESA WHERE D.CODEMPRESA = @EMPRESA "
    End Function

    ''' <summary>
    ''' Control de Ingreso de Productos Terminados: the purchase lines that enter the production of a
    ''' manufacturing order (CD.ORDENFABRICACION; C, CD and S in condiciones), one a line with detalle,
    ''' else summed by branch and product.
    ''' </summary>
    Public Function InfControlIngresoProductoTerminado(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                       ByVal condiciones As String, ByVal detalle As Boolean) As DataSet
        Dim desde As String = "FROM COMPRAS C INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(CD.ORDENFABRICACION, '') <> '' " & condiciones
        Dim consulta As String = If(detalle,
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(C.NUMCOMPRA) AS NUMERO, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, RTRIM(CD.ORDENFABRICACION) AS ORDENFABRICACION, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, CD.CANTIDADCOMPRA AS CANTIDAD, CD.COSTOUNITARIO AS COSTO, CD.CANTIDADCOMPRA * CD.COSTOUNITARIO AS TOTAL " & desde &
            " ORDER BY S.NUMSUCURSAL, C.FECHACOMPRA, C.NUMCOMPRA",
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, SUM(CD.CANTIDADCOMPRA) AS CANTIDAD, " &
            "SUM(CD.CANTIDADCOMPRA * CD.COSTOUNITARIO) AS TOTAL " & desde & " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, P.CODIGOBARRA, P.DESPRODUCTO ORDER BY S.NUMSUCURSAL, CODIGO")
        Return LlenarInforme("ControlIngresoProductoTerminado", consulta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Control de Carga de Tarjetas: the card coupons taken in payment of the sales (CT, the sale V,
    ''' its branch S, the card T and its processor's customer C; PCT the payment that settled them),
    ''' estado 1 those paid, 0 those pending, any other all of them.
    ''' </summary>
    Public Function InfControlTarjeta(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                      ByVal condiciones As String, ByVal estado As Integer) As DataSet
        Return LlenarInforme("ControlTarjeta", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(T.NUMTIPOTARJE) AS NUMTARJETA, RTRIM(T.DESTARJETA) AS DESTARJETA, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, RTRIM(CT.NUMTARJETA) AS CUPON, CT.IMPORTE, " &
            "CASE WHEN ISNULL(CT.ESTADO, 0) = 1 THEN 'COBRADO' ELSE 'PENDIENTE' END AS ESTADO, CONVERT(VARCHAR(10), PCT.FECHAPAGO, 103) AS FECHAPAGO " &
            "FROM CAJATARJETAS CT INNER JOIN CAJAFACTURASCOBRADAS CFC ON CFC.CODINGRESO = CT.CODINGRESO INNER JOIN VENTAS V ON V.CODVENTA = CFC.CODVENTA " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN TIPOTARJETA T ON T.CODTARJETA = CT.CODTARJETA LEFT JOIN CLIENTES C ON C.CODCLIENTE = T.CODCLIENTE " &
            "LEFT JOIN PAGOCAJATARJETAS PCT ON PCT.CODPAGOCAJATARJETAS = CT.CODPAGOCAJATARJETAS " &
            "WHERE V.CODEMPRESA = @EMPRESA " & If(estado = 0 OrElse estado = 1, "AND ISNULL(CT.ESTADO, 0) = @ESTADO ", "") & condiciones & " ORDER BY S.NUMSUCURSAL, V.FECHAVENTA, CT.NUMTARJETA",
            "@ESTADO", estado, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Comisión de Tarjetas de Crédito: the card payments settled (PT, PAGOCAJATARJETAS; its branch S, the processor CL,
    ''' condiciones on their dates) with the commission, its VAT and the withholding, one a payment with
    ''' detalle, else summed by branch and month.
    ''' </summary>
    Public Function InfComisionTarjeta(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                       ByVal condiciones As String, ByVal detalle As Boolean) As DataSet
        Dim importes As String = "PT.IMPORTETOTAL, PT.IMPORTECOMISION, PT.IVACOMISION, PT.IMPORTERENTA, PT.IVARENTA"
        Dim desde As String = "FROM PAGOCAJATARJETAS PT INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PT.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = PT.CODCLIENTE WHERE PT.CODEMPRESA = @EMPRESA " & condiciones
        Dim consulta As String = If(detalle,
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, CONVERT(VARCHAR(10), PT.FECHAPAGO, 103) AS FECHAPAGO, RTRIM(ISNULL(PT.NUMCUENTA, '')) AS NUMCUENTA, " & importes & " " & desde &
            " ORDER BY S.NUMSUCURSAL, PT.FECHAPAGO",
            "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, YEAR(PT.FECHAPAGO) AS ANIO, MONTH(PT.FECHAPAGO) AS MES, SUM(PT.IMPORTETOTAL) AS IMPORTETOTAL, " &
            "SUM(PT.IMPORTECOMISION) AS IMPORTECOMISION, SUM(PT.IVACOMISION) AS IVACOMISION, SUM(PT.IMPORTERENTA) AS IMPORTERENTA, SUM(PT.IVARENTA) AS IVARENTA " & desde &
            " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, YEAR(PT.FECHAPAGO), MONTH(PT.FECHAPAGO) ORDER BY S.NUMSUCURSAL, ANIO, MES")
        Return LlenarInforme("ComisionTarjeta", consulta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Comisión de Vendedores por Descuentos: the sales of the sellers (VN, condicionVendedor) in the
    ''' dates, each in the band of its seller's commissions (VENDEDORCOMISION VC, condicionPorcentaje)
    ''' that its discount falls in, with the commission of its amount in the report currency; one row a
    ''' sale with detallado, else summed by seller and band.
    ''' </summary>
    Public Function InfComisionDescuentos(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String,
                                          ByVal decimales As Integer, ByVal condicionVendedor As String, ByVal condicionPorcentaje As String, ByVal detallado As Boolean) As DataSet
        Dim importe As String = EnMoneda("ISNULL(V.TOTALVENTA, 0)", "V")
        Dim vendedor As String = "VN.NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS DESVENDEDOR, VC.PORCENDESCUENTODESDE, VC.PORCENDESCUENTOHASTA, VC.PORCENCOMISION"
        Dim desde As String = "FROM VENTAS V INNER JOIN VENDEDOR VN ON VN.CODVENDEDOR = V.CODVENDEDOR INNER JOIN VENDEDORCOMISION VC ON VC.CODVENDEDOR = VN.CODVENDEDOR " &
            "AND ISNULL(V.PORCENTAJEDESCUENTO, 0) BETWEEN VC.PORCENDESCUENTODESDE AND VC.PORCENDESCUENTOHASTA " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 AND V.FECHAVENTA >= @DESDE AND V.FECHAVENTA < DATEADD(DAY, 1, @HASTA) " & condicionVendedor & condicionPorcentaje
        Dim consulta As String = If(detallado,
            "SELECT " & vendedor & ", RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, ISNULL(V.PORCENTAJEDESCUENTO, 0) AS DESCUENTO, " &
            importe & " AS IMPORTE, ROUND(" & importe & " * VC.PORCENCOMISION / 100, @DECIMALES) AS COMISION " & desde & " ORDER BY VN.NUMVENDEDOR, V.FECHAVENTA",
            "SELECT " & vendedor & ", COUNT(*) AS VENTAS, SUM(" & importe & ") AS IMPORTE, ROUND(SUM(" & importe & ") * VC.PORCENCOMISION / 100, @DECIMALES) AS COMISION " & desde &
            " GROUP BY VN.NUMVENDEDOR, VN.DESVENDEDOR, VC.PORCENDESCUENTODESDE, VC.PORCENDESCUENTOHASTA, VC.PORCENCOMISION ORDER BY VN.NUMVENDEDOR, VC.PORCENDESCUENTODESDE")
        Return LlenarInforme("ComisionDescuentos", consulta, ConMoneda(moneda, cotizacion, decimales, "@DESDE", Fecha(fechaDesde), "@HASTA", Fecha(fechaHasta),
                             "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Control de Cheques de Clientes: the cheques taken in at the registers (CCR, with its entry CI and
    ''' the customer of the invoices it paid; condiciones) and in the receipts (CR, with its receipt CB;
    ''' condicionesCobros), with their customer C and bank B, by due date.
    ''' </summary>
    Public Function infConsutaChequesRecibidos(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                               ByVal desClienteDesde As String, ByVal desClienteHasta As String, ByVal condiciones As String, ByVal condicionesCobros As String) As DataSet
        Dim cheque As String = "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS CLIENTE, ISNULL(RTRIM(B.DESBANCO), '') AS BANCO, "
        Return LlenarInforme("ChequesRecibidos", "SELECT 'CAJA' AS ORIGEN, " & cheque & "RTRIM(CCR.NUMCHEQUE) AS NUMCHEQUE, RTRIM(ISNULL(CCR.LIBRADOR, '')) AS LIBRADOR, " &
            "CONVERT(VARCHAR(10), CCR.FECHAVCTO, 103) AS FECHAVCTO, CCR.IMPORTE FROM CAJACHEQUESRECIBIDOS CCR INNER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = CCR.CODINGRESO " &
            "LEFT JOIN CLIENTES C ON C.CODCLIENTE = (SELECT MAX(VT.CODCLIENTE) FROM CAJAFACTURASCOBRADAS F INNER JOIN VENTAS VT ON VT.CODVENTA = F.CODVENTA WHERE F.CODINGRESO = CI.CODINGRESO) " &
            "LEFT JOIN BANCO B ON B.CODBANCO = CCR.CODBANCO WHERE CCR.CODEMPRESA = @EMPRESA " & condiciones &
            " UNION ALL SELECT 'COBRANZA' AS ORIGEN, " & cheque & "RTRIM(CR.NUMCHEQUE) AS NUMCHEQUE, RTRIM(ISNULL(CR.LIBRADOR, '')) AS LIBRADOR, " &
            "CONVERT(VARCHAR(10), CR.FECHAVCTO, 103) AS FECHAVCTO, CR.IMPORTE FROM CHEQUERECIBIDO CR INNER JOIN COBRANZAS CB ON CB.CODCOBRANZA = CR.CODCOBRANZA " &
            "LEFT JOIN CLIENTES C ON C.CODCLIENTE = CB.CODCLIENTE LEFT JOIN BANCO B ON B.CODBANCO = CR.CODBANCO WHERE CR.CODEMPRESA = @EMPRESA " & condicionesCobros &
            " ORDER BY NUMCLIENTE, FECHAVCTO", "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
            "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta)
    End Function

    ''' <summary>
    ''' Informe para el MIC: the quantities and amounts sold by branch (S) and product (P, its family F,
    ''' line L and group R) of the company codEmpresa; condiciones on those aliases and the sale V, orden
    ''' the screen's ORDER BY on P.CODIGOBARRA or P.DESCRIPCION. The ranges' texts are the header.
    ''' </summary>
    Public Function informeMIC(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal moneda As String,
                               ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                               ByVal productoDesde As String, ByVal desProductoDesde As String, ByVal productoHasta As String, ByVal desProductoHasta As String,
                               ByVal familiaDesde As String, ByVal desFamiliaDesde As String, ByVal familiaHasta As String, ByVal desFamiliaHasta As String,
                               ByVal lineaDesde As String, ByVal desLineaDesde As String, ByVal lineaHasta As String, ByVal desLineaHasta As String,
                               ByVal rubroDesde As String, ByVal desRubroDesde As String, ByVal rubroHasta As String, ByVal desRubroHasta As String,
                               ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal producto1 As String, ByVal producto2 As String, ByVal producto3 As String,
                               ByVal tipo As Integer, ByVal cantDigitos As Integer, ByVal codPollito As Long, ByVal codPollo As Long, ByVal impuesto As Long,
                               ByVal decimales As Integer, ByVal condiciones As String, ByVal orden As String) As DataSet
        Return LlenarInforme("ControlMIC", "SELECT * FROM (SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "ISNULL(RTRIM(F.DESFAMILIA), '') AS FAMILIA, ISNULL(RTRIM(L.DESLINEA), '') AS LINEA, ISNULL(RTRIM(R.DESRUBRO), '') AS RUBRO, SUM(D.CANTIDADVENTA) AS CANTIDAD, " &
            "ROUND(SUM(D.CANTIDADVENTA * D.PRECIOVENTABRUTO * ISNULL(V.COTIZACION1, 1)), @DECIMALES) AS IMPORTE, @DESEMPRESA AS EMPRESA " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE V.CODEMPRESA = @CODEMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones &
            " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, P.CODIGOBARRA, P.DESPRODUCTO, F.DESFAMILIA, L.DESLINEA, R.DESRUBRO) P " & orden,
            "@CODEMPRESA", codEmpresa, "@DESEMPRESA", desEmpresa, "@DECIMALES", decimales, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
            "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta, "DESDEFAMILIA", desFamiliaDesde, "HASTAFAMILIA", desFamiliaHasta,
            "DESDELINEA", desLineaDesde, "HASTALINEA", desLineaHasta, "DESDERUBRO", desRubroDesde, "HASTARUBRO", desRubroHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Comisión por Vendedor, summed: what the receipts of the company codEmpresa in the dates
    ''' (dd/mm/yyyy) applied to the invoices of each seller (VN; condicionVendedor), and his commission
    ''' (VENDEDOR.PORCOMISION) on it.
    ''' </summary>
    Public Function InfComisionVendedorPorcentajeCobros2(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codVendedorDesde As Object,
                                                         ByVal codVendedorHasta As Object, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desVendedorDesde As String,
                                                         ByVal desVendedorHasta As String, ByVal decimales As Integer, ByVal condiciones As String, ByVal condicionVendedor As String) As DataSet
        Return LlenarInforme("ComisionCobros", "SELECT VN.NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS DESVENDEDOR, ISNULL(VN.PORCOMISION, 0) AS PORCOMISION, SUM(FA.IMPORTE) AS COBRADO, " &
            "ROUND(SUM(FA.IMPORTE) * ISNULL(VN.PORCOMISION, 0) / 100, @DECIMALES) AS COMISION, @DESEMPRESA AS EMPRESA " & Cobros() & condicionVendedor &
            " GROUP BY VN.NUMVENDEDOR, VN.DESVENDEDOR, VN.PORCOMISION ORDER BY VN.NUMVENDEDOR",
            "@CODEMPRESA", codEmpresa, "@DESEMPRESA", desEmpresa, "@DECIMALES", decimales, "@DESDE", Fecha(fechaDesde), "@HASTA", Fecha(fechaHasta),
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta)
    End Function

    ''' <summary>Comisión por Vendedor, in detail: each receipt applied to an invoice of the seller, with its commission.</summary>
    Public Function InfComisionDetalle(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codVendedorDesde As Object,
                                       ByVal codVendedorHasta As Object, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desVendedorDesde As String,
                                       ByVal desVendedorHasta As String, ByVal decimales As Integer, ByVal tipo As Integer, ByVal condiciones As String, ByVal condicionVendedor As String) As DataSet
        Return LlenarInforme("ComisionDetalleCobranzas", "SELECT VN.NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS DESVENDEDOR, RTRIM(CB.NUMCOMPROBANTE) AS RECIBO, CONVERT(VARCHAR(10), CB.FECHACOBRO, 103) AS FECHACOBRO, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, FA.IMPORTE AS COBRADO, ISNULL(VN.PORCOMISION, 0) AS PORCOMISION, ROUND(FA.IMPORTE * ISNULL(VN.PORCOMISION, 0) / 100, @DECIMALES) AS COMISION, " &
            "@DESEMPRESA AS EMPRESA " & Cobros() & condicionVendedor & " ORDER BY VN.NUMVENDEDOR, CB.FECHACOBRO",
            "@CODEMPRESA", codEmpresa, "@DESEMPRESA", desEmpresa, "@DECIMALES", decimales, "@DESDE", Fecha(fechaDesde), "@HASTA", Fecha(fechaHasta),
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta)
    End Function

    ''' <summary>The receipts (CB) of the company @CODEMPRESA in the dates @DESDE to @HASTA, what they applied to each invoice (FA, V) and its seller (VN).</summary>
    Private Shared Function Cobros() As String
        Return "FROM COBRANZAS CB INNER JOIN FACTURAAFECTADA FA ON FA.CODCOBRANZA = CB.CODCOBRANZA INNER JOIN VENTAS V ON V.CODVENTA = FA.CODVENTA " &
            "INNER JOIN VENDEDOR VN ON VN.CODVENDEDOR = V.CODVENDEDOR WHERE CB.CODEMPRESA = @CODEMPRESA AND CB.FECHACOBRO >= @DESDE AND CB.FECHACOBRO < DATEADD(DAY, 1, @HASTA) "
    End Function

    ''' <summary>
    ''' Control de Contadores: the purchases (C) of the ranges of condiciones (branch S, supplier PRO,
    ''' voucher T, currency M, number, dates and payment form), each with its totals, as the
    ''' accountants check them.
    ''' </summary>
    Public Function infControlContadores(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String) As DataSet
        Return ComprasDeRangos("ControlContadores", fechaDesde, fechaHasta, condiciones)
    End Function

    ''' <summary>Control de Créditos: the same purchases of the ranges of condiciones, on the same aliases.</summary>
    Public Function infConsutaCreditosClientes(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desde As String, ByVal hasta As String, ByVal condiciones As String) As DataSet
        Return ComprasDeRangos("ConsultaCreditosClientes", fechaDesde, fechaHasta, condiciones)
    End Function

    Private Function ComprasDeRangos(ByVal tabla As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String) As DataSet
        Return LlenarInforme(tabla, "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " &
            "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS COMPROBANTE, RTRIM(PRO.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PRO.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PRO.NOMBRE, '')) AS PROVEEDOR, " &
            "ISNULL(RTRIM(PRO.RUC), '') AS RUC, ISNULL(RTRIM(M.DESMONEDA), '') AS MONEDA, CASE WHEN ISNULL(C.MODALIDADPAGO, 0) = 0 THEN 'CONTADO' ELSE 'CREDITO' END AS CONDICION, " &
            "C.TOTALEXENTA, C.TOTALGRAVADA, C.TOTALIVA, C.TOTALCOMPRA FROM COMPRAS C INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "INNER JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = C.CODPROVEEDOR LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA WHERE C.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY S.NUMSUCURSAL, C.FECHACOMPRA, C.NUMCOMPRA",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' The printout of a purchase reception (COMPRASRECEPCION): its header (branch, supplier, voucher,
    ''' number, date, currency) and its lines with the quantity received, the cost and the prices.
    ''' </summary>
    Public Function ImpRecepcion(ByVal codRecepcion As Long) As DataSet
        Return LlenarInforme("Recepcion", "SELECT RTRIM(R.NUMRECEPCION) AS NUMRECEPCION, CONVERT(VARCHAR(10), R.FECHARECEPCION, 103) AS FECHARECEPCION, " &
            "S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PR.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PR.NOMBRE, '')) AS PROVEEDOR, " &
            "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS COMPROBANTE, ISNULL(RTRIM(M.DESMONEDA), '') AS MONEDA, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "D.CANTIDAD, D.COSTOPRORRATEADO, D.CANTIDAD * D.COSTOPRORRATEADO AS TOTAL, D.PRECIOMAY, D.PRECIOMIN, ISNULL(RTRIM(D.OBSERVACION), '') AS OBSERVACION " &
            "FROM COMPRASRECEPCION R INNER JOIN COMPRASRECEPCIONDETALLE D ON D.CODRECEPCION = R.CODRECEPCION INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = R.CODSUCURSAL INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = R.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = R.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = R.CODMONEDA " &
            "WHERE R.CODEMPRESA = @EMPRESA AND R.CODRECEPCION = @RECEPCION ORDER BY D.CODDETRECEPCION", "@RECEPCION", codRecepcion)
    End Function

    ''' <summary>A date typed on a screen (dd/mm/yyyy) as a date for a parameter; DBNull when it is empty.</summary>
    Private Shared Function Fecha(ByVal texto As String) As Object
        Dim valor As Date
        If Date.TryParse(If(texto, "").Trim, valor) Then Return valor
        Return DBNull.Value
    End Function
    ''' <summary>
    ''' The labels of a purchase (Compras' Etiquetas): its lines as the label screens' lines (Lin,
    ''' Codigo, Descripcion, Cantidad, CodProducto, Precio, the product's lowest sale price of the
    ''' branch), a label a unit bought, with the branch's name where the label screens put the phone.
    ''' </summary>
    Public Function ImpEtiquetasCompras(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                        ByVal decimales As Integer, ByVal desSucursal As String, ByVal codCompra As Long) As DataSet
        Return EtiquetasLineas("COMPRASDETALLE", "LINEANUMERO", "CANTIDADCOMPRA", "CODCOMPRA", codCompra, codSucursal, decimales, desSucursal)
    End Function

    ''' <summary>
    ''' The labels of a document's lines (table detalle, its line, quantity and document's key
    ''' columns), as ImpEtiquetasCompras gives them.
    ''' </summary>
    Private Function EtiquetasLineas(ByVal detalle As String, ByVal linea As String, ByVal cantidad As String, ByVal clave As String, ByVal codigo As Long,
                                     ByVal codSucursal As Long, ByVal decimales As Integer, ByVal desSucursal As String) As DataSet
        Dim lineas As DataTable = LlenarInforme("Lineas", "SELECT D." & linea & " AS Lin, RTRIM(P.CODIGOBARRA) AS Codigo, RTRIM(P.DESPRODUCTO) AS Descripcion, " &
            "CONVERT(VARCHAR(20), D." & cantidad & ") AS Cantidad, P.CODPRODUCTO AS CodProducto, " &
            "CONVERT(VARCHAR(30), ROUND(ISNULL((SELECT MIN(PR.PRECIOVENTA) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO AND PR.CODSUCURSAL = @SUCURSAL), 0), @DECIMALES)) AS Precio " &
            "FROM " & detalle & " D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D." & clave & " = @CODIGO ORDER BY D." & linea,
            "@SUCURSAL", codSucursal, "@DECIMALES", decimales, "@CODIGO", codigo).Tables(0)
        lineas.Columns.Remove("EMPRESA")
        Return Etiquetas("Etiqueta", lineas, desSucursal)
    End Function

    ''' <summary>
    ''' The purchase printed by the CompraCOPIA screens, which also name whether it shows its TPY
    ''' cards, equipment, SIM cards and express load: the printed purchase of ImpCompra.
    ''' </summary>
    Public Function ImpCompra(ByVal codCompra As Long, ByVal decimales As Integer, ByVal tarjetas As String, ByVal esn As String, ByVal simcard As String, ByVal cargaExpres As String) As DataSet
        Return ImpCompra(codCompra, decimales)
    End Function

    ''' <summary>
    ''' The retention voucher of a purchase (Reportes.impRetencionCompraNF): Cabecera holds company,
    ''' number, date, supplier, RUC and currency (Campo1-6) and the retained amount (Numero1); Detalle
    ''' the invoice it retains on: number and date (Campo1-2), its total, VAT and the VAT retained (Numero1-3).
    ''' </summary>
    Public Function ImpRetencionCompra(ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codReten As Long, ByVal decimales As Integer) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(R.NUMRETEN) AS Campo2, CONVERT(VARCHAR(10), R.FECHA, 103) AS Campo3, " &
              "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS Campo4, RTRIM(ISNULL(P.RUC, '')) AS Campo5, RTRIM(ISNULL(M.DESMONEDA, '')) AS Campo6, " &
              "ROUND(R.IMPORTE, @DECIMALES) AS Numero1 FROM PAGORETENCION R LEFT JOIN PROVEEDOR P ON P.CODPROVEEDOR = R.CODPROVEEDOR " &
              "LEFT JOIN MONEDA M ON M.CODMONEDA = R.CODMONEDA WHERE R.CODRETEN = @CODIGO"
        Dim detalle As String = "SELECT RTRIM(C.NUMCOMPRA) AS Campo1, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS Campo2, ROUND(F.TOTALMR, @DECIMALES) AS Numero1, " &
              "ROUND(F.IVAMR, @DECIMALES) AS Numero2, ROUND(F.IMPORTEIVA, @DECIMALES) AS Numero3 FROM PAGORETENFACTURA F INNER JOIN COMPRAS C ON C.CODCOMPRA = F.CODCOMPRA " &
              "WHERE F.CODRETEN = @CODIGO"
        Return Comprobante("", cabecera, detalle, codEmpresa, desEmpresa, "", codReten, decimales)
    End Function

    ''' <summary>The same retention voucher printed on the printer chosen, in the self-printer format.</summary>
    Public Sub ImpTicketRetencionCompra(ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codReten As Long, ByVal decimales As Integer, ByVal impresora As String)
        Imprimir(New Reportes.impRetencionCompraNF, ImpRetencionCompra(codEmpresa, desEmpresa, codReten, decimales), impresora)
    End Sub

    ''' <summary>
    ''' The slip of a giro withdrawal (a purchase of voucher EX) on the ticket printer: the printed
    ''' purchase of ImpCompra, with the name, identity card, RUC and reference of who withdraws it
    ''' (Campo8-11), the voucher's number (Campo12) and the timbrado and its validity (Campo13-14).
    ''' </summary>
    Public Sub ImprimirBoletaGirosExtraccion(ByVal impresora As String, ByVal codCompra As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                             ByVal codEmpresa As Long, ByVal vuelto As String, ByVal puerto As String, ByVal nroTimbrado As String, ByVal fechaValidez As String,
                                             ByVal texto As String, ByVal nombres As String, ByVal cedula As String, ByVal ruc As String, ByVal referencia As String,
                                             ByVal numero As String, ByVal otro As String)
        Dim datos As DataSet = ImpCompra(codCompra, canDecimales)
        Dim cabecera As DataTable = datos.Tables("Cabecera")
        Dim valores() As String = {nombres, cedula, ruc, referencia, numero, nroTimbrado, fechaValidez}
        For i As Integer = 0 To valores.Length - 1
            If Not cabecera.Columns.Contains("Campo" & (8 + i)) Then cabecera.Columns.Add("Campo" & (8 + i), GetType(String))
            For Each fila As DataRow In cabecera.Rows
                fila("Campo" & (8 + i)) = If(valores(i), "")
            Next
        Next
        Imprimir(New Reportes.impCompraCosto, datos, impresora)
    End Sub

    ''' <summary>
    ''' The check of a purchase's load (Reportes.infControlCompraVerificacion): each line with its
    ''' product, quantity, cost and amount in the purchase's currency, and the cost in the company's
    ''' first currency at the rate given (cotizacion1).
    ''' </summary>
    Public Function infControlCargaComprasVerificacion(ByVal codCompra As Long, ByVal decimales As Integer, ByVal codMoneda As Object, ByVal cotizacion1 As String,
                                                       ByVal cotizacion2 As String, ByVal tipo As Integer) As DataSet
        Return LlenarInforme("ControlCompraVerificacion", "SELECT RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " &
            "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS PROVEEDOR, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESPRODUCTO, " &
            "D.CANTIDADCOMPRA AS CANTIDAD, ROUND(D.COSTOBRUTO, @DECIMALES) AS COSTO, ROUND(D.CANTIDADCOMPRA * D.COSTOBRUTO, @DECIMALES) AS IMPORTE, " &
            "ROUND(D.COSTOBRUTO * @COTIZACION, @DECIMALES) AS COSTOLOCAL FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA " &
            "INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = D.CODPRODUCTO INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR " &
            "WHERE C.CODCOMPRA = @CODIGO ORDER BY D.LINEANUMERO", "@CODIGO", codCompra, "@DECIMALES", decimales, "@COTIZACION", Val(Replace(Replace(cotizacion1, ".", ""), ",", ".")))
    End Function

    ''' <summary>
    ''' The exchange of goods with a supplier (Reportes.impCanje): Cabecera holds company, branch, number,
    ''' date, supplier, currency and notes (Campo1-7); Detalle a row a product returned: barcode and
    ''' description (Campo1-2), quantity, last cost and amount (Numero1-3).
    ''' </summary>
    Public Function ImpCanje(ByVal codCanje As Long, ByVal decimales As Integer) As DataSet
        Return Comprobante("", CabeceraCanje, "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDADCANJE AS Numero1, " &
            "ROUND(D.COSTOULTIMO, @DECIMALES) AS Numero2, ROUND(D.COSTOULTIMO * D.CANTIDADCANJE, @DECIMALES) AS Numero3 FROM CANJEDETALLE D " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODCANJE = @CODIGO ORDER BY D.LINEANUMERO", empCodigo, empDescripcion, "", codCanje, decimales)
    End Function

    ''' <summary>The exchange settled with credit notes (Reportes.impCanjeNC): its header, and a row a note: voucher, number and the purchase it applies to (Campo1-3), its amount (Numero1).</summary>
    Public Function ImpCanjeNC(ByVal codCanje As Long, ByVal decimales As Integer) As DataSet
        Return Comprobante("", CabeceraCanje, "SELECT RTRIM(T.DESCOMPROBANTE) AS Campo1, RTRIM(N.NUMNOTACREDITO) AS Campo2, ISNULL(RTRIM(C.NUMCOMPRA), '') AS Campo3, " &
            "ROUND(N.IMPORTE, @DECIMALES) AS Numero1 FROM CANJENOTACREDITO N LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = N.CODCOMPROBANTE " &
            "LEFT JOIN COMPRAS C ON C.CODCOMPRA = N.CODCOMPRA WHERE N.CODCANJE = @CODIGO", empCodigo, empDescripcion, "", codCanje, decimales)
    End Function

    Private Const CabeceraCanje As String = "SELECT @EMPRESADES AS Campo1, RTRIM(ISNULL(S.DESSUCURSAL, '')) AS Campo2, RTRIM(C.NUMCANJE) AS Campo3, " &
        "CONVERT(VARCHAR(10), C.FECHACANJE, 103) AS Campo4, RTRIM(RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS Campo5, " &
        "RTRIM(ISNULL(M.DESMONEDA, '')) AS Campo6, ISNULL(C.OBSERVACION, '') AS Campo7 FROM CANJE C LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
        "LEFT JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA WHERE C.CODCANJE = @CODIGO"

    Private Shared Sub Imprimir(ByVal reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal datos As DataSet, ByVal impresora As String)
        reporte.SetDataSource(datos)
        reporte.PrintOptions.PrinterName = impresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

End Class
End Namespace
