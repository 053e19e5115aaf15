Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports BD

Partial Public Class VentasDistribuidora


    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet

        cnn = New SqlConnection
        da = New SqlDataAdapter
        cnn = ser.Abrir
        sql = ""
        sql = "DECLARE @EMPRE NUMERIC(9), " & vbCrLf &
            "@SUCU NUMERIC(9), " & vbCrLf &
            "@TIPOLI NUMERIC(9),  " & vbCrLf &
            "@MONEDAVENTA NUMERIC(9)  " & vbCrLf &
            "SET @EMPRE =  " & codigo_empresa & vbCrLf &
            "SET @SUCU =  " & codigo_sucursal & vbCrLf &
            "SET @TIPOLI =  " & codigo_tipolista & vbCrLf &
            "SET @MONEDAVENTA = " & codigo_moneda & vbCrLf &
            "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf &
            "--P.CODFAMILIA, P.CODLINEA, " & vbCrLf &
            "--P.CODRUBRO, P.CODIVA, P.CODMEDIDA,  " & vbCrLf &
            "        P.CODMONEDA, " & vbCrLf &
            "        --P.CODESTADOPRODUCTO, " & vbCrLf &
            "--ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " & vbCrLf &
            "--ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & vbCrLf &
            "--RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR,  " & vbCrLf &
            "--ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, " & vbCrLf &
            "--ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI,  " & vbCrLf &
            "ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, " & vbCrLf &
            "        P.PRODUCTOACTIVO, " & vbCrLf &
            "ISNULL(P.COSTOPP,0) AS COSTOPP, " & vbCrLf &
            "--ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, ISNULL(RTRIM(TL.DESLISTA),'') DESLISTA, " & vbCrLf &
            "--RTRIM(F.NUMFAMILIA) AS NUMFAMILIA,  RTRIM(F.DESFAMILIA) AS DESFAMILIA, " & vbCrLf &
            "--RTRIM(L.NUMLINEA) AS NUMLINEA, RTRIM(L.DESLINEA) AS DESLINEA, " & vbCrLf &
            "--RTRIM(R.NUMRUBRO) AS NUMRUBRO, RTRIM(R.DESRUBRO) AS DESRUBRO,  " & vbCrLf &
            "--RTRIM(I.NUMIVA) AS NUMIVA, RTRIM(I.DESIVA) AS DESIVA, " & vbCrLf &
            "ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA, " & vbCrLf &
            "--RTRIM(M.NUMMONEDA) AS NUMMONEDA,RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf &
            "--RTRIM(U.NUMMEDIDA) AS NUMMEDIDA, RTRIM(U.DESMEDIDA) AS DESMEDIDA , " & vbCrLf &
            "RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADOPRODUCTO,-- RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO, " & vbCrLf &
            "RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO,ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO  " & vbCrLf &
            "--RTRIM(PLA.NUMPLANCUENTA) AS NUMCTAMER,  RTRIM(PLA.DESPLANCUENTA) AS DESCTAMER,  " & vbCrLf &
            "--RTRIM(PLA2.NUMPLANCUENTA) AS NUMCTAVTA,  RTRIM(PLA2.DESPLANCUENTA) AS DESCTAVTA,  " & vbCrLf &
            "--RTRIM(PLA3.NUMPLANCUENTA) AS NUMCTACOSTO,  RTRIM(PLA3.DESPLANCUENTA) AS DESCTACOSTO,  " & vbCrLf &
            "--ISNULL((SELECT  " & vbCrLf &
            "--ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & vbCrLf &
            "--FROM PRECIO PR, PRECIOPRIORIDAD PP  " & vbCrLf &
            "--WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL =  " & vbCrLf &
            "--@SUCU AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA AND " & vbCrLf &
            "--PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0)  " & vbCrLf &
            "--AS PRECIOVENTA " & vbCrLf &
            "FROM PRODUCTOS P " & vbCrLf &
            "LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO  " & vbCrLf &
            "LEFT OUTER JOIN TIPOLISTA TL ON PR.CODLISTA = TL.CODLISTA  " & vbCrLf &
            "--LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " & vbCrLf &
            "--LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA " & vbCrLf &
            "--LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " & vbCrLf &
            "LEFT JOIN IVA I ON I.CODIVA = P.CODIVA " & vbCrLf &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " & vbCrLf &
            "--LEFT JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA " & vbCrLf &
            "LEFT JOIN ESTADOPRODUCTO E ON E.CODESTADOPRODUCTO = P.CODESTADOPRODUCTO " & vbCrLf &
            "LEFT JOIN DESCUENTOPRODUCTO D ON D.CODDESCUENTO = P.CODDESCUENTO " & vbCrLf &
            "--LEFT JOIN PLANCUENTAS PLA ON PLA.CODPLANCUENTA = P.CUENTAMERCADERIA " & vbCrLf &
            "--LEFT JOIN PLANCUENTAS PLA2 ON PLA2.CODPLANCUENTA = P.CUENTAVENTA " & vbCrLf &
            "--LEFT JOIN PLANCUENTAS PLA3 ON PLA3.CODPLANCUENTA = P.CUENTACOSTO " & vbCrLf &
            "--LEFT JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
            "LEFT JOIN PRECIOPRIORIDAD PP ON PP.CODPRIORIDAD = PR.CODPRIORIDAD " & vbCrLf &
            "--LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = PR.CODSUCURSAL  " & vbCrLf &
            "WHERE P.CODPRODUCTO = " & codigo_de_producto & vbCrLf &
            "AND P.CODEMPRESA = @EMPRE " & vbCrLf &
            "--AND PR.CODSUCURSAL = @SUCU " & vbCrLf &
            "--AND PR.CODLISTA = @TIPOLI " & vbCrLf &
            "AND PR.CODMONEDA = @MONEDAVENTA  " & vbCrLf &
            "AND PP.ORDEN = 1 " & vbCrLf


        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    Public Function Extremos(ByVal codigo As Long) As DataTable

        Dim dtCompra_detalle As New DataTable

        ser.Abrir(sqlc)

        da = New SqlDataAdapter()

        sql = ""
        sql = "DECLARE @PRIMERO AS NUMERIC(18,0) " & _
            "SET @PRIMERO = (SELECT TOP 1 CODVENTA FROM VENTAS with(NOLOCK) " & _
            "WHERE CODEMPRESA = " & codigo & "ORDER BY CODVENTA)" & vbCrLf & _
            "SELECT @PRIMERO AS CODVENTA" & vbCrLf & _
            "UNION ALL" & vbCrLf & _
            "SELECT MAX(CODVENTA) AS CODVENTA FROM VENTAS with(NOLOCK) WHERE CODEMPRESA = " & codigo

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.CommandTimeout = 900000000
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCompra_detalle)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCompra_detalle
    End Function

    Public Function DsRecorrerCodigoSursalPerteneceDatatable(ByVal codigo_empresa As Long,
                                            ByVal tipoprecio As Integer,
                                            ByVal codSucPertenece As String,
                                            Optional con_presupuesto As String = "N") As DataTable
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter


        sql = ""

        sql = "SELECT codventa FROM ventas V WHERE V.codempresa = " & codigo_empresa & " AND codsucursal = @SUCURSAL AND V.ESTADO <> 5 "

        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@SUCURSAL", codSucPertenece)
        dt = New DataTable
        Try
            da.Fill(dt)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    Public Function DsRecorrerCodigo_Optimizado(ByVal codigo_empresa As Long,
                                            ByVal tipoprecio As Integer,
                                             ByVal cantidad As Int16, ByVal Pos As Long,
                                            Optional con_presupuesto As String = "N") As DataTable
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter


        sql = ""

        sql = "WITH ANTERIORES AS (SELECT TOP " & cantidad & " CODVENTA FROM VENTAS V WITH(NOLOCK) " & vbCrLf &
            "WHERE CODEMPRESA = " & codigo_empresa & " AND V.TIPOPRECIO = " & tipoprecio & vbCrLf &
            " and V.ESTADO <> 5 and v.codventa not in (select prs.codventa from presupuestoventas prs where prs.codventa is not null)" & vbCrLf &
            "AND CODVENTA < " & Pos & " ORDER BY CODVENTA DESC" & vbCrLf &
            "), SIGUIENTES AS (" & vbCrLf &
            "SELECT TOP " & cantidad & " CODVENTA FROM VENTAS V WITH(NOLOCK) " & vbCrLf &
            "WHERE CODEMPRESA = " & codigo_empresa & " AND V.TIPOPRECIO = " & tipoprecio & vbCrLf &
            " and V.ESTADO <> 5 and v.codventa not in (select prs.codventa from presupuestoventas prs where prs.codventa is not null)" & vbCrLf &
            "AND CODVENTA >= " & Pos & "ORDER BY CODVENTA" &
            ")" & vbCrLf &
            "SELECT CODVENTA FROM ANTERIORES " & vbCrLf &
            "UNION ALL" & vbCrLf &
            "SELECT CODVENTA FROM SIGUIENTES " & vbCrLf &
            "ORDER BY CODVENTA"
        Try


            da = New SqlDataAdapter(sql, cnn)
            dt = New DataTable
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function
    Public Function WS_paminicarga(ByVal NumeroTel As String, ByVal MontoCarga As Decimal, ByVal UsuWeb As String, ByVal PasWeb As String) As String
        ser = New BD.ABD
        ser.Abrir(sqlc)

        Dim deletedrows As Integer
        Dim cadena As String = DireccionMinicarga() & "?username=" & Uri.EscapeDataString(UsuWeb.Trim) & "&password=" & Uri.EscapeDataString(PasWeb) & "&msisdn=" & Uri.EscapeDataString(NumeroTel) & "&amount=" & MontoCarga
        sql = ""
        sql = " DECLARE @MENSAJE VARCHAR(200)  EXEC @MENSAJE = [DBO].[MINICARGA]  @CADENA, ''  SELECT @MENSAJE AS MENSAJE "
        Try
            dr = Nothing
            cmd = New SqlCommand(sql, sqlc)
            cmd.Parameters.AddWithValue("@CADENA", cadena)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim xmens As String = dr(0)
            Return xmens
        Catch ex As SqlException
            MsgBox(ex.ToString)
            Throw
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
