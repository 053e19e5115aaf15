Option Strict Off
Option Explicit On

Imports BD
Imports System.data.sqlclient
Imports SentLibroVentas.LibroVentas
Imports SentLibroCompra.LibroCompras
Imports SentParametros.Parametros
Imports Funcion.Funcion


Partial Public Class IntegracionContable

#Region "LIQUIDACION"

    Function LiquidacionMensual(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesLiquidacion As String, ByVal Tipo As Byte) As String

        Dim contador As Long

        dt = New DataTable
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = dt.Rows(0).Item("Cotizacion1venta")
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")
        cotizacion2 = dt.Rows(0).Item("Cotizacion2venta")
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")
        sql = ""
        sql = " DECLARE @CODCIERRE NUMERIC(18),@CODMONEDA NUMERIC(18) " _
        & " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " _
        & " DECLARE @FECHADESDE DATETIME, @FECHAHASTA DATETIME " _
        & " DECLARE @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " _
        & " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " _
        & " DECLARE @CENTROCOSTO NUMERIC(18) " _
        & " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " _
        & " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " _
        & " DECLARE @CODASIENTO NUMERIC(18) " _
        & " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " _
        & " DECLARE @MONEDAPRINCIPAL NUMERIC(18) " _
        & " DECLARE @NUMMOVIMIENTO NUMERIC(18) " _
        & " DECLARE @CODSISTEMAS NUMERIC(18) " _
        & " DECLARE @CODMODULO NUMERIC(18) " _
        & " DECLARE @CODDETASIENTO NUMERIC(18) " _
        & " DECLARE @CUENTA NUMERIC(18) " _
        & " DECLARE @IMPORTE NUMERIC(18,5) " _
        & " DECLARE @CONTADOR NUMERIC(18) " _
        & " DECLARE @ORDEN INT " _
        & " DECLARE @SUCURSAL NUMERIC(9) " _
        & " DECLARE @ULTIMALINEADEBE NUMERIC(9), @ULTIMALINEAHABER NUMERIC(9), @DIFERENCIA NUMERIC(18,5) " _
        & " DECLARE @SUMADEBE NUMERIC(18,5), @SUMAHABER  NUMERIC(18,5) " _
        & " SET @CONTADOR = 0 " _
        & " SET @EMPRESA =   " & codEmpresa & " " _
        & " SET @USUARIO =    " & codUsuario & "  " _
        & " SET @CENTROCOSTO = " & CodCentroCosto & " " _
        & " SET @CANDECIMALESIMPORTE =  " & candecimalesimporte & " " _
        & " SET @MONEDAPRINCIPAL =  " & codMonedaPrincipal & " " _
        & " SET @COTIZACION1P =  " & cotizacion1 & " " _
        & " SET @COTIZACION2P =  " & cotizacion2 & " " _
        & " SET @SUCURSAL =  (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '001' AND CODEMPRESA = @EMPRESA) " _
        & " /*LIQUIDACION DE SUELDO*/ " _
        & " DECLARE CURSORLIQUIDACION CURSOR STATIC FOR " _
        & " SELECT PC.CODCIERRE AS CODCIERRE, " _
        & " CAST(MAX(PC.FECHADESDE) AS DATETIME) AS FECHADESDE, " _
        & " CAST(MAX(PC.FECHAHASTA) AS DATETIME) AS FECHAHASTA, " _
        & " MAX(PC.CODMONEDA) AS CODMONEDA, " _
        & " MAX(PC.COTIZACION1) AS COTIZACION1, " _
        & " MAX(PC.COTIZACION2) AS COTIZACION2 " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " WHERE PC.CODEMPRESA = @EMPRESA " _
        & " " & condicionesLiquidacion & " " _
        & " AND E.CUENTASUELDO IS NOT NULL " _
        & " AND E.CUENTAEXTRAS IS NOT NULL " _
        & " AND E.CUENTAPREAVISO IS NOT NULL " _
        & " AND E.CUENTAINDEMNIZACION IS NOT NULL " _
        & " AND E.CUENTAVACACION IS NOT NULL " _
        & " AND E.CUENTAAPORTE IS NOT NULL " _
        & " AND E.CUENTACOMISION IS NOT NULL " _
        & " AND E.CUENTAAGUINALDO IS NOT NULL " _
        & " AND E.CUENTAADELANTO IS NOT NULL " _
        & " AND (SELECT COUNT(MA.CODCIERRESUELDO) FROM MOVIASIENTOMOVI MA WHERE MA.CODCIERRESUELDO = PC.CODCIERRE) = 0 " _
        & " AND PC.CODLIQUIDACION IN(1) " _
        & " GROUP BY PC.CODCIERRE " _
        & " ORDER BY FECHAHASTA, CODCIERRE " _
        & " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " _
        & " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " _
        & " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '11' AND CODEMPRESA = @EMPRESA) " _
        & " SET @CODMODULO = " & CodModulo & "  " _
        & " OPEN CURSORLIQUIDACION " _
        & " FETCH NEXT FROM CURSORLIQUIDACION INTO @CODCIERRE, @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2 " _
        & " WHILE @@FETCH_STATUS = 0 " _
        & " BEGIN " _
        & " SET @CONTADOR = @CONTADOR + 1 " _
        & " SET @SUMADEBE = 0 " _
        & " SET @SUMAHABER = 0 " _
        & " SET @DIFERENCIA = 0 " _
        & " SELECT @DECIMALES = DECIMALES FROM MONEDA WHERE " _
        & " CODMONEDA = @CODMONEDA AND CODEMPRESA = @EMPRESA " _
        & " IF @DECIMALES = 0 " _
        & " BEGIN " _
        & " SET @CANDECIMALES = 0 " _
        & " END " _
        & " ELSE " _
        & " BEGIN " _
        & " SET @CANDECIMALES = @CANDECIMALESIMPORTE " _
        & " END " _
        & " /*MOVIASIENTO*/ " _
        & " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " _
        & " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " _
        & " VALUES(@CODASIENTO,@SUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " _
        & " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@CODMONEDA,@FECHAHASTA,@COTIZACION1,@COTIZACION2) " _
        & " SET @CODDETASIENTO = 0 " _
        & " SET @COMENTARIOD = SUBSTRING('Liquidación del ' + CONVERT(VARCHAR(10),@FECHADESDE,103) + ' al ' + CONVERT(VARCHAR(10),@FECHAHASTA,103),1,80) " _
        & " SET @COMENTARIOH = SUBSTRING('Liquidación del ' + CONVERT(VARCHAR(10),@FECHADESDE,103) + ' al ' + CONVERT(VARCHAR(10),@FECHAHASTA,103),1,80) " _
        & " /*MOVIASIENTOMOVI*/ " _
        & " INSERT INTO MOVIASIENTOMOVI(CODCIERRESUELDO, CODASIENTO) " _
        & " VALUES(@CODCIERRE, @CODASIENTO) " _
        & " DECLARE CURSORDETALLE CURSOR STATIC FOR " _
        & " /* DEBE - SUELDO */ " _
        & " SELECT 1 AS ORDEN,max(E.CUENTASUELDO) AS CUENTA, " _
        & " ROUND(SUM(ISNULL(PC.IMPORTE,0) * PC.COTIZACION1),0)  - ISNULL((SELECT SUM(C.IMPORTE) FROM PROCESOCIERRE C " _
        & " INNER JOIN EMPLEADO EE ON EE.CODEMPLEADO = C.CODEMPLEADO " _
        & " WHERE C.CODCIERRE = @CODCIERRE " _
        & " AND C.SUMARESTA = 0 " _
        & " And EE.CUENTASUELDO = E.CUENTASUELDO " _
        & " AND (C.CODTIPOMOV = (SELECT MOVI1 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /* AUSENCIAS */ OR C.CODTIPOMOV = (SELECT MOVI18 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA))),0) /* REPOSO */ /* - ISNULL((SELECT SUM(C.IMPORTE) FROM PROCESOCIERRE C " _
        & " INNER JOIN EMPLEADO EE ON EE.CODEMPLEADO = C.CODEMPLEADO " _
        & " WHERE C.CODCIERRE = @CODCIERRE " _
        & " AND C.SUMARESTA = 0 " _
        & " And EE.CUENTASUELDO = E.CUENTASUELDO " _
        & " AND C.CODTIPOMOV <> (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
        & " AND C.CODTIPOMOV <> (SELECT MOVI15 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA)),0) */ /* IPS */ " _
        & " +  ISNULL((SELECT SUM(C.IMPORTE) FROM PROCESOCIERRE C " _
        & " INNER JOIN EMPLEADO EE ON EE.CODEMPLEADO = C.CODEMPLEADO " _
        & " WHERE C.CODCIERRE = @CODCIERRE " _
        & " AND C.SUMARESTA = 1 " _
        & " And EE.CUENTASUELDO = E.CUENTASUELDO " _
        & " AND C.CODTIPOMOV NOT IN ((SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), " _
        & " (SELECT MOVI2 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*HORAS EXTRAS*/ " _
        & " (SELECT MOVI3 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*HORAS EXTRAS*/ " _
        & " (SELECT MOVI17 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*PRE AVISO */ " _
        & " (SELECT MOVI7 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*SUELDO*/ " _
        & " (SELECT MOVI6 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) , /*AGUINALDO*/ " _
        & " (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " _
        & " AND NUMTIPOMOV = '6'), /*AGUI. PROPOR*/ " _
        & " (SELECT MOVI5 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA), /*VACA*/ " _
        & " (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " _
        & " AND NUMTIPOMOV = '8'), " _
        & " (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " _
        & " AND NUMTIPOMOV = '40'),  " _
        & " /*VACA PROP. - VACA CAUSADAS*/ " _
        & " (SELECT MOVI16 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA))),0) /* IMNDEM */ " _
        & " AS IMPORTE " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " WHERE PC.CODCIERRE = @CODCIERRE " _
        & " AND PC.CODTIPOMOV = (SELECT MOVI7 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*Sueldos */ " _
        & " GROUP BY E.CUENTASUELDO " _
        & " UNION ALL /*Horas Extras*/ " _
        & " SELECT 1 AS ORDEN, E.CUENTAEXTRAS AS CUENTA, " _
        & " ROUND(SUM(ISNULL(PC.IMPORTE,0) * PC.COTIZACION1),0) AS IMPORTE " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " WHERE PC.CODCIERRE = @CODCIERRE " _
        & " AND PC.CODTIPOMOV IN " _
        & " (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODTIPOMOV = (SELECT MOVI2 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
        & " OR CODTIPOMOV = (SELECT MOVI3 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA)) /*Horas Extras */ " _
        & " GROUP BY E.CUENTAEXTRAS " _
        & " UNION ALL /*Pre - Aviso*/ " _
        & " SELECT 1 AS ORDEN, E.CUENTAPREAVISO AS CUENTA, " _
        & " ROUND(SUM(ISNULL(PC.IMPORTE,0) * PC.COTIZACION1),0) AS IMPORTE " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " WHERE PC.CODCIERRE = @CODCIERRE " _
        & " AND PC.CODTIPOMOV = (SELECT MOVI17 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*Pre - Aviso*/ " _
        & " GROUP BY E.CUENTAPREAVISO " _
        & " UNION ALL /*Imndenizacion*/ " _
        & " SELECT 1 AS ORDEN, E.CUENTAINDEMNIZACION AS CUENTA, " _
        & " ROUND(SUM(ISNULL(PC.IMPORTE,0) * PC.COTIZACION1),0) AS IMPORTE " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " WHERE PC.CODCIERRE = @CODCIERRE " _
        & " AND PC.CODTIPOMOV = (SELECT MOVI16 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*Imndenizacion*/ " _
        & " GROUP BY E.CUENTAINDEMNIZACION " _
        & " UNION ALL " _
        & " /*Aguinaldo */ " _
        & " SELECT 1 AS ORDEN, E.CUENTAAGUINALDO AS CUENTA, " _
        & " ROUND(SUM(PC.IMPORTE * PC.COTIZACION1),0) AS IMPORTE " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " WHERE PC.CODCIERRE = @CODCIERRE " _
        & " AND (PC.CODTIPOMOV = (SELECT MOVI6 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
        & " OR PC.CODTIPOMOV = (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " _
        & " AND NUMTIPOMOV = '6') ) /*Aguinaldo - Aguinaldo Proporcional*/ " _
        & " GROUP BY E.CUENTAAGUINALDO " _
        & " UNION ALL " _
        & " /*Vacaciones */ " _
        & " SELECT 1 AS ORDEN, E.CUENTAVACACION AS CUENTA, " _
        & " ROUND(SUM(PC.IMPORTE * PC.COTIZACION1),0) AS IMPORTE " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " WHERE PC.CODCIERRE = @CODCIERRE " _
        & " AND (PC.CODTIPOMOV = (SELECT MOVI5 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
        & " OR PC.CODTIPOMOV = (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " _
        & " AND NUMTIPOMOV = '8') " _
        & " OR PC.CODTIPOMOV = (SELECT CODTIPOMOV FROM TIPOMOVIMIENTOSUELDO WHERE CODEMPRESA = @EMPRESA " _
        & " AND NUMTIPOMOV = '40')) /*Vacaciones - Vacaciones Proporcionales - VACA CAUSADAS*/ " _
        & " GROUP BY E.CUENTAVACACION " _
        & " UNION ALL " _
        & " /*Aporte IPS*/ " _
        & " SELECT 1 AS ORDEN, E.CUENTAAPORTE AS CUENTA, " _
        & " ROUND(SUM((PC.NETO * 0.165) * PC.COTIZACION1),0) AS IMPORTE " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " WHERE PC.CODCIERRE = @CODCIERRE " _
        & " AND PC.CODTIPOMOV = (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
        & " GROUP BY E.CUENTAAPORTE " _
        & " /*Haber*/ " _
        & " UNION ALL " _
        & " /*Aporte IPS*/ " _
        & " SELECT 2 AS ORDEN, TM.CODPLANCUENTAS AS CUENTA, " _
        & " ROUND(SUM((PC.NETO * 0.255) * PC.COTIZACION1),0) AS IMPORTE " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " INNER JOIN TIPOMOVIMIENTOSUELDO TM ON PC.CODTIPOMOV = TM.CODTIPOMOV " _
        & " WHERE PC.CODCIERRE = @CODCIERRE " _
        & " AND PC.CODTIPOMOV = (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
        & " GROUP BY TM.CODPLANCUENTAS " _
        & " UNION ALL " _
        & " /*Adelanto de sueldo en Cierre de Sueldo */ " _
        & " SELECT 2 AS ORDEN, E.CUENTAADELANTO AS CUENTA, " _
        & " ROUND(SUM(PC.IMPORTE * PC.COTIZACION1),0)  + ISNULL((SELECT SUM(C.IMPORTE) FROM PROCESOCIERRE C " _
        & " INNER JOIN EMPLEADO EE ON EE.CODEMPLEADO = C.CODEMPLEADO " _
        & " WHERE C.CODCIERRE = @CODCIERRE " _
        & " AND C.SUMARESTA = 0 " _
        & " And EE.CUENTAADELANTO = E.CUENTAADELANTO " _
        & " AND C.CODTIPOMOV <> (SELECT MOVI1 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*AUSENCIAS*/ " _
        & " AND C.CODTIPOMOV <> (SELECT MOVI15 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*ADELANTO */ " _
        & " AND C.CODTIPOMOV <> (SELECT MOVI8 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*IPS*/ " _
        & " AND C.CODTIPOMOV <> (SELECT MOVI18 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) /*REPOSO*/ " _
        & " ),0) /* IPS */ " _
        & " AS IMPORTE " _
        & " FROM PROCESOCIERRE PC " _
        & " INNER JOIN EMPLEADO E ON PC.CODEMPLEADO = E.CODEMPLEADO " _
        & " WHERE PC.CODCIERRE = @CODCIERRE " _
        & " AND PC.CODTIPOMOV = (SELECT MOVI15 FROM SUELDOCONFIG WHERE CODEMPRESA = @EMPRESA) " _
        & " GROUP BY E.CUENTAADELANTO " _
        & " UNION ALL /*Forma de Pago Efectivo*/ " _
        & " SELECT 2 AS ORDEN, TE.CODPLANCUENTA AS CUENTA, " _
        & " SUM(IMPORTE) AS IMPORTE FROM LIQUIDACIONFORMAPAGO LQ " _
        & " INNER JOIN TIPOEGRESO TE ON TE.CODTIPOEGRESO = LQ.CODTIPOEGRESO " _
        & " WHERE LQ.FECHADESDE = @FECHADESDE " _
        & " AND LQ.FECHAHASTA = @FECHAHASTA " _
        & " GROUP BY TE.CODPLANCUENTA " _
        & " UNION ALL /*Forma de Pago Banco*/ " _
        & " SELECT 2 AS ORDEN, TP.CODPLANCUENTA AS CUENTA, " _
        & " SUM(IMPORTE) AS IMPORTE FROM LIQUIDACIONFORMAPAGO LQ " _
        & " INNER JOIN CUENTABANCARIA CB ON CB.NUMCUENTA = LQ.NUMCUENTA AND CB.CODBANCO = LQ.CODBANCO " _
        & " INNER JOIN TIPOPAGO TP ON LQ.CODTIPOPAGO = TP.CODTIPOPAGO " _
        & " WHERE LQ.FECHADESDE = @FECHADESDE " _
        & " AND LQ.FECHAHASTA = @FECHAHASTA " _
        & " GROUP BY TP.CODPLANCUENTA " _
        & " ORDER BY ORDEN " _
        & " OPEN CURSORDETALLE " _
        & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " _
        & " WHILE @@FETCH_STATUS = 0 " _
        & " BEGIN " _
        & " IF @ORDEN = 1 " _
        & " BEGIN " _
        & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " _
        & " SET @ULTIMALINEADEBE =  @CODDETASIENTO " _
        & " SET @SUMADEBE =  @SUMADEBE + @IMPORTE " _
        & " /*MoviAsientoDet Debe */ " _
        & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " _
        & " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOD, @IMPORTE, 0) " _
        & " END " _
        & " ELSE " _
        & " BEGIN " _
        & " SET @CODDETASIENTO = @CODDETASIENTO + 1 " _
        & " SET @ULTIMALINEAHABER =  @CODDETASIENTO " _
        & " SET @SUMAHABER =  @SUMAHABER + @IMPORTE " _
        & " /*MoviAsientoDet Haber */ " _
        & " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " _
        & " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOH,0, @IMPORTE) " _
        & " END " _
        & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " _
        & " END " _
        & " CLOSE CURSORDETALLE " _
        & " DEALLOCATE CURSORDETALLE " _
        & " IF @SUMADEBE > @SUMAHABER " _
        & " BEGIN " _
        & " SET @DIFERENCIA = @SUMADEBE - @SUMAHABER " _
        & " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA WHERE CODASIENTO = @CODASIENTO " _
        & " AND CODDETASIENTO = @ULTIMALINEAHABER " _
        & " END " _
        & " IF @SUMAHABER > @SUMADEBE " _
        & " BEGIN " _
        & " SET @DIFERENCIA = @SUMAHABER - @SUMADEBE " _
        & " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA WHERE CODASIENTO = @CODASIENTO " _
        & " AND CODDETASIENTO = @ULTIMALINEADEBE " _
        & " END " _
        & " SET @CODASIENTO = @CODASIENTO + 1 " _
        & " FETCH NEXT FROM CURSORLIQUIDACION INTO @CODCIERRE, @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2 " _
        & " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " _
        & " END " _
        & " CLOSE CURSORLIQUIDACION " _
        & " DEALLOCATE CURSORLIQUIDACION " _
        & " SELECT @CONTADOR AS CONTADOR "


        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "LiquidacionMensual")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader
            Dim informaOperacion As String = ""
            Try
                dr.Read()
                contador = dr.Item("CONTADOR")
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If contador = 0 Then
                informaOperacion = "No existen comprobantes para la integración!"
            Else
                If detalleDevolucion Then
                    informaOperacion = "Se han Integrado " & contador & " Comprobantes..."
                Else
                    informaOperacion = "Registros Generados..."
                End If
            End If
            myTrans.Commit()
            Return informaOperacion
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try

                myTrans.Rollback("LiquidacionMensual")
            Catch ex2 As Exception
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
