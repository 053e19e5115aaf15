Imports System.Data
Imports System.Data.SqlClient

Partial Public Class IntegracionContable
    Public Function ComprasStock(ByVal codEmpresa As Long, codUsuario As Long, candecimalesimporte As Integer, CondicionesCompras As String) As String
        Dim mensaje As String
        Dim contador As Long
        Dim obj As New SentLibroCompra.LibroCompra
        Dim NumCompraCon As Long = obj.NuevaCompra(codEmpresa)

        sql = ""
        sql = sql & " DECLARE @CODCOMPRA NUMERIC(18),@NUMCOMPRA VARCHAR(25),@CODMONEDA NUMERIC(18) "
        sql = sql & " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) "
        sql = sql & " DECLARE @CODPROVEEDOR NUMERIC(18),@CODCOMPROBANTE NUMERIC(18),@FECHACOMPROBANTE DATETIME "
        sql = sql & " DECLARE @CUENTAHABERCREDITO NUMERIC(18), @CUENTAHABERCONTADO NUMERIC(18) "
        sql = sql & " DECLARE @CODTIPOGASTODET NUMERIC(18),@CODCENTRO NUMERIC(18) "
        sql = sql & " DECLARE @CUENTACOMPRA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) "
        sql = sql & " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) "
        sql = sql & " DECLARE @IMPORTEBASEIMPONIBLE NUMERIC(18,5), @IMPORTERETENCION  NUMERIC(18,5) "
        sql = sql & " DECLARE @ANULADO INTEGER,@COTIZACION1 NUMERIC(18,5) "
        sql = sql & " DECLARE @COTIZACION2 NUMERIC(18,5), @TIPOIVA INTEGER "
        sql = sql & " DECLARE @MODALIDADPAGO INTEGER "
        sql = sql & " DECLARE @PORCENTAJEIVA NUMERIC(18,5) "
        sql = sql & " DECLARE @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) "
        sql = sql & " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) "
        sql = sql & " DECLARE @CONTADOR NUMERIC(18) "
        sql = sql & " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER "
        sql = sql & " DECLARE @TOTALFACTURA NUMERIC(18,5) "
        sql = sql & " DECLARE @CODCONCOMPRA NUMERIC(18) "
        sql = sql & " DECLARE @NUMCOMPRACON NUMERIC(18) "
        sql = sql & " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) "
        sql = sql & " DECLARE @IMPORTESIVA NUMERIC(18,5) "
        sql = sql & " DECLARE @IMPUESTO NUMERIC(18,5),@CUENTADEBE NUMERIC(18),@CUENTAHABER NUMERIC(18) "
        sql = sql & " DECLARE @CODIVA NUMERIC(18), @CONLINEA INTEGER "
        sql = sql & " DECLARE @CUENTACOMPRADETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18,5), @IMPORTEGRAVADADETALLE NUMERIC(18,5) "
        sql = sql & " DECLARE @TOTALIVA NUMERIC(18,5), @TOTALEXE NUMERIC(18,5), @TOTALGRA NUMERIC(18,5), @TOTALIMPONIBLE NUMERIC(18,5) "
        sql = sql & " DECLARE @TOTALDEBE NUMERIC(18,5), @TOTALHABER NUMERIC(18,5), @TOTALFORMACOBRO NUMERIC(18,5), @DIFERENCIA NUMERIC(18,5) "
        sql = sql & " DECLARE @CODIVAIMPORT NUMERIC(9), @DIVIDO INT "
        sql = sql & " DECLARE @CODIGO NUMERIC(18), @NUMERO VARCHAR(20), @ORDEN INT, @TIVA NUMERIC(18,5), @TBASEIMPONIBLE NUMERIC(18,5), @TCOMPRA NUMERIC(18,5) "
        sql = sql & " DECLARE @FECHA DATETIME, @CODPRO NUMERIC(18), @NUMPRO VARCHAR(30), @MODALIDAD INT, @PROVEEDOR VARCHAR(80) "
        sql = sql & " DECLARE @MONEDA NUMERIC(9), @COT1 NUMERIC(18,5), @COT2 NUMERIC(18,5) "
        sql = sql & " DECLARE @TIPOGASTO NUMERIC(9), @CENTRO NUMERIC(9), @HABERCREDITO NUMERIC(25), @CODSUC NUMERIC(9), @COMPROBANTE NUMERIC(9) "
        sql = sql & " DECLARE @CODCOMPRAMAYOR NUMERIC(18), @POS INT, @SUCURSALMAYOR NUMERIC(9), @GASTOMAYOR NUMERIC(9), @CENTROMAYOR NUMERIC(9) "
        sql = sql & " DECLARE @COMPROBANTEMAYOR  NUMERIC(9), @IMPORTACION INT "
        sql = sql & " DECLARE @TABLA TABLE(CODCOMPRA NUMERIC(18), NUMCOMPRA VARCHAR(20), INCLUYE NUMERIC(18), " & _
                    " FECHACOMPRA DATETIME,CODPROVEEDOR NUMERIC(18),NUMPROVEEDOR VARCHAR(30), NOMBREPROVEEDOR VARCHAR(80), " & _
                    " MODALIDAD INT, CODMONEDA NUMERIC(9), COTIZACION1 NUMERIC(18,5), COTIZACION2 NUMERIC(18,5), " & _
                    " CODTIPOGASTO NUMERIC(9), CODCENTRO NUMERIC(9), CUENTAHABERCREDITO NUMERIC(25), CODSUCURSAL NUMERIC(9), " & _
                    " CODCOMPROBANTE NUMERIC(9), IMPORTACION INT, TIVA NUMERIC(18,5), TBASEIMPONIBLE NUMERIC(18,5), TCOMPRA NUMERIC(18,5)) "

        sql = sql & " SET @CONTADOR = 0 "
        sql = sql & " SET @EMPRESA =  " & codEmpresa & " "
        sql = sql & " SET @USUARIO =   " & codUsuario & " "
        sql = sql & " SET @NUMCOMPRACON = " & NumCompraCon & " "
        sql = sql & " SET @CANDECIMALESIMPORTE = " & candecimalesimporte & " "
        sql = sql & " SET @CONLINEA = 0 "
        sql = sql & " /*Para agrupar los comprobantes que fueron divididos*/ "
        sql = sql & " DECLARE CURSORGRUPO CURSOR STATIC FOR "
        sql = sql & " SELECT C.CODCOMPRA AS CODCOMPRA, "
        sql = sql & " RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, "
        sql = sql & " CAST(C.FECHACOMPRA AS DATETIME) AS FECHA, "
        sql = sql & " C.CODPROVEEDOR AS CODPROVEEDOR, "
        sql = sql & " RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, "
        sql = sql & " RTRIM(PR.APELLIDO)+ ' ' + RTRIM(PR.NOMBRE) AS PROVEEDOR, "
        sql = sql & " C.MODALIDADPAGO AS MODALIDADPAGO, "
        sql = sql & " C.CODMONEDA AS CODMONEDA, "
        sql = sql & " C.COTIZACION1 AS COTIZACION1, "
        sql = sql & " C.COTIZACION2 AS COTIZACION2, "
        sql = sql & " ISNULL(C.CODTIPOGASTODET, 0) AS CODTIPOGASTODET, "
        sql = sql & " ISNULL(C.CODCENTRO, 0) AS CODCENTRO, "
        sql = sql & " PR.CODPLANCUENTA AS CUENTAHABERCREDITO, "
        sql = sql & " C.CODSUCURSAL AS CODSUCURSAL, "
        sql = sql & " C.CODCOMPROBANTE AS CODCOMPROBANTE, C.IMPORTACION AS IMPORTACION, "
        sql = sql & " C.TOTALIVA AS TOTALIVA, C.BASEIMPONIBLE AS BASEIMPONIBLE, C.TOTALCOMPRA AS TOTALCOMPRA "
        sql = sql & " FROM COMPRAS C "
        sql = sql & " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL "
        sql = sql & " INNER JOIN PROVEEDOR PR ON C.CODPROVEEDOR = PR.CODPROVEEDOR "
        sql = sql & " INNER JOIN TIPOCOMPROBANTE T "
        sql = sql & " ON C.CODCOMPROBANTE = T.CODCOMPROBANTE "
        sql = sql & " WHERE C.CODEMPRESA =  @EMPRESA "
        sql = sql & " AND C.ESTADO IS NULL AND C.CODCONCOMPRA IS NULL "
        sql = sql & " AND PR.CODPLANCUENTA IS NOT NULL "
        sql = sql & " AND (SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA) = 0 "
        sql = sql & " AND (SELECT COUNT(CD.CODPRODUCTO) FROM COMPRASDETALLE CD INNER JOIN CUENTASUCURSAL CS ON "
        sql = sql & " CD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = C.CODSUCURSAL WHERE CD.CODCOMPRA = C.CODCOMPRA " & _
                    " AND (CS.CUENTAVENTAPRIVADO IS NULL OR CS.CUENTAVENTAPUBLICO IS NULL OR CS.CUENTAVENTAEXENTA IS NULL)) = 0 "
        sql = sql & " AND (SELECT COUNT(CP.CODTIPOPAGO) FROM COMPRASFORMAPAGO CP INNER JOIN TIPOPAGO TP ON " & _
                    " CP.CODTIPOPAGO = TP.CODTIPOPAGO WHERE TP.CODPLANCUENTA IS NULL AND CP.CODCOMPRA = C.CODCOMPRA) = 0 "
        sql = sql & " AND (SELECT COUNT(CD.CODPRODUCTO) FROM COMPRASDETALLE CD INNER JOIN CUENTASUCURSAL CS ON " & _
                    " CD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = C.CODSUCURSAL WHERE CD.CODCOMPRA = C.CODCOMPRA) = " & _
                    " (SELECT COUNT(CD.CODPRODUCTO) FROM COMPRASDETALLE CD WHERE CD.CODCOMPRA = C.CODCOMPRA)  "
        sql = sql & CondicionesCompras
        sql = sql & "  ORDER BY FECHA, NUMPROVEEDOR, NUMCOMPRA "
        sql = sql & " OPEN CURSORGRUPO "
        sql = sql & " FETCH NEXT FROM CURSORGRUPO INTO @CODIGO, @NUMERO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & _
                    " @MODALIDAD, @MONEDA, @COT1, @COT2, @TIPOGASTO, @CENTRO, @HABERCREDITO, @CODSUC, @COMPROBANTE, " & _
                    " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA "
        sql = sql & " WHILE @@FETCH_STATUS = 0 "
        sql = sql & " BEGIN "
        sql = sql & " SET @POS = (SELECT CHARINDEX('/',@NUMERO)) "
        sql = sql & " IF @POS > 0 "
        sql = sql & " BEGIN "
        sql = sql & " SET @CODCOMPRAMAYOR = ISNULL((SELECT CODCOMPRA FROM @TABLA " & _
                    " WHERE (CASE WHEN NUMCOMPRA LIKE '%/%' " & _
                    " THEN SUBSTRING(NUMCOMPRA,1,CHARINDEX('/',NUMCOMPRA)-1) " & _
                    " ELSE NUMCOMPRA END) = " & _
                    " SUBSTRING(@NUMERO,1,CHARINDEX('/',@NUMERO)-1) " & _
                    " AND CODPROVEEDOR = @CODPRO AND FECHACOMPRA " & _
                    " = @FECHA " & _
                    " AND CODCOMPRA = INCLUYE ),0) "
        sql = sql & " END "
        sql = sql & " ELSE "
        sql = sql & " BEGIN "
        sql = sql & " SET @CODCOMPRAMAYOR = ISNULL((SELECT CODCOMPRA FROM @TABLA " & _
                    " WHERE (CASE WHEN NUMCOMPRA LIKE '%/%' " & _
                    " THEN SUBSTRING(NUMCOMPRA,1,CHARINDEX('/',NUMCOMPRA)-1) " & _
                    " ELSE NUMCOMPRA END) = @NUMERO " & _
                    " AND CODPROVEEDOR = @CODPRO AND FECHACOMPRA " & _
                    " = @FECHA " & _
                    " AND CODCOMPRA = INCLUYE),0) "
        sql = sql & " END "
        sql = sql & " IF @CODCOMPRAMAYOR > 0 "
        sql = sql & " BEGIN "
        sql = sql & " SET @SUCURSALMAYOR = (SELECT CODSUCURSAL FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) "
        sql = sql & " SET @GASTOMAYOR = (SELECT CODTIPOGASTO FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) "
        sql = sql & " SET @CENTROMAYOR = (SELECT CODCENTRO FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) "
        sql = sql & " SET @COMPROBANTEMAYOR = (SELECT CODCOMPROBANTE FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) "
        sql = sql & " INSERT INTO @TABLA(CODCOMPRA, NUMCOMPRA, INCLUYE, FECHACOMPRA, CODPROVEEDOR, NUMPROVEEDOR, NOMBREPROVEEDOR, " & _
                    " MODALIDAD, CODMONEDA, COTIZACION1, COTIZACION2, CODTIPOGASTO, CODCENTRO, CUENTAHABERCREDITO, CODSUCURSAL, " & _
                    " CODCOMPROBANTE, IMPORTACION, TIVA, TBASEIMPONIBLE, TCOMPRA) " & _
                    " VALUES(@CODCOMPRAMAYOR, @NUMERO, @CODIGO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & _
                    " @MODALIDAD, @MONEDA, @COT1, @COT2, @GASTOMAYOR, @CENTROMAYOR, @HABERCREDITO, @SUCURSALMAYOR, " & _
                    " @COMPROBANTEMAYOR, @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA) "
        sql = sql & " END "
        sql = sql & " ELSE "
        sql = sql & " BEGIN "
        sql = sql & " INSERT INTO @TABLA(CODCOMPRA, NUMCOMPRA, INCLUYE, FECHACOMPRA, CODPROVEEDOR, NUMPROVEEDOR, NOMBREPROVEEDOR, " & _
                    " MODALIDAD, CODMONEDA, COTIZACION1, COTIZACION2, CODTIPOGASTO, CODCENTRO, CUENTAHABERCREDITO, CODSUCURSAL, " & _
                    " CODCOMPROBANTE, IMPORTACION, TIVA, TBASEIMPONIBLE, TCOMPRA) " & _
                    " VALUES(@CODIGO, @NUMERO, @CODIGO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & _
                    " @MODALIDAD, @MONEDA, @COT1, @COT2, @TIPOGASTO, @CENTRO, @HABERCREDITO, @CODSUC, @COMPROBANTE, " & _
                    " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA) "
        sql = sql & " END "

        sql = sql & " FETCH NEXT FROM CURSORGRUPO INTO @CODIGO, @NUMERO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR,  " & _
                    " @MODALIDAD, @MONEDA, @COT1, @COT2, @TIPOGASTO, @CENTRO, @HABERCREDITO, @CODSUC, @COMPROBANTE, " & _
                    " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA "
        sql = sql & " END "
        sql = sql & " CLOSE CURSORGRUPO "
        sql = sql & " DEALLOCATE CURSORGRUPO "

        'DETALLE DE LA COMPRA PARA IMPORTAR
        sql = sql & " DECLARE CURSORCOMPRAS CURSOR STATIC FOR "
        sql = sql & " SELECT CODCOMPRA, MAX(NUMCOMPRA) AS NUMCOMPRA, MAX(FECHACOMPRA) AS FECHACOMPROBANTE, " & _
                    " MAX(CODPROVEEDOR), MAX(NOMBREPROVEEDOR), MAX(MODALIDAD),  " & _
                    " MAX(CODMONEDA), MAX(COTIZACION1), MAX(COTIZACION2), MAX(CODTIPOGASTO), " & _
                    " MAX(CODCENTRO), MAX(CUENTAHABERCREDITO), MAX(CODSUCURSAL), MAX(CODCOMPROBANTE), " & _
                    " CASE WHEN MAX(IMPORTACION) = 1 THEN 2 ELSE 0 END  AS IMPORTACION, " & _
                    " MAX(TIVA) AS TOTALIVA, MAX(TBASEIMPONIBLE) AS BASEIMPONIBLE, MAX(TCOMPRA) AS TOTALCOMPRA " & _
                    " FROM @TABLA " & _
                    " GROUP BY CODCOMPRA " & _
                    " ORDER BY FECHACOMPROBANTE, NUMCOMPRA "

        sql = sql & " SET @CODCONCOMPRA = (SELECT ISNULL(MAX(CODCONCOMPRA),0) + 1 FROM CONCOMPRAS WITH (UPDLOCK, HOLDLOCK)) "
        sql = sql & " SET @CODIVAIMPORT = (SELECT MAX(CODIVA) FROM IVA WHERE NUMIVA = '10' AND CODEMPRESA = @EMPRESA) "
        sql = sql & " OPEN CURSORCOMPRAS "
        sql = sql & " FETCH NEXT FROM CURSORCOMPRAS INTO @CODCOMPRA, @NUMCOMPRA, " & _
                            " @FECHACOMPROBANTE, " & _
                            " @CODPROVEEDOR, @PROVEEDOR, @MODALIDADPAGO, @CODMONEDA, @COTIZACION1,@COTIZACION2, " & _
                            " @CODTIPOGASTODET, @CODCENTRO, @CUENTAHABERCREDITO, @CODSUCURSAL, @CODCOMPROBANTE, " & _
                            " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA"
        sql = sql & " WHILE @@FETCH_STATUS = 0 "
        sql = sql & " BEGIN "

        sql = sql & " SET @CONTADOR = @CONTADOR + 1 "
        sql = sql & " SELECT @DECIMALES = DECIMALES FROM MONEDA WHERE  "
        sql = sql & " CODMONEDA = @CODMONEDA AND CODEMPRESA = @EMPRESA "
        sql = sql & " IF @DECIMALES = 0 "
        sql = sql & " BEGIN "
        sql = sql & " SET @CANDECIMALES = 0 "
        sql = sql & " END "
        sql = sql & " ELSE "
        sql = sql & " BEGIN "
        sql = sql & " SET @CANDECIMALES = @CANDECIMALESIMPORTE "
        sql = sql & " END "
        sql = sql & " /*Para sacar la / de los comprobantes divididos*/ "
        sql = sql & " SET @DIVIDO = CHARINDEX('/',@NUMCOMPRA) "
        sql = sql & " IF @IMPORTACION = 0 AND @DIVIDO > 0 "
        sql = sql & " BEGIN "
        sql = sql & " SET @NUMCOMPRA = SUBSTRING(@NUMCOMPRA,1,CHARINDEX('/',@NUMCOMPRA)-1) "
        sql = sql & " END "
        sql = sql & " SET @COMENTARIOD = SUBSTRING(('Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' '+ @PROVEEDOR ),1,80) "
        sql = sql & " SET @COMENTARIOH = SUBSTRING(('Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' '+ @PROVEEDOR ),1,80) "
        sql = sql & " SET @IMPORTEEXENTA = 0 "
        sql = sql & " SET @IMPORTEGRAVADA = 0 "
        sql = sql & " SET @TOTALFACTURA = 0 "
        sql = sql & " SET @IMPORTEIVA = 0 "
        sql = sql & " SET @IMPORTEBASEIMPONIBLE = 0 "
        sql = sql & " SET @TOTALFORMACOBRO = 0 "
        sql = sql & " SET @DIFERENCIA = 0 "

        sql = sql & " IF @CODTIPOGASTODET = 0 "
        sql = sql & " BEGIN "
        sql = sql & " SET @CODTIPOGASTODET = NULL "
        sql = sql & " END "

        sql = sql & " IF @CODCENTRO = 0 "
        sql = sql & " BEGIN "
        sql = sql & " SET @CODCENTRO = NULL "
        sql = sql & " END "

        'CREAR EN CONCOMPRAS
        sql = sql & " INSERT INTO CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, " & _
                                            " CODCENTRO, CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, " & _
                                            " CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, " & _
                                            " FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA,IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, " & _
                                            " IMPORTEBASEIMPO,COTIZACION1,COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET) " & _
                                            " VALUES(@CODCONCOMPRA,@CODCOMPRA,@NUMCOMPRACON,@CODCOMPROBANTE,@CODSUCURSAL,@CODCENTRO,NULL, " & _
                                            " @CODMONEDA,@USUARIO,@EMPRESA,@CODPROVEEDOR,NULL,NULL,NULL,@COMENTARIOD,@COMENTARIOH,@NUMCOMPRA, " & _
                                            " @FECHACOMPROBANTE,0,0,0,0,0,0,@COTIZACION1,@COTIZACION2,GETDATE(),@IMPORTACION,@CODTIPOGASTODET) "

        sql = sql & " SET @TOTALEXE = 0 "
        sql = sql & " SET @TOTALGRA = 0 "
        sql = sql & " SET @TOTALIVA = 0 "
        sql = sql & " SET @TOTALIMPONIBLE = 0 "
        sql = sql & " SET @TOTALDEBE = 0 "
        sql = sql & " SET @TOTALHABER = 0 "

        sql = sql & " IF @IMPORTACION = 0 "
        sql = sql & " BEGIN "
        sql = sql & " DECLARE CURSORIVA CURSOR STATIC FOR "
        sql = sql & " SELECT MAX(I.CODIVA) AS CODIVA, "
        sql = sql & " SUM((CD.COSTOBRUTO * CD.CANTIDADCOMPRA)) AS IMPORTE, "
        sql = sql & " SUM((((CD.COSTOBRUTO * CD.CANTIDADCOMPRA) / I.COHEFICIENTE) * CD.IVA / 100)) AS IMPUESTO "
        sql = sql & " FROM COMPRASDETALLE CD, PRODUCTOS P, IVA I "
        sql = sql & " WHERE CD.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " AND CD.IVA <> 0 AND CD.IVA = I.PORCENTAJEIVA and I.CODEMPRESA =  @EMPRESA " & _
                    " AND CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) "
        sql = sql & " GROUP BY CD.IVA "
        sql = sql & " OPEN CURSORIVA "
        sql = sql & " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO "
        sql = sql & " WHILE @@FETCH_STATUS = 0 "
        sql = sql & " BEGIN "
        sql = sql & " INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " & _
                    " VALUES(@CODIVA,ROUND(@IMPORTESIVA,@CANDECIMALES),@CODCONCOMPRA, ROUND(@IMPUESTO, @CANDECIMALES)) "
        sql = sql & " SET  @TOTALIVA =  @TOTALIVA + ROUND(@IMPUESTO, @CANDECIMALES) "
        sql = sql & " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPUESTO, @CANDECIMALES) "
        sql = sql & " SET  @TOTALHABER = @TOTALHABER + ROUND(@IMPUESTO, @CANDECIMALES) "
        sql = sql & " FETCH NEXT FROM CURSORIVA INTO @CODIVA, @IMPORTESIVA, @IMPUESTO "
        sql = sql & " END "
        sql = sql & " CLOSE CURSORIVA "
        sql = sql & " DEALLOCATE CURSORIVA "

        sql = sql & " SET @CONLINEA = 0 "

        sql = sql & " DECLARE CURSORDETALLE CURSOR STATIC FOR "
        sql = sql & " SELECT  CS.CUENTAMERCADERIA AS CUENTAMERCADERIA, "
        sql = sql & " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) "
        sql = sql & " FROM COMPRASDETALLE COD, PRODUCTOS PR "
        sql = sql & " WHERE COD.CODPRODUCTO = PR.CODPRODUCTO "
        sql = sql & " AND COD.IVA = 0 AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & _
                    " AND PR.CUENTAMERCADERIA = CS.CUENTAMERCADERIA), 0) AS IMPORTEEXENTA, "
        sql = sql & " ISNULL((SELECT SUM(((COD.COSTOBRUTO * COD.CANTIDADCOMPRA) / I.COHEFICIENTE)) "
        sql = sql & " FROM COMPRASDETALLE COD, CUENTASUCURSAL CSP, IVA I "
        sql = sql & " WHERE COD.CODPRODUCTO = CSP.CODPRODUCTO "
        sql = sql & " AND CSP.CODSUCURSAL = @CODSUCURSAL "
        sql = sql & " AND COD.IVA <> 0 AND COD.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " & _
                    " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & _
                    " AND CSP.CUENTAMERCADERIA = CS.CUENTAMERCADERIA), 0) AS IMPORTEGRAVADA "
        sql = sql & " FROM COMPRASDETALLE CD "
        sql = sql & " INNER JOIN PRODUCTOS P "
        sql = sql & " ON CD.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " INNER JOIN CUENTASUCURSAL CS ON CD.CODPRODUCTO = CS.CODPRODUCTO " & _
                    " AND CS.CODSUCURSAL = @CODSUCURSAL "
        sql = sql & " WHERE CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) "
        sql = sql & " GROUP BY CS.CUENTAMERCADERIA "
        sql = sql & " OPEN CURSORDETALLE "
        sql = sql & " FETCH NEXT FROM CURSORDETALLE INTO @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE "
        sql = sql & " WHILE @@FETCH_STATUS = 0 "
        sql = sql & " BEGIN "

        sql = sql & " SET @CONLINEA = @CONLINEA + 1 "

        sql = sql & " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & _
                    " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
                    " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES), " & _
                    " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 0 ,@COMENTARIOD) "

        sql = sql & " SET  @TOTALEXE =  @TOTALEXE +  ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) "
        sql = sql & " SET  @TOTALGRA =  @TOTALGRA +  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) "
        sql = sql & " SET  @TOTALIMPONIBLE = @TOTALIMPONIBLE + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) "
        sql = sql & " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) "
        sql = sql & "/*total haber = totalgravada + iva (no incluye importe exento)*/"
        sql = sql & " SET  @TOTALHABER = @TOTALHABER + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) "

        sql = sql & " FETCH NEXT FROM CURSORDETALLE INTO @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE "
        sql = sql & " END "
        sql = sql & " CLOSE CURSORDETALLE "
        sql = sql & " DEALLOCATE CURSORDETALLE "
        sql = sql & " END "
        sql = sql & " ELSE "
        sql = sql & "/*Si es una compra de importación*/"
        sql = sql & " BEGIN "

        sql = sql & " IF @TIVA > 0 "
        sql = sql & " BEGIN "
        sql = sql & "/*IVA*/"
        sql = sql & " INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " & _
                    " VALUES(@CODIVAIMPORT,0,@CODCONCOMPRA, ROUND(@TIVA, @CANDECIMALES)) "
        sql = sql & " SET  @TOTALIVA =  @TOTALIVA + ROUND(@TIVA, @CANDECIMALES) "
        sql = sql & " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@TIVA, @CANDECIMALES) "
        sql = sql & " END "

        sql = sql & " SET @TOTALIMPONIBLE = @TBASEIMPONIBLE "

        sql = sql & " SET @TOTALHABER =  @TCOMPRA "

        sql = sql & " SET @CONLINEA = 0 "
        sql = sql & " DECLARE CURSORDETALLE CURSOR STATIC FOR "

        sql = sql & " SELECT 1 AS ORDEN, CS.CUENTAMERCADERIA AS CUENTAMERCADERIA, "
        sql = sql & " ISNULL((SELECT SUM(((COD.COSTOBRUTO + ROUND(COD.FACTORPROMEDIO,5,1)) * COD.CANTIDADCOMPRA)) "
        sql = sql & " FROM COMPRASDETALLE COD, CUENTASUCURSAL CSP "
        sql = sql & " WHERE COD.CODPRODUCTO = CSP.CODPRODUCTO "
        sql = sql & " AND CSP.CODSUCURSAL = @CODSUCURSAL "
        sql = sql & " AND COD.IVA = 0 AND COD.FACTORPROMEDIO > 0 " & _
                    " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & _
                    " AND CSP.CUENTAMERCADERIA = CS.CUENTAMERCADERIA), 0) AS IMPORTEEXENTA, "
        sql = sql & " ISNULL((SELECT SUM(((COD.COSTOBRUTO + ROUND(COD.FACTORPROMEDIO,5,1)) * COD.CANTIDADCOMPRA)) "
        sql = sql & " FROM COMPRASDETALLE COD, CUENTASUCURSAL CSP "
        sql = sql & " WHERE COD.CODPRODUCTO = CSP.CODPRODUCTO "
        sql = sql & " AND CSP.CODSUCURSAL = @CODSUCURSAL "
        sql = sql & " AND COD.IVA <> 0 " & _
                    " AND COD.FACTORPROMEDIO > 0 " & _
                    " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & _
                    " AND CSP.CUENTAMERCADERIA = CS.CUENTAMERCADERIA), 0) AS IMPORTEGRAVADA "

        sql = sql & " FROM COMPRASDETALLE CD "
        sql = sql & " INNER JOIN PRODUCTOS P "
        sql = sql & " ON CD.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " INNER JOIN CUENTASUCURSAL CS ON CD.CODPRODUCTO = CS.CODPRODUCTO " & _
                    " AND CS.CODSUCURSAL = @CODSUCURSAL "
        sql = sql & " WHERE CD.FACTORPROMEDIO > 0 "
        sql = sql & " AND CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) "
        sql = sql & " GROUP BY CS.CUENTAMERCADERIA "

        sql = sql & " UNION ALL " & _
                    "/*Comprobante del IVA*/" & _
                    " SELECT 2 AS ORDEN, CS.CUENTAMERCADERIA AS CUENTAMERCADERIA, "
        sql = sql & " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) "
        sql = sql & " FROM COMPRAS C, COMPRASDETALLE COD, CUENTASUCURSAL CSP "
        sql = sql & " WHERE C.CODCOMPRA = COD.CODCOMPRA "
        sql = sql & " AND COD.CODPRODUCTO = CSP.CODPRODUCTO "
        sql = sql & " AND CSP.CODSUCURSAL = @CODSUCURSAL "
        sql = sql & " AND COD.IVA = 0 AND COD.FACTORPROMEDIO = 0 " & _
                    " AND C.BASEIMPONIBLE = 0 " & _
                    " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & _
                    " AND CSP.CUENTAMERCADERIA = CS.CUENTAMERCADERIA), 0) AS IMPORTEEXENTA, "
        sql = sql & " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) "
        sql = sql & " FROM COMPRAS C, COMPRASDETALLE COD, CUENTASUCURSAL CSP "
        sql = sql & " WHERE C.CODCOMPRA = COD.CODCOMPRA "
        sql = sql & " AND COD.CODPRODUCTO = CSP.CODPRODUCTO "
        sql = sql & " AND CSP.CODSUCURSAL = @CODSUCURSAL "
        sql = sql & " AND COD.IVA <> 0 AND COD.FACTORPROMEDIO = 0 " & _
                    " AND C.BASEIMPONIBLE = 0 " & _
                    " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & _
                    " AND CSP.CUENTAMERCADERIA = CS.CUENTAMERCADERIA), 0) AS IMPORTEGRAVADA "
        sql = sql & " FROM COMPRAS C "
        sql = sql & " INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA = CD.CODCOMPRA "
        sql = sql & " INNER JOIN PRODUCTOS P "
        sql = sql & " ON CD.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " INNER JOIN CUENTASUCURSAL CS ON CD.CODPRODUCTO = CS.CODPRODUCTO " & _
                    " AND CS.CODSUCURSAL = @CODSUCURSAL "
        sql = sql & " WHERE CD.FACTORPROMEDIO = 0 " & _
                    " AND C.BASEIMPONIBLE = 0 " & _
                    " AND CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) "
        sql = sql & " GROUP BY CS.CUENTAMERCADERIA "
        sql = sql & " ORDER BY ORDEN "

        sql = sql & " OPEN CURSORDETALLE "
        sql = sql & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE "
        sql = sql & " WHILE @@FETCH_STATUS = 0 "
        sql = sql & " BEGIN "

        sql = sql & " SET @CONLINEA = @CONLINEA + 1 "
        sql = sql & " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & _
                    " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
                    " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES), " & _
                    " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 0 ,@COMENTARIOD) " '0 DEBE

        sql = sql & " SET  @TOTALEXE =  @TOTALEXE +  ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) "
        sql = sql & " SET  @TOTALGRA =  @TOTALGRA +  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) "
        sql = sql & " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) "

        sql = sql & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE "
        sql = sql & " END "
        sql = sql & " CLOSE CURSORDETALLE "
        sql = sql & " DEALLOCATE CURSORDETALLE "

        sql = sql & " IF @TBASEIMPONIBLE > 0 "
        sql = sql & " BEGIN "
        sql = sql & "/*(Haber)conventas detalle por la diferencia entre el costo total importado y el total de la factura de origen */"
        sql = sql & " SET @CUENTACOMPRADETALLE = (SELECT CUENTAIMPORTACION FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) "
        sql = sql & " SET @IMPORTEGRAVADADETALLE =   @TOTALGRA - @TCOMPRA "
        sql = sql & " SET @TOTALEXE = 0 "
        sql = sql & " SET @CONLINEA = @CONLINEA + 1 "
        sql = sql & " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & _
                    " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
                    " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, 0, " & _
                    " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 1 ,@COMENTARIOD) "
        sql = sql & " END "
        sql = sql & " END "

        sql = sql & " IF @MODALIDADPAGO = 1 "
        sql = sql & " BEGIN "
        sql = sql & " SET @CONLINEA = @CONLINEA + 1 "

        sql = sql & " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO,IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
                    " VALUES (@CODCONCOMPRA,@CONLINEA, @CUENTAHABERCREDITO, @TOTALEXE, @TOTALHABER, 1 ,@COMENTARIOH) "
        sql = sql & " END "
        sql = sql & " ELSE "
        sql = sql & " BEGIN "

        sql = sql & " SET @IMPORTEEXENTADETALLE = @TOTALEXE "

        sql = sql & " /* FORMA DE PAGO DE LA COMPRA */"
        sql = sql & " DECLARE CURSORDETALLECONTADO CURSOR STATIC FOR "
        sql = sql & " SELECT TP.CODPLANCUENTA AS CODPLANCUENTA, SUM(CFP.IMPORTE * CFP.COTIZACION1/@COTIZACION1) AS IMPORTE " & _
                    " FROM COMPRASFORMAPAGO CFP " & _
                    " INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " & _
                    " WHERE CFP.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & _
                    " GROUP BY TP.CODPLANCUENTA "
        sql = sql & " OPEN CURSORDETALLECONTADO "
        sql = sql & " FETCH NEXT FROM CURSORDETALLECONTADO INTO @CUENTACOMPRADETALLE, @IMPORTEGRAVADADETALLE "
        sql = sql & " WHILE @@FETCH_STATUS = 0 "
        sql = sql & " BEGIN "
        sql = sql & " SET @CONLINEA = @CONLINEA + 1 "
        sql = sql & " SET @TOTALFORMACOBRO = @TOTALFORMACOBRO + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) "
        sql = sql & " IF ROUND(@IMPORTEGRAVADADETALLE,@CANDECIMALES) < = @IMPORTEEXENTADETALLE "
        sql = sql & " BEGIN "
        sql = sql & " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
                    " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEGRAVADADETALLE,@CANDECIMALES), 0, 1 ,@COMENTARIOD) "
        sql = sql & " SET @IMPORTEEXENTADETALLE =  @IMPORTEEXENTADETALLE - ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) "
        sql = sql & " END "
        sql = sql & " ELSE "
        sql = sql & " BEGIN "
        sql = sql & " IF @IMPORTEEXENTADETALLE < ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) "
        sql = sql & " BEGIN "
        sql = sql & " SET @IMPORTEGRAVADADETALLE =  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) - @IMPORTEEXENTADETALLE "
        sql = sql & " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
                    " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, @IMPORTEEXENTADETALLE, @IMPORTEGRAVADADETALLE, 1 ,@COMENTARIOD) "
        sql = sql & " END "
        sql = sql & " END "
        sql = sql & " FETCH NEXT FROM CURSORDETALLECONTADO INTO @CUENTACOMPRADETALLE, @IMPORTEGRAVADADETALLE "
        sql = sql & " END "
        sql = sql & " CLOSE CURSORDETALLECONTADO "
        sql = sql & " DEALLOCATE CURSORDETALLECONTADO "

        sql = sql & " SET @DIFERENCIA = @TOTALDEBE - @TOTALFORMACOBRO "
        sql = sql & "/*Update en ConComprasDetalle*/"
        sql = sql & " IF @IMPORTEEXENTADETALLE > 0 "
        sql = sql & " BEGIN "
        sql = sql & " UPDATE CONCOMPRASDETALLE SET IMPORTEEXENTO = IMPORTEEXENTO + @DIFERENCIA " & _
                    " WHERE CODCONCOMPRA = @CODCONCOMPRA AND CONLINEA = @CONLINEA "
        sql = sql & " END "
        sql = sql & " ELSE "
        sql = sql & " BEGIN "
        sql = sql & " UPDATE CONCOMPRASDETALLE SET IMPORTENETOGRAVADO = IMPORTENETOGRAVADO + @DIFERENCIA " & _
                    " WHERE CODCONCOMPRA = @CODCONCOMPRA AND CONLINEA = @CONLINEA "
        sql = sql & " END "
        sql = sql & " END "

        sql = sql & " IF @TBASEIMPONIBLE > 0 "
        sql = sql & " BEGIN "
        sql = sql & " SET @TOTALHABER =  @TCOMPRA + (@TOTALGRA - @TCOMPRA) "
        sql = sql & " END "

        sql = sql & "/*Update en ConCompras*/"
        sql = sql & " UPDATE CONCOMPRAS SET IMPORTEEXENTA = @TOTALEXE, IMPORTEGRABADA = @TOTALHABER, " & _
                    " IMPORTEIVA = @TOTALIVA, IMPORTEBASEIMPO = @TOTALIMPONIBLE " & _
                    " WHERE CODCONCOMPRA = @CODCONCOMPRA "

        sql = sql & "/*Update en compras*/"
        sql = sql & " UPDATE COMPRAS SET CODCONCOMPRA = @CODCONCOMPRA " & _
                    " WHERE CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) "
        sql = sql & " SET @CODCONCOMPRA = @CODCONCOMPRA + 1 "
        sql = sql & " SET @NUMCOMPRACON = @NUMCOMPRACON + 1 "
        sql = sql & " FETCH NEXT FROM CURSORCOMPRAS INTO @CODCOMPRA, @NUMCOMPRA, " & _
                            " @FECHACOMPROBANTE, " & _
                            " @CODPROVEEDOR, @PROVEEDOR, @MODALIDADPAGO, @CODMONEDA, @COTIZACION1,@COTIZACION2, " & _
                            " @CODTIPOGASTODET, @CODCENTRO, @CUENTAHABERCREDITO, @CODSUCURSAL, @CODCOMPROBANTE, " & _
                            " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA"
        sql = sql & " END "
        sql = sql & " CLOSE CURSORCOMPRAS "
        sql = sql & " DEALLOCATE CURSORCOMPRAS "
        sql = sql & " SELECT @CONTADOR AS CONTADOR "

        Try
            Ser = New BD.ABD
            cnn = New SqlClient.SqlConnection
            cnn = Ser.Abrir()
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionContableCompras")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader
            Dim men As String = ""
            Try
                dr.Read()
                contador = CLng(dr("CONTADOR"))
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If contador = 0 Then
                men = "No existen comprobantes para la integración!"
            ElseIf contador = 1 Then
                men = "Se ha Integrado 1 Comprobante ..."
            Else
                men = "Se han Integrado " & contador & " Comprobantes..."
            End If
            myTrans.Commit()
            mensaje = men

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionContableCompras")
            Catch exTransaction As Exception
                If myTrans IsNot Nothing AndAlso Not myTrans.Connection Is Nothing Then
                    mensaje = "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                    Return mensaje
                End If
            Finally

            End Try
            mensaje = "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
            Return mensaje
        Finally
            Ser.Cerrar(cnn)
        End Try

        Return mensaje
    End Function

End Class
