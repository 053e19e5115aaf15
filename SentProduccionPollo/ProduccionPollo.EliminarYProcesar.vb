Imports System.Data.SqlClient
Public Class ProduccionPollo
    Private funcion As Funcion.Funcion = New Funcion.Funcion
    Private auditoria As SentAuditoria.Auditoria = New SentAuditoria.Auditoria
    Private ser As BD.ABD = New BD.ABD

    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Private dtCodigo As DataTable = New DataTable("CODIGO")
    Private dtDescripcion As DataTable = New DataTable("DESCRIPCION")
    Private dtDetalle As DataTable = New DataTable("DETALLE")
    Private dtProduccionActual As DataTable = New DataTable("PRODUCCCIONACTUAL")

    Public Sub New()
        Me.cmd = New SqlCommand
        Me.sqlc = New SqlConnection
    End Sub

    Private Function Numero(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function DsRecorrerProduccionActual(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        ser.Abrir(sqlc)
        Me.dtProduccionActual.Rows.Clear()
        sql = ""
        sql = " /*LOTES VIGENTES CON STOCK DE POLLITOS*/ " & _
              " SELECT P.CODPRODUCCION, P.NUMPRODUCCION, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS SUCURSAL, " & _
              "ISNULL(P.CODSUCLOTE, 0) AS CODSUCLOTE, ISNULL(RTRIM(SL.NUMSUCURSAL),'') AS NUMSUCLOTE, ISNULL(RTRIM(SL.DESSUCURSAL),'') AS SUCLOTE, " & _
              " ISNULL(SP.CODSUCURSAL, 0) AS CODSUCPER, RTRIM(SP.NUMSUCURSAL) AS NUMSUCPER, RTRIM(SP.DESSUCURSAL) AS SUCPER, " & _
              "  CONVERT(VARCHAR(10), P.FECHAINICIO, 103) AS FECHA, " & _
              " P.FECHAINICIO AS FECHAORDEN, " & _
              " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS PRODUCTO, " & _
              " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS MONEDA, P.CANTIDADACTUAL AS CANTIDAD, " & _
              " P.COSTOACTUAL AS COSTO, (P.CANTIDADACTUAL * P.COSTOACTUAL) AS COSTOTOTAL " & _
              " FROM " & tablaProduccion & " P " & _
              " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL " & _
              " LEFT OUTER JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE " & _
              " LEFT OUTER JOIN SUCURSAL SL ON SL.CODSUCURSAL = P.CODSUCLOTE   " & _
              " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " INNER JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " & _
              " WHERE P.FECHAFIN IS NULL " & _
              " AND P.CODEMPRESA = " & codEmpresa & condiciones & _
              " ORDER BY NUMPRODUCCION "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProduccionActual)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProduccionActual
    End Function

    Public Function DsRecorrerProduccionFinalizada(ByVal codEmpresa As Long, ByVal CODPOLLO As Long, ByVal CODPOLLITO As Long, _
                                                    ByVal condiciones As String) As DataTable
        ser.Abrir(sqlc)
        Me.dtProduccionActual.Rows.Clear()
        sql = ""
        sql = " /*LOTES FINALES CON STOCK DE POLLITOS*/ " & vbCrLf & _
              " SELECT P.CODPRODUCCION, P.NUMPRODUCCION, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS SUCURSAL, " & vbCrLf & _
              " ISNULL(SL.CODSUCURSAL,0) AS CODSUCLOTE, ISNULL(RTRIM(SL.NUMSUCURSAL),'') AS NUMSUCLOTE, ISNULL(RTRIM(SL.DESSUCURSAL),'') AS SUCLOTE,  " & vbCrLf & _
              " CONVERT(VARCHAR(10), P.FECHAINICIO, 103) AS FECHAINICIO, " & vbCrLf & _
              " CONVERT(VARCHAR(10), P.FECHAFIN, 103) AS FECHAFIN, " & vbCrLf & _
              " P.FECHAINICIO AS FECHAORDEN, " & vbCrLf & _
              " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS PRODUCTO, " & vbCrLf & _
              " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS MONEDA, P.CANTIDADTRANSFERIDA AS CANTIDAD, " & vbCrLf & _
              " P.COSTOACTUAL AS COSTO, ( " & vbCrLf & _
              " /* COMPRAS */ " & vbCrLf & _
              " ISNULL((SELECT SUM(PD.CANTIDAD * PD.COSTO * PD.COTIZACION1) / P.COTIZACION1 " & vbCrLf & _
              " FROM " & tablaProduccion & "DETALLE PD " & vbCrLf & _
              " WHERE PD.CODCOMPRA IS NOT NULL " & vbCrLf & _
              " AND PD.CODPRODUCCION = P.CODPRODUCCION), 0) " & vbCrLf & _
              " - /* DEVOLUCION COMPRAS */ " & vbCrLf & _
              " ISNULL((SELECT SUM(PD.CANTIDAD * PD.COSTO * PD.COTIZACION1) / P.COTIZACION1 " & vbCrLf & _
              " FROM " & tablaProduccion & "DETALLE PD " & vbCrLf & _
              " WHERE PD.CODDEVOLUCIONCOMPRA IS NOT NULL " & vbCrLf & _
              " AND PD.CODPRODUCCION = P.CODPRODUCCION), 0) " & vbCrLf & _
              " + /* TRANSFERENCIAS INICIALES Y GASTOS */ " & vbCrLf & _
              " ISNULL((SELECT SUM(PD.CANTIDAD * PD.COSTO * PD.COTIZACION1) / P.COTIZACION1 " & vbCrLf & _
              " FROM " & tablaProduccion & "DETALLE PD " & vbCrLf & _
              " WHERE PD.CODTRANSFERENCIA IS NOT NULL " & vbCrLf & _
              " AND PD.CODPRODUCTO <> " & CODPOLLO & vbCrLf & _
              " AND PD.CODPRODUCCION = P.CODPRODUCCION), 0) " & vbCrLf & _
              " + /* AJUSTES POSITIVOS POLLITOS */ " & vbCrLf & _
              " ISNULL((SELECT SUM(PD.CANTIDAD * PD.COSTO * PD.COTIZACION1) / P.COTIZACION1 " & vbCrLf & _
              " FROM " & tablaProduccion & "DETALLE PD " & _
              " INNER JOIN AJUSTE A ON A.CODAJUSTE = PD.CODAJUSTE " & vbCrLf & _
              " WHERE PD.CODAJUSTE IS NOT NULL AND A.TIPOAJUSTE= 1 AND PD.CODPRODUCTO = " & CODPOLLITO & vbCrLf & _
              " AND PD.CODPRODUCCION = P.CODPRODUCCION), 0) " & vbCrLf & _
              " - /* AJUSTES NEGATIVOS MORTANDAD */" & vbCrLf & _
              " ISNULL((SELECT SUM(PD.CANTIDAD * PD.COSTO * PD.COTIZACION1) / P.COTIZACION1 " & vbCrLf & _
              " FROM " & tablaProduccion & "DETALLE PD " & _
              " INNER JOIN AJUSTE A ON A.CODAJUSTE = PD.CODAJUSTE " & vbCrLf & _
              " WHERE PD.CODAJUSTE IS NOT NULL AND A.TIPOAJUSTE= 0 AND PD.CODPRODUCTO =  " & CODPOLLITO & vbCrLf & _
              " AND PD.CODPRODUCCION = P.CODPRODUCCION), 0)) AS COSTOTOTAL " & vbCrLf & _
              "  FROM " & tablaProduccion & " P INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
              " INNER JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " & vbCrLf & _
              " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL " & vbCrLf & _
              " LEFT OUTER JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE " & vbCrLf & _
              " LEFT OUTER JOIN SUCURSAL SL ON SL.CODSUCURSAL = P.CODSUCLOTE " & vbCrLf & _
              " WHERE P.FECHAFIN IS NOT NULL " & vbCrLf & _
              " AND P.CODEMPRESA = " & codEmpresa & condiciones & vbCrLf & _
              " ORDER BY NUMPRODUCCION "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProduccionActual)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProduccionActual
    End Function

    Public Function DsProduccionActual(ByVal codProduccion As Long) As DataTable
        ser.Abrir(sqlc)
        Me.dtProduccionActual.Rows.Clear()
        sql = ""
        sql = " SELECT P.CANTIDADCOMPRADA, P.CANTIDADDEVUELTA, P.CANTIDADTRANSFERIDA, " & _
              " P.CANTIDADMUERTA, P.COSTOINICIAL " & _
              " FROM " & tablaProduccion & " P " & _
              " WHERE P.CODPRODUCCION = " & codProduccion
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProduccionActual)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProduccionActual
    End Function

    Public Function DsProduccionActualDetalle(ByVal codProduccion As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As DataTable
        ser.Abrir(sqlc)
        Me.dtProduccionActual.Rows.Clear()
        sql = ""
        sql = "/*COMPRA DE POLLITOS*/" & vbCrLf & _
            " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODDEVOLUCIONCOMPRA, 0) AS CODDEVOLUCIONCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, " & vbCrLf & _
            " ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " & vbCrLf & _
            " CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " & vbCrLf & _
            " 'COMPRA DE POLLITOS' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMERO, " & vbCrLf & _
            " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " & vbCrLf & _
            " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " & vbCrLf & _
            " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " & vbCrLf & _
            " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " & vbCrLf & _
            " FROM " & tablaProduccion & "DETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " & vbCrLf & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " & vbCrLf & _
            " INNER JOIN COMPRAS C ON PD.CODCOMPRA = C.CODCOMPRA " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " & vbCrLf & _
            " WHERE PD.CODPRODUCCION = " & codProduccion & vbCrLf & _
            " AND PD.CODPRODUCTO = " & CODPOLLITO & vbCrLf & _
            " UNION ALL /*TRANSFERENCIA INICIAL Agregado el 04/01/11 */" & vbCrLf & _
            " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODDEVOLUCIONCOMPRA, 0) AS CODDEVOLUCIONCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, " & vbCrLf & _
            " ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " & vbCrLf & _
            " CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " & vbCrLf & _
            " 'TRANSFERENCIA INICIAL' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, " & vbCrLf & _
            " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " & vbCrLf & _
            " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " & vbCrLf & _
            " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " & vbCrLf & _
            " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " & vbCrLf & _
            " FROM " & tablaProduccion & "DETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " & vbCrLf & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " & vbCrLf & _
            " INNER JOIN TRANFERENCIA TR ON PD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE " & vbCrLf & _
            " WHERE PD.CODPRODUCTO = " & CODPOLLITO & vbCrLf & _
            " AND PD.CODPRODUCCION = " & codProduccion & vbCrLf & _
            " UNION ALL /*DEVOLUCION DE POLLITOS*/" & vbCrLf & _
            " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODDEVOLUCIONCOMPRA, 0) AS CODDEVOLUCIONCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, " & vbCrLf & _
            " ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " & vbCrLf & _
            " CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " & vbCrLf & _
            " 'DEVOLUCION DE POLLITOS' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(DC.NUMDEVOLUCION) AS NUMERO, " & vbCrLf & _
            " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " & vbCrLf & _
            " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " & vbCrLf & _
            " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " & vbCrLf & _
            " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " & vbCrLf & _
            " FROM " & tablaProduccion & "DETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " & vbCrLf & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " & vbCrLf & _
            " INNER JOIN DEVOLUCIONCOMPRA DC ON PD.CODDEVOLUCIONCOMPRA = DC.CODDEVOLUCION " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = DC.CODCOMPROBANTE " & vbCrLf & _
            " WHERE PD.CODPRODUCCION = " & codProduccion & vbCrLf & _
            " AND PD.CODPRODUCTO = " & CODPOLLITO & vbCrLf & _
            " UNION ALL /*GASTOS VARIOS*/" & vbCrLf & _
            " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODDEVOLUCIONCOMPRA, 0) AS CODDEVOLUCIONCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, " & vbCrLf & _
            " ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " & vbCrLf & _
            " CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " & vbCrLf & _
            " 'GASTOS VARIOS' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMERO, " & vbCrLf & _
            " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " & vbCrLf & _
            " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " & vbCrLf & _
            " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " & vbCrLf & _
            " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " & vbCrLf & _
            " FROM " & tablaProduccion & "DETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " & vbCrLf & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " & vbCrLf & _
            " INNER JOIN COMPRAS C ON PD.CODCOMPRA = C.CODCOMPRA " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " & vbCrLf & _
            " WHERE PD.CODPRODUCCION = " & codProduccion & vbCrLf & _
            " AND PD.CODPRODUCTO <> " & CODPOLLITO & vbCrLf & _
            " UNION ALL /*AJUSTE POR MORTANDAD*/ " & vbCrLf & _
            " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODDEVOLUCIONCOMPRA, 0) AS CODDEVOLUCIONCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, " & vbCrLf & _
            " ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " & vbCrLf & _
            " CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " & vbCrLf & _
            " (SELECT CASE A.TIPOAJUSTE WHEN 0 THEN 'AJUSTE POR MORTANDAD' ELSE 'AJUSTE POSITIVO DE AVES' END ) " & _
            " AS TIPO, " & vbCrLf & _
            " RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(A.NUMAJUSTE) AS NUMERO, " & vbCrLf & _
            " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " & vbCrLf & _
            " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " & vbCrLf & _
            " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " & vbCrLf & _
            " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " & vbCrLf & _
            " FROM " & tablaProduccion & "DETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " & vbCrLf & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " & vbCrLf & _
            " INNER JOIN AJUSTE A ON PD.CODAJUSTE = A.CODAJUSTE " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = A.CODCOMPROBANTE " & vbCrLf & _
            " WHERE PD.CODPRODUCCION = " & codProduccion & vbCrLf & _
            " UNION ALL /*ENVIO DE BALANCEADOS*/" & vbCrLf & _
            " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODDEVOLUCIONCOMPRA, 0) AS CODDEVOLUCIONCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, " & vbCrLf & _
            " ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " & vbCrLf & _
            " CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " & vbCrLf & _
            " 'ENVIO DE BALANCEADOS' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, " & vbCrLf & _
            " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " & vbCrLf & _
            " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " & vbCrLf & _
            " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " & vbCrLf & _
            " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " & vbCrLf & _
            " FROM " & tablaProduccion & "DETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " & vbCrLf & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " & vbCrLf & _
            " INNER JOIN TRANFERENCIA TR ON PD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE " & vbCrLf & _
            " INNER JOIN PLANCUENTAS PL ON P.CUENTAMERCADERIA = PL.CODPLANCUENTA " & vbCrLf & _
            " WHERE PD.CODPRODUCTO <> " & CODPOLLO & vbCrLf & _
            " AND PD.CODPRODUCTO <> " & CODPOLLITO & vbCrLf & _
            " AND PL.TIPOCUENTA = 1 " & vbCrLf & _
            " AND PD.CODPRODUCCION = " & codProduccion & vbCrLf & _
            " UNION ALL /*ENVIO DE OTROS GASTOS*/" & vbCrLf & _
            " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODDEVOLUCIONCOMPRA, 0) AS CODDEVOLUCIONCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, " & vbCrLf & _
            " ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " & vbCrLf & _
            " CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " & vbCrLf & _
            " 'GASTOS VARIOS' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, " & vbCrLf & _
            " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " & vbCrLf & _
            " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " & vbCrLf & _
            " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " & vbCrLf & _
            " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " & vbCrLf & _
            " FROM " & tablaProduccion & "DETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " & vbCrLf & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " & vbCrLf & _
            " INNER JOIN TRANFERENCIA TR ON PD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE " & vbCrLf & _
            " INNER JOIN PLANCUENTAS PL ON P.CUENTAMERCADERIA = PL.CODPLANCUENTA " & vbCrLf & _
            " WHERE PD.CODPRODUCTO <> " & CODPOLLO & vbCrLf & _
            " AND PD.CODPRODUCTO <> " & CODPOLLITO & vbCrLf & _
            " AND PL.TIPOCUENTA = 0  " & vbCrLf & _
            " AND PD.CODPRODUCCION = " & codProduccion & vbCrLf & _
            " UNION ALL /*ENVIO AL MATADERO*/" & vbCrLf & _
            " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODDEVOLUCIONCOMPRA, 0) AS CODDEVOLUCIONCOMPRA, " & vbCrLf & _
            " ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, " & vbCrLf & _
            " ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " & vbCrLf & _
            " CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " & vbCrLf & _
            " 'ENVIO AL MATADERO' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, " & vbCrLf & _
            " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " & vbCrLf & _
            " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " & vbCrLf & _
            " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " & vbCrLf & _
            " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " & vbCrLf & _
            " FROM " & tablaProduccion & "DETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " & vbCrLf & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " & vbCrLf & _
            " INNER JOIN TRANFERENCIA TR ON PD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA " & vbCrLf & _
            " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE " & vbCrLf & _
            " WHERE PD.CODPRODUCTO = " & CODPOLLO & vbCrLf & _
            " AND PD.CODPRODUCCION = " & codProduccion & vbCrLf & _
            " ORDER BY FECHAORDEN, LINEANUMERO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProduccionActual)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProduccionActual
    End Function

    Public Function Eliminar(ByVal codProduccion As Long, ByVal numProduccion As String, _
                              ByVal codSucursal As Long, ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, _
                                ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim dt As New DataTable
            Dim r As Integer
            sql = ""
            sql = "SELECT CODAJUSTE, CODPRODUCTO, CANTIDAD FROM " & tablaProduccion & "DETALLE WHERE CODAJUSTE IS NOT NULL AND CODPRODUCCION = " & codProduccion
            dt.Clear()
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                If EliminarAjustes(codProduccion, codSucursal, codsucLote, dt) = False Then
                    myTrans.Rollback("EliminarProduccion")
                    ser.Cerrar(sqlc)
                    Return False
                End If
            End If

            sql = ""
            sql = "SELECT CODDEVOLUCIONCOMPRA AS CODDEVOLUCION, CODPRODUCTO, CANTIDAD FROM " & tablaProduccion & "DETALLE WHERE CODDEVOLUCIONCOMPRA IS NOT NULL AND CODPRODUCCION = " & codProduccion
            dt.Clear()
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                If EliminarDevoluciones(codProduccion, codSucursal, codsucLote, dt) = False Then
                    myTrans.Rollback("EliminarProduccion")
                    ser.Cerrar(sqlc)
                    Return False
                End If
            End If

            sql = ""
            sql = "SELECT CODTRANSFERENCIA, CODPRODUCTO, CANTIDAD FROM " & tablaProduccion & "DETALLE WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO = " & CODPOLLO & " AND CODPRODUCCION = " & codProduccion
            dt.Clear()
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Dim codSucursalDestino As Long = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", dt.Rows(r).Item("CODTRANSFERENCIA"), codEmpresa)
                If EliminarTransferencias(codProduccion, codSucursal, codSucursalDestino, codsucLote, dt, CODPOLLITO, CODPOLLO) = False Then
                    myTrans.Rollback("EliminarProduccion")
                    ser.Cerrar(sqlc)
                    Return False
                End If
            End If

            sql = ""
            sql = "DELETE FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM " & tablaProduccion & " WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0 WHERE CANTIDAD < 0 AND CODSUCURSAL = " & codSucursal
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarProduccion")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function EliminarDevolucionCompra(ByVal codProduccion As Long, ByVal codDevolucionCompra As Long, ByVal cantidad As String, _
                                            ByVal numProduccion As String, _
                                            ByVal codSucursal As Long, ByVal sucursal As String, ByVal codUsuario As Long, _
                                            ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@cantidad", Numero(cantidad))

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & CODPOLLITO & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE " & tablaProduccion & " SET CANTIDADDEVUELTA = CANTIDADDEVUELTA - @cantidad, CANTIDADACTUAL = CANTIDADACTUAL + @cantidad  WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            sql = ""
            sql = "DELETE FROM DEVOLUCIONCOMPRADETALLE WHERE CODDEVOLUCION = " & codDevolucionCompra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM DEVOLUCIONCOMPRA WHERE CODDEVOLUCION = " & codDevolucionCompra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODDEVOLUCIONCOMPRA = " & codDevolucionCompra
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function EliminarGasto(ByVal codProduccion As Long, ByVal codCompra As Long, ByVal numProduccion As String, _
                                ByVal codSucursal As Long, ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, _
                                ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            Try
                sql = ""
                sql = "UPDATE " & tablaProduccion & " SET COSTOACTUAL = COSTOACTUAL - " & _
                "(SELECT SUM((CANTIDAD * COSTO / CANTIDADFECHA)) FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODCOMPRA = " & codCompra & ")" & _
                "WHERE CODPRODUCCION = " & codProduccion
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & _
                "(SELECT SUM((CANTIDAD * COSTO / CANTIDADFECHA)) FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODCOMPRA = " & codCompra & ")" & _
                "WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = " & codsucLote & " AND CODSUCURSAL = " & codSucursal
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Este gasto no será tenido en cuenta para reponer el costo debido a que no hay pollitos en producción", MsgBoxStyle.Information, "Elimar línea")
            End Try
            sql = ""
            sql = "DELETE FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODCOMPRA = " & codCompra
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function EliminarGastoTransferido(ByVal codProduccion As Long, ByVal codTransferencia As Long, ByVal numProduccion As String, _
                                ByVal codSucursal As Long, ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, _
                                ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Try
                sql = ""
                sql = "UPDATE " & tablaProduccion & " SET COSTOACTUAL = COSTOACTUAL - " & _
                "(SELECT SUM((CANTIDAD * COSTO / CANTIDADFECHA)) FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " & codTransferencia & ")" & _
                "WHERE CODPRODUCCION = " & codProduccion
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & _
                "(SELECT SUM((CANTIDAD * COSTO / CANTIDADFECHA)) FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " & codTransferencia & ")" & _
                "WHERE CODPRODUCTO = " & CODPOLLITO & "  AND CODSUCLOTE = " & codsucLote & " AND CODSUCURSAL = " & codSucursal
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Este gasto no será tenido en cuenta para reponer el costo debido a que no hay pollitos en producción", MsgBoxStyle.Information, "Elimar línea")
            End Try

            sql = ""
            sql = "DELETE FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " & codTransferencia
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function EliminarMortandad(ByVal codProduccion As Long, ByVal codAjuste As Long, ByVal cantidad As String, _
                                        ByVal numProduccion As String, _
                                        ByVal codSucursal As Long, ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, _
                                        ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@cantidad", Numero(cantidad))

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & CODPOLLITO & _
            " AND CODSUCLOTE = " & codsucLote & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE " & tablaProduccion & " SET CANTIDADMUERTA = CANTIDADMUERTA - @cantidad, CANTIDADACTUAL = CANTIDADACTUAL + @cantidad  WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            sql = ""
            sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & codAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM AJUSTE WHERE CODAJUSTE = " & codAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODAJUSTE = " & codAjuste
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function EliminarAjustePositivo(ByVal codProduccion As Long, ByVal codAjuste As Long, ByVal cantidad As String, _
                                        ByVal numProduccion As String, _
                                        ByVal codSucursal As Long, ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, _
                                        ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@cantidad", Numero(cantidad))

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & CODPOLLITO & _
            " AND CODSUCLOTE = " & codsucLote & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE " & tablaProduccion & " SET CANTIDADACTUAL = CANTIDADACTUAL - @cantidad" & _
            "   , CANTIDADCOMPRADA = CANTIDADCOMPRADA - @cantidad" & _
            "   WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            sql = ""
            sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & codAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM AJUSTE WHERE CODAJUSTE = " & codAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODAJUSTE = " & codAjuste
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Ajuste positivo - Producción Nº " & numProduccion, _
                                    sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function EliminarEnvioBalanceado(ByVal codProduccion As Long, ByVal codTransferencia As Long, ByVal numProduccion As String, _
                                ByVal codSucursal As Long, ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, _
                                ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            sql = "UPDATE " & tablaProduccion & " SET COSTOACTUAL = COSTOACTUAL - " & _
            "(SELECT SUM((CANTIDAD * COSTO / CANTIDADFECHA)) FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " & codTransferencia & ")" & _
            "WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & _
            "(SELECT SUM((CANTIDAD * COSTO / CANTIDADFECHA)) FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " & codTransferencia & ")" & _
            "WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = " & codsucLote & " AND CODSUCURSAL = " & codSucursal
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " & codTransferencia
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function EliminarEnvioMatadero(ByVal codProduccion As Long, ByVal codsuclote As Long, ByVal codTransferencia As Long, ByVal cantidad As String, _
                                        ByVal numProduccion As String, _
                                        ByVal codSucursal As Long, ByVal sucursal As String, ByVal codUsuario As Long, _
                                        ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            Dim codSucursalDestino As Long
            Dim electronica As Long = funcion.ExecuteScalar("SELECT ISNULL(ELECTRONICO,0) AS ELECTRONICO FROM TIPOCOMPROBANTE WHERE CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codTransferencia & ")")

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@cantidad", Numero(cantidad))

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad WHERE CODSUCURSAL = " & codSucursal & " AND CODSUCLOTE = " & codsuclote & " AND CODPRODUCTO = " & CODPOLLO & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            codSucursalDestino = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad WHERE CODSUCLOTE IS NULL AND CODSUCURSAL = " & codSucursalDestino & " AND CODPRODUCTO = " & CODPOLLO & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = 0 WHERE CODSUCLOTE IS NULL AND CODSUCURSAL = " & codSucursalDestino & " AND CODPRODUCTO = " & CODPOLLO & " AND CANTIDAD = 0 "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE " & tablaProduccion & " SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA - @cantidad WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            If electronica <> 1 Then
                sql = ""
                sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codTransferencia & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codTransferencia & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            sql = "DELETE FROM " & tablaProduccion & "DETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " & codTransferencia
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Eliminar envio, Producción Nº " & numProduccion, sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Procesar(ByVal codProduccion As Long, ByVal numProduccion As String, _
                                ByVal CODPOLLO As Long, ByVal CODPOLLITO As Long, ByVal cantidad As String, _
                                ByVal costoActual As String, ByVal fecha As String, _
                                ByVal codSucursal As Long, ByVal sucursal As String, ByVal codLote As String, _
                                ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProcesarProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")

            costoActual = costoActual.Replace(".", "")
            costoActual = costoActual.Replace(",", ".")
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@cantidad", Numero(cantidad))
            cmd.Parameters.AddWithValue("@costoActual", Numero(costoActual))
            cmd.Parameters.AddWithValue("@codLote", Long.Parse(codLote.Trim(), System.Globalization.CultureInfo.InvariantCulture))

            sql = ""
            sql = " UPDATE " & tablaProduccion & " SET CANTIDADACTUAL = CANTIDADACTUAL - @cantidad" & _
                "       WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            If fecha.Equals("") = False Then
                sql = ""
                sql = " UPDATE " & tablaProduccion & " SET FECHAFIN = @fecha" & _
                    "       WHERE CODPRODUCCION = " & codProduccion
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@fecha", fecha)
                cmd.ExecuteNonQuery()
                cmd.Parameters.RemoveAt("@fecha")
            End If
            sql = ""
            sql = " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad" & _
                "       WHERE CODPRODUCTO = " & CODPOLLITO & _
                "       AND CODSUCURSAL = " & codSucursal & _
                "       AND CODSUCLOTE = @codLote"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = " IF EXISTS(SELECT CANTIDAD" & _
                "        FROM PRODUCTOSUCURSAL" & _
                "        WHERE CODPRODUCTO = " & CODPOLLO & _
                "       AND CODSUCLOTE = @codLote" & _
                "       AND CODSUCURSAL = " & codSucursal & ")" & _
                "       BEGIN" & _
                "            UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad," & _
                "            COSTOPPALCIERRE = @costoActual" & _
                "           WHERE CODPRODUCTO = " & CODPOLLO & _
                "           AND CODSUCURSAL = " & codSucursal & _
                "           AND CODSUCLOTE = @codLote" & _
                "       END" & _
                "        ELSE" & _
                "        BEGIN" & _
                "            INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, COSTOPPALCIERRE,CODSUCLOTE, FECGRA ) " & _
                "          VALUES(" & CODPOLLO & ", " & codSucursal & ", @cantidad, 0, @costoActual, @codLote, GETDATE())" & _
                "        END "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, _
                                    sucursal, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("ProcesarProduccion")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function EliminarAjustes(ByVal codigoProduccion As Long, _
                ByVal codigoSucursal As Long, ByVal codsucLote As Long, ByVal detalles As DataTable) As Boolean
        Try
            Dim r As Long
            Dim cantidad As String
            Dim codAjuste As Long
            For r = 0 To detalles.Rows.Count - 1 Step 1
                cantidad = detalles.Rows(r).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + (CASE WHEN (SELECT TIPOAJUSTE FROM AJUSTE WHERE CODAJUSTE = " & detalles.Rows(r).Item("CODAJUSTE") & ") = 1 THEN -1 ELSE 1 END) * " & cantidad & _
                " WHERE CODSUCURSAL = " & codigoSucursal & " AND CODPRODUCTO = " & detalles.Rows(r).Item("CODPRODUCTO") & _
                " AND CODSUCLOTE = " & codsucLote & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                codAjuste = detalles.Rows(r).Item("CODAJUSTE")
                sql = ""
                sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & codAjuste & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "DELETE FROM AJUSTE WHERE CODAJUSTE = " & codAjuste & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next r
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        Finally
        End Try
    End Function

    Public Function EliminarDevoluciones(ByVal codigoProduccion As Long, _
            ByVal codigoSucursal As Long, ByVal codsucLote As Long, ByVal detalles As DataTable) As Boolean
        Try
            Dim r As Long
            Dim cantidad As String
            Dim codDevolucion As Long
            For r = 0 To detalles.Rows.Count - 1 Step 1
                cantidad = detalles.Rows(r).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & codigoSucursal & " AND CODPRODUCTO = " & detalles.Rows(r).Item("CODPRODUCTO") & _
                " AND CODSUCLOTE = " & codsucLote & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                codDevolucion = detalles.Rows(r).Item("CODDEVOLUCION")
                sql = ""
                sql = "DELETE FROM DEVOLUCIONCOMPRADETALLE WHERE CODDEVOLUCION = " & codDevolucion & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "DELETE FROM DEVOLUCIONCOMPRA WHERE CODDEVOLUCION = " & codDevolucion & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next r
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        Finally
        End Try
    End Function

    Public Function EliminarTransferencias(ByVal codigoProduccion As Long, ByVal sucursalOrigen As Long, _
                      ByVal sucursalDestino As Long, ByVal codsucLote As Long, ByVal detalles As DataTable, _
                        ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Try
            Dim r As Integer
            Dim cantidad As String
            Dim codTransferencia As Long
            Dim electronica As Long
            For r = 0 To detalles.Rows.Count - 1 Step 1
                cantidad = detalles.Rows(r).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                electronica = funcion.ExecuteScalar("SELECT ISNULL(ELECTRONICO,0) AS ELECTRONICO FROM TIPOCOMPROBANTE WHERE CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & detalles.Rows(r).Item("CODTRANSFERENCIA") & ")")
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & sucursalOrigen & " AND CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = " & codsucLote
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "SELECT SUCURSALDESTINO FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & detalles.Rows(r).Item("CODTRANSFERENCIA")
                cmd.CommandText = sql
                sucursalDestino = cmd.ExecuteScalar()

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & sucursalDestino & " AND CODPRODUCTO = " & detalles.Rows(r).Item("CODPRODUCTO") & " AND CODSUCLOTE IS NULL "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                codTransferencia = detalles.Rows(r).Item("CODTRANSFERENCIA")
                If electronica <> 1 Then
                    sql = ""
                    sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codTransferencia & " "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    sql = ""
                    sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codTransferencia & " "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next r
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        Finally
        End Try
    End Function

    Public Function ReestablecerProduccion(ByVal codProduccion As Long, ByVal numProduccion As String, _
                                ByVal codSucursal As Long, ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, _
                                ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal cantidad As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ReestablecerProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE " & tablaProduccion & " SET FECHAFIN = NULL WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@cantidad", Numero(cantidad))

            sql = ""
            sql = "UPDATE " & tablaProduccion & " SET CANTIDADACTUAL = @cantidad WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCLOTE = " & codsucLote & " AND CODSUCURSAL = " & codSucursal
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = " & codsucLote & " AND CODSUCURSAL = " & codSucursal
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Producción actual de Pollos", "Restablecer con envio, Producción Nº " & numProduccion, sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("ReestablecerProduccion")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function ReestablecerProduccionSinTransferencia(ByVal codProduccion As Long, ByVal numProduccion As String, _
                                ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ReestablecerProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE " & tablaProduccion & " SET FECHAFIN = NULL WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Restablecer sin eliminar envio, Producción Nº " & numProduccion, "", 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("ReestablecerProduccion")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function DevolverProduccion(ByVal codProduccion As Long, ByVal numProduccion As String, _
                                ByVal CODPOLLO As Long, ByVal CODPOLLITO As Long, ByVal cantidad As String, _
                                ByVal codSucursal As Long, ByVal sucursal As String, _
                                ByVal codsucLote As String, _
                                ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DevolverProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@cantidad", Numero(cantidad))
            cmd.Parameters.AddWithValue("@codsucLote", Long.Parse(codsucLote.Trim(), System.Globalization.CultureInfo.InvariantCulture))

            sql = ""
            sql = " UPDATE " & tablaProduccion & " SET CANTIDADACTUAL = CANTIDADACTUAL + @cantidad" & _
                "       WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad" & _
                "       WHERE CODPRODUCTO = " & CODPOLLITO & _
                "       AND CODSUCLOTE = @codsucLote" & _
                "       AND CODSUCURSAL = " & codSucursal
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad" & _
                "       WHERE CODPRODUCTO = " & CODPOLLO & _
                "       AND CODSUCLOTE = @codsucLote" & _
                "       AND CODSUCURSAL = " & codSucursal
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, _
                                    sucursal, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("DevolverProduccion")
            Catch ex2 As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
