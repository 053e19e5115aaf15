Imports System.Data.SqlClient
Public Class Verificacion
    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn, cnn2 As SqlConnection

    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim sqlc As New SqlConnection
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date
    Dim cantidad, costo, costopromedio As Decimal
    Dim dt As DataTable

    Public Sub New()
        ser = New BD.ABD
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Public Function VerificacionPrevia(ByVal codigo_empresa As Long, ByVal NumSucursal As String, ByVal Codigo As String) As DataTable
        Dim desProducto As String = "                   "
        Dim hasProducto As String = "ZZZZZZZZZZZZZZZZZZZ"

        If Codigo.Trim.Length > 0 Then
            desProducto = Codigo
            hasProducto = Codigo
        End If

        dt = New DataTable
        dt.Rows.Clear()
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = " DECLARE  @NUMSUCURSAL VARCHAR(10), " & _
                        " @DESVENDEDOR VARCHAR(60), " & _
                        " @FECHA DATETIME, " & _
                        " @CODUSUARIO NUMERIC(18), " & _
                        " @USUARIO NUMERIC(18), " & _
                        " @CODEMPRESA NUMERIC(18), " & _
                        " @CODSUCURSAL NUMERIC(18), " & _
                        " @CODVENDEDOR NUMERIC(18) " & _
                        " DECLARE @HASTA DATETIME, @DESPRODUCTO VARCHAR(25), @HASPRODUCTO VARCHAR(25), " & _
                        " @DESSUCURSAL VARCHAR(5), @HASSUCURSAL VARCHAR(5), @empre numeric(9) " & _
                        " SET @EMPRE  = " & codigo_empresa & " " & _
                        "               SET @HASTA  = GETDATE() " & _
                        "               SET @DESPRODUCTO = @PDESPRODUCTO " & _
                        "               SET @HASPRODUCTO = @PHASPRODUCTO " & _
                        "               SET @DESSUCURSAL = @PSUCURSAL " & _
                        "               SET @HASSUCURSAL = @PSUCURSAL " & _
                        " 		SELECT P.CODIGOBARRA as codigo,P.desproducto as descripcion, PS.CANTIDAD, " & _
                        "    ps.stockinicial + " & _
                        "           (isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C " & _
                        "            where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto " & _
                        "              AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                        "              AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        " 	      -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V " & _
                        "			where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "                +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A " & _
                        "            where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & _
                        "              AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                        "              AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "                -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A " & _
                        "            where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "                +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D " & _
                        "            where  D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                        "             AND D.ESTADO = 0 AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "                -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D " & _
                        "             where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "	      -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T " & _
                        "            where   T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "                +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T " & _
                        "             where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO " & _
                        "             AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0))  " & _
                        " +isnull((select sum(CD.CANTIDAD) from PRODUCCIONINGRESOPRODUCTODET cd, PRODUCCIONINGRESOPRODUCTO C " & _
                        "            where C.codempresa = @empre and C.codingresoproter = cd.codingresoproter AND p.codproducto = cd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), C.FECHACOMPROBANTE, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "  /*-isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V " & _
                        "			where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = V.CODSUCURSAL " & _
                        "               AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)*/  " & _
                        " AS TOTALSALDO  " & _
                        "               FROM PRODUCTOSUCURSAL PS, SUCURSAL S, PRODUCTOS P " & _
                        "               WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND  P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODEMPRESA = @EMPRE " & _
                        "               AND S.NUMSUCURSAL BETWEEN @DESSUCURSAL AND @HASSUCURSAL AND P.CODIGOBARRA BETWEEN @DESPRODUCTO AND @HASPRODUCTO " & _
                        " 	   AND PS.CANTIDAD <> ps.stockinicial + " & _
                        "               isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C " & _
                        "            where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto " & _
                        "              AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                        "              AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        " 	       -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V " & _
                        "			where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "                 +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A " & _
                        "            where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & _
                        "              AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                        "              AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "                 -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A " & _
                        "            where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "                 +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D " & _
                        "            where  D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                        "             AND D.ESTADO = 0  AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        " 	       -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D " & _
                        "             where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        " 	       -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T " & _
                        "            where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        " 	       +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T " & _
                        "            where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO " & _
                        "             AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " & _
                        " +isnull((select sum(CD.CANTIDAD) from PRODUCCIONINGRESOPRODUCTODET cd, PRODUCCIONINGRESOPRODUCTO C " & _
                        "            where C.codempresa = @empre and C.codingresoproter = cd.codingresoproter AND p.codproducto = cd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), C.FECHACOMPROBANTE, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                        "  /*-isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V " & _
                        "			where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto " & _
                        "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = V.CODSUCURSAL " & _
                        "             AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)*/    "

        Try
            cmd = New SqlCommand
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 150000
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PDESPRODUCTO", desProducto)
            cmd.Parameters.AddWithValue("@PHASPRODUCTO", hasProducto)
            cmd.Parameters.AddWithValue("@PSUCURSAL", If(NumSucursal, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            cnn.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    Public Function VerificacionGeneral(ByVal codigo_empresa As Long, ByVal Condicion As String, ByVal codigo As String) As Long
        cnn = New SqlConnection
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVerificacion")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Dim desProducto As String = "                   "
        Dim hasProducto As String = "ZZZZZZZZZZZZZZZZZZZ"

        If codigo.Trim.Length > 0 Then
            desProducto = codigo
            hasProducto = codigo
        End If

        Try
            sql = ""

            sql = " DECLARE  @NUMSUCURSAL VARCHAR(10), " & _
                            " @codigo VARCHAR(25), " & _
                            " @DESVENDEDOR VARCHAR(60), " & _
                            " @FECHA DATETIME, " & _
                            " @CODUSUARIO NUMERIC(18), " & _
                            " @USUARIO NUMERIC(18), " & _
                            " @CODEMPRESA NUMERIC(18), " & _
                            " @CODSUCURSAL NUMERIC(18), " & _
                            " @CODVENDEDOR NUMERIC(18) " & _
                            " DECLARE CURSOR_LOCO CURSOR STATIC FOR " & _
                            " select NUMSUCURSAL from SUCURSAL " & Condicion & " AND CODEMPRESA = " & codigo_empresa & " " & _
                            " OPEN CURSOR_LOCO " & _
                            " FETCH NEXT FROM CURSOR_LOCO INTO @NUMSUCURSAL " & _
                            " WHILE @@FETCH_STATUS  = 0 " & _
                            " BEGIN " & _
                            " DECLARE @HASTA DATETIME, @DESPRODUCTO VARCHAR(25), @HASPRODUCTO VARCHAR(25), " & _
                            " @DESSUCURSAL VARCHAR(5), @HASSUCURSAL VARCHAR(5), @empre numeric(9) " & _
                            " SET @EMPRE  = " & codigo_empresa & " " & _
                            "               SET @HASTA  = GETDATE() " & _
                            "               SET @DESPRODUCTO = @PDESPRODUCTO " & _
                            "               SET @HASPRODUCTO = @PHASPRODUCTO " & _
                            "               SET @DESSUCURSAL = @NUMSUCURSAL " & _
                            "               SET @HASSUCURSAL = @NUMSUCURSAL " & _
                            " 		UPDATE PRODUCTOSUCURSAL SET CANTIDAD = ps.stockinicial + " & _
                            "           (isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C " & _
                            "             where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto " & _
                            "              AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                            "              AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            " 	      -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V " & _
                            "			where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "                +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A " & _
                            "            where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & _
                            "              AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                            "              AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "                -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A " & _
                            "            where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "                +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D " & _
                            "            where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL  " & _
                            " AND D.ESTADO = 0 AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "                -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D " & _
                            "             where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "	      -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T " & _
                            "            where   T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "                +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T " & _
                            "             where T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO " & _
                            "             AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0))  " & _
                            " +isnull((select sum(CD.CANTIDAD) from PRODUCCIONINGRESOPRODUCTODET cd, PRODUCCIONINGRESOPRODUCTO C " & _
                            "            where C.codempresa = @empre and C.codingresoproter = cd.codingresoproter AND p.codproducto = cd.CODPRODUCTO " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), C.FECHACOMPROBANTE, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "  /*-isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V " & _
                            "			where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = V.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)*/     " & _
                            "               FROM PRODUCTOSUCURSAL PS, SUCURSAL S, PRODUCTOS P " & _
                            "               WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND  P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODEMPRESA = @EMPRE  " & _
                            "               AND S.NUMSUCURSAL BETWEEN @DESSUCURSAL AND @HASSUCURSAL AND P.CODIGOBARRA BETWEEN @DESPRODUCTO AND @HASPRODUCTO " & _
                            " 	       AND PS.CANTIDAD <> ps.stockinicial + " & _
                            "               isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C " & _
                            "            where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto " & _
                            "              AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                            "              AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            " 	       -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V " & _
                            "			where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "                 +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A " & _
                            "            where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & _
                            "              AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                            "              AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "                 -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A " & _
                            "            where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "                 +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D " & _
                            "            where  D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL  " & _
                            " AND D.ESTADO = 0 AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            " 	       -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D " & _
                            "             where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            " 	       -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T " & _
                            "            where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            " 	       +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T " & _
                            "            where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO " & _
                            "             AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " & _
                            " +isnull((select sum(CD.CANTIDAD) from PRODUCCIONINGRESOPRODUCTODET cd, PRODUCCIONINGRESOPRODUCTO C " & _
                            "            where C.codempresa = @empre and C.codingresoproter = cd.codingresoproter AND p.codproducto = cd.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), C.FECHACOMPROBANTE, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                            "  /*-isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V " & _
                            "			where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto " & _
                            "             AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = V.CODSUCURSAL " & _
                            "             AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)*/     " & _
                            " FETCH NEXT FROM CURSOR_LOCO INTO @NUMSUCURSAL " & _
                            " END " & _
                            " CLOSE CURSOR_LOCO " & _
                            " DEALLOCATE CURSOR_LOCO "


            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PDESPRODUCTO", desProducto)
            cmd.Parameters.AddWithValue("@PHASPRODUCTO", hasProducto)
            cmd.CommandTimeout = 300000
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return 0
        Catch ex As Exception
            MsgBox(ex.ToString)

            Try
                myTrans.Rollback("InsertarVerificacion")
            Catch excep As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 1
                End If
            End Try
            Return 1
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function


    Public Function LeerMovimientos(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer) As SqlDataReader
        ser = New BD.ABD
        cnn2 = ser.Abrir
        Try
            sql = ""

            sql = "SELECT * INTO #FICHAARTICULO FROM ( " & _
                " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, V.NUMVENTA AS NUMMOVIMIENTO, V.FECHAVENTA AS FECHAMOVIMIENTO, " & _
                " VD.CODPRODUCTO, VD.CANTIDADVENTA AS CANTIDADMOVIMIENTO, 0 AS TIPOMOVIMIENTO, 'VENTA' AS TIPOMOV " & _
                " FROM VENTAS V, VENTASDETALLE VD, TIPOCOMPROBANTE T  " & _
                " WHERE V.CODSUCURSAL = " & codigo_sucursal & " AND V.CODEMPRESA = " & codigo_empresa & "  AND V.CODVENTA = VD.CODVENTA   AND V.CODCOMPROBANTE = T.CODCOMPROBANTE  " & _
                " UNION ALL " & _
                " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, C.NUMCOMPRA AS NUMMOVIMIENTO, C.FECHACOMPRA AS FECHAMOVIMIENTO, " & _
                " CD.CODPRODUCTO, CD.CANTIDADCOMPRA AS CANTIDADMOVIMIENTO, 1 AS TIPOMOVIMIENTO, 'COMPRA' AS TIPOMOV " & _
                " FROM COMPRAS C, COMPRASDETALLE CD, TIPOCOMPROBANTE T  " & _
                " WHERE C.CODSUCURSAL = " & codigo_sucursal & " AND C.CODEMPRESA = " & codigo_empresa & " " & _
                " AND C.CODCOMPRA = CD.CODCOMPRA AND C.CODCOMPROBANTE = T. CODCOMPROBANTE   UNION ALL " & _
                " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, D.NUMDEVOLUCION AS NUMMOVIMIENTO, D.FECHADEVOLUCION AS FECHAMOVIMIENTO, " & _
                " DD.CODPRODUCTO, DD.CANTIDADDEVUELTA AS CANTIDADMOVIMIENTO, 1 AS TIPOMOVIMIENTO, 'DEVOLUCION' AS TIPOMOV " & _
                " FROM DEVOLUCION D, DEVOLUCIONDETALLE DD, TIPOCOMPROBANTE T  " & _
                " WHERE D.CODSUCURSAL = " & codigo_sucursal & " AND D.CODEMPRESA = " & codigo_empresa & "  AND D.CODDEVOLUCION = DD.CODDEVOLUCION AND D.CODCOMPROBANTE = T. CODCOMPROBANTE   UNION ALL " & _
                " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, A.NUMAJUSTE AS  NUMMOVIMIENTO, " & _
                " A.FECHAAJUSTE AS FECHAMOVIMIENTO, " & _
                " AD.CODPRODUCTO, AD.CANTIDADAJUSTE AS CANTIDADMOVIMIENTO, A.TIPOAJUSTE AS TIPOMOVIMIENTO, 'AJUSTE' AS TIPOMOV " & _
                " FROM AJUSTE A, AJUSTEDETALLE AD, TIPOCOMPROBANTE T " & _
                " WHERE A.CODSUCURSAL = " & codigo_sucursal & " AND A.CODEMPRESA = " & codigo_empresa & "  AND A.CODAJUSTE = AD.CODAJUSTE   AND A.CODCOMPROBANTE = T.CODCOMPROBANTE  " & _
                " UNION ALL " & _
                " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, TRA.NUMTRANSFERENCIA AS  NUMMOVIMIENTO, TRA.FECHATRANSFERENCIA AS FECHAMOVIMIENTO, " & _
                " TRAD.CODPRODUCTO, TRAD.CANTIDADTRANFERENCIA AS CANTIDADMOVIMIENTO, 0 AS TIPOMOVIMIENTO, 'TRANSFER' AS TIPOMOV " & _
                " FROM TRANFERENCIA TRA, TRANSFERENCIASDETALLE TRAD, TIPOCOMPROBANTE T  " & _
                " WHERE  TRA.CODSUCURSAL = " & codigo_sucursal & " AND TRA.CODEMPRESA = " & codigo_empresa & "  AND TRA.CODTRANSFERENCIA = TRAD.CODTRANSFERENCIA  " & _
                " AND TRA.CODCOMPROBANTE = T.CODCOMPROBANTE  " & _
                " UNION ALL " & _
                " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, TRA.NUMTRANSFERENCIA AS  NUMMOVIMIENTO, TRA.FECHATRANSFERENCIA AS FECHAMOVIMIENTO, " & _
                " TRAD.CODPRODUCTO, TRAD.CANTIDADTRANFERENCIA AS CANTIDADMOVIMIENTO, 1 AS TIPOMOVIMIENTO, 'TRANSFER' AS TIPOMOV " & _
                " FROM TRANFERENCIA TRA, TRANSFERENCIASDETALLE TRAD, TIPOCOMPROBANTE T  " & _
                " WHERE TRA.SUCURSALDESTINO = " & codigo_sucursal & " AND TRA.CODEMPRESA = " & codigo_empresa & "  AND TRA.CODTRANSFERENCIA = TRAD.CODTRANSFERENCIA  " & _
                " AND TRA.CODCOMPROBANTE = T.CODCOMPROBANTE  ) AS FICHAARTICULO "

            Dim sql2 As String = " SELECT CONVERT(DATETIME, (CONVERT(VARCHAR(10),FECHAMOVIMIENTO,103))) AS FECHAMOVIMIENTO, RTRIM(NUMMOVIMIENTO) AS NUMMOVIMIENTO,  " & _
                                 " RTRIM(DESCOMPROBANTE) AS COMPROBANTE, CANTIDADMOVIMIENTO AS CANTIDAD, TIPOMOVIMIENTO, TIPOMOV  " & _
                                 " FROM #FICHAARTICULO ORDER BY CONVERT(DATETIME, (CONVERT(VARCHAR(10),FECHAMOVIMIENTO,103)))  " & _
                                 " IF OBJECT_ID('tempdb..#FICHAARTICULO') IS NOT NULL " & _
                                 " DROP TABLE #FICHAARTICULO "

            cmd = New SqlCommand(sql, cnn2)
            cmd.ExecuteNonQuery()

            cmd = New SqlCommand(sql2, cnn2)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch
            cnn2.Close()
            Throw
        End Try

    End Function


End Class
