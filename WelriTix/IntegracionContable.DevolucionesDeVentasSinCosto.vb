Imports BD
Imports System.Data.SqlClient
Imports System.Data
Imports Funcion
Imports SentParametros

Partial Public Class IntegracionContable

#Region "Integracion"

    Function DevolucionesDeVentasSinCosto(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesDevolucion As String, ByVal condicionesSuc As String, ByVal condicionesSucursal As String, ByVal Tipo As Byte) As String

        dt = New DataTable

        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = dt.Rows(0)("Cotizacion1venta")
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")

        cotizacion2 = dt.Rows(0)("Cotizacion2venta")
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")

        sql = ""
        If Tipo = 1 Then
            sql = " DECLARE @CODDEVOLUCION NUMERIC(18),@NUMDEVOLUCION VARCHAR(25),@CODMONEDA NUMERIC(18) " & _
                  " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5), @CODCLIENTE NUMERIC(18) " & _
                  " DECLARE @CODCOMPROBANTE NUMERIC(18), @FECHADEVOLUCION DATETIME " & _
                  " DECLARE @CUENTADEBEVENTA NUMERIC(18), @CUENTAHABERVENTA NUMERIC(18) " & _
                  " DECLARE @CUENTAVENTA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) " & _
                  " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " & _
                  " DECLARE @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & _
                  " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " & _
                  " DECLARE @PORCENTAJEIVA NUMERIC(18,5), @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " & _
                  " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & _
                  " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & _
                  " DECLARE @TOTALDEVOLUCION NUMERIC(18,5), @CODASIENTO NUMERIC(18) " & _
                  " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100),@COMENTARIOD2 VARCHAR(100),@COMENTARIOH2 VARCHAR(100) " & _
                  " DECLARE @IMPORTESIVA NUMERIC(18,5), @IMPUESTO NUMERIC(18,5), @CODIVA NUMERIC(18) " & _
                  " DECLARE @CUENTADEVOLUCIONDETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18), @IMPORTEGRAVADADETALLE NUMERIC(18) " & _
                  " DECLARE @CUENTAHABER  NUMERIC(18), @CUENTADEBE NUMERIC(18),  @CUENTADEBEIVA NUMERIC(18) " & _
                  " DECLARE @MONEDAPRINCIPAL NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18) " & _
                  " DECLARE @CODSISTEMAS NUMERIC(18), @CODMODULO NUMERIC(18), @CODDETASIENTO NUMERIC(18) " & _
                  " DECLARE @IMPORTEDEBE NUMERIC(18,5), @IMPORTEHABER NUMERIC(18,5), @IMPORTEDESCUENTO NUMERIC(18,5) " & _
                  " DECLARE @CONTADOR NUMERIC(18), @CLIENTE VARCHAR(80), @SUMADEBE NUMERIC(18,5), @SUMAHABER NUMERIC(18,5) " & _
                  " SET @CONTADOR = 0 " & _
                  " SET @EMPRESA = " & codEmpresa & " " & _
                  " SET @USUARIO =  " & codUsuario & " " & _
                  " SET @CENTROCOSTO = " & CodCentroCosto & " " & _
                  " SET @CANDECIMALESIMPORTE = " & candecimalesimporte & " " & _
                  " SET @MONEDAPRINCIPAL = " & codMonedaPrincipal & " " & _
                  " SET @COTIZACION1P =  " & cotizacion1 & " " & _
                  " SET @COTIZACION2P =  " & cotizacion2 & " " & _
                  " /*DEVOLUCIONES*/ " & _
                  " DECLARE CURSORDEVOLUCION CURSOR STATIC FOR " & _
                  " SELECT D.CODDEVOLUCION AS CODDEVOLUCION, " & _
                  " RTRIM(D.NUMDEVOLUCION) AS NUMDEVOLUCION, " & _
                  " D.CODMONEDA AS CODMONEDA, " & _
                  " D.CODSUCURSAL AS CODSUCURSAL, " & _
                  " D.CODUSUARIO AS CODUSUARIO, " & _
                  " D.CODEMPRESA AS CODEMPRESA ," & _
                  " D.CODCLIENTE AS CODCLIENTE, " & _
                  " D.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
                  " D.FECHADEVOLUCION AS FECHADEVOLUCION, " & _
                  " CL.CODPLANCUENTA AS CUENTAHABEREVENTA, " & _
                  " (SELECT MAX(CUEDIFCAMCOBRO) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) AS CUENTADEBEVENTA, " & _
                  " D.TOTALEXENTA AS IMPORTEEXENTA, " & _
                  " D.TOTALGRAVADA AS IMPORTEGRAVADA, " & _
                  " D.TOTALIVA AS IMPORTEIVA, " & _
                  " D.TOTALDESCUENTO AS IMPORTEDESCUENTO, " & _
                  " D.COTIZACION1 AS COTIZACION1, " & _
                  " D.COTIZACION2 AS COTIZACION2, " & _
                  " RTRIM(CL.APELLIDO)+ ' ' + RTRIM(CL.NOMBRE) AS CLIENTE " & _
                  " FROM DEVOLUCION D, SUCURSAL S, CLIENTES CL " & _
                  " WHERE D.CODCLIENTE = CL.CODCLIENTE " & _
                  " AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " AND D.CODEMPRESA = @EMPRESA " & _
                  " AND CL.CODPLANCUENTA IS NOT NULL " & _
                  " AND (SELECT COUNT(CODPRODUCTO) FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = D.CODDEVOLUCION " & _
                  " AND CODPRODUCTO NOT IN(SELECT CODPRODUCTO FROM CUENTASUCURSAL CS WHERE CS.CUENTACOSTO IS NOT NULL " & _
                  " AND CS.CUENTAMERCADERIA IS NOT NULL AND CS.CUENTAVENTAPRIVADO IS NOT NULL " & _
                  " AND CS.CODSUCURSAL = D.CODSUCURSAL)) = 0 " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) " & _
                  " FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = D.CODDEVOLUCION) = 0 " & _
                  " AND (SELECT COUNT(CODCONFIGURACION) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA AND CUEDIFCAMCOBRO IS NULL) = 0 " & _
                  " " & condicionesDevolucion & " " & _
                  " ORDER BY FECHADEVOLUCION, CODCOMPROBANTE " & _
                  " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                  " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                  " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '3' AND CODEMPRESA = @EMPRESA) " & _
                  " SET @CODMODULO =  " & CodModulo & " " & _
                  " OPEN CURSORDEVOLUCION " & _
                  " FETCH NEXT FROM CURSORDEVOLUCION INTO @CODDEVOLUCION,@NUMDEVOLUCION,@CODMONEDA,@CODSUCURSAL, " & _
                  " @CODUSUARIO,@CODEMPRESA,@CODCLIENTE,@CODCOMPROBANTE, @FECHADEVOLUCION,@CUENTAHABERVENTA, " & _
                  " @CUENTADEBEVENTA,@IMPORTEEXENTA,@IMPORTEGRAVADA,@IMPORTEIVA, @IMPORTEDESCUENTO, @COTIZACION1, @COTIZACION2, @CLIENTE " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @CONTADOR = @CONTADOR + 1 " & _
                  " SET @CANDECIMALES = 0 " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                  " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                  " VALUES(@CODASIENTO,@CODSUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " & _
                  " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@MONEDAPRINCIPAL,@FECHADEVOLUCION,@COTIZACION1P,@COTIZACION2P) " & _
                  " SET @CODDETASIENTO = 0 " & _
                  " SET @CUENTAHABERVENTA = (SELECT CUEDIFCAMCOBRO FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                  " SET @SUMADEBE = 0 " & _
                  " SET @SUMAHABER = 0 " & _
                  " SET @COMENTARIOD = SUBSTRING('Devolución Nº: '+ @NUMDEVOLUCION  + ' - ' + @CLIENTE,1,80) " & _
                  " SET @COMENTARIOH = SUBSTRING('Devolución Nº: '+ @NUMDEVOLUCION  + ' - ' + @CLIENTE,1,80) " & _
                  " DECLARE CURSORMOVIASIENTODETDEBE CURSOR " & _
                  " FOR " & _
                  " /* Si la venta es de Sector Privado*/ " & _
                  " SELECT MAX(CS.CUENTAVENTAPRIVADO) AS CUENTAVENTA, " & _
                  " ISNULL((SELECT SUM(((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DD.COTIZACION1)-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DDE.[DESC] * DD.COTIZACION1 / 100))) " & _
                  " FROM DEVOLUCIONDETALLE DDE " & _
                  " INNER JOIN DEVOLUCION DD ON DDE.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " INNER JOIN CUENTASUCURSAL CSP ON DDE.CODPRODUCTO = CSP.CODPRODUCTO " & _
                  " AND CSP.CODSUCURSAL = @CODSUCURSAL " & _
                  " WHERE CSP.CUENTAVENTAPRIVADO = MAX(CS.CUENTAVENTAPRIVADO) AND DDE.CODDEVOLUCION =  @CODDEVOLUCION " & _
                  " AND DDE.IVA = 0 ), 0) " & _
                  " AS IMPORTEEXENTA, " & _
                  " ISNULL((SELECT SUM((((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DD.COTIZACION1)-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DDE.[DESC] * DD.COTIZACION1 / 100)) " & _
                  " / I.COHEFICIENTE)) " & _
                  " FROM DEVOLUCIONDETALLE DDE " & _
                  " INNER JOIN DEVOLUCION DD ON DDE.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " INNER JOIN CUENTASUCURSAL CSP ON DDE.CODPRODUCTO = CSP.CODPRODUCTO " & _
                  " AND CSP.CODSUCURSAL = @CODSUCURSAL " & _
                  " INNER JOIN IVA I ON DDE.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " & _
                  " WHERE CSP.CUENTAVENTAPRIVADO = MAX(CS.CUENTAVENTAPRIVADO) " & _
                  " AND DDE.CODDEVOLUCION = @CODDEVOLUCION " & _
                  " AND DDE.IVA <> 0 ), 0) " & _
                  " AS IMPORTEGRAVADA " & _
                  " FROM DEVOLUCIONDETALLE DE " & _
                  " INNER JOIN DEVOLUCION D ON DE.CODDEVOLUCION = D.CODDEVOLUCION " & _
                  " INNER JOIN CLIENTES CL ON D.CODCLIENTE = CL.CODCLIENTE " & _
                  " INNER JOIN CUENTASUCURSAL CS ON DE.CODPRODUCTO = CS.CODPRODUCTO " & _
                  " AND CS.CODSUCURSAL = @CODSUCURSAL " & _
                  " WHERE DE.CODDEVOLUCION =  @CODDEVOLUCION " & _
                  " AND CL.TIPOCLIENTE = 0 AND ISNULL(CL.CLIENTEEXENTO,0) = 0 " & _
                  " GROUP BY DE.CODDEVOLUCION, CS.CUENTAVENTAPRIVADO " & _
                  " UNION ALL " & _
                  " /*Si la Venta es de Sector Público*/ " & _
                  " SELECT MAX(CS.CUENTAVENTAPRIVADO) AS CUENTAVENTA, " & _
                  " ISNULL((SELECT SUM(((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DD.COTIZACION1 )-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DDE.[DESC] * DD.COTIZACION1 / 100))) " & _
                  " FROM DEVOLUCIONDETALLE DDE " & _
                  " INNER JOIN DEVOLUCION DD ON DDE.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " INNER JOIN PRODUCTOS PR ON DDE.CODPRODUCTO = PR.CODPRODUCTO " & _
                  " WHERE PR.CUENTAVENTA = MAX(CS.CUENTAVENTAPRIVADO ) AND DDE.CODDEVOLUCION =  @CODDEVOLUCION " & _
                  " AND DDE.IVA = 0 ), 0) " & _
                  " AS IMPORTEEXENTA, " & _
                  " ISNULL((SELECT SUM((((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DD.COTIZACION1)-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DDE.[DESC] * DD.COTIZACION1 / 100)) " & _
                  " / I.COHEFICIENTE)) " & _
                  " FROM DEVOLUCIONDETALLE DDE " & _
                  " INNER JOIN DEVOLUCION DD ON DDE.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " INNER JOIN PRODUCTOS PR ON DDE.CODPRODUCTO = PR.CODPRODUCTO " & _
                  " INNER JOIN IVA I ON DDE.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " & _
                  " WHERE PR.CUENTAVENTA = MAX(CS.CUENTAVENTAPRIVADO ) " & _
                  " AND DDE.CODDEVOLUCION =  @CODDEVOLUCION " & _
                  " AND DDE.IVA <> 0 ), 0) " & _
                  " AS IMPORTEGRAVADA " & _
                  " FROM DEVOLUCIONDETALLE DE " & _
                  " INNER JOIN DEVOLUCION D ON DE.CODDEVOLUCION = D.CODDEVOLUCION " & _
                  " INNER JOIN CLIENTES CL ON D.CODCLIENTE = CL.CODCLIENTE " & _
                  " INNER JOIN CUENTASUCURSAL CS ON DE.CODPRODUCTO = CS.CODPRODUCTO " & _
                  " AND CS.CODSUCURSAL = @CODSUCURSAL " & _
                  " WHERE DE.CODDEVOLUCION =  @CODDEVOLUCION " & _
                  " AND CL.TIPOCLIENTE = 1 AND ISNULL(CL.CLIENTEEXENTO,0) = 0 " & _
                  " GROUP BY DE.CODDEVOLUCION, CS.CUENTAVENTAPRIVADO " & _
                  " UNION ALL " & _
                  " /*Si la Venta es de Cliente Exento*/ " & _
                  " SELECT MAX(CS.CUENTAVENTAPRIVADO) AS CUENTAVENTA, " & _
                  " ISNULL((SELECT SUM(((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DD.COTIZACION1)-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DDE.[DESC] * DD.COTIZACION1 / 100))) " & _
                  " FROM DEVOLUCIONDETALLE DDE " & _
                  " INNER JOIN DEVOLUCION DD ON DDE.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " INNER JOIN PRODUCTOS PR ON DDE.CODPRODUCTO = PR.CODPRODUCTO " & _
                  " WHERE PR.CUENTAVENTA = MAX(CS.CUENTAVENTAPRIVADO ) AND DDE.CODDEVOLUCION =  @CODDEVOLUCION " & _
                  " AND DDE.IVA = 0 ), 0) " & _
                  " AS IMPORTEEXENTA, " & _
                  " ISNULL((SELECT SUM((((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DD.COTIZACION1)-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DDE.[DESC] * DD.COTIZACION1 / 100)) " & _
                  " / I.COHEFICIENTE)) " & _
                  " FROM DEVOLUCIONDETALLE DDE " & _
                  " INNER JOIN DEVOLUCION DD ON DDE.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " INNER JOIN PRODUCTOS PR ON DDE.CODPRODUCTO = PR.CODPRODUCTO " & _
                  " INNER JOIN IVA I ON DDE.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " & _
                  " WHERE PR.CUENTAVENTA = MAX(CS.CUENTAVENTAPRIVADO ) " & _
                  " AND DDE.CODDEVOLUCION =  @CODDEVOLUCION " & _
                  " AND DDE.IVA <> 0 ), 0) " & _
                  " AS IMPORTEGRAVADA " & _
                  " FROM DEVOLUCIONDETALLE DE " & _
                  " INNER JOIN DEVOLUCION D ON DE.CODDEVOLUCION = D.CODDEVOLUCION " & _
                  " INNER JOIN CLIENTES CL ON D.CODCLIENTE = CL.CODCLIENTE " & _
                  " INNER JOIN CUENTASUCURSAL CS ON DE.CODPRODUCTO = CS.CODPRODUCTO " & _
                  " AND CS.CODSUCURSAL = @CODSUCURSAL " & _
                  " WHERE DE.CODDEVOLUCION =  @CODDEVOLUCION " & _
                  " AND ISNULL(CL.CLIENTEEXENTO,0) = 1 " & _
                  " GROUP BY DE.CODDEVOLUCION, CS.CUENTAVENTAPRIVADO " & _
                  " OPEN CURSORMOVIASIENTODETDEBE " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETDEBE INTO @CUENTADEBEVENTA, @IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @IMPORTEDEBE = @IMPORTEEXENTA + @IMPORTEGRAVADA " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTEDEBE,0) " & _
                  " /*MOVIASIENTODET*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES ( @CODDETASIENTO, @CODASIENTO, @CUENTADEBEVENTA, @COMENTARIOD, ROUND(@IMPORTEDEBE,0), 0) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETDEBE INTO @CUENTADEBEVENTA, @IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTODETDEBE " & _
                  " DEALLOCATE CURSORMOVIASIENTODETDEBE " & _
                  " /*DEBE IVA*/ " & _
                  " DECLARE CURSORMOVIASIENTODETPORIVA CURSOR FOR " & _
                  " SELECT MAX(I.CUENTADEBE) AS CUENTADEBE, " & _
                  " SUM(ROUND(((((DDI.PRECIOBRUTO * DDI.CANTIDADDEVUELTA * DI.COTIZACION1)-(DDI.PRECIOBRUTO * DDI.CANTIDADDEVUELTA * DI.COTIZACION1 * DDI.[DESC] / 100)) / I.COHEFICIENTE) * DDI.IVA / 100),0)) AS IMPUESTO " & _
                  " FROM DEVOLUCION DI, DEVOLUCIONDETALLE DDI, PRODUCTOS P, IVA I " & _
                  " WHERE DI.CODDEVOLUCION = DDI.CODDEVOLUCION " & _
                  " AND DDI.CODPRODUCTO = P.CODPRODUCTO " & _
                  " AND DDI.IVA <> 0 AND DDI.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " & _
                  " AND DI.CODDEVOLUCION = @CODDEVOLUCION " & _
                  " GROUP BY DI.CODDEVOLUCION, I.CUENTADEBE " & _
                  " OPEN CURSORMOVIASIENTODETPORIVA " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETPORIVA INTO @CUENTADEBEIVA, @IMPORTEDEBE " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " SET @SUMADEBE = @SUMADEBE + @IMPORTEDEBE " & _
                  " /*MOVIASIENTODET*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, " & _
                  " COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES ( @CODDETASIENTO, @CODASIENTO, @CUENTADEBEIVA, @COMENTARIOD, " & _
                  " @IMPORTEDEBE, 0) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETPORIVA INTO @CUENTADEBEIVA, @IMPORTEDEBE " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTODETPORIVA " & _
                  " DEALLOCATE CURSORMOVIASIENTODETPORIVA " & _
                  " /*HABER EXENTA + GRAVADA + IVA*/ " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " SET @IMPORTEHABER = @SUMADEBE " & _
                  " /*MOVIASIENTODET*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES (@CODDETASIENTO, @CODASIENTO, @CUENTAHABERVENTA, @COMENTARIOH, 0, @IMPORTEHABER) " & _
                  " /*MOVIASIENTOMOVI*/ " & _
                  " INSERT INTO MOVIASIENTOMOVI(CODDEVOLUCION, CODASIENTO) " & _
                  " VALUES(@CODDEVOLUCION, @CODASIENTO) "

            sql = sql & _
                  " DECLARE @AUX INT " & _
                  " SET @AUX = 0 " & _
                  " /*ASIENTO DE COSTOS*/ " & _
                  " SET @CODDETASIENTO = 0 " & _
                  " /*DATOS TABLA2*/ " & _
                  " DECLARE @CUENTACOSTOPROMEDIO NUMERIC(25) " & _
                  " DECLARE @COSTOPROMEDIO NUMERIC(18,5) " & _
                  " DECLARE @TABLA2 TABLE( " & _
                  " CODDEVOLUCION NUMERIC(18), " & _
                  " CUENTADEBE NUMERIC(25), " & _
                  " COSTOPROMEDIO NUMERIC(18,5)) " & _
                  " /*DEBE COSTO PARTE 1*/ " & _
                  " DECLARE CURSORCOSTOPROMEDIO CURSOR " & _
                  " FOR " & _
                  " SELECT MAX(CS.CUENTAMERCADERIA) AS CUENTADEBE, " & _
                  " SUM(DD.COSTOPROMEDIO * DD.CANTIDADDEVUELTA * D.COTIZACION1) AS COSTOPP " & _
                  " FROM DEVOLUCIONDETALLE DD, DEVOLUCION D, CUENTASUCURSAL CS " & _
                  " WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " AND DD.CODPRODUCTO = CS.CODPRODUCTO " & _
                  " AND CS.CODSUCURSAL = @CODSUCURSAL " & _
                  " AND DD.COSTOPROMEDIO > 0 " & _
                  " AND DD.CODDEVOLUCION = @CODDEVOLUCION " & _
                  " GROUP BY DD.CODPRODUCTO " & _
                  " OPEN CURSORCOSTOPROMEDIO " & _
                  " FETCH NEXT FROM CURSORCOSTOPROMEDIO INTO @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " /*TABLA2*/ " & _
                  " IF @COSTOPROMEDIO > 0 " & _
                  " BEGIN " & _
                  " IF @AUX = 0 " & _
                  " BEGIN " & _
                  " SET @CODASIENTO = @CODASIENTO + 1 " & _
                  " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                  " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                  " VALUES(@CODASIENTO,@CODSUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " & _
                  " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@MONEDAPRINCIPAL,@FECHADEVOLUCION,@COTIZACION1P,@COTIZACION2P) " & _
                  " /*MOVIASIENTOMOVI*/ " & _
                  " INSERT INTO MOVIASIENTOMOVI(CODDEVOLUCION, CODASIENTO) " & _
                  " VALUES(@CODDEVOLUCION, @CODASIENTO) " & _
                  " SET @AUX = 1 " & _
                  " END " & _
                  " INSERT @TABLA2(CODDEVOLUCION, CUENTADEBE, COSTOPROMEDIO) " & _
                  " VALUES(@CODDEVOLUCION, @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO) " & _
                  " END " & _
                  " FETCH NEXT FROM CURSORCOSTOPROMEDIO INTO @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO " & _
                  " END " & _
                  " CLOSE CURSORCOSTOPROMEDIO " & _
                  " DEALLOCATE CURSORCOSTOPROMEDIO " & _
                  " /*DEBE COSTO PARTE 2*/ " & _
                  " DECLARE CURSORMOVIASIENTODETDEBECOSTO CURSOR " & _
                  " FOR " & _
                  " SELECT MAX(CUENTADEBE) AS CUENTADEBE, " & _
                  " SUM(ROUND((COSTOPROMEDIO),@CANDECIMALES)) AS  IMPORTEDEBE " & _
                  " FROM @TABLA2 " & _
                  " WHERE COSTOPROMEDIO > 0 " & _
                  " AND CODDEVOLUCION = @CODDEVOLUCION " & _
                  " GROUP BY CUENTADEBE " & _
                  " OPEN CURSORMOVIASIENTODETDEBECOSTO " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETDEBECOSTO INTO @CUENTADEBEVENTA,@IMPORTEDEBE " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, " & _
                  " COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES ( @CODDETASIENTO, @CODASIENTO, @CUENTADEBEVENTA, @COMENTARIOD, @IMPORTEDEBE, 0) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETDEBECOSTO INTO @CUENTADEBEVENTA,@IMPORTEDEBE " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTODETDEBECOSTO " & _
                  " DEALLOCATE CURSORMOVIASIENTODETDEBECOSTO "

            sql = sql & _
                  " /*DATOS TABLA3*/ " & _
                  " DECLARE @TABLA3 TABLE( " & _
                  " CODDEVOLUCION NUMERIC(18), " & _
                  " CUENTAHABER NUMERIC(25), " & _
                  " COSTOPROMEDIO NUMERIC(18,5)) " & _
                  " /*HABER COSTO PARTE 1*/ " & _
                  " DECLARE CURSORCOSTOPROMEDIOH CURSOR " & _
                  " FOR " & _
                  " SELECT MAX(CS.CUENTACOSTO) AS CUENTAHABER, " & _
                  " SUM(DD.COSTOPROMEDIO * DD.CANTIDADDEVUELTA * D.COTIZACION1) AS COSTOPP " & _
                  " FROM DEVOLUCIONDETALLE DD, DEVOLUCION D, CUENTASUCURSAL CS " & _
                  " WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION AND DD.CODPRODUCTO = CS.CODPRODUCTO " & _
                  " AND CS.CODSUCURSAL = @CODSUCURSAL AND DD.COSTOPROMEDIO > 0 " & _
                  " AND DD.CODDEVOLUCION = @CODDEVOLUCION " & _
                  " GROUP BY DD.CODPRODUCTO " & _
                  " OPEN CURSORCOSTOPROMEDIOH " & _
                  " FETCH NEXT FROM CURSORCOSTOPROMEDIOH INTO @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " /*TABLA3*/ " & _
                  " IF @COSTOPROMEDIO > 0 " & _
                  " BEGIN " & _
                  " INSERT @TABLA3(CODDEVOLUCION, CUENTAHABER, COSTOPROMEDIO) " & _
                  " VALUES(@CODDEVOLUCION, @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO) " & _
                  " END " & _
                  " FETCH NEXT FROM CURSORCOSTOPROMEDIOH INTO @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO " & _
                  " END " & _
                  " CLOSE CURSORCOSTOPROMEDIOH " & _
                  " DEALLOCATE CURSORCOSTOPROMEDIOH " & _
                  " /*HABER COSTO PARTE 2*/ " & _
                  " DECLARE CURSORMOVIASIENTODETHABERCOSTO CURSOR " & _
                  " FOR " & _
                  " SELECT MAX(CUENTAHABER) AS CUENTAHABER, " & _
                  " SUM(ROUND((COSTOPROMEDIO),@CANDECIMALES)) AS  IMPORTEHABER " & _
                  " FROM @TABLA3 " & _
                  " WHERE COSTOPROMEDIO > 0 " & _
                  " AND CODDEVOLUCION = @CODDEVOLUCION " & _
                  " GROUP BY CUENTAHABER " & _
                  " OPEN CURSORMOVIASIENTODETHABERCOSTO " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETHABERCOSTO INTO @CUENTAHABERVENTA, @IMPORTEHABER " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, " & _
                  " COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES ( @CODDETASIENTO, @CODASIENTO, @CUENTAHABERVENTA, @COMENTARIOH, " & _
                  " 0, @IMPORTEHABER) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETHABERCOSTO INTO @CUENTAHABERVENTA, @IMPORTEHABER " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTODETHABERCOSTO " & _
                  " DEALLOCATE CURSORMOVIASIENTODETHABERCOSTO " & _
                  " SET @CODASIENTO = @CODASIENTO + 1 " & _
                  " FETCH NEXT FROM CURSORDEVOLUCION INTO @CODDEVOLUCION,@NUMDEVOLUCION,@CODMONEDA,@CODSUCURSAL, " & _
                  " @CODUSUARIO,@CODEMPRESA,@CODCLIENTE,@CODCOMPROBANTE, @FECHADEVOLUCION,@CUENTAHABERVENTA, " & _
                  " @CUENTADEBEVENTA,@IMPORTEEXENTA,@IMPORTEGRAVADA,@IMPORTEIVA, @IMPORTEDESCUENTO, @COTIZACION1, @COTIZACION2, @CLIENTE " & _
                  " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                  " END " & _
                  " CLOSE CURSORDEVOLUCION " & _
                  " DEALLOCATE CURSORDEVOLUCION " & _
                  " SELECT @CONTADOR AS CONTADOR "
        Else
            sql = " DECLARE @CODDEVOLUCION NUMERIC(18),@NUMDEVOLUCION VARCHAR(25),@CODMONEDA NUMERIC(18), @CODDEV NUMERIC(18), @CODASI NUMERIC(18)" & _
                  " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & _
                  " DECLARE @CODCLIENTE NUMERIC(18), @CODCOMPROBANTE NUMERIC(18),@FECHADEVOLUCION DATETIME " & _
                  " DECLARE @CUENTADEBEVENTA NUMERIC(18), @CUENTAHABERVENTA NUMERIC(18) " & _
                  " DECLARE @CUENTAVENTA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) " & _
                  " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " & _
                  " DECLARE @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & _
                  " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " & _
                  " DECLARE @PORCENTAJEIVA NUMERIC(18,5), @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " & _
                  " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & _
                  " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & _
                  " DECLARE @TOTALDEVOLUCION NUMERIC(18,5), @CODASIENTO NUMERIC(18) " & _
                  " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100),@COMENTARIOD2 VARCHAR(100),@COMENTARIOH2 VARCHAR(100) " & _
                  " DECLARE @IMPORTESIVA NUMERIC(18,5), @IMPUESTO NUMERIC(18,5), @CODIVA NUMERIC(18) " & _
                  " DECLARE @CUENTADEVOLUCIONDETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18), @IMPORTEGRAVADADETALLE NUMERIC(18) " & _
                  " DECLARE @CUENTAHABER  NUMERIC(18), @CUENTADEBE NUMERIC(18),  @CUENTADEBEIVA NUMERIC(18) " & _
                  " DECLARE @MONEDAPRINCIPAL NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18), @CODSISTEMAS NUMERIC(18) " & _
                  " DECLARE @CODMODULO NUMERIC(18), @CODDETASIENTO NUMERIC(18) " & _
                  " DECLARE @IMPORTEDEBE NUMERIC(18,5), @IMPORTEHABER NUMERIC(18,5), @SUMADEBE NUMERIC(18,5), @SUMAHABER NUMERIC(18,5) " & _
                  " DECLARE @CONTADOR NUMERIC(18), @ULTDEBE INT, @ULTHABER INT, @ULTDEBECOSTO INT, @ULTHABERCOSTO INT " & _
                  " DECLARE @DIFERENCIA NUMERIC(18,5), @DIFERENCIACOSTO NUMERIC(18,5), @SUMADEBECOSTO NUMERIC(18,5), @SUMAHABERCOSTO NUMERIC(18,5) " & _
                  " SET @CONTADOR = 0 " & _
                  " SET @EMPRESA = " & codEmpresa & " " & _
                  " SET @USUARIO =  " & codUsuario & " " & _
                  " SET @CENTROCOSTO = " & CodCentroCosto & " " & _
                  " SET @MONEDAPRINCIPAL = " & codMonedaPrincipal & " " & _
                  " SET @COTIZACION1P =  " & cotizacion1 & " " & _
                  " SET @COTIZACION2P =  " & cotizacion2 & " " & _
                  " /*DEVOLUCIONES*/ " & _
                  " DECLARE CURSORDEVOLUCION CURSOR STATIC FOR " & _
                  " SELECT MAX(D.CODDEVOLUCION) AS CODDEVOLUCION, " & _
                  " RTRIM(MAX(D.NUMDEVOLUCION)) AS NUMDEVOLUCION, " & _
                  " MAX(D.CODSUCURSAL) AS CODSUCURSAL, " & _
                  " MAX(D.FECHADEVOLUCION) AS FECHADEVOLUCION, " & _
                  " MAX(CL.CODPLANCUENTA) AS CUENTAHABEREVENTA, " & _
                  " MAX(T.CODPLANCUENTA) AS CUENTADEBEVENTA, " & _
                  " MAX(P.CUENTAVENTA) AS CUENTADEBE, " & _
                  " 0 AS IMPORTEEXENTA, " & _
                  " 0 AS IMPORTEGRAVADA, " & _
                  " 0 AS IMPORTEIVA " & _
                  " FROM DEVOLUCION D, SUCURSAL S, CLIENTES CL, DEVOLUCIONDETALLE DD, PRODUCTOS P, TIPOCOMPROBANTE T " & _
                  " WHERE D.CODCLIENTE = CL.CODCLIENTE " & _
                  " AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " AND D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " AND D.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " AND DD.CODPRODUCTO = P.CODPRODUCTO " & _
                  " AND D.CODEMPRESA = @EMPRESA " & _
                  " AND CL.CODPLANCUENTA IS NOT NULL " & _
                  " AND T.CODPLANCUENTA IS NOT NULL " & _
                  " AND P.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND P.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) " & _
                  " FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = D.CODDEVOLUCION) = 0 " & _
                  " " & condicionesDevolucion & " " & _
                  " GROUP BY D.FECHADEVOLUCION " & _
                  " ORDER BY FECHADEVOLUCION, NUMDEVOLUCION " & _
                  " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                  " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                  " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '2' AND CODEMPRESA = @EMPRESA) " & _
                  " SET @CODMODULO = " & CodModulo & " " & _
                  " OPEN CURSORDEVOLUCION " & _
                  " FETCH NEXT FROM CURSORDEVOLUCION INTO @CODDEVOLUCION,@NUMDEVOLUCION,@CODSUCURSAL, @FECHADEVOLUCION, " & _
                  " @CUENTAHABERVENTA, @CUENTADEBEVENTA,@CUENTAVENTA,@IMPORTEEXENTA,@IMPORTEGRAVADA,@IMPORTEIVA " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @CONTADOR = @CONTADOR + 1 " & _
                  " SET @DIFERENCIA = 0 " & _
                  " SET @DIFERENCIACOSTO = 0 " & _
                  " SET @SUMADEBE = 0 " & _
                  " SET @SUMAHABER = 0 " & _
                  " SET @SUMADEBECOSTO = 0 " & _
                  " SET @SUMAHABERCOSTO = 0 " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                  " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                  " VALUES(@CODASIENTO,@CODSUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " & _
                  " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@MONEDAPRINCIPAL,@FECHADEVOLUCION,@COTIZACION1P,@COTIZACION2P) " & _
                  " SET @CODDETASIENTO = 0 " & _
                  " /*DEBE IMPORTE*/ " & _
                  " DECLARE CURSORMOVIASIENTODETDEBE CURSOR " & _
                  " FOR " & _
                  " SELECT  T.CODPLANCUENTA AS CUENTADEBEVENTA, " & _
                  " ISNULL((SELECT SUM(ROUND(((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DE.COTIZACION1)-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DE.COTIZACION1 * DDE.[DESC] / 100)), 0)) " & _
                  " FROM DEVOLUCION DE, DEVOLUCIONDETALLE DDE, PRODUCTOS PP, " & _
                  " TIPOCOMPROBANTE TT, SUCURSAL SS, CLIENTES CLL " & _
                  " WHERE DE.CODDEVOLUCION = DDE.CODDEVOLUCION " & _
                  " AND DE.FECHADEVOLUCION = D.FECHADEVOLUCION " & _
                  " AND DDE.CODPRODUCTO = PP.CODPRODUCTO " & _
                  " AND DE.CODCOMPROBANTE = TT.CODCOMPROBANTE " & _
                  " AND DE.CODCLIENTE = CLL.CODCLIENTE " & _
                  " AND DE.CODSUCURSAL = SS.CODSUCURSAL " & _
                  " AND DE.CODEMPRESA = @EMPRESA " & _
                  " AND CLL.CODPLANCUENTA IS NOT NULL " & _
                  " AND TT.CODPLANCUENTA IS NOT NULL " & _
                  " AND PP.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND PP.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) " & _
                  " FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = DE.CODDEVOLUCION) = 0 " & _
                  " " & condicionSucursal & " " & _
                  " AND DDE.IVA = 0 ), 0) AS IMPORTEEXENTA, " & _
                  " ISNULL((SELECT SUM(ROUND((((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DE.COTIZACION1)-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DE.COTIZACION1 * DDE.[DESC] / 100)) " & _
                  " / I.COHEFICIENTE),0)) " & _
                  " FROM DEVOLUCION DE, DEVOLUCIONDETALLE DDE, IVA I, PRODUCTOS PP, " & _
                  " TIPOCOMPROBANTE TT, SUCURSAL SS, CLIENTES CLL " & _
                  " WHERE DE.CODDEVOLUCION = DDE.CODDEVOLUCION " & _
                  " AND DE.FECHADEVOLUCION = D.FECHADEVOLUCION " & _
                  " AND DDE.CODPRODUCTO = PP.CODPRODUCTO " & _
                  " AND DE.CODCOMPROBANTE = TT.CODCOMPROBANTE " & _
                  " AND DE.CODCLIENTE = CLL.CODCLIENTE " & _
                  " AND DE.CODSUCURSAL = SS.CODSUCURSAL " & _
                  " AND DE.CODEMPRESA = @EMPRESA " & _
                  " AND CLL.CODPLANCUENTA IS NOT NULL " & _
                  " AND TT.CODPLANCUENTA IS NOT NULL " & _
                  " AND PP.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND PP.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) " & _
                  " FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = DE.CODDEVOLUCION) = 0 " & _
                  " " & condicionSucursal & " " & _
                  " AND DDE.IVA <> 0 AND DDE.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA ), 0) AS IMPORTEGRAVADA " & _
                  " FROM DEVOLUCION D, DEVOLUCIONDETALLE DD, PRODUCTOS P, " & _
                  " TIPOCOMPROBANTE T, SUCURSAL S, CLIENTES CL " & _
                  " WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " AND DD.CODPRODUCTO = P.CODPRODUCTO " & _
                  " AND D.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " AND D.CODCLIENTE = CL.CODCLIENTE " & _
                  " AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " AND D.CODEMPRESA = @EMPRESA " & _
                  " AND CL.CODPLANCUENTA IS NOT NULL " & _
                  " AND T.CODPLANCUENTA IS NOT NULL " & _
                  " AND P.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND P.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) " & _
                  " FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = D.CODDEVOLUCION) = 0 " & _
                  " AND D.FECHADEVOLUCION = @FECHADEVOLUCION " & _
                  " " & condicionSuc & " " & _
                  " GROUP BY D.FECHADEVOLUCION, T.CODPLANCUENTA " & _
                  " OPEN CURSORMOVIASIENTODETDEBE " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETDEBE INTO @CUENTADEBEVENTA, @IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @IMPORTEDEBE = @IMPORTEEXENTA + @IMPORTEGRAVADA " & _
                  " SET @COMENTARIOD = 'Devolucines del ' + CONVERT(VARCHAR(10),@FECHADEVOLUCION,103) " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " SET @SUMADEBE = @SUMADEBE + @IMPORTEDEBE " & _
                  " SET @ULTDEBE = @CODDETASIENTO " & _
                  " /*MOVIASIENTODET*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES ( @CODDETASIENTO, @CODASIENTO, @CUENTADEBEVENTA, @COMENTARIOD, @IMPORTEDEBE, 0) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETDEBE INTO @CUENTADEBEVENTA, @IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTODETDEBE " & _
                  " DEALLOCATE CURSORMOVIASIENTODETDEBE " & _
                  " /*DEBE IVA*/ " & _
                  " DECLARE CURSORMOVIASIENTODETPORIVA CURSOR FOR " & _
                  " SELECT I.CUENTADEBE AS CUENTADEBE, " & _
                  " SUM(ROUND(((((DDI.PRECIOBRUTO * DDI.CANTIDADDEVUELTA * DI.COTIZACION1)-(DDI.PRECIOBRUTO * DDI.CANTIDADDEVUELTA * DI.COTIZACION1 * DDI.[DESC] / 100)) / I.COHEFICIENTE) * DDI.IVA / 100),0)) AS IMPUESTO " & _
                  " FROM DEVOLUCION DI, DEVOLUCIONDETALLE DDI, PRODUCTOS P, IVA I, TIPOCOMPROBANTE T, SUCURSAL S, CLIENTES CL " & _
                  " WHERE DI.CODDEVOLUCION = DDI.CODDEVOLUCION " & _
                  " AND DDI.CODPRODUCTO = P.CODPRODUCTO " & _
                  " AND DDI.IVA <> 0 AND DDI.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " & _
                  " AND DI.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " AND DI.CODCLIENTE = CL.CODCLIENTE " & _
                  " AND DI.CODSUCURSAL = S.CODSUCURSAL " & _
                  " AND DI.CODEMPRESA = @EMPRESA " & _
                  " AND CL.CODPLANCUENTA IS NOT NULL " & _
                  " AND T.CODPLANCUENTA IS NOT NULL " & _
                  " AND P.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND P.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) " & _
                  " FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = DI.CODDEVOLUCION) = 0 " & _
                  " AND DI.FECHADEVOLUCION = @FECHADEVOLUCION " & _
                  " " & condicionSuc & " " & _
                  " GROUP BY DI.FECHADEVOLUCION, I.CUENTADEBE " & _
                  " OPEN CURSORMOVIASIENTODETPORIVA " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETPORIVA INTO @CUENTADEBEIVA, @IMPORTEDEBE " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @COMENTARIOD = 'Devoluciones del ' + CONVERT(VARCHAR(10),@FECHADEVOLUCION,103) " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " SET @SUMADEBE = @SUMADEBE + @IMPORTEDEBE " & _
                  " SET @ULTDEBE = @CODDETASIENTO " & _
                  " /*MOVIASIENTODET*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES (@CODDETASIENTO, @CODASIENTO, @CUENTADEBEIVA, @COMENTARIOD, @IMPORTEDEBE, 0) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETPORIVA INTO @CUENTADEBEIVA, @IMPORTEDEBE " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTODETPORIVA " & _
                  " DEALLOCATE CURSORMOVIASIENTODETPORIVA "

            sql = sql & _
                  " /*HABER EXENTA + GRAVADA*/ " & _
                  " DECLARE CURSORMOVIASIENTODETHABER CURSOR " & _
                  " FOR " & _
                  " SELECT  CL.CODPLANCUENTA AS CUENTAHABERVENTA, " & _
                  " ISNULL((SELECT SUM(((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DE.COTIZACION1 )-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DE.COTIZACION1 * DDE.[DESC] / 100))) " & _
                  " FROM DEVOLUCION DE, DEVOLUCIONDETALLE DDE, PRODUCTOS PP, CLIENTES CLL, TIPOCOMPROBANTE TT, SUCURSAL SS " & _
                  " WHERE DE.CODDEVOLUCION = DDE.CODDEVOLUCION " & _
                  " AND DE.FECHADEVOLUCION = D.FECHADEVOLUCION " & _
                  " AND DDE.CODPRODUCTO = PP.CODPRODUCTO " & _
                  " AND DE.CODCLIENTE = CLL.CODCLIENTE " & _
                  " AND DE.CODSUCURSAL = SS.CODSUCURSAL " & _
                  " AND DE.CODCOMPROBANTE = TT.CODCOMPROBANTE " & _
                  " AND DE.CODEMPRESA = @EMPRESA " & _
                  " AND CLL.CODPLANCUENTA IS NOT NULL " & _
                  " AND TT.CODPLANCUENTA IS NOT NULL " & _
                  " AND PP.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND PP.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = DE.CODDEVOLUCION) = 0 " & _
                  " " & condicionSucursal & " " & _
                  " AND DDE.IVA = 0 ), 0) AS IMPORTEEXENTA, " & _
                  " ISNULL((SELECT SUM(((DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DE.COTIZACION1 )-(DDE.PRECIOBRUTO * DDE.CANTIDADDEVUELTA * DE.COTIZACION1 * DDE.[DESC] / 100))) " & _
                  " FROM DEVOLUCION DE, DEVOLUCIONDETALLE DDE, IVA I, PRODUCTOS PP, CLIENTES CLL, TIPOCOMPROBANTE TT, SUCURSAL SS " & _
                  " WHERE DE.CODDEVOLUCION = DDE.CODDEVOLUCION " & _
                  " AND DE.FECHADEVOLUCION = D.FECHADEVOLUCION " & _
                  " AND DDE.CODPRODUCTO = PP.CODPRODUCTO " & _
                  " AND DE.CODCLIENTE = CLL.CODCLIENTE " & _
                  " AND DE.CODSUCURSAL = SS.CODSUCURSAL " & _
                  " AND DE.CODCOMPROBANTE = TT.CODCOMPROBANTE " & _
                  " AND DE.CODEMPRESA = @EMPRESA " & _
                  " AND CLL.CODPLANCUENTA IS NOT NULL " & _
                  " AND TT.CODPLANCUENTA IS NOT NULL " & _
                  " AND PP.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND PP.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = DE.CODDEVOLUCION) = 0 " & _
                  " " & condicionSucursal & " " & _
                  " AND DDE.IVA <> 0 AND DDE.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA ), 0) AS IMPORTEGRAVADA " & _
                  " FROM DEVOLUCION D, DEVOLUCIONDETALLE DD, PRODUCTOS P, " & _
                  " CLIENTES CL, TIPOCOMPROBANTE T, SUCURSAL S " & _
                  " WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " AND DD.CODPRODUCTO = P.CODPRODUCTO " & _
                  " AND D.CODCLIENTE = CL.CODCLIENTE " & _
                  " AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " AND D.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " AND D.CODEMPRESA = @EMPRESA " & _
                  " AND CL.CODPLANCUENTA IS NOT NULL " & _
                  " AND T.CODPLANCUENTA IS NOT NULL " & _
                  " AND P.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND P.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = D.CODDEVOLUCION) = 0 " & _
                  " AND D.FECHADEVOLUCION = @FECHADEVOLUCION " & _
                  " " & condicionSuc & " " & _
                  " GROUP BY D.FECHADEVOLUCION, CL.CODPLANCUENTA " & _
                  " OPEN CURSORMOVIASIENTODETHABER " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETHABER INTO @CUENTAHABERVENTA,@IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @COMENTARIOH = 'Devoluciones del ' + CONVERT(VARCHAR(10),@FECHADEVOLUCION,103) " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " SET @IMPORTEHABER = ROUND(@IMPORTEEXENTA,0) + ROUND(@IMPORTEGRAVADA,0) " & _
                  " SET @SUMAHABER = @SUMAHABER + @IMPORTEHABER " & _
                  " SET @ULTHABER = @CODDETASIENTO " & _
                  " /*MOVIASIENTODET*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES (@CODDETASIENTO, @CODASIENTO, @CUENTAHABERVENTA, @COMENTARIOH, 0, @IMPORTEHABER) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETHABER INTO @CUENTAHABERVENTA,@IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTODETHABER " & _
                  " DEALLOCATE CURSORMOVIASIENTODETHABER " & _
                  " IF @SUMADEBE > @SUMAHABER " & _
                  " BEGIN " & _
                  " SET @DIFERENCIA = @SUMADEBE - @SUMAHABER " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & _
                  " WHERE CODDETASIENTO = @ULTHABER AND CODASIENTO = @CODASIENTO " & _
                  " END " & _
                  " IF @SUMAHABER > @SUMADEBE " & _
                  " BEGIN " & _
                  " SET @DIFERENCIA = @SUMAHABER - @SUMADEBE " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & _
                  " WHERE CODDETASIENTO = @ULTDEBE AND CODASIENTO = @CODASIENTO " & _
                  " END " & _
                  " DECLARE @MOVI TABLE(CODDEVOLUCION NUMERIC(18), CODASIENTO NUMERIC(18)) " & _
                  " /* TABLA PARA MOVIASIENTOMOVI*/ " & _
                  " INSERT INTO @MOVI " & _
                  " SELECT D.CODDEVOLUCION, @CODASIENTO " & _
                  " FROM DEVOLUCION D, SUCURSAL S, CLIENTES CL, DEVOLUCIONDETALLE DD, PRODUCTOS P, TIPOCOMPROBANTE T " & _
                  " WHERE D.CODCLIENTE = CL.CODCLIENTE " & _
                  " AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " AND D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " AND D.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " AND DD.CODPRODUCTO = P.CODPRODUCTO " & _
                  " AND D.CODEMPRESA = @EMPRESA " & _
                  " AND CL.CODPLANCUENTA IS NOT NULL " & _
                  " AND T.CODPLANCUENTA IS NOT NULL " & _
                  " AND P.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND P.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) " & _
                  " FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = D.CODDEVOLUCION) = 0 " & _
                  " AND D.FECHADEVOLUCION = @FECHADEVOLUCION " & _
                  " " & condicionSuc & " " & _
                  " GROUP BY D.CODDEVOLUCION, D.NUMDEVOLUCION " & _
                  " ORDER BY D.CODDEVOLUCION, D.NUMDEVOLUCION "

            sql = sql & _
                  " DECLARE @AUX INT " & _
                  " SET @AUX = 0 " & _
                  " /*ASIENTO DE COSTOS*/ " & _
                  " SET @CODDETASIENTO = 0 " & _
                  " /*DATOS TABLA2*/ " & _
                  " DECLARE @CUENTACOSTOPROMEDIO NUMERIC(25) " & _
                  " DECLARE @COSTOPROMEDIO NUMERIC(18,5) " & _
                  " DECLARE @TABLA2 TABLE( " & _
                  " CODDEVOLUCION NUMERIC(18), " & _
                  " FECHADEVOLUCION DATETIME, " & _
                  " CUENTADEBE NUMERIC(25), " & _
                  " COSTOPROMEDIO NUMERIC(18,5)) " & _
                  " /*DEBE COSTO PARTE 1*/ " & _
                  " DECLARE CURSORCOSTOPROMEDIO CURSOR " & _
                  " FOR " & _
                  " SELECT MAX(P.CUENTAMERCADERIA) AS CUENTADEBE, " & _
                  " SUM(DD.COSTOPROMEDIO * DD.CANTIDADDEVUELTA * D.COTIZACION1) AS COSTOPP " & _
                  " FROM DEVOLUCIONDETALLE DD, DEVOLUCION D, PRODUCTOS P, CLIENTES CL, TIPOCOMPROBANTE T, SUCURSAL S " & _
                  " WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " AND DD.CODPRODUCTO = P.CODPRODUCTO " & _
                  " AND DD.COSTOPROMEDIO > 0 " & _
                  " AND D.CODCLIENTE = CL.CODCLIENTE " & _
                  " AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " AND D.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " AND D.CODEMPRESA = @EMPRESA " & _
                  " AND CL.CODPLANCUENTA IS NOT NULL " & _
                  " AND T.CODPLANCUENTA IS NOT NULL " & _
                  " AND P.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND P.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = D.CODDEVOLUCION) = 0 " & _
                  " AND D.FECHADEVOLUCION = @FECHADEVOLUCION " & _
                  " " & condicionSuc & " " & _
                  " GROUP BY D.FECHADEVOLUCION, DD.CODPRODUCTO " & _
                  " OPEN CURSORCOSTOPROMEDIO " & _
                  " FETCH NEXT FROM CURSORCOSTOPROMEDIO INTO @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " /*TABLA2*/ " & _
                  " IF @COSTOPROMEDIO > 0 " & _
                  " BEGIN " & _
                  " IF @AUX = 0 " & _
                  " BEGIN " & _
                  " SET @CODASIENTO = @CODASIENTO + 1 " & _
                  " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                  " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                  " VALUES(@CODASIENTO,@CODSUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " & _
                  " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@MONEDAPRINCIPAL,@FECHADEVOLUCION,@COTIZACION1P,@COTIZACION2P) " & _
                  " /* TABLA PARA MOVIASIENTOMOVI*/ " & _
                  " INSERT INTO @MOVI SELECT D.CODDEVOLUCION, @CODASIENTO " & _
                  " FROM DEVOLUCION D, SUCURSAL S, CLIENTES CL, DEVOLUCIONDETALLE DD, PRODUCTOS P, TIPOCOMPROBANTE T " & _
                  " WHERE D.CODCLIENTE = CL.CODCLIENTE " & _
                  " AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " AND D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " AND D.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " AND DD.CODPRODUCTO = P.CODPRODUCTO " & _
                  " AND D.CODEMPRESA = @EMPRESA " & _
                  " AND CL.CODPLANCUENTA IS NOT NULL " & _
                  " AND T.CODPLANCUENTA IS NOT NULL " & _
                  " AND P.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND P.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = D.CODDEVOLUCION) = 0 " & _
                  " AND D.FECHADEVOLUCION = @FECHADEVOLUCION " & _
                  " " & condicionSuc & " " & _
                  " GROUP BY D.CODDEVOLUCION, D.NUMDEVOLUCION " & _
                  " ORDER BY D.NUMDEVOLUCION " & _
                  " SET @AUX = 1 " & _
                  " END " & _
                  " INSERT @TABLA2(CODDEVOLUCION, FECHADEVOLUCION, CUENTADEBE, COSTOPROMEDIO) " & _
                  " VALUES(@CODDEVOLUCION, @FECHADEVOLUCION, @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO) " & _
                  " END " & _
                  " FETCH NEXT FROM CURSORCOSTOPROMEDIO INTO @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO " & _
                  " END " & _
                  " CLOSE CURSORCOSTOPROMEDIO " & _
                  " DEALLOCATE CURSORCOSTOPROMEDIO " & _
                  " /*DEBE COSTO PARTE 2*/ " & _
                  " DECLARE CURSORMOVIASIENTODETDEBECOSTO CURSOR " & _
                  " FOR " & _
                  " SELECT MAX(CUENTADEBE) AS CUENTADEBE, " & _
                  " SUM(ROUND((COSTOPROMEDIO),0)) AS  IMPORTEDEBE " & _
                  " FROM @TABLA2 " & _
                  " WHERE COSTOPROMEDIO > 0 " & _
                  " AND FECHADEVOLUCION = @FECHADEVOLUCION " & _
                  " GROUP BY CUENTADEBE " & _
                  " OPEN CURSORMOVIASIENTODETDEBECOSTO " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETDEBECOSTO INTO @CUENTADEBEVENTA,@IMPORTEDEBE " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @COMENTARIOD = 'Devoluciones del ' + CONVERT(VARCHAR(10),@FECHADEVOLUCION,103) " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " SET @ULTDEBECOSTO = @CODDETASIENTO " & _
                  " SET @SUMADEBECOSTO = @SUMADEBECOSTO + @IMPORTEDEBE " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES (@CODDETASIENTO, @CODASIENTO, @CUENTADEBEVENTA, @COMENTARIOD, @IMPORTEDEBE, 0) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETDEBECOSTO INTO @CUENTADEBEVENTA,@IMPORTEDEBE " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTODETDEBECOSTO " & _
                  " DEALLOCATE CURSORMOVIASIENTODETDEBECOSTO "

            sql = sql & _
                  " /*DATOS TABLA3*/ " & _
                  " DECLARE @TABLA3 TABLE( " & _
                  " CODDEVOLUCION NUMERIC(18), " & _
                  " FECHADEVOLUCION DATETIME, " & _
                  " CUENTAHABER NUMERIC(25), " & _
                  " COSTOPROMEDIO NUMERIC(18,5)) " & _
                  " /*HABER COSTO PARTE 1*/ " & _
                  " DECLARE CURSORCOSTOPROMEDIOH CURSOR " & _
                  " FOR " & _
                  " SELECT MAX(P.CUENTACOSTO) AS CUENTAHABER, " & _
                  " SUM(DD.COSTOPROMEDIO * DD.CANTIDADDEVUELTA * D.COTIZACION1) AS COSTOPP " & _
                  " FROM DEVOLUCIONDETALLE DD, DEVOLUCION D, PRODUCTOS P, CLIENTES CL, TIPOCOMPROBANTE T, SUCURSAL S " & _
                  " WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
                  " AND DD.CODPRODUCTO = P.CODPRODUCTO " & _
                  " AND DD.COSTOPROMEDIO > 0 " & _
                  " AND D.CODCLIENTE = CL.CODCLIENTE " & _
                  " AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " AND D.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " AND D.CODEMPRESA = @EMPRESA " & _
                  " AND CL.CODPLANCUENTA IS NOT NULL " & _
                  " AND T.CODPLANCUENTA IS NOT NULL " & _
                  " AND P.CUENTAMERCADERIA IS NOT NULL " & _
                  " AND P.CUENTACOSTO IS NOT NULL " & _
                  " AND (SELECT COUNT(M.CODDEVOLUCION) " & _
                  " FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCION = D.CODDEVOLUCION) = 0 " & _
                  " AND D.FECHADEVOLUCION = @FECHADEVOLUCION " & _
                  " " & condicionSuc & " " & _
                  " GROUP BY D.FECHADEVOLUCION, DD.CODPRODUCTO " & _
                  " OPEN CURSORCOSTOPROMEDIOH " & _
                  " FETCH NEXT FROM CURSORCOSTOPROMEDIOH INTO @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " /*TABLA3*/ " & _
                  " IF @COSTOPROMEDIO > 0 " & _
                  " BEGIN " & _
                  " INSERT @TABLA3(CODDEVOLUCION, FECHADEVOLUCION, CUENTAHABER, COSTOPROMEDIO) " & _
                  " VALUES(@CODDEVOLUCION, @FECHADEVOLUCION, @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO) " & _
                  " END " & _
                  " FETCH NEXT FROM CURSORCOSTOPROMEDIOH INTO @CUENTACOSTOPROMEDIO, @COSTOPROMEDIO " & _
                  " END " & _
                  " CLOSE CURSORCOSTOPROMEDIOH " & _
                  " DEALLOCATE CURSORCOSTOPROMEDIOH " & _
                  " /*HABER COSTO PARTE 2*/ " & _
                  " DECLARE CURSORMOVIASIENTODETHABERCOSTO CURSOR " & _
                  " FOR " & _
                  " SELECT MAX(CUENTAHABER) AS CUENTAHABER, " & _
                  " SUM(ROUND((COSTOPROMEDIO),0)) AS  IMPORTEHABER " & _
                  " FROM @TABLA3 " & _
                  " WHERE COSTOPROMEDIO > 0 " & _
                  " AND FECHADEVOLUCION = @FECHADEVOLUCION " & _
                  " GROUP BY CUENTAHABER " & _
                  " OPEN CURSORMOVIASIENTODETHABERCOSTO " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETHABERCOSTO INTO @CUENTAHABERVENTA, @IMPORTEHABER " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @COMENTARIOH = 'Devoluciones del ' + CONVERT(VARCHAR(10),@FECHADEVOLUCION,103) " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " SET @ULTHABERCOSTO = @CODDETASIENTO " & _
                  " SET @SUMAHABERCOSTO = @SUMAHABERCOSTO + @IMPORTEHABER " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES (@CODDETASIENTO, @CODASIENTO, @CUENTAHABERVENTA, @COMENTARIOH, 0, @IMPORTEHABER) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTODETHABERCOSTO INTO @CUENTAHABERVENTA, @IMPORTEHABER " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTODETHABERCOSTO " & _
                  " DEALLOCATE CURSORMOVIASIENTODETHABERCOSTO " & _
                  " IF @SUMADEBECOSTO > @SUMAHABERCOSTO " & _
                  " BEGIN " & _
                  " SET @DIFERENCIACOSTO = @SUMADEBECOSTO - @SUMAHABERCOSTO " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIACOSTO " & _
                  " WHERE CODDETASIENTO = @ULTHABERCOSTO AND CODASIENTO = @CODASIENTO " & _
                  " END " & _
                  " IF @SUMAHABERCOSTO > @SUMADEBECOSTO " & _
                  " BEGIN " & _
                  " SET @DIFERENCIACOSTO = @SUMAHABERCOSTO - @SUMADEBECOSTO " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIACOSTO " & _
                  " WHERE CODDETASIENTO = @ULTDEBECOSTO AND CODASIENTO = @CODASIENTO " & _
                  " END"

            sql = sql & _
                  " /*MOVIASIENTOMOVI*/ " & _
                  " DECLARE CURSORMOVIASIENTOMOVI CURSOR " & _
                  " FOR " & _
                  " SELECT CODDEVOLUCION, CODASIENTO FROM @MOVI " & _
                  " OPEN CURSORMOVIASIENTOMOVI " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODDEV, @CODASI " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " INSERT INTO MOVIASIENTOMOVI(CODDEVOLUCION, CODASIENTO) " & _
                  " VALUES(@CODDEV, @CODASI) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODDEV, @CODASI " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTOMOVI " & _
                  " DEALLOCATE CURSORMOVIASIENTOMOVI " & _
                  " DELETE FROM @MOVI " & _
                  " SET @CODASIENTO = @CODASIENTO + 1 " & _
                  " FETCH NEXT FROM CURSORDEVOLUCION  INTO @CODDEVOLUCION,@NUMDEVOLUCION,@CODSUCURSAL, @FECHADEVOLUCION, " & _
                  " @CUENTAHABERVENTA, @CUENTADEBEVENTA,@CUENTAVENTA,@IMPORTEEXENTA,@IMPORTEGRAVADA,@IMPORTEIVA " & _
                  " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                  " END " & _
                  " CLOSE CURSORDEVOLUCION " & _
                  " DEALLOCATE CURSORDEVOLUCION " & _
                  " SELECT @CONTADOR AS CONTADOR "

        End If

        Try

            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionDevolucion")
            With cmd
                .Connection = cnn
                .Transaction = myTrans
                .CommandText = sql
                .CommandTimeout = 300000
            End With
            Dim cont As Long
            dr = cmd.ExecuteReader
            Dim msg As String = ""

            Try
                dr.Read()
                cont = dr.Item("CONTADOR")
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try


            If cont = 0 Then
                msg = "No existen comprobantes para la integración!"
            ElseIf detalleDevolucion = True Then
                msg = "Se han Integrado " & cont & " Comprobantes..."
            Else : msg = "Registros Generados..."
            End If

            myTrans.Commit()

            Return msg
        Catch ex As Exception
            MsgBox(ex.ToString)

            Try
                myTrans.Rollback("IntegracionDevolucion")
            Catch exRollback As Exception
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
