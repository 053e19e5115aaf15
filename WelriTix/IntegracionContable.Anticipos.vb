Imports System.Data.SqlClient
Imports BD
Imports Funcion

Partial Public Class IntegracionContable

#Region "BANCO"
#Region "Liquidaciones"

    Public Function LiquidacionAnticipo(ByVal codEmpresa As Long, ByVal codUsuario As Long, _
                                        ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, _
                                        ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, _
                                        ByVal CodCentroCosto As Long, ByVal condicionesLiquidacion As String, _
                                        ByVal Tipo As Byte) As String

        Dim contador As Long
        dt = New DataTable

        dt = Me.sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString()).Tables("Table")
        cotizacion1 = CStr(dt.Rows(0)("Cotizacion1venta"))
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")

        cotizacion2 = CStr(dt.Rows(0)("Cotizacion2venta"))
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")


        sql = ""

        sql = " DECLARE @CODLIQUIDACION NUMERIC(18), @CODEMPLEADO NUMERIC(18), @CODMONEDA NUMERIC(18) " & _
              " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & _
              " DECLARE @FECHADESDE DATETIME, @FECHAHASTA DATETIME " & _
              " DECLARE @MONEDAPRINCIPAL NUMERIC(18), @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & _
              " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " & _
              " DECLARE @CENTROCOSTO NUMERIC(18), @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & _
              " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & _
              " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & _
              " DECLARE @CODASIENTO NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18) " & _
              " DECLARE @CODSISTEMAS NUMERIC(18), @CODMODULO NUMERIC(18) " & _
              " DECLARE @CODDETASIENTO NUMERIC(18), @CUENTA NUMERIC(18), @IMPORTE NUMERIC(18,5), @CONTADOR NUMERIC(18) " & _
              " DECLARE @ORDEN INT, @SUCURSAL NUMERIC(9), @MES INT " & _
              " SET @CONTADOR = 0 " & _
              " SET @EMPRESA = " & codEmpresa & " " & _
              " SET @USUARIO =    " & codUsuario & " " & _
              " SET @CENTROCOSTO =   " & CodCentroCosto & " " & _
              " SET @CANDECIMALESIMPORTE =  " & candecimalesimporte & " " & _
              " SET @MONEDAPRINCIPAL = " & codMonedaPrincipal & " " & _
              " SET @COTIZACION1P =   " & cotizacion1 & " " & _
              " SET @COTIZACION2P = " & cotizacion2 & " " & _
              " /*LIQUIDACION DE ANTICIPO*/ " & _
              " DECLARE CURSORLIQUIDACION CURSOR STATIC FOR " & _
              " SELECT CAST(MAX(L.FECHADESDE) AS DATETIME) AS FECHADESDE, " & _
              " CAST(MAX(L.FECHAHASTA) AS DATETIME) AS FECHAHASTA, " & _
              " MAX(L.CODMONEDA) AS CODMONEDA, " & _
              " MAX(L.COTIZACION1) AS COTIZACION1, MAX(L.COTIZACION2) AS COTIZACION2, " & _
              " MONTH(L.FECHAHASTA) AS MES " & _
              " FROM LIQUIDACIONBANCO L " & _
              " INNER JOIN EMPLEADO E ON L.CODEMPLEADO = E.CODEMPLEADO " & _
              " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " INNER JOIN CUENTABANCARIA CB ON L.CODBANCO = CB.CODBANCO AND L.NUMCUENTA = CB.NUMCUENTA " & _
              " WHERE L.CODEMPRESA = @EMPRESA " & _
              " AND L.TIPO = 2 " & _
              " " & condicionesLiquidacion & " " & _
              " AND D.CUENTAANTICIPOSUELDO IS NOT NULL " & _
              " AND CB.CODPLANCUENTA IS NOT NULL " & _
              " AND (SELECT COUNT(MA.CODLIQUIDACION) FROM MOVIASIENTOMOVI MA WHERE MA.CODLIQUIDACION = L.CODLIQUIDACION AND MA.CODEMPLEADOLIQ = L.CODEMPLEADO) = 0 " & _
              " GROUP BY YEAR(FECHAHASTA), MONTH(FECHAHASTA) " & _
            " ORDER BY FECHAHASTA " & _
            " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
            " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
            " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '11' AND CODEMPRESA = @EMPRESA) " & _
            " SET @CODMODULO = " & CodModulo & " " & _
            " SET @SUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '001' AND CODEMPRESA = @EMPRESA) " & _
            " OPEN CURSORLIQUIDACION " & _
            " FETCH NEXT FROM CURSORLIQUIDACION INTO @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2, @MES " & _
            " WHILE @@FETCH_STATUS = 0 " & _
            " BEGIN " & _
            " SET @CONTADOR = @CONTADOR + 1 " & _
              " /*MOVIASIENTO*/ " & _
              " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
              " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
              " VALUES(@CODASIENTO,@SUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " & _
              " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@CODMONEDA,@FECHAHASTA,@COTIZACION1,@COTIZACION2) " & _
              " SET @CODDETASIENTO = 0 " & _
              " SET @COMENTARIOD = SUBSTRING('Liquidación de Anticipo de ' + DATENAME(MONTH,@FECHAHASTA),1,80) " & _
              " SET @COMENTARIOH = SUBSTRING('Liquidación de Anticipo de ' + DATENAME(MONTH,@FECHAHASTA),1,80) " & _
            " DECLARE CURSORDETALLE CURSOR STATIC FOR " & _
            " /*Debe*/ /*Anticipo de Sueldo*/ " & _
            " SELECT 1 AS ORDEN, D.CUENTAANTICIPOSUELDO AS CUENTA, " & _
            " SUM(L.IMPORTE * L.COTIZACION1) AS IMPORTE " & _
            " FROM LIQUIDACIONBANCO L " & _
            " INNER JOIN EMPLEADO E ON L.CODEMPLEADO = E.CODEMPLEADO " & _
            " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
            " INNER JOIN CUENTABANCARIA CB ON L.CODBANCO = CB.CODBANCO AND L.NUMCUENTA = CB.NUMCUENTA " & _
            " WHERE MONTH(L.FECHAHASTA) =  @MES AND YEAR(L.FECHAHASTA) = YEAR(@FECHAHASTA) AND L.CODEMPRESA = @EMPRESA " & _
            " AND L.TIPO = 2 " & _
            " " & condicionesLiquidacion & " " & _
            " AND D.CUENTAANTICIPOSUELDO IS NOT NULL " & _
            " AND CB.CODPLANCUENTA IS NOT NULL " & _
            " AND (SELECT COUNT(MA.CODLIQUIDACION) FROM MOVIASIENTOMOVI MA WHERE MA.CODLIQUIDACION = L.CODLIQUIDACION AND MA.CODEMPLEADOLIQ = L.CODEMPLEADO) = 0 " & _
            " GROUP BY D.CUENTAANTICIPOSUELDO " & _
            " UNION ALL " & _
            " /*Haber*/ /* Cuenta Bancaria*/ " & _
            " SELECT 2 AS ORDEN, CB.CODPLANCUENTA AS CUENTA, " & _
            " SUM(L.IMPORTE * L.COTIZACION1) AS IMPORTE " & _
            " FROM LIQUIDACIONBANCO L " & _
            " INNER JOIN EMPLEADO E ON L.CODEMPLEADO = E.CODEMPLEADO " & _
            " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
            " INNER JOIN CUENTABANCARIA CB ON L.CODBANCO = CB.CODBANCO AND L.NUMCUENTA = CB.NUMCUENTA " & _
            " WHERE MONTH(L.FECHAHASTA) =  @MES AND YEAR(L.FECHAHASTA) = YEAR(@FECHAHASTA) AND L.CODEMPRESA = @EMPRESA " & _
            " AND L.TIPO = 2 " & _
            " " & condicionesLiquidacion & " " & _
            " AND D.CUENTAANTICIPOSUELDO IS NOT NULL " & _
            " AND CB.CODPLANCUENTA IS NOT NULL " & _
            " AND (SELECT COUNT(MA.CODLIQUIDACION) FROM MOVIASIENTOMOVI MA WHERE MA.CODLIQUIDACION = L.CODLIQUIDACION AND MA.CODEMPLEADOLIQ = L.CODEMPLEADO) = 0 " & _
            " GROUP BY CB.CODPLANCUENTA " & _
            " ORDER BY ORDEN " & _
            " OPEN CURSORDETALLE " & _
            " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
            " WHILE @@FETCH_STATUS = 0 " & _
            " BEGIN " & _
            " IF @ORDEN = 1 " & _
            " BEGIN " & _
            " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
            " /*MoviAsientoDet Debe */ " & _
            " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
            " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOD, @IMPORTE, 0) " & _
            " END " & _
            " ELSE " & _
            " BEGIN " & _
            " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
            " /*MoviAsientoDet Haber */ " & _
            " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
            " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOH,0, @IMPORTE) " & _
            " END " & _
            " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
            " END " & _
            " CLOSE CURSORDETALLE " & _
            " DEALLOCATE CURSORDETALLE " & _
            " DECLARE CURSORMOVIASIENTOMOVI CURSOR " & _
            " FOR " & _
            " SELECT L.CODLIQUIDACION AS CODLIQUIDACION, L.CODEMPLEADO " & _
            " FROM LIQUIDACIONBANCO L " & _
            " INNER JOIN EMPLEADO E ON L.CODEMPLEADO = E.CODEMPLEADO " & _
            " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
            " INNER JOIN CUENTABANCARIA CB ON L.CODBANCO = CB.CODBANCO AND L.NUMCUENTA = CB.NUMCUENTA " & _
            " WHERE MONTH(L.FECHAHASTA) = @MES AND YEAR(L.FECHAHASTA) = YEAR(@FECHAHASTA) AND L.CODEMPRESA = @EMPRESA " & _
            " AND L.TIPO = 2 " & _
            " " & condicionesLiquidacion & " " & _
            " AND D.CUENTAANTICIPOSUELDO IS NOT NULL " & _
            " AND CB.CODPLANCUENTA IS NOT NULL " & _
            " AND (SELECT COUNT(MA.CODLIQUIDACION) FROM MOVIASIENTOMOVI MA WHERE MA.CODLIQUIDACION = L.CODLIQUIDACION AND MA.CODEMPLEADOLIQ = L.CODEMPLEADO) = 0 " & _
            " OPEN CURSORMOVIASIENTOMOVI " & _
            " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODLIQUIDACION, @CODEMPLEADO " & _
            " WHILE @@FETCH_STATUS = 0 " & _
            " BEGIN " & _
            " INSERT INTO MOVIASIENTOMOVI(CODLIQUIDACION, CODEMPLEADOLIQ, CODASIENTO) " & _
            " VALUES(@CODLIQUIDACION, @CODEMPLEADO, @CODASIENTO) " & _
            " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODLIQUIDACION, @CODEMPLEADO " & _
            " END " & _
            " CLOSE CURSORMOVIASIENTOMOVI " & _
            " DEALLOCATE CURSORMOVIASIENTOMOVI " & _
            " SET @CODASIENTO = @CODASIENTO + 1 " & _
            " FETCH NEXT FROM CURSORLIQUIDACION INTO @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2, @MES " & _
            " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
            " END " & _
            " CLOSE CURSORLIQUIDACION " & _
            " DEALLOCATE CURSORLIQUIDACION " & _
            " SELECT @CONTADOR AS CONTADOR "


        Try

            ser = New ABD()
            cnn = New SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "LiquidacionAnticipo")

            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader


            Dim msg As String = ""
            Try
                dr.Read()
                contador = dr("CONTADOR")

            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try

            If contador = 0 Then
                msg = "No existen comprobantes para la integración!"
            Else

                If detalleDevolucion = True Then
                    msg = "Se han Integrado " & contador & " Comprobantes..."
                Else
                    msg = "Registros Generados..."
                End If

            End If
            myTrans.Commit()

            Return msg

        Catch ex As Exception

            MsgBox(ex.ToString)

            Try
                myTrans.Rollback("LiquidacionAnticipo")

            Catch ex1 As Exception
                If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then
                    Return ("Ha ocurrido un error al iniciar la integración. Verifique los parametros!")
                End If
            Finally
            End Try
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function AcreditacionAnticipo(ByVal codEmpresa As Long, ByVal codUsuario As Long, _
                                         ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, _
                                         ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, _
                                         ByVal CodCentroCosto As Long, ByVal condicionesAcreditacion As String, _
                                         ByVal Tipo As Byte) As String

        Dim contador As Long
        dt = New DataTable

        dt = Me.sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString()).Tables("Table")
        cotizacion1 = CStr(dt.Rows(0)("Cotizacion1venta"))
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")

        cotizacion2 = CStr(dt.Rows(0)("Cotizacion2venta"))
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")


        sql = ""


        sql = " DECLARE @CODLIQUIDACION NUMERIC(18), @CODEMPLEADO NUMERIC(18), @CODMONEDA NUMERIC(18) " & _
              " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & _
              " DECLARE @FECHADESDE DATETIME, @FECHAHASTA DATETIME " & _
              " DECLARE @MONEDAPRINCIPAL NUMERIC(18), @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & _
              " DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18) " & _
              " DECLARE @CENTROCOSTO NUMERIC(18), @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & _
              " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & _
              " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & _
              " DECLARE @CODASIENTO NUMERIC(18), @NUMMOVIMIENTO NUMERIC(18) " & _
              " DECLARE @CODSISTEMAS NUMERIC(18), @CODMODULO NUMERIC(18) " & _
              " DECLARE @CODDETASIENTO NUMERIC(18), @CUENTA NUMERIC(18), @IMPORTE NUMERIC(18,5), @CONTADOR NUMERIC(18) " & _
              " DECLARE @ORDEN INT, @SUCURSAL NUMERIC(9), @MES INT " & _
              " SET @CONTADOR = 0 " & _
              " SET @EMPRESA =  " & codEmpresa & " " & _
              " SET @USUARIO =   " & codUsuario & " " & _
              " SET @CENTROCOSTO = " & CodCentroCosto & " " & _
              " SET @MONEDAPRINCIPAL = " & codMonedaPrincipal & " " & _
              " SET @COTIZACION1P =  " & cotizacion1 & " " & _
              " SET @COTIZACION2P =  " & cotizacion2 & " " & _
              " /*ACREDITACION DE ANTICIPO*/ " & _
              " DECLARE CURSORLIQUIDACION CURSOR STATIC FOR " & _
              " SELECT CAST(MAX(L.FECHADESDE) AS DATETIME) AS FECHADESDE, " & _
              " CAST(MAX(L.FECHAHASTA) AS DATETIME) AS FECHAHASTA, " & _
              " MAX(L.CODMONEDA) AS CODMONEDA, " & _
              " MAX(L.COTIZACION1) AS COTIZACION1, MAX(L.COTIZACION2) AS COTIZACION2, " & _
              " MONTH(L.FECHAHASTA) AS MES " & _
              " FROM LIQUIDACIONBANCO L " & _
              " INNER JOIN EMPLEADO E ON L.CODEMPLEADO = E.CODEMPLEADO " & _
              " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " WHERE L.CODEMPRESA = @EMPRESA " & _
              " AND L.TIPO = 2 " & _
              " " & condicionesAcreditacion & " " & _
              " AND D.CUENTAANTICIPOSUELDO IS NOT NULL " & _
              " AND D.CUENTASUELDOAPAGAR IS NOT NULL " & _
              " AND (SELECT COUNT(MA.CODLIQUIDACIONANT) FROM MOVIASIENTOMOVI MA WHERE MA.CODLIQUIDACIONANT = L.CODLIQUIDACION AND MA.CODEMPLEADOANT = L.CODEMPLEADO) = 0 " & _
              " GROUP BY YEAR(FECHAHASTA), MONTH(FECHAHASTA) " & _
            " ORDER BY FECHAHASTA " & _
            " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
            " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO WITH (UPDLOCK, HOLDLOCK)) " & _
            " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '11' AND CODEMPRESA = @EMPRESA) " & _
            " SET @CODMODULO = " & CodModulo & " " & _
            " SET @SUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '001' AND CODEMPRESA = @EMPRESA) " & _
            " OPEN CURSORLIQUIDACION " & _
            " FETCH NEXT FROM CURSORLIQUIDACION INTO @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2, @MES " & _
            " WHILE @@FETCH_STATUS = 0 " & _
            " BEGIN " & _
            " SET @CONTADOR = @CONTADOR + 1 " & _
              " /*MOVIASIENTO*/ " & _
              " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " & _
              " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) " & _
              " VALUES(@CODASIENTO,@SUCURSAL,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " & _
              " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@CODMONEDA,@FECHAHASTA,@COTIZACION1,@COTIZACION2) " & _
              " SET @CODDETASIENTO = 0 " & _
              " SET @COMENTARIOD = SUBSTRING('Acreditación de Anticipo de ' + DATENAME(MONTH,@FECHAHASTA),1,80) " & _
              " SET @COMENTARIOH = SUBSTRING('Acreditación de Anticipo de ' + DATENAME(MONTH,@FECHAHASTA),1,80) " & _
            " DECLARE CURSORDETALLE CURSOR STATIC FOR " & _
            " /*Debe*/ /*Sueldo a Pagar*/ " & _
            " SELECT 1 AS ORDEN, D.CUENTASUELDOAPAGAR AS CUENTA, " & _
            " SUM(L.IMPORTE * L.COTIZACION1) AS IMPORTE " & _
            " FROM LIQUIDACIONBANCO L " & _
            " INNER JOIN EMPLEADO E ON L.CODEMPLEADO = E.CODEMPLEADO " & _
            " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
            " WHERE MONTH(L.FECHAHASTA) =  @MES AND YEAR(L.FECHAHASTA) = YEAR(@FECHAHASTA) AND L.CODEMPRESA = @EMPRESA " & _
            " AND L.TIPO = 2 " & _
            " " & condicionesAcreditacion & " " & _
            " AND D.CUENTAANTICIPOSUELDO IS NOT NULL " & _
            " AND D.CUENTASUELDOAPAGAR IS NOT NULL " & _
            " AND (SELECT COUNT(MA.CODLIQUIDACIONANT) FROM MOVIASIENTOMOVI MA WHERE MA.CODLIQUIDACIONANT = L.CODLIQUIDACION AND MA.CODEMPLEADOANT = L.CODEMPLEADO) = 0 " & _
            " GROUP BY D.CUENTASUELDOAPAGAR " & _
            " UNION ALL " & _
            " /*Haber*/ /* Anticipo de Sueldo */ " & _
            " SELECT 2 AS ORDEN, D.CUENTAANTICIPOSUELDO AS CUENTA, " & _
            " SUM(L.IMPORTE * L.COTIZACION1) AS IMPORTE " & _
            " FROM LIQUIDACIONBANCO L " & _
            " INNER JOIN EMPLEADO E ON L.CODEMPLEADO = E.CODEMPLEADO " & _
            " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
            " WHERE MONTH(L.FECHAHASTA) =  @MES AND YEAR(L.FECHAHASTA) = YEAR(@FECHAHASTA) AND L.CODEMPRESA = @EMPRESA " & _
            " AND L.TIPO = 2 " & _
            " " & condicionesAcreditacion & " " & _
            " AND D.CUENTAANTICIPOSUELDO IS NOT NULL " & _
            " AND D.CUENTASUELDOAPAGAR IS NOT NULL " & _
            " AND (SELECT COUNT(MA.CODLIQUIDACIONANT) FROM MOVIASIENTOMOVI MA WHERE MA.CODLIQUIDACIONANT = L.CODLIQUIDACION AND MA.CODEMPLEADOANT = L.CODEMPLEADO) = 0 " & _
            " GROUP BY D.CUENTAANTICIPOSUELDO " & _
            " ORDER BY ORDEN " & _
            " OPEN CURSORDETALLE " & _
            " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
            " WHILE @@FETCH_STATUS = 0 " & _
            " BEGIN " & _
            " IF @ORDEN = 1 " & _
            " BEGIN " & _
            " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
            " /*MoviAsientoDet Debe */ " & _
            " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
            " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOD, @IMPORTE, 0) " & _
            " END " & _
            " ELSE " & _
            " BEGIN " & _
            " SET @CODDETASIENTO = @CODDETASIENTO + 1 " & _
            " /*MoviAsientoDet Haber */ " & _
            " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
            " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOH,0, @IMPORTE) " & _
            " END " & _
            " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE " & _
            " END " & _
            " CLOSE CURSORDETALLE " & _
            " DEALLOCATE CURSORDETALLE " & _
            " DECLARE CURSORMOVIASIENTOMOVI CURSOR " & _
            " FOR " & _
            " SELECT L.CODLIQUIDACION AS CODLIQUIDACION, L.CODEMPLEADO " & _
            " FROM LIQUIDACIONBANCO L " & _
            " INNER JOIN EMPLEADO E ON L.CODEMPLEADO = E.CODEMPLEADO " & _
            " INNER JOIN DEPARTAMENTOEMPRESA D ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
            " WHERE MONTH(L.FECHAHASTA) = @MES AND YEAR(L.FECHAHASTA) = YEAR(@FECHAHASTA) AND L.CODEMPRESA = @EMPRESA " & _
            " AND L.TIPO = 2 " & _
            " " & condicionesAcreditacion & " " & _
            " AND D.CUENTAANTICIPOSUELDO IS NOT NULL " & _
            " AND D.CUENTASUELDOAPAGAR IS NOT NULL " & _
            " AND (SELECT COUNT(MA.CODLIQUIDACIONANT) FROM MOVIASIENTOMOVI MA WHERE MA.CODLIQUIDACIONANT = L.CODLIQUIDACION AND MA.CODEMPLEADOANT = L.CODEMPLEADO) = 0 " & _
            " OPEN CURSORMOVIASIENTOMOVI " & _
            " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODLIQUIDACION, @CODEMPLEADO " & _
            " WHILE @@FETCH_STATUS = 0 " & _
            " BEGIN " & _
            " INSERT INTO MOVIASIENTOMOVI(CODLIQUIDACIONANT, CODEMPLEADOANT, CODASIENTO) " & _
            " VALUES(@CODLIQUIDACION, @CODEMPLEADO, @CODASIENTO) " & _
            " FETCH NEXT FROM CURSORMOVIASIENTOMOVI INTO @CODLIQUIDACION, @CODEMPLEADO " & _
            " END " & _
            " CLOSE CURSORMOVIASIENTOMOVI " & _
            " DEALLOCATE CURSORMOVIASIENTOMOVI " & _
            " SET @CODASIENTO = @CODASIENTO + 1 " & _
            " FETCH NEXT FROM CURSORLIQUIDACION INTO @FECHADESDE, @FECHAHASTA, @CODMONEDA, @COTIZACION1, @COTIZACION2, @MES " & _
            " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " & _
            " END " & _
            " CLOSE CURSORLIQUIDACION " & _
            " DEALLOCATE CURSORLIQUIDACION " & _
            " SELECT @CONTADOR AS CONTADOR "

        Try

            ser = New ABD()
            cnn = New SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "AcreditacionAnticipo")

            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader


            Dim msg As String = ""
            Try
                dr.Read()
                contador = dr("CONTADOR")

            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try

            If contador = 0 Then
                msg = "No existen comprobantes para la integración!"
            Else

                If detalleDevolucion = True Then
                    msg = "Se han Integrado " & contador & " Comprobantes..."
                Else
                    msg = "Registros Generados..."
                End If

            End If
            myTrans.Commit()

            Return msg

        Catch ex As Exception

            MsgBox(ex.ToString)

            Try
                myTrans.Rollback("AcreditacionAnticipo")

            Catch ex1 As Exception
                If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then
                    Return ("Ha ocurrido un error al iniciar la integración. Verifique los parametros!")
                End If
            Finally
            End Try
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function




#End Region


#End Region

End Class
