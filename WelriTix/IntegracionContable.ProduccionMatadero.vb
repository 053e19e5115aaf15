Imports System.Data.SqlClient

Partial Public Class IntegracionContable


#Region "Produccion Matadero"
    Public Function ProduccionMatadero(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, ByVal candecimalesimporte As Integer _
                                     , ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesProduccion As String _
                                     , ByVal Tipo As Byte) As String

        Dim contador As Long

        'DataTable de Cotizacion
        dt = New DataTable
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = dt.Rows(0).Item("Cotizacion1venta")
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")
        cotizacion2 = dt.Rows(0).Item("Cotizacion2venta")
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")

        sql = ""

        '-----------------------------------TIPO 1---MODO DETALLADO-----------------------------------
        If Tipo = 1 Then

            sql = " DECLARE @CODPRODUCCION NUMERIC(18),@NUMPRODUCCION VARCHAR(10),@CODMONEDA NUMERIC(18) " & _
                  " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & _
                  " DECLARE @CODCOMPROBANTE NUMERIC(18), @FECHAPRODUCCION DATETIME " & _
                  " DECLARE @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & _
                  " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " & _
                  " DECLARE @CENTROCOSTO NUMERIC(18) " & _
                  " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & _
                  " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & _
                  " DECLARE @CODASIENTO NUMERIC(18) " & _
                  " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & _
                  " DECLARE @MONEDAPRINCIPAL NUMERIC(18) " & _
                  " DECLARE @NUMMOVIMIENTO NUMERIC(18) " & _
                  " DECLARE @CODSISTEMAS NUMERIC(18) " & _
                  " DECLARE @CODMODULO NUMERIC(18) " & _
                  " DECLARE @CODDETASIENTO NUMERIC(18) " & _
                  " DECLARE @CUENTA NUMERIC(18) " & _
                  " DECLARE @IMPORTE NUMERIC(18,5) " & _
                  " DECLARE @CONTADOR NUMERIC(18) " & _
                  " DECLARE @ORDEN INT " & _
                  " DECLARE @SUMADEBE AS NUMERIC(18,5), @SUMAHABER AS NUMERIC(18,5), @DIFERENCIA AS NUMERIC(18,5) " & _
                  " DECLARE @ULTIMALINEADEBE INT, @ULTIMALINEAHABER INT " & _
                  " DECLARE @CUENTAPOLLOFAENADO NUMERIC(25), @CUENTAVENTAPOLLOFAENADO NUMERIC(25) " & _
                  " SET @CONTADOR = 0 " & _
                  " SET @EMPRESA =   " & codEmpresa & "  " & _
                  " SET @USUARIO =   " & codUsuario & "  " & _
                  " SET @CENTROCOSTO =  " & CodCentroCosto & " " & _
                  " SET @CANDECIMALESIMPORTE =   " & candecimalesimporte & " " & _
                  " SET @MONEDAPRINCIPAL =  " & codMonedaPrincipal & "  " & _
                  " SET @COTIZACION1P =  " & cotizacion1 & "  " & _
                  " SET @COTIZACION2P =  " & cotizacion2 & " " & _
                   " /*PRODUCCION MATADERO*/ " & _
                   " DECLARE CURSORPRODUCCION CURSOR STATIC FOR " & _
                   " SELECT M.CODPRODUCCION AS CODPRODUCCION, " & _
                   " RTRIM(M.NUMPRODUCCION) AS NUMPRODUCCION, " & _
                   " M.CODMONEDA AS CODMONEDA, " & _
                   " M.CODSUCURSAL AS CODSUCURSAL, " & _
                   " CAST(M.FECHAPRODUCCION AS DATETIME) AS FECHAPRODUCCION, " & _
                   " M.COTIZACION1 AS COTIZACION1, M.COTIZACION2 AS COTIZACION2 " & _
                   " FROM PRODUCCIONMATADERO M " & _
                   " INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL " & _
                   " WHERE M.CODEMPRESA = @EMPRESA " & _
                   " " & condicionesProduccion & " " & _
                   " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) " & _
                   " FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = M.CODPRODUCCION) = 0 " & _
                   " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                   " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = M.CODPRODUCCION) = 0 " & _
                   " ORDER BY FECHAPRODUCCION, NUMPRODUCCION " & _
                   " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                   " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                   " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '2' AND CODEMPRESA = @EMPRESA) " & _
                   " SET @CUENTAPOLLOFAENADO = (SELECT MAX(CUENTAPOLLOFAENADO) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                   " SET @CUENTAVENTAPOLLOFAENADO = (SELECT MAX(CUENTAVENTAPOLLOFAENADO) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                   " SET @CODMODULO = " & CodModulo & " " & _
                   " OPEN CURSORPRODUCCION " & _
                   " FETCH NEXT FROM CURSORPRODUCCION INTO @CODPRODUCCION,@NUMPRODUCCION,@CODMONEDA,@CODSUCURSAL, " & _
                   " @FECHAPRODUCCION, @COTIZACION1, @COTIZACION2 " & _
                   " WHILE @@FETCH_STATUS = 0 " & _
                   " BEGIN " & _
                    " /*MOVIASIENTO*/ " & _
                    " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                    " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                    " VALUES(@CODASIENTO, @CODSUCURSAL, @CODSISTEMAS, @CODMODULO, @USUARIO, @EMPRESA, " & _
                    " @CENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @CODMONEDA, @FECHAPRODUCCION, @COTIZACION1, @COTIZACION2) " & _
                    " SET @SUMADEBE = 0 " & _
                    " SET @SUMAHABER = 0 " & _
                    " SET @DIFERENCIA = 0 " & _
                    " SET @CODDETASIENTO = 0 " & _
                    " SET @CONTADOR = @CONTADOR + 1 " & _
                    " SET @COMENTARIOD = 'Producción de Matadero Nº: '+ @NUMPRODUCCION " & _
                    " SET @COMENTARIOH = 'Producción de Matadero Nº: '+ @NUMPRODUCCION " & _
                    " /*MOVIASIENTOMOVI*/ " & _
                    " INSERT INTO MOVIASIENTOMOVI(CODPRODUCCIONMATADERO, CODASIENTO) " & _
                    " VALUES(@CODPRODUCCION, @CODASIENTO) " & _
                       " DECLARE CURSORDETALLE CURSOR STATIC FOR " & _
                       " /*Debe*/ " & _
                       " SELECT 1 AS ORDEN, @CUENTAPOLLOFAENADO AS CUENTA, " & _
                       " ISNULL((SELECT SUM(MII.CANTIDAD * MII.COSTO * MM.COTIZACION1) " & _
                       " FROM PRODUCCIONMATADEROINGRESO MII " & _
                       " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                       " WHERE MM.CODPRODUCCION = MI.CODPRODUCCION AND MII.CODCOMPRA IS NULL),0) " & _
                       " + " & _
                       " ISNULL((SELECT SUM(MII.PESO * MII.COSTO * MM.COTIZACION1) " & _
                       " FROM PRODUCCIONMATADEROINGRESO MII " & _
                       " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                       " WHERE MM.CODPRODUCCION = MI.CODPRODUCCION AND MII.CODCOMPRA IS NOT NULL),0) " & _
                       "AS IMPORTE " & _
                    " FROM PRODUCCIONMATADEROINGRESO MI " & _
                    " INNER JOIN PRODUCCIONMATADERO M ON MI.CODPRODUCCION = M.CODPRODUCCION " & _
                    " WHERE M.CODPRODUCCION = @CODPRODUCCION " & _
                    " GROUP BY MI.CODPRODUCCION " & _
                    " UNION ALL " & _
                    " /*Haber*/ " & _
                    " SELECT 2 AS ORDEN, P.CUENTAMERCADERIA AS CUENTA, " & _
                    " ISNULL((SELECT SUM(MII.CANTIDAD * MII.COSTO * MM.COTIZACION1) " & _
                    " FROM PRODUCCIONMATADEROINGRESO MII " & _
                    " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                    " INNER JOIN PRODUCTOS PP ON MII.CODPRODUCTO = PP.CODPRODUCTO " & _
                    " WHERE MM.CODPRODUCCION = MI.CODPRODUCCION AND MII.CODCOMPRA IS NULL AND PP.CUENTAMERCADERIA = P.CUENTAMERCADERIA),0) " & _
                   " + " & _
                   " ISNULL((SELECT SUM(MII.PESO * MII.COSTO * MM.COTIZACION1) " & _
                   " FROM PRODUCCIONMATADEROINGRESO MII " & _
                   " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                   " INNER JOIN PRODUCTOS PP ON MII.CODPRODUCTO = PP.CODPRODUCTO " & _
                   " WHERE MM.CODPRODUCCION = MI.CODPRODUCCION AND MII.CODCOMPRA IS NOT NULL AND PP.CUENTAMERCADERIA = P.CUENTAMERCADERIA),0) " & _
                   "AS IMPORTE " & _
                   " FROM PRODUCCIONMATADEROINGRESO MI " & _
                   " INNER JOIN PRODUCCIONMATADERO M ON MI.CODPRODUCCION = M.CODPRODUCCION " & _
                   " INNER JOIN PRODUCTOS P ON MI.CODPRODUCTO = P.CODPRODUCTO " & _
                   " WHERE M.CODPRODUCCION = @CODPRODUCCION " & _
                   " GROUP BY MI.CODPRODUCCION, P.CUENTAMERCADERIA " & _
                   " ORDER BY ORDEN, CUENTA " & _
                    " OPEN CURSORDETALLE " & _
                    " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
                    " WHILE @@FETCH_STATUS = 0 " & _
                    " BEGIN " & _
                     " IF @ORDEN = 1 " & _
                     " BEGIN " & _
                      " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                      " /*MoviAsientoDet Debe */ " & _
                      " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                      " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOD, ROUND(@IMPORTE,0), 0) " & _
                      " SET @ULTIMALINEADEBE = @CODDETASIENTO " & _
                      " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " & _
                     " END " & _
                     " ELSE " & _
                     " BEGIN " & _
                      " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                      " /*MoviAsientoDet Haber */ " & _
                      " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                      " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOH,0, ROUND(@IMPORTE,0)) " & _
                      " SET @ULTIMALINEAHABER = @CODDETASIENTO " & _
                      " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " & _
                     " END " & _
                    " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
                    " END " & _
                    " CLOSE CURSORDETALLE " & _
                    " DEALLOCATE CURSORDETALLE " & _
                   " IF @SUMADEBE > @SUMAHABER " & _
                   " BEGIN " & _
                    " SET @DIFERENCIA = @SUMADEBE  - @SUMAHABER " & _
                    " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & _
                    " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEAHABER " & _
                   " END " & _
                   " IF @SUMADEBE < @SUMAHABER " & _
                   " BEGIN " & _
                    " SET @DIFERENCIA = @SUMAHABER  - @SUMADEBE " & _
                    " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & _
                    " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEADEBE " & _
                   " END " & _
                   " SET @SUMADEBE = 0 " & _
                   " SET @SUMAHABER = 0 " & _
                   " SET @DIFERENCIA = 0 " & _
                   " SET @CODASIENTO = @CODASIENTO + 1 " & _
                   " FETCH NEXT FROM CURSORPRODUCCION INTO @CODPRODUCCION,@NUMPRODUCCION,@CODMONEDA,@CODSUCURSAL, " & _
                   " @FECHAPRODUCCION, @COTIZACION1, @COTIZACION2 " & _
                   " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                  " END " & _
                  " CLOSE CURSORPRODUCCION " & _
                  " DEALLOCATE CURSORPRODUCCION " & _
                  " SELECT @CONTADOR AS CONTADOR "

            '-----------------------------------TIPO 2---MODO AGRUPADO POR DIA-----------------------------------
        ElseIf Tipo = 2 Then
            sql = " DECLARE @CODPRODUCCION NUMERIC(18),@NUMPRODUCCION VARCHAR(10),@CODMONEDA NUMERIC(18) " & _
                  " DECLARE @CODSUCURSAL NUMERIC(9), @CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & _
                  " DECLARE @FECHAPRODUCCION DATETIME, @NUMSUCURSAL VARCHAR(10) " & _
                  " DECLARE @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & _
                  " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " & _
                  " DECLARE @CENTROCOSTO NUMERIC(18) " & _
                  " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & _
                  " DECLARE @CODASIENTO NUMERIC(18) " & _
                  " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & _
                  " DECLARE @MONEDAPRINCIPAL NUMERIC(18) " & _
                  " DECLARE @NUMMOVIMIENTO NUMERIC(18) " & _
                  " DECLARE @CODSISTEMAS NUMERIC(18) " & _
                  " DECLARE @CODMODULO NUMERIC(18) " & _
                  " DECLARE @CODDETASIENTO NUMERIC(18) " & _
                  " DECLARE @CUENTA NUMERIC(18) " & _
                  " DECLARE @IMPORTE NUMERIC(18,5) " & _
                  " DECLARE @CONTADOR NUMERIC(18) " & _
                  " DECLARE @ORDEN INT " & _
                  " DECLARE @SUMADEBE AS NUMERIC(18,5), @SUMAHABER AS NUMERIC(18,5), @DIFERENCIA AS NUMERIC(18,5) " & _
                  " DECLARE @ULTIMALINEADEBE INT, @ULTIMALINEAHABER INT " & _
                  " DECLARE @CUENTAPOLLOFAENADO NUMERIC(25), @CUENTAVENTAPOLLOFAENADO NUMERIC(25) " & _
                  " SET @CONTADOR = 0 " & _
                  " SET @EMPRESA =   " & codEmpresa & "  " & _
                  " SET @USUARIO =   " & codUsuario & "  " & _
                  " SET @CENTROCOSTO =  " & CodCentroCosto & " " & _
                  " SET @MONEDAPRINCIPAL =  " & codMonedaPrincipal & "  " & _
                  " SET @COTIZACION1P =  " & cotizacion1 & "  " & _
                  " SET @COTIZACION2P =  " & cotizacion2 & " " & _
                 " /*PRODUCCION MATADERO*/ " & _
                 " DECLARE CURSORPRODUCCION CURSOR STATIC FOR " & _
                 " SELECT M.CODSUCURSAL AS CODSUCURSAL, " & _
                 " MAX(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
                 " CAST(M.FECHAPRODUCCION AS DATETIME) AS FECHAPRODUCCION " & _
                 " FROM PRODUCCIONMATADERO M " & _
                 " INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL " & _
                 " WHERE M.CODEMPRESA = @EMPRESA " & _
                 " " & condicionesProduccion & " " & _
                 " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) " & _
                 " FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = M.CODPRODUCCION) = 0 " & _
                 " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                 " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = M.CODPRODUCCION) = 0 " & _
                 " GROUP BY M.FECHAPRODUCCION, M.CODSUCURSAL " & _
                 " ORDER BY FECHAPRODUCCION, NUMSUCURSAL " & _
                 " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                 " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                 " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '2' AND CODEMPRESA = @EMPRESA) " & _
                 " SET @CUENTAPOLLOFAENADO = (SELECT MAX(CUENTAPOLLOFAENADO) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                 " SET @CUENTAVENTAPOLLOFAENADO = (SELECT MAX(CUENTAVENTAPOLLOFAENADO) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                 " SET @CODMODULO =  " & CodModulo & " " & _
                 " OPEN CURSORPRODUCCION " & _
                 " FETCH NEXT FROM CURSORPRODUCCION INTO @CODSUCURSAL, @NUMSUCURSAL, @FECHAPRODUCCION " & _
                 " WHILE @@FETCH_STATUS = 0 " & _
                 " BEGIN " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                  " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                  " VALUES(@CODASIENTO, @CODSUCURSAL, @CODSISTEMAS, @CODMODULO, @USUARIO, @EMPRESA, " & _
                  " @CENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @MONEDAPRINCIPAL, @FECHAPRODUCCION, @COTIZACION1P, @COTIZACION2P) " & _
                  " SET @CONTADOR = @CONTADOR + 1 " & _
                  " SET @SUMADEBE = 0 " & _
                  " SET @SUMAHABER = 0 " & _
                  " SET @DIFERENCIA = 0 " & _
                  " SET @CODDETASIENTO = 0 " & _
                  " SET @COMENTARIOD = 'Producción de Matadero del ' + CONVERT(VARCHAR(10),@FECHAPRODUCCION,103) " & _
                  " SET @COMENTARIOH = 'Producción de Matadero del ' + CONVERT(VARCHAR(10),@FECHAPRODUCCION,103) " & _
                  " DECLARE CURSORDETALLE CURSOR STATIC FOR " & _
                   " /*Debe*/ " & _
                   " SELECT 1 AS ORDEN, @CUENTAPOLLOFAENADO AS CUENTA, " & _
                   " ISNULL((SELECT SUM(MII.CANTIDAD * MII.COSTO * MM.COTIZACION1) " & _
                   " FROM PRODUCCIONMATADEROINGRESO MII " & _
                   " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                   " WHERE MM.FECHAPRODUCCION = M.FECHAPRODUCCION " & _
                   " AND MM.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                   " AND MM.CODSUCURSAL = M.CODSUCURSAL AND MII.CODCOMPRA IS NULL " & _
                   " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = MM.CODPRODUCCION) = 0 " & _
                   " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                   " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = MM.CODPRODUCCION) = 0 ),0) " & _
                   " + " & _
                   " ISNULL((SELECT SUM(MII.PESO * MII.COSTO * MM.COTIZACION1) " & _
                   " FROM PRODUCCIONMATADEROINGRESO MII " & _
                   " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                   " WHERE MM.FECHAPRODUCCION = M.FECHAPRODUCCION " & _
                   " AND MM.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                   " AND MM.CODSUCURSAL = M.CODSUCURSAL AND MII.CODCOMPRA IS NOT NULL " & _
                   " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = MM.CODPRODUCCION) = 0 " & _
                   " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                   " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = MM.CODPRODUCCION) = 0 ),0) " & _
                   "AS IMPORTE " & _
                    " FROM PRODUCCIONMATADEROINGRESO MI " & _
                    " INNER JOIN PRODUCCIONMATADERO M ON MI.CODPRODUCCION = M.CODPRODUCCION " & _
                    " WHERE M.FECHAPRODUCCION = CAST(@FECHAPRODUCCION AS DATETIME) " & _
                    " AND M.CODSUCURSAL = @CODSUCURSAL " & _
                    " GROUP BY M.FECHAPRODUCCION, M.CODSUCURSAL " & _
                    " UNION ALL " & _
                    " /*Haber*/ " & _
                    " SELECT 2 AS ORDEN, P.CUENTAMERCADERIA AS CUENTA, " & _
                    " ISNULL((SELECT SUM(MII.CANTIDAD * MII.COSTO * MM.COTIZACION1) " & _
                    " FROM PRODUCCIONMATADEROINGRESO MII " & _
                    " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                    " INNER JOIN PRODUCTOS PP ON MII.CODPRODUCTO = PP.CODPRODUCTO " & _
                    " WHERE MM.FECHAPRODUCCION = M.FECHAPRODUCCION " & _
                    " AND MM.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                    " AND MM.CODSUCURSAL = M.CODSUCURSAL AND MII.CODCOMPRA IS NULL " & _
                    " AND PP.CUENTAMERCADERIA = P.CUENTAMERCADERIA " & _
                    " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = MM.CODPRODUCCION) = 0 " & _
                    " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                    " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = MM.CODPRODUCCION) = 0 ),0) " & _
                   " + " & _
                   " ISNULL((SELECT SUM(MII.PESO * MII.COSTO * MM.COTIZACION1) " & _
                   " FROM PRODUCCIONMATADEROINGRESO MII " & _
                   " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                   " INNER JOIN PRODUCTOS PP ON MII.CODPRODUCTO = PP.CODPRODUCTO " & _
                   " WHERE MM.FECHAPRODUCCION = M.FECHAPRODUCCION " & _
                   " AND MM.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                   " AND MM.CODSUCURSAL = M.CODSUCURSAL " & _
                   " AND MII.CODCOMPRA IS NOT NULL " & _
                   " AND PP.CUENTAMERCADERIA = P.CUENTAMERCADERIA " & _
                   " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = MM.CODPRODUCCION) = 0 " & _
                   " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                   " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = MM.CODPRODUCCION) = 0 ),0) " & _
                   "AS IMPORTE " & _
                    " FROM PRODUCCIONMATADEROINGRESO MI " & _
                    " INNER JOIN PRODUCCIONMATADERO M ON MI.CODPRODUCCION = M.CODPRODUCCION " & _
                    " INNER JOIN PRODUCTOS P ON MI.CODPRODUCTO = P.CODPRODUCTO " & _
                    " WHERE M.FECHAPRODUCCION = CAST(@FECHAPRODUCCION AS DATETIME) " & _
                    " AND M.CODSUCURSAL = @CODSUCURSAL " & _
                    " AND M.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                    " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = M.CODPRODUCCION) = 0 " & _
                    " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                    " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = M.CODPRODUCCION) = 0 " & _
                    " GROUP BY M.FECHAPRODUCCION, M.CODSUCURSAL, P.CUENTAMERCADERIA " & _
                  " ORDER BY ORDEN, CUENTA " & _
                  " OPEN CURSORDETALLE " & _
                  " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                   " IF @ORDEN = 1 " & _
                   " BEGIN " & _
                    " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                    " /*MoviAsientoDet Debe */ " & _
                    " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                    " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOD, ROUND(@IMPORTE,0), 0) " & _
                    " SET @ULTIMALINEADEBE = @CODDETASIENTO " & _
                    " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " & _
                   " END " & _
                   " ELSE " & _
                   " BEGIN " & _
                    " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                    " /*MoviAsientoDet Haber */ " & _
                    " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                    " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOH,0, ROUND(@IMPORTE,0)) " & _
                    " SET @ULTIMALINEAHABER = @CODDETASIENTO " & _
                    " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " & _
                   " END " & _
                  " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
                  " END " & _
                  " CLOSE CURSORDETALLE " & _
                  " DEALLOCATE CURSORDETALLE " & _
                 " IF @SUMADEBE > @SUMAHABER " & _
                 " BEGIN " & _
                  " SET @DIFERENCIA = @SUMADEBE  - @SUMAHABER " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEAHABER " & _
                 " END " & _
                 " IF @SUMADEBE < @SUMAHABER " & _
                 " BEGIN " & _
                  " SET @DIFERENCIA = @SUMAHABER  - @SUMADEBE " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEADEBE " & _
                 " END " & _
                 " SET @SUMADEBE = 0 " & _
                 " SET @SUMAHABER = 0 " & _
                 " SET @DIFERENCIA = 0 " & _
                 " /*MOVIASIENTOMOVI*/ " & _
                 " DECLARE CURSORMOVIASIENTOMOVI CURSOR " & _
                 " FOR " & _
                 " SELECT M.CODPRODUCCION AS CODPRODUCCION " & _
                 " FROM PRODUCCIONMATADERO M " & _
                 " INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL " & _
                 " WHERE M.CODEMPRESA = @EMPRESA " & _
                 " AND M.FECHAPRODUCCION = CAST(@FECHAPRODUCCION AS DATETIME) " & _
                 " AND M.CODSUCURSAL = @CODSUCURSAL " & _
                 " " & condicionesProduccion & " " & _
                 " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) " & _
                 " FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = M.CODPRODUCCION) = 0 " & _
                 " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                 " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = M.CODPRODUCCION) = 0 " & _
                 " ORDER BY FECHAPRODUCCION, NUMSUCURSAL " & _
                 " OPEN CURSORMOVIASIENTOMOVI " & _
                 " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODPRODUCCION " & _
                 " WHILE @@FETCH_STATUS = 0 " & _
                 " BEGIN " & _
                  " INSERT INTO MOVIASIENTOMOVI(CODPRODUCCIONMATADERO, CODASIENTO) " & _
                  " VALUES(@CODPRODUCCION, @CODASIENTO) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODPRODUCCION " & _
                 " END " & _
                 " CLOSE CURSORMOVIASIENTOMOVI " & _
                 " DEALLOCATE CURSORMOVIASIENTOMOVI " & _
                 " SET @CODASIENTO = @CODASIENTO + 1 " & _
                 " FETCH NEXT FROM CURSORPRODUCCION INTO @CODSUCURSAL, @NUMSUCURSAL, @FECHAPRODUCCION " & _
                 " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                " END " & _
                " CLOSE CURSORPRODUCCION " & _
                " DEALLOCATE CURSORPRODUCCION " & _
                " SELECT @CONTADOR AS CONTADOR "
            '-----------------------------------TIPO 3---MODO AGRUPADO POR MES-----------------------------------
        ElseIf Tipo = 3 Then
            sql = " DECLARE @CODPRODUCCION NUMERIC(18),@NUMPRODUCCION VARCHAR(10),@CODMONEDA NUMERIC(18) " & _
                  " DECLARE @CODSUCURSAL NUMERIC(9), @CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & _
                  " DECLARE @FECHAPRODUCCION DATETIME, @NUMSUCURSAL VARCHAR(10) " & _
                  " DECLARE @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & _
                  " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " & _
                  " DECLARE @CENTROCOSTO NUMERIC(18) " & _
                  " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & _
                  " DECLARE @CODASIENTO NUMERIC(18) " & _
                  " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & _
                  " DECLARE @MONEDAPRINCIPAL NUMERIC(18) " & _
                  " DECLARE @NUMMOVIMIENTO NUMERIC(18) " & _
                  " DECLARE @CODSISTEMAS NUMERIC(18) " & _
                  " DECLARE @CODMODULO NUMERIC(18) " & _
                  " DECLARE @CODDETASIENTO NUMERIC(18) " & _
                  " DECLARE @CUENTA NUMERIC(18) " & _
                  " DECLARE @IMPORTE NUMERIC(18,5) " & _
                  " DECLARE @CONTADOR NUMERIC(18) " & _
                  " DECLARE @ORDEN INT, @MES INT " & _
                  " DECLARE @SUMADEBE AS NUMERIC(18,5), @SUMAHABER AS NUMERIC(18,5), @DIFERENCIA AS NUMERIC(18,5) " & _
                  " DECLARE @ULTIMALINEADEBE INT, @ULTIMALINEAHABER INT " & _
                  " DECLARE @CUENTAPOLLOFAENADO NUMERIC(25), @CUENTAVENTAPOLLOFAENADO NUMERIC(25) " & _
                  " SET @CONTADOR = 0 " & _
                  " SET @EMPRESA =   " & codEmpresa & "  " & _
                  " SET @USUARIO =   " & codUsuario & "  " & _
                  " SET @CENTROCOSTO =  " & CodCentroCosto & " " & _
                  " SET @MONEDAPRINCIPAL =  " & codMonedaPrincipal & "  " & _
                  " SET @COTIZACION1P =  " & cotizacion1 & "  " & _
                  " SET @COTIZACION2P =  " & cotizacion2 & " " & _
                 " /*PRODUCCION MATADERO*/ " & _
                 " DECLARE CURSORPRODUCCION CURSOR STATIC FOR " & _
                 " SELECT M.CODSUCURSAL AS CODSUCURSAL, " & _
                 " MAX(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
                 " CAST(MAX(M.FECHAPRODUCCION) AS DATETIME) AS FECHAPRODUCCION, " & _
                 " MONTH(M.FECHAPRODUCCION) AS MES " & _
                 " FROM PRODUCCIONMATADERO M " & _
                 " INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL " & _
                 " WHERE M.CODEMPRESA = @EMPRESA " & _
                 " " & condicionesProduccion & " " & _
                 " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) " & _
                 " FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = M.CODPRODUCCION) = 0 " & _
                 " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                 " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = M.CODPRODUCCION) = 0 " & _
                 " GROUP BY YEAR(M.FECHAPRODUCCION), MONTH(M.FECHAPRODUCCION), M.CODSUCURSAL " & _
                 " ORDER BY FECHAPRODUCCION, NUMSUCURSAL " & _
                 " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                 " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                 " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '2' AND CODEMPRESA = @EMPRESA) " & _
                 " SET @CUENTAPOLLOFAENADO = (SELECT MAX(CUENTAPOLLOFAENADO) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                 " SET @CUENTAVENTAPOLLOFAENADO = (SELECT MAX(CUENTAVENTAPOLLOFAENADO) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                 " SET @CODMODULO =  " & CodModulo & " " & _
                 " OPEN CURSORPRODUCCION " & _
                 " FETCH NEXT FROM CURSORPRODUCCION INTO @CODSUCURSAL, @NUMSUCURSAL, @FECHAPRODUCCION, @MES " & _
                 " WHILE @@FETCH_STATUS = 0 " & _
                 " BEGIN " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                  " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                  " VALUES(@CODASIENTO, @CODSUCURSAL, @CODSISTEMAS, @CODMODULO, @USUARIO, @EMPRESA, " & _
                  " @CENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @MONEDAPRINCIPAL, @FECHAPRODUCCION, @COTIZACION1P, @COTIZACION2P) " & _
                  " SET @CONTADOR = @CONTADOR + 1 " & _
                  " SET @SUMADEBE = 0 " & _
                  " SET @SUMAHABER = 0 " & _
                  " SET @DIFERENCIA = 0 " & _
                  " SET @CODDETASIENTO = 0 " & _
                  " SET @COMENTARIOD = 'Producción de Matadero de ' + DATENAME(MONTH, @FECHAPRODUCCION) " & _
                  " SET @COMENTARIOH = 'Producción de Matadero de ' + DATENAME(MONTH, @FECHAPRODUCCION) " & _
                  " /*Debe*/ " & _
                  " DECLARE CURSORDETALLE CURSOR STATIC FOR " & _
                   " SELECT 1 AS ORDEN, @CUENTAPOLLOFAENADO AS CUENTA, " & _
                   " ISNULL((SELECT SUM(MII.CANTIDAD * MII.COSTO * MM.COTIZACION1) " & _
                   " FROM PRODUCCIONMATADEROINGRESO MII " & _
                   " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                   " WHERE MONTH(MM.FECHAPRODUCCION) = @MES AND YEAR(MM.FECHAPRODUCCION) = YEAR(@FECHAPRODUCCION) " & _
                   " AND MM.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                   " AND MM.CODSUCURSAL = M.CODSUCURSAL AND MII.CODCOMPRA IS NULL " & _
                   " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = MM.CODPRODUCCION) = 0 " & _
                   " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                   " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = MM.CODPRODUCCION) = 0 ),0) " & _
                   " + " & _
                   " ISNULL((SELECT SUM(MII.PESO * MII.COSTO * MM.COTIZACION1) " & _
                   " FROM PRODUCCIONMATADEROINGRESO MII " & _
                   " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                   " WHERE MONTH(MM.FECHAPRODUCCION) = @MES AND YEAR(MM.FECHAPRODUCCION) = YEAR(@FECHAPRODUCCION) " & _
                   " AND MM.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                   " AND MM.CODSUCURSAL = M.CODSUCURSAL AND MII.CODCOMPRA IS NOT NULL " & _
                   " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = MM.CODPRODUCCION) = 0 " & _
                   " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                   " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = MM.CODPRODUCCION) = 0 ),0) " & _
                   "AS IMPORTE " & _
                    " FROM PRODUCCIONMATADEROINGRESO MI " & _
                    " INNER JOIN PRODUCCIONMATADERO M ON MI.CODPRODUCCION = M.CODPRODUCCION " & _
                    " WHERE MONTH(M.FECHAPRODUCCION) = @MES " & _
                    " AND M.CODSUCURSAL = @CODSUCURSAL " & _
                    " GROUP BY MONTH(M.FECHAPRODUCCION), M.CODSUCURSAL " & _
                    " UNION ALL " & _
                    " /*Haber*/ " & _
                    " SELECT 2 AS ORDEN, P.CUENTAMERCADERIA AS CUENTA, " & _
                    " ISNULL((SELECT SUM(MII.CANTIDAD * MII.COSTO * MM.COTIZACION1) " & _
                    " FROM PRODUCCIONMATADEROINGRESO MII " & _
                    " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                    " INNER JOIN PRODUCTOS PP ON MII.CODPRODUCTO = PP.CODPRODUCTO " & _
                    " WHERE MONTH(MM.FECHAPRODUCCION) = @MES AND YEAR(MM.FECHAPRODUCCION) = YEAR(@FECHAPRODUCCION) " & _
                    " AND MM.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                    " AND MM.CODSUCURSAL = M.CODSUCURSAL AND MII.CODCOMPRA IS NULL " & _
                    " AND PP.CUENTAMERCADERIA = P.CUENTAMERCADERIA " & _
                    " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = MM.CODPRODUCCION) = 0 " & _
                    " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                    " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = MM.CODPRODUCCION) = 0 ),0) " & _
                   " + " & _
                   " ISNULL((SELECT SUM(MII.PESO * MII.COSTO * MM.COTIZACION1) " & _
                   " FROM PRODUCCIONMATADEROINGRESO MII " & _
                   " INNER JOIN PRODUCCIONMATADERO MM ON MII.CODPRODUCCION = MM.CODPRODUCCION " & _
                   " INNER JOIN PRODUCTOS PP ON MII.CODPRODUCTO = PP.CODPRODUCTO " & _
                   " WHERE MONTH(MM.FECHAPRODUCCION) = @MES AND YEAR(MM.FECHAPRODUCCION) = YEAR(@FECHAPRODUCCION) " & _
                   " AND MM.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                   " AND MM.CODSUCURSAL = M.CODSUCURSAL " & _
                   " AND MII.CODCOMPRA IS NOT NULL " & _
                   " AND PP.CUENTAMERCADERIA = P.CUENTAMERCADERIA " & _
                   " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = MM.CODPRODUCCION) = 0 " & _
                   " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                   " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = MM.CODPRODUCCION) = 0 ),0) " & _
                   "AS IMPORTE " & _
                    " FROM PRODUCCIONMATADEROINGRESO MI " & _
                    " INNER JOIN PRODUCCIONMATADERO M ON MI.CODPRODUCCION = M.CODPRODUCCION " & _
                    " INNER JOIN PRODUCTOS P ON MI.CODPRODUCTO = P.CODPRODUCTO " & _
                    " WHERE MONTH(M.FECHAPRODUCCION) = @MES AND YEAR(M.FECHAPRODUCCION) = YEAR(@FECHAPRODUCCION) " & _
                    " AND M.CODSUCURSAL = @CODSUCURSAL " & _
                    " AND M.CODPRODUCCION IN (SELECT M.CODPRODUCCION FROM PRODUCCIONMATADERO M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL WHERE M.CODEMPRESA = @EMPRESA " & condicionesProduccion & ") " & _
                    " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = M.CODPRODUCCION) = 0 " & _
                    " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                    " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = M.CODPRODUCCION) = 0 " & _
                    " GROUP BY MONTH(M.FECHAPRODUCCION), M.CODSUCURSAL, P.CUENTAMERCADERIA " & _
                  " ORDER BY ORDEN, CUENTA " & _
                  " OPEN CURSORDETALLE " & _
                  " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                   " IF @ORDEN = 1 " & _
                   " BEGIN " & _
                    " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                    " /*MoviAsientoDet Debe */ " & _
                    " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                    " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOD, ROUND(@IMPORTE,0), 0) " & _
                    " SET @ULTIMALINEADEBE = @CODDETASIENTO " & _
                    " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " & _
                   " END " & _
                   " ELSE " & _
                   " BEGIN " & _
                    " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                    " /*MoviAsientoDet Haber */ " & _
                    " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                    " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOH,0, ROUND(@IMPORTE,0)) " & _
                    " SET @ULTIMALINEAHABER = @CODDETASIENTO " & _
                    " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " & _
                   " END " & _
                  " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
                  " END " & _
                  " CLOSE CURSORDETALLE " & _
                  " DEALLOCATE CURSORDETALLE " & _
                 " IF @SUMADEBE > @SUMAHABER " & _
                 " BEGIN " & _
                  " SET @DIFERENCIA = @SUMADEBE  - @SUMAHABER " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEAHABER " & _
                 " END " & _
                 " IF @SUMADEBE < @SUMAHABER " & _
                 " BEGIN " & _
                  " SET @DIFERENCIA = @SUMAHABER  - @SUMADEBE " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEADEBE " & _
                 " END " & _
                 " SET @SUMADEBE = 0 " & _
                 " SET @SUMAHABER = 0 " & _
                 " SET @DIFERENCIA = 0 " & _
                 " /*MOVIASIENTOMOVI*/ " & _
                 " DECLARE CURSORMOVIASIENTOMOVI CURSOR " & _
                 " FOR " & _
                 " SELECT M.CODPRODUCCION AS CODPRODUCCION " & _
                 " FROM PRODUCCIONMATADERO M " & _
                 " INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL " & _
                 " WHERE M.CODEMPRESA = @EMPRESA " & _
                 " AND MONTH(M.FECHAPRODUCCION) = @MES AND YEAR(M.FECHAPRODUCCION) = YEAR(@FECHAPRODUCCION) " & _
                 " AND M.CODSUCURSAL = @CODSUCURSAL " & _
                 " " & condicionesProduccion & " " & _
                 " AND (SELECT COUNT(MO.CODPRODUCCIONMATADERO) " & _
                 " FROM MOVIASIENTOMOVI MO WHERE MO.CODPRODUCCIONMATADERO = M.CODPRODUCCION) = 0 " & _
                 " AND (SELECT COUNT(MI.CODPRODUCTO) FROM PRODUCCIONMATADEROINGRESO MI INNER JOIN PRODUCTOS P " & _
                 " ON MI.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND MI.CODPRODUCCION = M.CODPRODUCCION) = 0 " & _
                 " ORDER BY FECHAPRODUCCION, NUMSUCURSAL " & _
                 " OPEN CURSORMOVIASIENTOMOVI " & _
                 " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODPRODUCCION " & _
                 " WHILE @@FETCH_STATUS = 0 " & _
                 " BEGIN " & _
                  " INSERT INTO MOVIASIENTOMOVI(CODPRODUCCIONMATADERO, CODASIENTO) " & _
                  " VALUES(@CODPRODUCCION, @CODASIENTO) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODPRODUCCION " & _
                 " END " & _
                 " CLOSE CURSORMOVIASIENTOMOVI " & _
                 " DEALLOCATE CURSORMOVIASIENTOMOVI " & _
                 " SET @CODASIENTO = @CODASIENTO + 1 " & _
                 " FETCH NEXT FROM CURSORPRODUCCION INTO @CODSUCURSAL, @NUMSUCURSAL, @FECHAPRODUCCION, @MES " & _
                 " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                " END " & _
                 " CLOSE CURSORPRODUCCION " & _
                 " DEALLOCATE CURSORPRODUCCION " & _
                 " SELECT @CONTADOR AS CONTADOR "
        End If

        Try
            'CONEXIÓN CON LA BASE
            ser = New BD.ABD
            cnn = New SqlConnection  'conexion con la base
            'apertura de la conexion de la base
            cnn = ser.Abrir
            'comienzo  de transaccion
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionProduccionMatadero")
            'asignamos la conexion abierta a command
            cmd.Connection = cnn
            'asignamos a commands la transacción
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader
            Dim mensaje As String = ""

            Try
                'leer el resultado de la consulta
                dr.Read()
                contador = dr.Item("CONTADOR")
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try

            If contador = 0 Then
                mensaje = "No existen comprobantes para la integración!"
            Else
                mensaje = "Registros Generados..."
            End If

            myTrans.Commit()
            Return mensaje

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionProduccionMatadero")
            Catch exRoll As Exception
                If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                End If
            Finally
            End Try
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"

        Finally
            'cerramos conexion
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region


End Class
