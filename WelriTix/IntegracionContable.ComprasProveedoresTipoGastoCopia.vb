Imports System.Data.SqlClient
Partial Public Class IntegracionContable

    Public Function ComprasProveedoresTipoGastoCOPIA(ByVal codEmpresa As Long, ByVal codUsuario As Long, _
	                                                ByVal candecimalesimporte As Integer, ByVal CondicionesCompras As String) As String

        Dim contador As Long
        Dim msg As String
        Dim libcom As New SentLibroCompra.LibroCompra


        Dim nroasiento As Long = libcom.NuevaCompra(codEmpresa)

        sql = ""
        sql = " DECLARE @CODCOMPRA NUMERIC(18),@NUMCOMPRA VARCHAR(25),@CODMONEDA NUMERIC(18) " & vbCrLf & _
            " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & vbCrLf & _
            " DECLARE @CODPROVEEDOR NUMERIC(18),@CODCOMPROBANTE NUMERIC(18),@FECHACOMPROBANTE DATETIME " & vbCrLf & _
            " DECLARE @CUENTAHABERCREDITO NUMERIC(18), @CUENTAHABERCONTADO NUMERIC(18) " & vbCrLf & _
            " DECLARE @CODTIPOGASTODET NUMERIC(18),@CODCENTRO NUMERIC(18) " & vbCrLf & _
            " DECLARE @CUENTACOMPRA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @IMPORTEBASEIMPONIBLE NUMERIC(18,5), @IMPORTERETENCION  NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @ANULADO INTEGER,@COTIZACION1 NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @COTIZACION2 NUMERIC(18,5), @TIPOIVA INTEGER " & vbCrLf & _
            " DECLARE @MODALIDADPAGO INTEGER " & vbCrLf & _
            " DECLARE @PORCENTAJEIVA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " & vbCrLf & _
            " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & vbCrLf & _
            " DECLARE @CONTADOR NUMERIC(18) " & vbCrLf & _
            " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & vbCrLf & _
            " DECLARE @TOTALFACTURA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @CODCONCOMPRA NUMERIC(18) " & vbCrLf & _
            " DECLARE @NUMCOMPRACON NUMERIC(18) " & vbCrLf & _
            " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & vbCrLf & _
            " DECLARE @IMPORTESIVA NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @IMPUESTO NUMERIC(18,5),@CUENTADEBE NUMERIC(18),@CUENTAHABER NUMERIC(18) " & vbCrLf & _
            " DECLARE @CODIVA NUMERIC(18), @CONLINEA INTEGER " & vbCrLf & _
            " DECLARE @CUENTACOMPRADETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18,5), @IMPORTEGRAVADADETALLE NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @PROVEEDOR VARCHAR(80), @TOTALIVA NUMERIC(18,5), @TOTALEXE NUMERIC(18,5), @TOTALGRA NUMERIC(18,5), @TOTALIMPONIBLE NUMERIC(18,5) " & vbCrLf & _
            " DECLARE @ORDEN INT, @FECHAPROCESO DATETIME, @CODPLANCUENTAPROVEEDOR NUMERIC(25), @CODPLANCUENTATIPOGASTO NUMERIC(25), @NROTIMBRADO VARCHAR(25) " & vbCrLf & _
            " DECLARE @IMPUTAIVA TINYINT, @IMPUTAIRE TINYINT, @IMPUTAIRP_RSP TINYINT, @NOIMPUTA TINYINT " & vbCrLf & _
            " SET @EMPRESA =  " & codEmpresa & " " & vbCrLf & _
            " SET @USUARIO =  " & codUsuario & " " & vbCrLf & _
            " SET @CONTADOR = 0 " & vbCrLf & _
            " SET @NUMCOMPRACON =  " & nroasiento & " " & vbCrLf & _
            " SET @CANDECIMALESIMPORTE =  " & candecimalesimporte & " " & vbCrLf & _
            " SET @CONLINEA = 0 " & vbCrLf & _
            " SET @TIPOIVA =  " & tipoIva & " " & vbCrLf & _
            " DECLARE CURSORCOMPRA CURSOR STATIC FOR " & vbCrLf & _
            " SELECT C.CODCOMPRA AS CODCOMPRA,  C.CODCOMPROBANTE AS CODCOMPROBANTE, " & vbCrLf & _
            " C.CODSUCURSAL AS CODSUCURSAL, C.CODMONEDA AS CODMONEDA, " & vbCrLf & _
            " C.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(C.NUMCOMPRA) AS NUMCOMPROBANTE, " & vbCrLf & _
            " C.FECHACOMPRA AS FECCOMPROBANTE, C.MODALIDADPAGO AS MODALIDADPAGO, " & vbCrLf & _
            " C.TOTALEXENTA AS IMPORTEEXENTA, C.TOTALGRAVADA AS IMPORTEGRAVADA, " & vbCrLf & _
            " C.TOTALIVA AS IMPORTEIVA, C.TOTALGRAVADA AS IMPORTEBASEIMPONIBLE, " & vbCrLf & _
            " C.COTIZACION1 AS COTIZACION1, C.COTIZACION2 AS COTIZACION2, " & vbCrLf & _
            " C.CODCENTRO AS CODCENTRO, RTRIM(PR.APELLIDO)+ ' ' + RTRIM(PR.NOMBRE) AS PROVEEDOR, " & vbCrLf & _
            " C.FECHAPROCESO AS FECHAPROCESO, PR.CODPLANCUENTA AS CODPLANCUENTAPROVEEDOR, " & vbCrLf & _
            " GD.CODPLANCUENTA AS CODPLANCUENTATIPOGASTO, C.NROTIMBRADO, c.CODTIPOGASTODET, " & vbCrLf & _
            " ISNULL(IMPUTAIVA,0) IMPUTAIVA, ISNULL(IMPUTAIRE,0) IMPUTAIRE, ISNULL(IMPUTAIRP_RSP,0) IMPUTAIRP_RSP, ISNULL(NOIMPUTA,0) NOIMPUTA " & vbCrLf & _
            " FROM COMPRAS C " & vbCrLf & _
            " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
            " INNER JOIN PROVEEDOR PR ON C.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbCrLf & _
            " INNER JOIN TIPOGASTODET GD ON C.CODTIPOGASTODET = GD.CODTIPOGASTODET " & vbCrLf & _
            " WHERE C.ESTADO IS NOT NULL " & vbCrLf & _
            " AND C.CODEMPRESA =  @EMPRESA " & vbCrLf & _
            " AND PR.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
            " AND GD.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
            " AND (SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA OR " & vbCrLf & _
            " (CC.CODCOMPROBANTE = C.CODCOMPROBANTE AND CC.NUMCOMPROBANTE = C.NUMCOMPRA  AND CC.CODPROVEEDOR = C.CODPROVEEDOR AND CC.NROTIMBRADO = C.NROTIMBRADO)) = 0 " & vbCrLf & _
            " AND C.CODCOMPRA IS NOT NULL " & vbCrLf & _
            " " & CondicionesCompras & " " & vbCrLf & _
            " ORDER BY FECCOMPROBANTE, NUMCOMPROBANTE " & vbCrLf & _
            " SET @CODCONCOMPRA = (SELECT ISNULL(MAX(CODCONCOMPRA),0) + 1 FROM CONCOMPRAS WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
            " OPEN CURSORCOMPRA " & vbCrLf & _
            " FETCH NEXT FROM CURSORCOMPRA INTO @CODCOMPRA,@CODCOMPROBANTE,@CODSUCURSAL,@CODMONEDA, " & vbCrLf & _
            " @CODPROVEEDOR,@NUMCOMPRA, @FECHACOMPROBANTE,@MODALIDADPAGO,@IMPORTEEXENTA,@IMPORTEGRAVADA, " & vbCrLf & _
            " @IMPORTEIVA,@IMPORTEBASEIMPONIBLE,@COTIZACION1,@COTIZACION2, @CODCENTRO, @PROVEEDOR, @FECHAPROCESO, @CODPLANCUENTAPROVEEDOR, @CODPLANCUENTATIPOGASTO, " & vbCrLf & _
            " @NROTIMBRADO, @CODTIPOGASTODET, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
            " SELECT @DECIMALES = DECIMALES FROM MONEDA WHERE  CODMONEDA = @CODMONEDA AND CODEMPRESA = @EMPRESA " & vbCrLf & _
            " IF @DECIMALES = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CANDECIMALES = 0 " & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CANDECIMALES = @CANDECIMALESIMPORTE " & vbCrLf & _
            " END " & vbCrLf & _
            " SET @COMENTARIOD = SUBSTRING(('Compra s/ Doc.Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' del ' + CONVERT(VARCHAR(10),@FECHACOMPROBANTE,103) + ' '+ @PROVEEDOR ),1,80) " & vbCrLf & _
            " SET @COMENTARIOH = SUBSTRING(('Compra s/ Doc.Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' del ' + CONVERT(VARCHAR(10),@FECHACOMPROBANTE,103) + ' '+ @PROVEEDOR ),1,80) " & vbCrLf & _
            " /*BEGIN " & vbCrLf & _
            " SET @CODTIPOGASTODET = NULL " & vbCrLf & _
            " END */ " & vbCrLf & _
            " IF @CODCENTRO = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CODCENTRO = NULL " & vbCrLf & _
            " END " & vbCrLf & _
            " INSERT INTO CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, " & vbCrLf & _
            " CODCENTRO, CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, " & vbCrLf & _
            " CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, " & vbCrLf & _
            " FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA,IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, " & vbCrLf & _
            " IMPORTEBASEIMPO,COTIZACION1,COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET, NROTIMBRADO, IMPUTAIVA , IMPUTAIRE, IMPUTAIRP_RSP, NOIMPUTA) " & vbCrLf & _
            " VALUES( @CODCONCOMPRA,@CODCOMPRA,@NUMCOMPRACON,@CODCOMPROBANTE,@CODSUCURSAL,@CODCENTRO,NULL, " & vbCrLf & _
            " @CODMONEDA,@USUARIO,@EMPRESA,@CODPROVEEDOR,NULL,NULL,NULL,@COMENTARIOD,@COMENTARIOH,@NUMCOMPRA, " & vbCrLf & _
            " @FECHACOMPROBANTE,@TIPOIVA,@IMPORTEEXENTA,@IMPORTERETENCION,@IMPORTEGRAVADA,@IMPORTEIVA, " & vbCrLf & _
            " @IMPORTEBASEIMPONIBLE,@COTIZACION1,@COTIZACION2,GETDATE(),0,@CODTIPOGASTODET, @NROTIMBRADO, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA) " & vbCrLf & _
            " SET @TOTALIVA = 0.00 " & vbCrLf & _
            " SET @TOTALEXE = 0.00 " & vbCrLf & _
            " SET @TOTALGRA = 0.00 " & vbCrLf & _
            " SET @TOTALIMPONIBLE = 0.00 " & vbCrLf & _
            " DECLARE CURSORIVA CURSOR STATIC FOR " & vbCrLf & _
            " SELECT MI.CODIVA AS CODIVA, MI.IMPORTE AS IMPORTEIVA, MI.IMPUESTO AS IMPUESTO " & vbCrLf & _
            " FROM MAGICIVA MI " & vbCrLf & _
            " WHERE MI.CODCOMPRA = @CODCOMPRA " & vbCrLf & _
            " OPEN CURSORIVA " & vbCrLf & _
            " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " & vbCrLf & _
            " VALUES(@CODIVA,@IMPORTESIVA,@CODCONCOMPRA,@IMPUESTO) " & vbCrLf & _
            " SET @TOTALIMPONIBLE = @TOTALIMPONIBLE + @IMPUESTO " & vbCrLf & _
            " SET @TOTALIVA = @TOTALIVA + @IMPUESTO " & vbCrLf & _
            " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSORIVA " & vbCrLf & _
            " DEALLOCATE CURSORIVA " & vbCrLf & _
            " SET @CONLINEA = 0 " & vbCrLf & _
            " IF  @MODALIDADPAGO = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " DECLARE CURSORDETALLE CURSOR STATIC FOR " & vbCrLf & _
            " SELECT 0 AS ORDEN, @CODPLANCUENTATIPOGASTO AS CUENTACOMPRADETALLE, " & vbCrLf & _
            " @IMPORTEEXENTA AS IMPORTEEXENTADETALLE, " & vbCrLf & _
            " @IMPORTEGRAVADA AS IMPORTEGRAVADADETALLE " & vbCrLf & _
            " UNION ALL " & vbCrLf & _
            " SELECT 1 AS ORDEN, TP.CODPLANCUENTA AS CUENTACOMPRADETALLE, " & vbCrLf & _
            " 0 AS IMPORTEEXENTADETALLE, " & vbCrLf & _
            " CASE WHEN FP.CODMONEDA <> @CODMONEDA THEN " & vbCrLf & _
            " (FP.IMPORTE * FP.COTIZACION1 / @COTIZACION1) " & vbCrLf & _
            " ELSE FP.IMPORTE " & vbCrLf & _
            " END AS IMPORTEGRAVADADETALLE " & vbCrLf & _
            " FROM COMPRASFORMAPAGO FP " & vbCrLf & _
            " INNER JOIN TIPOPAGO TP ON TP.CODTIPOPAGO = FP.CODTIPOPAGO " & vbCrLf & _
            " WHERE FP.CODCOMPRA = @CODCOMPRA " & vbCrLf & _
            " OPEN CURSORDETALLE " & vbCrLf & _
            " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " & vbCrLf & _
            " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES ( @CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, @IMPORTEEXENTADETALLE, " & vbCrLf & _
            " @IMPORTEGRAVADADETALLE, @ORDEN ,@COMENTARIOD) " & vbCrLf & _
            " IF @ORDEN = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET  @TOTALEXE =  @TOTALEXE +  @IMPORTEEXENTADETALLE " & vbCrLf & _
            " SET  @TOTALGRA =  @TOTALGRA +  @IMPORTEGRAVADADETALLE " & vbCrLf & _
            " END " & vbCrLf & _
            " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSORDETALLE " & vbCrLf & _
            " DEALLOCATE CURSORDETALLE " & vbCrLf & _
            " END " & vbCrLf & _
            " ELSE " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            " SET @IMPORTEEXENTADETALLE = @IMPORTEEXENTA " & vbCrLf & _
            " SET @IMPORTEGRAVADADETALLE = @IMPORTEGRAVADA " & vbCrLf & _
            " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " & vbCrLf & _
            " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES ( @CODCONCOMPRA, @CONLINEA, @CODPLANCUENTATIPOGASTO, @IMPORTEEXENTADETALLE, " & vbCrLf & _
            " @IMPORTEGRAVADADETALLE, 0 ,@COMENTARIOD) " & vbCrLf & _
            " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
            " INSERT INTO CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " & vbCrLf & _
            " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
            " VALUES ( @CODCONCOMPRA, @CONLINEA, @CODPLANCUENTAPROVEEDOR, @IMPORTEEXENTADETALLE, " & vbCrLf & _
            " (@IMPORTEGRAVADADETALLE +  @TOTALIVA), 1 ,@COMENTARIOD) " & vbCrLf & _
            " SET  @TOTALEXE =  @TOTALEXE +  @IMPORTEEXENTADETALLE " & vbCrLf & _
            " SET  @TOTALGRA =  @TOTALGRA +  @IMPORTEGRAVADADETALLE " & vbCrLf & _
            " END " & vbCrLf & _
            " /*Update en ConCompras*/ " & vbCrLf & _
            " UPDATE CONCOMPRAS SET IMPORTEEXENTA = @TOTALEXE, IMPORTEGRABADA = @TOTALGRA + @TOTALIVA, " & vbCrLf & _
            " IMPORTEIVA = @TOTALIVA, IMPORTEBASEIMPO = @TOTALGRA " & vbCrLf & _
            " WHERE CODCONCOMPRA = @CODCONCOMPRA " & vbCrLf & _
            " /*Update en compras*/ " & vbCrLf & _
            " UPDATE COMPRAS SET CODCONCOMPRA = @CODCONCOMPRA WHERE CODCOMPRA = @CODCOMPRA " & vbCrLf & _
            " FETCH NEXT FROM CURSORCOMPRA INTO @CODCOMPRA,@CODCOMPROBANTE,@CODSUCURSAL,@CODMONEDA, " & vbCrLf & _
            " @CODPROVEEDOR,@NUMCOMPRA, @FECHACOMPROBANTE,@MODALIDADPAGO,@IMPORTEEXENTA,@IMPORTEGRAVADA, " & vbCrLf & _
            " @IMPORTEIVA,@IMPORTEBASEIMPONIBLE,@COTIZACION1,@COTIZACION2, @CODCENTRO, @PROVEEDOR, @FECHAPROCESO, @CODPLANCUENTAPROVEEDOR, " & vbCrLf & _
            " @CODPLANCUENTATIPOGASTO, @NROTIMBRADO, @CODTIPOGASTODET, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA " & vbCrLf & _
            " SET @CODCONCOMPRA = @CODCONCOMPRA + 1 " & vbCrLf & _
            " SET @NUMCOMPRACON = @NUMCOMPRACON + 1 " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSORCOMPRA " & vbCrLf & _
            " DEALLOCATE CURSORCOMPRA " & vbCrLf & _
            " SELECT @CONTADOR AS CONTADOR "

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionComprasProveedor")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader()
            msg = ""
            Try
                dr.Read()
                contador = dr.Item("CONTADOR")
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If contador = 0 Then
                msg = "No existen comprobantes para la integración!"
            Else
                If contador = 1 Then
                    msg = "Se ha Integrado 1 Comprobante ..."
                Else
                    msg = "Se han Integrado " & contador & " Comprobantes..."
                End If
            End If
            myTrans.Commit()

            Return msg

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionComprasProveedor")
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
