Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Math
Imports Funcion.FuncionConta
Imports Funcion.FuncionString
Imports Funcion.FuncionNumerica
Imports SentParametros.LibParametros
Imports SentLibroCompra.ParamLibroCompra
Imports SentLibroVentas
Imports BD

Partial Public Class IntegracionContable

    'Declaraciones

#Region "Integracion de la Ventas con Funcion"
    Public Function VentasStockConFuncion(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal candecimalesimporte As Integer, ByVal codCentroCosto As Long, ByVal CondicionesVentas As String) As String
        Dim cant As Long
        Dim objLibroVenta As New LibroVenta
        Dim numComprobante As Long = objLibroVenta.NuevaVenta(codEmpresa)

        '    'Declarar un comando
        sql = ""
        sql = sql + " DECLARE @CODVENTA NUMERIC(18),@NUMVENTA CHAR(20),@CODMONEDA NUMERIC(18) " + _
            " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " + _
            " DECLARE @CODCLIENTE NUMERIC(18),@CODCOMPROBANTE NUMERIC(18),@FECHACOMPROBANTE DATETIME " + _
            " DECLARE @CUENTADEBECREDITO NUMERIC(18), @CUENTADEBECONTADO NUMERIC(18) " + _
            " DECLARE @CUENTAVENTA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) " + _
            " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " + _
            " DECLARE @IMPORTEBASEIMPONIBLE NUMERIC(18,5), @IMPORTERETENCION  NUMERIC(18,5) " + _
            " DECLARE @ANULADO INTEGER, @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " + _
            " DECLARE @TIPOIVA INTEGER, @MODALIDADPAGO INTEGER, @PORCENTAJEIVA NUMERIC(18,5) " + _
            " DECLARE @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " + _
            " DECLARE @EMPRESA NUMERIC(18), @USUARIO NUMERIC(18) " + _
            " DECLARE @CONTADOR NUMERIC(18), @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " + _
            " DECLARE @TOTALFACTURA NUMERIC(18,5), @CODCONVENTA NUMERIC(18), @NUMVENTACON NUMERIC(18) " + _
            " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " + _
            " DECLARE @IMPORTESIVA NUMERIC(18,5), @IMPUESTO NUMERIC(18,5), @CUENTADEBE NUMERIC(18) " + _
            " DECLARE @CODIVA NUMERIC(18), @CONLINEA INTEGER " + _
            " DECLARE @CUENTAVENTADETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18,5), @IMPORTEGRAVADADETALLE NUMERIC(18,5) " + _
            " DECLARE @CLIENTE VARCHAR(80), @TOTALEXE NUMERIC(18,5), @TOTALGRA NUMERIC(18,5), @TOTALIVA NUMERIC(18,5) " + _
            " SET @EMPRESA =  " & codEmpresa & " " & _
            " SET @USUARIO =   " & codUsuario & " " & _
            " SET @CONTADOR = 0 " + _
            " SET @NUMVENTACON =  " & numComprobante & " " + _
            " SET @CANDECIMALESIMPORTE =  " & candecimalesimporte & " " + _
            " SET @CONLINEA = 0 " + _
            " DECLARE CURSORVENTA CURSOR STATIC FOR " + _
            " SELECT V.CODVENTA AS CODVENTA, " + _
            " V.NUMVENTA AS NUMCOMPROBANTE, " + _
            " V.CODMONEDA AS CODMONEDA, " + _
            " V.CODSUCURSAL AS CODSUCURSAL, " + _
            " V.CODUSUARIO AS CODUSUARIO, " + _
            " V.CODCLIENTE AS CODCLIENTE, " + _
            " RTRIM(CL.APELLIDO)+ ' ' + RTRIM(CL.NOMBRE) AS CLIENTE, " + _
            " V.CODCOMPROBANTE AS CODCOMPROBANTE, V.FECHAVENTA AS FECCOMPROBANTE, " + _
            " CL.CODPLANCUENTA AS CUENTADEBECREDITO, T.CODPLANCUENTA AS CUENTADEBECONTADO, " + _
            " CASE WHEN V.ESTADO <> 1 THEN 0 ELSE 1 END AS ANULADO, " + _
            " V.COTIZACION1 AS COTIZACION1, V.COTIZACION2 AS COTIZACION2, " + _
            " ISNULL(V.TIPOVENTA, 0) AS TIPOIVA, " + _
            " V.MODALIDADPAGO AS MODALIDADPAGO " + _
            " FROM VENTAS V " + _
            " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " + _
            " INNER JOIN CLIENTES CL ON " + _
            " V.CODCLIENTE = CL.CODCLIENTE " + _
            " INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " + _
            " WHERE V.CODEMPRESA = @EMPRESA " + _
            " AND V.ESTADO <> 5 " + _
            " AND CL.CODPLANCUENTA IS NOT NULL " + _
            " /*AND T.CODPLANCUENTA IS NOT NULL*/ " + _
            " AND (SELECT COUNT(VD.CODPRODUCTO) FROM VENTASDETALLE VD INNER JOIN CUENTASUCURSAL CS ON " + _
            " VD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = V.CODSUCURSAL WHERE VD.CODVENTA = V.CODVENTA " + _
            " AND (CS.CUENTAVENTAPRIVADO IS NULL OR CS.CUENTAVENTAPUBLICO IS NULL OR CS.CUENTAVENTAEXENTA IS NULL)) = 0 " + _
            " AND (SELECT COUNT(CV.CODVENTA) FROM CONVENTAS CV WHERE CV.CODVENTA = V.CODVENTA) = 0 " + _
            " " & CondicionesVentas & " " + _
            " ORDER BY FECCOMPROBANTE, NUMCOMPROBANTE " + _
            " SET @CODCONVENTA = (SELECT ISNULL(MAX(CODCONVENTAS),0) + 1 FROM CONVENTAS WITH (UPDLOCK, HOLDLOCK)) " + _
            " OPEN CURSORVENTA " + _
            " FETCH NEXT FROM CURSORVENTA INTO @CODVENTA, @NUMVENTA, @CODMONEDA, @CODSUCURSAL, " + _
            " @CODUSUARIO, @CODCLIENTE, @CLIENTE, @CODCOMPROBANTE, @FECHACOMPROBANTE, " + _
            " @CUENTADEBECREDITO, @CUENTADEBECONTADO, @ANULADO, @COTIZACION1,@COTIZACION2, " + _
            " @TIPOIVA,@MODALIDADPAGO " + _
            " WHILE @@FETCH_STATUS = 0 " + _
            " BEGIN " + _
            " SET @COMENTARIOD = SUBSTRING(('FAC.Nº: ' + RTRIM(@NUMVENTA) + ' - ' + @CLIENTE),1,80) " + _
            " SET @COMENTARIOH = SUBSTRING(('FAC.Nº: ' + RTRIM(@NUMVENTA) + ' - ' + @CLIENTE),1,80) " + _
            " SET @CONTADOR = @CONTADOR + 1 " + _
            " SELECT @DECIMALES = DECIMALES FROM MONEDA WHERE " + _
            " CODMONEDA = @CODMONEDA AND CODEMPRESA = @EMPRESA " + _
            " IF @DECIMALES = 0 " + _
            " BEGIN " + _
            " SET @CANDECIMALES = 0 " + _
            " END " + _
            " ELSE " + _
            " BEGIN " + _
            " SET @CANDECIMALES = @CANDECIMALESIMPORTE " + _
            " END " + _
            " SET @CENTROCOSTO =  " & codCentroCosto & " " + _
            " /*ConVentas*/ " + _
            " INSERT INTO CONVENTAS(CODCONVENTAS, CODVENTA, NUMVENTA, CODUSUARIO, CODEMPRESA, " + _
            " CODCOMPROBANTE, CODSUCURSAL, CODMONEDA, CODCLIENTE, CUENTAH, CUENTAD, COMENTARIOD, COMENTARIOH, " + _
            " NUMCOMPROBANTE, FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, " + _
            " IMPORTEGRABADA, IMPORTEIVA, COTIZACION1, COTIZACION2, FECGRA, IMPORTEBASEIMPO, " + _
            " CODCENTRO, DESDETICKET, HASTATICKET, ANULADO, ACCION) " + _
            " VALUES(@CODCONVENTA, @CODVENTA, @NUMVENTACON, @USUARIO, @EMPRESA, @CODCOMPROBANTE, @CODSUCURSAL, " + _
            " @CODMONEDA, @CODCLIENTE, NULL, NULL, @COMENTARIOD, @COMENTARIOH, @NUMVENTA, @FECHACOMPROBANTE, " + _
            " @TIPOIVA, 0, 0, 0, 0, @COTIZACION1, @COTIZACION2, GETDATE(), 0, @CENTROCOSTO, 0, 0, @ANULADO, 0) " + _
            " SET @TOTALEXE = 0 " + _
            " SET @TOTALGRA = 0 " + _
            " SET @TOTALIVA = 0 " + _
            " SET @IMPORTEBASEIMPONIBLE = 0 " + _
            " /*Magic Iva*/ " + _
            " DECLARE CURSORIVA CURSOR STATIC FOR " + _
            " SELECT MAX(I.CODIVA) AS CODIVA, " + _
            " ISNULL((SUM((VD.PRECIOVENTABRUTO * VD.CANTIDADVENTA)-((VD.PRECIOVENTABRUTO * VD.CANTIDADVENTA * VD.[DESC] / 100)))),0)  AS IMPORTE, " + _
            " ISNULL((SUM(((((VD.PRECIOVENTABRUTO * VD.CANTIDADVENTA)-(VD.PRECIOVENTABRUTO * VD.CANTIDADVENTA * VD.[DESC] / 100)) / I.COHEFICIENTE) * VD.IVA / 100))),0) " + _
            " AS IMPUESTO " + _
            " FROM VENTASDETALLE VD " + _
            " INNER JOIN IVA I ON " + _
            " VD.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " + _
            " WHERE VD.IVA <> 0 AND VD.CODVENTA = @CODVENTA " + _
            " GROUP BY VD.IVA " + _
            " OPEN CURSORIVA " + _
            " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " + _
            " WHILE @@FETCH_STATUS = 0 " + _
            " BEGIN " + _
            " INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONVENTAS, IMPUESTO) " + _
            " VALUES(@CODIVA,ROUND(@IMPORTESIVA, @CANDECIMALES),@CODCONVENTA,ROUND(@IMPUESTO, @CANDECIMALES)) " + _
            " SET  @TOTALGRA =  @TOTALGRA + ROUND(@IMPUESTO, @CANDECIMALES) " + _
            " SET  @TOTALIVA =  @TOTALIVA + ROUND(@IMPUESTO, @CANDECIMALES) " + _
            " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " + _
            " END " + _
            " CLOSE CURSORIVA " + _
            " DEALLOCATE CURSORIVA " + _
            " SET @CONLINEA = 0 " + _
            " /*Haber*/ " + _
            " DECLARE CURSORDETALLE CURSOR STATIC FOR " + _
            " /* Si la venta es de Sector Privado*/ " + _
            " SELECT MAX(CS.CUENTAVENTAPRIVADO) AS CUENTAVENTA, " + _
            " ISNULL((SELECT SUM(((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100))) " + _
            " FROM VENTASDETALLE VED " + _
            " INNER JOIN CUENTASUCURSAL CSP ON VED.CODPRODUCTO = CSP.CODPRODUCTO " + _
            " AND CSP.CODSUCURSAL = @CODSUCURSAL " + _
            " WHERE CSP.CUENTAVENTAPRIVADO = MAX(CS.CUENTAVENTAPRIVADO) AND VED.CODVENTA =  @CODVENTA " + _
            " AND VED.IVA = 0 ), 0)  AS IMPORTEEXENTA, " + _
            " ISNULL((SELECT SUM((((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100)) " + _
            " / I.COHEFICIENTE)) " + _
            " FROM VENTASDETALLE VED " + _
            " INNER JOIN CUENTASUCURSAL CSP ON VED.CODPRODUCTO = CSP.CODPRODUCTO " + _
            " AND CSP.CODSUCURSAL = @CODSUCURSAL " + _
            " INNER JOIN IVA I ON VED.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " + _
            " WHERE CSP.CUENTAVENTAPRIVADO = MAX(CS.CUENTAVENTAPRIVADO) " + _
            " AND VED.CODVENTA = @CODVENTA " + _
            " AND VED.IVA <> 0 ), 0)  AS IMPORTEGRAVADA " + _
            " FROM VENTASDETALLE VD " + _
            " INNER JOIN VENTAS V ON VD.CODVENTA = V.CODVENTA " + _
            " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " + _
            " INNER JOIN CUENTASUCURSAL CS ON VD.CODPRODUCTO = CS.CODPRODUCTO " + _
            " AND CS.CODSUCURSAL = @CODSUCURSAL " + _
            " WHERE VD.CODVENTA =  @CODVENTA AND CL.TIPOCLIENTE = 0 AND ISNULL(CL.CLIENTEEXENTO,0) = 0 " + _
            " GROUP BY VD.CODVENTA, CS.CUENTAVENTAPRIVADO " + _
            " UNION ALL " + _
            " /*Si la Venta es de Sector Público*/ " + _
            " SELECT MAX(CS.CUENTAVENTAPUBLICO) AS CUENTAVENTA, " + _
            " ISNULL((SELECT SUM(((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100))) " + _
            " FROM VENTASDETALLE VED " + _
            " INNER JOIN CUENTASUCURSAL CSP ON VED.CODPRODUCTO = CSP.CODPRODUCTO " + _
            " AND CSP.CODSUCURSAL = @CODSUCURSAL " + _
            " WHERE CSP.CUENTAVENTAPUBLICO = MAX(CS.CUENTAVENTAPUBLICO) AND VED.CODVENTA =  @CODVENTA " + _
            " AND VED.IVA = 0 ), 0)  AS IMPORTEEXENTA, " + _
            " ISNULL((SELECT SUM((((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100)) " + _
            " / I.COHEFICIENTE)) " + _
            " FROM VENTASDETALLE VED " + _
            " INNER JOIN CUENTASUCURSAL CSP ON VED.CODPRODUCTO = CSP.CODPRODUCTO " + _
            " AND CSP.CODSUCURSAL = @CODSUCURSAL " + _
            " INNER JOIN IVA I ON VED.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " + _
            " WHERE CSP.CUENTAVENTAPUBLICO = MAX(CS.CUENTAVENTAPUBLICO) " + _
            " AND VED.CODVENTA =  @CODVENTA " + _
            " AND VED.IVA <> 0 ), 0)  AS IMPORTEGRAVADA " + _
            " FROM VENTASDETALLE VD " + _
            " INNER JOIN VENTAS V ON VD.CODVENTA = V.CODVENTA " + _
            " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " + _
            " INNER JOIN CUENTASUCURSAL CS ON VD.CODPRODUCTO = CS.CODPRODUCTO " + _
            " AND CS.CODSUCURSAL = @CODSUCURSAL " + _
            " WHERE VD.CODVENTA =  @CODVENTA AND CL.TIPOCLIENTE = 1 AND ISNULL(CL.CLIENTEEXENTO,0) = 0 " + _
            " GROUP BY VD.CODVENTA, CS.CUENTAVENTAPUBLICO " + _
            " UNION ALL " + _
            " /*Si la Venta es de Cliente Exento*/ " + _
            " SELECT MAX(CS.CUENTAVENTAEXENTA) AS CUENTAVENTA, " + _
            " ISNULL((SELECT SUM(((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100))) " + _
            " FROM VENTASDETALLE VED " + _
            " INNER JOIN CUENTASUCURSAL CSP ON VED.CODPRODUCTO = CSP.CODPRODUCTO " + _
            " AND CSP.CODSUCURSAL = @CODSUCURSAL " + _
            " WHERE CSP.CUENTAVENTAEXENTA = MAX(CS.CUENTAVENTAEXENTA) AND VED.CODVENTA =  @CODVENTA " + _
            " AND VED.IVA = 0 ), 0)  AS IMPORTEEXENTA, " + _
            " ISNULL((SELECT SUM((((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100)) " + _
            " / I.COHEFICIENTE)) " + _
            " FROM VENTASDETALLE VED " + _
            " INNER JOIN CUENTASUCURSAL CSP ON VED.CODPRODUCTO = CSP.CODPRODUCTO " + _
            " AND CSP.CODSUCURSAL = @CODSUCURSAL " + _
            " INNER JOIN IVA I ON VED.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " + _
            " WHERE CSP.CUENTAVENTAEXENTA = MAX(CS.CUENTAVENTAEXENTA) " + _
            " AND VED.CODVENTA =  @CODVENTA " + _
            " AND VED.IVA <> 0 ), 0)  AS IMPORTEGRAVADA " + _
            " FROM VENTASDETALLE VD " + _
            " INNER JOIN VENTAS V ON VD.CODVENTA = V.CODVENTA " + _
            " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " + _
            " INNER JOIN CUENTASUCURSAL CS ON VD.CODPRODUCTO = CS.CODPRODUCTO " + _
            " AND CS.CODSUCURSAL = @CODSUCURSAL " + _
            " WHERE VD.CODVENTA =  @CODVENTA AND ISNULL(CL.CLIENTEEXENTO,0) = 1 " + _
            " GROUP BY VD.CODVENTA, CS.CUENTAVENTAEXENTA " + _
            " OPEN CURSORDETALLE " + _
            " FETCH NEXT FROM CURSORDETALLE INTO @CUENTAVENTADETALLE, @IMPORTEEXENTADETALLE, @IMPORTEGRAVADADETALLE " + _
            " WHILE @@FETCH_STATUS = 0 " + _
            " BEGIN " + _
            " SET @CONLINEA = @CONLINEA + 1 " + _
            " /*ConVentasDetalle*/ " + _
            " INSERT INTO CONVENTASDETALLE(CODCONVENTAS, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " + _
            " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " + _
            " VALUES (@CODCONVENTA, @CONLINEA, @CUENTAVENTADETALLE, ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES), " + _
            " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 1 ,@COMENTARIOH ) " + _
            " SET  @TOTALEXE =  @TOTALEXE +  ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) " + _
            " SET  @TOTALGRA =  @TOTALGRA +  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " + _
            " SET  @IMPORTEBASEIMPONIBLE = @IMPORTEBASEIMPONIBLE + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " + _
            " FETCH NEXT FROM CURSORDETALLE INTO @CUENTAVENTADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " + _
            " END " + _
            " CLOSE CURSORDETALLE " + _
            " DEALLOCATE CURSORDETALLE " + _
            " SET @CONLINEA = @CONLINEA + 1 " + _
            " IF @MODALIDADPAGO = 0 " + _
            " BEGIN " + _
            " SET @CUENTADEBE = @CUENTADEBECONTADO " + _
            " END " + _
            " ELSE " + _
            " BEGIN " + _
            " SET @CUENTADEBE = @CUENTADEBECREDITO " + _
            " END " + _
            " /*Debe*/ " + _
            " INSERT INTO CONVENTASDETALLE(CODCONVENTAS, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " + _
            " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " + _
            " VALUES (@CODCONVENTA,@CONLINEA, @CUENTADEBE, @TOTALEXE,@TOTALGRA , 0 ,@COMENTARIOD) " + _
            " /*Update de Conventas*/ " + _
            " UPDATE CONVENTAS SET IMPORTEEXENTA = @TOTALEXE, IMPORTEGRABADA = @TOTALGRA, " + _
            " IMPORTEIVA = @TOTALIVA, IMPORTEBASEIMPO = @IMPORTEBASEIMPONIBLE " + _
            " WHERE CODCONVENTAS = @CODCONVENTA " + _
            " FETCH NEXT FROM CURSORVENTA INTO @CODVENTA, @NUMVENTA, @CODMONEDA, @CODSUCURSAL, " + _
            " @CODUSUARIO, @CODCLIENTE, @CLIENTE, @CODCOMPROBANTE, @FECHACOMPROBANTE, " + _
            " @CUENTADEBECREDITO, @CUENTADEBECONTADO, @ANULADO, @COTIZACION1,@COTIZACION2, " + _
            " @TIPOIVA,@MODALIDADPAGO " + _
            " SET @CODCONVENTA = @CODCONVENTA + 1 " + _
            " SET @NUMVENTACON = @NUMVENTACON + 1 " + _
            " END " + _
            " CLOSE CURSORVENTA " + _
            " DEALLOCATE CURSORVENTA " + _
            " SELECT @CONTADOR AS CONTADOR "

        Dim comprob As String
        Try
            'Iniciando la integracion
            ser = New ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionContableVentas")

            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader()
            comprob = ""
            Try
                dr.Read()
                cant = dr("CONTADOR")
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try

            If cant = 0 Then
                comprob = "No existen comprobantes para la integración!"
            ElseIf cant = 1 Then
                comprob = "Se ha Integrado 1 Comprobante ..."
            Else
                comprob = "Se han Integrado " & cant & " Comprobantes..."
            End If

            myTrans.Commit()
            Return comprob

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionContableVentas")
            Catch sqlex As Exception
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
