Option Explicit On
Option Strict On
Option Infer Off
Imports BD
Imports Funcion
Imports System
Imports System.Data.DataRow
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization

Public Class Verificacion
    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim cnn2 As SqlConnection
    Dim ser As New ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Cadenas
    Dim codA As Long
    Dim costo_promedio As Decimal

    Dim ds As DataSet

    Dim myTrans As SqlTransaction
    Dim sqlc As SqlConnection
    Dim strFecha As String
    Dim formato As New CultureInfo("es-PY", True)
    Dim fecha As DateTime
    Dim b As DateTime


    Dim cantidad As Decimal
    Dim costo As Decimal
    Dim costopromedio As Decimal

    Dim dt As DataTable

    Public Sub New()

        ser = New BD.ABD
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    Public Function VerificacionPrevia(ByVal codigo_empresa As Long, ByVal NumSucursal As String, ByVal Codigo As String) As DataTable
        Dim desproducto As String
        Dim hasproducto As String
        desproducto = "                   "
        hasproducto = "ZZZZZZZZZZZZZZZZZZZ"

        If (Codigo.Trim.Length > 0) Then
            desproducto = Codigo
            hasproducto = Codigo
        End If
        dt = New DataTable
        dt.Rows.Clear()
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""


        sql = " DECLARE  @NUMSUCURSAL VARCHAR(10), " &
               " @DESVENDEDOR VARCHAR(60), " &
               " @FECHA DATETIME, " &
               " @CODUSUARIO NUMERIC(18), " &
               " @USUARIO NUMERIC(18), " &
               " @CODEMPRESA NUMERIC(18), " &
               " @CODSUCURSAL NUMERIC(18), " &
               " @CODVENDEDOR NUMERIC(18) " &
               " DECLARE @HASTA DATETIME, @DESPRODUCTO VARCHAR(25), @HASPRODUCTO VARCHAR(25), " &
               "               @DESSUCURSAL VARCHAR(5), @HASSUCURSAL VARCHAR(5), @empre numeric(9) " &
               "               SET @EMPRE  = " & codigo_empresa &
               "               SET @HASTA  = GETDATE() " &
               "               SET @DESPRODUCTO = @PDESPRODUCTO " &
               "               SET @HASPRODUCTO = @PHASPRODUCTO " &
               "               SET @DESSUCURSAL = @PNUMSUCURSAL " &
               "               SET @HASSUCURSAL = @PNUMSUCURSAL " &
               " 		SELECT P.CODIGOBARRA as codigo,P.desproducto as descripcion, PS.CANTIDAD, " &
               "                (isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	      -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D where  D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL  AND D.ESTADO = 0 AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	      -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where   T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO  AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)) " &
                "  +isnull((select sum(CD.CANTIDAD) from PRODUCCIONINGRESOPRODUCTODET cd, PRODUCCIONINGRESOPRODUCTO C where C.codempresa = @empre and C.codingresoproter = cd.codingresoproter AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), C.FECHACOMPROBANTE, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
                "  /*-isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = V.CODSUCURSAL AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)*/  " &
               "  AS TOTALSALDO                " &
               " FROM PRODUCTOSUCURSAL PS, SUCURSAL S, PRODUCTOS P                " &
               " WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND  P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODEMPRESA = @EMPRE                " &
               " AND S.NUMSUCURSAL BETWEEN @DESSUCURSAL AND @HASSUCURSAL AND P.CODIGOBARRA BETWEEN @DESPRODUCTO AND @HASPRODUCTO " &
               " 	      AND PS.CANTIDAD <> " &
               "               isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	       -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " &
               "                +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " &
               "               -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " &
               " 	       +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D where  D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL  AND D.ESTADO = 0  AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	       -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	       -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	       +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO  AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " &
               " +isnull((select sum(CD.CANTIDAD) from PRODUCCIONINGRESOPRODUCTODET cd, PRODUCCIONINGRESOPRODUCTO C where C.codempresa = @empre and C.codingresoproter = cd.codingresoproter AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), C.FECHACOMPROBANTE, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
                "  /*-isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = V.CODSUCURSAL AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)*/     "
        Try
            cmd = New SqlCommand
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 150000
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PDESPRODUCTO", desproducto)
            cmd.Parameters.AddWithValue("@PHASPRODUCTO", hasproducto)
            cmd.Parameters.AddWithValue("@PNUMSUCURSAL", If(NumSucursal, ""))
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
        cnn = ser.Abrir()
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVerificacion")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim desproducto As String
        Dim hasproducto As String
        desproducto = "                   "
        hasproducto = "ZZZZZZZZZZZZZZZZZZZ"

        If (codigo.Trim.Length > 0) Then
            desproducto = codigo
            hasproducto = codigo
        End If
        Try
            sql = ""

            sql = " DECLARE  @NUMSUCURSAL VARCHAR(10), " &
                   " @codigo VARCHAR(25), " &
                   " @DESVENDEDOR VARCHAR(60), " &
                   " @FECHA DATETIME, " &
                   " @CODUSUARIO NUMERIC(18), " &
                   " @USUARIO NUMERIC(18), " &
                   " @CODEMPRESA NUMERIC(18), " &
                   " @CODSUCURSAL NUMERIC(18), " &
                   " @CODVENDEDOR NUMERIC(18) " &
                   " DECLARE CURSOR_LOCO CURSOR STATIC FOR " &
                   " select NUMSUCURSAL from SUCURSAL " & Condicion & " AND CODEMPRESA = " & codigo_empresa &
                   "  OPEN CURSOR_LOCO " &
                   " FETCH NEXT FROM CURSOR_LOCO INTO @NUMSUCURSAL " &
                   " WHILE @@FETCH_STATUS  = 0 " &
                   " BEGIN " &
                   " DECLARE @HASTA DATETIME, @DESPRODUCTO VARCHAR(25), @HASPRODUCTO VARCHAR(25), " &
                   "               @DESSUCURSAL VARCHAR(5), @HASSUCURSAL VARCHAR(5), @empre numeric(9) " &
                   "               SET @EMPRE  = " & codigo_empresa &
                   "               SET @HASTA  = GETDATE() " &
                   "               SET @DESPRODUCTO = @PDESPRODUCTO " &
                   "               SET @HASPRODUCTO = @PHASPRODUCTO " &
                   "               SET @DESSUCURSAL = @NUMSUCURSAL " &
                   "               SET @HASSUCURSAL = @NUMSUCURSAL " &
                   " 		UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " &
               "               (isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	      -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL   AND D.ESTADO = 0 AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	      -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO  AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)) " &
                 "  +isnull((select sum(CD.CANTIDAD) from PRODUCCIONINGRESOPRODUCTODET cd, PRODUCCIONINGRESOPRODUCTO C where C.codempresa = @empre and C.codingresoproter = cd.codingresoproter AND p.codproducto = cd.CODPRODUCTO AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), C.FECHACOMPROBANTE, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
                 "  /*-isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = V.CODSUCURSAL AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)*/    " &
                   " FROM PRODUCTOSUCURSAL PS, SUCURSAL S, PRODUCTOS P  " &
               " WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND  P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODEMPRESA = @EMPRE  " &
               " AND S.NUMSUCURSAL BETWEEN @DESSUCURSAL AND @HASSUCURSAL AND P.CODIGOBARRA BETWEEN @DESPRODUCTO AND @HASPRODUCTO " &
               " 	       AND PS.CANTIDAD<>" &
               "              isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	       -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " &
               "                +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               "               -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " &
               " 	       +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D where  D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL   AND D.ESTADO = 0 AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	       -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	       -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
               " 	       +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where  T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO  AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " &
                 " +isnull((select sum(CD.CANTIDAD) from PRODUCCIONINGRESOPRODUCTODET cd, PRODUCCIONINGRESOPRODUCTO C where C.codempresa = @empre and C.codingresoproter = cd.codingresoproter AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), C.FECHACOMPROBANTE, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " &
                 "  /*-isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = V.CODSUCURSAL AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)*/     " &
                   " FETCH NEXT FROM CURSOR_LOCO INTO @NUMSUCURSAL " &
                   " END " &
                   " CLOSE CURSOR_LOCO " &
                   " DEALLOCATE CURSOR_LOCO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PDESPRODUCTO", desproducto)
            cmd.Parameters.AddWithValue("@PHASPRODUCTO", hasproducto)
            cmd.CommandTimeout = 300000
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return 0
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarVerificacion")
            Catch w As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 1
                End If
            End Try
            Return 1
        Finally

            ser.Cerrar(cnn)

        End Try

    End Function

    Public Function LeerMovimientos(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer) As SqlDataReader
        ser = New ABD
        cnn2 = ser.Abrir

        Try
            sql = ""
            sql = "SELECT * INTO #FICHAARTICULO FROM ( " &
                  " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, V.NUMVENTA AS NUMMOVIMIENTO, V.FECHAVENTA AS FECHAMOVIMIENTO, " &
                  " VD.CODPRODUCTO, VD.CANTIDADVENTA AS CANTIDADMOVIMIENTO, 0 AS TIPOMOVIMIENTO, 'VENTA' AS TIPOMOV " &
                  " FROM VENTAS V, VENTASDETALLE VD, TIPOCOMPROBANTE T  " &
                  " WHERE V.CODSUCURSAL = " & codigo_sucursal & " AND V.CODEMPRESA = " & codigo_empresa & " " &
                  " AND V.CODVENTA = VD.CODVENTA   AND V.CODCOMPROBANTE = T.CODCOMPROBANTE   UNION ALL " &
                  " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, C.NUMCOMPRA AS NUMMOVIMIENTO, C.FECHACOMPRA AS FECHAMOVIMIENTO, " &
                  " CD.CODPRODUCTO, CD.CANTIDADCOMPRA AS CANTIDADMOVIMIENTO, 1 AS TIPOMOVIMIENTO, 'COMPRA' AS TIPOMOV " &
                  " FROM COMPRAS C, COMPRASDETALLE CD, TIPOCOMPROBANTE T  " &
                  " WHERE C.CODSUCURSAL = " & codigo_sucursal & " AND C.CODEMPRESA = " & codigo_empresa & " " &
                  " AND C.CODCOMPRA = CD.CODCOMPRA AND C.CODCOMPROBANTE = T. CODCOMPROBANTE   UNION ALL " &
                  " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, D.NUMDEVOLUCION AS NUMMOVIMIENTO, D.FECHADEVOLUCION AS FECHAMOVIMIENTO, " &
                  " DD.CODPRODUCTO, DD.CANTIDADDEVUELTA AS CANTIDADMOVIMIENTO, 1 AS TIPOMOVIMIENTO, 'DEVOLUCION' AS TIPOMOV " &
                  " FROM DEVOLUCION D, DEVOLUCIONDETALLE DD, TIPOCOMPROBANTE T  " &
                  " WHERE D.CODSUCURSAL = " & codigo_sucursal & " AND D.CODEMPRESA = " & codigo_empresa & " " &
                  " AND D.CODDEVOLUCION = DD.CODDEVOLUCION AND D.CODCOMPROBANTE = T. CODCOMPROBANTE   UNION ALL " &
                  " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, A.NUMAJUSTE AS " &
                  " NUMMOVIMIENTO, " &
                  " A.FECHAAJUSTE AS FECHAMOVIMIENTO, " &
                  " AD.CODPRODUCTO, AD.CANTIDADAJUSTE AS CANTIDADMOVIMIENTO, A.TIPOAJUSTE AS TIPOMOVIMIENTO, 'AJUSTE' AS TIPOMOV " &
                  " FROM AJUSTE A, AJUSTEDETALLE AD, TIPOCOMPROBANTE T  " &
                  " WHERE A.CODSUCURSAL = " & codigo_sucursal & " AND A.CODEMPRESA = " & codigo_empresa & " " &
                  " AND A.CODAJUSTE = AD.CODAJUSTE   AND A.CODCOMPROBANTE = T.CODCOMPROBANTE   UNION ALL " &
                  " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, TRA.NUMTRANSFERENCIA AS " &
                  " NUMMOVIMIENTO, TRA.FECHATRANSFERENCIA AS FECHAMOVIMIENTO, " &
                  " TRAD.CODPRODUCTO, TRAD.CANTIDADTRANFERENCIA AS CANTIDADMOVIMIENTO, 0 AS TIPOMOVIMIENTO, 'TRANSFER' AS TIPOMOV " &
                  " FROM TRANFERENCIA TRA, TRANSFERENCIASDETALLE TRAD, TIPOCOMPROBANTE T  " &
                  " WHERE  TRA.CODSUCURSAL = " & codigo_sucursal & " AND TRA.CODEMPRESA = " & codigo_empresa & " " &
                  " AND TRA.CODTRANSFERENCIA = TRAD.CODTRANSFERENCIA   AND TRA.CODCOMPROBANTE = T.CODCOMPROBANTE   UNION ALL " &
                  " SELECT T.DESCOMPROBANTE AS DESCOMPROBANTE, TRA.NUMTRANSFERENCIA AS " &
                  " NUMMOVIMIENTO, TRA.FECHATRANSFERENCIA AS FECHAMOVIMIENTO, " &
                  " TRAD.CODPRODUCTO, TRAD.CANTIDADTRANFERENCIA AS CANTIDADMOVIMIENTO, 1 AS TIPOMOVIMIENTO, 'TRANSFER' AS TIPOMOV " &
                  " FROM TRANFERENCIA TRA, TRANSFERENCIASDETALLE TRAD, TIPOCOMPROBANTE T  " &
                  " WHERE TRA.SUCURSALDESTINO = " & codigo_sucursal & " AND TRA.CODEMPRESA = " & codigo_empresa & " " &
                  " AND TRA.CODTRANSFERENCIA = TRAD.CODTRANSFERENCIA   AND TRA.CODCOMPROBANTE = T.CODCOMPROBANTE  ) AS M "

            Dim sql2 As String = " SELECT CONVERT(DATETIME, (CONVERT(VARCHAR(10),FECHAMOVIMIENTO,103))) AS FECHAMOVIMIENTO, RTRIM(NUMMOVIMIENTO) AS NUMMOVIMIENTO, " &
                                 "  RTRIM(DESCOMPROBANTE) AS COMPROBANTE, CANTIDADMOVIMIENTO AS CANTIDAD, TIPOMOVIMIENTO, TIPOMOV  " &
                                 " FROM #FICHAARTICULO ORDER BY CONVERT(DATETIME, (CONVERT(VARCHAR(10),FECHAMOVIMIENTO,103))) " &
                                 "  IF OBJECT_ID('tempdb..#FICHAARTICULO') " &
                                 "  IS NOT NULL " &
                                 "  DROP TABLE #FICHAARTICULO "
            cmd = New SqlCommand(sql, cnn2)
            cmd.ExecuteNonQuery()
            cmd = New SqlCommand(sql2, cnn2)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            cnn2.Close()
            Throw

        End Try


    End Function


End Class
