Imports BrateNex.Parametros
Partial Public Class IntegracionContable

    Public Function ComprasProveedoresTipoGasto(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal candecimalesimporte As Integer, ByVal CondicionesCompras As String) As String
        Dim Contador As Long
        Dim Salida As String
        Dim ContCompras As New SentLibroCompra.LibroCompra
        Dim NroAsiento As Long = ContCompras.NuevaCompra(codEmpresa)

        sql = ""
        sql = " DECLARE @CODCOMPRA NUMERIC(18),@NUMCOMPRA VARCHAR(25),@CODMONEDA NUMERIC(18) " _
           & " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " _
           & " DECLARE @CODPROVEEDOR NUMERIC(18),@CODCOMPROBANTE NUMERIC(18),@FECHACOMPROBANTE DATETIME " _
           & " DECLARE @CUENTAHABERCREDITO NUMERIC(18), @CUENTAHABERCONTADO NUMERIC(18) " _
           & " DECLARE @CODTIPOGASTODET NUMERIC(18),@CODCENTRO NUMERIC(18) " _
           & " DECLARE @CUENTACOMPRA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) " _
           & " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " _
           & " DECLARE @IMPORTEBASEIMPONIBLE NUMERIC(18,5), @IMPORTERETENCION  NUMERIC(18,5) " _
           & " DECLARE @ANULADO INTEGER,@COTIZACION1 NUMERIC(18,5) " _
           & " DECLARE @COTIZACION2 NUMERIC(18,5), @TIPOIVA INTEGER " _
           & " DECLARE @MODALIDADPAGO INTEGER " _
           & " DECLARE @PORCENTAJEIVA NUMERIC(18,5) " _
           & " DECLARE @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " _
           & " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " _
           & " DECLARE @CONTADOR NUMERIC(18) " _
           & " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " _
           & " DECLARE @TOTALFACTURA NUMERIC(18,5) " _
           & " DECLARE @CODCONCOMPRA NUMERIC(18) " _
           & " DECLARE @NUMCOMPRACON NUMERIC(18) " _
           & " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " _
           & " DECLARE @IMPORTESIVA NUMERIC(18,5) " _
           & " DECLARE @IMPUESTO NUMERIC(18,5),@CUENTADEBE NUMERIC(18),@CUENTAHABER NUMERIC(18) " _
           & " DECLARE @CODIVA NUMERIC(18), @CONLINEA INTEGER " _
           & " DECLARE @CUENTACOMPRADETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18,5), @IMPORTEGRAVADADETALLE NUMERIC(18,5) " _
           & " DECLARE @PROVEEDOR VARCHAR(80), @TOTALIVA NUMERIC(18,5), @TOTALEXE NUMERIC(18,5), @TOTALGRA NUMERIC(18,5), @TOTALIMPONIBLE NUMERIC(18,5) " _
           & " DECLARE @ORDEN INT, @FECHAPROCESO DATETIME, @CODPLANCUENTAPROVEEDOR NUMERIC(25), @CODPLANCUENTATIPOGASTO NUMERIC(25) " _
           & " SET @EMPRESA =  " & codEmpresa & " " _
           & " SET @USUARIO =  " & codUsuario & " " _
           & " SET @CONTADOR = 0 " _
           & " SET @NUMCOMPRACON =  " & NroAsiento & " " _
           & " SET @CANDECIMALESIMPORTE =  " & candecimalesimporte & " " _
           & " SET @CONLINEA = 0 " _
           & " SET @TIPOIVA =  " & tipoIva & " " _
           & " DECLARE CURSORCOMPRA CURSOR STATIC FOR " _
           & " SELECT C.CODCOMPRA AS CODCOMPRA, " _
           & " C.CODCOMPROBANTE AS CODCOMPROBANTE, " _
           & " C.CODSUCURSAL AS CODSUCURSAL, C.CODMONEDA AS CODMONEDA, " _
           & " C.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(C.NUMCOMPRA) AS NUMCOMPROBANTE, " _
           & " C.FECHACOMPRA AS FECCOMPROBANTE, C.MODALIDADPAGO AS MODALIDADPAGO, " _
           & " C.TOTALEXENTA AS IMPORTEEXENTA, C.TOTALGRAVADA AS IMPORTEGRAVADA, " _
           & " C.TOTALIVA AS IMPORTEIVA, C.TOTALGRAVADA AS IMPORTEBASEIMPONIBLE, " _
           & " C.COTIZACION1 AS COTIZACION1, C.COTIZACION2 AS COTIZACION2, " _
           & " C.CODCENTRO AS CODCENTRO, RTRIM(PR.APELLIDO)+ ' ' + RTRIM(PR.NOMBRE) AS PROVEEDOR, " _
           & " C.FECHAPROCESO AS FECHAPROCESO, PR.CODPLANCUENTA AS CODPLANCUENTAPROVEEDOR, " _
           & " GD.CODPLANCUENTA AS CODPLANCUENTATIPOGASTO " _
           & " FROM COMPRAS C " _
           & " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " _
           & " INNER JOIN PROVEEDOR PR ON C.CODPROVEEDOR = PR.CODPROVEEDOR " _
           & " INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE " _
           & " INNER JOIN TIPOGASTODET GD ON C.CODTIPOGASTODET = GD.CODTIPOGASTODET " _
           & " WHERE C.ESTADO IS NOT NULL " _
           & " AND C.CODEMPRESA =  @EMPRESA " _
           & " AND PR.CODPLANCUENTA IS NOT NULL " _
           & " AND GD.CODPLANCUENTA IS NOT NULL " _
           & " AND (SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA OR " _
           & " (CC.CODCOMPROBANTE = C.CODCOMPROBANTE AND CC.NUMCOMPROBANTE = C.NUMCOMPRA " _
           & " AND CC.CODPROVEEDOR = C.CODPROVEEDOR)) = 0 " _
           & " AND C.CODCOMPRA IS NOT NULL " _
           & " " & CondicionesCompras & " " _
           & " ORDER BY FECCOMPROBANTE, NUMCOMPROBANTE " _
           & " SET @CODCONCOMPRA = (SELECT ISNULL(MAX(CODCONCOMPRA),0) + 1 FROM CONCOMPRAS WITH (UPDLOCK, HOLDLOCK)) " _
           & " OPEN CURSORCOMPRA " _
           & " FETCH NEXT FROM CURSORCOMPRA INTO @CODCOMPRA,@CODCOMPROBANTE,@CODSUCURSAL,@CODMONEDA, " _
           & " @CODPROVEEDOR,@NUMCOMPRA, @FECHACOMPROBANTE,@MODALIDADPAGO,@IMPORTEEXENTA,@IMPORTEGRAVADA, " _
           & " @IMPORTEIVA,@IMPORTEBASEIMPONIBLE,@COTIZACION1,@COTIZACION2, @CODCENTRO, @PROVEEDOR, @FECHAPROCESO, @CODPLANCUENTAPROVEEDOR, @CODPLANCUENTATIPOGASTO " _
           & " WHILE @@FETCH_STATUS = 0 " _
           & " BEGIN " _
           & " SET @CONTADOR = @CONTADOR + 1 " _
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
           & " SET @COMENTARIOD = SUBSTRING(('Compra s/ Doc.Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' del ' + CONVERT(VARCHAR(10),@FECHACOMPROBANTE,103) + ' '+ @PROVEEDOR ),1,80) " _
           & " SET @COMENTARIOH = SUBSTRING(('Compra s/ Doc.Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' del ' + CONVERT(VARCHAR(10),@FECHACOMPROBANTE,103) + ' '+ @PROVEEDOR ),1,80) " _
           & " BEGIN " _
           & " SET @CODTIPOGASTODET = NULL " _
           & " END " _
           & " IF @CODCENTRO = 0 " _
           & " BEGIN " _
           & " SET @CODCENTRO = NULL " _
           & " END " _
           & " INSERT INTO CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, " _
           & " CODCENTRO, CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, " _
           & " CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, " _
           & " FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA,IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, " _
           & " IMPORTEBASEIMPO,COTIZACION1,COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET) " _
           & " VALUES( @CODCONCOMPRA,@CODCOMPRA,@NUMCOMPRACON,@CODCOMPROBANTE,@CODSUCURSAL,@CODCENTRO,NULL, " _
           & " @CODMONEDA,@USUARIO,@EMPRESA,@CODPROVEEDOR,NULL,NULL,NULL,@COMENTARIOD,@COMENTARIOH,@NUMCOMPRA, " _
           & " @FECHACOMPROBANTE,@TIPOIVA,@IMPORTEEXENTA,@IMPORTERETENCION,@IMPORTEGRAVADA,@IMPORTEIVA, " _
           & " @IMPORTEBASEIMPONIBLE,@COTIZACION1,@COTIZACION2,GETDATE(),0,@CODTIPOGASTODET) " _
           & " SET @TOTALIVA = 0.00 " _
           & " SET @TOTALEXE = 0.00 " _
           & " SET @TOTALGRA = 0.00 " _
           & " SET @TOTALIMPONIBLE = 0.00 " _
           & " DECLARE CURSORIVA CURSOR STATIC FOR " _
           & " SELECT MI.CODIVA AS CODIVA, MI.IMPORTE AS IMPORTEIVA, MI.IMPUESTO AS IMPUESTO " _
           & " FROM MAGICIVA MI " _
           & " WHERE MI.CODCOMPRA = @CODCOMPRA " _
           & " OPEN CURSORIVA " _
           & " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " _
           & " WHILE @@FETCH_STATUS = 0 " _
           & " BEGIN " _
           & " INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " _
           & " VALUES(@CODIVA,@IMPORTESIVA,@CODCONCOMPRA,@IMPUESTO) " _
           & " SET @TOTALIMPONIBLE = @TOTALIMPONIBLE + @IMPUESTO " _
           & " SET @TOTALIVA = @TOTALIVA + @IMPUESTO " _
           & " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " _
           & " END " _
           & " CLOSE CURSORIVA " _
           & " DEALLOCATE CURSORIVA " _
           & " SET @CONLINEA = 0 " _
           & " IF  @MODALIDADPAGO = 0 " _
           & " BEGIN " _
           & " DECLARE CURSORDETALLE CURSOR STATIC FOR " _
           & " SELECT 0 AS ORDEN, @CODPLANCUENTATIPOGASTO AS CUENTACOMPRADETALLE, " _
           & " @IMPORTEEXENTA AS IMPORTEEXENTADETALLE, " _
           & " @IMPORTEGRAVADA AS IMPORTEGRAVADADETALLE " _
           & " UNION ALL " _
           & " SELECT 1 AS ORDEN, TP.CODPLANCUENTA AS CUENTACOMPRADETALLE, " _
           & " 0 AS IMPORTEEXENTADETALLE, " _
           & " CASE WHEN FP.CODMONEDA <> @CODMONEDA THEN " _
           & " (FP.IMPORTE * FP.COTIZACION1 / @COTIZACION1) " _
           & " ELSE FP.IMPORTE " _
           & " END AS IMPORTEGRAVADADETALLE " _
           & " FROM COMPRASFORMAPAGO FP " _
           & " INNER JOIN TIPOPAGO TP ON TP.CODTIPOPAGO = FP.CODTIPOPAGO " _
           & " WHERE FP.CODCOMPRA = @CODCOMPRA " _
           & " OPEN CURSORDETALLE " _
           & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " _
           & " WHILE @@FETCH_STATUS = 0 " _
           & " BEGIN " _
           & " SET @CONLINEA = @CONLINEA + 1 " _
           & " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " _
           & " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " _
           & " VALUES ( @CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, @IMPORTEEXENTADETALLE, " _
           & " @IMPORTEGRAVADADETALLE, @ORDEN ,@COMENTARIOD) " _
           & " IF @ORDEN = 0 " _
           & " BEGIN " _
           & " SET  @TOTALEXE =  @TOTALEXE +  @IMPORTEEXENTADETALLE " _
           & " SET  @TOTALGRA =  @TOTALGRA +  @IMPORTEGRAVADADETALLE " _
           & " END " _
           & " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " _
           & " END " _
           & " CLOSE CURSORDETALLE " _
           & " DEALLOCATE CURSORDETALLE " _
           & " END " _
           & " ELSE " _
           & " BEGIN " _
           & " SET @IMPORTEEXENTADETALLE = @IMPORTEEXENTA " _
           & " SET @IMPORTEGRAVADADETALLE = @IMPORTEGRAVADA " _
           & " SET @CONLINEA = @CONLINEA + 1 " _
           & " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " _
           & " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " _
           & " VALUES ( @CODCONCOMPRA, @CONLINEA, @CODPLANCUENTATIPOGASTO, @IMPORTEEXENTADETALLE, " _
           & " @IMPORTEGRAVADADETALLE, 0 ,@COMENTARIOD) " _
           & " SET @CONLINEA = @CONLINEA + 1 " _
           & " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " _
           & " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " _
           & " VALUES ( @CODCONCOMPRA, @CONLINEA, @CODPLANCUENTAPROVEEDOR, @IMPORTEEXENTADETALLE, " _
           & " (@IMPORTEGRAVADADETALLE +  @TOTALIVA), 1 ,@COMENTARIOD) " _
           & " SET  @TOTALEXE =  @TOTALEXE +  @IMPORTEEXENTADETALLE " _
           & " SET  @TOTALGRA =  @TOTALGRA +  @IMPORTEGRAVADADETALLE " _
           & " END " _
           & " /*Update en ConCompras*/ " _
           & " UPDATE CONCOMPRAS SET IMPORTEEXENTA = @TOTALEXE, IMPORTEGRABADA = @TOTALGRA + @TOTALIVA, " _
           & " IMPORTEIVA = @TOTALIVA, IMPORTEBASEIMPO = @TOTALGRA " _
           & " WHERE CODCONCOMPRA = @CODCONCOMPRA " _
           & " /*Update en compras*/ " _
           & " UPDATE COMPRAS SET CODCONCOMPRA = @CODCONCOMPRA WHERE CODCOMPRA = @CODCOMPRA " _
           & " FETCH NEXT FROM CURSORCOMPRA INTO @CODCOMPRA,@CODCOMPROBANTE,@CODSUCURSAL,@CODMONEDA, " _
           & " @CODPROVEEDOR,@NUMCOMPRA, @FECHACOMPROBANTE,@MODALIDADPAGO,@IMPORTEEXENTA,@IMPORTEGRAVADA, " _
           & " @IMPORTEIVA,@IMPORTEBASEIMPONIBLE,@COTIZACION1,@COTIZACION2, @CODCENTRO, @PROVEEDOR, @FECHAPROCESO, @CODPLANCUENTAPROVEEDOR, @CODPLANCUENTATIPOGASTO " _
           & " SET @CODCONCOMPRA = @CODCONCOMPRA + 1 " _
           & " SET @NUMCOMPRACON = @NUMCOMPRACON + 1 " _
           & " END " _
           & " CLOSE CURSORCOMPRA " _
           & " DEALLOCATE CURSORCOMPRA " _
           & " SELECT @CONTADOR AS CONTADOR "

        Try
            ser = New BD.ABD
            cnn = New SqlClient.SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionComprasProveedor")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader
            Dim msg As String = ""
            Try
                dr.Read()
                Contador = dr.Item("CONTADOR")
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If Contador = 0 Then
                msg = "No existen comprobantes para la integración!"
            ElseIf (Contador = 1) Then
                msg = "Se ha Integrado 1 Comprobante ..."
            Else
                msg = "Se han Integrado " & Contador & " Comprobantes..."
            End If
            myTrans.Commit()
            Salida = msg
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionComprasProveedor")
            Catch ex2 As Exception
                If (Not myTrans Is Nothing AndAlso Not myTrans.Connection Is Nothing) Then
                    Salida = "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                    Return Salida
                End If
            Finally

            End Try
            Salida = "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
            Return Salida
        Finally
            ser.Cerrar(cnn)
        End Try
        Return Salida
    End Function

End Class
