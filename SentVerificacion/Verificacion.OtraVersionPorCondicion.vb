Imports System.Data
Imports System.Data.SqlClient
Imports BD
Imports Funcion


Public Class Verificacion
    Private sql As String
    Private cmd As SqlClient.SqlCommand
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As SqlClient.SqlConnection
    Private cnn2 As SqlClient.SqlConnection
    Private ser As New BD.ABD
    Private max As New Funcion.Funcion
    Private sentFuncion As New Funcion.Funcion
    Private sentFuncion2 As New Funcion.Cadenas
    Private codA As Long
    Private costo_promedio As Decimal
    Private ds As DataSet
    Private myTrans As SqlClient.SqlTransaction
    Private sqlc As SqlClient.SqlConnection

    Public Sub New()
        ser = New BD.ABD
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub


#Region "VERIFICACION GENERAL"
    Public Function LeerMovimientos(ByVal condicion As String, CodEmpresa As Long) As SqlDataReader
        Dim cmd As New SqlClient.SqlCommand
        Dim cnn As New SqlClient.SqlConnection
        ser.Abrir(cnn)
        Dim fecha As Date = Now
        Try
            sql = ""
            sql = "DECLARE " & _
                  " @NUMSUCURSAL VARCHAR(10), " & _
                  " @DESVENDEDOR VARCHAR(60), " & _
                  " @FECHA DATETIME, " & _
                  " @CODUSUARIO NUMERIC(18), " & _
                  " @USUARIO NUMERIC(18), " & _
                  " @CODEMPRESA NUMERIC(18), " & _
                  " @CODSUCURSAL NUMERIC(18), " & _
                  " @CODVENDEDOR NUMERIC(18) " & _
                  " BEGIN TRAN " & _
                  " BEGIN " & _
                  "   DECLARE CURSOR_LOCO CURSOR STATIC FOR " & _
                  "   SELECT NUMSUCURSAL FROM SUCURSAL " & condicion & _
                  "  OPEN CURSOR_LOCO " & _
                  " FETCH NEXT FROM CURSOR_LOCO INTO @NUMSUCURSAL " & _
                  " WHILE @@FETCH_STATUS  = 0  " & _
                  " BEGIN " & _
                  "     DECLARE @HASTA DATETIME, @DESPRODUCTO VARCHAR(25), @HASPRODUCTO VARCHAR(25), " & _
                  "     @DESSUCURSAL VARCHAR(5), @HASSUCURSAL VARCHAR(5), @empre numeric(9) " & _
                  "     SET @EMPRE  = " & CodEmpresa & " " & _
                  " SET @HASTA  = GETDATE() " & _
                  " SET @DESPRODUCTO = '               ' " & _
                  " SET @HASPRODUCTO = 'ZZZZZZZZZZZZZZZ' " & _
                  " SET @DESSUCURSAL = @NUMSUCURSAL " & _
                  " SET @HASSUCURSAL = @NUMSUCURSAL " & _
                  " SELECT PS.CODSUCURSAL, PS.CODPRODUCTO, P.CODIGOBARRA, PS.STOCKINICIAL, PS.ULTIMOINVENTARIO, PS.CANTIDAD, " & _
                  " ISNULL(PS.STOCKINICIAL,0)+(isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & _
                  " AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = vd.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), v.FECHAVENTA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D where D.estado = 0 AND D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  "  -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  "  -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where T.estado = 0 AND T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where T.estado = 0 AND T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO " & _
                  " AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " -isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " -isnull((select sum(DS.CANTIDAD) from DETALLESERVICIO DS, SERVICIOANTELL SA where SA.codempresa = @empre and SA.codSERVICIO = DS.codSERVICIO AND p.codproducto = DS.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = SA.CODSUCURSAL" & _
                  " AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME)AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " -isnull((select sum(MA.CANTIDAD) from MATERIALADICIONAL MA, SERVICIOANTELL SA where SA.codempresa = @empre and SA.codSERVICIO = MA.codSERVICIO AND p.codproducto = MA.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = SA.CODSUCURSAL" & _
                  " AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME)AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)) AS TOTALSALDO, " & _
                  " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                  " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
                  " isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & _
                  " AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) as cantidadcom, " & _
                  "  isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = vD.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), v.FECHAVENTA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) as cantidadven, " & _
                  " isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) as cantidadmas, " & _
                  " isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) as cantidadmenos, " & _
                  " isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D where D.estado = 0 AND D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) as cantidaddev, " & _
                  " isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) as cantidaddevcompra, " & _
                  " isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where T.estado = 0 AND T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) AS CANTIDADTRANORIGEN, " & _
                  " isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where T.estado = 0 AND T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO " & _
                  " AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) AS CANTIDADTRANDESTINO, " & _
                  "    isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) as CANTIDADORDENPROD, " & _
                  " isnull((select sum(DS.CANTIDAD) from DETALLESERVICIO DS, SERVICIOANTELL SA where SA.codempresa = @empre and SA.codSERVICIO = DS.codSERVICIO AND p.codproducto = DS.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = SA.CODSUCURSAL" & _
                  " AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME)AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) AS DETALLE, " & _
                  " isnull((select sum(MA.CANTIDAD) from MATERIALADICIONAL MA, SERVICIOANTELL SA where SA.codempresa = @empre and SA.codSERVICIO = MA.codSERVICIO AND p.codproducto = MA.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = SA.CODSUCURSAL" & _
                  " AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME)AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) AS ADICONAL " & _
                  " FROM PRODUCTOSUCURSAL PS, SUCURSAL S, PRODUCTOS P  " & _
                  " WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND  P.CODPRODUCTO = PS.CODPRODUCTO AND  " & _
                  " S.NUMSUCURSAL BETWEEN @DESSUCURSAL AND @HASSUCURSAL AND P.CODIGOBARRA BETWEEN @DESPRODUCTO AND @HASPRODUCTO " & _
                  "   AND P.CONTROLASTOCK = 1 AND PS.CANTIDAD<>   ISNULL(PS.STOCKINICIAL,0)+isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C where C.estado IS NULL AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & _
                  " AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  "    -isnull((select sum(VD.CANTIDADVENTA) from VENTASDETALLE Vd, VENTAS V where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = vd.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), v.FECHAVENTA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  "    +isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  "    -isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTEDETALLE Ad, AJUSTE A where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  "    +isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONDETALLE Dd, DEVOLUCION D where D.estado = 0 AND D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  "  -isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRADETALLE Dd, DEVOLUCIONCOMPRA D where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = D.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " -isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where T.estado = 0 AND T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " & _
                  " +isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD, TRANFERENCIA T where T.estado = 0 AND T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.SUCURSALDESTINO " & _
                  " AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " & _
                  "-isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONDETMPRIMA Vd, ORDENPRODUCCIONCABECERA V where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = v.CODSUCURSAL " & _
                  " AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)  " & _
                  " -isnull((select sum(DS.CANTIDAD) from DETALLESERVICIO DS, SERVICIOANTELL SA where SA.codempresa = @empre and SA.codSERVICIO = DS.codSERVICIO AND p.codproducto = DS.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = SA.CODSUCURSAL" & _
                  " AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME)AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  "-isnull((select sum(MA.CANTIDAD) from MATERIALADICIONAL MA, SERVICIOANTELL SA where SA.codempresa = @empre and SA.codSERVICIO = MA.codSERVICIO AND p.codproducto = MA.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = SA.CODSUCURSAL" & _
                  " AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME)AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & _
                  " order by s.numsucursal, p.codigobarra " & _
                  "  FETCH NEXT FROM CURSOR_LOCO INTO @NUMSUCURSAL     END  " & _
                  "     CLOSE CURSOR_LOCO  " & _
                  "      DEALLOCATE CURSOR_LOCO  END " & _
                  " COMMIT TRAN "
            cmd.CommandTimeout = 300000
            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            ser.Cerrar(cnn)
            Throw New Exception(ex.ToString())
        End Try
        Return dr
    End Function

    Public Function VerificacionGeneral(ByVal codigo_empresa As Long, ByVal Condicion As String) As Long
        Dim resp As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "InsertarVerificacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = " DECLARE " & vbNewLine & _
                                       " @NUMSUCURSAL VARCHAR(10), " & vbNewLine & _
                                       " @DESVENDEDOR VARCHAR(60), " & vbNewLine & _
                                       " @FECHA DATETIME, " & vbNewLine & _
                                       " @CODUSUARIO NUMERIC(18), " & vbNewLine & _
                                       " @USUARIO NUMERIC(18), " & vbNewLine & _
                                       " @CODEMPRESA NUMERIC(18), " & vbNewLine & _
                                       " @CODSUCURSAL NUMERIC(18), " & vbNewLine & _
                                       " @CODVENDEDOR NUMERIC(18) " & vbNewLine & _
                                       " DECLARE CURSOR_LOCO CURSOR STATIC FOR " & vbNewLine & _
                                       "   select NUMSUCURSAL from SUCURSAL " & Condicion & " " & vbNewLine & _
                                       " OPEN CURSOR_LOCO " & vbNewLine & _
                                       " FETCH NEXT FROM CURSOR_LOCO INTO @NUMSUCURSAL " & vbNewLine & _
                                       " WHILE @@FETCH_STATUS  = 0 " & vbNewLine & _
                                       " BEGIN " & vbNewLine & _
                                       "       DECLARE @HASTA DATETIME, @DESPRODUCTO VARCHAR(25), @HASPRODUCTO VARCHAR(25), " & vbNewLine & _
                                       "       @DESSUCURSAL VARCHAR(5), @HASSUCURSAL VARCHAR(5), @empre numeric(9) " & vbNewLine & _
                                       "       SET @EMPRE  = " & codigo_empresa & " " & vbNewLine & _
                                       "       SET @HASTA  = GETDATE() " & vbNewLine & _
                                       "       SET @DESPRODUCTO = '                   '  " & vbNewLine & _
                                       "       SET @HASPRODUCTO = 'ZZZZZZZZZZZZZZZZZZZ'  " & vbNewLine & _
                                       "       SET @DESSUCURSAL = @NUMSUCURSAL " & vbNewLine & _
                                       "       SET @HASSUCURSAL = @NUMSUCURSAL " & vbNewLine & _
                                       "       " & vbNewLine & _
                                       " " & vbTab & vbTab & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & vbNewLine & _
                                       "       ISNULL(PS.STOCKINICIAL,0) " & vbNewLine & _
                                       "       + (isnull((select sum(CD.CANTIDADCOMPRA) from  COMPRAS C, COMPRASDETALLE cd " & vbNewLine & _
                                       "           where C.estado IS NULL AND C.verificado = 1 " & vbNewLine & _
                                       "           AND C.codempresa = @empre and C.codcompra = cd.codcompra " & vbNewLine & _
                                       "           AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = CD.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       /*+(isnull((select sum(CD.CANTIDADCOMPRA) from COMPRASDETALLE cd, COMPRAS C where C.estado IS NULL AND P.CODLINEANEGOCIO = 1 AND C.codempresa = @empre and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = CD.CODSUCURSAL  AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME)  AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) */" & vbNewLine & _
                                       " " & vbTab & "    - isnull((select sum(VD.CANTIDADVENTA) from VENTAS V, VENTASDETALLE Vd " & vbNewLine & _
                                       "           where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre " & vbNewLine & _
                                       "           and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto " & vbNewLine & _
                                       "           AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = vd.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), v.FECHAVENTA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       + isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTE A, AJUSTEDETALLE Ad " & vbNewLine & _
                                       "           where A.TIPOAJUSTE = 1 and A.codempresa = @empre " & vbNewLine & _
                                       "           and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & vbNewLine & _
                                       "           AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       - isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTE A, AJUSTEDETALLE Ad " & vbNewLine & _
                                       "           where A.TIPOAJUSTE = 0 and A.codempresa = @empre " & vbNewLine & _
                                       "           and A.codajuste = Ad.codajuste AND p.codproducto = ad.codproducto " & vbNewLine & _
                                       "           AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = a.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       + isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCION D, DEVOLUCIONDETALLE Dd " & vbNewLine & _
                                       "           where D.estado = 0 AND D.codempresa = @empre and D.coddevolucion = dd.coddevolucion " & vbNewLine & _
                                       "           AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = D.CODSUCURSAL  " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       - isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRA D, DEVOLUCIONCOMPRADETALLE Dd " & vbNewLine & _
                                       "           where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion " & vbNewLine & _
                                       "           AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = D.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       " " & vbTab & "    - isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANFERENCIA T, TRANSFERENCIASDETALLE TD " & vbNewLine & _
                                       "           where T.estado = 0 AND T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & vbNewLine & _
                                       "           AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = T.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       + isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANFERENCIA T, TRANSFERENCIASDETALLE TD " & vbNewLine & _
                                       "           where T.estado = 0  AND T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & vbNewLine & _
                                       "           AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = T.SUCURSALDESTINO " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0)) " & vbNewLine & _
                                       "       - isnull((select sum(DS.CANTIDAD) from SERVICIOANTELL SA, DETALLESERVICIO DS " & vbNewLine & _
                                       "           where SA.codempresa = @empre and SA.codSERVICIO = DS.codSERVICIO " & vbNewLine & _
                                       "           AND p.codproducto = DS.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = SA.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       - isnull((select sum(MA.CANTIDAD) from SERVICIOANTELL SA, MATERIALADICIONAL MA " & vbNewLine & _
                                       "           where SA.codempresa = @empre and SA.codSERVICIO = MA.codSERVICIO " & vbNewLine & _
                                       "           AND p.codproducto = MA.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = SA.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       + isnull((select sum(MA.CANTIDAD) from SERVICIOANTELL SA, RETIROMATERIALES MA " & vbNewLine & _
                                       "           where SA.codempresa = @empre and SA.codSERVICIO = MA.codSERVICIO " & vbNewLine & _
                                       "           AND p.codproducto = MA.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = SA.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       - isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONCABECERA V, ORDENPRODUCCIONDETMPRIMA Vd " & vbNewLine & _
                                       "           where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION " & vbNewLine & _
                                       "           AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = v.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       - isnull((select sum(OTP.TOTAL) from ORDENTALLERPRODUCTO OTP, ORDENTRABAJOTALLER OTT " & vbNewLine & _
                                       "           where OTT.codempresa = @empre and OTT.CODORDENTALLER = OTP.CODORDENTALLER " & vbNewLine & _
                                       "           AND p.codproducto = OTP.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = OTT.CODSUCURSALORIGEN " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), OTT.FECHAENTRADA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), OTT.FECHAENTRADA,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       FROM SUCURSAL S, PRODUCTOS P, PRODUCTOSUCURSAL PS  " & vbNewLine & _
                                       "       WHERE S.CODSUCURSAL = PS.CODSUCURSAL AND  P.CODPRODUCTO = PS.CODPRODUCTO AND  " & vbNewLine & _
                                       "       S.NUMSUCURSAL BETWEEN @DESSUCURSAL AND @HASSUCURSAL " & vbNewLine & _
                                       "       AND P.CODIGOBARRA BETWEEN @DESPRODUCTO AND @HASPRODUCTO " & vbNewLine & _
                                       " " & vbTab & "    AND P.ACTUALIZARSTOCK = 1 " & vbNewLine & _
                                       "       AND PS.CANTIDAD <> " & vbNewLine & _
                                       "       ISNULL(PS.STOCKINICIAL,0) " & vbNewLine & _
                                       "       + isnull((select sum(CD.CANTIDADCOMPRA) from COMPRAS C, COMPRASDETALLE cd " & vbNewLine & _
                                       "           where C.estado IS NULL AND C.verificado = 1 AND C.codempresa = @empre " & vbNewLine & _
                                       "           and C.codcompra = cd.codcompra AND p.codproducto = cd.codproducto " & vbNewLine & _
                                       "           AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = CD.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), C.FECHACOMPRA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       " " & vbTab & "    - isnull((select sum(VD.CANTIDADVENTA) from VENTAS V, VENTASDETALLE Vd " & vbNewLine & _
                                       "           where (v.estado = 0 or v.estado = 9) and V.codempresa = @empre " & vbNewLine & _
                                       "           and V.codventa = Vd.codventa AND p.codproducto = vd.codproducto " & vbNewLine & _
                                       "           AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = vd.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), v.FECHAVENTA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), v.fechaventa,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       + isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTE A, AJUSTEDETALLE Ad " & vbNewLine & _
                                       "           where A.TIPOAJUSTE = 1 and A.codempresa = @empre and A.codajuste = Ad.codajuste " & vbNewLine & _
                                       "           AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = a.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       - isnull((select sum(AD.CANTIDADAJUSTE) from AJUSTE A, AJUSTEDETALLE Ad " & vbNewLine & _
                                       "           where A.TIPOAJUSTE = 0 and A.codempresa = @empre and A.codajuste = Ad.codajuste " & vbNewLine & _
                                       "           AND p.codproducto = ad.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = a.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), a.FECHAAJUSTE,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), a.fechaajuste,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       + isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCION D, DEVOLUCIONDETALLE Dd " & vbNewLine & _
                                       "           where D.estado = 0 AND D.codempresa = @empre and D.coddevolucion = dd.coddevolucion " & vbNewLine & _
                                       "           AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = D.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       " " & vbTab & "    - isnull((select sum(DD.CANTIDADDEVUELTA) from DEVOLUCIONCOMPRA D, DEVOLUCIONCOMPRADETALLE Dd " & vbNewLine & _
                                       "           where D.codempresa = @empre and D.coddevolucion = dd.coddevolucion " & vbNewLine & _
                                       "           AND p.codproducto = dd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = D.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), D.FECHADEVOLUCION,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), D.fechadevolucion, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       " " & vbTab & "    - isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANFERENCIA T, TRANSFERENCIASDETALLE TD " & vbNewLine & _
                                       "           where T.estado = 0 AND T.codempresa = @empre " & vbNewLine & _
                                       "           and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA AND p.codproducto = Td.codproducto " & vbNewLine & _
                                       "           AND P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = T.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       " " & vbTab & "    + isnull((SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANFERENCIA T, TRANSFERENCIASDETALLE TD " & vbNewLine & _
                                       "           where T.estado = 0 AND T.codempresa = @empre and T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & vbNewLine & _
                                       "           AND p.codproducto = Td.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = T.SUCURSALDESTINO " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), T.FECHATRANSFERENCIA, 103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       " " & vbTab & "    - isnull((select sum(VD.CANTIDAD) from ORDENPRODUCCIONCABECERA V, ORDENPRODUCCIONDETMPRIMA Vd " & vbNewLine & _
                                       "           where V.codempresa = @empre and V.CODORDENPRODUCCION = Vd.CODORDENPRODUCCION " & vbNewLine & _
                                       "           AND p.codproducto = vd.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = v.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) >= CAST(CONVERT(CHAR(10), ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'),103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), v.FECHAOP,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       - isnull((select sum(DS.CANTIDAD) from SERVICIOANTELL SA, DETALLESERVICIO DS " & vbNewLine & _
                                       "           where SA.codempresa = @empre and SA.codSERVICIO = DS.codSERVICIO " & vbNewLine & _
                                       "           AND p.codproducto = DS.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = SA.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       - isnull((select sum(MA.CANTIDAD) from SERVICIOANTELL SA, MATERIALADICIONAL MA " & vbNewLine & _
                                       "           where SA.codempresa = @empre and SA.codSERVICIO = MA.codSERVICIO " & vbNewLine & _
                                       "           AND p.codproducto = MA.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = SA.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       + isnull((select sum(MA.CANTIDAD) from SERVICIOANTELL SA, RETIROMATERIALES MA " & vbNewLine & _
                                       "           where SA.codempresa = @empre and SA.codSERVICIO = MA.codSERVICIO " & vbNewLine & _
                                       "           AND p.codproducto = MA.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = SA.CODSUCURSAL " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), SA.FECHASERVICIO,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       - isnull((select sum(OTP.TOTAL) from ORDENTALLERPRODUCTO OTP, ORDENTRABAJOTALLER OTT " & vbNewLine & _
                                       "           where OTT.codempresa = @empre and OTT.CODORDENTALLER = OTP.CODORDENTALLER " & vbNewLine & _
                                       "           AND p.codproducto = OTP.codproducto AND P.CODPRODUCTO = PS.CODPRODUCTO " & vbNewLine & _
                                       "           AND PS.CODSUCURSAL = OTT.CODSUCURSALORIGEN " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), OTT.FECHAENTRADA,103) AS DATETIME) >= CAST(CONVERT(CHAR(10),ISNULL(PS.ULTIMOINVENTARIO,'01/01/2010'), 103) AS DATETIME) " & vbNewLine & _
                                       "           AND CAST(CONVERT(CHAR(10), OTT.FECHAENTRADA,103) AS DATETIME) <= (CAST(@HASTA AS DATETIME))), 0) " & vbNewLine & _
                                       "       " & vbNewLine & _
                                       "       FETCH NEXT FROM CURSOR_LOCO INTO @NUMSUCURSAL " & vbNewLine & _
                                       " END " & vbNewLine & _
                                       " " & vbNewLine & _
                                       " CLOSE CURSOR_LOCO " & vbNewLine & _
                                       " DEALLOCATE CURSOR_LOCO "

            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            resp = 0
        Catch ex As System.Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarVerificacion")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    resp = 1
                End If
            End Try
            resp = 1
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return resp
    End Function
#End Region
    
End Class
