Imports System.Data.SqlClient

Partial Public Class EntregaMercaderia

#Region "Buscador de Entrega - Recepciones"

    Public Function drDetalleRemision2(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        If tipo = 0 Then
            sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, 
RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, 
P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, 
isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA,
isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA,
isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA
FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P
WHERE VD.CODVENTA=VE.CODVENTA
AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=" & codigo_venta & " order by VD.LINEANUMERO "
        Else
            sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, 
RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, 
P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, 
isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA,
isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA,
isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA
FROM PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P
WHERE  VD.CODPRESUPUESTO=VE.CODPRESUPUESTO
AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=" & codigo_venta & " order by VD.LINEANUMERO "
        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function
#End Region

#Region "Compara Temporal - Real"

    Public Function Producto_Ventas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT   RTRIM (STR (VD.CANTIDADVENTA,15,2))  AS CANTIDADVENTA FROM VENTASDETALLE VD WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND VD.CODVENTA = " & codigo_venta & " "
        Try

            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try
    End Function

    Public Function Producto_Orden(ByVal codigo_de_producto As Long, ByVal codigo_orden As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select isnull(OTD.CANTIDAD, 0) as CANTIDADORDEN from ORDENTRANSFERDETALLE OTD where OTD.CODPRODUCTO = " & codigo_de_producto & " and OTD.CODORDENTRANSFER = " & codigo_orden & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim Cantidad As Decimal
            While dr.Read
                Cantidad = dr.Item("CANTIDADORDEN")
            End While
            dr.Close()
            Return Cantidad
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function drTotalVentas(ByVal codigo_empresa As Long, ByVal CodVenta As Long, ByVal CodProducto As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT VE.CODENTREGA, VE.CODSUCURSAL,RTRIM (S.DESSUCURSAL)AS DESSUCURSAL, 
 ISNULL(CAST(VE.NUMREMISION AS VARCHAR(18)),'') AS NUMREMISION,ISNULL(CAST(RTRIM(VE.NUMORPREPARACION) AS VARCHAR(18)),'') AS NROORDEN,
 CONVERT (VARCHAR (10),VE.FECHAENTREGA,103) AS FECHAENTREGA, STR (VE.CANTIDAD,15,2) AS CANTIDAD , /*ISNULL(R.NUMREPARTO,'') AS NUMREPARTO*/   isnull((Select MAX(R.NUMREPARTO) AS NUM  from REPARTO R
 INNER JOIN REPARTODETALLE RD ON R.CODREPARTO = RD.CODREPARTO WHERE RD.CODVENTA = VE.CODVENTA   
 AND RD.CODPRODUCTO = VE.CODPRODUCTO ), 0) NUMREPARTO
 FROM VENTASENTREGA VE 
 INNER JOIN SUCURSAL S ON S.CODSUCURSAL = VE.CODSUCURSAL 
 --LEFT OUTER JOIN REPARTODETALLE RD ON RD.CODVENTA = VE.CODVENTA 
 --AND RD.CODPRODUCTO = VE.CODPRODUCTO 
 --LEFT OUTER JOIN REPARTO R ON R.CODREPARTO = RD.CODREPARTO 
 WHERE VE.CODVENTA = " & CodVenta & " And VE.CODPRODUCTO = " & CodProducto & " And VE.CODEMPRESA = " & codigo_empresa & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
        Finally
        End Try
    End Function

    Public Function Entrega_Ventas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT ISNULL(MAX(VD.CANTIDADVENTA)-ISNULL(SUM(VE.CANTIDAD),0),0) AS PENDIENTE FROM VENTASDETALLE VD " & _
              " LEFT OUTER JOIN VENTASENTREGA VE ON VD.CODPRODUCTO = VE.CODPRODUCTO AND VD.CODVENTA = VE.CODVENTA " & _
              " WHERE VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim Cantidad As String
            While dr.Read
                Cantidad = dr.Item("PENDIENTE")
            End While
            dr.Close()
            Return Cantidad
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function Entrega_OrdenPreparacion(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal nroorden As String) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT ISNULL(SUM(VE.CANTIDAD),0) AS PENDIENTE FROM VENTASDETALLE VD " & _
              " LEFT OUTER JOIN ORDENPREPARACION VE ON VD.CODPRODUCTO = VE.CODPRODUCTO AND VD.CODVENTA = VE.CODVENTA " & _
              " WHERE ISNULL(VE.CODENTREGA,0)=0 AND VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & " AND VE.NUMORPREPARACION=@nroorden "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@nroorden", If(nroorden, ""))
            dr = cmd.ExecuteReader
            Dim Cantidad As String
            While dr.Read
                Cantidad = dr.Item("PENDIENTE")
            End While
            dr.Close()
            Return Cantidad
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function PrepPenEnOrdenPreparacion(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal nroorden As String) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT ISNULL(MAX(VE.CANTIDADPREPARAR)-ISNULL(SUM(VE.CANTIDAD),0),0) AS PENDIENTE FROM VENTASDETALLE VD " & _
              " LEFT OUTER JOIN ORDENPREPARACION VE ON VD.CODPRODUCTO = VE.CODPRODUCTO AND VD.CODVENTA = VE.CODVENTA " & _
              " WHERE ISNULL(VE.CODENTREGA,0)=0 AND VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & " AND VE.NUMORPREPARACION=@nroorden "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@nroorden", If(nroorden, ""))
            dr = cmd.ExecuteReader
            Dim Cantidad As String
            While dr.Read
                Cantidad = dr.Item("PENDIENTE")
            End While
            dr.Close()
            Return Cantidad
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    Public Function Entrega_OrdenT(ByVal codigo_de_producto As Long, ByVal codigo_orden As Long) As String

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select isnull(sum(VE.CANTIDAD), 0) as ORDENENTREGADA 
from VENTASENTREGA VE where VE.CODORDENTRANSFER = " & codigo_orden & " and VE.CODPRODUCTO = " & codigo_de_producto & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim Cantidad As String
            While dr.Read
                Cantidad = dr.Item("ORDENENTREGADA")
            End While
            dr.Close()
            Return Cantidad
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function Entrega_Suc(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT  isnull((Select RTRIM(MAX(S.NUMSUCURSAL)) AS DESSUC from VENTASENTREGA EM, SUCURSAL S,VENTASDETALLE VD  where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO AND EM.CODSUCURSAL = S.CODSUCURSAL AND EM.CODPRODUCTO =" & codigo_de_producto & " AND EM.CODVENTA = " & codigo_venta & "), '') as DESCRISUCURSALENTREGA  "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim suc As String
            While dr.Read
                suc = dr.Item("DESCRISUCURSALENTREGA")
            End While
            Return suc
        Catch ex As Exception
        Finally
        End Try
    End Function

    Public Function Total_Ventas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT STR (VD.CANTIDADVENTA,15,2) AS CANTIDADVENTA FROM VENTASDETALLE VD WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND VD.CODVENTA = " & codigo_venta & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim Cantidad As Decimal
            While dr.Read
                Cantidad = dr.Item("CANTIDADVENTA")
            End While
            Return Cantidad
        Catch ex As Exception
        Finally
        End Try
    End Function
#End Region

#Region "29/10/2010"


    'Carga los comprobantes a ser seleccionados para generar los remisiones
    Public Function CargarComprobantes(ByVal codigo_empresa As Long, ByVal condicion As String) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, V.FECHAVENTA, ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, " & _
              "ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, ISNULL(V.TOTALIVA, 0) AS TOTALIVA, ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, " & _
              "ISNULL(V.COTIZACION1, 0) AS COTIZACION1, ISNULL(V.COTIZACION2, 0) AS COTIZACION2, V.NUMVENTA, V.FECGRA, " & _
              "ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
              "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, " & _
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO " & _
              "FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VD " & _
              "WHERE V.CODEMPRESA = " & codigo_empresa & " AND V.CODCLIENTE = C.CODCLIENTE " & _
              "AND V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND V.CODSUCURSAL = S.CODSUCURSAL " & _
              "AND V.CODVENDEDOR = VD.CODVENDEDOR AND V.ESTADO = 9 "
        sql += condicion
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Finally
        End Try
    End Function

    Public Function DevuelveMoneda(ByVal codVenta As Long) As Long
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Dim nMoneda As Long

        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta & ""

        cmd.Connection = cnn
        cmd.CommandText = sql
        Try
            dr = cmd.ExecuteReader
            While dr.Read
                nMoneda = dr.Item("CODMONEDA")
                Exit While
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
        Return nMoneda

    End Function

    Public Function TotalgeneralEntregado(ByVal codigo_de_producto As Long, ByVal CodEmpresa As Long, Optional ByVal Sucursal As String = "") As Decimal
        Dim Suc As String
        If Sucursal <> "" Then
            Suc = "AND V.CODSUCURSAL = @sucursal"
        End If
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(CAST(SUM (VD.CANTIDAD) AS decimal(18,2)),0) AS ENTREGADATOTAL " & _
              "FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO = " & codigo_de_producto & "  " & _
              " AND V.CODVENTA=VD.CODVENTA AND V.CODEMPRESA = " & CodEmpresa & "  " & _
              " " & Suc & " "

        Try
            cmd = New SqlCommand(sql, cnn)
            If Sucursal <> "" Then
                cmd.Parameters.AddWithValue("@sucursal", Sucursal)
            End If
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim totentre As String = Math.Round(dr.Item("ENTREGADATOTAL"), 2)
                TotalgeneralEntregado = totentre
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception
        Finally
        End Try
    End Function

    Public Function TotalgeneralVendido(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, Optional ByVal SUCURSAL As String = "") As Decimal
        Dim Suc As String
        If SUCURSAL <> "" Then
            Suc = "AND V.CODSUCURSAL = @sucursal"
        End If
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(CAST(SUM (VD.CANTIDADVENTA)AS decimal (18,2)),0) AS CANTIDADVENTA FROM VENTASDETALLE VD, ventas v " & _
              " WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND V.CODEMPRESA = " & codigo_empresa & " " & _
              " AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0  " & Suc & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            If SUCURSAL <> "" Then
                cmd.Parameters.AddWithValue("@sucursal", SUCURSAL)
            End If
            dr = cmd.ExecuteReader
            Dim Cantidad As Decimal
            While dr.Read
                Cantidad = Math.Round(dr.Item("CANTIDADVENTA"), 2)
            End While
            dr.Close()
            Return Cantidad
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function UltimoNumeroRemision(ByVal codEmpresa As Long) As String
        Dim ultimoNumero As Long

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMREMISION AS NUMERIC(18))), 0) AS ULTIMO FROM VENTASENTREGA WHERE  CODEMPRESA = " & codEmpresa & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                ultimoNumero = dr.Item("ULTIMO")
            End While

        Catch ex As Exception
            Throw
        Finally
            dr.Close()
            ser.Cerrar(cnn)
        End Try
        Return ultimoNumero
    End Function

    '22_-_Integrando_Reparto
    Public Function BuscaChofer(ByVal cod_vehiculo As Long, ByVal CODEMPRESA As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = " SELECT  RTRIM(C.NUMCHOFER) AS NUMCHOFER,RTRIM(C.DESCHOFER) AS DESCHOFER, " & _
              " RTRIM (V.CODCHOFER) AS CODCHOFER  FROM  CHOFERES C, " & _
              " VEHICULOS V WHERE  V.CODVEHICULO = " & cod_vehiculo & " AND V.CODCHOFER = C.CODCHOFER AND V.CODEMPRESA = " & CODEMPRESA & " "

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function

    Public Function DsRecorrerDescripcionRemision(ByVal codigo_de_busqueda As String, ByVal codigo_empresa As Long, ByVal codigo_comprobante As Long, ByVal fechaEntrega As String) As DataSet

        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = " SELECT  P.CODIGOBARRA,P.DESPRODUCTO AS DESPRODUCTO, ROUND(V.CANTIDAD,2) AS CANTIDAD " & _
              " FROM VENTASENTREGA V,PRODUCTOS P" & _
              " WHERE V.CODPRODUCTO = P.CODPRODUCTO " & _
              " AND V.NUMREMISION = @numremision " & _
              " AND V.CODEMPRESA = " & codigo_empresa & " AND V.CODCOMPROBANTE = " & codigo_comprobante & " AND V.FECHAENTREGA = @fechaentrega "

        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@numremision", If(codigo_de_busqueda, ""))
        da.SelectCommand.Parameters.AddWithValue("@fechaentrega", If(fechaEntrega, ""))
        ds = New DataSet

        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

#End Region

End Class
