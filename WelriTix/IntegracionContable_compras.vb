Imports System.Data.SqlClient
Partial Public Class IntegracionContable

    Function DevolucionesDeCompras(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, _
                                 ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, _
                                 ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, _
                                 ByVal condicionesDevolucion As String, _
                                 ByVal condicionesSuc As String, ByVal condicionesSucursal As String, _
                                 ByVal Tipo As Byte) As String

        dt = New DataTable
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = dt.Rows(0)("Cotizacion1venta")
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")
        cotizacion2 = dt.Rows(0)("Cotizacion2venta")
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")
        sql = ""

        '**************************DEVOLUCIONESDECOMPRAS*****************************
        If Tipo = 1 Then

            sql = " DECLARE @CODDEVOLUCION NUMERIC(18),@NUMDEVOLUCION VARCHAR(25),@CODMONEDA NUMERIC(18) " & _
                        " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & _
                        " DECLARE @CODPROVEEDOR NUMERIC(18) " & _
                        " DECLARE @CODCOMPROBANTE NUMERIC(18), @FECHADEVOLUCION DATETIME " & _
                        " DECLARE @IMPORTEEXENTA NUMERIC(18,5) " & _
                        " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " & _
                        " DECLARE @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & _
                        " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " & _
                        " DECLARE @PORCENTAJEIVA NUMERIC(18,5) " & _
                        " DECLARE @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " & _
                        " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & _
                        " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & _
                        " DECLARE @TOTALDEVOLUCION NUMERIC(18,5), @CODASIENTO NUMERIC(18) " & _
                        " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & _
                        " DECLARE @IMPORTESIVA NUMERIC(18,5), @IMPUESTO NUMERIC(18,5), @CODIVA NUMERIC(18) " & _
                        " DECLARE @CUENTAHABER  NUMERIC(18), @CUENTADEBE NUMERIC(18), @CUENTADEBEIVA NUMERIC(18) " & _
                        " DECLARE @MONEDAPRINCIPAL NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18), @CODSISTEMAS NUMERIC(18) " & _
                        " DECLARE @CODMODULO NUMERIC(18), @CODDETASIENTO NUMERIC(18), @IMPORTEDEBE NUMERIC(18,5) " & _
                        " DECLARE @IMPORTEHABER NUMERIC(18,5), @IMPORTEDESCUENTO NUMERIC(18,5) " & _
                        " DECLARE @CONTADOR NUMERIC(18), @PROVEEDOR VARCHAR(80), @SUMADEBE NUMERIC(18,5), @CODDETASIENTODEBE " & _
                        " NUMERIC(18), @CONTADO NUMERIC(18) " & _
                        " SET @CONTADOR = 0 " & _
                        " SET @EMPRESA = " & codEmpresa & " " & _
                        " SET @USUARIO = " & codUsuario & " " & _
                        " SET @CENTROCOSTO = " & CodCentroCosto & " " & _
                        " SET @CANDECIMALESIMPORTE = " & candecimalesimporte & " " & _
                        " SET @MONEDAPRINCIPAL =  " & codMonedaPrincipal & " " & _
                        " SET @COTIZACION1P =  " & cotizacion1 & " " & _
                        " SET @COTIZACION2P =  " & cotizacion2 & " " & _
                        " /*DEVOLUCIONES*/ " & _
                        " DECLARE CURSORDEVOLUCION CURSOR STATIC FOR " & _
                        " SELECT D.CODDEVOLUCION AS CODDEVOLUCION, " & _
                        " RTRIM(D.NUMDEVOLUCION) AS NUMDEVOLUCION, " & _
                        " D.CODMONEDA AS CODMONEDA, " & _
                        " D.CODSUCURSAL AS CODSUCURSAL, " & _
                        " D.CODUSUARIO AS CODUSUARIO, " & _
                        " D.CODEMPRESA AS CODEMPRESA , " & _
                        " D.CODPROVEEDOR AS CODPROVEEDOR, " & _
                        " D.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
                        " D.FECHADEVOLUCION AS FECHADEVOLUCION, " & _
                        " P.CODPLANCUENTA AS CUENTADEBE, " & _
                        " D.TOTALEXENTA AS IMPORTEEXENTA, " & _
                        " D.TOTALGRAVADA AS IMPORTEGRAVADA, " & _
                        " D.TOTALIVA AS IMPORTEIVA, " & _
                        " D.TOTALDESCUENTO AS IMPORTEDESCUENTO, " & _
                        " D.COTIZACION1 AS COTIZACION1, " & _
                        " D.COTIZACION2 AS COTIZACION2, " & _
                        " RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE) AS PROVEEDOR " & _
                        " FROM DEVOLUCIONCOMPRA D, SUCURSAL S, PROVEEDOR P " & _
                        " WHERE D.CODPROVEEDOR = P.CODPROVEEDOR " & _
                        " AND D.CODSUCURSAL = S.CODSUCURSAL " & _
                        " AND D.CODEMPRESA = @EMPRESA " & _
                        " AND P.CODPLANCUENTA IS NOT NULL " & _
                        " AND (SELECT COUNT(DD.CODPRODUCTO) FROM DEVOLUCIONCOMPRADETALLE DD WHERE DD.CODDEVOLUCION = " & _
                        "D.CODDEVOLUCION " & _
                        " AND DD.CODPRODUCTO NOT IN(SELECT CS.CODPRODUCTO FROM CUENTASUCURSAL CS WHERE CS.CUENTAMERCADERIA " & _
                        "IS NOT NULL AND CS.CODSUCURSAL = D.CODSUCURSAL)) = 0 " & _
                        "  AND (SELECT COUNT(M.CODDEVOLUCIONCOMPRA) FROM MOVIASIENTOMOVI M WHERE M.CODDEVOLUCIONCOMPRA = D.CODDEVOLUCION) = 0 " & _
                        " AND (SELECT COUNT(CODCONFIGURACION) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA AND " & _
                        "CUEDIFCAMPAGO IS NULL) = 0  " & condicionesDevolucion & _
                        "  ORDER BY FECHADEVOLUCION, CODCOMPROBANTE " & _
                        " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                        " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                        " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '7' AND CODEMPRESA = @EMPRESA) " & _
                        " SET @CODMODULO = " & CodModulo & " " & _
                        " OPEN CURSORDEVOLUCION " & _
                        " FETCH NEXT FROM CURSORDEVOLUCION INTO @CODDEVOLUCION,@NUMDEVOLUCION,@CODMONEDA,@CODSUCURSAL, " & _
                        " @CODUSUARIO,@CODEMPRESA,@CODPROVEEDOR,@CODCOMPROBANTE, @FECHADEVOLUCION, @CUENTADEBE, @IMPORTEEXENTA,@IMPORTEGRAVADA,@IMPORTEIVA, @IMPORTEDESCUENTO, @COTIZACION1, @COTIZACION2, @PROVEEDOR " & _
                        " WHILE @@FETCH_STATUS = 0 " & _
                        " BEGIN " & _
                        " SET @CONTADOR = @CONTADOR + 1 " & _
                        " SELECT @DECIMALES = DECIMALES FROM MONEDA WHERE " & _
                        " CODMONEDA = @CODMONEDA AND CODEMPRESA = @EMPRESA " & _
                       " IF @DECIMALES = 0 " & _
                       " BEGIN " & _
                       " SET @CANDECIMALES = 0 " & _
                       " END " & _
                       " ELSE " & _
                       " BEGIN " & _
                       " SET @CANDECIMALES = @CANDECIMALESIMPORTE " & _
                       " END " & _
                       " SET @CODDETASIENTO = 0 " & _
                       " SET @CODDETASIENTODEBE = 0 " & _
                       " SET @COMENTARIOD = SUBSTRING('Devolución de Compra Nº: '+ @NUMDEVOLUCION + ' ' + @PROVEEDOR, 1, 80) " & _
                       " SET @COMENTARIOH = SUBSTRING('Devolución de Compra Nº: '+ @NUMDEVOLUCION + ' ' + @PROVEEDOR, 1, 80) " & _
                       " SET @SUMADEBE = 0.00000 " & _
                       " /*MOVIASIENTO*/ " & _
                       " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                        " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                        " VALUES(@CODASIENTO,@CODSUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " & _
                        " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@MONEDAPRINCIPAL,@FECHADEVOLUCION,@COTIZACION1P,@COTIZACION2P) " & _
                        " /*MOVIASIENTOMOVI*/ " & _
                        " INSERT INTO MOVIASIENTOMOVI(CODDEVOLUCIONCOMPRA, CODASIENTO) " & _
                        " VALUES(@CODDEVOLUCION, @CODASIENTO) " & _
                        " /* Cursor Detalle DEBE */ " & _
                        " DECLARE CURSORDETALLEDEBE CURSOR STATIC FOR " & _
                        " SELECT (SELECT MAX(CUEDIFCAMPAGO) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                        " AS CUENTADEBE, " & _
                        " 0 AS IMPORTEEXENTA, 0 AS IMPORTEGRAVADA " & _
                        " OPEN CURSORDETALLEDEBE " & _
                        " FETCH NEXT FROM CURSORDETALLEDEBE INTO @CUENTADEBE, @IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                        " WHILE @@FETCH_STATUS = 0 " & _
                        " BEGIN " & _
                        " SET @IMPORTEDEBE = ROUND(@IMPORTEEXENTA + @IMPORTEGRAVADA,0) " & _
                        " /*MOVIASIENTODET*/ " & _
                        " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                        " SET @CODDETASIENTODEBE = @CODDETASIENTO " & _
                         " SET @CONTADO = ISNULL((SELECT D.CODCOMPRA FROM DEVOLUCIONCOMPRA D INNER JOIN COMPRAS V ON V.CODCOMPRA = D.CODCOMPRA " & _
                          "WHERE V.MODALIDADPAGO=0 AND D.CODDEVOLUCION = @CODDEVOLUCION),0) " & _
                          " /* verifica si la devolucion no tiene COMPRA asociada y si no existe recibo con ese mismo numero  */ " & _
                          "  IF ISNULL((SELECT D.CODCOMPRA FROM DEVOLUCIONCOMPRA D WHERE D.CODDEVOLUCION = @CODDEVOLUCION),0) = 0 AND ISNULL((SELECT max(CODPAGANZAS) FROM PAGANZAS D WHERE NUMCOMPROBANTE = @NUMDEVOLUCION AND CODCOMPROBANTE = @CODCOMPROBANTE AND CODPROVEEDOR = @CODPROVEEDOR),0) = 0 " & _
                          " BEGIN " & _
                          " SET @CONTADO = 1 " & _
                          " END "

            sql = sql & " IF @CONTADO > 0 " & _
                    " BEGIN " & _
                    " SET @CUENTADEBE = (SELECT CUEDIFCAMCOBRO FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                    " END " & _
                    " ELSE " & _
                    " BEGIN " & _
                    " SET @CUENTADEBE = (SELECT P.CODPLANCUENTA FROM DEVOLUCIONCOMPRA D INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = D.CODPROVEEDOR WHERE CODDEVOLUCION = @CODDEVOLUCION) " & _
                    " END "
            sql = sql & _
                        " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, " & _
                        " COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                        " VALUES (@CODDETASIENTO, @CODASIENTO, @CUENTADEBE, @COMENTARIOH, @IMPORTEDEBE, 0) " & _
                        " FETCH NEXT FROM CURSORDETALLEDEBE INTO @CUENTADEBE, @IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                        " END " & _
                        " CLOSE CURSORDETALLEDEBE " & _
                        " DEALLOCATE CURSORDETALLEDEBE " & _
                        " DECLARE @TIPO INT " & _
                        " /* Cursor Detalle HABER */ " & _
                        " DECLARE CURSORDETALLE CURSOR STATIC FOR " & _
                        " SELECT 1 AS TIPO, MAX(CS.CUENTAMERCADERIA) AS CUENTAMERCADERIA, " & _
                        " ISNULL((SELECT SUM(ROUND((COD.COSTOBRUTO * COD.CANTIDADDEVUELTA),@CANDECIMALES) * @COTIZACION1) " & _
                        " FROM DEVOLUCIONCOMPRADETALLE COD " & _
                        " INNER JOIN DEVOLUCIONCOMPRA CO ON CO.CODDEVOLUCION = COD.CODDEVOLUCION " & _
                        " INNER JOIN CUENTASUCURSAL CSP ON COD.CODPRODUCTO = CSP.CODPRODUCTO " & _
                        " AND CSP.CODSUCURSAL = @CODSUCURSAL " & _
                        " WHERE CSP.CUENTAMERCADERIA = CS.CUENTAMERCADERIA AND COD.CODDEVOLUCION = " & _
                        " @CODDEVOLUCION " & _
                        " AND COD.IVA = 0), 0) AS IMPORTEEXENTA, " & _
                        " ISNULL((SELECT SUM(ROUND(((COD.COSTOBRUTO * COD.CANTIDADDEVUELTA)), @CANDECIMALES) * @COTIZACION1) " & _
                        " FROM DEVOLUCIONCOMPRADETALLE COD " & _
                        " INNER JOIN IVA I ON COD.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = " & _
                        " @EMPRESA " & _
                        " INNER JOIN DEVOLUCIONCOMPRA CO ON CO.CODDEVOLUCION = COD.CODDEVOLUCION " & _
                        " INNER JOIN CUENTASUCURSAL CSP ON COD.CODPRODUCTO = CSP.CODPRODUCTO " & _
                        " AND CSP.CODSUCURSAL = @CODSUCURSAL " & _
                        " WHERE CSP.CUENTAMERCADERIA = CS.CUENTAMERCADERIA AND COD.CODDEVOLUCION = " & _
                        " @CODDEVOLUCION " & _
                        " AND COD.IVA <> 0), 0) - " & _
                       " ISNULL((SELECT SUM(ROUND(((COD.COSTOBRUTO * COD.CANTIDADDEVUELTA) / I.COHEFICIENTE * COD.IVA /100), @CANDECIMALES) * @COTIZACION1) " & _
                       " FROM DEVOLUCIONCOMPRADETALLE COD " & _
                        " INNER JOIN IVA I ON COD.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = " & _
                        " @EMPRESA " & _
                        " INNER JOIN DEVOLUCIONCOMPRA CO ON CO.CODDEVOLUCION = COD.CODDEVOLUCION " & _
                        " INNER JOIN CUENTASUCURSAL CSP ON COD.CODPRODUCTO = CSP.CODPRODUCTO " & _
                        " AND CSP.CODSUCURSAL = @CODSUCURSAL " & _
                        " WHERE CSP.CUENTAMERCADERIA = CS.CUENTAMERCADERIA AND COD.CODDEVOLUCION = " & _
                        " @CODDEVOLUCION " & _
                        " AND COD.IVA <> 0  ), 0) AS IMPORTEGRAVADA " & _
                        " FROM DEVOLUCIONCOMPRADETALLE CD " & _
                        " INNER JOIN CUENTASUCURSAL CS ON CD.CODPRODUCTO = CS.CODPRODUCTO " & _
                        " AND CS.CODSUCURSAL = @CODSUCURSAL " & _
                        " WHERE CD.CODDEVOLUCION = @CODDEVOLUCION " & _
                        " GROUP BY CS.CUENTAMERCADERIA " & _
                        " UNION ALL " & _
                        " SELECT 2 AS TIPO, " & _
                        " MAX(I.CUENTAHABER) AS CUENTAMERCADERIA, " & _
                        " 0 AS IMPORTEEXENTA, " & _
                        " SUM(ROUND((((COD.COSTOBRUTO * COD.CANTIDADDEVUELTA) / I.COHEFICIENTE) * COD.IVA / 100)," & _
                        "@CANDECIMALES) * @COTIZACION1) AS IMPORTEGRAVADA " & _
                        " FROM DEVOLUCIONCOMPRA C, DEVOLUCIONCOMPRADETALLE COD, PRODUCTOS P, IVA I " & _
                        " WHERE C.CODDEVOLUCION = COD.CODDEVOLUCION " & _
                        " AND COD.CODPRODUCTO = P.CODPRODUCTO " & _
                        " AND COD.IVA <> 0 " & _
                        " AND COD.IVA = I.PORCENTAJEIVA and I.CODEMPRESA = " & _
                        " @EMPRESA " & _
                        " AND C.CODDEVOLUCION = @CODDEVOLUCION " & _
                        " GROUP BY COD.CODDEVOLUCION, COD.IVA " & _
                        " ORDER BY TIPO " & _
                        " OPEN CURSORDETALLE " & _
                        " FETCH NEXT FROM CURSORDETALLE INTO @TIPO, @CUENTAHABER, @IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                        " WHILE @@FETCH_STATUS = 0 " & _
                        " BEGIN " & _
                        " SET @IMPORTEHABER = ROUND(@IMPORTEEXENTA + @IMPORTEGRAVADA,0) " & _
                        " SET @SUMADEBE = @SUMADEBE + @IMPORTEHABER " & _
                        " /*MOVIASIENTODET*/ " & _
                        " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                        " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, " & _
                        " COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                        " VALUES (@CODDETASIENTO, @CODASIENTO, @CUENTAHABER, @COMENTARIOH, 0, @IMPORTEHABER) " & _
                        " FETCH NEXT FROM CURSORDETALLE INTO @TIPO, @CUENTAHABER, @IMPORTEEXENTA, @IMPORTEGRAVADA " & _
                        " END " & _
                        " CLOSE CURSORDETALLE " & _
                        " DEALLOCATE CURSORDETALLE " & _
                        " /*MOVIASIENTODET - Haber*/ " & _
                        " UPDATE MOVIASIENTODET SET IMPORTEDEBE = @SUMADEBE " & _
                        " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTODEBE " & _
                        " SET @CODASIENTO = @CODASIENTO + 1 " & _
                        " FETCH NEXT FROM CURSORDEVOLUCION INTO @CODDEVOLUCION,@NUMDEVOLUCION,@CODMONEDA,@CODSUCURSAL, " & _
                        " @CODUSUARIO,@CODEMPRESA,@CODPROVEEDOR,@CODCOMPROBANTE, @FECHADEVOLUCION,@CUENTADEBE, " & _
                        " @IMPORTEEXENTA,@IMPORTEGRAVADA,@IMPORTEIVA, @IMPORTEDESCUENTO, @COTIZACION1, @COTIZACION2, @PROVEEDOR " & _
                        " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                        " END " & _
                        " CLOSE CURSORDEVOLUCION " & _
                        " DEALLOCATE CURSORDEVOLUCION " & _
                        " SELECT @CONTADOR AS CONTADOR "
        Else
            '****************************FIN DEVOLUCIONES DE COMPRAS****************************
        End If

        Try

            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegraDevolCompra")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader()

            Dim res As String = ""
            Dim contador As Long
            Try
                dr.Read()
                contador = dr.Item("CONTADOR")
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If contador = 0 Then
                res = "No existen comprobantes para la integración!"
            Else
                If detalleDevolucion = True Then
                    res = "Se han Integrado " & contador & " Comprobantes..."
                Else
                    res = "Registros Generados..."
                End If
            End If
            myTrans.Commit()

            Return res
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegraDevolCompra")
            Catch ex2 As Exception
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
