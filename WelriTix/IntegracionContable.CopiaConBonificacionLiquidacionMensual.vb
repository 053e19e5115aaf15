Imports System.Data.SqlClient

Partial Public Class IntegracionContable

#Region "COPIA de Integracion Liquidacion Mensual"

    Public Function COPIAconBonificacionLiquidacionMensual(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesLiquidacion As String, ByVal Tipo As Byte) As String
        Dim contador As Long
        dt = New DataTable
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = dt.Rows(0)("Cotizacion1venta")
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")
        cotizacion2 = dt.Rows(0)("Cotizacion2venta")
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")
        sql = ""
        sql = " DECLARE @CODCIERRE NUMERIC(18),@CODMONEDA NUMERIC(18) " & vbCrLf _
            & " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & vbCrLf _
            & " DECLARE @FECHADESDE DATETIME, @FECHAHASTA DATETIME " & vbCrLf _
            & " DECLARE @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & vbCrLf _
            & " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " & vbCrLf _
            & " DECLARE @CENTROCOSTO NUMERIC(18) " & vbCrLf _
            & " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & vbCrLf _
            & " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & vbCrLf _
            & " DECLARE @CODASIENTO NUMERIC(18) " & vbCrLf _
            & " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & vbCrLf _
            & " DECLARE @MONEDAPRINCIPAL NUMERIC(18) " & vbCrLf _
            & " DECLARE @NUMMOVIMIENTO NUMERIC(18) " & vbCrLf _
            & " DECLARE @CODSISTEMAS NUMERIC(18) " & vbCrLf _
            & " DECLARE @CODMODULO NUMERIC(18) " & vbCrLf _
            & " DECLARE @CODDETASIENTO NUMERIC(18) " & vbCrLf _
            & " DECLARE @CUENTA NUMERIC(18) " & vbCrLf _
            & " DECLARE @IMPORTE NUMERIC(18,5) " & vbCrLf _
            & " DECLARE @CONTADOR NUMERIC(18) " & vbCrLf _
            & " DECLARE @ORDEN INT " & vbCrLf _
            & " DECLARE @SUCURSAL NUMERIC(9) " & vbCrLf _
            & " DECLARE @ULTIMALINEADEBE NUMERIC(9), @ULTIMALINEAHABER NUMERIC(9), @DIFERENCIA NUMERIC(18,5) " & vbCrLf _
            & " DECLARE @SUMADEBE NUMERIC(18,5), @SUMAHABER  NUMERIC(18,5) " & vbCrLf _
            & " SET @CONTADOR = 0 " & vbCrLf _
            & " SET @EMPRESA =   " & codEmpresa & " " & vbCrLf _
            & " SET @USUARIO =    " & codUsuario & "  " & vbCrLf _
            & " SET @CENTROCOSTO = " & CodCentroCosto & " " & vbCrLf _
            & " SET @CANDECIMALESIMPORTE =  " & candecimalesimporte & " " & vbCrLf _
            & " SET @MONEDAPRINCIPAL =  " & codMonedaPrincipal & " " & vbCrLf _
            & " SET @COTIZACION1P =  " & cotizacion1 & " " & vbCrLf _
            & " SET @COTIZACION2P =  " & cotizacion2 & " " & vbCrLf _
            & " SET @SUCURSAL =  (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '001' AND CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " /*LIQUIDACION DE SUELDO*/ " & vbCrLf _
            & " DECLARE CURSORLIQUIDACION CURSOR STATIC FOR " & vbCrLf _
            & " SELECT PC.CODCIERRE AS CODCIERRE, " & vbCrLf _
            & " CAST(MAX(PC.FECHADESDE) AS DATETIME) AS FECHADESDE, " & vbCrLf _
            & " CAST(MAX(PC.FECHAHASTA) AS DATETIME) AS FECHAHASTA, " & vbCrLf _
            & " MAX(PC.CODMONEDA) AS CODMONEDA, " & vbCrLf _
            & " MAX(PC.COTIZACION1) AS COTIZACION1, " & vbCrLf _
            & " MAX(PC.COTIZACION2) AS COTIZACION2 " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " WHERE PC.CODEMPRESA = @EMPRESA  " & condicionesLiquidacion & " " & vbCrLf _
            & " AND E.CUENTASUELDO IS NOT NULL " & vbCrLf _
            & " AND E.CUENTAEXTRAS IS NOT NULL " & vbCrLf _
            & " AND E.CUENTAPREAVISO IS NOT NULL " & vbCrLf _
            & " AND E.CUENTAINDEMNIZACION IS NOT NULL " & vbCrLf _
            & " AND E.CUENTAVACACION IS NOT NULL " & vbCrLf _
            & " AND E.CUENTAAPORTE IS NOT NULL " & vbCrLf _
            & " AND E.CUENTACOMISION IS NOT NULL " & vbCrLf _
            & " AND E.CUENTAAGUINALDO IS NOT NULL " & vbCrLf _
            & " AND E.CUENTAADELANTO IS NOT NULL " & vbCrLf _
            & " AND E.CUENTABONIFICACION IS NOT NULL " & vbCrLf _
            & " AND (SELECT COUNT(MA.CODCIERRESUELDO) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRESUELDO = PC.CODCIERRE) = 0 " & vbCrLf _
            & " AND PC.CODLIQUIDACION IN(1) " & vbCrLf _
            & " GROUP BY PC.CODCIERRE " & vbCrLf _
            & " ORDER BY FECHAHASTA, CODCIERRE " & vbCrLf _
            & " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf _
            & " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf _
            & " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '11' AND CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " SET @CODMODULO = " & CodModulo & "  " & vbCrLf _
            & " OPEN CURSORLIQUIDACION " & vbCrLf _
            & " FETCH NEXT FROM CURSORLIQUIDACION INTO @CODCIERRE, @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2 " & vbCrLf _
            & " WHILE @@FETCH_STATUS = 0 " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @CONTADOR = @CONTADOR + 1 " & vbCrLf _
            & " SET @SUMADEBE = 0 " & vbCrLf _
            & " SET @SUMAHABER = 0 " & vbCrLf _
            & " SET @DIFERENCIA = 0 " & vbCrLf _
            & " SELECT @DECIMALES = DECIMALES FROM MONEDA WHERE  CODMONEDA = @CODMONEDA AND CODEMPRESA = @EMPRESA " & vbCrLf _
            & " IF @DECIMALES = 0 " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @CANDECIMALES = 0 " & vbCrLf _
            & " END " & vbCrLf _
            & " ELSE " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @CANDECIMALES = @CANDECIMALESIMPORTE " & vbCrLf _
            & " END " & vbCrLf _
            & " /*MOVIASIENTO*/ " & vbCrLf _
            & " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & vbCrLf _
            & " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & vbCrLf _
            & " VALUES(@CODASIENTO,@SUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " & vbCrLf _
            & " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@CODMONEDA,@FECHAHASTA,@COTIZACION1,@COTIZACION2) " & vbCrLf _
            & " SET @CODDETASIENTO = 0 " & vbCrLf _
            & " SET @COMENTARIOD = SUBSTRING('Liquidación del ' + CONVERT(VARCHAR(10),@FECHADESDE,103) + ' al ' + CONVERT(VARCHAR(10),@FECHAHASTA,103),1,80) " & vbCrLf _
            & " SET @COMENTARIOH = SUBSTRING('Liquidación del ' + CONVERT(VARCHAR(10),@FECHADESDE,103) + ' al ' + CONVERT(VARCHAR(10),@FECHAHASTA,103),1,80) " & vbCrLf _
            & " /*MOVIASIENTOMOVI*/ " & vbCrLf _
            & " INSERT INTO MOVIASIENTOMOVI(CODCIERRESUELDO, CODASIENTO) " & vbCrLf _
            & " VALUES(@CODCIERRE, @CODASIENTO) " & vbCrLf _
            & " DECLARE CURSORDETALLE CURSOR STATIC FOR " & vbCrLf _
            & " /* DEBE - SUELDO */ " & vbCrLf _
            & " SELECT 1 AS ORDEN,max(E.CUENTASUELDO) AS CUENTA, " & vbCrLf _
            & " ROUND(SUM(ISNULL(PC.IMPORTE,0) * PC.COTIZACION1),0) " & vbCrLf _
            & " - ISNULL((SELECT SUM(C.IMPORTE) FROM PROCESOCIERRE C " & vbCrLf _
            & " INNER JOIN EMPLEADO EE ON EE.CODEMPLEADO = C.CODEMPLEADO " & vbCrLf _
            & " WHERE C.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND C.SUMARESTA = 0 " & vbCrLf _
            & " And EE.CUENTASUELDO = E.CUENTASUELDO " & vbCrLf _
            & " AND (C.CODTIPOMOV = (SELECT MOVI1 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /* AUSENCIAS */" & vbCrLf _
            & " OR C.CODTIPOMOV = (SELECT MOVI18 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA))),0) /* REPOSO */ " & vbCrLf _
            & "/* - ISNULL((SELECT SUM(C.IMPORTE) FROM PROCESOCIERRE C " & vbCrLf _
            & " INNER JOIN EMPLEADO EE ON EE.CODEMPLEADO = C.CODEMPLEADO " & vbCrLf _
            & " WHERE C.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND C.SUMARESTA = 0 " & vbCrLf _
            & " And EE.CUENTASUELDO = E.CUENTASUELDO " & vbCrLf _
            & " AND C.CODTIPOMOV <> (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " AND C.CODTIPOMOV <> (SELECT MOVI15 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA)),0) */ /* IPS */ " & vbCrLf _
            & " +  ISNULL((SELECT SUM(C.IMPORTE) FROM PROCESOCIERRE C " & vbCrLf _
            & " INNER JOIN EMPLEADO EE ON EE.CODEMPLEADO = C.CODEMPLEADO " & vbCrLf _
            & " WHERE C.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND C.SUMARESTA = 1 " & vbCrLf _
            & " And EE.CUENTASUELDO = E.CUENTASUELDO " & vbCrLf _
            & " AND C.CODTIPOMOV NOT IN ((SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), " & vbCrLf _
            & " (SELECT MOVI2 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*HORAS EXTRAS*/ " & vbCrLf _
            & " (SELECT MOVI3 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*HORAS EXTRAS*/ " & vbCrLf _
            & " (SELECT MOVI17 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*PRE AVISO */ " & vbCrLf _
            & " (SELECT MOVI7 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*SUELDO*/ " & vbCrLf _
            & " (SELECT MOVI6 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) , /*AGUINALDO*/ " & vbCrLf _
            & " (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " & vbCrLf _
            & " AND NUMTIPOMOV = '6'), /*AGUI. PROPOR*/ " & vbCrLf _
            & " (SELECT MOVI5 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*VACA*/ " & vbCrLf _
            & " (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " & vbCrLf _
            & " AND NUMTIPOMOV = '8'), " & vbCrLf _
            & " (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " & vbCrLf _
            & " AND NUMTIPOMOV = '40'), " & vbCrLf _
            & "  /*VACA PROP. - VACA CAUSADAS*/ " & vbCrLf _
            & " (SELECT MOVI16 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA)/* IMNDEM */," & vbCrLf _
            & "   /*BONIFICACION FAMILIAR*/ " & vbCrLf _
            & "   (SELECT MOVI4 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA))),0)  " & vbCrLf _
            & " AS IMPORTE " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND PC.CODTIPOMOV = (SELECT MOVI7 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*Sueldos */ " & vbCrLf _
            & " GROUP BY E.CUENTASUELDO " & vbCrLf _
            & " UNION ALL /*Horas Extras*/ " & vbCrLf _
            & " SELECT 1 AS ORDEN, E.CUENTAEXTRAS AS CUENTA, " & vbCrLf _
            & " ROUND(SUM(ISNULL(PC.IMPORTE,0) * PC.COTIZACION1),0) AS IMPORTE " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND PC.CODTIPOMOV IN " & vbCrLf _
            & " (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODTIPOMOV = (SELECT MOVI2 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " OR CODTIPOMOV = (SELECT MOVI3 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA)) /*Horas Extras */ " & vbCrLf _
            & " GROUP BY E.CUENTAEXTRAS " & vbCrLf _
            & " UNION ALL /*Pre - Aviso*/ " & vbCrLf _
            & " SELECT 1 AS ORDEN, E.CUENTAPREAVISO AS CUENTA, " & vbCrLf _
            & " ROUND(SUM(ISNULL(PC.IMPORTE,0) * PC.COTIZACION1),0) AS IMPORTE " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND PC.CODTIPOMOV = (SELECT MOVI17 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*Pre - Aviso*/ " & vbCrLf _
            & " GROUP BY E.CUENTAPREAVISO " & vbCrLf _
            & " UNION ALL /*Imndenizacion*/ " & vbCrLf _
            & " SELECT 1 AS ORDEN, E.CUENTAINDEMNIZACION AS CUENTA, " & vbCrLf _
            & " ROUND(SUM(ISNULL(PC.IMPORTE,0) * PC.COTIZACION1),0) AS IMPORTE " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND PC.CODTIPOMOV = (SELECT MOVI16 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*Imndenizacion*/ " & vbCrLf _
            & " GROUP BY E.CUENTAINDEMNIZACION " & vbCrLf _
            & " UNION ALL   " & vbCrLf _
            & " " & vbCrLf _
            & " /*BONIFICACION FAMILAR */  " & vbCrLf _
            & " SELECT 1 AS ORDEN, " & vbCrLf _
            & " E.CUENTABONIFICACION AS CUENTA,  " & vbCrLf _
            & " ROUND(SUM(ISNULL(PC.IMPORTE,0) * PC.COTIZACION1),0) AS IMPORTE  " & vbCrLf _
            & " FROM PROCESOCIERRE PC  " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO  " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE  " & vbCrLf _
            & " AND PC.CODTIPOMOV = (SELECT MOVI4 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " /*BONIFICACION FAMILIAR*/  " & vbCrLf _
            & " GROUP BY E.CUENTABONIFICACION   " & vbCrLf _
            & " " & vbCrLf _
            & " UNION ALL  /*Aguinaldo */ " & vbCrLf _
            & " SELECT 1 AS ORDEN, E.CUENTAAGUINALDO AS CUENTA, " & vbCrLf _
            & " ROUND(SUM(PC.IMPORTE * PC.COTIZACION1),0) AS IMPORTE " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND (PC.CODTIPOMOV = (SELECT MOVI6 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " OR PC.CODTIPOMOV = (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " & vbCrLf _
            & " AND NUMTIPOMOV = '6') ) /*Aguinaldo - Aguinaldo Proporcional*/ " & vbCrLf _
            & " GROUP BY E.CUENTAAGUINALDO " & vbCrLf _
            & " UNION ALL  /*Vacaciones */ " & vbCrLf _
            & " SELECT 1 AS ORDEN, E.CUENTAVACACION AS CUENTA, " & vbCrLf _
            & " ROUND(SUM(PC.IMPORTE * PC.COTIZACION1),0) AS IMPORTE " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND (PC.CODTIPOMOV = (SELECT MOVI5 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " OR PC.CODTIPOMOV = (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " & vbCrLf _
            & " AND NUMTIPOMOV = '8') " & vbCrLf _
            & " OR PC.CODTIPOMOV = (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " & vbCrLf _
            & " AND NUMTIPOMOV = '40')) /*Vacaciones - Vacaciones Proporcionales - VACA CAUSADAS*/ " & vbCrLf _
            & " GROUP BY E.CUENTAVACACION " & vbCrLf _
            & " UNION ALL  /*Aporte IPS*/ " & vbCrLf _
            & " SELECT 1 AS ORDEN, E.CUENTAAPORTE AS CUENTA, " & vbCrLf _
            & " ROUND(SUM((PC.NETO * 0.165) * PC.COTIZACION1),0) AS IMPORTE " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND PC.CODTIPOMOV = (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " GROUP BY E.CUENTAAPORTE " & vbCrLf _
            & " /*Haber*/ " & vbCrLf _
            & " UNION ALL  /*Aporte IPS*/ " & vbCrLf _
            & " SELECT 2 AS ORDEN, TM.CODPLANCUENTAS AS CUENTA, " & vbCrLf _
            & " ROUND(SUM((PC.NETO * 0.255) * PC.COTIZACION1),0) AS IMPORTE " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " INNER JOIN TIPOMOVIMIENTOSUELDO TM ON PC.CODTIPOMOV = TM.CODTIPOMOV " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND PC.CODTIPOMOV = (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " GROUP BY TM.CODPLANCUENTAS " & vbCrLf _
            & " UNION ALL  /*Adelanto de sueldo en Cierre de Sueldo */ " & vbCrLf _
            & " SELECT 2 AS ORDEN, E.CUENTAADELANTO AS CUENTA, " & vbCrLf _
            & " ROUND(SUM(PC.IMPORTE * PC.COTIZACION1),0) " & vbCrLf _
            & " + ISNULL((SELECT SUM(C.IMPORTE) FROM PROCESOCIERRE C " & vbCrLf _
            & " INNER JOIN EMPLEADO EE ON EE.CODEMPLEADO = C.CODEMPLEADO " & vbCrLf _
            & " WHERE C.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND C.SUMARESTA = 0 " & vbCrLf _
            & " And EE.CUENTAADELANTO = E.CUENTAADELANTO " & vbCrLf _
            & " AND C.CODTIPOMOV <> (SELECT MOVI1 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*AUSENCIAS*/ " & vbCrLf _
            & " AND C.CODTIPOMOV <> (SELECT MOVI15 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*ADELANTO */ " & vbCrLf _
            & " AND C.CODTIPOMOV <> (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*IPS*/ " & vbCrLf _
            & " AND C.CODTIPOMOV <> (SELECT MOVI18 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*REPOSO*/ " & vbCrLf _
            & " ),0) /* IPS */ " & vbCrLf _
            & " AS IMPORTE " & vbCrLf _
            & " FROM PROCESOCIERRE PC " & vbCrLf _
            & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " & vbCrLf _
            & " WHERE PC.CODCIERRE = @CODCIERRE " & vbCrLf _
            & " AND PC.CODTIPOMOV = (SELECT MOVI15 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " & vbCrLf _
            & " GROUP BY E.CUENTAADELANTO " & vbCrLf _
            & " UNION ALL /*Forma de Pago Efectivo*/ " & vbCrLf _
            & " SELECT 2 AS ORDEN, TE.CODPLANCUENTA AS CUENTA, " & vbCrLf _
            & " SUM(IMPORTE) AS IMPORTE FROM LIQUIDACIONFORMAPAGO LQ " & vbCrLf _
            & " INNER JOIN TIPOEGRESO TE ON TE.CODTIPOEGRESO = LQ.CODTIPOEGRESO " & vbCrLf _
            & " WHERE LQ.FECHADESDE = @FECHADESDE " & vbCrLf _
            & " AND LQ.FECHAHASTA = @FECHAHASTA " & vbCrLf _
            & " GROUP BY TE.CODPLANCUENTA " & vbCrLf _
            & " UNION ALL /*Forma de Pago Banco*/ " & vbCrLf _
            & " SELECT 2 AS ORDEN, TP.CODPLANCUENTA AS CUENTA, " & vbCrLf _
            & " SUM(IMPORTE) AS IMPORTE FROM LIQUIDACIONFORMAPAGO LQ " & vbCrLf _
            & " INNER JOIN CUENTABANCARIA CB ON CB.NUMCUENTA = LQ.NUMCUENTA AND CB.CODBANCO = LQ.CODBANCO " & vbCrLf _
            & " INNER JOIN TIPOPAGO TP ON LQ.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf _
            & " WHERE LQ.FECHADESDE = @FECHADESDE " & vbCrLf _
            & " AND LQ.FECHAHASTA = @FECHAHASTA " & vbCrLf _
            & " GROUP BY TP.CODPLANCUENTA " & vbCrLf _
            & " ORDER BY ORDEN " & vbCrLf _
            & " OPEN CURSORDETALLE " & vbCrLf _
            & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & vbCrLf _
            & " WHILE @@FETCH_STATUS = 0 " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " IF @ORDEN = 1 " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf _
            & " SET @ULTIMALINEADEBE =  @CODDETASIENTO " & vbCrLf _
            & " SET @SUMADEBE =  @SUMADEBE + @IMPORTE " & vbCrLf _
            & " /*MoviAsientoDet Debe */ " & vbCrLf _
            & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf _
            & " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOD, @IMPORTE, 0) " & vbCrLf _
            & " END " & vbCrLf _
            & " ELSE " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf _
            & " SET @ULTIMALINEAHABER =  @CODDETASIENTO " & vbCrLf _
            & " SET @SUMAHABER =  @SUMAHABER + @IMPORTE " & vbCrLf _
            & " /*MoviAsientoDet Haber */ " & vbCrLf _
            & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf _
            & " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOH,0, @IMPORTE) " & vbCrLf _
            & " END " & vbCrLf _
            & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & vbCrLf _
            & " END " & vbCrLf _
            & " CLOSE CURSORDETALLE " & vbCrLf _
            & " DEALLOCATE CURSORDETALLE " & vbCrLf _
            & " IF @SUMADEBE > @SUMAHABER " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @DIFERENCIA = @SUMADEBE - @SUMAHABER " & vbCrLf _
            & " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA WHERE CODASIENTO = @CODASIENTO  AND CODDETASIENTO = @ULTIMALINEAHABER " & vbCrLf _
            & " END " & vbCrLf _
            & " IF @SUMAHABER > @SUMADEBE " & vbCrLf _
            & " BEGIN " & vbCrLf _
            & " SET @DIFERENCIA = @SUMAHABER - @SUMADEBE " & vbCrLf _
            & " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA WHERE CODASIENTO = @CODASIENTO  AND CODDETASIENTO = @ULTIMALINEADEBE " & vbCrLf _
            & " END " & vbCrLf _
            & " SET @CODASIENTO = @CODASIENTO + 1 " & vbCrLf _
            & " FETCH NEXT FROM CURSORLIQUIDACION INTO @CODCIERRE, @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2 " & vbCrLf _
            & " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & vbCrLf _
            & " END " & vbCrLf _
            & " CLOSE CURSORLIQUIDACION " & vbCrLf _
            & " DEALLOCATE CURSORLIQUIDACION " & vbCrLf _
            & " SELECT @CONTADOR AS CONTADOR " & vbCrLf

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "LiquidacionMensual")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            'ejecuto la consulta
            dr = cmd.ExecuteReader
            Dim mensaje As String = ""
            Try
                dr.Read()
                contador = CLng(dr("CONTADOR"))
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If contador = 0 Then
                mensaje = "No existen comprobantes para la integración!"
            Else
                If detalleDevolucion Then
                    mensaje = "Se han Integrado " & contador & " Comprobantes..."
                Else
                    mensaje = "Registros Generados..."
                End If
            End If

            myTrans.Commit()
            Return mensaje
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("LiquidacionMensual")
            Catch ex2 As Exception
                If Not myTrans Is Nothing AndAlso Not myTrans.Connection Is Nothing Then
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                End If
            End Try
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region

End Class
