Imports BD
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports System.Data

Partial Public Class IntegracionContable

    Function Cheques(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesCheques As String, ByVal Tipo As Byte) As String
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

        If Tipo = 1 Then

            sql = " DECLARE @CODDEBITO NUMERIC(18), @CUENTADEBE NUMERIC(25), @CUENTAHABER NUMERIC(25), @FECHA DATETIME, " & _
                  "                 @IMPORTE NUMERIC(18,5), @NUMBOLETA NUMERIC(18) " & _
                  " DECLARE @CODEMPRESA NUMERIC(9), @COLUMNA INT, @CODANTERIOR NUMERIC(18), @CODSUCURSAL NUMERIC(9), " & _
                  "                 @CODMONEDAP NUMERIC(9), @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5), " & _
                  "                 @CENTROCOSTO NUMERIC(9), @CODASIENTO NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18), @CONTADOR NUMERIC(18), " & _
                  "                 @CODSISTEMAS NUMERIC(9), @CODMODULO NUMERIC(9), @CODUSUARIO NUMERIC(9), @CODDETASIENTO INT, @COMENTARIO VARCHAR(80) " & _
                  " DECLARE @SUMADEBE NUMERIC(18,5), @SUMAHABER NUMERIC(18,5), @DIFERENCIA NUMERIC(18,5) " & _
                  " SET @CODEMPRESA = " & codEmpresa & "  " & _
                  " SET @CODUSUARIO = " & codUsuario & " " & _
                  " SET @CENTROCOSTO = " & CodCentroCosto & " " & _
                  " SET @CODMONEDAP = " & codMonedaPrincipal & " " & _
                  " SET @COTIZACION1P =  " & cotizacion1 & "  " & _
                  " SET @COTIZACION2P = " & cotizacion2 & " " & _
                  " SET @CONTADOR = 0 " & _
                  " SET @CODANTERIOR = 0 " & _
                  " /*MOVIASIENTO*/ " & _
                  " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                  " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                  " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '4' AND CODEMPRESA = @CODEMPRESA) " & _
                  " SET @CODSUCURSAL = (SELECT MAX(CODSUCURSAL) FROM SUCURSAL WHERE NUMSUCURSAL = '001' AND CODEMPRESA = @CODEMPRESA) " & _
                  " SET @CODMODULO = " & CodModulo & " " & _
                  " DECLARE CURSORMOVIASIENTO CURSOR STATIC FOR " & _
                  " /*DEBITOS*/ " & _
                  " SELECT MAX(D.CODDEBITO) AS CODDEBITO, " & _
                  " SUM(D.IMPORTE * D.COTIZACION1) AS IMPORTE, " & _
                  " MAX(CB.CODPLANCUENTA) AS CUENTAHABER, " & _
                  " MAX(TD.CODPLANCUENTA) AS CUENTADEBE, " & _
                  " CONVERT(VARCHAR(20),MAX(D.NUMBOLETA)) AS NUMBOLETA, " & _
                  " /*CAST(MAX(D.FECHA) AS DATETIME) AS ORDENFECHA */ " & _
                  " CAST(MAX(D.FECHAVENCIMIENTO) AS DATETIME) AS ORDENFECHA " & _
                  " FROM DEBITOS D " & _
                  " INNER JOIN CUENTABANCARIA CB ON D.CODBANCO = CB.CODBANCO AND D.NUMCUENTA = CB.NUMCUENTA " & _
                  " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
                  " WHERE CB.CODPLANCUENTA IS NOT NULL " & _
                  " AND TD.CODPLANCUENTA IS NOT NULL " & _
                  " AND D.CODEMPRESA = " & codEmpresa & " AND D.ANULADO = 0 " & _
                  " AND (SELECT COUNT(M.CODDEBITO) FROM MOVIASIENTOMOVI M WHERE M.CODDEBITO = D.CODDEBITO) = 0 " & _
                  " " & condicionesCheques & " " & _
                  " GROUP BY D.CODDEBITO " & _
                  " ORDER BY  ORDENFECHA, NUMBOLETA " & _
                  " OPEN CURSORMOVIASIENTO " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTO INTO @CODDEBITO, @IMPORTE, @CUENTAHABER, @CUENTADEBE, " & _
                  "                                                                   @NUMBOLETA, @FECHA " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " IF  @CODANTERIOR <> @CODDEBITO " & _
                  " BEGIN " & _
                  " SET @CODASIENTO = @CODASIENTO + 1 " & _
                  " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                  " SET @CODDETASIENTO = 0 " & _
                  " SET @CONTADOR = @CONTADOR + 1 " & _
                  " SET @COMENTARIO = 'Cheque Nº: ' + RTRIM(@NUMBOLETA) " & _
                  " SET @CODANTERIOR = @CODDEBITO " & _
                  " SET @SUMADEBE = 0 " & _
                  " SET @SUMAHABER = 0 " & _
                  " SET @DIFERENCIA = 0 " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                  "                                      CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                  " VALUES(@CODASIENTO, @CODSUCURSAL, @CODSISTEMAS, @CODMODULO, @CODUSUARIO, @CODEMPRESA, " & _
                  "                  @CENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @CODMONEDAP, @FECHA, @COTIZACION1P, @COTIZACION2P) " & _
                  " /*MOVIASIENTOMOVI*/ " & _
                  " INSERT INTO MOVIASIENTOMOVI(CODDEBITO, CODASIENTO) " & _
                  " VALUES (@CODDEBITO, @CODASIENTO) " & _
                  " END " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " /*MOVIASIENTODET - Debe*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTADEBE, @COMENTARIO, ROUND(@IMPORTE,0), 0) " & _
                  " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " /*MOVIASIENTODET - Haber*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTAHABER, @COMENTARIO, 0,  ROUND(@IMPORTE,0)) " & _
                  " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTO INTO @CODDEBITO, @IMPORTE, @CUENTAHABER, @CUENTADEBE, " & _
                  "                                                               @NUMBOLETA, @FECHA " & _
                  " IF  @CODANTERIOR <> @CODDEBITO " & _
                  " BEGIN " & _
                  " SET @DIFERENCIA = ABS(@SUMADEBE - @SUMAHABER) " & _
                  " IF @SUMADEBE > @SUMAHABER " & _
                  " BEGIN " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & _
                  " END " & _
                  " IF @SUMAHABER > @SUMADEBE " & _
                  " BEGIN " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & _
                  " END " & _
                  " END " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTO " & _
                  " DEALLOCATE CURSORMOVIASIENTO " & _
                  " SELECT @CONTADOR AS CONTADOR "

        ElseIf Tipo = 2 Then

            sql = " DECLARE @CODDEBITO NUMERIC(18), @CUENTA NUMERIC(25), @FECHA DATETIME, " & _
                  "                 @IMPORTE NUMERIC(18,5), @NUMBOLETA NUMERIC(18), @TIPO NUMERIC " & _
                  " DECLARE @CODEMPRESA NUMERIC(9), @COLUMNA INT, @CODANTERIOR NUMERIC(18), @CODSUCURSAL NUMERIC(9), " & _
                  "                 @CODMONEDAP NUMERIC(9), @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5), " & _
                  "                 @CENTROCOSTO NUMERIC(9), @CODASIENTO NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18), @CONTADOR NUMERIC(18), " & _
                  "                 @CODSISTEMAS NUMERIC(9), @CODMODULO NUMERIC(9), @CODUSUARIO NUMERIC(9), @CODDETASIENTO INT, @COMENTARIO VARCHAR(80) " & _
                  " DECLARE @SUMADEBE NUMERIC(18,5), @SUMAHABER NUMERIC(18,5), @DIFERENCIA NUMERIC(18,5), @FECHACHEQUE DATETIME " & _
                  " SET @CODEMPRESA = " & codEmpresa & "  " & _
                  " SET @CODUSUARIO = " & codUsuario & " " & _
                  " SET @CENTROCOSTO =  " & CodCentroCosto & " " & _
                  " SET @CODMONEDAP =  " & codMonedaPrincipal & " " & _
                  " SET @COTIZACION1P =  " & cotizacion1 & " " & _
                  " SET @COTIZACION2P =  " & cotizacion2 & " " & _
                  " SET @CONTADOR = 0 " & _
                  " SET @CODANTERIOR = 0 " & _
                  " DECLARE CURSORMOVIASIENTO CURSOR STATIC FOR " & _
                  " SELECT " & _
                  " /* CAST(D.FECHA AS DATETIME) AS ORDENFECHA, */ " & _
                  " CAST(D.FECHAVENCIMIENTO AS DATETIME) AS ORDENFECHA, " & _
                  " CAST(CONVERT(VARCHAR(10),MAX(D.FECHAVENCIMIENTO), 103) AS DATETIME) AS FECHA " & _
                  " FROM DEBITOS D " & _
                  " INNER JOIN CUENTABANCARIA CB ON D.CODBANCO = CB.CODBANCO AND D.NUMCUENTA = CB.NUMCUENTA " & _
                  " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
                  " WHERE CB.CODPLANCUENTA IS NOT NULL " & _
                  " AND TD.CODPLANCUENTA IS NOT NULL " & _
                  " AND D.CODEMPRESA = @CODEMPRESA " & _
                  " AND D.ANULADO = 0 " & _
                  " AND (SELECT COUNT(M.CODDEBITO) FROM MOVIASIENTOMOVI M WHERE M.CODDEBITO = D.CODDEBITO) = 0 " & _
                  " " & condicionesCheques & " " & _
                  " GROUP BY D.FECHAVENCIMIENTO " & _
                  " ORDER BY ORDENFECHA " & _
                  " OPEN CURSORMOVIASIENTO " & _
                  " /*MOVIASIENTO*/ " & _
                  " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                  " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
                  " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '4' AND CODEMPRESA = @CODEMPRESA) " & _
                  " SET @CODSUCURSAL = (SELECT MAX(CODSUCURSAL) FROM SUCURSAL WHERE NUMSUCURSAL = '001' AND CODEMPRESA = @CODEMPRESA) " & _
                  " SET @CODMODULO =  " & CodModulo & " " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTO INTO @FECHACHEQUE, @FECHA " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " SET @CODASIENTO = @CODASIENTO + 1 " & _
                  " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
                  " SET @CODDETASIENTO = 0 " & _
                  " SET @CONTADOR = @CONTADOR + 1 " & _
                  " SET @COMENTARIO = 'Cheques del ' + CONVERT(VARCHAR(10),@FECHACHEQUE,103) " & _
                  " SET @SUMADEBE = 0 " & _
                  " SET @SUMAHABER = 0 " & _
                  " SET @DIFERENCIA = 0 " & _
                  " /*MOVIASIENTO*/ " & _
                  " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
                  "                                      CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
                  " VALUES(@CODASIENTO, @CODSUCURSAL, @CODSISTEMAS, @CODMODULO, @CODUSUARIO, @CODEMPRESA, " & _
                  "                  @CENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @CODMONEDAP, @FECHACHEQUE, @COTIZACION1P, @COTIZACION2P) " & _
                  " DECLARE CURSORDETALLE CURSOR STATIC FOR " & _
                  " /*DEBE*/ " & _
                  " SELECT 0 AS TIPO, SUM(D.IMPORTE * D.COTIZACION1) AS IMPORTE, " & _
                  " TD.CODPLANCUENTA AS CUENTADEBE " & _
                  " FROM DEBITOS D " & _
                  " INNER JOIN CUENTABANCARIA CB ON D.CODBANCO = CB.CODBANCO AND D.NUMCUENTA = CB.NUMCUENTA " & _
                  " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
                  " WHERE CB.CODPLANCUENTA IS NOT NULL " & _
                  " AND TD.CODPLANCUENTA IS NOT NULL " & _
                  " AND D.CODEMPRESA = @CODEMPRESA " & _
                  " AND D.ANULADO = 0 " & _
                  " AND CAST(D.FECHAVENCIMIENTO AS DATETIME) = @FECHACHEQUE " & _
                  " AND (SELECT COUNT(M.CODDEBITO) FROM MOVIASIENTOMOVI M WHERE M.CODDEBITO = D.CODDEBITO) = 0 " & _
                  " " & condicionesCheques & " " & _
                  " GROUP BY TD.CODPLANCUENTA " & _
                  " UNION ALL /*Haber*/ " & _
                  " SELECT 1 AS TIPO, SUM(D.IMPORTE * D.COTIZACION1) AS IMPORTE, " & _
                  " CB.CODPLANCUENTA AS CUENTAHABER " & _
                  " FROM DEBITOS D " & _
                  " INNER JOIN CUENTABANCARIA CB ON D.CODBANCO = CB.CODBANCO AND D.NUMCUENTA = CB.NUMCUENTA " & _
                  " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
                  " WHERE CB.CODPLANCUENTA IS NOT NULL " & _
                  " AND TD.CODPLANCUENTA IS NOT NULL " & _
                  " AND D.CODEMPRESA =  @CODEMPRESA " & _
                  " AND D.ANULADO = 0 " & _
                  " AND CAST(D.FECHAVENCIMIENTO AS DATETIME) = @FECHACHEQUE " & _
                  " AND (SELECT COUNT(M.CODDEBITO) FROM MOVIASIENTOMOVI M WHERE M.CODDEBITO = D.CODDEBITO) = 0 " & _
                  " " & condicionesCheques & " " & _
                  " GROUP BY CB.CODPLANCUENTA " & _
                  " ORDER BY TIPO " & _
                  " OPEN CURSORDETALLE " & _
                  " FETCH NEXT FROM CURSORDETALLE INTO @TIPO, @IMPORTE, @CUENTA " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " IF @TIPO = 0 " & _
                  " BEGIN " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " /*MOVIASIENTODET - Debe*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIO, ROUND(@IMPORTE,0), 0) " & _
                  " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " & _
                  " END " & _
                  " ELSE " & _
                  " BEGIN " & _
                  " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
                  " /*MOVIASIENTODET - Haber*/ " & _
                  " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIO, 0,  ROUND(@IMPORTE,0)) " & _
                  " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " & _
                  " END " & _
                  " FETCH NEXT FROM CURSORDETALLE INTO @TIPO, @IMPORTE, @CUENTA " & _
                  " END " & _
                  " CLOSE CURSORDETALLE " & _
                  " DEALLOCATE CURSORDETALLE " & _
                  " SET @DIFERENCIA = ABS(@SUMADEBE - @SUMAHABER) " & _
                  " IF @SUMADEBE > @SUMAHABER " & _
                  " BEGIN " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & _
                  " END " & _
                  " IF @SUMAHABER > @SUMADEBE " & _
                  " BEGIN " & _
                  " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " & _
                  " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @CODDETASIENTO " & _
                  " END " & _
                  " DECLARE CURSORMOVIASIENTOMOVI CURSOR " & _
                  " FOR " & _
                  " SELECT DISTINCT D.CODDEBITO AS CODDEBITO " & _
                  " FROM DEBITOS D " & _
                  " INNER JOIN CUENTABANCARIA CB ON D.CODBANCO = CB.CODBANCO AND D.NUMCUENTA = CB.NUMCUENTA " & _
                  " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
                  " WHERE CB.CODPLANCUENTA IS NOT NULL " & _
                  " AND TD.CODPLANCUENTA IS NOT NULL " & _
                  " AND D.CODEMPRESA = @CODEMPRESA " & _
                  " AND D.ANULADO = 0 " & _
                  " AND CAST(D.FECHAVENCIMIENTO AS DATETIME) = @FECHACHEQUE " & _
                  " AND (SELECT COUNT(M.CODDEBITO) FROM MOVIASIENTOMOVI M WHERE M.CODDEBITO = D.CODDEBITO) = 0 " & _
                  " " & condicionesCheques & " " & _
                  " OPEN CURSORMOVIASIENTOMOVI " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODDEBITO " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " INSERT INTO MOVIASIENTOMOVI(CODDEBITO, CODASIENTO) " & _
                  " VALUES(@CODDEBITO, @CODASIENTO) " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODDEBITO " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTOMOVI " & _
                  " DEALLOCATE CURSORMOVIASIENTOMOVI " & _
                  " FETCH NEXT FROM CURSORMOVIASIENTO INTO @FECHACHEQUE, @FECHA " & _
                  " END " & _
                  " CLOSE CURSORMOVIASIENTO " & _
                  " DEALLOCATE CURSORMOVIASIENTO " & _
                  " SELECT @CONTADOR AS CONTADOR "

        End If

        Try
            ser = New ABD
            cnn = New SqlClient.SqlConnection
            cnn = ser.Abrir()

            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Cheques")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader()

            Dim mensaje As String = ""

            Try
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
                myTrans.Rollback("Cheques")
            Catch ex2 As Exception
                If myTrans IsNot Nothing AndAlso Not myTrans.Connection Is Nothing Then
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
