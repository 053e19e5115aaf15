Imports System.Data.SqlClient
Imports Funcion
Partial Public Class IntegracionContable

#Region "Atributos"

#End Region

    Public Function RevertirAsiento(ByVal condiciones As String, ByVal condicionAsiento As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As String
        ser = New BD.ABD()
        cnn = ser.Abrir()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "RevertirAsiento")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            Dim existeasiento As Long
            sql = ""
            sql = " DECLARE @TABLAASIENTO TABLE(CODASIENTO NUMERIC(25)) " &
                    " DECLARE @CODASIENTO NUMERIC(25) " &
                    " DECLARE CURSORASIENTOS CURSOR " &
                    " FOR " &
                    " SELECT A.CODASIENTO " &
                    " FROM ASIENTOS A " &
                    " WHERE A.CODEMPRESA = " & codEmpresa &
                    " " & condicionAsiento & " " &
                    " AND A.CODASIENTO IN (SELECT M.CODASIENTOCONTA " &
                        " FROM MOVIASIENTO M " &
                        " left outer JOIN MOVIASIENTOMOVI MM ON M.CODASIENTO = MM.CODASIENTO " &
                        " INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL " &
                        " INNER JOIN SISTEMAS SI ON M.CODSISTEMAS = SI.CODSISTEMAS  " &
                        " INNER JOIN MODULOS MO ON M.CODMODULO = MO.CODMODULO " &
                        " " & condiciones & " ) " &
                    " OPEN CURSORASIENTOS " &
                    " FETCH NEXT FROM CURSORASIENTOS INTO @CODASIENTO " &
                    " WHILE @@FETCH_STATUS = 0 " &
                    " BEGIN " &
                    " INSERT INTO @TABLAASIENTO (CODASIENTO) " &
                    " VALUES(@CODASIENTO) " &
                    " FETCH NEXT FROM CURSORASIENTOS INTO @CODASIENTO " &
                    " END " &
                    " CLOSE CURSORASIENTOS " &
                    " DEALLOCATE CURSORASIENTOS " &
                    " DELETE FROM DETASIENTO WHERE CODASIENTO IN(SELECT CODASIENTO FROM @TABLAASIENTO) " &
                    " UPDATE MOVIASIENTO SET CODASIENTOCONTA = NULL WHERE CODASIENTOCONTA IN(SELECT CODASIENTO FROM @TABLAASIENTO) " &
                    " DELETE FROM ASIENTOS WHERE CODASIENTO IN(SELECT CODASIENTO FROM @TABLAASIENTO) " &
                    " SELECT COUNT(CODASIENTO) AS CONTADOR FROM @TABLAASIENTO "
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                existeasiento = CLng(dr("CONTADOR"))
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If existeasiento = 0 Then
                Return "No existen registros a eliminar"
            End If
            myTrans.Commit()
            Return "Registros eliminados"
        Catch ex As Exception
            Try
                myTrans.Rollback("RevertirAsiento")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return "Registros no fueron eliminados"
                End If
            End Try
            MsgBox(ex.ToString)
            Return "Registros no fueron eliminados"
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function Ajustes(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodModulo As Long, ByVal candecimalesimporte As Integer, ByVal codMonedaPrincipal As Long, ByVal CodSucursal As Long, ByVal CodCentroCosto As Long, ByVal condicionesAjustes As String, ByVal Tipo As Byte) As String
        dt = New DataTable
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")
        cotizacion1 = CStr(dt.Rows(0)("Cotizacion1venta"))
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")
        cotizacion2 = CStr(dt.Rows(0)("Cotizacion2venta"))
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")
        sql = ""
        If Tipo = 1 Then
            sql = " DECLARE @CODEMPRESA NUMERIC(9) " &
