Imports System.Data.SqlClient

Partial Public Class IntegracionContable

    '######################################################
    '############### INTEGRACION CONTABLE VENTAS ###############
    '######################################################

    'Metodo VentasStock que se encarga de integrar las ventas a la contabilidad
    Public Function VentasStock(ByVal codEmpresa As Long, _
                        ByVal codUsuario As Long, _
                        ByVal candecimalesimporte As Integer, _
                        ByVal codCentroCosto As Long, _
                        ByVal CondicionesVentas As String) As String

        'Declaracion de objeto tipo libro de ventas
        Dim objLibroVentas As New SentLibroVentas.LibroVenta

        'Obtenemos un nuevo Numero de Registro para la integracion
        Dim nVenta As Long
        nVenta = objLibroVentas.NuevaVenta(codEmpresa)

        Dim vcantidad As Long

        sql = ""

        'SENTENCIA SQL
        sql = " DECLARE @CODVENTA NUMERIC(18),@NUMVENTA CHAR(20),@CODMONEDA NUMERIC(18) " & _
                " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & _
                " DECLARE @CODCLIENTE NUMERIC(18),@CODCOMPROBANTE NUMERIC(18),@FECHACOMPROBANTE DATETIME " & _
                " DECLARE @CUENTADEBECREDITO NUMERIC(18), @CUENTADEBECONTADO NUMERIC(18) " & _
                " DECLARE @CUENTAVENTA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) " & _
                " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " & _
                " DECLARE @IMPORTEBASEIMPONIBLE NUMERIC(18,5), @IMPORTERETENCION  NUMERIC(18,5) " & _
                " DECLARE @ANULADO INTEGER, @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & _
                " DECLARE @TIPOIVA INTEGER, @MODALIDADPAGO INTEGER, @PORCENTAJEIVA NUMERIC(18,5) " & _
                " DECLARE @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " & _
                " DECLARE @EMPRESA NUMERIC(18), @USUARIO NUMERIC(18) " & _
                " DECLARE @CONTADOR NUMERIC(18), @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & _
                " DECLARE @TOTALFACTURA NUMERIC(18,5), @CODCONVENTA NUMERIC(18), @NUMVENTACON NUMERIC(18) " & _
                " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & _
                " DECLARE @IMPORTESIVA NUMERIC(18,5), @IMPUESTO NUMERIC(18,5), @CUENTADEBE NUMERIC(18) " & _
                " DECLARE @CODIVA NUMERIC(18), @CONLINEA INTEGER, @CUENTADESCUENTO NUMERIC(25), @IMPORTEDESCUENTO NUMERIC(18,5) " & _
                " DECLARE @CUENTAVENTADETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18,5), @IMPORTEGRAVADADETALLE NUMERIC(18,5) " & _
                " DECLARE @CLIENTE VARCHAR(80), @TOTALEXE NUMERIC(18,5), @TOTALGRA NUMERIC(18,5), @TOTALIVA NUMERIC(18,5) " & _
                " SET @EMPRESA = " & codEmpresa & " " & _
                " SET @USUARIO = " & codUsuario & " " & _
                " SET @CONTADOR = 0 " & _
                " SET @NUMVENTACON =  " & nVenta & " " & _
                " SET @CANDECIMALESIMPORTE =  " & candecimalesimporte & " " & _
                " SET @CONLINEA = 0 " & _
                " DECLARE CURSORVENTA CURSOR STATIC FOR " & _
                " SELECT V.CODVENTA AS CODVENTA, " & _
                " V.NUMVENTA AS NUMCOMPROBANTE, " & _
                " V.CODMONEDA AS CODMONEDA, " & _
                " V.CODSUCURSAL AS CODSUCURSAL, " & _
                " V.CODUSUARIO AS CODUSUARIO, " & _
                " V.CODCLIENTE AS CODCLIENTE, " & _
                " RTRIM(CL.APELLIDO)+ ' ' + RTRIM(CL.NOMBRE) AS CLIENTE, " & _
                " V.CODCOMPROBANTE AS CODCOMPROBANTE, V.FECHAVENTA AS FECCOMPROBANTE, " & _
                " CL.CODPLANCUENTA AS CUENTADEBECREDITO, T.CODPLANCUENTA AS CUENTADEBECONTADO, " & _
                " CASE WHEN V.ESTADO <> 1 THEN 0 ELSE 1 END AS ANULADO, " & _
                " V.COTIZACION1 AS COTIZACION1, V.COTIZACION2 AS COTIZACION2, " & _
                " ISNULL(V.TIPOVENTA, 0) AS TIPOIVA, " & _
                " V.MODALIDADPAGO AS MODALIDADPAGO " & _
                " FROM VENTAS V " & _
                " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & _
                " INNER JOIN CLIENTES CL ON " & _
                " V.CODCLIENTE = CL.CODCLIENTE " & _
                " INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                " WHERE V.CODEMPRESA = @EMPRESA AND T.OTROS=0 AND V.ESTADO <> 5 " & _
                " AND CL.CODPLANCUENTA IS NOT NULL " & _
                " /*AND T.CODPLANCUENTA IS NOT NULL*/ " & _
                " AND (SELECT COUNT(VD.CODPRODUCTO) FROM VENTASDETALLE VD INNER JOIN CUENTASUCURSAL CS ON " & _
                " VD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = V.CODSUCURSAL WHERE VD.CODVENTA = V.CODVENTA " & _
                " AND (CS.CUENTAVENTAPRIVADO IS NULL OR CS.CUENTAVENTAPUBLICO IS NULL OR CS.CUENTAVENTAEXENTA IS NULL)) = 0 " & _
                " AND (SELECT COUNT(CV.CODVENTA) FROM CONVENTAS CV WHERE CV.CODVENTA = V.CODVENTA) = 0 " & _
                " AND (SELECT COUNT(VD.CODPRODUCTO) FROM VENTASDETALLE VD INNER JOIN CUENTASUCURSAL CS ON " & _
                " VD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = V.CODSUCURSAL WHERE VD.CODVENTA = V.CODVENTA) = " & _
                " (SELECT COUNT(VD.CODPRODUCTO) FROM VENTASDETALLE VD WHERE VD.CODVENTA = V.CODVENTA) " & _
                " " & CondicionesVentas & " " & _
                " ORDER BY FECCOMPROBANTE, NUMCOMPROBANTE " & _
                " SET @CUENTADESCUENTO = (SELECT MAX(CUENTADESCUENTO) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & _
                " SET @CODCONVENTA = (SELECT ISNULL(MAX(CODCONVENTAS),0) + 1 FROM CONVENTAS WITH (UPDLOCK, HOLDLOCK)) " & _
                " OPEN CURSORVENTA " & _
                " FETCH NEXT FROM CURSORVENTA INTO @CODVENTA, @NUMVENTA, @CODMONEDA, @CODSUCURSAL, " & _
                " @CODUSUARIO, @CODCLIENTE, @CLIENTE, @CODCOMPROBANTE, @FECHACOMPROBANTE, " & _
                " @CUENTADEBECREDITO, @CUENTADEBECONTADO, @ANULADO, @COTIZACION1,@COTIZACION2, " & _
                " @TIPOIVA,@MODALIDADPAGO " & _
                " WHILE @@FETCH_STATUS = 0 " & _
                " BEGIN " & _
                " SET @COMENTARIOD = SUBSTRING(('FAC.Nº: ' + RTRIM(@NUMVENTA) + ' - ' + @CLIENTE),1,80) " & _
                " SET @COMENTARIOH = SUBSTRING(('FAC.Nº: ' + RTRIM(@NUMVENTA) + ' - ' + @CLIENTE),1,80) " & _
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
                " SET @CENTROCOSTO =  " & codCentroCosto & " " & _
                " /*ConVentas*/ " & _
                " INSERT INTO CONVENTAS(CODCONVENTAS, CODVENTA, NUMVENTA, CODUSUARIO, CODEMPRESA, " & _
                " CODCOMPROBANTE, CODSUCURSAL, CODMONEDA, CODCLIENTE, CUENTAH, CUENTAD, COMENTARIOD, COMENTARIOH, " & _
                " NUMCOMPROBANTE, FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, " & _
                " IMPORTEGRABADA, IMPORTEIVA, COTIZACION1, COTIZACION2, FECGRA, IMPORTEBASEIMPO, " & _
                " CODCENTRO, DESDETICKET, HASTATICKET, ANULADO, ACCION, DESCUENTO) " & _
                " VALUES(@CODCONVENTA, @CODVENTA, @NUMVENTACON, @USUARIO, @EMPRESA, @CODCOMPROBANTE, @CODSUCURSAL, " & _
                " @CODMONEDA, @CODCLIENTE, NULL, NULL, @COMENTARIOD, @COMENTARIOH, @NUMVENTA, @FECHACOMPROBANTE, " & _
                " @TIPOIVA, 0, 0, 0, 0, @COTIZACION1, @COTIZACION2, GETDATE(), 0, @CENTROCOSTO, 0, 0, @ANULADO, 0, 0) " & _
                " SET @TOTALEXE = 0 " & _
                " SET @TOTALGRA = 0 " & _
                " SET @TOTALIVA = 0 " & _
                " SET @IMPORTEBASEIMPONIBLE = 0 " & _
                " /*Magic Iva*/ " & _
                " DECLARE CURSORIVA CURSOR STATIC FOR " & _
                " SELECT MAX(I.CODIVA) AS CODIVA, " & _
                " SUM(F.IVA5 + F.IVA10 + F.GRAVADA5 + F.GRAVADA10) AS IMPORTE, " & _
                " /*SUM(F.IVA5 + F.IVA10 + F.GRAVADA5 + F.GRAVADA10 - F.DESCUENTO5 - F.DESCUENTO10) AS IMPORTE, */ SUM(F.IVA5 + F.IVA10) AS IMPUESTO " & _
                " FROM DBO.FN_RECALCULOVENTA(@CODVENTA) F " & _
                " INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = F.CODVENTA AND VD.CODPRODUCTO = F.CODPRODUCTO " & _
                " AND F.LINEA = VD.LINEANUMERO " & _
                " INNER JOIN IVA I ON VD.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " & _
                " GROUP BY VD.IVA " & _
                " OPEN CURSORIVA " & _
                " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " & _
                " WHILE @@FETCH_STATUS = 0 " & _
                " BEGIN " & _
                " INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONVENTAS, IMPUESTO) " & _
                " VALUES(@CODIVA,ROUND(@IMPORTESIVA, @CANDECIMALES),@CODCONVENTA,ROUND(@IMPUESTO, @CANDECIMALES)) " & _
                " SET  @TOTALGRA =  @TOTALGRA + ROUND(@IMPUESTO, @CANDECIMALES) " & _
                " SET  @TOTALIVA =  @TOTALIVA + ROUND(@IMPUESTO, @CANDECIMALES) " & _
                " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " & _
                " END " & _
                " CLOSE CURSORIVA " & _
                " DEALLOCATE CURSORIVA " & _
                " SET @CONLINEA = 0 " & _
                " /*Haber*/ " & _
                " DECLARE CURSORDETALLE CURSOR STATIC FOR " & _
                " /* Si la venta es de Sector Privado*/ " & _
                " SELECT F.CUENTAVENTAPRIVADO, SUM(F.EXENTA) AS IMPORTEEXENTA, " & _
                " SUM(F.GRAVADA5 + F.GRAVADA10 + F.DESCUENTO5 + F.DESCUENTO10) AS IMPORTEGRAVADA " & _
                " FROM  DBO.FN_RECALCULOVENTA(@CODVENTA) F " & _
                " INNER JOIN VENTAS V ON V.CODVENTA = F.CODVENTA " & _
                " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " & _
                " AND ISNULL(CL.TIPOCLIENTE,0) = 0 AND ISNULL(CL.CLIENTEEXENTO,0) = 0 " & _
                " GROUP BY F.CUENTAVENTAPRIVADO " & _
                " UNION ALL " & _
                " /*Si la Venta es de Sector Público*/ " & _
                " SELECT F.CUENTAVENTAPUBLICO, SUM(F.EXENTA) AS IMPORTEEXENTA, " & _
                " SUM(F.GRAVADA5 + F.GRAVADA10 + F.DESCUENTO5 + F.DESCUENTO10) AS IMPORTEGRAVADA " & _
                " FROM  DBO.FN_RECALCULOVENTA(@CODVENTA) F " & _
                " INNER JOIN VENTAS V ON V.CODVENTA = F.CODVENTA " & _
                " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " & _
                " AND CL.TIPOCLIENTE = 1 AND ISNULL(CL.CLIENTEEXENTO,0) = 0 " & _
                " GROUP BY F.CUENTAVENTAPUBLICO " & _
                " UNION ALL " & _
                " /*Si la Venta es de Cliente Exento*/ " & _
                " SELECT F.CUENTAVENTAEXENTA, SUM(F.EXENTA) AS IMPORTEEXENTA, " & _
                " SUM(F.GRAVADA5 + F.GRAVADA10 + F.DESCUENTO5 + F.DESCUENTO10) AS IMPORTEGRAVADA " & _
                " FROM  DBO.FN_RECALCULOVENTA(@CODVENTA) F " & _
                " INNER JOIN VENTAS V ON V.CODVENTA = F.CODVENTA " & _
                " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " & _
                " AND ISNULL(CL.CLIENTEEXENTO,0) = 1 " & _
                " GROUP BY F.CUENTAVENTAEXENTA " & _
                " OPEN CURSORDETALLE " & _
                " FETCH NEXT FROM CURSORDETALLE INTO @CUENTAVENTADETALLE, @IMPORTEEXENTADETALLE, @IMPORTEGRAVADADETALLE " & _
                " WHILE @@FETCH_STATUS = 0 " & _
                " BEGIN " & _
                " SET @CONLINEA = @CONLINEA + 1 " & _
                " /*ConVentasDetalle*/ " & _
                " INSERT INTO CONVENTASDETALLE(CODCONVENTAS, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " & _
                " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
                " VALUES (@CODCONVENTA, @CONLINEA, @CUENTAVENTADETALLE, ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES), " & _
                " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 1 ,@COMENTARIOH ) " & _
                " SET  @TOTALEXE =  @TOTALEXE +  ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) " & _
                " SET  @TOTALGRA =  @TOTALGRA +  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & _
                " SET  @IMPORTEBASEIMPONIBLE = @IMPORTEBASEIMPONIBLE + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & _
                " FETCH NEXT FROM CURSORDETALLE INTO @CUENTAVENTADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & _
                " END " & _
                " CLOSE CURSORDETALLE " & _
                " DEALLOCATE CURSORDETALLE " & _
                " SET @CONLINEA = @CONLINEA + 1 " & _
                " IF @MODALIDADPAGO = 0 " & _
                " BEGIN " & _
                " SET @CUENTADEBE = @CUENTADEBECONTADO " & _
                " END " & _
                " ELSE " & _
                " BEGIN " & _
                " SET @CUENTADEBE = @CUENTADEBECREDITO " & _
                " END " & _
                " /*Debe*/ " & _
                " SET @IMPORTEDESCUENTO = (SELECT MAX(TOTALDESCUENTO) FROM DBO.FN_RECALCULOVENTA(@CODVENTA)) " & _
                " SET  @TOTALGRA =  @TOTALGRA  - @IMPORTEDESCUENTO " & _
                " SET  @IMPORTEBASEIMPONIBLE =  @IMPORTEBASEIMPONIBLE - @IMPORTEDESCUENTO " & _
                " INSERT INTO CONVENTASDETALLE(CODCONVENTAS, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " & _
                " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
                " VALUES (@CODCONVENTA,@CONLINEA, @CUENTADEBE, @TOTALEXE,@TOTALGRA , 0 ,@COMENTARIOD) " & _
                " IF @IMPORTEDESCUENTO > 0 " & _
                " BEGIN " & _
                " SET @CONLINEA = @CONLINEA + 1 " & _
                " /*Debe - Descuento de Venta */ " & _
                " INSERT INTO CONVENTASDETALLE(CODCONVENTAS, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " & _
                " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
                " VALUES (@CODCONVENTA,@CONLINEA, @CUENTADESCUENTO, 0,@IMPORTEDESCUENTO , 0 ,@COMENTARIOD) " & _
                " END " & _
                " /*Update de Conventas*/ " & _
                " UPDATE CONVENTAS SET IMPORTEEXENTA = @TOTALEXE, IMPORTEGRABADA = @TOTALGRA, " & _
                " IMPORTEIVA = @TOTALIVA, IMPORTEBASEIMPO = @IMPORTEBASEIMPONIBLE, DESCUENTO = @IMPORTEDESCUENTO " & _
                " WHERE CODCONVENTAS = @CODCONVENTA " & _
                " FETCH NEXT FROM CURSORVENTA INTO @CODVENTA, @NUMVENTA, @CODMONEDA, @CODSUCURSAL, " & _
                " @CODUSUARIO, @CODCLIENTE, @CLIENTE, @CODCOMPROBANTE, @FECHACOMPROBANTE, " & _
                " @CUENTADEBECREDITO, @CUENTADEBECONTADO, @ANULADO, @COTIZACION1,@COTIZACION2, " & _
                " @TIPOIVA,@MODALIDADPAGO " & _
                " SET @CODCONVENTA = @CODCONVENTA + 1 " & _
                " SET @NUMVENTACON = @NUMVENTACON + 1 " & _
                " END " & _
                " CLOSE CURSORVENTA " & _
                " DEALLOCATE CURSORVENTA " & _
                " SELECT @CONTADOR AS CONTADOR "

        Try

            'Iniciamos los objetos
            myTrans = Nothing
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir

            'Iniciamos la transaccion
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionContableVentas")

            'Efectuamos la consulta 
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader()

            Dim mensaje As String = ""
            Try

                'Con el data reader leemos la cantidad
                'de comprobantes integrados
                dr.Read()
                vcantidad = CType(dr.Item("CONTADOR"), Long)

            Catch ex As Exception
                Throw
            Finally

                dr.Close()

            End Try

            If vcantidad = 0 Then
                mensaje = "No existen comprobantes para la integración!"
            ElseIf vcantidad = 1 Then
                mensaje = "Se ha Integrado 1 Comprobante ..."
            Else
                mensaje = "Se han Integrado " & vcantidad & " Comprobantes..."
            End If

            myTrans.Commit()


            Return mensaje

        Catch ex As Exception

            MsgBox(ex.ToString)

            Try
                If myTrans IsNot Nothing Then myTrans.Rollback("IntegracionContableVentas")
            Catch ex2 As Exception
                If myTrans.Connection Is Nothing Then
                Else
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
