Imports BD.ABD
Imports Funcion.Funcion
Imports SentLibroVentas
Imports SentLibroCompra
Imports System.Data.SqlClient
Imports System.Data
Imports SentParametros
Partial Public Class IntegracionContable

    Public Function ProvisionSueldo(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesProvision As String, ByVal condicionesProvisionSueldo As String, ByVal Tipo As Byte) As String
        Dim resultado As String
        Dim comprobantesGenerados As Long
        dt = New DataTable
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = CType(dt.Rows(0).Item("Cotizacion1venta"), String)
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")
        cotizacion2 = CType(dt.Rows(0).Item("Cotizacion2venta"), String)
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")
        '
        sql = ""
        sql = " DECLARE @CODCIERRE NUMERIC(18), @CODTIPOMOV NUMERIC(18), @CODEMPLEADO NUMERIC(18), @CODMONEDA NUMERIC(18) " _
            & " DECLARE @FECHADESDE DATETIME, @FECHAHASTA DATETIME " _
            & " DECLARE @MONEDAPRINCIPAL NUMERIC(18), @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " _
            & " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " _
            & " DECLARE @CENTROCOSTO NUMERIC(18), @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " _
            & " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " _
            & " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " _
            & " DECLARE @CODASIENTO NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18) " _
            & " DECLARE @CODSISTEMAS NUMERIC(18), @CODMODULO NUMERIC(18) " _
            & " DECLARE @CODDETASIENTO NUMERIC(18), @CUENTA NUMERIC(18), @IMPORTE NUMERIC(18,5), @CONTADOR NUMERIC(18) " _
            & " DECLARE @ORDEN INT, @SUCURSAL NUMERIC(9), @MES INT " _
            & " SET @CONTADOR = 0 " _
            & " SET @EMPRESA = " & codEmpresa & " " _
            & " SET @USUARIO =  " & codUsuario & " " _
            & " SET @CENTROCOSTO = " & CodCentroCosto & " " _
            & " SET @MONEDAPRINCIPAL = " & codMonedaPrincipal & " " _
            & " SET @COTIZACION1P =  " & cotizacion1 & " " _
            & " SET @COTIZACION2P = " & cotizacion2 & " " _
            & " /*LIQUIDACION DE SUELDO*/ " _
            & " DECLARE CURSORLIQUIDACION CURSOR STATIC FOR " _
            & " SELECT CAST(MAX(PC.FECHADESDE) AS DATETIME) AS FECHADESDE, " _
            & " CAST(MAX(PC.FECHAHASTA) AS DATETIME) AS FECHAHASTA, " _
            & " MAX(PC.CODMONEDA) AS CODMONEDA, " _
            & " MAX(PC.COTIZACION1) AS COTIZACION1, MAX(PC.COTIZACION2) AS COTIZACION2, " _
            & " MONTH(PC.FECHAHASTA) AS MES " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " WHERE PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV  = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY YEAR(FECHAHASTA), MONTH(FECHAHASTA) " _
            & " ORDER BY FECHAHASTA " _
            & " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " _
            & " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " _
            & " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '11' AND CODEMPRESA = @EMPRESA) " _
            & " SET @CODMODULO = " & CodModulo & " " _
            & " SET @SUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '001' AND CODEMPRESA = @EMPRESA) " _
            & " OPEN CURSORLIQUIDACION " _
            & " FETCH NEXT FROM CURSORLIQUIDACION INTO @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2, @MES " _
            & " WHILE @@FETCH_STATUS = 0 " _
            & " BEGIN " _
            & " SET @CONTADOR = @CONTADOR + 1 " _
            & " /*MOVIASIENTO*/ " _
            & " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " _
            & " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " _
            & " VALUES(@CODASIENTO,@SUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " _
            & " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@CODMONEDA,@FECHAHASTA,@COTIZACION1,@COTIZACION2) " _
            & " SET @CODDETASIENTO = 0 " _
            & " SET @COMENTARIOD = SUBSTRING('Provisión de Sueldo de ' + DATENAME(MONTH,@FECHAHASTA),1,80) " _
            & " SET @COMENTARIOH = SUBSTRING('Provisión de Sueldo de ' + DATENAME(MONTH,@FECHAHASTA),1,80) " _
            & " DECLARE CURSORDETALLE CURSOR STATIC FOR " _
            & " /*Debe*/" _
            & " /*Sueldo*/ " _
            & " SELECT 1 AS ORDEN, D.CUENTASUELDO AS CUENTA, " _
            & " SUM(PC.IMPORTEMOV * PC.COTIZACION1)  -  ISNULL((SELECT SUM(PCR.IMPORTEMOV * PCR.COTIZACION1) " _
            & " FROM PROCESOCIERRE PCR " _
            & " INNER JOIN EMPLEADO ER ON PCR.CODEMPLEADO = ER.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA DR ON ER.CODDEPARTAMENTO = DR.CODDEPARTAMENTO " _
            & " INNER JOIN TIPOMOVIMIENTOSUELDO MSR ON PCR.CODTIPOMOV = MSR.CODTIPOMOV " _
            & " WHERE " _
            & " MSR.SUMARESTA = 0 AND MONTH(PCR.FECHAHASTA) = @MES AND YEAR(PCR.FECHAHASTA) = YEAR(@FECHAHASTA) AND PCR.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvisionSueldo & " " _
            & " AND DR.CUENTASUELDO IS NOT NULL " _
            & " AND DR.CUENTABONIFICACION IS NOT NULL " _
            & " AND DR.CUENTAAGUINALDO IS NOT NULL " _
            & " AND DR.CUENTAVACACION IS NOT NULL " _
            & " AND DR.CUENTAPREAVISO IS NOT NULL " _
            & " AND DR.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND DR.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND DR.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND DR.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PCR.CODCIERRE AND MA.CODTIPOMOV = PCR.CODTIPOMOV AND MA.CODEMPLEADO = PCR.CODEMPLEADO) = 0 " _
            & " AND DR.CUENTASUELDO = D.CUENTASUELDO),0) " _
            & " AS IMPORTE " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " INNER JOIN TIPOMOVIMIENTOSUELDO MS ON PC.CODTIPOMOV = MS.CODTIPOMOV " _
            & " WHERE " _
            & " PC.CODTIPOMOV <> (SELECT MOVI4 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*Bonificacion Familiar*/ " _
            & " AND PC.CODTIPOMOV <> (SELECT MOVI6 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA)/*Aguinaldo*/ " _
            & " AND PC.CODTIPOMOV <> (SELECT MOVI5 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA)/*Vacaciones*/ " _
            & " AND PC.CODTIPOMOV <> (SELECT MOVI17 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA)/*Pre-Aviso*/ " _
            & " AND PC.CODTIPOMOV <> (SELECT MOVI16 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA)/*Indemnizacion*/ " _
            & " AND MS.NUMTIPOMOV NOT IN('24','25') /*Aguin. Proporcional, Vacaciones Proporcionales*/ " _
            & " AND MS.SUMARESTA = 1 AND MONTH(PC.FECHAHASTA) =  @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY D.CUENTASUELDO " _
            & " UNION ALL" _
            & " /*Bonificación*/ " _
            & " SELECT 1 AS ORDEN, D.CUENTABONIFICACION AS CUENTA, " _
            & " SUM(PC.IMPORTEMOV * PC.COTIZACION1) AS IMPORTE " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " WHERE PC.CODTIPOMOV = (SELECT MOVI4 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
            & " AND  MONTH(PC.FECHAHASTA) =  @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY D.CUENTABONIFICACION " _
            & " UNION ALL" _
            & " /*Aguinaldo*/ " _
            & " SELECT 1 AS ORDEN, D.CUENTAAGUINALDO AS CUENTA, " _
            & " SUM(PC.IMPORTEMOV * PC.COTIZACION1) AS IMPORTE " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " WHERE (PC.CODTIPOMOV = (SELECT MOVI6 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
            & " OR PC.CODTIPOMOV IN (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE NUMTIPOMOV = '24')) " _
            & " AND  MONTH(PC.FECHAHASTA) =  @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY D.CUENTAAGUINALDO " _
            & " UNION ALL" _
            & " /*Vacación*/ " _
            & " SELECT 1 AS ORDEN, D.CUENTAVACACION AS CUENTA, " _
            & " SUM(PC.IMPORTEMOV * PC.COTIZACION1) AS IMPORTE " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " WHERE (PC.CODTIPOMOV = (SELECT MOVI5 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
            & " OR PC.CODTIPOMOV IN (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE NUMTIPOMOV = '25')) " _
            & " AND  MONTH(PC.FECHAHASTA) =  @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY D.CUENTAVACACION " _
            & " UNION ALL" _
            & " /*PreAviso*/ " _
            & " SELECT 1 AS ORDEN, D.CUENTAPREAVISO AS CUENTA, " _
            & " SUM(PC.IMPORTEMOV * PC.COTIZACION1) AS IMPORTE " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " WHERE PC.CODTIPOMOV = (SELECT MOVI17 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
            & " AND  MONTH(PC.FECHAHASTA) =  @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY D.CUENTAPREAVISO " _
            & " UNION ALL" _
            & " /*Indemnizacion*/ " _
            & " SELECT 1 AS ORDEN, D.CUENTAINDEMNIZACION AS CUENTA, " _
            & " SUM(PC.IMPORTEMOV * PC.COTIZACION1) AS IMPORTE " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " WHERE PC.CODTIPOMOV = (SELECT MOVI16 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
            & " AND  MONTH(PC.FECHAHASTA) =  @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY D.CUENTAINDEMNIZACION " _
            & " UNION ALL" _
            & " /*APORTE PATRONAL*/ " _
            & " SELECT 1 AS ORDEN, D.CUENTAAPORTEPATRONAL AS CUENTA, " _
            & " ROUND(SUM(PC.NETO * 25.5 /100 * PC.COTIZACION1),0) AS IMPORTE " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " WHERE PC.CODTIPOMOV = (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
            & " AND  MONTH(PC.FECHAHASTA) =  @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY D.CUENTAAPORTEPATRONAL " _
            & " UNION ALL " _
            & " /*Haber*/ " _
            & "/* Sueldo a Pagar */ " _
            & " SELECT 2 AS ORDEN, D.CUENTASUELDOAPAGAR AS CUENTA, " _
            & " SUM(PC.NETO * PC.COTIZACION1) AS IMPORTE " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " INNER JOIN TIPOMOVIMIENTOSUELDO MS ON PC.CODTIPOMOV = MS.CODTIPOMOV " _
            & " WHERE PC.CODTIPOMOV = (SELECT MOVI7 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
            & " AND  MONTH(PC.FECHAHASTA) =  @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY D.CUENTASUELDOAPAGAR " _
            & " UNION ALL" _
            & " /*IPS A PAGAR*/ " &
            " SELECT 2 AS ORDEN, D.CUENTAIPSAPAGAR AS CUENTA, " _
            & " ROUND(SUM(PC.NETO * 25.5 /100 * PC.COTIZACION1),0)  AS IMPORTE " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " WHERE PC.CODTIPOMOV = (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
            & " AND  MONTH(PC.FECHAHASTA) =  @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODTIPOMOV = PC.CODTIPOMOV AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " GROUP BY D.CUENTAIPSAPAGAR, D.CUENTAAPORTEPATRONAL " _
            & " ORDER BY ORDEN " _
            & " OPEN CURSORDETALLE " _
            & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " _
            & " WHILE @@FETCH_STATUS = 0 " _
            & " BEGIN " _
            & " IF @ORDEN = 1 " _
            & " BEGIN " _
            & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " _
            & " /*MoviAsientoDet Debe */ " _
            & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " _
            & " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOD, @IMPORTE, 0) " _
            & " END " _
            & " ELSE " _
            & " BEGIN " _
            & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " _
            & " /*MoviAsientoDet Haber */ " _
            & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " _
            & " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOH,0, @IMPORTE) " _
            & " END " _
            & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " _
            & " END " _
            & " CLOSE CURSORDETALLE " _
            & " DEALLOCATE CURSORDETALLE " _
            & " DECLARE CURSORMOVIASIENTOMOVI CURSOR STATIC " _
            & " FOR " _
            & " SELECT PC.CODCIERRE AS CODCIERRE, PC.CODTIPOMOV AS CODTIPOMOV, " _
            & " PC.CODEMPLEADO AS CODEMPLEADO " _
            & " FROM PROCESOCIERRE PC " _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
            & " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " WHERE MONTH(PC.FECHAHASTA) = @MES AND YEAR(PC.FECHAHASTA) = YEAR(@FECHAHASTA) AND PC.CODEMPRESA = @EMPRESA " _
            & " " & condicionesProvision & " " _
            & " AND D.CUENTASUELDO IS NOT NULL " _
            & " AND D.CUENTABONIFICACION IS NOT NULL " _
            & " AND D.CUENTAAGUINALDO IS NOT NULL " _
            & " AND D.CUENTAVACACION IS NOT NULL " _
            & " AND D.CUENTAPREAVISO IS NOT NULL " _
            & " AND D.CUENTAINDEMNIZACION IS NOT NULL " _
            & " AND D.CUENTAAPORTEPATRONAL IS NOT NULL " _
            & " AND D.CUENTASUELDOAPAGAR IS NOT NULL " _
            & " AND D.CUENTAIPSAPAGAR IS NOT NULL " _
            & " AND (SELECT COUNT(MA.CODCIERRE) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRE = PC.CODCIERRE AND MA.CODEMPLEADO = PC.CODEMPLEADO) = 0 " _
            & " OPEN CURSORMOVIASIENTOMOVI " _
            & " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODCIERRE, @CODTIPOMOV, @CODEMPLEADO " _
            & " WHILE @@FETCH_STATUS = 0 " _
            & " BEGIN " _
            & " INSERT INTO MOVIASIENTOMOVI(CODCIERRE, CODTIPOMOV, CODEMPLEADO, CODASIENTO) " _
            & " VALUES(@CODCIERRE, @CODTIPOMOV, @CODEMPLEADO, @CODASIENTO) " _
            & " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODCIERRE, @CODTIPOMOV, @CODEMPLEADO " _
            & " END " _
            & " CLOSE CURSORMOVIASIENTOMOVI " _
            & " DEALLOCATE CURSORMOVIASIENTOMOVI " _
            & " SET @CODASIENTO = @CODASIENTO + 1 " _
            & " FETCH NEXT FROM CURSORLIQUIDACION INTO @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2, @MES " _
            & " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " _
            & " END " _
            & " CLOSE CURSORLIQUIDACION " _
            & " DEALLOCATE CURSORLIQUIDACION " _
            & " SELECT @CONTADOR AS CONTADOR "
        '
        Try
            ser = New ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            '-------------------------------------------------------------------------------
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ProvisionDeSueldo")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            '-------------------------------------------------------------------------------
            '-------------------------------------------------------------------------------
            cmd.CommandText = sql                        'Asigna el string sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader                      'Ejecutar
            resultado = ""
            Try
                dr.Read()
                comprobantesGenerados = CType(dr.Item("CONTADOR"), Long)
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If comprobantesGenerados = 0 Then
                resultado = "No existen comprobantes para la integración!"
            Else
                If detalleDevolucion = True Then
                    resultado = "Se han Integrado " & CType(comprobantesGenerados, String) & " Comprobantes..."
                Else
                    resultado = "Registros Generados..."
                End If
            End If
            myTrans.Commit()
            Return resultado
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ProvisionDeSueldo")
            Catch ex_e As Exception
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
End Class
