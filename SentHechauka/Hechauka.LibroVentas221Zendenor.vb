Imports System.Data.SqlClient

Partial Public Class Hechauka


    Public Function CargarLibroVentas221ZendenorCOPIA(codempresa As Long, Tiporeporte As Integer, Fecha1 As String, Fecha2 As String, importeminimo As String, ComprobantesVentas As String) As DataTable

        Dim ComprobantesAMostrar As String = ComprobantesVentas

        ComprobantesAMostrar = ComprobantesAMostrar.Replace("AND", "OR")
        ComprobantesAMostrar = ComprobantesAMostrar.Replace("NOT", " ")


        dt = New DataTable
        dt.Rows.Clear()


        cnn = New SqlConnection
        cnn = ser.Abrir()

        sql = ""
        sql = " DECLARE @TIPOREPORTE INTEGER " + vbCrLf
        sql = sql + " DECLARE @TIPOINFORMACION INTEGER " + vbCrLf
        sql = sql + " DECLARE @CODIGOFORMULARIO INTEGER " + vbCrLf
        sql = sql + " DECLARE @CODEMPRESA INTEGER " + vbCrLf
        sql = sql + " DECLARE @TRANSACCIONESMENORES NUMERIC(18,5) " + vbCrLf
        sql = sql + " DECLARE @FECHA1 DATETIME " + vbCrLf
        sql = sql + " DECLARE @FECHA2 DATETIME " + vbCrLf
        sql = sql + " DECLARE @CODCOMPROBANTEBOLETA NUMERIC(18) " + vbCrLf
        sql = sql + " DECLARE @CODCLIENTEGENERAL NUMERIC(18) " + vbCrLf

        sql = sql + " SET @FECHA1 = CAST(@PFECHA1 AS DATETIME) " + vbCrLf
        sql = sql + " SET @FECHA2 = CAST(@PFECHA2 AS DATETIME) " + vbCrLf
        sql = sql + " SET @TIPOREPORTE = " & Tiporeporte & " " + vbCrLf
        sql = sql + " SET @TIPOINFORMACION = 921 " + vbCrLf
        sql = sql + " SET @CODIGOFORMULARIO = 221 " + vbCrLf
        sql = sql + " SET @CODEMPRESA = " & codempresa & " " + vbCrLf
        sql = sql + " SET @TRANSACCIONESMENORES = CAST(@PIMPORTEMINIMO AS NUMERIC(18,5)) " + vbCrLf
        sql = sql + " SET @CODCOMPROBANTEBOLETA = (SELECT ISNULL(RANGOTICKET,0) FROM VENTASCONFIG WHERE CODEMPRESA = @CODEMPRESA) " + vbCrLf
        sql = sql + " SET @CODCLIENTEGENERAL = (SELECT ISNULL(CLIENTE,0) FROM VENTASCONFIG WHERE CODEMPRESA = @CODEMPRESA) " + vbCrLf

        sql = sql + " SELECT 1 AS TIPO, " + vbCrLf
        sql = sql + " RTRIM(LTRIM(CAST(YEAR(@FECHA2) AS VARCHAR(4)))) + REPLICATE('0', 2 - LEN(RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2))))) ) + RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2)))) AS PERIODO, " + vbCrLf
        sql = sql + " @TIPOREPORTE AS TIPOREPORTE, " + vbCrLf
        sql = sql + " @TIPOINFORMACION AS TIPOINFORMACION, " + vbCrLf
        sql = sql + " @CODIGOFORMULARIO  AS CODIGOFORMULARIO, " + vbCrLf
        sql = sql + " SUBSTRING(RTRIM(LTRIM(RUCCONTRIBUYENTE)),1,LEN(RTRIM(LTRIM(RUCCONTRIBUYENTE))) - 1)  AS RUC, " + vbCrLf
        sql = sql + " SUBSTRING(RUCCONTRIBUYENTE,LEN(RTRIM(LTRIM(RUCCONTRIBUYENTE))),1) AS DIGITOVERIFICADOR, " + vbCrLf
        sql = sql + " SUBSTRING(RTRIM(LTRIM(NOMCONTRIBUYENTE)),0,80) AS NOMBRE, " + vbCrLf
        sql = sql + " SUBSTRING(RTRIM(LTRIM(RUCREPRESENTANTE)),1,LEN(RTRIM(LTRIM(RUCREPRESENTANTE))) - 1) AS RUCREPRESENTANTELEGAL, " + vbCrLf
        sql = sql + " SUBSTRING(RUCREPRESENTANTE,LEN(RTRIM(LTRIM(RUCREPRESENTANTE))),1) AS DIGITOVERIFICADORLEGAL, " + vbCrLf
        sql = sql + " SUBSTRING(RTRIM(LTRIM(NOMREPRESENTANTE)),0,80) AS NOMBREREPRESENTANTELEGAL, " + vbCrLf
        sql = sql + " ISNULL((SELECT COUNT(*) FROM CONVENTAS CV INNER JOIN TIPOCOMPROBANTE TC ON CV.CODCOMPROBANTE = TC.CODCOMPROBANTE " + vbCrLf
        sql = sql + " INNER JOIN CLIENTES CC ON CV.CODCLIENTE = CC.CODCLIENTE " + vbCrLf
        sql = sql + " WHERE (CC.CLIENTEEXENTO =0 OR CC.CLIENTEEXENTO IS NULL ) AND CV.ANULADO = 0  AND TC.OTROS = 0 AND CC.RUC <> '' AND (CV.CODCLIENTE <> @CODCLIENTEGENERAL " & ComprobantesVentas & " )" + vbCrLf
        sql = sql + " AND CV.FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2  " + vbCrLf
        sql = sql + " and NUMVENTA not in(select NUMVENTA from CONVENTAS v1  " + vbCrLf
        sql = sql + " where v1.IMPORTEEXENTA = 0 And v1.IMPORTEGRABADA = 0 And v1.IMPORTEIVA = 0 And v1.IMPORTERETENCION = 0 " + vbCrLf
        sql = sql + " and v1.FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2) " + vbCrLf
        sql = sql + " and rtrim(ltrim(CC.RUC)) not in  (select rtrim(ltrim(c1.RUC)) from CONVENTAS cv1 " + vbCrLf
        sql = sql + " inner join CLIENTES c1 on c1.CODCLIENTE = cv1.CODCLIENTE " + vbCrLf
        sql = sql + " where ( ltrim(rtrim(c1.RUC)) = '44444401-7' OR ltrim(rtrim(c1.RUC)) = '88888801-5' OR ltrim(rtrim(c1.RUC)) = '77777701-0' ) " + vbCrLf
        sql = sql + " and cv1.FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2) " + vbCrLf
        sql = sql + "  " + vbCrLf
        sql = sql + " ),0) " + vbCrLf
        sql = sql + " + " + vbCrLf
        sql = sql + " ISNULL((SELECT COUNT(*) FROM DEVOLUCIONCOMPRA WHERE FECHADEVOLUCION BETWEEN @FECHA1 AND @FECHA2 AND CODEMPRESA = @CODEMPRESA),0) " + vbCrLf
        sql = sql + " AS CANTIDADREGISTROS, " + vbCrLf
        sql = sql + "   LTRIM(RTRIM(STR(ISNULL((SELECT SUM((IMPORTEGRABADA+IMPORTEEXENTA)*COTIZACION1)  " + vbCrLf
        sql = sql + " FROM CONVENTAS V INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " + vbCrLf
        sql = sql + " WHERE ANULADO = 0 AND FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2 " & ComprobantesVentas & " ),0) " + vbCrLf
        sql = sql + " + " + vbCrLf
        sql = sql + " ISNULL((SELECT SUM((TOTALDEVOLUCION)* COTIZACION1)  " + vbCrLf
        sql = sql + " FROM DEVOLUCIONCOMPRA WHERE FECHADEVOLUCION BETWEEN @FECHA1 AND @FECHA2 AND CODEMPRESA = @CODEMPRESA),0),20,0))) " + vbCrLf
        sql = sql + " AS MONTOTOTAL, " + vbCrLf
        sql = sql + " 1 AS TIPOTRANSACCION, " + vbCrLf
        sql = sql + " 1 AS TIPODOCUMENTO, " + vbCrLf
        sql = sql + " '' AS NUMVENTA, " + vbCrLf
        sql = sql + " CONVERT(VARCHAR(10),@FECHA2,103) AS FECHAVENTA, " + vbCrLf

        sql = sql + " 0 AS TOTALVENTA10, " + vbCrLf
        sql = sql + " 0 AS TOTALIVA10, " + vbCrLf
        sql = sql + " 0 AS TOTALVENTA5, " + vbCrLf
        sql = sql + " 0 AS TOTALIVA5, " + vbCrLf
        sql = sql + " 0 AS IMPORTEEXENTA, " + vbCrLf

        sql = sql + " '10' AS CONDICIONVENTA " + vbCrLf
        sql = sql + " ,ISNULL(0,0) AS CODMONEDA " + vbCrLf
        sql = sql + ",0 AS CONDICION, 0 AS CANTCUOTAS, '' AS NROTIMBRADO " + vbCrLf


        sql = sql + " FROM EMPRESA " + vbCrLf
        sql = sql + " WHERE CODEMPRESA = @CODEMPRESA " + vbCrLf
        sql = sql + " UNION ALL " + vbCrLf

        sql = sql + " SELECT 2 AS TIPO, " + vbCrLf
        sql = sql + " RTRIM(LTRIM(CAST(YEAR(@FECHA2) AS VARCHAR(4)))) + REPLICATE('0', 2 - LEN(RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2))))) ) + RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2)))) AS PERIODO, " + vbCrLf
        sql = sql + " @TIPOREPORTE AS TIPOREPORTE, " + vbCrLf
        sql = sql + " @TIPOINFORMACION AS TIPOINFORMACION, " + vbCrLf
        sql = sql + " @CODIGOFORMULARIO  AS CODIGOFORMULARIO, " + vbCrLf
        sql = sql + " CASE V.EXPORTACION " + vbCrLf
        sql = sql + " WHEN 1 THEN '88888801' " + vbCrLf
        sql = sql + " ELSE " + vbCrLf
        sql = sql + " CASE " + vbCrLf
        sql = sql + " WHEN V.CODCLIENTE = @CODCLIENTEGENERAL THEN '44444401' " + vbCrLf
        sql = sql + " WHEN LTRIM(RTRIM(CL.RUC)) = '' THEN '44444401' " + vbCrLf
        sql = sql + " WHEN LTRIM(RTRIM(CL.RUC)) = '88888801-5' THEN '88888801-' " + vbCrLf ' Para que no tire error al enviar a Hechauka
        sql = sql + " ELSE " + vbCrLf
        sql = sql + " CASE CL.CLIENTEEXENTO " + vbCrLf
        sql = sql + " WHEN 1 THEN '77777701-' " + vbCrLf
        sql = sql + " ELSE RTRIM(SUBSTRING(RTRIM(LTRIM(CL.RUC)),1,LEN(RTRIM(LTRIM(CL.RUC))) - 1)) " + vbCrLf
        sql = sql + " END " + vbCrLf
        sql = sql + " END " + vbCrLf
        sql = sql + " END AS RUC, " + vbCrLf
        sql = sql + " CASE V.EXPORTACION " + vbCrLf
        sql = sql + " WHEN 1 THEN '5' " + vbCrLf
        sql = sql + " ELSE " + vbCrLf
        sql = sql + " CASE " + vbCrLf
        sql = sql + " WHEN V.CODCLIENTE = @CODCLIENTEGENERAL THEN '7' " + vbCrLf
        sql = sql + " WHEN LTRIM(RTRIM(CL.RUC)) = '' THEN '7' " + vbCrLf
        sql = sql + " WHEN LTRIM(RTRIM(CL.RUC)) = '88888801-5' THEN '5' " + vbCrLf ' Para que no tire error al enviar a Hechauka
        sql = sql + " ELSE " + vbCrLf
        sql = sql + " CASE CL.CLIENTEEXENTO " + vbCrLf
        sql = sql + " WHEN 1 THEN '0' " + vbCrLf
        sql = sql + " ELSE  REPLACE(SUBSTRING(CL.RUC,LEN(RTRIM(LTRIM(CL.RUC))),1),'-','') " + vbCrLf
        sql = sql + " END " + vbCrLf
        sql = sql + " END " + vbCrLf
        sql = sql + " END AS DIGITOVERIFICADOR, " + vbCrLf
        sql = sql + " CASE V.EXPORTACION " + vbCrLf
        sql = sql + " WHEN 1 THEN 'Clientes del Exterior' " + vbCrLf
        sql = sql + " ELSE " + vbCrLf
        sql = sql + " CASE " + vbCrLf
        sql = sql + " WHEN V.CODCLIENTE = @CODCLIENTEGENERAL THEN 'Importes Consolidados' " + vbCrLf
        sql = sql + " ELSE " + vbCrLf
        sql = sql + " CASE CL.CLIENTEEXENTO " + vbCrLf
        sql = sql + " WHEN 1 THEN 'Ventas a Agentes Diplomáticos' " + vbCrLf
        sql = sql + " ELSE SUBSTRING((LTRIM(RTRIM(CL.APELLIDO)) + ' ' + LTRIM(RTRIM(CL.NOMBRE))),0,80) " + vbCrLf
        sql = sql + " END " + vbCrLf
        sql = sql + " END " + vbCrLf
        sql = sql + " END AS NOMBRE, " + vbCrLf
        sql = sql + " '' AS RUCREPRESENTANTELEGAL, " + vbCrLf
        sql = sql + " '0' AS DIGITOVERIFICADORLEGAL, " + vbCrLf
        sql = sql + " '' AS NOMBREREPRESENTANTELEGAL, " + vbCrLf
        sql = sql + " 0 AS CANTIDADREGISTROS, " + vbCrLf
        sql = sql + " LTRIM(RTRIM(STR(0,20,0))) AS MONTOTOTAL, " + vbCrLf
        sql = sql + " ISNULL(V.TIPOTRANSACCION,1) AS TIPOTRANSACCION, " + vbCrLf
        sql = sql + " CASE " + vbCrLf
        sql = sql + " WHEN   V.CODCLIENTE = @CODCLIENTEGENERAL OR CL.RUC = '' THEN 0 " + vbCrLf
        sql = sql + " ELSE ISNULL(V.TIPODOCUMENTO,1) " + vbCrLf
        sql = sql + " END AS TIPODOCUMENTO, " + vbCrLf
        sql = sql + " CASE " + vbCrLf
        sql = sql + " WHEN V.CODCLIENTE = @CODCLIENTEGENERAL  THEN '0' " + vbCrLf
        sql = sql + " ELSE dbo.fnNumeroFacturaVenta(V.CODCONVENTAS) " + vbCrLf
        sql = sql + " END AS NUMVENTA, " + vbCrLf
        sql = sql + " CONVERT(VARCHAR(10),V.FECCOMPROBANTE,103) AS FECHAVENTA, " + vbCrLf

        ' CAMBIOS PARA MANEJO DE CONVERTIR GUARANIES EN DOLARES
        sql = sql + " CASE WHEN V.CODMONEDA = 1 THEN " + vbCrLf
        sql = sql + " ISNULL((SELECT LTRIM(RTRIM(STR(SUM(GRAVADAINF),20,0))) " + vbCrLf
        sql = sql + " FROM IVA_VENTA IV WHERE IV.CODCONVENTAS = V.CODCONVENTAS AND IV.NUMIVA = '10'),0) " + vbCrLf
        sql = sql + "         else  " + vbCrLf
        sql = sql + " ISNULL((SELECT (MI.IMPORTE - MI.IMPUESTO) * CV.COTIZACION1 " + vbCrLf
        sql = sql + " FROM MagicIVA MI  " + vbCrLf
        sql = sql + " INNER JOIN IVA I ON MI.codiva = I.CODIVA " + vbCrLf
        sql = sql + " INNER JOIN CONVENTAS CV ON MI.codconventas = CV.CODCONVENTAS " + vbCrLf
        sql = sql + " WHERE CV.CODCONVENTAS = V.CODCONVENTAS AND I.NUMIVA ='10'),0) " + vbCrLf
        sql = sql + "        End " + vbCrLf
        sql = sql + " AS TOTALVENTA10, " + vbCrLf

        sql = sql + " case when V.CODMONEDA = 1 then " + vbCrLf
        sql = sql + " /*ISNULL((SELECT LTRIM(RTRIM(STR(SUM(round(GRAVADAINF*10/100,0)),20,0)))  " + vbCrLf
        sql = sql + " FROM IVA_VENTA IV  " + vbCrLf
        sql = sql + " WHERE IV.CODCONVENTAS = V.CODCONVENTAS AND IV.NUMIVA = '10'),0) */ " + vbCrLf
        sql = sql + " ISNULL((SELECT str(SUM(M.IMPUESTO),20,0) FROM MAGICIVA M, IVA I, CONVENTAS CV " + vbCrLf
        sql = sql + " WHERE CV.CODCONVENTAS = M.CODCONVENTAS AND M.CODIVA = I.CODIVA AND I.PORCENTAJEIVA = 10.00000 AND CV.CODCONVENTAS = V.CODCONVENTAS),0) " + vbCrLf
        sql = sql + " else " + vbCrLf
        sql = sql + " /*ISNULL((SELECT LTRIM(RTRIM(STR(SUM(ROUND(GRAVADAINF*10/100,-1)),20,0)))  " + vbCrLf
        sql = sql + " FROM IVA_VENTA IV " + vbCrLf
        sql = sql + " WHERE IV.CODCONVENTAS = V.CODCONVENTAS AND IV.NUMIVA = '10'),0)*/ " + vbCrLf
        sql = sql + " ISNULL((SELECT SUM((((MI.IMPORTE - MI.IMPUESTO) * CV.COTIZACION1)*10)/100)  " + vbCrLf
        sql = sql + " FROM MagicIVA MI " + vbCrLf
        sql = sql + " INNER JOIN IVA I ON MI.codiva = I.CODIVA " + vbCrLf
        sql = sql + " INNER JOIN CONVENTAS CV ON MI.codconventas = CV.CODCONVENTAS " + vbCrLf
        sql = sql + " WHERE CV.CODCONVENTAS = V.CODCONVENTAS AND I.NUMIVA ='10'),0)  " + vbCrLf
        sql = sql + " end AS TOTALIVA10, " + vbCrLf

        sql = sql + vbCrLf
        sql = sql + " CASE WHEN V.CODMONEDA = 1 THEN " + vbCrLf
        sql = sql + " ISNULL((SELECT LTRIM(RTRIM(STR(SUM(GRAVADAINF),20,0))) FROM IVA_VENTA IV " + vbCrLf
        sql = sql + "WHERE IV.CODCONVENTAS = V.CODCONVENTAS AND IV.NUMIVA = '5'),0) " + vbCrLf
        sql = sql + " ELSE " + vbCrLf
        sql = sql + " ISNULL((SELECT (MI.IMPORTE - MI.IMPUESTO) * CV.COTIZACION1  " + vbCrLf
        sql = sql + " FROM MagicIVA MI " + vbCrLf
        sql = sql + " INNER JOIN IVA I ON MI.codiva = I.CODIVA " + vbCrLf
        sql = sql + " INNER JOIN CONVENTAS CV ON MI.codconventas = CV.CODCONVENTAS " + vbCrLf
        sql = sql + " WHERE CV.CODCONVENTAS = V.CODCONVENTAS AND I.NUMIVA ='5'),0) " + vbCrLf
        sql = sql + "        End " + vbCrLf
        sql = sql + " AS TOTALVENTA5, " + vbCrLf

        sql = sql + " case when V.CODMONEDA = 1 then " + vbCrLf
        sql = sql + "/* ISNULL((SELECT LTRIM(RTRIM(STR(SUM(round(GRAVADAINF*5/100,0)),20,0))) " + vbCrLf
        sql = sql + " FROM IVA_VENTA IV  " + vbCrLf
        sql = sql + " WHERE IV.CODCONVENTAS = V.CODCONVENTAS AND IV.NUMIVA = '5'),0) */ " + vbCrLf
        sql = sql + " ISNULL((SELECT str(SUM(M.IMPUESTO),20,0) FROM MAGICIVA M, IVA I, CONVENTAS CV  " + vbCrLf
        sql = sql + " WHERE CV.CODCONVENTAS = M.CODCONVENTAS AND M.CODIVA = I.CODIVA AND I.PORCENTAJEIVA =  5.00000 AND CV.CODCONVENTAS = V.CODCONVENTAS),0) " + vbCrLf
        sql = sql + " else " + vbCrLf
        sql = sql + " /*ISNULL((SELECT LTRIM(RTRIM(STR(SUM(ROUND(GRAVADAINF*5/100,-1)),20,0)))  " + vbCrLf
        sql = sql + " FROM IVA_VENTA IV  " + vbCrLf
        sql = sql + " WHERE IV.CODCONVENTAS = V.CODCONVENTAS AND IV.NUMIVA = '5'),0)*/  " + vbCrLf
        sql = sql + " ISNULL((SELECT SUM((((MI.IMPORTE - MI.IMPUESTO) * CV.COTIZACION1)*5)/100) " + vbCrLf
        sql = sql + " FROM MagicIVA MI " + vbCrLf
        sql = sql + " INNER JOIN IVA I ON MI.codiva = I.CODIVA " + vbCrLf
        sql = sql + " INNER JOIN CONVENTAS CV ON MI.codconventas = CV.CODCONVENTAS " + vbCrLf
        sql = sql + " WHERE CV.CODCONVENTAS = V.CODCONVENTAS AND I.NUMIVA ='5'),0) " + vbCrLf
        sql = sql + " end AS TOTALIVA5, " + vbCrLf


        sql = sql + " LTRIM(RTRIM(STR(ISNULL(V.IMPORTEEXENTA*V.COTIZACION1,0),18,0))) AS IMPORTEEXENTA , " + vbCrLf

        sql = sql + " ISNULL(V.MODALIDADPAGO,'10') AS CONDICIONVENTA " + vbCrLf
        sql = sql + "  ,ISNULL(V.CODMONEDA,0) AS CODMONEDA " + vbCrLf

        sql = sql + ", CASE VE.MODALIDADPAGO WHEN 0 THEN 1 WHEN 1 THEN 2 END AS CONDICION " + vbCrLf
        sql = sql + ", (SELECT COUNT(FC.CODVENTA) FROM FACTURACOBRAR FC WHERE FC.CODVENTA = V.CODVENTA) AS CANTCUOTAS " + vbCrLf
        sql = sql + ", ISNULL(VE.NROTIMBRADO,'') AS NROTIMBRADO " + vbCrLf

        sql = sql + " FROM CLIENTES CL INNER JOIN CONVENTAS V ON CL.CODCLIENTE = V.CODCLIENTE " + vbCrLf
        sql = sql + "INNER JOIN VENTAS VE ON VE.CODVENTA = V.CODVENTA  " + vbCrLf ' PARA TRAER EL CAMPO DE Modalidad de Pago posible 0 pagaré 1 factura a crédito
        sql = sql + " INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " + vbCrLf
        sql = sql + " WHERE V.ANULADO = 0 AND V.FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2 " & ComprobantesVentas & " " + vbCrLf
        sql = sql + " and V.NUMVENTA not in(select NUMVENTA from CONVENTAS v1 where v1.IMPORTEEXENTA = 0 and v1.IMPORTEGRABADA = 0  " + vbCrLf
        sql = sql + " and v1.IMPORTEIVA =0 and v1.IMPORTERETENCION = 0 " + vbCrLf
        sql = sql + " and v1.FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2 ) " + vbCrLf


        sql = sql + " /* DEVOLUCIONES DE COMPRAS */ " + vbCrLf
        sql = sql + " UNION ALL " + vbCrLf
        sql = sql + " SELECT 2 AS TIPO, " + vbCrLf
        sql = sql + " RTRIM(LTRIM(CAST(YEAR(@FECHA2) AS VARCHAR(4)))) + REPLICATE('0', 2 - LEN(RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2))))) ) + RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2)))) AS PERIODO, " + vbCrLf
        sql = sql + " @TIPOREPORTE AS TIPOREPORTE, " + vbCrLf
        sql = sql + " @TIPOINFORMACION AS TIPOINFORMACION, " + vbCrLf
        sql = sql + " @CODIGOFORMULARIO  AS CODIGOFORMULARIO, " + vbCrLf

        sql = sql + " SUBSTRING(RTRIM(LTRIM(CL.RUC)),1,LEN(RTRIM(LTRIM(CL.RUC))) - 1)  AS RUC, " + vbCrLf

        sql = sql + " REPLACE(SUBSTRING(CL.RUC,LEN(RTRIM(LTRIM(CL.RUC))),1),'-','')  AS DIGITOVERIFICADOR, " + vbCrLf

        sql = sql + " SUBSTRING((LTRIM(RTRIM(CL.APELLIDO)) + ' ' + LTRIM(RTRIM(CL.NOMBRE))),0,80)  AS NOMBRE, " + vbCrLf

        sql = sql + " '' AS RUCREPRESENTANTELEGAL, " + vbCrLf
        sql = sql + " '0' AS DIGITOVERIFICADORLEGAL, " + vbCrLf
        sql = sql + " '' AS NOMBREREPRESENTANTELEGAL, " + vbCrLf
        sql = sql + " 0 AS CANTIDADREGISTROS, " + vbCrLf
        sql = sql + " LTRIM(RTRIM(STR(0,18,0))) AS MONTOTOTAL, " + vbCrLf
        sql = sql + " 1 AS TIPOTRANSACCION, " + vbCrLf
        sql = sql + " 3  AS TIPODOCUMENTO, " + vbCrLf

        sql = sql + " dbo.fnNumeroFacturaDevolucionCompra(DV.CODDEVOLUCION) AS NUMVENTA, " + vbCrLf

        sql = sql + " CONVERT(VARCHAR(10),DV.FECHADEVOLUCION,103) AS FECHACOMPRA, " + vbCrLf
        sql = sql + " LTRIM(RTRIM(STR((ISNULL((SELECT SUM((DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA) - (DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE * I.PORCENTAJEIVA / 100)) " + vbCrLf
        sql = sql + " FROM DEVOLUCIONCOMPRADETALLE DVD " + vbCrLf
        sql = sql + " INNER JOIN PRODUCTOS P ON DVD.CODPRODUCTO = P.CODPRODUCTO " + vbCrLf
        sql = sql + " INNER JOIN IVA I ON DVD.IVA = I.PORCENTAJEIVA " + vbCrLf
        sql = sql + " WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION AND DVD.IVA = 10), 0) * DV.COTIZACION1),20,0)))  AS TOTALCOMPRA10, " + vbCrLf
        sql = sql + " LTRIM(RTRIM(STR((ISNULL((SELECT SUM(DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE * I.PORCENTAJEIVA / 100) " + vbCrLf
        sql = sql + " FROM DEVOLUCIONCOMPRADETALLE DVD " + vbCrLf
        sql = sql + " INNER JOIN PRODUCTOS P ON DVD.CODPRODUCTO = P.CODPRODUCTO " + vbCrLf
        sql = sql + " INNER JOIN IVA I ON DVD.IVA = I.PORCENTAJEIVA " + vbCrLf
        sql = sql + " WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION AND DVD.IVA = 10), 0) * DV.COTIZACION1),20,0))) AS TOTALIVA10, " + vbCrLf
        sql = sql + " LTRIM(RTRIM(STR((ISNULL((SELECT SUM((DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA) - (DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE * I.PORCENTAJEIVA / 100)) " + vbCrLf
        sql = sql + " FROM DEVOLUCIONCOMPRADETALLE DVD " + vbCrLf
        sql = sql + " INNER JOIN PRODUCTOS P ON DVD.CODPRODUCTO = P.CODPRODUCTO " + vbCrLf
        sql = sql + " INNER JOIN IVA I ON DVD.IVA = I.PORCENTAJEIVA " + vbCrLf
        sql = sql + " WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION AND DVD.IVA = 5), 0) * DV.COTIZACION1),20,0))) AS TOTALCOMPRA5, " + vbCrLf
        sql = sql + " LTRIM(RTRIM(STR((ISNULL((SELECT SUM(DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE * I.PORCENTAJEIVA / 100) " + vbCrLf
        sql = sql + " FROM DEVOLUCIONCOMPRADETALLE DVD " + vbCrLf
        sql = sql + " INNER JOIN PRODUCTOS P ON DVD.CODPRODUCTO = P.CODPRODUCTO " + vbCrLf
        sql = sql + " INNER JOIN IVA I ON DVD.IVA = I.PORCENTAJEIVA " + vbCrLf
        sql = sql + " WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION AND DVD.IVA = 5), 0) * DV.COTIZACION1),20,0))) AS TOTALIVA5, " + vbCrLf
        sql = sql + " LTRIM(RTRIM(STR(ISNULL(DV.TOTALEXENTA * DV.COTIZACION1,0),20,0))) AS IMPORTEEXENTA, " + vbCrLf

        sql = sql + " '10' AS CONDICIONVENTA " + vbCrLf
        sql = sql + " ,ISNULL(0,0) AS CODMONEDA " + vbCrLf


        sql = sql + ",1 AS CONDICION, 0 AS CANTCUOTAS, ISNULL(DV.NROTIMBRADO,'') AS NROTIMBRADO " + vbCrLf

        sql = sql + " FROM DEVOLUCIONCOMPRA DV " + vbCrLf
        sql = sql + " INNER JOIN SUCURSAL SU ON DV.CODSUCURSAL = SU.CODSUCURSAL " + vbCrLf
        sql = sql + " INNER JOIN PROVEEDOR CL ON DV.CODPROVEEDOR = CL.CODPROVEEDOR " + vbCrLf
        sql = sql + " INNER JOIN TIPOCOMPROBANTE TC ON DV.CODCOMPROBANTE = TC.CODCOMPROBANTE " + vbCrLf
        sql = sql + " INNER JOIN MONEDA M ON DV.CODMONEDA = M.CODMONEDA " + vbCrLf
        sql = sql + " WHERE DV.FECHADEVOLUCION BETWEEN @FECHA1 AND @FECHA2 " + vbCrLf
        sql = sql + " AND DV.CODEMPRESA = @CODEMPRESA " + vbCrLf
        sql = sql + " ORDER BY TIPO " + vbCrLf
        Try
            cmd = New SqlCommand
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 150000
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PFECHA1", If(Fecha1, ""))
            cmd.Parameters.AddWithValue("@PFECHA2", If(Fecha2, ""))
            cmd.Parameters.AddWithValue("@PIMPORTEMINIMO", If(importeminimo, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            cnn.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function


End Class
