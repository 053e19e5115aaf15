Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class IntegracionContable

    Public Function Depositos(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesDepositos As String, ByVal Tipo As Byte) As String

        Dim conteoR As Long
        'TRAE LA COTIZACION DE LA MONEDA PRINCIPAL
        dt = New DataTable
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = dt.Rows(0).Item("Cotizacion1venta")
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")

        cotizacion2 = dt.Rows(0).Item("Cotizacion2venta")
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")

        sql = ""
        'Tipo = 1, Total individualizado por Nº Deposito
        If Tipo = 1 Then
            sql = " DECLARE @CODCREDITO NUMERIC(18), @CUENTADEBE NUMERIC(25), @CUENTAHABER NUMERIC(25), @FECHA DATETIME, " & vbCrLf & _
                      " @IMPORTE NUMERIC(18,5), @NUMDEPOSITO NUMERIC(18) " & vbCrLf & _
                      " DECLARE @CODEMPRESA NUMERIC(9), @COLUMNA INT, @CODANTERIOR NUMERIC(18), @CODSUCURSAL NUMERIC(9), " & vbCrLf & _
                      " @CODMONEDAP NUMERIC(9), @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5), " & vbCrLf & _
                      " @CENTROCOSTO NUMERIC(9), @CODASIENTO NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18), @CONTADOR NUMERIC(18), " & vbCrLf & _
                      " @CODSISTEMAS NUMERIC(9), @CODMODULO NUMERIC(9), @CODUSUARIO NUMERIC(9), @CODDETASIENTO INT, @COMENTARIO VARCHAR(80) " & vbCrLf & _
                      " DECLARE @SUMADEBE NUMERIC(18,5), @SUMAHABER NUMERIC(18,5), @DIFERENCIA NUMERIC(18,5) " & vbCrLf & _
                      " SET @CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                      " SET @CODUSUARIO = " & codUsuario & " " & vbCrLf & _
                      " SET @CENTROCOSTO = " & CodCentroCosto & " " & vbCrLf & _
                      " SET @CODMONEDAP = " & codMonedaPrincipal & " " & vbCrLf & _
                      " SET @COTIZACION1P =  " & cotizacion1 & "  " & vbCrLf & _
                      " SET @COTIZACION2P = " & cotizacion2 & " " & vbCrLf & _
                      " SET @CONTADOR = 0 " & vbCrLf & _
                      " SET @CODANTERIOR = 0 " & vbCrLf & _
                      " /*MOVIASIENTO*/ " & vbCrLf & _
                      " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) FROM MOVIASIENTO) " & vbCrLf & _
                      " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) FROM MOVIASIENTO) " & vbCrLf & _
                      " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '4' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                      " SET @CODSUCURSAL = (SELECT MAX(CODSUCURSAL) FROM SUCURSAL WHERE NUMSUCURSAL = '001' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                      " SET @CODMODULO = " & CodModulo & " " & vbCrLf & _
                      " DECLARE CURSORMOVIASIENTO CURSOR STATIC FOR " & vbCrLf & _
                      " /*CREDITOS*/ " & vbCrLf & _
                      " SELECT MAX(C.CODCREDITO) AS CODCREDITO, " & vbCrLf & _
                      " SUM((C.IMPORTE * C.COTIZACION1) + (C.EFECTIVO * C.COTIZACION1)) AS IMPORTE, " & vbCrLf & _
                      " MAX(CB.CODPLANCUENTA) AS CUENTADEBE, " & vbCrLf & _
                      " MAX(TC.CODPLANCUENTA) AS CUENTAHABER, " & vbCrLf & _
                      " MAX(C.NUMDEPOSITO) AS NUMDEPOSITO, " & vbCrLf & _
                      " CAST(MAX(C.FECHA) AS DATETIME) AS ORDENFECHA " & vbCrLf & _
                      " FROM CREDITOS C " & vbCrLf & _
                      " INNER JOIN CUENTABANCARIA CB ON C.CODBANCO = CB.CODBANCO AND C.NUMCUENTA = CB.NUMCUENTA " & vbCrLf & _
                      " INNER JOIN TIPOCREDITO TC ON C.CODTIPOCREDITO = TC.CODTIPOCREDITO " & vbCrLf & _
                      " WHERE CB.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                      " AND TC.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                      " AND C.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                      " AND (SELECT COUNT(M.CODCREDITO) FROM MOVIASIENTOMOVI M WHERE M.CODCREDITO = C.CODCREDITO) = 0 " & vbCrLf & _
                      " " & condicionesDepositos & " " & vbCrLf & _
                      " GROUP BY C.CODCREDITO " & vbCrLf & _
                      " ORDER BY ORDENFECHA, NUMDEPOSITO " & vbCrLf & _
                      " OPEN CURSORMOVIASIENTO " & vbCrLf & _
                      " FETCH NEXT FROM CURSORMOVIASIENTO INTO @CODCREDITO, @IMPORTE, @CUENTADEBE, @CUENTAHABER, @NUMDEPOSITO, @FECHA " & vbCrLf & _
                      " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                      " BEGIN " & vbCrLf & _
                      " IF  @CODANTERIOR <> @CODCREDITO " & vbCrLf & _
                      " BEGIN " & vbCrLf & _
                      " SET @CODASIENTO = @CODASIENTO + 1 " & vbCrLf & _
                      " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & vbCrLf & _
                      " SET @CODDETASIENTO = 0 " & vbCrLf & _
                      " SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
                      " SET @COMENTARIO = 'Depósito Nº: ' + RTRIM(@NUMDEPOSITO) " & vbCrLf & _
                      " SET @CODANTERIOR = @CODCREDITO " & vbCrLf & _
                      " SET @SUMADEBE = 0 " & vbCrLf & _
                      " SET @SUMAHABER = 0 " & vbCrLf & _
                      " SET @DIFERENCIA = 0 " & vbCrLf & _
                      " /*MOVIASIENTO*/ " & vbCrLf & _
                      " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                      " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & vbCrLf & _
                      " VALUES(@CODASIENTO, @CODSUCURSAL, @CODSISTEMAS, @CODMODULO, @CODUSUARIO, @CODEMPRESA, " & vbCrLf & _
                      " @CENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @CODMONEDAP, @FECHA, @COTIZACION1P, @COTIZACION2P) " & vbCrLf & _
                      " /*MOVIASIENTOMOVI*/ " & vbCrLf & _
                      " INSERT INTO MOVIASIENTOMOVI(CODCREDITO, CODASIENTO) " & vbCrLf & _
                      " VALUES (@CODCREDITO, @CODASIENTO) " & vbCrLf & _
                      " END " & vbCrLf & _
                      " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf & _
                      " /*MOVIASIENTODET - Debe*/ " & vbCrLf & _
                      " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf & _
                      " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTADEBE, @COMENTARIO, ROUND(@IMPORTE,0), 0) " & vbCrLf & _
                      " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " & vbCrLf & _
                      " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf & _
                      " /*MOVIASIENTODET - Haber*/ " & vbCrLf & _
                      " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf & _
                      " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTAHABER, @COMENTARIO, 0,  ROUND(@IMPORTE,0)) " & vbCrLf & _
                      " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " & vbCrLf & _
                      " FETCH NEXT FROM CURSORMOVIASIENTO INTO @CODCREDITO, @IMPORTE, @CUENTADEBE, @CUENTAHABER, @NUMDEPOSITO, @FECHA " & vbCrLf & _
                      " IF  @CODANTERIOR <> @CODCREDITO " & vbCrLf & _
                      " BEGIN " & vbCrLf & _
                      " SET @DIFERENCIA = ABS(@SUMADEBE - @SUMAHABER) " & vbCrLf & _
                      " IF @SUMADEBE > @SUMAHABER " & vbCrLf & _
                      " BEGIN " & vbCrLf & _
                      " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & vbCrLf & _
                      " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & vbCrLf & _
                      " END " & vbCrLf & _
                      " IF @SUMAHABER > @SUMADEBE " & vbCrLf & _
                      " BEGIN " & vbCrLf & _
                      " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & vbCrLf & _
                      " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & vbCrLf & _
                      " END " & vbCrLf & _
                      " END " & vbCrLf & _
                      " END " & vbCrLf & _
                      " CLOSE CURSORMOVIASIENTO " & vbCrLf & _
                      " DEALLOCATE CURSORMOVIASIENTO " & vbCrLf & _
                      " SELECT @CONTADOR AS CONTADOR "
            'Tipo = 2, Total agrupado por Fecha
        ElseIf Tipo = 2 Then
            sql = " DECLARE @CODCREDITO NUMERIC(18), @CUENTA NUMERIC(25), @FECHA DATETIME, " & vbCrLf & _
                  " @IMPORTE NUMERIC(18,5), @NUMDEPOSITO NUMERIC(18), @TIPO NUMERIC " & vbCrLf & _
                  " DECLARE @CODEMPRESA NUMERIC(9), @COLUMNA INT, @CODANTERIOR NUMERIC(18), @CODSUCURSAL NUMERIC(9), " & vbCrLf & _
                  " @CODMONEDAP NUMERIC(9), @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5), " & vbCrLf & _
                  " @CENTROCOSTO NUMERIC(9), @CODASIENTO NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18), @CONTADOR NUMERIC(18), " & vbCrLf & _
                  " @CODSISTEMAS NUMERIC(9), @CODMODULO NUMERIC(9), @CODUSUARIO NUMERIC(9), @CODDETASIENTO INT, @COMENTARIO VARCHAR(80) " & vbCrLf & _
                  " DECLARE @SUMADEBE NUMERIC(18,5), @SUMAHABER NUMERIC(18,5), @DIFERENCIA NUMERIC(18,5), @FECHADEPOSITO DATETIME " & vbCrLf & _
                  " SET @CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  " SET @CODUSUARIO =  " & codUsuario & " " & vbCrLf & _
                  " SET @CENTROCOSTO =  " & CodCentroCosto & " " & vbCrLf & _
                  " SET @CODMONEDAP =  " & codMonedaPrincipal & " " & vbCrLf & _
                  " SET @COTIZACION1P =  " & cotizacion1 & " " & vbCrLf & _
                  " SET @COTIZACION2P =  " & cotizacion2 & " " & vbCrLf & _
                  " SET @CONTADOR = 0 " & vbCrLf & _
                  " SET @CODANTERIOR = 0 " & vbCrLf & _
                  " DECLARE CURSORMOVIASIENTO CURSOR STATIC FOR " & vbCrLf & _
                  " SELECT CAST(C.FECHA AS DATETIME) AS ORDENFECHA, " & vbCrLf & _
                  " CAST(CONVERT(VARCHAR(10),MAX(C.FECHA), 103) AS DATETIME) AS FECHA " & vbCrLf & _
                  " FROM CREDITOS C " & vbCrLf & _
                  " INNER JOIN CUENTABANCARIA CB ON C.CODBANCO = CB.CODBANCO AND C.NUMCUENTA = CB.NUMCUENTA " & vbCrLf & _
                  " INNER JOIN TIPOCREDITO TC ON C.CODTIPOCREDITO = TC.CODTIPOCREDITO " & vbCrLf & _
                  " WHERE CB.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                  " AND TC.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                  " AND C.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                  " AND (SELECT COUNT(M.CODCREDITO) FROM MOVIASIENTOMOVI M WHERE M.CODCREDITO = C.CODCREDITO) = 0 " & vbCrLf & _
                  " " & condicionesDepositos & " " & vbCrLf & _
                  " GROUP BY C.FECHA " & vbCrLf & _
                  " ORDER BY ORDENFECHA " & vbCrLf & _
                  " OPEN CURSORMOVIASIENTO " & vbCrLf & _
                  " /*MOVIASIENTO*/ " & vbCrLf & _
                  " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) FROM MOVIASIENTO) " & vbCrLf & _
                  " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) FROM MOVIASIENTO) " & vbCrLf & _
                  " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '4' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                  " SET @CODSUCURSAL = (SELECT MAX(CODSUCURSAL) FROM SUCURSAL WHERE NUMSUCURSAL = '001' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                  " SET @CODMODULO =  " & CodModulo & " " & vbCrLf & _
                  " FETCH NEXT FROM CURSORMOVIASIENTO INTO @FECHADEPOSITO, @FECHA " & vbCrLf & _
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  " SET @CODASIENTO = @CODASIENTO + 1 " & vbCrLf & _
                  " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & vbCrLf & _
                  " SET @CODDETASIENTO = 0 " & vbCrLf & _
                  " SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
                  " SET @COMENTARIO = 'Depósitos del ' + CONVERT(VARCHAR(10),@FECHADEPOSITO,103) " & vbCrLf & _
                  " SET @SUMADEBE = 0 " & vbCrLf & _
                  " SET @SUMAHABER = 0 " & vbCrLf & _
                  " SET @DIFERENCIA = 0 " & vbCrLf & _
                  " /*MOVIASIENTO*/ " & vbCrLf & _
                  " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                  " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & vbCrLf & _
                  " VALUES(@CODASIENTO, @CODSUCURSAL, @CODSISTEMAS, @CODMODULO, @CODUSUARIO, @CODEMPRESA, " & vbCrLf & _
                  " @CENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @CODMONEDAP, @FECHADEPOSITO, @COTIZACION1P, @COTIZACION2P) " & vbCrLf & _
                  " DECLARE CURSORDETALLE CURSOR STATIC FOR " & vbCrLf & _
                  " /*DEBE*/ " & vbCrLf & _
                  " SELECT 0 AS TIPO, SUM((C.IMPORTE * C.COTIZACION1) + (C.EFECTIVO * C.COTIZACION1)) AS IMPORTE, " & vbCrLf & _
                  " CB.CODPLANCUENTA AS CUENTADEBE " & vbCrLf & _
                  " FROM CREDITOS C " & vbCrLf & _
                  " INNER JOIN CUENTABANCARIA CB ON C.CODBANCO = CB.CODBANCO AND C.NUMCUENTA = CB.NUMCUENTA " & vbCrLf & _
                  " INNER JOIN TIPOCREDITO TC ON C.CODTIPOCREDITO = TC.CODTIPOCREDITO " & vbCrLf & _
                  " WHERE CB.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                  " AND TC.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                  " AND C.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                  " AND CAST(C.FECHA AS DATETIME) = CAST(@FECHA AS DATETIME) " & vbCrLf & _
                  " AND (SELECT COUNT(M.CODCREDITO) FROM MOVIASIENTOMOVI M WHERE M.CODCREDITO = C.CODCREDITO) = 0 " & vbCrLf & _
                  " " & condicionesDepositos & " " & vbCrLf & _
                  " GROUP BY CB.CODPLANCUENTA " & vbCrLf & _
                  " UNION ALL /*Haber*/ " & vbCrLf & _
                  " SELECT 1 AS TIPO, SUM((C.IMPORTE * C.COTIZACION1) + (C.EFECTIVO * C.COTIZACION1)) AS IMPORTE, " & vbCrLf & _
                  " TC.CODPLANCUENTA AS CUENTAHABER " & vbCrLf & _
                  " FROM CREDITOS C " & vbCrLf & _
                  " INNER JOIN CUENTABANCARIA CB ON C.CODBANCO = CB.CODBANCO AND C.NUMCUENTA = CB.NUMCUENTA " & vbCrLf & _
                  " INNER JOIN TIPOCREDITO TC ON C.CODTIPOCREDITO = TC.CODTIPOCREDITO " & vbCrLf & _
                  " WHERE CB.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                  " AND TC.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                  " AND C.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                  " AND CAST(C.FECHA AS DATETIME) = CAST(@FECHA AS DATETIME) " & vbCrLf & _
                  " AND (SELECT COUNT(M.CODCREDITO) FROM MOVIASIENTOMOVI M WHERE M.CODCREDITO = C.CODCREDITO) = 0 " & vbCrLf & _
                  " " & condicionesDepositos & " " & vbCrLf & _
                  " GROUP BY TC.CODPLANCUENTA " & vbCrLf & _
                  " ORDER BY TIPO " & vbCrLf & _
                  " OPEN CURSORDETALLE " & vbCrLf & _
                  " FETCH NEXT FROM CURSORDETALLE INTO @TIPO, @IMPORTE, @CUENTA " & vbCrLf & _
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  " IF @TIPO = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf & _
                  " /*MOVIASIENTODET - Debe*/ " & vbCrLf & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf & _
                  " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIO, ROUND(@IMPORTE,0), 0) " & vbCrLf & _
                  " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " & vbCrLf & _
                  " END " & vbCrLf & _
                  " ELSE " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & vbCrLf & _
                  " /*MOVIASIENTODET - Haber*/ " & vbCrLf & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & vbCrLf & _
                  " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIO, 0,  ROUND(@IMPORTE,0)) " & vbCrLf & _
                  " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " & vbCrLf & _
                  " END " & vbCrLf & _
                  " FETCH NEXT FROM CURSORDETALLE INTO @TIPO, @IMPORTE, @CUENTA " & vbCrLf & _
                  " END " & vbCrLf & _
                  " CLOSE CURSORDETALLE " & vbCrLf & _
                  " DEALLOCATE CURSORDETALLE " & vbCrLf & _
                  " SET @DIFERENCIA = ABS(@SUMADEBE - @SUMAHABER) " & vbCrLf & _
                  " IF @SUMADEBE > @SUMAHABER " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & vbCrLf & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & vbCrLf & _
                  " END " & vbCrLf & _
                  " IF @SUMAHABER > @SUMADEBE " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & vbCrLf & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & vbCrLf & _
                  " END " & vbCrLf & _
                  " DECLARE CURSORMOVIASIENTOMOVI CURSOR  FOR " & vbCrLf & _
                  " SELECT DISTINCT C.CODCREDITO AS CODCREDITO " & vbCrLf & _
                  " FROM CREDITOS C " & vbCrLf & _
                  " INNER JOIN CUENTABANCARIA CB ON C.CODBANCO = CB.CODBANCO AND C.NUMCUENTA = CB.NUMCUENTA " & vbCrLf & _
                  " INNER JOIN TIPOCREDITO TC ON C.CODTIPOCREDITO = TC.CODTIPOCREDITO " & vbCrLf & _
                  " WHERE CB.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                  " AND TC.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
                  " AND C.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                  " AND CAST(C.FECHA AS DATETIME) = CAST(@FECHA AS DATETIME) " & vbCrLf & _
                  " AND (SELECT COUNT(M.CODCREDITO) FROM MOVIASIENTOMOVI M WHERE M.CODCREDITO = C.CODCREDITO) = 0 " & vbCrLf & _
                  " " & condicionesDepositos & " " & vbCrLf & _
                  " OPEN CURSORMOVIASIENTOMOVI " & vbCrLf & _
                  " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODCREDITO " & vbCrLf & _
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  " INSERT INTO MOVIASIENTOMOVI(CODCREDITO, CODASIENTO) " & vbCrLf & _
                  " VALUES(@CODCREDITO, @CODASIENTO) " & vbCrLf & _
                  " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODCREDITO " & vbCrLf & _
                  " END " & vbCrLf & _
                  " CLOSE CURSORMOVIASIENTOMOVI " & vbCrLf & _
                  " DEALLOCATE CURSORMOVIASIENTOMOVI " & vbCrLf & _
                  " FETCH NEXT FROM CURSORMOVIASIENTO INTO @FECHADEPOSITO, @FECHA " & vbCrLf & _
                  " END " & vbCrLf & _
                  " CLOSE CURSORMOVIASIENTO " & vbCrLf & _
                  " DEALLOCATE CURSORMOVIASIENTO " & vbCrLf & _
                  " SELECT @CONTADOR AS CONTADOR "
        End If

        Try
            ser = New BD.ABD
            cnn = New SqlClient.SqlConnection
            cnn = ser.Abrir()
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Depositos")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader

            Dim mensaje As String = ""
            Try
                dr.Read()
                conteoR = CType(dr("CONTADOR"), Long)
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try

            If conteoR = 0 Then
                mensaje = "No existen comprobantes para la integración!"
            Else
                If detalleDevolucion = True Then
                    mensaje = "Se han Integrado " & conteoR & " Comprobantes..."
                Else
                    mensaje = "Registros Generados..."
                End If
            End If

            myTrans.Commit()
            Return mensaje


        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("Depositos")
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

End Class