" DECLARE @CODUSUARIO NUMERIC(9) " &
" DECLARE @CODSUCURSAL NUMERIC(9) " &
" DECLARE @CODASIENTO NUMERIC(25) " &
" DECLARE @CODMODULO NUMERIC(9) " &
" DECLARE @CODSISTEMAS NUMERIC(9) " &
" DECLARE @CODMONEDAPRINCIPAL NUMERIC(9) " &
" DECLARE @COTIZACION1P NUMERIC(18,5) " &
" DECLARE @COTIZACION2P NUMERIC(18,5) " &
" DECLARE @FECHAASIENTO DATETIME " &
" DECLARE @CONTADOR NUMERIC(25) " &
" DECLARE @CODCENTROCOSTO NUMERIC(9) " &
" DECLARE @CANDECIMALESIMPORTE INT " &
" DECLARE @NUMMOVIMIENTO NUMERIC(18) " &
" DECLARE @COLUMNA NUMERIC(1), @CODAJUSTE NUMERIC(18), @CODAJ NUMERIC(18,5), @NUMAJUSTE NUMERIC(18) " &
" DECLARE @FECHAAJUSTE VARCHAR(10), @CODMONEDA NUMERIC(9), @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " &
" DECLARE @CODSUCURSALAJUSTE NUMERIC(9), @IMPORTE NUMERIC(18,5), @CODPLANCUENTA NUMERIC(18,5) " &
" DECLARE @PRIMERO NUMERIC(1), @CUENTADEBE NUMERIC(25), @CUENTAHABER NUMERIC(25) " &
" DECLARE @CODIGO NUMERIC(18), @ORDENFECHA DATETIME, @TIPOAJUSTE INT " &
" DECLARE @CODDETASIENTO NUMERIC(18) " &
" DECLARE @COMENTARIOD VARCHAR(80) " &
" DECLARE @SUMADEBE AS NUMERIC(18,5), @SUMAHABER AS NUMERIC(18,5), @DIFERENCIA AS NUMERIC(18,5) " &
" DECLARE @ULTIMALINEADEBE INT, @ULTIMALINEAHABER INT " &
" SET @CONTADOR = 0 " &
" SET @CODEMPRESA = " & codEmpresa & " " &
" SET @CODUSUARIO = " & codUsuario & " " &
" SET @CODCENTROCOSTO =  " & CodCentroCosto & " "

            sql = sql & " DECLARE CURSORAJUSTES CURSOR STATIC FOR " &
                       " /*DEBE - AJUSTE NEGATIVO*/ " &
                       " SELECT 1 AS COLUMNA, MAX(AJ.CODAJUSTE) AS CODAJUSTE, " &
                       " RTRIM(MAX(AJ.NUMAJUSTE)) AS NUMAJUSTE, CONVERT(VARCHAR(10),MAX(AJ.FECHAAJUSTE),103) AS FECHAAJUSTE, " &
                       " MAX(AJ.CODMONEDA) AS CODMONEDA, MAX(AJ.COTIZACION1)AS COTIZACION1, MAX(AJ.COTIZACION2)AS COTIZACION2, " &
                       "CASE WHEN MAX(S.CODSUCURSALPERTENECE) IS NULL THEN MAX(S.CODSUCURSAL) ELSE MAX(S.CODSUCURSALPERTENECE) END AS CODSUCURSALAJUSTE," &
                       " SUM(AJD.CANTIDADAJUSTE * AJD.COSTOPROMEDIO * AJ.COTIZACION1) AS IMPORTE, " &
                       " TC.CODPLANCUENTA AS CODPLANCUENTA, " &
                       " CAST(MAX(AJ.FECHAAJUSTE) AS DATETIME) AS ORDENFECHA, MAX(AJ.TIPOAJUSTE) AS TIPOAJUSTE " &
                       " FROM AJUSTE AJ " &
                       " INNER JOIN AJUSTEDETALLE AJD ON AJ.CODAJUSTE = AJD.CODAJUSTE " &
                       " INNER JOIN PRODUCTOS P ON AJD.CODPRODUCTO = P.CODPRODUCTO " &
                       " INNER JOIN SUCURSAL S ON " &
                       " AJ.CODSUCURSAL = S.CODSUCURSAL " &
                       " INNER JOIN TIPOCOMPROBANTE TC ON " &
                       " AJ.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                       " INNER JOIN CUENTASUCURSAL CS ON AJ.CODSUCURSAL = CS.CODSUCURSAL AND AJD.CODPRODUCTO = CS.CODPRODUCTO " &
                       " WHERE AJ.CODEMPRESA = @CODEMPRESA " &
                       " " & condicionesAjustes & " " &
                       " AND CS.CUENTAMERCADERIA IS NOT NULL " &
                       " AND TC.CODPLANCUENTA IS NOT NULL " &
                       " AND AJ.TIPOAJUSTE = 0 " &
                       " GROUP BY AJ.CODAJUSTE, TC.CODPLANCUENTA " &
                       " HAVING (SELECT COUNT(M.CODAJUSTE) FROM MOVIASIENTOMOVI M WHERE M.CODAJUSTE = AJ.CODAJUSTE) = 0 " & 'no cuente los que ya fueron integrados
                       " AND (SELECT COUNT(AD.CODPRODUCTO) FROM AJUSTE A INNER JOIN AJUSTEDETALLE AD ON A.CODAJUSTE = AD.CODAJUSTE " & 'no cuente los que no tengan cuenta de Mercaderia definido para todos sus items
                       " INNER JOIN CUENTASUCURSAL CS ON AD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = A.CODSUCURSAL WHERE " &
                       " CS.CUENTAMERCADERIA IS NOT NULL AND A.CODAJUSTE = AJ.CODAJUSTE) = (SELECT COUNT(AD.CODPRODUCTO) FROM AJUSTEDETALLE AD WHERE AD.CODAJUSTE = AJ.CODAJUSTE) " &
                       " UNION ALL " &
                       "/*DEBE - AJUSTE POSITIVO*/ " &
                       " SELECT 1 AS COLUMNA, MAX(AJ.CODAJUSTE) AS CODAJUSTE, " &
                       " RTRIM(MAX(AJ.NUMAJUSTE)) AS NUMAJUSTE, CONVERT(VARCHAR(10),MAX(AJ.FECHAAJUSTE),103) AS FECHAAJUSTE, " &
                       " MAX(AJ.CODMONEDA) AS CODMONEDA, MAX(AJ.COTIZACION1)AS COTIZACION1, MAX(AJ.COTIZACION2)AS COTIZACION2, " &
                       "CASE WHEN MAX(S.CODSUCURSALPERTENECE) IS NULL THEN MAX(S.CODSUCURSAL) ELSE MAX(S.CODSUCURSALPERTENECE) END AS CODSUCURSALAJUSTE," &
                       " SUM(AJD.CANTIDADAJUSTE * AJD.COSTOPROMEDIO * AJ.COTIZACION1) AS IMPORTE, " &
                       " CS.CUENTAMERCADERIA AS CODPLANCUENTA, " &
                       " CAST(MAX(AJ.FECHAAJUSTE) AS DATETIME) AS ORDENFECHA, " &
                       " MAX(AJ.TIPOAJUSTE)AS TIPOAJUSTE " &
                       " FROM AJUSTE AJ " &
                       " INNER JOIN AJUSTEDETALLE AJD ON AJ.CODAJUSTE = AJD.CODAJUSTE " &
                       " INNER JOIN PRODUCTOS P ON AJD.CODPRODUCTO = P.CODPRODUCTO " &
                       " INNER JOIN SUCURSAL S ON " &
                       " AJ.CODSUCURSAL = S.CODSUCURSAL " &
                       " INNER JOIN TIPOCOMPROBANTE TC ON " &
                       " AJ.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                       " INNER JOIN CUENTASUCURSAL CS ON AJ.CODSUCURSAL = CS.CODSUCURSAL AND AJD.CODPRODUCTO = CS.CODPRODUCTO " &
                       " WHERE AJ.CODEMPRESA = @CODEMPRESA " &
                       " " & condicionesAjustes & " " &
                       " AND CS.CUENTAMERCADERIA IS NOT NULL " &
                       " AND TC.CODPLANCUENTA IS NOT NULL " &
                       " AND AJ.TIPOAJUSTE = 1 " &
                       " GROUP BY AJ.CODAJUSTE, CS.CUENTAMERCADERIA " &
                       " HAVING (SELECT COUNT(M.CODAJUSTE) FROM MOVIASIENTOMOVI M WHERE M.CODAJUSTE = AJ.CODAJUSTE) = 0 " & 'no cuente los que ya fueron integrados
                       " AND (SELECT COUNT(AD.CODPRODUCTO) FROM AJUSTE A INNER JOIN AJUSTEDETALLE AD ON A.CODAJUSTE = AD.CODAJUSTE " & 'no cuente los que no tengan cuenta de Mercaderia definido para todos sus items
                       " INNER JOIN CUENTASUCURSAL CS ON AD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = A.CODSUCURSAL WHERE " &
                       " CS.CUENTAMERCADERIA IS NOT NULL AND A.CODAJUSTE = AJ.CODAJUSTE) = (SELECT COUNT(AD.CODPRODUCTO) FROM AJUSTEDETALLE AD WHERE AD.CODAJUSTE = AJ.CODAJUSTE) " &
                       " UNION ALL " &
                       "/*HABER - AJUSTE NEGATIVO */ " &
                       " SELECT 2 AS COLUMNA, MAX(AJ.CODAJUSTE) AS CODAJUSTE, " &
                       " RTRIM(MAX(AJ.NUMAJUSTE)) AS NUMAJUSTE, CONVERT(VARCHAR(10),MAX(AJ.FECHAAJUSTE),103) AS FECHAAJUSTE, " &
                       " MAX(AJ.CODMONEDA) AS CODMONEDA, MAX(AJ.COTIZACION1)AS COTIZACION1, MAX(AJ.COTIZACION2)AS COTIZACION2, " &
                       "CASE WHEN MAX(S.CODSUCURSALPERTENECE) IS NULL THEN MAX(S.CODSUCURSAL) ELSE MAX(S.CODSUCURSALPERTENECE) END AS CODSUCURSALAJUSTE," &
                       " SUM(AJD.CANTIDADAJUSTE * AJD.COSTOPROMEDIO * AJ.COTIZACION1) AS IMPORTE, " &
                       " CS.CUENTAMERCADERIA AS CODPLANCUENTA, CAST(MAX(AJ.FECHAAJUSTE) AS DATETIME) AS ORDENFECHA, " &
                       " MAX(AJ.TIPOAJUSTE)AS TIPOAJUSTE " &
                       " FROM AJUSTE AJ " &
                       " INNER JOIN AJUSTEDETALLE AJD ON AJ.CODAJUSTE = AJD.CODAJUSTE " &
                       " INNER JOIN PRODUCTOS P ON AJD.CODPRODUCTO = P.CODPRODUCTO " &
                       " INNER JOIN SUCURSAL S ON " &
                       " AJ.CODSUCURSAL = S.CODSUCURSAL " &
                       " INNER JOIN TIPOCOMPROBANTE TC ON " &
                       " AJ.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                       " INNER JOIN CUENTASUCURSAL CS ON AJ.CODSUCURSAL = CS.CODSUCURSAL AND AJD.CODPRODUCTO = CS.CODPRODUCTO " &
                       " WHERE AJ.CODEMPRESA = @CODEMPRESA " &
                       " " & condicionesAjustes & " " &
                       " AND CS.CUENTAMERCADERIA IS NOT NULL " &
                       " AND TC.CODPLANCUENTA IS NOT NULL " &
                       " AND AJ.TIPOAJUSTE = 0 " &
                       " GROUP BY AJ.CODAJUSTE, CS.CUENTAMERCADERIA " &
                       " HAVING (SELECT COUNT(M.CODAJUSTE) FROM MOVIASIENTOMOVI M WHERE M.CODAJUSTE = AJ.CODAJUSTE) = 0 " & 'no cuente los que ya fueron integrados
                       " AND (SELECT COUNT(AD.CODPRODUCTO) FROM AJUSTE A INNER JOIN AJUSTEDETALLE AD ON A.CODAJUSTE = AD.CODAJUSTE " & 'no cuente los que no tengan cuenta de Mercaderia definido para todos sus items
                       " INNER JOIN CUENTASUCURSAL CS ON AD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = A.CODSUCURSAL WHERE " &
                       " CS.CUENTAMERCADERIA IS NOT NULL AND A.CODAJUSTE = AJ.CODAJUSTE) = (SELECT COUNT(AD.CODPRODUCTO) FROM AJUSTEDETALLE AD WHERE AD.CODAJUSTE = AJ.CODAJUSTE) " &
                       " UNION ALL " &
                       "/*HABER - AJUSTE POSITIVO */ " &
                       " SELECT 2 AS COLUMNA, MAX(AJ.CODAJUSTE) AS CODAJUSTE, " &
                       " RTRIM(MAX(AJ.NUMAJUSTE)) AS NUMAJUSTE, CONVERT(VARCHAR(10),MAX(AJ.FECHAAJUSTE),103) AS FECHAAJUSTE, " &
                       " MAX(AJ.CODMONEDA) AS CODMONEDA, MAX(AJ.COTIZACION1)AS COTIZACION1, MAX(AJ.COTIZACION2)AS COTIZACION2, " &
                       "CASE WHEN MAX(S.CODSUCURSALPERTENECE) IS NULL THEN MAX(S.CODSUCURSAL) ELSE MAX(S.CODSUCURSALPERTENECE) END AS CODSUCURSALAJUSTE," &
                       " SUM(AJD.CANTIDADAJUSTE * AJD.COSTOPROMEDIO * AJ.COTIZACION1) AS IMPORTE, " &
                       " TC.CODPLANCUENTA AS CODPLANCUENTA, CAST(MAX(AJ.FECHAAJUSTE) AS DATETIME) AS ORDENFECHA, " &
                       " MAX(AJ.TIPOAJUSTE) AS TIPOAJUSTE " &
                       " FROM AJUSTE AJ " &
                       " INNER JOIN AJUSTEDETALLE AJD ON AJ.CODAJUSTE = AJD.CODAJUSTE " &
                       " INNER JOIN PRODUCTOS P ON AJD.CODPRODUCTO = P.CODPRODUCTO " &
                       " INNER JOIN SUCURSAL S ON " &
                       " AJ.CODSUCURSAL = S.CODSUCURSAL " &
                       " INNER JOIN TIPOCOMPROBANTE TC ON " &
                       " AJ.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                       " INNER JOIN CUENTASUCURSAL CS ON AJ.CODSUCURSAL = CS.CODSUCURSAL AND AJD.CODPRODUCTO = CS.CODPRODUCTO " &
                       " WHERE AJ.CODEMPRESA = @CODEMPRESA " &
                       " " & condicionesAjustes & " " &
                       " AND CS.CUENTAMERCADERIA IS NOT NULL " &
                       " AND TC.CODPLANCUENTA IS NOT NULL " &
                       " AND AJ.TIPOAJUSTE = 1 " &
                       " GROUP BY AJ.CODAJUSTE, TC.CODPLANCUENTA " &
                       " HAVING (SELECT COUNT(M.CODAJUSTE) FROM MOVIASIENTOMOVI M WHERE M.CODAJUSTE = AJ.CODAJUSTE) = 0 " & 'no cuente los que ya fueron integrados
                       " AND (SELECT COUNT(AD.CODPRODUCTO) FROM AJUSTE A INNER JOIN AJUSTEDETALLE AD ON A.CODAJUSTE = AD.CODAJUSTE " & 'no cuente los que no tengan cuenta de Mercaderia definido para todos sus items
                       " INNER JOIN CUENTASUCURSAL CS ON AD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = A.CODSUCURSAL WHERE " &
                       " CS.CUENTAMERCADERIA IS NOT NULL AND A.CODAJUSTE = AJ.CODAJUSTE) = (SELECT COUNT(AD.CODPRODUCTO) FROM AJUSTEDETALLE AD WHERE AD.CODAJUSTE = AJ.CODAJUSTE) " &
                       " ORDER BY ORDENFECHA, NUMAJUSTE, COLUMNA, CODPLANCUENTA " &
                       " SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) FROM MOVIASIENTO) " &
                       " SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) FROM MOVIASIENTO) "

            sql = sql & " SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '2' AND CODEMPRESA = @CODEMPRESA) " &
                       " SET @CODMODULO =  " & CodModulo & " " &
                       " OPEN CURSORAJUSTES " &
                       " FETCH NEXT FROM CURSORAJUSTES INTO @COLUMNA, @CODAJUSTE, @NUMAJUSTE, @FECHAAJUSTE, @CODMONEDA, " &
                       " @COTIZACION1, @COTIZACION2, @CODSUCURSALAJUSTE, @IMPORTE, @CODPLANCUENTA, @ORDENFECHA, @TIPOAJUSTE " &
                       " SET @PRIMERO = 0 " &
                       " SET @CODIGO = @CODAJUSTE " &
                       " SET @SUMADEBE = 0 " &
                       " SET @SUMAHABER = 0 " &
                       " SET @DIFERENCIA = 0 " &
                       " WHILE @@FETCH_STATUS = 0 " &
                       " BEGIN " &
                       " IF @CODIGO <> @CODAJUSTE " &
                       " BEGIN " &
                       " SET @PRIMERO = 0 " &
                       " IF @SUMADEBE > @SUMAHABER " &
                       " BEGIN " &
                       " SET @DIFERENCIA = @SUMADEBE  - @SUMAHABER " &
                       " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " &
                       " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEAHABER " &
                       " END " &
                       " IF @SUMADEBE < @SUMAHABER " &
                       " BEGIN " &
                       " SET @DIFERENCIA = @SUMAHABER  - @SUMADEBE " &
                       " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " &
                       " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEADEBE " &
                       " END " &
                       " SET @SUMADEBE = 0 " &
                       " SET @SUMAHABER = 0 " &
                       " SET @DIFERENCIA = 0 " &
                       " END " &
                       " IF @PRIMERO = 0 " &
                       " BEGIN " &
                       " SET @CODASIENTO = @CODASIENTO + 1 " &
                       " SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1 " &
                       " INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, " &
                       " CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2, CODASIENTOCONTA) " &
                       " VALUES(@CODASIENTO, @CODSUCURSALAJUSTE, @CODSISTEMAS, @CODMODULO, @CODUSUARIO, @CODEMPRESA, " &
                       " @CODCENTROCOSTO, @NUMMOVIMIENTO, GETDATE(), @CODMONEDA, @FECHAAJUSTE, @COTIZACION1, @COTIZACION2, NULL) " &
                       " SET @CODDETASIENTO = 1 " &
                       " SET @COMENTARIOD = 'Ajuste Nº ' + CONVERT(VARCHAR(30),@NUMAJUSTE) " &
                       " /*MOVIASIENTOMOVI*/ " &
                       " INSERT INTO MOVIASIENTOMOVI(CODAJUSTE, CODASIENTO) " &
                       " VALUES(@CODAJUSTE, @CODASIENTO) " &
                       " SET @CODIGO = @CODAJUSTE " &
                       " END " &
                       " IF @COLUMNA = 1 " & 'APUNTES DEBE
                       " BEGIN " &
                       " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " &
                       " VALUES (@CODDETASIENTO, @CODASIENTO, @CODPLANCUENTA, @COMENTARIOD, ROUND(@IMPORTE,0), 0) " &
                       " SET @ULTIMALINEADEBE = @CODDETASIENTO " &
                       " SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0) " &
                       " SET @CODDETASIENTO = @CODDETASIENTO + 1 " &
                       " END " &
                       " ELSE " & 'APUNTES HABER
                       " BEGIN " &
                       " INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " &
                       " VALUES (@CODDETASIENTO, @CODASIENTO, @CODPLANCUENTA, @COMENTARIOD, 0, ROUND(@IMPORTE,0)) " &
                       " SET @ULTIMALINEAHABER = @CODDETASIENTO " &
                       " SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0) " &
                       " SET @CODDETASIENTO = @CODDETASIENTO + 1 " &
                       " END " &
                       " SET @PRIMERO = @PRIMERO + 1 " &
                       " SET @CONTADOR = @CONTADOR + 1 " &
                       " FETCH NEXT FROM CURSORAJUSTES INTO @COLUMNA, @CODAJUSTE, @NUMAJUSTE, @FECHAAJUSTE, @CODMONEDA, " &
                       " @COTIZACION1, @COTIZACION2, @CODSUCURSALAJUSTE, @IMPORTE, @CODPLANCUENTA, @ORDENFECHA, @TIPOAJUSTE " &
                       " END " &
                       " IF @SUMADEBE > @SUMAHABER " &
                       " BEGIN " &
                       " SET @DIFERENCIA = @SUMADEBE  - @SUMAHABER " &
                       " UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA " &
                       " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEAHABER " &
                       " END " &
                       " IF @SUMADEBE < @SUMAHABER " &
                       " BEGIN " &
                       " SET @DIFERENCIA = @SUMAHABER  - @SUMADEBE " &
                       " UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA " &
                       " WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEADEBE " &
                       " END " &
                       " CLOSE CURSORAJUSTES " &
                       " DEALLOCATE CURSORAJUSTES " &
                       " SELECT @CONTADOR AS CONTADOR "
        End If
        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionAjustes")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader
            Dim contador As Long
            Dim mensaje As String = ""
            Dim ex As Exception
            Try
                dr.Read()
                contador = CLng(dr("CONTADOR"))
            Catch ex
                Throw
            Finally
                dr.Close()
            End Try
            If contador = 0 Then
                mensaje = "No existen comprobantes para la integración!"
            ElseIf detalleDevolucion = True Then
                mensaje = "Se han Integrado " & contador & " Comprobantes..."
            Else
                mensaje = "Registros Generados..."
            End If
            myTrans.Commit()
            Return mensaje
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionAjustes")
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
