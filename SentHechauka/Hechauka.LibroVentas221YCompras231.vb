' Builds DataTables for two tax book reports and one customer check. Each method sends one inline
' SQL Server batch and fills a table with the result. The sales and purchases batches each return
' one TIPO 1 header row taken from the EMPRESA row, followed by TIPO 2 detail rows. All rows share
' one column layout so UNION ALL can stack them, and ORDER BY TIPO puts the header first. The
' methods keep their state in dt, cnn, sql, cmd, da and ser rather than in locals, so each call
' overwrites what the previous call left there. VerificaClientesRUC assigns a new BD.ABD to ser,
' but the other two methods open through ser as it already stands, so ser must be set before they
' are called.
Imports System.Data.SqlClient
Partial Public Class Hechauka


    ''' <summary>
    ''' Returns the sales book for company codempresa between Fecha1 and Fecha2, and echoes
    ''' Tiporeporte into every row. The dates go to the server as text and are cast to DATETIME
    ''' there, so they must be in a form the server's date settings accept. Fecha2 gets no time
    ''' appended here. A bare date therefore ends the range at midnight at the start of that day,
    ''' unlike the purchases query, which appends an end-of-day time.
    ''' </summary>
    Public Function CargarLibroVentas221Robles(ByVal codempresa As Int64, ByVal Tiporeporte As Integer, ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal importeminimo As String) As DataTable
        dt = New DataTable
        dt.Rows.Clear()
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        ' PERIODO is the year of @FECHA2 followed by its month padded to two digits, so month 3
        ' becomes 03. The company RUC drops its last two characters, and its final character
        ' becomes the check digit: 1234567-8 yields 1234567 and 8. SUBSTRING starting at position
        ' 0 with length 80 returns at most 79 characters, and the same applies to every name
        ' column below.
        sql = " DECLARE @TIPOREPORTE INTEGER " & _
              " DECLARE @TIPOINFORMACION INTEGER " & _
              " DECLARE @CODIGOFORMULARIO INTEGER " & _
              " DECLARE @CODEMPRESA INTEGER " & _
              " DECLARE @FECHA1 DATETIME " & _
              " DECLARE @FECHA2 DATETIME " & _
              " DECLARE @CODCLIENTEGENERAL NUMERIC(18) " & _
              " SET @FECHA1 = CAST(@PFECHA1 AS DATETIME) " & _
              " SET @FECHA2 = CAST(@PFECHA2 AS DATETIME) " & _
              " SET @TIPOREPORTE = " & Tiporeporte & " " & _
              " SET @TIPOINFORMACION = 921 " & _
              " SET @CODIGOFORMULARIO = 221 " & _
              " SET @CODEMPRESA = " & codempresa & " " & _
              " SET @CODCLIENTEGENERAL = (SELECT ISNULL(CODCLIENTE,0) FROM CLIENTES WHERE NUMCLIENTE = '999' AND CODEMPRESA = @CODEMPRESA) " & _
              " SELECT 1 AS TIPO, " & _
              " RTRIM(LTRIM(CAST(YEAR(@FECHA2) AS VARCHAR(4)))) + REPLICATE('0', 2 - LEN(RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2))))) ) + RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2)))) AS PERIODO, " & _
              " @TIPOREPORTE AS TIPOREPORTE, " & _
              " @TIPOINFORMACION AS TIPOINFORMACION, " & _
              " @CODIGOFORMULARIO  AS CODIGOFORMULARIO, " & _
              " SUBSTRING(RTRIM(LTRIM(RUCCONTRIBUYENTE)),1,LEN(RTRIM(LTRIM(RUCCONTRIBUYENTE))) - 2)  AS RUC, " & _
              " SUBSTRING(RUCCONTRIBUYENTE,LEN(RTRIM(LTRIM(RUCCONTRIBUYENTE))),1) AS DIGITOVERIFICADOR, " & _
              " SUBSTRING(RTRIM(LTRIM(NOMCONTRIBUYENTE)),0,80) AS NOMBRE, " & _
              " SUBSTRING(RTRIM(LTRIM(RUCREPRESENTANTE)),0,15) AS RUCREPRESENTANTELEGAL, " & _
              " SUBSTRING(RUCREPRESENTANTE,LEN(RTRIM(LTRIM(RUCREPRESENTANTE))),1) AS DIGITOVERIFICADORLEGAL, " & _
              " SUBSTRING(RTRIM(LTRIM(NOMREPRESENTANTE)),0,80) AS NOMBREREPRESENTANTELEGAL, " & _
              " ISNULL((SELECT COUNT(*) FROM CONVENTAS CV " & _
              " WHERE CV.ANULADO = 0 " & _
              " AND CV.CODCLIENTE <> @CODCLIENTEGENERAL " & _
              " AND CV.FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2),0) + 1 AS CANTIDADREGISTROS, " & _
              " ISNULL((SELECT LTRIM(RTRIM(STR(SUM((IMPORTEGRABADA+IMPORTEEXENTA)*COTIZACION1),20,0))) FROM CONVENTAS WHERE ANULADO = 0 AND FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2),0) AS MONTOTOTAL, " & _
              " 1 AS TIPOTRANSACCION, " & _
              " 1 AS TIPODOCUMENTO, " & _
              " '' AS NUMVENTA, " & _
              " CONVERT(VARCHAR(10),@FECHA2,103) AS FECHAVENTA, " & _
              " 0 AS TOTALVENTA10, " & _
              " 0 AS TOTALIVA10, " & _
              " 0 AS TOTALVENTA5, " & _
              " 0 AS TOTALIVA5, " & _
              " 0 AS IMPORTEEXENTA, " & _
              " '10' AS CONDICIONVENTA " & _
              " FROM EMPRESA " & _
              " WHERE CODEMPRESA = @CODEMPRESA " & _
              " UNION ALL " & _
              " SELECT 2 AS TIPO, " & _
              " RTRIM(LTRIM(CAST(YEAR(@FECHA2) AS VARCHAR(4)))) + REPLICATE('0', 2 - LEN(RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2))))) ) + RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2)))) AS PERIODO, " & _
              " @TIPOREPORTE AS TIPOREPORTE, " & _
              " @TIPOINFORMACION AS TIPOINFORMACION, " & _
              " @CODIGOFORMULARIO  AS CODIGOFORMULARIO, " & _
              " CASE V.EXPORTACION " & _
              " WHEN 1 THEN '88888801' " & _
              " ELSE " & _
              " CASE " & _
              " WHEN V.CODCLIENTE = @CODCLIENTEGENERAL THEN '44444401' " & _
              " ELSE " & _
              " CASE ISNULL(CL.CLIENTEEXENTO,0) " & _
              " WHEN 1 THEN '77777701' " & _
              " ELSE " & _
              " CASE " & _
              " WHEN LEN(LTRIM(RTRIM(CL.RUC))) > 0 THEN SUBSTRING(RTRIM(LTRIM(CL.RUC)),1,LEN(RTRIM(LTRIM(CL.RUC))) - 1) " & _
              " ELSE 'Sin Ruc' " & _
              " END " & _
              " END " & _
              " END " & _
              " END AS RUC, " & _
              " CASE V.EXPORTACION " & _
              " WHEN 1 THEN '5' " & _
              " ELSE " & _
              " CASE " & _
              " WHEN V.CODCLIENTE = @CODCLIENTEGENERAL THEN '7' " & _
              " ELSE " & _
              " CASE ISNULL(CL.CLIENTEEXENTO ,0) " & _
              " WHEN 1 THEN '0' " & _
              " ELSE " & _
              " REPLACE(SUBSTRING(CL.RUC,LEN(RTRIM(LTRIM(CL.RUC))),1),'-','') " & _
              " END " & _
              " END " & _
              " END AS DIGITOVERIFICADOR, " & _
              " CASE V.EXPORTACION " & _
              " WHEN 1 THEN 'Clientes del Exterior' " & _
              " ELSE " & _
              " CASE " & _
              " WHEN V.CODCLIENTE = @CODCLIENTEGENERAL THEN 'Importes Consolidados' " & _
              " ELSE " & _
              " CASE ISNULL(CL.CLIENTEEXENTO ,0) " & _
              " WHEN 1 THEN 'Ventas a Agentes Diplomáticos' " & _
              " ELSE SUBSTRING((LTRIM(RTRIM(CL.APELLIDO)) + ' ' + LTRIM(RTRIM(CL.NOMBRE))),0,80) " & _
              " END " & _
              " END " & _
              " END AS NOMBRE, " & _
              " '' AS RUCREPRESENTANTELEGAL, " & _
              " '0' AS DIGITOVERIFICADORLEGAL, " & _
              " '' AS NOMBREREPRESENTANTELEGAL, " & _
              " 0 AS CANTIDADREGISTROS, " & _
              " LTRIM(RTRIM(STR(0,20,0))) AS MONTOTOTAL, " & _
              " ISNULL(V.TIPOTRANSACCION,1) AS TIPOTRANSACCION, " & _
              " CASE " & _
              " WHEN V.CODCLIENTE = @CODCLIENTEGENERAL " & _
              " THEN 0 " & _
              " ELSE ISNULL(V.TIPODOCUMENTO,1) " & _
              " END AS TIPODOCUMENTO, " & _
              " CASE " & _
              " WHEN V.CODCLIENTE = @CODCLIENTEGENERAL " & _
              " THEN '0' " & _
              " ELSE dbo.fnNumeroFacturaVenta(V.CODCONVENTAS) " & _
              " END AS NUMVENTA, " & _
              " CONVERT(VARCHAR(10),V.FECCOMPROBANTE,103) AS FECHAVENTA, " & _
              " ISNULL((SELECT LTRIM(RTRIM(STR(SUM((M.IMPORTE/1.1)*VV.COTIZACION1),20,0))) FROM MAGICIVA M, CONVENTAS VV " & _
              " WHERE M.CODCONVENTAS = VV.CODCONVENTAS AND VV.CODCONVENTAS = V.CODCONVENTAS " & _
              " AND M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '10' AND CODEMPRESA = @CODEMPRESA)),0) AS TOTALVENTA10, " & _
              " ISNULL((SELECT LTRIM(RTRIM(STR(SUM((((M.IMPORTE/1.1)*10)/100)*VV.COTIZACION1),20,0))) FROM MAGICIVA M, CONVENTAS VV " & _
              " WHERE M.CODCONVENTAS = VV.CODCONVENTAS AND VV.CODCONVENTAS = V.CODCONVENTAS " & _
              " AND M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '10' AND CODEMPRESA = @CODEMPRESA)),0) AS TOTALIVA10, " & _
              " ISNULL((SELECT LTRIM(RTRIM(STR(SUM((IMPORTE/1.05)*VV.COTIZACION1),20,0))) FROM MAGICIVA M, CONVENTAS VV " & _
              " WHERE M.CODCONVENTAS = VV.CODCONVENTAS " & _
              " AND VV.CODCONVENTAS = V.CODCONVENTAS " & _
              " AND M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '5' AND CODEMPRESA = @CODEMPRESA)),0) AS TOTALVENTA5, " & _
              " ISNULL((SELECT LTRIM(RTRIM(STR(SUM((((IMPORTE/1.05)*5)/100)*VV.COTIZACION1),18,0))) FROM MAGICIVA M, CONVENTAS VV " & _
              " WHERE M.CODCONVENTAS = VV.CODCONVENTAS " & _
              " AND VV.CODCONVENTAS = V.CODCONVENTAS " & _
              " AND M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '5' AND CODEMPRESA = @CODEMPRESA)),0) AS TOTALIVA5, " & _
              " LTRIM(RTRIM(STR(ISNULL(V.IMPORTEEXENTA*V.COTIZACION1,0),18,0))) AS IMPORTEEXENTA , " & _
              " ISNULL(V.MODALIDADPAGO,'10') AS CONDICIONVENTA " & _
              " FROM CLIENTES CL INNER JOIN CONVENTAS V ON CL.CODCLIENTE = V.CODCLIENTE " & _
              " WHERE V.ANULADO = 0 AND V.FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2 " & _
              " ORDER BY TIPO "

        Try

            cmd = New SqlCommand
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            ' CommandTimeout is in seconds, so 150000 lets the batch run for about 41 hours before
            ' the command gives up.
            cmd.CommandTimeout = 150000
            cmd.CommandText = sql
            ' Only the two dates travel as parameters, while the company code and report type are
            ' written into the text. A Nothing date is sent as an empty string rather than DBNull.
            cmd.Parameters.AddWithValue("@PFECHA1", If(Fecha1, ""))
            cmd.Parameters.AddWithValue("@PFECHA2", If(Fecha2, ""))
            da = New SqlDataAdapter(cmd)
            ' The DataTable takes its column names from the first SELECT of the UNION, and its
            ' rows arrive in TIPO order.
            da.Fill(dt)
            cnn.Close()

        Catch ex As Exception
            ' Exceptions stop here. The message box shows the full exception text, and the method
            ' still returns dt, which may be empty or may hold the rows filled before the failure.
            MsgBox(ex.ToString)
        Finally
            ' Finally runs on both the success and the error path, so ser.Cerrar always receives
            ' the connection. Closing an already closed SqlConnection has no effect.
            cnn.Close()
            ser.Cerrar(cnn)
        End Try

        ' The returned table is the object held in dt at this moment. A later call assigns a new
        ' DataTable to dt, so it does not change a table already returned.
        Return dt
    End Function

    ''' <summary>
    ''' Returns the purchases book for company codempresa. Fecha1 and Fecha2 must be date-only
    ''' strings, because the batch appends ' 00:00:00.000' and ' 23:59:59.000' before casting. A
    ''' value that already carries a time makes the cast fail, and the error then reaches the
    ''' message box.
    ''' </summary>
    Public Function CargarLibroCompras231Molinos(ByVal codempresa As Int64, ByVal Tiporeporte As Integer, ByVal Fecha1 As String, ByVal Fecha2 As String) As DataTable
        dt = New DataTable
        dt.Rows.Clear()
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        ' In the header, both RUC values drop only their last character, and that final character
        ' becomes the check digit. The zeros and blanks in the header fill the columns that the
        ' detail rows use. Because column names come from this first SELECT, the retention number
        ' column is NUMRETEN, even though the later blocks alias it NUMRETENCION.
        sql = " DECLARE @TIPOREPORTE INTEGER " & _
              " DECLARE @TIPOINFORMACION INTEGER " & _
              " DECLARE @CODIGOFORMULARIO INTEGER " & _
              " DECLARE @CODEMPRESA INTEGER " & _
              " DECLARE @FECHA1 DATETIME " & _
              " DECLARE @FECHA2 DATETIME " & _
              " SET @FECHA1 = CAST(@PFECHA1 + ' 00:00:00.000' AS DATETIME) " & _
              " SET @FECHA2 = CAST(@PFECHA2 + ' 23:59:59.000' AS DATETIME) " & _
              " SET @TIPOREPORTE = " & Tiporeporte & " " & _
              " SET @TIPOINFORMACION = 931 " & _
              " SET @CODIGOFORMULARIO = 231 " & _
              " SET @CODEMPRESA = " & codempresa & " " & _
              " SELECT 1 AS TIPO, " & _
              " RTRIM(LTRIM(CAST(YEAR(@FECHA2) AS VARCHAR(4)))) + REPLICATE('0', 2 - LEN(RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2))))) ) + RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2)))) AS PERIODO, " & _
              " @TIPOREPORTE AS TIPOREPORTE, " & _
              " @TIPOINFORMACION AS TIPOINFORMACION, " & _
              " @CODIGOFORMULARIO  AS CODIGOFORMULARIO, " & _
              " SUBSTRING(RTRIM(LTRIM(RUCCONTRIBUYENTE)),1,LEN(RTRIM(LTRIM(RUCCONTRIBUYENTE))) - 1)  AS RUC, " & _
              " SUBSTRING(RUCCONTRIBUYENTE,LEN(RTRIM(LTRIM(RUCCONTRIBUYENTE))),1) AS DIGITOVERIFICADOR, " & _
              " SUBSTRING(RTRIM(LTRIM(NOMCONTRIBUYENTE)),0,80) AS NOMBRE, " & _
              " SUBSTRING(RTRIM(LTRIM(RUCREPRESENTANTE)),1,LEN(RTRIM(LTRIM(RUCREPRESENTANTE))) - 1) AS RUCREPRESENTANTELEGAL, " & _
              " SUBSTRING(RUCREPRESENTANTE,LEN(RTRIM(LTRIM(RUCREPRESENTANTE))),1) AS DIGITOVERIFICADORLEGAL, " & vbCrLf & _
              " SUBSTRING(RTRIM(LTRIM(NOMREPRESENTANTE)),0,80) AS NOMBREREPRESENTANTELEGAL, " & _
              " 0 AS CANTIDADREGISTROS, " & _
              " LTRIM(RTRIM(STR(0,18,0))) AS MONTOTOTAL, " & _
              " 0 AS TIPOOPERACION, " & _
              " CONVERT(VARCHAR(10),@FECHA2,103) AS FECHACOMPRA, " & _
              " '' AS NUMCOMPRA, " & _
              " '' AS NUMRETEN, " & _
              " '' AS FECHARETEN, " & _
              " 0 AS BASERENTA, " & _
              " 0 AS BASEIVA, " & _
              " 0 AS VALORRENTA, " & _
              " 0 AS VALORIVA ,'' AS NROTIMBRADO " & _
              " FROM EMPRESA " & _
              " WHERE CODEMPRESA = @CODEMPRESA " & _
              " UNION ALL " & _
              " SELECT 2 AS TIPO, " & _
              " RTRIM(LTRIM(CAST(YEAR(@FECHA2) AS VARCHAR(4)))) + REPLICATE('0', 2 - LEN(RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2))))) ) + RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2)))) AS PERIODO, " & _
              " @TIPOREPORTE AS TIPOREPORTE, " & _
              " @TIPOINFORMACION AS TIPOINFORMACION, " & _
              " @CODIGOFORMULARIO  AS CODIGOFORMULARIO, " & _
              " SUBSTRING(RTRIM(LTRIM(PR.RUC)),1,LEN(RTRIM(LTRIM(PR.RUC))) - 1) AS RUC, " & _
              " REPLACE(SUBSTRING(PR.RUC,LEN(RTRIM(LTRIM(PR.RUC))),1),'-','') " & _
              " AS DIGITOVERIFICADOR, " & _
              " SUBSTRING((LTRIM(RTRIM(PR.APELLIDO)) + ' ' + LTRIM(RTRIM(PR.NOMBRE))),0,80) AS NOMBRE, " & _
              " '' AS RUCREPRESENTANTELEGAL, " & _
              " '0' AS DIGITOVERIFICADORLEGAL, " & _
              " '' AS NOMBREREPRESENTANTELEGAL, " & _
              " 0 AS CANTIDADREGISTROS, " & _
              " LTRIM(RTRIM(STR(0,18,0))) AS MONTOTOTAL, " & _
              " 1 AS TIPOOPERACION, " & _
              " ISNULL((SELECT CONVERT(VARCHAR(10),MAX(C.FECHACOMPRA) ,103) " & _
              " FROM COMPRAS C " & _
              " WHERE C.CODCOMPRA IN(SELECT MAX(C.CODCOMPRA) " & _
              " FROM COMPRAS C, PAGORETENFACTURA PRF " & _
              " WHERE C.CODCOMPRA = PRF.CODCOMPRA " & _
              " AND PRF.CODRETEN = R.CODRETEN)),'') AS FECHACOMPRA, " & _
              " dbo.fnNumeroFacturaCompraReten(R.CODRETEN) AS NUMCOMPRA, " & _
              " dbo.fnNumeroRetencion(R.CODRETEN) AS NUMRETENCION, " & _
              " CONVERT(VARCHAR(10),R.FECHA,103) AS FECHARETEN, " & _
              " CASE " & _
              " WHEN ISNULL(R.VALORRENTA,0) > 0 THEN LTRIM(RTRIM(STR(ISNULL(ROUND(R.MONTORENTA * R.COTIZACION1,0),0),20,0))) " & _
              " ELSE 0 " & _
              " END AS BASERENTA, " & _
              " CASE " & _
              " WHEN ISNULL(R.VALORIVA,0) > 0 THEN LTRIM(RTRIM(STR(ISNULL(ROUND(R.BASE * R.COTIZACION1,0),0),20,0))) " & _
              " ELSE 0 " & _
              " END AS BASEIVA, " & _
              " LTRIM(RTRIM(STR((ISNULL(ROUND(R.VALORRENTA * R.COTIZACION1,0),0) + ISNULL(ROUND(R.VALORRENTA2 * R.COTIZACION1,0),0)),20,0))) " & _
              " AS  VALORRENTA, " & _
              " LTRIM(RTRIM(STR(ISNULL(ROUND(R.MONTOIVA * R.COTIZACION1,0),0),20,0))) AS  VALORIVA , ISNULL(R.NROTIMBRADO,'') AS NROTIMBRADO " & _
              " FROM PROVEEDOR PR INNER JOIN PAGORETENCION R ON PR.CODPROVEEDOR = R.CODPROVEEDOR " & _
              " WHERE ISNULL(R.ESTADO,0) = 0 AND R.FECHA BETWEEN @FECHA1 AND @FECHA2 " & _
              " AND (SELECT COUNT(RF.CODRETEN) FROM PAGORETENFACTURA RF WHERE " & _
              " RF.CODRETEN = R.CODRETEN) <> 0 " & _
              " UNION ALL " & _
              " SELECT 2 AS TIPO, " & _
              " RTRIM(LTRIM(CAST(YEAR(@FECHA2) AS VARCHAR(4)))) + REPLICATE('0', 2 - LEN(RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2))))) ) + RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2)))) AS PERIODO, " & _
              " @TIPOREPORTE AS TIPOREPORTE, " & _
              " @TIPOINFORMACION AS TIPOINFORMACION, " & _
              " @CODIGOFORMULARIO  AS CODIGOFORMULARIO, " & _
              " CASE C.TIPODOCUMENTO " & _
              " WHEN 4 THEN '99999901' " & _
              " ELSE SUBSTRING(RTRIM(LTRIM(PR.RUC)),1,LEN(RTRIM(LTRIM(PR.RUC))) - 1) " & _
              " END AS RUC, " & _
              " CASE C.TIPODOCUMENTO " & _
              " WHEN 4 THEN '0' " & _
              " ELSE REPLACE(SUBSTRING(PR.RUC,LEN(RTRIM(LTRIM(PR.RUC))),1),'-','') " & _
              " END AS DIGITOVERIFICADOR, " & _
              " CASE C.TIPODOCUMENTO " & _
              " WHEN 4 THEN 'Proveedores del Exterior' " & _
              " ELSE SUBSTRING((LTRIM(RTRIM(PR.APELLIDO)) + ' ' + LTRIM(RTRIM(PR.NOMBRE))),0,80) " & _
              " END AS NOMBRE, " & _
              " '' AS RUCREPRESENTANTELEGAL, " & _
              " '0' AS DIGITOVERIFICADORLEGAL, " & _
              " '' AS NOMBREREPRESENTANTELEGAL, " & _
              " 0 AS CANTIDADREGISTROS, " & _
              " LTRIM(RTRIM(STR(0,18,0))) AS MONTOTOTAL, " & _
              " CASE PR.EXENTO " & _
              " WHEN 0 THEN ISNULL(C.TIPOOPERACION,2) " & _
              " ELSE 3 " & _
              " END AS TIPOOPERACION, " & _
              " ISNULL((SELECT CONVERT(VARCHAR(10),MAX(CC.FECHACOMPRA),103) FROM COMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA),'') AS FECHACOMPRA, " & _
              " dbo.fnNumeroFacturaCompra(C.CODCOMPRA) AS NUMCOMPRA, " & _
              " '0' AS NUMRETENCION, " & _
              " '' AS FECHARETEN, " & _
              " 0 AS BASERENTA, " & _
              " 0 AS BASEIVA, " & _
              " 0 AS  VALORRENTA, " & _
              " 0 AS  VALORIVA ,'' AS NROTIMBRADO" & _
              " FROM PROVEEDOR PR INNER JOIN CONCOMPRAS C ON PR.CODPROVEEDOR = C.CODPROVEEDOR " & _
              " WHERE C.CODCOMPRA IS NOT NULL AND (ISNULL(C.TIPOOPERACION,0) = 2 OR ISNULL(C.TIPOOPERACION,0) = 3) " & _
              " AND C.CODCOMPRA NOT IN(SELECT CODCOMPRA FROM PAGORETENFACTURA) " & _
              " AND C.FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2 " & _
              " UNION ALL " & _
              " SELECT 2 AS TIPO, " & _
              " RTRIM(LTRIM(CAST(YEAR(@FECHA2) AS VARCHAR(4)))) + REPLICATE('0', 2 - LEN(RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2))))) ) + RTRIM(LTRIM(CAST(MONTH(@FECHA2) AS VARCHAR(2)))) AS PERIODO, " & _
              " @TIPOREPORTE AS TIPOREPORTE, " & _
              " @TIPOINFORMACION AS TIPOINFORMACION, " & _
              " @CODIGOFORMULARIO  AS CODIGOFORMULARIO, " & _
              " CASE C.TIPODOCUMENTO " & _
              " WHEN 4 THEN '99999901' " & _
              " ELSE SUBSTRING(RTRIM(LTRIM(PR.RUC)),1,LEN(RTRIM(LTRIM(PR.RUC))) - 1) " & _
              " END AS RUC, " & _
              " CASE C.TIPODOCUMENTO " & _
              " WHEN 4 THEN '0' " & _
              " ELSE REPLACE(SUBSTRING(PR.RUC,LEN(RTRIM(LTRIM(PR.RUC))),1),'-','') " & _
              " END AS DIGITOVERIFICADOR, " & _
              " CASE C.TIPODOCUMENTO " & _
              " WHEN 4 THEN 'Proveedores del Exterior' " & _
              " ELSE SUBSTRING((LTRIM(RTRIM(PR.APELLIDO)) + ' ' + LTRIM(RTRIM(PR.NOMBRE))),0,80) " & _
              " END AS NOMBRE, " & _
              " '' AS RUCREPRESENTANTELEGAL, " & _
              " '0' AS DIGITOVERIFICADORLEGAL, " & _
              " '' AS NOMBREREPRESENTANTELEGAL, " & _
              " 0 AS CANTIDADREGISTROS, " & _
              " LTRIM(RTRIM(STR(0,18,0))) AS MONTOTOTAL, " & _
              " CASE PR.EXENTO " & _
              " WHEN 0 THEN ISNULL(C.TIPOOPERACION,2) " & _
              " ELSE 3 " & _
              " END AS TIPOOPERACION, " & _
              " CONVERT(VARCHAR(10),C.FECCOMPROBANTE,103) AS FECHACOMPRA, " & _
              " dbo.fnNumeroFactura(C.CODCONCOMPRA) AS NUMCOMPRA, " & _
              " '0' AS NUMRETENCION, " & _
              " '' AS FECHARETEN, " & _
              " 0 AS BASERENTA, " & _
              " 0 AS BASEIVA, " & _
              " 0 AS  VALORRENTA, " & _
              " 0 AS  VALORIVA ,'' AS NROTIMBRADO" & _
              " FROM PROVEEDOR PR INNER JOIN CONCOMPRAS C ON PR.CODPROVEEDOR = C.CODPROVEEDOR " & _
              " WHERE C.CODCOMPRA IS NULL AND (ISNULL(C.TIPOOPERACION,0) = 2 OR ISNULL(C.TIPOOPERACION,0) = 3) " & _
              " AND NOT EXISTS(SELECT 1 FROM PAGORETENFACTURA PRF WHERE PRF.CODCOMPRA = C.CODCOMPRA) " & _
              " AND C.FECCOMPROBANTE BETWEEN @FECHA1 AND @FECHA2 " & _
              " ORDER BY TIPO "

        Try

            cmd = New SqlCommand
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            ' Same timeout in seconds as the sales query.
            cmd.CommandTimeout = 150000
            cmd.CommandText = sql
            ' As in the sales method, the dates are the only parameters, and Nothing becomes an
            ' empty string before the batch appends its time part.
            cmd.Parameters.AddWithValue("@PFECHA1", If(Fecha1, ""))
            cmd.Parameters.AddWithValue("@PFECHA2", If(Fecha2, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            cnn.Close()

        Catch ex As Exception
            ' Errors are shown, not rethrown, and dt is returned with whatever rows were filled
            ' before the failure.
            MsgBox(ex.ToString)
        Finally
            ' The Finally block hands the connection to ser.Cerrar on every path, including after
            ' an error.
            cnn.Close()
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists the customers of company codEmpresa who made a sale between fecha1 and fecha2 with an
    ''' empty RUC. A caller can use this to find customers whose sales would otherwise appear
    ''' without a RUC.
    ''' </summary>
    Public Function VerificaClientesRUC(ByVal codEmpresa As Int64, ByVal fecha1 As String, ByVal fecha2 As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ' A fresh BD.ABD replaces ser here, so this method does not depend on ser being set
        ' beforehand, and later calls to the other methods use this instance.
        ser = New BD.ABD

        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' Each customer appears once because of DISTINCT, and only for sales whose branch exists
        ' in SUCURSAL. LEN ignores trailing spaces, so an all-blank RUC counts as empty. A NULL
        ' RUC gives LEN NULL, so that customer is left out. NUMERO and DESCRIPCION are
        ' right-trimmed only.
        sql = "SELECT DISTINCT RTRIM(CL.NUMCLIENTE) AS NUMERO, (RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)) AS DESCRIPCION" & _
              " FROM VENTAS V, SUCURSAL S, CLIENTES CL" & _
              " WHERE V.CODCLIENTE = CL.CODCLIENTE" & _
              " AND V.CODSUCURSAL = S.CODSUCURSAL" & _
              " AND len(RUC)= 0 " & _
              " AND V.CODEMPRESA = " & codEmpresa & "" & _
              " AND V.FECHAVENTA BETWEEN CAST(@PFECHA1 AS DATETIME) AND CAST(@PFECHA2 AS DATETIME) "

        Try
            da = New SqlDataAdapter(sql, cnn)
            ' Surrounding spaces and single quotes are stripped from each date, so a value already
            ' quoted for inline SQL still casts. Nothing becomes an empty string.
            da.SelectCommand.Parameters.AddWithValue("@PFECHA1", If(fecha1, "").Trim.Trim("'"c))
            da.SelectCommand.Parameters.AddWithValue("@PFECHA2", If(fecha2, "").Trim.Trim("'"c))
            da.Fill(dt)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Any error is shown and leaves dt empty or partial.
            ser.Cerrar(cnn)
        End Try

        ' The connection is released only through ser.Cerrar in the Finally block above, and the
        ' caller receives the dt field itself.
        Return dt

    End Function

End Class
