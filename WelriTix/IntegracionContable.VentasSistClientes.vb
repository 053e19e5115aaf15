Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient

Partial Public Class IntegracionContable

    Public Function VentasSistClientes(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal candecimalesimporte As Integer, ByVal codCentroCosto As Long, ByVal CondicionesVentas As String) As String
        Dim Contador As Long
        Dim objlibro As New SentLibroVentas.LibroVenta
        Dim numNCVenta As Long = objlibro.NuevaVenta(codEmpresa)

        sql = ""
        sql = " DECLARE @CODCONVENTAS NUMERIC(18), @CODVENTA NUMERIC(18), @NUMVENTA NUMERIC(18), @CODUSUARIO NUMERIC(9), " & vbCrLf & _
         " @CODEMPRESA NUMERIC(9), @CODCOMPROBANTE NUMERIC(9), @CODSUCURSAL NUMERIC(9), @CODMONEDA NUMERIC(9), " & vbCrLf & _
         " @CODCLIENTE NUMERIC(18), @NUMCOMPROBANTE CHAR(30), @FECCOMPROBANTE DATETIME, " & vbCrLf & _
         " @EXENTA NUMERIC(18,5), @GRAVADA NUMERIC(18,5), @IVA NUMERIC(18,5), @COTIZACION1 NUMERIC(18,5), " & vbCrLf & _
         " @COTIZACION2 NUMERIC(18,5), @BASEIMPONIBLE NUMERIC(18,5), @CODCENTRO NUMERIC(9), @ANULADO INT, @TIENEIVA INT, " & vbCrLf & _
         " @CUENTADEBE NUMERIC(25), @CLIENTE VARCHAR(80), @CONTADOR INT, @CONLINEA INT, @TIPOCLIENTE CHAR(5), @COMENTARIO CHAR(80), " & vbCrLf & _
         " @CUENTAVENTACREDITO NUMERIC(25) " & vbCrLf & _
         " DECLARE @IMPUTAIVA TINYINT, @IMPUTAIRE TINYINT, @IMPUTAIRP_RSP TINYINT, @NOIMPUTA TINYINT " & vbCrLf & _
         " SET @CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
         " SET @CODUSUARIO =  " & codUsuario & " " & vbCrLf & _
         " SET @CODCENTRO =  " & codCentroCosto & " " & vbCrLf & _
         " SET @CONTADOR = 0 " & vbCrLf & _
         " SET @NUMVENTA =  " & numNCVenta & " " & vbCrLf & _
         " DECLARE CURSORMOVIASIENTO CURSOR STATIC FOR " & vbCrLf & _
         " SELECT V.CODVENTA AS CODVENTA, V.NUMVENTA AS NUMCOMPROBANTE, V.CODMONEDA AS CODMONEDA, " & vbCrLf & _
         " V.CODSUCURSAL AS CODSUCURSAL, V.CODCLIENTE AS CODCLIENTE, V.CODCOMPROBANTE AS CODCOMPROBANTE, " & vbCrLf & _
         " V.FECHAVENTA AS FECHAVENTA,  CL.CODPLANCUENTA AS CUENTADEBE, " & vbCrLf & _
         " TOTALEXENTA AS IMPORTEEXENTA, TOTALGRAVADA IMPORTEGRAVADA, TOTALIVA AS IMPORTEIVA, " & vbCrLf & _
         " CASE  WHEN V.ESTADO <> 1 THEN 0  ELSE 1  END AS ANULADO, V.COTIZACION1 AS COTIZACION1, V.COTIZACION2 AS COTIZACION2, " & vbCrLf & _
         " (SELECT COUNT(MI.CODVENTA) FROM MAGICIVA MI WHERE MI.CODVENTA = V.CODVENTA) AS TIENEIVA, " & vbCrLf & _
         " RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE) AS CLIENTE, " & vbCrLf & _
         " ISNULL(IMPUTAIVA,0) IMPUTAIVA, ISNULL(IMPUTAIRE,0) IMPUTAIRE, ISNULL(IMPUTAIRP_RSP,0) IMPUTAIRP_RSP, ISNULL(NOIMPUTA,0) NOIMPUTA " & vbCrLf & _
         " FROM VENTAS V " & vbCrLf & _
         " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
         " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " & vbCrLf & _
         " INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf & _
         " INNER JOIN TIPOCLIENTE TCL ON TCL.CODTIPOCLIENTE = CL.CODTIPOCLIENTE " & vbCrLf & _
         " WHERE V.CODEMPRESA = @CODEMPRESA " & vbCrLf & _
         " AND ((V.TOTALIVA > 0 AND (SELECT COUNT(MI.CODVENTA) FROM MAGICIVA MI WHERE MI.CODVENTA = V.CODVENTA) > 0) " & vbCrLf & _
         " OR V.TOTALEXENTA > 0) " & vbCrLf & _
         " AND CL.CODPLANCUENTA IS NOT NULL " & vbCrLf & _
         " AND V.ESTADO = 5 AND TC.OTROS=0 " & vbCrLf & _
         " AND (SELECT COUNT(CV.CODVENTA) FROM CONVENTAS CV WHERE CV.CODVENTA = V.CODVENTA ) = 0 " & vbCrLf & _
         " " & CondicionesVentas & " " & vbCrLf & _
         " ORDER BY V.FECHAVENTA, NUMVENTA " & vbCrLf & _
         " SET @CODCONVENTAS = ISNULL((SELECT MAX(CODCONVENTAS) FROM CONVENTAS WITH (UPDLOCK, HOLDLOCK)),0) " & vbCrLf & _
         " OPEN CURSORMOVIASIENTO " & vbCrLf & _
         " FETCH NEXT FROM CURSORMOVIASIENTO INTO @CODVENTA, @NUMCOMPROBANTE, @CODMONEDA, @CODSUCURSAL, @CODCLIENTE, " & vbCrLf & _
                   " @CODCOMPROBANTE, @FECCOMPROBANTE, @CUENTADEBE, @EXENTA, @GRAVADA, @IVA, @ANULADO, @COTIZACION1, @COTIZACION2, " & vbCrLf & _
                   " @TIENEIVA, @CLIENTE, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA " & vbCrLf & _
         " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
         " BEGIN " & vbCrLf & _
         " SET @CODCONVENTAS = @CODCONVENTAS + 1 " & vbCrLf & _
         " SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
         " SET @CONLINEA = 1 " & vbCrLf & _
         " SET @COMENTARIO = SUBSTRING('Fac. Nº: ' + RTRIM(@NUMCOMPROBANTE) + ' - ' + @CLIENTE, 1,80) " & vbCrLf & _
         " /*CONVENTAS*/ " & vbCrLf & _
         " INSERT INTO CONVENTAS(CODCONVENTAS, CODVENTA, NUMVENTA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                                " CODCOMPROBANTE, CODSUCURSAL, CODMONEDA, CODCLIENTE, NUMCOMPROBANTE, FECCOMPROBANTE, " & vbCrLf & _
                                " TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, COTIZACION1, COTIZACION2, FECGRA, " & vbCrLf & _
                                " IMPORTEBASEIMPO, CODCENTRO, DESDETICKET, HASTATICKET, ANULADO, ACCION, IMPUTAIVA , IMPUTAIRE, IMPUTAIRP_RSP, NOIMPUTA) " & vbCrLf & _
         " VALUES(@CODCONVENTAS, @CODVENTA, @NUMVENTA, @CODUSUARIO, @CODEMPRESA, @CODCOMPROBANTE, @CODSUCURSAL, @CODMONEDA, " & vbCrLf & _
                " @CODCLIENTE, @NUMCOMPROBANTE, @FECCOMPROBANTE, 0, @EXENTA, 0, @GRAVADA + @IVA, @IVA, @COTIZACION1, @COTIZACION2, GETDATE(), " & vbCrLf & _
                " @GRAVADA, @CODCENTRO, 0, 0, @ANULADO, 0, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA) " & vbCrLf & _
         " /*CONVENTASDETALLE - Debe */ " & vbCrLf & _
         " INSERT INTO CONVENTASDETALLE(CODCONVENTAS, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
         " VALUES (@CODCONVENTAS, @CONLINEA, @CUENTADEBE, @EXENTA, @GRAVADA + @IVA, 0, @COMENTARIO) " & vbCrLf & _
         " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
         " /*Magic Iva*/ " & vbCrLf & _
         " INSERT INTO MAGICIVA SELECT CODIVA, IMPORTE, NULL, @CODCONVENTAS, IMPUESTO, NULL, NULL, NULL " & vbCrLf & _
                                " FROM MAGICIVA WHERE CODVENTA = @CODVENTA " & vbCrLf & _
         " SET @CUENTAVENTACREDITO = (SELECT CUENTAVENTAGRAVADA FROM CONPARAMETRO WHERE CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
         " /*CONVENTASDETALLE - Haber*/ " & vbCrLf & _
         " DECLARE CURSORDETALLE CURSOR STATIC FOR " & vbCrLf & _
         " SELECT M.IMPORTE - M.IMPUESTO " & vbCrLf & _
         " FROM MAGICIVA M " & vbCrLf & _
         " INNER JOIN IVA I ON I.CODIVA = M.CODIVA " & vbCrLf & _
         " WHERE CODVENTA = @CODVENTA " & vbCrLf & _
         " OPEN CURSORDETALLE " & vbCrLf & _
         " FETCH NEXT FROM CURSORDETALLE INTO @GRAVADA " & vbCrLf & _
         " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
         " BEGIN " & vbCrLf & _
         " INSERT INTO CONVENTASDETALLE(CODCONVENTAS, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
                                      " VALUES (@CODCONVENTAS, @CONLINEA, @CUENTAVENTACREDITO, 0, @GRAVADA, 1, @COMENTARIO) " & vbCrLf & _
         " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
         " FETCH NEXT FROM CURSORDETALLE INTO @GRAVADA " & vbCrLf & _
         " END " & vbCrLf & _
         " CLOSE CURSORDETALLE " & vbCrLf & _
         " DEALLOCATE CURSORDETALLE " & vbCrLf & _
         " IF @EXENTA <> 0 " & vbCrLf & _
         " BEGIN " & vbCrLf & _
         " SET @CUENTAVENTACREDITO = (SELECT CUENTAVENTAEXENTA FROM CONPARAMETRO WHERE CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
         " INSERT INTO CONVENTASDETALLE(CODCONVENTAS, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbCrLf & _
                                      " VALUES (@CODCONVENTAS, @CONLINEA, @CUENTAVENTACREDITO, @EXENTA, 0, 1, @COMENTARIO) " & vbCrLf & _
         " SET @CONLINEA = @CONLINEA + 1 " & vbCrLf & _
         " END " & vbCrLf & _
         " SET @NUMVENTA = @NUMVENTA + 1 " & vbCrLf & _
         " FETCH NEXT FROM CURSORMOVIASIENTO INTO @CODVENTA, @NUMCOMPROBANTE, @CODMONEDA, @CODSUCURSAL, @CODCLIENTE, " & vbCrLf & _
                                   " @CODCOMPROBANTE, @FECCOMPROBANTE, @CUENTADEBE, @EXENTA, @GRAVADA, @IVA, @ANULADO, @COTIZACION1, @COTIZACION2, " & vbCrLf & _
                                   " @TIENEIVA, @CLIENTE, @IMPUTAIVA, @IMPUTAIRE, @IMPUTAIRP_RSP, @NOIMPUTA " & vbCrLf & _
         " END " & vbCrLf & _
         " CLOSE CURSORMOVIASIENTO " & vbCrLf & _
         " DEALLOCATE CURSORMOVIASIENTO " & vbCrLf & _
         " SELECT @CONTADOR AS CONTADOR "

        Try
            myTrans = Nothing
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir

            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegVentasClientes")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader
            Dim Resultado As String = ""
            Try
                dr.Read()
                Contador = dr("CONTADOR")
            Catch ex As Exception
                Throw
            Finally : dr.Close()
            End Try
            If Contador = 0 Then
                Resultado = "No existen comprobantes para la integración!"
            ElseIf Contador = 1 Then
                Resultado = "Se ha Integrado 1 Comprobante ..."
            Else
                Resultado = "Se han Integrado " & Contador & " Comprobantes..."
            End If

            myTrans.Commit()
            Return Resultado
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                If Not myTrans Is Nothing Then myTrans.Rollback("IntegVentasClientes")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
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
