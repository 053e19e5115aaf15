Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Funcion
Imports SentLibroVentas
Imports SentLibroCompra
Imports SentParametros

Partial Public Class IntegracionContable

#Region "Pagos a Proveedores"

    Public Function PagosAProveedores(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, _
                                       ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, _
                                       ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesPagos As String, _
                                       ByVal condicionesNotaCredito As String, ByVal Tipo As Byte) As String

        Dim cont As Long

        dt = New DataTable

        'Verificar Cotizaciones
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = CStr(dt.Rows(0).Item("Cotizacion1venta"))
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")

        cotizacion2 = CStr(dt.Rows(0).Item("Cotizacion2venta"))
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")

        sql = ""
        sql = " DECLARE @CODPAGANZA NUMERIC(18), @IMPORTE NUMERIC(18,5), @CUENTACONTABLE NUMERIC(18), " & vbCrLf _
            & " @NUMCOMPROBANTE CHAR(20), @FECHA DATETIME, @CODSUCURSAL NUMERIC(9), @ORDEN INT " & vbCrLf _
            & " DECLARE @TABLA TABLE(ORDEN INT, CODPAGANZA NUMERIC(18), IMPORTE NUMERIC(18,5), CUENTADEBE NUMERIC(18), " & vbCrLf _
            & " NUMCOMPROBANTE CHAR(20) COLLATE Modern_Spanish_CI_AS, FECHA DATETIME, CODSUCURSAL NUMERIC(9), PROV VARCHAR(80) COLLATE Modern_Spanish_CI_AS) " & vbCrLf _
            & " DECLARE @CODEMPRESA NUMERIC(9), @COLUMNA INT, @CODANTERIOR NUMERIC(18), " & vbCrLf _
            & " @CODMONEDAP NUMERIC(9), @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5), " & vbCrLf _
            & " @CENTROCOSTO NUMERIC(9), @CODASIENTO NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18), @CONTADOR NUMERIC(18), " & vbCrLf _
            & " @CODSISTEMAS NUMERIC(9), @CODMODULO NUMERIC(9), @CODUSUARIO NUMERIC(9), @CODDETASIENTO INT, @COMENTARIO VARCHAR(80) " & vbCrLf _
            & " DECLARE @SUMADEBE NUMERIC(18,5), @SUMAHABER NUMERIC(18,5), @DIFERENCIA NUMERIC(18,5), @PROV VARCHAR(80) " & vbCrLf _
            & " SET @CODEMPRESA = " & codEmpresa & " " & vbCrLf _
            & " SET @CODUSUARIO = " & codUsuario & " " & vbCrLf _
            & " SET @CENTROCOSTO = " & CodCentroCosto & " " & vbCrLf _
            & " SET @CODMONEDAP =  " & codMonedaPrincipal & " " & vbCrLf _
            & " SET @COTIZACION1P =  " & cotizacion1 & " " & vbCrLf _
            & " SET @COTIZACION2P =  " & cotizacion2 & " " & vbCrLf _
            & " SET @CONTADOR = 0 " & vbCrLf _
            & " SET @CODANTERIOR = 0 " & vbCrLf _
            & " /*DEBE*/ " & vbCrLf _
            & " DECLARE CURSORPAGODEBE CURSOR  FOR " & vbCrLf _
            & "/*Forma de Pago <> CHE, CHA */" & vbCrLf _
            & " SELECT P.CODPAGANZAS AS CODPAGANZAS, SUM(P.IMPORTE * P.COTIZACION1) AS IMPORTE, " & vbCrLf _
            & " MAX(PR.CODPLANCUENTA) AS CUENTADEBE, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, MAX(P.CODSUCURSAL) AS CODSUCURSAL, " & vbCrLf _
            & " RTRIM(MAX(PR.APELLIDO)) + ' ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON  P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf _
            & " WHERE PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.NUMTIPOPAGO <> 'CHE' " & vbCrLf _
            & " AND TP.NUMTIPOPAGO <> 'CHA' " & vbCrLf _
            & " AND P.CODEMPRESA =  @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(TD.CODTIPODEBITO) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON CH.CODPAGANZAS = PA.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN DEBITOS D ON CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & vbCrLf _
            & " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND TD.CODPLANCUENTA IS NULL) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(I.CODIVA) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON PA.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND I.CUENTAHABER IS NULL) = 0 " & vbCrLf _
            & " " & condicionesPagos & " " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS " & vbCrLf _
            & "UNION ALL " & vbCrLf _
            & "/*Forma de Pago = CHA */" & vbCrLf _
            & " SELECT P.CODPAGANZAS AS CODPAGANZAS, /*SUM(P.IMPORTE * P.COTIZACION1) AS IMPORTE,*/ " & vbCrLf _
            & " CASE WHEN SUM(P.IMPORTE * P.COTIZACION1) > MAX(P.IMPORTERECIBO *  P.COTIZACION1MR) " & vbCrLf _
            & " AND (SELECT SUM(IMPORTE * COTIZACION1) FROM PAGANZAS WHERE CODPAGANZAS = P.CODPAGANZAS) =  SUM(P.IMPORTE * P.COTIZACION1) " & vbCrLf _
            & " THEN MAX(P.IMPORTERECIBO * COTIZACION1MR) " & vbCrLf _
            & " WHEN SUM(P.IMPORTE * P.COTIZACION1) >= MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) " & vbCrLf _
            & " THEN  MAX(P.IMPORTERECIBO * P.COTIZACION1MR) - " & vbCrLf _
            & " ISNULL((SELECT SUM((B.IMPORTE * B.COTIZACION1)) FROM PAGANZAS B " & vbCrLf _
            & " INNER JOIN TIPOPAGO TF ON B.CODTIPOPAGO = TF.CODTIPOPAGO " & vbCrLf _
            & " WHERE TF.NUMTIPOPAGO <> 'CHA' AND B.CODPAGANZAS = P.CODPAGANZAS ),0) " & vbCrLf _
            & " ELSE  SUM(P.IMPORTE * P.COTIZACION1) END AS IMPORTE, " & vbCrLf _
            & " MAX(PR.CODPLANCUENTA) AS CUENTADEBE, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, MAX(P.CODSUCURSAL) AS CODSUCURSAL, " & vbCrLf _
            & " RTRIM(MAX(PR.APELLIDO)) + ' ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON  P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & vbCrLf _
            & " WHERE PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.NUMTIPOPAGO = 'CHA' " & vbCrLf _
            & " AND P.CODEMPRESA =  @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(TD.CODTIPODEBITO) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON CH.CODPAGANZAS = PA.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN DEBITOS D ON CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & vbCrLf _
            & " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND TD.CODPLANCUENTA IS NULL) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(I.CODIVA) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON PA.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND I.CUENTAHABER IS NULL) = 0 " & vbCrLf _
            & " " & condicionesPagos & " " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS " & vbCrLf _
            & " UNION ALL " & vbCrLf _
            & " /*Forma de Pago = CHE y fue debitado */ " & vbCrLf _
            & " SELECT P.CODPAGANZAS AS CODPAGANZAS, /*MAX(P.IMPORTE * P.COTIZACION1) AS IMPORTE, */ " & vbCrLf _
            & " CASE WHEN SUM(P.IMPORTE * P.COTIZACION1) > MAX(P.IMPORTERECIBO *  P.COTIZACION1MR) " & vbCrLf _
            & " AND (SELECT SUM(IMPORTE * COTIZACION1) FROM PAGANZAS WHERE CODPAGANZAS = P.CODPAGANZAS) =  SUM(P.IMPORTE * P.COTIZACION1) " & vbCrLf _
            & " THEN MAX(P.IMPORTERECIBO * COTIZACION1MR) " & vbCrLf _
            & " WHEN SUM(P.IMPORTE * P.COTIZACION1) >= MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) " & vbCrLf _
            & " THEN  MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) - " & vbCrLf _
            & " ISNULL((SELECT SUM((B.IMPORTE  * B.COTIZACION1)) FROM PAGANZAS B " & vbCrLf _
            & " INNER JOIN TIPOPAGO TF ON B.CODTIPOPAGO = TF.CODTIPOPAGO " & vbCrLf _
            & " WHERE TF.NUMTIPOPAGO <> 'CHE' AND B.CODPAGANZAS = P.CODPAGANZAS ),0) " & vbCrLf _
            & " ELSE  SUM(P.IMPORTE * P.COTIZACION1) END AS IMPORTE, " & vbCrLf _
            & " MAX(PR.CODPLANCUENTA) AS CUENTADEBE, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, MAX(P.CODSUCURSAL) AS CODSUCURSAL, " & vbCrLf _
            & " RTRIM(MAX(PR.APELLIDO)) + ' ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON  P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON CH.CODPAGANZAS = P.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN DEBITOS D ON CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & vbCrLf _
            & " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & vbCrLf _
            & " WHERE PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TD.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.NUMTIPOPAGO = 'CHE' " & vbCrLf _
            & " AND P.CODEMPRESA =  @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(I.CODIVA) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON PA.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND I.CUENTAHABER IS NULL) = 0 " & vbCrLf _
            & " " & condicionesPagos & " " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS " & vbCrLf _
            & " UNION ALL " & vbCrLf _
            & " /*Forma de Pago = CHE y NO fue debitado */ " & vbCrLf _
            & " SELECT P.CODPAGANZAS AS CODPAGANZAS, /*MAX(P.IMPORTE * P.COTIZACION1) AS IMPORTE,  */ " & vbCrLf _
            & " CASE WHEN SUM(P.IMPORTE * P.COTIZACION1) > MAX(P.IMPORTERECIBO *  P.COTIZACION1MR) " & vbCrLf _
            & " AND (SELECT SUM(IMPORTE * COTIZACION1) FROM PAGANZAS WHERE CODPAGANZAS = P.CODPAGANZAS) =  SUM(P.IMPORTE * P.COTIZACION1) " & vbCrLf _
            & " THEN MAX(P.IMPORTERECIBO * COTIZACION1MR) " & vbCrLf _
            & " WHEN SUM(P.IMPORTE * P.COTIZACION1) >= MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) " & vbCrLf _
            & " THEN  MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) - " & vbCrLf _
            & " ISNULL((SELECT SUM((B.IMPORTE  * B.COTIZACION1)) FROM PAGANZAS B " & vbCrLf _
            & " INNER JOIN TIPOPAGO TF ON B.CODTIPOPAGO = TF.CODTIPOPAGO " & vbCrLf _
            & " WHERE TF.NUMTIPOPAGO <> 'CHE' AND B.CODPAGANZAS = P.CODPAGANZAS ),0) " & vbCrLf _
            & " ELSE  SUM(P.IMPORTE * P.COTIZACION1) END AS IMPORTE, " & vbCrLf _
            & " MAX(PR.CODPLANCUENTA) AS CUENTADEBE, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, MAX(P.CODSUCURSAL) AS CODSUCURSAL, " & vbCrLf _
            & " RTRIM(MAX(PR.APELLIDO)) + ' ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON  P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON CH.CODPAGANZAS = P.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & vbCrLf _
            & " WHERE PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.NUMTIPOPAGO = 'CHE' " & vbCrLf _
            & " AND P.CODEMPRESA =  @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(I.CODIVA) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON PA.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND I.CUENTAHABER IS NULL) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(CODDEBITO) FROM DEBITOS D WHERE  CH.CODBANCO = D.CODBANCO AND CH.NUMEROCHEQUE = D.NUMBOLETA) = 0 " & vbCrLf _
            & " " & condicionesPagos & " " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS " & vbCrLf _
            & " OPEN CURSORPAGODEBE " & vbCrLf _
            & " FETCH NEXT FROM CURSORPAGODEBE INTO @CODPAGANZA, @IMPORTE, @CUENTACONTABLE, @NUMCOMPROBANTE, @FECHA, @CODSUCURSAL, @PROV " & vbCrLf _
            & " WHILE @@FETCH_STATUS = 0 " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " INSERT INTO @TABLA (ORDEN, CODPAGANZA, IMPORTE, CUENTADEBE, NUMCOMPROBANTE, FECHA, CODSUCURSAL, PROV) " & vbCrLf _
            & " VALUES(1, @CODPAGANZA, @IMPORTE, @CUENTACONTABLE, @NUMCOMPROBANTE, @FECHA, @CODSUCURSAL, @PROV) " & vbCrLf _
            & " FETCH NEXT FROM CURSORPAGODEBE INTO @CODPAGANZA, @IMPORTE, @CUENTACONTABLE, @NUMCOMPROBANTE, @FECHA, @CODSUCURSAL, @PROV " & vbCrLf _
            & " END " & vbCrLf _
            & " CLOSE CURSORPAGODEBE " & vbCrLf _
            & " DEALLOCATE CURSORPAGODEBE " & vbCrLf _
            & " /*MOVIASIENTO*/ " & vbCrLf _
            & " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) FROM MOVIASIENTO) " & vbCrLf _
            & " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) FROM MOVIASIENTO) " & vbCrLf _
            & " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '7' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf _
            & " SET @CODMODULO = " & CodModulo & " " & vbCrLf _
            & " DECLARE CURSORMOVIASIENTO CURSOR STATIC FOR " & vbCrLf _
            & " SELECT MAX(ORDEN) AS ORDEN, 1 AS COLUMNA,  SUM(IMPORTE) AS IMPORTE, " & vbCrLf _
            & " MAX(CUENTADEBE) AS CUENTADEBE, MAX(CODPAGANZA) AS CODPAGANZA, " & vbCrLf _
            & " MAX(NUMCOMPROBANTE) AS NUMCOMPROBANTE,  MAX(FECHA) AS FECHAPAGO, " & vbCrLf _
            & " MAX(CODSUCURSAL) AS CODSUCURSAL, MAX(PROV) AS PROVEEDOR " & vbCrLf _
            & " FROM @TABLA WHERE ORDEN = 1 GROUP BY CODPAGANZA " & vbCrLf _
            & " UNION ALL " & vbCrLf _
            & " /*HABER */ " & vbCrLf _
            & " /*TIPO PAGO = 'CHE' y el cheque fue debitado*/ " & vbCrLf _
            & " SELECT 2 AS ORDEN, 1 AS COLUMNA, /*SUM(CH.IMPORTE * P.COTIZACION1) AS IMPORTEHABER,  */ " & vbCrLf _
            & " CASE WHEN SUM(P.IMPORTE * P.COTIZACION1) > MAX(P.IMPORTERECIBO *  P.COTIZACION1MR) " & vbCrLf _
            & " AND (SELECT SUM(IMPORTE * COTIZACION1) FROM PAGANZAS WHERE CODPAGANZAS = P.CODPAGANZAS) =  SUM(P.IMPORTE * P.COTIZACION1) " & vbCrLf _
            & " THEN MAX(P.IMPORTERECIBO * COTIZACION1MR) " & vbCrLf _
            & " WHEN SUM(P.IMPORTE * P.COTIZACION1) >= MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) " & vbCrLf _
            & " THEN  MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) - " & vbCrLf _
            & " ISNULL((SELECT SUM((B.IMPORTE  * B.COTIZACION1)) FROM PAGANZAS B " & vbCrLf _
            & " INNER JOIN TIPOPAGO TF ON B.CODTIPOPAGO = TF.CODTIPOPAGO " & vbCrLf _
            & " WHERE TF.NUMTIPOPAGO <> 'CHE' AND B.CODPAGANZAS = P.CODPAGANZAS ),0) " & vbCrLf _
            & " ELSE  SUM(P.IMPORTE * P.COTIZACION1) END AS IMPORTEHABER, " & vbCrLf _
            & " MAX(TD.CODPLANCUENTA) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, " & vbCrLf _
            & " MAX(P.CODSUCURSAL) AS CODSUCURSAL,  RTRIM(MAX(PR.APELLIDO)) + ' - ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON P.CODPAGANZAS =  CH.CODPAGANZAS  AND P.CODTIPOPAGO = CH.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN DEBITOS D ON  CH.CODBANCO = D.CODBANCO AND CH.NUMEROCHEQUE = D.NUMBOLETA " & vbCrLf _
            & " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & vbCrLf _
            & " WHERE P.CODEMPRESA =   @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TD.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(I.CODIVA) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON PA.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND I.CUENTAHABER IS NULL) = 0 " & vbCrLf _
            & " " & condicionesPagos & " " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS, TD.CODPLANCUENTA " & vbCrLf _
            & " UNION ALL " & vbCrLf _
            & " /*TIPO PAGO = 'CHE' y el cheque no fue debitado*/ " & vbCrLf _
            & " SELECT 2 AS ORDEN, 2 AS COLUMNA, /* SUM(CH.IMPORTE * P.COTIZACION1) AS IMPORTEHABER,  */ " & vbCrLf _
            & " CASE WHEN SUM(P.IMPORTE * P.COTIZACION1) > MAX(P.IMPORTERECIBO *  P.COTIZACION1MR) " & vbCrLf _
            & " AND (SELECT SUM(IMPORTE * COTIZACION1) FROM PAGANZAS WHERE CODPAGANZAS = P.CODPAGANZAS) =  SUM(P.IMPORTE * P.COTIZACION1) " & vbCrLf _
            & " THEN MAX(P.IMPORTERECIBO * COTIZACION1MR) " & vbCrLf _
            & " WHEN SUM(P.IMPORTE * P.COTIZACION1) >= MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) " & vbCrLf _
            & " THEN  MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) - " & vbCrLf _
            & " ISNULL((SELECT SUM((B.IMPORTE  * B.COTIZACION1)) FROM PAGANZAS B " & vbCrLf _
            & " INNER JOIN TIPOPAGO TF ON B.CODTIPOPAGO = TF.CODTIPOPAGO " & vbCrLf _
            & " WHERE TF.NUMTIPOPAGO <> 'CHE' AND B.CODPAGANZAS = P.CODPAGANZAS ),0) " & vbCrLf _
            & " ELSE  SUM(P.IMPORTE * P.COTIZACION1) END AS IMPORTEHABER, " & vbCrLf _
            & " MAX(TP.CODPLANCUENTA) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, " & vbCrLf _
            & " MAX(P.CODSUCURSAL) AS CODSUCURSAL, RTRIM(MAX(PR.APELLIDO)) + ' - ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON P.CODPAGANZAS =  CH.CODPAGANZAS  AND P.CODTIPOPAGO = CH.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & vbCrLf _
            & " WHERE P.CODEMPRESA = @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(I.CODIVA) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON PA.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND I.CUENTAHABER IS NULL) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(TD.CODTIPODEBITO) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON CH.CODPAGANZAS = PA.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN DEBITOS D ON CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & vbCrLf _
            & " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND TD.CODPLANCUENTA IS NULL)  = 0 " & vbCrLf _
            & " AND (SELECT COUNT(CODDEBITO) FROM DEBITOS D WHERE  CH.CODBANCO = D.CODBANCO AND CH.NUMEROCHEQUE = D.NUMBOLETA) = 0 " & vbCrLf _
            & "" & condicionesPagos & " " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS, TP.CODPLANCUENTA " & vbCrLf _
            & " UNION ALL " & vbCrLf _
            & " /*TIPO PAGO <> 'CHE' <> Nota de Credito*/ " & vbCrLf _
            & " SELECT 2 AS ORDEN, 3 AS COLUMNA, SUM(P.IMPORTE * P.COTIZACION1) AS IMPORTEHABER, " & vbCrLf _
            & " MAX(TP.CODPLANCUENTA) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, " & vbCrLf _
            & " MAX(P.CODSUCURSAL) AS CODSUCURSAL,  RTRIM(MAX(PR.APELLIDO)) + ' - ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & vbCrLf _
            & " WHERE P.CODEMPRESA = @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " " & condicionesPagos & " " & vbCrLf _
            & " AND TP.NUMTIPOPAGO <> 'CHE' AND TP.NUMTIPOPAGO <> 'CHA' " & vbCrLf _
            & " AND PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND P.CODPAGANZAS NOT IN(SELECT NC.CODPAGANZAS FROM PAGONOTACREDITO NC " & vbCrLf _
            & " " & condicionesNotaCredito & " " & vbCrLf _
            & " ) " & vbCrLf _
            & " AND (SELECT COUNT(TD.CODTIPODEBITO) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON CH.CODPAGANZAS = PA.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN DEBITOS D ON CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & vbCrLf _
            & " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND TD.CODPLANCUENTA IS NULL)  = 0 " & vbCrLf _
            & " AND (SELECT COUNT(I.CODIVA) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON PA.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND I.CUENTAHABER IS NULL) = 0 " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS, TP.CODPLANCUENTA " & vbCrLf _
            & "UNION ALL" & vbCrLf _
            & " /*Forma de Pago = CHA */" & vbCrLf _
            & " SELECT 2 AS ORDEN, 3 AS COLUMNA, /* SUM(P.IMPORTE * P.COTIZACION1) AS IMPORTEHABER,*/ " & vbCrLf _
            & " CASE WHEN SUM(P.IMPORTE * P.COTIZACION1) > MAX(P.IMPORTERECIBO *  P.COTIZACION1MR) " & vbCrLf _
            & " AND (SELECT SUM(IMPORTE * COTIZACION1) FROM PAGANZAS WHERE CODPAGANZAS = P.CODPAGANZAS) =  SUM(P.IMPORTE * P.COTIZACION1) " & vbCrLf _
            & " THEN MAX(P.IMPORTERECIBO * COTIZACION1MR) " & vbCrLf _
            & " WHEN SUM(P.IMPORTE * P.COTIZACION1) >= MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) " & vbCrLf _
            & " THEN  MAX(P.IMPORTERECIBO  *  P.COTIZACION1MR) - " & vbCrLf _
            & " ISNULL((SELECT SUM((B.IMPORTE  * B.COTIZACION1)) FROM PAGANZAS B " & vbCrLf _
            & " INNER JOIN TIPOPAGO TF ON B.CODTIPOPAGO = TF.CODTIPOPAGO " & vbCrLf _
            & " WHERE TF.NUMTIPOPAGO <> 'CHA' AND B.CODPAGANZAS = P.CODPAGANZAS ),0) " & vbCrLf _
            & " ELSE  SUM(P.IMPORTE * P.COTIZACION1) END AS IMPORTEHABER, " & vbCrLf _
            & " MAX(TP.CODPLANCUENTA) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, " & vbCrLf _
            & " MAX(P.CODSUCURSAL) AS CODSUCURSAL,  RTRIM(MAX(PR.APELLIDO)) + ' - ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & vbCrLf _
            & " WHERE P.CODEMPRESA = @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " " & condicionesPagos & " " & vbCrLf _
            & " AND TP.NUMTIPOPAGO = 'CHA' " & vbCrLf _
            & " AND PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND P.CODPAGANZAS NOT IN(SELECT NC.CODPAGANZAS FROM PAGONOTACREDITO NC " & vbCrLf _
            & " " & condicionesNotaCredito & " " & vbCrLf _
            & " ) " & vbCrLf _
            & " AND (SELECT COUNT(TD.CODTIPODEBITO) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON CH.CODPAGANZAS = PA.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN DEBITOS D ON CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & vbCrLf _
            & " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND TD.CODPLANCUENTA IS NULL)  = 0 " & vbCrLf _
            & " AND (SELECT COUNT(I.CODIVA) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON PA.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND I.CUENTAHABER IS NULL) = 0 " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS, TP.CODPLANCUENTA " & vbCrLf _
            & " UNION ALL " & vbCrLf _
            & " /*TIPO PAGO = Nota de Credito */ " & vbCrLf _
            & " SELECT 2 AS ORDEN, 4 AS COLUMNA, SUM(PNC.TOTALEXENTA * PNC.COTIZACION1) + SUM(PNC.TOTALGRAVADA * PNC.COTIZACION1) - SUM(PNC.TOTALDESCUENTO * PNC.COTIZACION1) AS IMPORTEHABER, " & vbCrLf _
            & " MAX(TP.CODPLANCUENTA) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, " & vbCrLf _
            & " MAX(P.CODSUCURSAL) AS CODSUCURSAL, RTRIM(MAX(PR.APELLIDO)) + ' - ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON P.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & vbCrLf _
            & " WHERE P.CODEMPRESA =  @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(TD.CODTIPODEBITO) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON CH.CODPAGANZAS = PA.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN DEBITOS D ON CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & vbCrLf _
            & " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND TD.CODPLANCUENTA IS NULL)  = 0 " & vbCrLf _
            & " AND (SELECT COUNT(I.CODIVA) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON PA.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND I.CUENTAHABER IS NULL) = 0 " & vbCrLf _
            & "" & condicionesPagos & " " & vbCrLf _
            & " AND TP.NUMTIPOPAGO <> 'CHE' " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS, TP.CODPLANCUENTA " & vbCrLf _
            & " UNION ALL " & vbCrLf _
            & " /*HABER - Desglose de IVA de Nota de Credito */ " & vbCrLf _
            & " SELECT 2 AS ORDEN, 5 AS COLUMNA, SUM(MI.IMPUESTO * P.COTIZACION1) AS IMPORTEHABER, " & vbCrLf _
            & " MAX(I.CUENTAHABER) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & vbCrLf _
            & " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, " & vbCrLf _
            & " MAX(P.CODSUCURSAL) AS CODSUCURSAL,  RTRIM(MAX(PR.APELLIDO)) + ' - ' + RTRIM(MAX(PR.NOMBRE)) AS PROVEEDOR " & vbCrLf _
            & " FROM PAGANZAS P " & vbCrLf _
            & " INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON P.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " INNER JOIN PAGONOTACREDITO PNC ON P.CODPAGANZAS = PNC.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN MAGICIVA MI ON PNC.CODNCREDITO = MI.CODNCREDITO " & vbCrLf _
            & " INNER JOIN IVA I ON  MI.CODIVA = I.CODIVA " & vbCrLf _
            & " INNER JOIN SUCURSAL SU ON P.CODSUCURSAL = SU.CODSUCURSAL " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & vbCrLf _
            & " WHERE P.CODEMPRESA =  @CODEMPRESA " & vbCrLf _
            & " AND TC.PAGOS = 1 " & vbCrLf _
            & " AND PR.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND TP.CODPLANCUENTA IS NOT NULL " & vbCrLf _
            & " AND I.CUENTAHABER IS NOT NULL " & vbCrLf _
            & " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & vbCrLf _
            & " AND (SELECT COUNT(TD.CODTIPODEBITO) FROM PAGANZAS PA " & vbCrLf _
            & " INNER JOIN CHEQUEEMITIDO CH ON CH.CODPAGANZAS = PA.CODPAGANZAS " & vbCrLf _
            & " INNER JOIN DEBITOS D ON CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & vbCrLf _
            & " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & vbCrLf _
            & " WHERE PA.CODPAGANZAS = P.CODPAGANZAS AND TD.CODPLANCUENTA IS NULL)  = 0 " & vbCrLf _
            & " " & condicionesPagos & " " & vbCrLf _
            & " AND TP.NUMTIPOPAGO <> 'CHE' " & vbCrLf _
            & " GROUP BY P.CODPAGANZAS, I.CUENTAHABER " & vbCrLf _
            & " ORDER BY FECHAPAGO, NUMCOMPROBANTE, CODPAGANZA, ORDEN, COLUMNA " & vbCrLf _
            & " OPEN CURSORMOVIASIENTO " & vbCrLf _
            & " FETCH NEXT FROM CURSORMOVIASIENTO INTO @ORDEN, @COLUMNA, @IMPORTE, @CUENTACONTABLE, @CODPAGANZA, " & vbCrLf _
            & " @NUMCOMPROBANTE, @FECHA, @CODSUCURSAL, @PROV " & vbCrLf _
            & " WHILE @@FETCH_STATUS = 0 " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " IF  @CODANTERIOR <> @CODPAGANZA " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @CODASIENTO = @CODASIENTO + 1 " & vbCrLf _
            & " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & vbCrLf _
            & " SET @CODDETASIENTO = 0 " & vbCrLf _
            & " SET @CONTADOR = @CONTADOR + 1 " & vbCrLf _
            & " SET @COMENTARIO = SUBSTRING('Rec. Nº: ' + RTRIM(@NUMCOMPROBANTE) + ' - ' +  RTRIM(@PROV),1,80) " & vbCrLf _
            & " SET @CODANTERIOR = @CODPAGANZA " & vbCrLf _
            & " SET @SUMADEBE = 0 " & vbCrLf _
            & " SET @SUMAHABER = 0 " & vbCrLf _
            & " SET @DIFERENCIA = 0 " & vbCrLf _
            & " /*MOVIASIENTO*/ " & vbCrLf _
            & " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & vbCrLf _
            & " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & vbCrLf _
            & " VALUES(@CODASIENTO, @CODSUCURSAL, @CODSISTEMAS, @CODMODULO, @CODUSUARIO, @CODEMPRESA, " & vbCrLf _
            & " @CENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @CODMONEDAP, @FECHA, @COTIZACION1P, @COTIZACION2P) " & vbCrLf _
            & " /*MOVIASIENTOMOVI*/ " & vbCrLf _
            & " INSERT INTO MOVIASIENTOMOVI(CODPAGANZAS, CODASIENTO) " & vbCrLf _
            & " VALUES (@CODPAGANZA, @CODASIENTO) " & vbCrLf _
            & " END " & vbCrLf _
            & " IF  @ORDEN = 1 " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf _
            & " /*MOVIASIENTODET*/ " & vbCrLf _
            & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf _
            & " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTACONTABLE, @COMENTARIO, ROUND(@IMPORTE,0), 0) " & vbCrLf _
            & " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " & vbCrLf _
            & " END " & vbCrLf _
            & " ELSE " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf _
            & " /*MOVIASIENTODET*/ " & vbCrLf _
            & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf _
            & " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTACONTABLE, @COMENTARIO, 0,  ROUND(@IMPORTE,0)) " & vbCrLf _
            & " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " & vbCrLf _
            & " END " & vbCrLf _
            & " FETCH NEXT FROM CURSORMOVIASIENTO INTO @ORDEN, @COLUMNA, @IMPORTE, @CUENTACONTABLE, @CODPAGANZA, " & vbCrLf _
            & " @NUMCOMPROBANTE, @FECHA, @CODSUCURSAL, @PROV " & vbCrLf _
            & " IF  @@FETCH_STATUS <> 0 OR @CODANTERIOR <> @CODPAGANZA " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @DIFERENCIA = ABS(@SUMADEBE - @SUMAHABER) " & vbCrLf _
            & " IF @SUMADEBE > @SUMAHABER " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & vbCrLf _
            & " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & vbCrLf _
            & " END " & vbCrLf _
            & " IF @SUMAHABER > @SUMADEBE " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & vbCrLf _
            & " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & vbCrLf _
            & " END " & vbCrLf _
            & " END " & vbCrLf _
            & " END " & vbCrLf _
            & " CLOSE CURSORMOVIASIENTO " & vbCrLf _
            & " DEALLOCATE CURSORMOVIASIENTO " & vbCrLf _
            & " SELECT @CONTADOR AS CONTADOR "

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            Dim mensaje As String

            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionPagos")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader
            mensaje = ""

            Try
                dr.Read()
                cont = dr.Item("CONTADOR")
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try

            If cont = 0 Then
                mensaje = "No existen comprobantes para la integración!"
            Else
                If detalleDevolucion = True Then
                    mensaje = "Se han Integrado " & CStr(cont) & " Comprobantes..."
                Else
                    mensaje = "Registros Generados..."
                End If
            End If
            myTrans.Commit()
            Return mensaje

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionPagos")
            Catch ex1 As Exception
                If Not myTrans Is Nothing AndAlso Not myTrans.Connection Is Nothing Then
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                End If
            Finally

            End Try

            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

#End Region

End Class
