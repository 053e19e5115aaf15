Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class IntegracionContable

#Region "INTEGRACION DE COSTOS DE VENTAS"
    Public Function CostosDeVentas(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesCostos As String, ByVal Tipo As Byte) As String

        'FUNCION DE INTEGRACION 2.1 (COSTOS DE VENTAS)


        dt = New DataTable
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = dt.Rows(0).Item("Cotizacion1venta")
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")
        cotizacion2 = dt.Rows(0).Item("Cotizacion2venta")
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")


        sql = ""
        sql = " DECLARE @CODEMPRESA NUMERIC(9), @CODUSUARIO NUMERIC(9), @CODSUCURSAL NUMERIC(9) " & vbCrLf
        sql = sql & " DECLARE @CODASIENTO NUMERIC(25), @CODMODULO NUMERIC(9), @CODSISTEMAS NUMERIC(9) " & vbCrLf
        sql = sql & " DECLARE @CODMONEDAPRINCIPAL NUMERIC(9), @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5) " & vbCrLf
        sql = sql & " DECLARE @FECHAASIENTO VARCHAR(10), @CONTADOR NUMERIC(25), @CODCENTROCOSTO NUMERIC(9) " & vbCrLf
        sql = sql & " DECLARE @CANDECIMALESIMPORTE NUMERIC(9), @NUMMOVIMIENTO NUMERIC(18) " & vbCrLf
        sql = sql & " DECLARE @COLUMNA NUMERIC(9), @CODVENTA NUMERIC(18), @CODVEN NUMERIC(18), @NUMVENTA NUMERIC(18) " & vbCrLf
        sql = sql & " DECLARE @FECHAVENTA DATETIME, @CODMONEDA NUMERIC(9), @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & vbCrLf
        sql = sql & " DECLARE @IMPORTE NUMERIC(18,5), @CODPLANCUENTA NUMERIC(25) " & vbCrLf
        sql = sql & " DECLARE @PRIMERO NUMERIC(9), @FECHA DATETIME, @CODDETASIENTO NUMERIC(18) " & vbCrLf
        sql = sql & " DECLARE @COMENTARIOD VARCHAR(80), @MES INT, @ORDENMES INT, @ULTIMODIA INT, @DESSUCURSALPERTENECE VARCHAR(80), @SUCURSALPERTENECE NUMERIC(9) " & vbCrLf
        sql = sql & " DECLARE @SUMADEBE AS NUMERIC(18,5), @SUMAHABER AS NUMERIC(18,5), @DIFERENCIA AS NUMERIC(18,5) " & vbCrLf
        sql = sql & " DECLARE @ULTIMALINEADEBE INT, @ULTIMALINEAHABER INT " & vbCrLf
        sql = sql & " SET @CONTADOR = 0 " & vbCrLf
        sql = sql & " SET @CODEMPRESA = " & codEmpresa & " " & vbCrLf
        sql = sql & " SET @CODUSUARIO =  " & codUsuario & " " & vbCrLf
        sql = sql & " SET @CODCENTROCOSTO =  " & CodCentroCosto & " " & vbCrLf
        sql = sql & " SET @CANDECIMALESIMPORTE = " & candecimalesimporte & " " & vbCrLf
        sql = sql & " SET @CODMONEDAPRINCIPAL =   " & codMonedaPrincipal & " " & vbCrLf
        sql = sql & " SET @COTIZACION1P =  " & cotizacion1 & " " & vbCrLf
        sql = sql & " SET @COTIZACION2P =  " & cotizacion2 & " " & vbCrLf
        sql = sql & " SET @CODSUCURSAL =  " & CodSucursal & " " & vbCrLf
        sql = sql & " DECLARE CURSORCOSTOS CURSOR  FOR " & vbCrLf
        sql = sql & " SELECT 1 AS COLUMNA, MAX(V.CODSUCURSAL) AS CODSUCURSAL, MAX(V.CODVENTA) AS CODVENTA, " & vbCrLf
        sql = sql & " RTRIM(MAX(V.NUMVENTA)) AS NUMVENTA, CAST(MAX(V.FECHAVENTA) AS DATETIME) AS FECHAVENTA, " & vbCrLf
        sql = sql & " MAX(V.CODMONEDA) AS CODMONEDA, SUM(VD.CANTIDADVENTA * VD.COSTOPROMEDIO * V.COTIZACION1) AS IMPORTE, " & vbCrLf
        sql = sql & " CS.CUENTACOSTO AS CODPLANCUENTA, YEAR(MAX(V.FECHAVENTA)) * 100 + MONTH(MAX(V.FECHAVENTA)) AS MES " & vbCrLf
        sql = sql & " FROM VENTAS V " & vbCrLf
        sql = sql & " INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA " & vbCrLf
        sql = sql & " INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf
        sql = sql & " INNER JOIN CUENTASUCURSAL CS ON CS.CODSUCURSAL = S.CODSUCURSAL AND CS.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " & vbCrLf
        sql = sql & " WHERE V.CODEMPRESA = @CODEMPRESA " & vbCrLf
        sql = sql & " AND CS.CUENTAMERCADERIA IS NOT NULL AND TC.OTROS=0 " & vbCrLf
        sql = sql & " AND CS.CUENTACOSTO IS NOT NULL " & vbCrLf
        sql = sql & " " & condicionesCostos & " " & vbCrLf
        sql = sql & " AND V.ESTADO = 0 " & vbCrLf
        sql = sql & " /*AND ISNULL((SELECT (M.CODVENTA) FROM MOVIASIENTOMOVI M WHERE M.CODVENTA = V.CODVENTA),0) = 0 */ " & vbCrLf
        sql = sql & " AND (SELECT COUNT(VE.CODVENTA) FROM VENTAS VE , MOVIASIENTOMOVI M WHERE M.CODVENTA = VE.CODVENTA AND VE.CODVENTA = V.CODVENTA)=0 " & vbCrLf
        sql = sql & " GROUP BY YEAR(V.FECHAVENTA), MONTH(V.FECHAVENTA), CS.CUENTACOSTO " & vbCrLf
        sql = sql & " UNION ALL " & vbCrLf
        sql = sql & " SELECT 2 AS COLUMNA, MAX(V.CODSUCURSAL) AS CODSUCURSAL, MAX(V.CODVENTA) AS CODVENTA, " & vbCrLf
        sql = sql & " RTRIM(MAX(V.NUMVENTA)) AS NUMVENTA, CAST(MAX(V.FECHAVENTA) AS DATETIME) AS FECHAVENTA, " & vbCrLf
        sql = sql & " MAX(V.CODMONEDA) AS CODMONEDA, SUM(VD.CANTIDADVENTA * VD.COSTOPROMEDIO * V.COTIZACION1) AS IMPORTE, " & vbCrLf
        sql = sql & " CS.CUENTAMERCADERIA AS CODPLANCUENTA, YEAR(MAX(V.FECHAVENTA)) * 100 + MONTH(MAX(V.FECHAVENTA)) AS MES " & vbCrLf
        sql = sql & " FROM VENTAS V " & vbCrLf
        sql = sql & " INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA " & vbCrLf
        sql = sql & " INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf
        sql = sql & " INNER JOIN CUENTASUCURSAL CS ON CS.CODSUCURSAL = S.CODSUCURSAL AND CS.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " & vbCrLf
        sql = sql & " WHERE V.CODEMPRESA = @CODEMPRESA AND TC.OTROS = 0 " & vbCrLf
        sql = sql & " AND CS.CUENTAMERCADERIA IS NOT NULL " & vbCrLf
        sql = sql & " AND CS.CUENTACOSTO IS NOT NULL " & vbCrLf
        sql = sql & " " & condicionesCostos & " " & vbCrLf
        sql = sql & " AND V.ESTADO = 0 " & vbCrLf
        sql = sql & " /* AND ISNULL((SELECT (M.CODVENTA) FROM MOVIASIENTOMOVI M WHERE M.CODVENTA = V.CODVENTA),0) = 0 */ " & vbCrLf
        sql = sql & " AND (SELECT COUNT(VE.CODVENTA) FROM VENTAS VE , MOVIASIENTOMOVI M WHERE M.CODVENTA = VE.CODVENTA AND VE.CODVENTA = V.CODVENTA)=0 " & vbCrLf
        sql = sql & " GROUP BY YEAR(V.FECHAVENTA), MONTH(V.FECHAVENTA), CS.CUENTAMERCADERIA " & vbCrLf
        sql = sql & " ORDER BY MES, COLUMNA, CODPLANCUENTA " & vbCrLf
        sql = sql & " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) FROM MOVIASIENTO) " & vbCrLf
        sql = sql & " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) FROM MOVIASIENTO) " & vbCrLf
        sql = sql & " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '2' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf
        sql = sql & " SET @CODMODULO =  " & CodModulo & " " & vbCrLf
        sql = sql & " OPEN CURSORCOSTOS " & vbCrLf
        sql = sql & " FETCH NEXT FROM CURSORCOSTOS INTO @COLUMNA, @CODSUCURSAL, @CODVENTA, @NUMVENTA, @FECHAVENTA, @CODMONEDA, @IMPORTE, @CODPLANCUENTA, @ORDENMES " & vbCrLf
        sql = sql & " SET @PRIMERO = 0 " & vbCrLf
        sql = sql & " SET @SUMADEBE = 0 " & vbCrLf
        sql = sql & " SET @SUMAHABER = 0 " & vbCrLf
        sql = sql & " SET @DIFERENCIA = 0 " & vbCrLf
        sql = sql & " SET @MES = YEAR(@FECHAVENTA) * 100 + MONTH(@FECHAVENTA) " & vbCrLf
        sql = sql & " WHILE @@FETCH_STATUS = 0 " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " IF @MES <> YEAR(@FECHAVENTA) * 100 + MONTH(@FECHAVENTA) " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " SET @PRIMERO = 0 " & vbCrLf
        sql = sql & " IF @SUMADEBE > @SUMAHABER " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " SET @DIFERENCIA = @SUMADEBE  - @SUMAHABER " & vbCrLf
        sql = sql & " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & vbCrLf
        sql = sql & " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEAHABER " & vbCrLf
        sql = sql & " END " & vbCrLf
        sql = sql & " IF @SUMADEBE < @SUMAHABER " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " SET @DIFERENCIA = @SUMAHABER  - @SUMADEBE " & vbCrLf
        sql = sql & " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & vbCrLf
        sql = sql & " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEADEBE " & vbCrLf
        sql = sql & " END " & vbCrLf
        sql = sql & " SET @SUMADEBE = 0 " & vbCrLf
        sql = sql & " SET @SUMAHABER = 0 " & vbCrLf
        sql = sql & " SET @DIFERENCIA = 0 " & vbCrLf
        sql = sql & " END " & vbCrLf

        sql = sql & " IF @PRIMERO = 0 " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " SET @CODASIENTO = @CODASIENTO + 1 " & vbCrLf
        sql = sql & " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & vbCrLf
        sql = sql & " SET @ULTIMODIA = DBO.FNULTIMODIAMES(MONTH(@FECHAVENTA),YEAR(@FECHAVENTA)) " & vbCrLf
        sql = sql & " SET @FECHAASIENTO = CONVERT(VARCHAR, @ULTIMODIA) + '/' + CONVERT(VARCHAR, MONTH(@FECHAVENTA)) + '/' + CONVERT(VARCHAR, YEAR(@FECHAVENTA)) " & vbCrLf
        sql = sql & " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & vbCrLf
        sql = sql & " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2, CODASIENTOCONTA) " & vbCrLf
        sql = sql & " VALUES(@CODASIENTO, @CODSUCURSAL, @CODSISTEMAS, @CODMODULO, @CODUSUARIO, @CODEMPRESA, " & vbCrLf
        sql = sql & " @CODCENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @CODMONEDAPRINCIPAL, CAST(@FECHAASIENTO AS DATETIME), @COTIZACION1P, @COTIZACION2P, NULL) " & vbCrLf
        sql = sql & " SET @CODDETASIENTO = 1 " & vbCrLf

        sql = sql & " SET @COMENTARIOD = 'Costos de Ventas de '  + DATENAME(MONTH, @FECHAVENTA) " & vbCrLf
        sql = sql & " SET @MES = YEAR(@FECHAVENTA) * 100 + MONTH(@FECHAVENTA) " & vbCrLf

        sql = sql & " DECLARE CURSORMOVIASIENTOMOVI CURSOR  FOR " & vbCrLf
        sql = sql & " SELECT  DISTINCT V.CODVENTA AS CODVENTA " & vbCrLf
        sql = sql & " FROM VENTAS V " & vbCrLf
        sql = sql & " INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA " & vbCrLf
        sql = sql & " INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf
        sql = sql & " INNER JOIN CUENTASUCURSAL CS ON CS.CODSUCURSAL = S.CODSUCURSAL AND CS.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & " WHERE V.CODEMPRESA = @CODEMPRESA " & vbCrLf
        sql = sql & " " & condicionesCostos & " " & vbCrLf
        sql = sql & " AND CS.CUENTAMERCADERIA IS NOT NULL " & vbCrLf
        sql = sql & " AND CS.CUENTACOSTO IS NOT NULL " & vbCrLf
        sql = sql & " AND YEAR(V.FECHAVENTA) * 100 + MONTH(V.FECHAVENTA) = @MES " & vbCrLf
        sql = sql & " AND V.ESTADO = 0 " & vbCrLf
        sql = sql & " AND ISNULL((SELECT (M.CODVENTA) FROM MOVIASIENTOMOVI M WHERE M.CODVENTA = V.CODVENTA),0) = 0 " & vbCrLf
        sql = sql & " OPEN CURSORMOVIASIENTOMOVI " & vbCrLf
        sql = sql & " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODVEN " & vbCrLf
        sql = sql & " WHILE @@FETCH_STATUS = 0 " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " INSERT INTO MOVIASIENTOMOVI(CODVENTA, CODASIENTO) " & vbCrLf
        sql = sql & " VALUES(@CODVEN, @CODASIENTO) " & vbCrLf
        sql = sql & " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODVEN " & vbCrLf
        sql = sql & " END " & vbCrLf
        sql = sql & " CLOSE CURSORMOVIASIENTOMOVI " & vbCrLf
        sql = sql & " DEALLOCATE CURSORMOVIASIENTOMOVI " & vbCrLf
        sql = sql & " END " & vbCrLf

        sql = sql & " IF @COLUMNA = 1  AND ROUND(@IMPORTE,0) > 0 " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf
        sql = sql & " VALUES (@CODDETASIENTO, @CODASIENTO, @CODPLANCUENTA, @COMENTARIOD, ROUND(@IMPORTE,0), 0) " & vbCrLf
        sql = sql & " SET @ULTIMALINEADEBE = @CODDETASIENTO " & vbCrLf
        sql = sql & " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " & vbCrLf
        sql = sql & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf
        sql = sql & " END " & vbCrLf

        sql = sql & " IF @COLUMNA = 2  AND ROUND(@IMPORTE,0) > 0 " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf
        sql = sql & " VALUES (@CODDETASIENTO, @CODASIENTO, @CODPLANCUENTA, @COMENTARIOD, 0, ROUND(@IMPORTE,0)) " & vbCrLf
        sql = sql & " SET @ULTIMALINEAHABER = @CODDETASIENTO " & vbCrLf
        sql = sql & " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " & vbCrLf
        sql = sql & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf
        sql = sql & " END " & vbCrLf

        sql = sql & " SET @PRIMERO = @PRIMERO + 1 " & vbCrLf
        sql = sql & " SET @CONTADOR = @CONTADOR + 1 " & vbCrLf
        sql = sql & " FETCH NEXT FROM CURSORCOSTOS INTO @COLUMNA,@CODSUCURSAL, @CODVENTA, @NUMVENTA, @FECHAVENTA, @CODMONEDA, @IMPORTE, @CODPLANCUENTA, @ORDENMES " & vbCrLf
        sql = sql & " END " & vbCrLf
        sql = sql & " CLOSE CURSORCOSTOS " & vbCrLf
        sql = sql & " DEALLOCATE CURSORCOSTOS " & vbCrLf
        sql = sql & " IF @CONTADOR > 0 " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " IF @SUMADEBE > @SUMAHABER " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " SET @DIFERENCIA = @SUMADEBE  - @SUMAHABER " & vbCrLf
        sql = sql & " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & vbCrLf
        sql = sql & " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEAHABER " & vbCrLf
        sql = sql & " END " & vbCrLf
        sql = sql & " IF @SUMADEBE < @SUMAHABER " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " SET @DIFERENCIA = @SUMAHABER  - @SUMADEBE " & vbCrLf
        sql = sql & " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & vbCrLf
        sql = sql & " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEADEBE " & vbCrLf
        sql = sql & " END " & vbCrLf
        sql = sql & " SET @SUMADEBE = 0 " & vbCrLf
        sql = sql & " SET @SUMAHABER = 0 " & vbCrLf
        sql = sql & " SET @DIFERENCIA = 0 " & vbCrLf
        sql = sql & " DECLARE CURSORMOVIASIENTOMOVI CURSOR  FOR " & vbCrLf
        sql = sql & " SELECT  DISTINCT V.CODVENTA AS CODVENTA " & vbCrLf
        sql = sql & " FROM VENTAS V " & vbCrLf
        sql = sql & " INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA " & vbCrLf
        sql = sql & " INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf
        sql = sql & " INNER JOIN CUENTASUCURSAL CS ON CS.CODSUCURSAL = S.CODSUCURSAL AND CS.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & " WHERE V.CODEMPRESA = @CODEMPRESA " & vbCrLf
        sql = sql & " " & condicionesCostos & " " & vbCrLf
        sql = sql & " AND CS.CUENTAMERCADERIA IS NOT NULL " & vbCrLf
        sql = sql & " AND CS.CUENTACOSTO IS NOT NULL " & vbCrLf
        sql = sql & " AND YEAR(V.FECHAVENTA) * 100 + MONTH(V.FECHAVENTA) = @MES " & vbCrLf
        sql = sql & " AND V.ESTADO = 0 " & vbCrLf
        sql = sql & " AND ISNULL((SELECT (M.CODVENTA) FROM MOVIASIENTOMOVI M WHERE M.CODVENTA = V.CODVENTA),0) = 0 " & vbCrLf
        sql = sql & " OPEN CURSORMOVIASIENTOMOVI " & vbCrLf
        sql = sql & " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODVEN " & vbCrLf
        sql = sql & " WHILE @@FETCH_STATUS = 0 " & vbCrLf
        sql = sql & " BEGIN " & vbCrLf
        sql = sql & " INSERT INTO MOVIASIENTOMOVI(CODVENTA, CODASIENTO) " & vbCrLf
        sql = sql & " VALUES(@CODVEN, @CODASIENTO) " & vbCrLf
        sql = sql & " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODVEN " & vbCrLf
        sql = sql & " END " & vbCrLf
        sql = sql & " CLOSE CURSORMOVIASIENTOMOVI " & vbCrLf
        sql = sql & " DEALLOCATE CURSORMOVIASIENTOMOVI " & vbCrLf
        sql = sql & " END " & vbCrLf
        sql = sql & " SELECT @CONTADOR AS CONTADOR " & vbCrLf

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionCostoVenta")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 600000000
            dr = cmd.ExecuteReader()
            Dim cantidad As Long
            Dim NOinserto As String = ""

            Try
                dr.Read()
                cantidad = dr.Item("CONTADOR")

            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If cantidad = 0 Then
                NOinserto = "No existen comprobantes para la integración!"
            Else
                If detalleDevolucion = True Then
                    NOinserto = "Se han Integrado " & cantidad & " Comprobantes..."
                Else
                    NOinserto = "Registros Generados..."
                End If
            End If

            myTrans.Commit()
            Return NOinserto

        Catch ex As Exception
            MsgBox(ex.ToString)

            Try
                myTrans.Rollback("IntegracionCostoVenta")
            Catch ex1 As Exception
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

#End Region

End Class
