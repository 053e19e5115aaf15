Imports System.Data.SqlClient
Imports SentFunciones.Funcion
Imports SentLibroVentas.LibroVentas
Imports SentLibroCompra.LibroCompra
Imports SentParametros.Parametros

Partial Public Class IntegracionContable

    Public Function ComprasStockCOPIA(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal candecimalesimporte As Integer, ByVal CondicionesCompras As String) As String
        Dim Contador As Long
        Dim nroComprobante As Long
        Dim objLibroCompra As New SentLibroCompra.LibroCompra
        nroComprobante = objLibroCompra.NuevaCompra(codEmpresa)
        sql = ""

        sql = " DECLARE @CODCOMPRA NUMERIC(18),@NUMCOMPRA VARCHAR(25),@CODMONEDA NUMERIC(18) " & vbCrLf & _
            " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & vbCrLf & _
            " DECLARE @CODPROVEEDOR NUMERIC(18),@CODCOMPROBANTE NUMERIC(18),@FECHACOMPROBANTE DATETIME " & vbCrLf & _
            " DECLARE @CUENTAHABERCREDITO NUMERIC(18), @CUENTAHABERCONTADO NUMERIC(18) " & vbCrLf & _
            " DECLARE @CODTIPOGASTODET NUMERIC(18),@CODCENTRO NUMERIC(18) " & vbCrLf & _
            " DECLARE @CUENTACOMPRA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @IMPORTEBASEIMPONIBLE NUMERIC(18,5), @IMPORTERETENCION  NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @ANULADO INTEGER,@COTIZACION1 NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @COTIZACION2 NUMERIC(18,5), @TIPOIVA INTEGER " & vbCrLf & _
            " DECLARE @MODALIDADPAGO INTEGER " & vbCrLf & _
            " DECLARE @PORCENTAJEIVA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " & vbCrLf & _
            " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & vbCrLf & _
            " DECLARE @CONTADOR NUMERIC(18) " & vbCrLf & _
            " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & vbCrLf & _
            " DECLARE @TOTALFACTURA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @CODCONCOMPRA NUMERIC(18) " & vbCrLf & _
            " DECLARE @NUMCOMPRACON NUMERIC(18) " & vbCrLf & _
            " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & vbCrLf & _
            " DECLARE @IMPORTESIVA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @IMPUESTO NUMERIC(18,5),@CUENTADEBE NUMERIC(18),@CUENTAHABER NUMERIC(18) " & vbCrLf & _
            " DECLARE @CODIVA NUMERIC(18), @CONLINEA INTEGER " & vbCrLf & _
            " DECLARE @CUENTACOMPRADETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18,5), @IMPORTEGRAVADADETALLE NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @TOTALIVA NUMERIC(18,5), @TOTALEXE NUMERIC(18,5), @TOTALGRA NUMERIC(18,5), @TOTALIMPONIBLE NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @TOTALDEBE NUMERIC(18,5), @TOTALHABER NUMERIC(18,5), @TOTALFORMACOBRO NUMERIC(18,5), @DIFERENCIA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @CODIVAIMPORT NUMERIC(9), @DIVIDO INT " & vbCrLf & _
            " DECLARE @CODIGO NUMERIC(18), @NUMERO VARCHAR(20), @ORDEN INT, @TIVA NUMERIC(18,5), @TBASEIMPONIBLE NUMERIC(18,5), @TCOMPRA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @FECHA DATETIME, @CODPRO NUMERIC(18), @NUMPRO VARCHAR(30), @MODALIDAD INT, @PROVEEDOR VARCHAR(80) " & vbCrLf & _
            " DECLARE @MONEDA NUMERIC(9), @COT1 NUMERIC(18,5), @COT2 NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @TIPOGASTO NUMERIC(9), @CENTRO NUMERIC(9), @HABERCREDITO NUMERIC(25), @CODSUC NUMERIC(9), @COMPROBANTE NUMERIC(9) " & vbCrLf & _
            " DECLARE @CODCOMPRAMAYOR NUMERIC(18), @POS INT, @SUCURSALMAYOR NUMERIC(9), @GASTOMAYOR NUMERIC(9), @CENTROMAYOR NUMERIC(9) " & vbCrLf & _
            " DECLARE @COMPROBANTEMAYOR  NUMERIC(9), @IMPORTACION INT " & vbCrLf & _
            " declare @CODCOMPROBANTEEXENTO NUMERIC(9),  " & vbCrLf & _
            " @TIMBRADO VARCHAR(25), @MODPAGO INT , " & vbCrLf & _
            " @FECHAPROCESO DATETIME " & vbCrLf & _
            " DECLARE @TABLA TABLE(CODCOMPRA NUMERIC(18), NUMCOMPRA VARCHAR(20), INCLUYE NUMERIC(18), " & vbCrLf & _
            " FECHACOMPRA DATETIME,CODPROVEEDOR NUMERIC(18),NUMPROVEEDOR VARCHAR(30), NOMBREPROVEEDOR VARCHAR(80), " & vbCrLf & _
            " MODALIDAD INT, CODMONEDA NUMERIC(9), COTIZACION1 NUMERIC(18,5), COTIZACION2 NUMERIC(18,5), " & vbCrLf & _
            " CODTIPOGASTO NUMERIC(9), CODCENTRO NUMERIC(9), CUENTAHABERCREDITO NUMERIC(25), CODSUCURSAL NUMERIC(9), " & vbCrLf & _
            " CODCOMPROBANTE NUMERIC(9), IMPORTACION INT, TIVA NUMERIC(18,5), TBASEIMPONIBLE NUMERIC(18,5), TCOMPRA NUMERIC(18,5), FECHAPROCESO DATETIME,TIMBRADO VARCHAR(25), IMPUTAIVA TINYINT, IMPUTAIRE TINYINT, IMPUTAIRP_RSP TINYINT, NOIMPUTA TINYINT) " & vbCrLf & _
            " DECLARE @IMPUTAIVA TINYINT, @IMPUTAIRE TINYINT, @IMPUTAIRP_RSP TINYINT, @NOIMPUTA TINYINT " & vbCrLf & _
            " SET @CONTADOR = 0 " & vbCrLf & _
            " SET @EMPRESA =  " & CStr(codEmpresa) & " " & vbCrLf & _
            " SET @USUARIO =   " & CStr(codUsuario) & " " & vbCrLf & _
            " SET @NUMCOMPRACON = " & CStr(nroComprobante) & " " & vbCrLf & _
            " SET @CANDECIMALESIMPORTE = " & CStr(candecimalesimporte) & " " & vbCrLf & _
            " SET @CONLINEA = 0 " & vbCrLf & _
            " /*Para agrupar los comprobantes que fueron divididos*/ " & vbCrLf & _
            " DECLARE CURSORGRUPO CURSOR STATIC FOR " & vbCrLf & _
            " SELECT C.CODCOMPRA AS CODCOMPRA, " & vbCrLf & _
            " RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, " & vbCrLf & _
            " CAST(C.FECHACOMPRA AS DATETIME) AS FECHA, " & vbCrLf & _
            " C.CODPROVEEDOR AS CODPROVEEDOR, " & vbCrLf & _
            " RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, " & vbCrLf & _
            " RTRIM(PR.APELLIDO)+ ' ' + RTRIM(PR.NOMBRE) AS PROVEEDOR, " & vbCrLf & _
            " C.MODALIDADPAGO AS MODALIDADPAGO, " & vbCrLf & _
            " C.CODMONEDA AS CODMONEDA, " & vbCrLf & _
            " C.COTIZACION1 AS COTIZACION1, " & vbCrLf & _
            " C.COTIZACION2 AS COTIZACION2, " & vbCrLf & _
            " ISNULL(C.CODTIPOGASTODET, 0) AS CODTIPOGASTODET, " & vbCrLf & _
            " ISNULL(C.CODCENTRO, 0) AS CODCENTRO, " & vbCrLf & _
            " 12 AS CUENTAHABERCREDITO, " & vbCrLf & _
            " C.CODSUCURSAL AS CODSUCURSAL, " & vbCrLf & _
            " C.CODCOMPROBANTE AS CODCOMPROBANTE, C.IMPORTACION AS IMPORTACION, " & vbCrLf & _
            " C.TOTALIVA AS TOTALIVA, C.BASEIMPONIBLE AS BASEIMPONIBLE, C.TOTALCOMPRA AS TOTALCOMPRA, ISNULL(C.FECHAPROCESO, C.FECHACOMPRA) AS FECHAPROCESO, RTRIM(C.NROTIMBRADO) AS TIMBRADO, /*03042012*/ " & vbCrLf & _
            " ISNULL(IMPUTAIVA,0), ISNULL(IMPUTAIRE,0), ISNULL(IMPUTAIRP_RSP,0), ISNULL(NOIMPUTA,0)  " & vbCrLf & _
            " FROM COMPRAS C " & vbCrLf & _
            " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
            " INNER JOIN PROVEEDOR PR ON C.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE T  ON C.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbCrLf & _
            " WHERE C.CODEMPRESA =  @EMPRESA " & vbCrLf & _
            " AND C.ESTADO IS NULL AND C.CODCONCOMPRA IS NULL " & vbCrLf & _
            " AND (SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA) = 0 " & vbCrLf & _
            " AND (SELECT COUNT(CP.CODTIPOPAGO) FROM COMPRASFORMAPAGO CP INNER JOIN TIPOPAGO TP ON " & vbCrLf & _
            " CP.CODTIPOPAGO = TP.CODTIPOPAGO WHERE CP.CODCOMPRA = C.CODCOMPRA) > 0 " & vbCrLf & _
            " " & CondicionesCompras & " " & vbCrLf & _
            " ORDER BY FECHA, NUMPROVEEDOR, NUMCOMPRA " & vbCrLf & _
            " OPEN CURSORGRUPO " & vbCrLf & _
            " FETCH NEXT FROM CURSORGRUPO INTO @CODIGO, @NUMERO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & vbCrLf & _
            " @MODALIDAD, @MONEDA, @COT1, @COT2, @TIPOGASTO, @CENTRO, @HABERCREDITO, @CODSUC, @COMPROBANTE, " & vbCrLf & _
            " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, " & vbCrLf & _
            " @FECHAPROCESO, @TIMBRADO, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @POS = (SELECT CHARINDEX('/',@NUMERO)) " & vbCrLf & _
            " IF @POS > 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CODCOMPRAMAYOR = ISNULL((SELECT CODCOMPRA FROM @TABLA " & vbCrLf & _
            " WHERE (CASE WHEN NUMCOMPRA LIKE '%/%' " & vbCrLf & _
            " THEN SUBSTRING(NUMCOMPRA,1,CHARINDEX('/',NUMCOMPRA)-1) " & vbCrLf & _
            " ELSE NUMCOMPRA END) =  SUBSTRING(@NUMERO,1,CHARINDEX('/',@NUMERO)-1) " & vbCrLf & _
            " AND CODPROVEEDOR = @CODPRO AND FECHACOMPRA  = @FECHA " & vbCrLf & _
            " AND CODCOMPRA = INCLUYE ),0) " & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CODCOMPRAMAYOR = ISNULL((SELECT CODCOMPRA FROM @TABLA " & vbCrLf & _
            " WHERE (CASE WHEN NUMCOMPRA LIKE '%/%' " & vbCrLf & _
            " THEN SUBSTRING(NUMCOMPRA,1,CHARINDEX('/',NUMCOMPRA)-1) " & vbCrLf & _
            " ELSE NUMCOMPRA END) = @NUMERO " & vbCrLf & _
            " AND CODPROVEEDOR = @CODPRO AND FECHACOMPRA  = @FECHA " & vbCrLf & _
            " AND CODCOMPRA = INCLUYE),0) " & vbCrLf & _
            " END " & vbCrLf & _
            " IF @CODCOMPRAMAYOR > 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @SUCURSALMAYOR = (SELECT CODSUCURSAL FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) " & vbCrLf & _
            " SET @GASTOMAYOR = (SELECT CODTIPOGASTO FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) " & vbCrLf & _
            " SET @CENTROMAYOR = (SELECT CODCENTRO FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) " & vbCrLf & _
            " SET @COMPROBANTEMAYOR = (SELECT CODCOMPROBANTE FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) " & vbCrLf & _
            " INSERT INTO @TABLA(CODCOMPRA, NUMCOMPRA, INCLUYE, FECHACOMPRA, CODPROVEEDOR, NUMPROVEEDOR, NOMBREPROVEEDOR, " & vbCrLf & _
            " MODALIDAD, CODMONEDA, COTIZACION1, COTIZACION2, CODTIPOGASTO, CODCENTRO, CUENTAHABERCREDITO, CODSUCURSAL, " & vbCrLf & _
            " CODCOMPROBANTE, IMPORTACION, TIVA, TBASEIMPONIBLE, TCOMPRA,FECHAPROCESO, TIMBRADO, IMPUTAIVA , IMPUTAIRE, IMPUTAIRP_RSP, NOIMPUTA) " & vbCrLf & _
            " VALUES(@CODCOMPRAMAYOR, @NUMERO, @CODIGO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & vbCrLf & _
            " @MODALIDAD, @MONEDA, @COT1, @COT2, @GASTOMAYOR, @CENTROMAYOR, @HABERCREDITO, @SUCURSALMAYOR, " & vbCrLf & _
            " @COMPROBANTEMAYOR, @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, @FECHAPROCESO, @TIMBRADO, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA) " & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " INSERT INTO @TABLA(CODCOMPRA, NUMCOMPRA, INCLUYE, FECHACOMPRA, CODPROVEEDOR, NUMPROVEEDOR, NOMBREPROVEEDOR, " & vbCrLf & _
            " MODALIDAD, CODMONEDA, COTIZACION1, COTIZACION2, CODTIPOGASTO, CODCENTRO, CUENTAHABERCREDITO, CODSUCURSAL, " & vbCrLf & _
            " CODCOMPROBANTE, IMPORTACION, TIVA, TBASEIMPONIBLE, TCOMPRA,FECHAPROCESO,TIMBRADO, IMPUTAIVA , IMPUTAIRE, IMPUTAIRP_RSP, NOIMPUTA) " & vbCrLf & _
            " VALUES(@CODIGO, @NUMERO, @CODIGO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & vbCrLf & _
            " @MODALIDAD, @MONEDA, @COT1, @COT2, @TIPOGASTO, @CENTRO, @HABERCREDITO, @CODSUC, @COMPROBANTE, " & vbCrLf & _
            " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, @FECHAPROCESO, @TIMBRADO, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA) " & vbCrLf & _
            " END " & vbCrLf & _
            " FETCH NEXT FROM CURSORGRUPO INTO @CODIGO, @NUMERO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & vbCrLf & _
            " @MODALIDAD, @MONEDA, @COT1, @COT2, @TIPOGASTO, @CENTRO, @HABERCREDITO, @CODSUC, @COMPROBANTE, " & vbCrLf & _
            " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA,@FECHAPROCESO, @TIMBRADO, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSORGRUPO " & vbCrLf & _
            " DEALLOCATE CURSORGRUPO " & vbCrLf & _
            " DECLARE CURSORCOMPRAS CURSOR STATIC FOR " & vbCrLf & _
            " SELECT CODCOMPRA, MAX(NUMCOMPRA) AS NUMCOMPRA, MAX(FECHACOMPRA) AS FECHACOMPROBANTE, " & vbCrLf & _
            " MAX(CODPROVEEDOR), MAX(NOMBREPROVEEDOR), MAX(MODALIDAD), " & vbCrLf & _
            " MAX(CODMONEDA), MAX(COTIZACION1), MAX(COTIZACION2), MAX(CODTIPOGASTO), " & vbCrLf & _
            " MAX(CODCENTRO), MAX(CUENTAHABERCREDITO), MAX(CODSUCURSAL), MAX(CODCOMPROBANTE), " & vbCrLf & _
            " CASE WHEN MAX(IMPORTACION) = 1 THEN 2 ELSE 0 END  AS IMPORTACION, " & vbCrLf & _
            " MAX(TIVA) AS TOTALIVA, MAX(TBASEIMPONIBLE) AS BASEIMPONIBLE, MAX(TCOMPRA) AS TOTALCOMPRA, MAX(FECHAPROCESO) AS FECHAPROCESO , " & _
            " MAX(TIMBRADO) AS TIMBRADO, " & vbCrLf & _
            " MAX(IMPUTAIVA), MAX(IMPUTAIRE), MAX(IMPUTAIRP_RSP), MAX(NOIMPUTA)  " & vbCrLf & _
            " FROM @TABLA " & vbCrLf & _
            " GROUP BY CODCOMPRA " & vbCrLf & _
            " ORDER BY FECHACOMPROBANTE, NUMCOMPRA " & vbCrLf & _
            " SET @CODCONCOMPRA = (SELECT ISNULL(MAX(CODCONCOMPRA),0) + 1 FROM CONCOMPRAS WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
            " SET @CODIVAIMPORT = (SELECT MAX(CODIVA) FROM IVA WHERE NUMIVA = '10' AND CODEMPRESA = @EMPRESA) " & vbCrLf & _
            " OPEN CURSORCOMPRAS " & vbCrLf & _
            " FETCH NEXT FROM CURSORCOMPRAS INTO @CODCOMPRA, @NUMCOMPRA,  @FECHACOMPROBANTE, " & vbCrLf & _
            " @CODPROVEEDOR, @PROVEEDOR, @MODALIDADPAGO, @CODMONEDA, @COTIZACION1,@COTIZACION2, " & vbCrLf & _
            " @CODTIPOGASTODET, @CODCENTRO, @CUENTAHABERCREDITO, @CODSUCURSAL, @CODCOMPROBANTE, " & vbCrLf & _
            " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA , @FECHAPROCESO, @TIMBRADO, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
            " SELECT @DECIMALES = DECIMALES FROM MONEDA WHERE  CODMONEDA = @CODMONEDA AND CODEMPRESA = @EMPRESA " & vbCrLf & _
            " IF @DECIMALES = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CANDECIMALES = 0 " & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CANDECIMALES = @CANDECIMALESIMPORTE " & vbCrLf & _
            " END " & vbCrLf & _
            " /*Para sacar la / de los comprobantes divididos*/ " & vbCrLf & _
            " SET @DIVIDO = CHARINDEX('/',@NUMCOMPRA) " & vbCrLf & _
            " IF @IMPORTACION = 0 AND @DIVIDO > 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @NUMCOMPRA = SUBSTRING(@NUMCOMPRA,1,CHARINDEX('/',@NUMCOMPRA)-1) " & vbCrLf & _
            " END " & vbCrLf & _
            " SET @COMENTARIOD = SUBSTRING(('Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' '+ @PROVEEDOR ),1,80) " & vbCrLf & _
            " SET @COMENTARIOH = SUBSTRING(('Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' '+ @PROVEEDOR ),1,80) " & vbCrLf & _
            " SET @IMPORTEEXENTA = 0 " & vbCrLf & _
            " SET @IMPORTEGRAVADA = 0 " & vbCrLf & _
            " SET @TOTALFACTURA = 0 " & vbCrLf & _
            " SET @IMPORTEIVA = 0 " & vbCrLf & _
            " SET @IMPORTEBASEIMPONIBLE = 0 " & vbCrLf & _
            " SET @TOTALFORMACOBRO = 0 " & vbCrLf & _
            " SET @DIFERENCIA = 0 " & vbCrLf & _
            " IF @CODTIPOGASTODET = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CODTIPOGASTODET = NULL " & vbCrLf & _
            " END " & vbCrLf & _
            " IF @CODCENTRO = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CODCENTRO = NULL " & vbCrLf & _
            " END " & vbCrLf & _
            " INSERT INTO CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, " & vbCrLf & _
            " CODCENTRO, CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, " & vbCrLf & _
            " CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, " & vbCrLf & _
            " FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA,IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, " & vbCrLf & _
            " IMPORTEBASEIMPO,COTIZACION1,COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET, NROTIMBRADO, TIPODOCUMENTO, IMPUTAIVA , IMPUTAIRE, IMPUTAIRP_RSP, NOIMPUTA) " & vbCrLf & _
            " VALUES(@CODCONCOMPRA,@CODCOMPRA,@NUMCOMPRACON,@CODCOMPROBANTE,@CODSUCURSAL,@CODCENTRO,NULL, " & vbCrLf & _
            " @CODMONEDA,@USUARIO,@EMPRESA,@CODPROVEEDOR,NULL,NULL,NULL,@COMENTARIOD,@COMENTARIOH,@NUMCOMPRA, " & vbCrLf & _
            " @FECHACOMPROBANTE,0,0,0,0,0,0,@COTIZACION1,@COTIZACION2,GETDATE(),@IMPORTACION,@CODTIPOGASTODET, @TIMBRADO, 1, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA) " & vbCrLf & _
            " SET @TOTALEXE = 0 " & vbCrLf & _
            " SET @TOTALGRA = 0 " & vbCrLf & _
            " SET @TOTALIVA = 0 " & vbCrLf & _
            " SET @TOTALIMPONIBLE = 0 " & vbCrLf & _
            " SET @TOTALDEBE = 0 " & vbCrLf & _
            " SET @TOTALHABER = 0 " & vbCrLf & _
            " IF @IMPORTACION = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " DECLARE CURSORIVA CURSOR STATIC FOR " & vbCrLf & _
            " SELECT MAX(I.CODIVA) AS CODIVA, " & vbCrLf & _
            " SUM((CD.COSTOBRUTO * CD.CANTIDADCOMPRA)) AS IMPORTE, " & vbCrLf & _
            " SUM((((CD.COSTOBRUTO * CD.CANTIDADCOMPRA) / I.COHEFICIENTE) * CD.IVA / 100)) AS IMPUESTO " & vbCrLf & _
            " FROM COMPRASDETALLE CD, PRODUCTOS P, IVA I " & vbCrLf & _
            " WHERE CD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
            " AND CD.IVA <> 0 AND CD.IVA = I.PORCENTAJEIVA and I.CODEMPRESA =  @EMPRESA " & vbCrLf & _
            " AND CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " GROUP BY CD.IVA " & vbCrLf & _
            " OPEN CURSORIVA " & vbCrLf & _
            " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " & vbCrLf & _
            " VALUES(@CODIVA,ROUND(@IMPORTESIVA,@CANDECIMALES),@CODCONCOMPRA, ROUND(@IMPUESTO, @CANDECIMALES)) " & vbCrLf & _
            " SET  @TOTALIVA =  @TOTALIVA + ROUND(@IMPUESTO, @CANDECIMALES) " & vbCrLf & _
            " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPUESTO, @CANDECIMALES) " & vbCrLf & _
            " SET  @TOTALHABER = @TOTALHABER + ROUND(@IMPUESTO, @CANDECIMALES) " & vbCrLf & _
            " FETCH NEXT FROM CURSORIVA INTO @CODIVA, @IMPORTESIVA, @IMPUESTO " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSORIVA " & vbCrLf & _
            " DEALLOCATE CURSORIVA " & vbCrLf & _
            " SET @CONLINEA = 0 " & vbCrLf & _
            " DECLARE CURSORDETALLE CURSOR STATIC FOR " & vbCrLf & _
            "" & vbCrLf & _
            " SELECT DISTINCT 1 AS CUENTAMERCADERIA, " & vbCrLf & _
            " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) " & vbCrLf & _
            " FROM COMPRASDETALLE COD " & vbCrLf & _
            " WHERE COD.IVA = 0 AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " ), 0) AS IMPORTEEXENTA, " & vbCrLf & _
            "" & vbCrLf & _
            " ISNULL((SELECT SUM(((COD.COSTOBRUTO * COD.CANTIDADCOMPRA) / I.COHEFICIENTE)) " & vbCrLf & _
            " FROM COMPRASDETALLE COD, IVA I " & vbCrLf & _
            " WHERE COD.IVA <> 0 AND COD.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " & vbCrLf & _
            " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " ), 0) AS IMPORTEGRAVADA " & vbCrLf & _
            "" & vbCrLf & _
            " FROM COMPRASDETALLE CD " & vbCrLf & _
            " INNER JOIN PRODUCTOS P  ON CD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
            " WHERE CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " OPEN CURSORDETALLE " & vbCrLf & _
            " FETCH NEXT FROM CURSORDETALLE INTO @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbCrLf & _
            " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES), " & vbCrLf & _
            " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 0 ,@COMENTARIOD) " & vbCrLf & _
            " SET  @TOTALEXE =  @TOTALEXE +  ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) " & vbCrLf & _
            " SET  @TOTALGRA =  @TOTALGRA +  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbCrLf & _
            " SET  @TOTALIMPONIBLE = @TOTALIMPONIBLE + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbCrLf & _
            " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbCrLf & _
            " /*total haber = totalgravada + iva (no incluye importe exento)*/ " & vbCrLf & _
            " SET  @TOTALHABER = @TOTALHABER + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbCrLf & _
            " FETCH NEXT FROM CURSORDETALLE INTO @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSORDETALLE " & vbCrLf & _
            " DEALLOCATE CURSORDETALLE " & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE /*---------------------- Si es una compra de importación--------------------*/ " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " IF @TIVA > 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " /*IVA*/ " & vbCrLf & _
            " INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " & vbCrLf & _
            " VALUES(@CODIVAIMPORT,0,@CODCONCOMPRA, ROUND(@TIVA, @CANDECIMALES)) " & vbCrLf & _
            " SET  @TOTALIVA =  @TOTALIVA + ROUND(@TIVA, @CANDECIMALES) " & vbCrLf & _
            " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@TIVA, @CANDECIMALES) " & vbCrLf & _
            " END " & vbCrLf & _
            " SET @TOTALIMPONIBLE = @TBASEIMPONIBLE " & vbCrLf & _
            " SET @TOTALHABER =  @TCOMPRA " & vbCrLf & _
            " SET @CONLINEA = 0 " & vbCrLf & _
            " DECLARE CURSORDETALLE CURSOR STATIC FOR " & vbCrLf & _
            " SELECT DISTINCT 1 AS ORDEN, 1 AS CUENTAMERCADERIA, " & vbCrLf & _
            " ISNULL((SELECT SUM(((COD.COSTOBRUTO + ROUND(COD.FACTORPROMEDIO,5,1)) * COD.CANTIDADCOMPRA)) " & vbCrLf & _
            " FROM COMPRASDETALLE COD " & vbCrLf & _
            " WHERE COD.IVA = 0 AND COD.FACTORPROMEDIO > 0 " & vbCrLf & _
            " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " ), 0) AS IMPORTEEXENTA, " & vbCrLf & _
            " ISNULL((SELECT SUM(((COD.COSTOBRUTO + ROUND(COD.FACTORPROMEDIO,5,1)) * COD.CANTIDADCOMPRA)) " & vbCrLf & _
            " FROM COMPRASDETALLE COD " & vbCrLf & _
            " WHERE COD.IVA <> 0  AND COD.FACTORPROMEDIO > 0 " & vbCrLf & _
            " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            "), 0) AS IMPORTEGRAVADA " & vbCrLf & _
            " FROM COMPRASDETALLE CD " & vbCrLf & _
            " INNER JOIN PRODUCTOS P  ON CD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
            " WHERE CD.FACTORPROMEDIO > 0 " & vbCrLf & _
            " AND CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " UNION ALL /*Comprobante del IVA*/ " & vbCrLf & _
            " SELECT DISTINCT 2 AS ORDEN, 1 AS CUENTAMERCADERIA, " & vbCrLf & _
            " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) " & vbCrLf & _
            " FROM COMPRAS C, COMPRASDETALLE COD " & vbCrLf & _
            " WHERE C.CODCOMPRA = COD.CODCOMPRA " & vbCrLf & _
            " AND COD.IVA = 0 AND COD.FACTORPROMEDIO = 0  AND C.BASEIMPONIBLE = 0 " & vbCrLf & _
            " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " ), 0) AS IMPORTEEXENTA, " & vbCrLf & _
            " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) " & vbCrLf & _
            " FROM COMPRAS C, COMPRASDETALLE COD " & vbCrLf & _
            " WHERE C.CODCOMPRA = COD.CODCOMPRA " & vbCrLf & _
            " AND COD.IVA <> 0 AND COD.FACTORPROMEDIO = 0  AND C.BASEIMPONIBLE = 0 " & vbCrLf & _
            " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " ), 0) AS IMPORTEGRAVADA " & vbCrLf & _
            " FROM COMPRAS C " & vbCrLf & _
            " INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA = CD.CODCOMPRA " & vbCrLf & _
            " INNER JOIN PRODUCTOS P  ON CD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
            " WHERE CD.FACTORPROMEDIO = 0 AND C.BASEIMPONIBLE = 0 " & vbCrLf & _
            " AND CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " ORDER BY ORDEN " & vbCrLf & _
            " OPEN CURSORDETALLE " & vbCrLf & _
            " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbCrLf & _
            " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES), " & vbCrLf & _
            " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 0 ,@COMENTARIOD) " & vbCrLf & _
            " SET  @TOTALEXE =  @TOTALEXE +  ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) " & vbCrLf & _
            " SET  @TOTALGRA =  @TOTALGRA +  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbCrLf & _
            " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbCrLf & _
            " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSORDETALLE " & vbCrLf & _
            " DEALLOCATE CURSORDETALLE " & vbCrLf & _
            " IF @TBASEIMPONIBLE > 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " /*(Haber)conventas detalle por la diferencia entre el costo total importado y el total de la factura de origen */ " & vbCrLf & _
            " SET @CUENTACOMPRADETALLE = (9) " & vbCrLf & _
            " SET @IMPORTEGRAVADADETALLE =   @TOTALGRA - @TCOMPRA " & vbCrLf & _
            " SET @TOTALEXE = 0 " & vbCrLf & _
            " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbCrLf & _
            " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, 0, " & vbCrLf & _
            " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 1 ,@COMENTARIOD) " & vbCrLf & _
            " END " & vbCrLf & _
            " END " & vbCrLf & _
            " IF @MODALIDADPAGO = 1 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
            "" & vbCrLf & _
            "" & vbCrLf & _
            " IF @IMPORTACION > 0 AND @TIVA > 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO,IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES (@CODCONCOMPRA,@CONLINEA, @CUENTAHABERCREDITO, 0, @TOTALHABER, 1 ,@COMENTARIOH) " & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " /* con esto salia mal la factura por el iva de una importacion, duplicaba la exenta */ " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO,IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES (@CODCONCOMPRA,@CONLINEA, @CUENTAHABERCREDITO, @TOTALEXE, @TOTALHABER, 1 ,@COMENTARIOH) " & vbCrLf & _
            " END " & vbCrLf & _
            "" & vbCrLf & _
            "" & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @IMPORTEEXENTADETALLE = @TOTALEXE " & vbCrLf & _
            " /* FORMA DE PAGO DE LA COMPRA */ " & vbCrLf & _
            "" & vbCrLf & _
            "" & vbCrLf & _
            " DECLARE CURSORDETALLECONTADO CURSOR STATIC FOR " & vbCrLf & _
            " SELECT 10 AS CODPLANCUENTA, " & vbCrLf & _
            " CASE MAX(CFP.CODMONEDA) " & vbCrLf & _
            " WHEN @CODMONEDA THEN SUM(CFP.IMPORTE) " & vbCrLf & _
            " ELSE SUM(CFP.IMPORTE * CFP.COTIZACION1/@COTIZACION1) END AS IMPORTE " & vbCrLf & _
            " FROM COMPRASFORMAPAGO CFP " & vbCrLf & _
            " INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " & vbCrLf & _
            " WHERE CFP.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " GROUP BY TP.CODPLANCUENTA " & vbCrLf & _
            " OPEN CURSORDETALLECONTADO " & vbCrLf & _
            " FETCH NEXT FROM CURSORDETALLECONTADO INTO @CUENTACOMPRADETALLE, @IMPORTEGRAVADADETALLE " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
            " SET @TOTALFORMACOBRO = @TOTALFORMACOBRO + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbCrLf & _
            " IF ROUND(@IMPORTEGRAVADADETALLE,@CANDECIMALES) < = @IMPORTEEXENTADETALLE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEGRAVADADETALLE,@CANDECIMALES), 0, 1 ,@COMENTARIOD) " & vbCrLf & _
            " SET @IMPORTEEXENTADETALLE =  @IMPORTEEXENTADETALLE - ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " IF @IMPORTEEXENTADETALLE < ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @IMPORTEGRAVADADETALLE =  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) - @IMPORTEEXENTADETALLE " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, @IMPORTEEXENTADETALLE, @IMPORTEGRAVADADETALLE, 1 ,@COMENTARIOD) " & vbCrLf & _
            " SET @IMPORTEEXENTADETALLE = 0 " & vbCrLf & _
            " END " & vbCrLf & _
            " END " & vbCrLf & _
            " FETCH NEXT FROM CURSORDETALLECONTADO INTO @CUENTACOMPRADETALLE, @IMPORTEGRAVADADETALLE " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSORDETALLECONTADO " & vbCrLf & _
            " DEALLOCATE CURSORDETALLECONTADO " & vbCrLf & _
            " SET @DIFERENCIA = @TOTALDEBE - @TOTALFORMACOBRO " & vbCrLf & _
            " if @importacion = 0              " & vbCrLf & _
            " begin              " & vbCrLf & _
            " /*Update en ConComprasDetalle*/ " & vbCrLf & _
            " IF @IMPORTEEXENTADETALLE > 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " UPDATE CONCOMPRASDETALLE SET IMPORTEEXENTO = IMPORTEEXENTO + @DIFERENCIA " & vbCrLf & _
            " WHERE CODCONCOMPRA = @CODCONCOMPRA AND CONLINEA = @CONLINEA " & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " UPDATE CONCOMPRASDETALLE SET IMPORTENETOGRAVADO = IMPORTENETOGRAVADO + @DIFERENCIA " & vbCrLf & _
            " WHERE CODCONCOMPRA = @CODCONCOMPRA AND CONLINEA = @CONLINEA " & vbCrLf & _
            " END " & vbCrLf & _
            " END " & vbCrLf & _
            " end             " & vbCrLf & _
            " IF @TBASEIMPONIBLE > 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @TOTALHABER =  @TCOMPRA + (@TOTALGRA - @TCOMPRA) " & vbCrLf & _
            " END " & vbCrLf & _
            " /*Update en ConCompras*/ " & vbCrLf & _
            " UPDATE CONCOMPRAS SET IMPORTEEXENTA = @TOTALEXE, IMPORTEGRABADA = @TOTALHABER, " & vbCrLf & _
            " IMPORTEIVA = @TOTALIVA, IMPORTEBASEIMPO = @TOTALIMPONIBLE " & vbCrLf & _
            " WHERE CODCONCOMPRA = @CODCONCOMPRA " & vbCrLf & _
            " /*Update en compras*/ " & vbCrLf & _
            " UPDATE COMPRAS SET CODCONCOMPRA = @CODCONCOMPRA " & vbCrLf & _
            " WHERE CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbCrLf & _
            " SET @CODCONCOMPRA = @CODCONCOMPRA + 1 " & vbCrLf & _
            " SET @NUMCOMPRACON = @NUMCOMPRACON + 1 " & vbCrLf & _
            " FETCH NEXT FROM CURSORCOMPRAS INTO @CODCOMPRA, @NUMCOMPRA,  @FECHACOMPROBANTE, " & vbCrLf & _
            " @CODPROVEEDOR, @PROVEEDOR, @MODALIDADPAGO, @CODMONEDA, @COTIZACION1,@COTIZACION2, " & vbCrLf & _
            " @CODTIPOGASTODET, @CODCENTRO, @CUENTAHABERCREDITO, @CODSUCURSAL, @CODCOMPROBANTE, " & vbCrLf & _
            " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, @FECHAPROCESO, @TIMBRADO, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSORCOMPRAS " & vbCrLf & _
            " DEALLOCATE CURSORCOMPRAS " & vbCrLf & _
            " SELECT @CONTADOR AS CONTADOR "

        Try
            ser = New BD.ABD
            cnn = New SqlClient.SqlConnection
            'Se inicia la integración
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionContableCompras")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000

            dr = cmd.ExecuteReader
            Dim result As String = ""
            Try
                dr.Read()
                Contador = dr("CONTADOR")
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try

            If Contador = 0 Then
                result = "No existen comprobantes para la integración!"
            ElseIf Contador = 1 Then
                result = "Se ha Integrado 1 Comprobante ..."
            Else
                result = "Se han Integrado " & CStr(Contador) & " Comprobantes..."
            End If

            'Confirmar Transaccion
            myTrans.Commit()
            Return result

        Catch ex As Exception
            'Rollback
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionContableCompras")
            Catch ins As Exception
                If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then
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
