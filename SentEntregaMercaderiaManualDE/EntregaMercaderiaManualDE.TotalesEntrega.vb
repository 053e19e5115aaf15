Imports System
Imports BD
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class EntregaMercaderiaManualDE
    Public Function Producto_TotalEnt(ByVal codigo_venta As Long, ByVal codigo_de_producto As Long, ByVal CodEmpresa As Long, ByVal TIPO As Long) As String
        Dim EntPro As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""

        sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL FROM REMISION RE " & vbCrLf & _
        "INNER JOIN REMISIONDETALLE VD ON VD.CODREMISION=RE.CODREMISION" & vbCrLf & _
        "WHERE RE.CODVENTA= " & codigo_venta & " AND VD.CODPRODUCTO= " & codigo_de_producto & " AND RE.CODEMPRESA = " & CodEmpresa & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()
            Try
                dr.Read()
                EntPro = dr.Item("ENTREGADATOTAL")
                Return EntPro
            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(cnn)

            End Try
        Catch ex As Exception

        End Try

    End Function
    Public Function Producto_Ventas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()

        sql = ""
        If tipo = 0 Then
            sql = "SELECT   RTRIM (STR (VD.CANTIDADVENTA,15,2))  AS CANTIDADVENTA FROM VENTASDETALLE VD WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND VD.CODVENTA = " & codigo_venta & " "
        Else
            sql = "SELECT   RTRIM (STR (VD.CANTIDAD,15,2))  AS CANTIDADVENTA FROM PRESUPUESTOVENTASDETALLE VD WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND VD.CODPRESUPUESTO = " & codigo_venta & " "

        End If

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
        End Try

    End Function
    Public Function drTotalVentas(ByVal codigo_empresa As Long, ByVal CodVenta As Long, ByVal CodProducto As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()

        sql = ""
        sql = " SELECT VE.CODENTREGA, VE.CODSUCURSAL,ISNULL(RTRIM(VE.NUMENTREGA),'')AS NUMREMISION,RTRIM (S.DESSUCURSAL)AS DESSUCURSAL, CONVERT (VARCHAR (10),VE.FECHAENTREGA,103) AS FECHAENTREGA, STR (VE.CANTIDAD,15,2) AS CANTIDAD      FROM VENTASENTREGA VE, SUCURSAL S   WHERE VE.CODVENTA = " & CodVenta & " And VE.CODPRODUCTO = " & CodProducto & " And VE.CODEMPRESA = " & codigo_empresa & "  AND VE.CODSUCURSAL =S.CODSUCURSAL "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
        End Try
    End Function

    Function Entrega_Ventas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal tipo As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        Dim EntPro As String
        Dim Pendi As String
        sql = ""
        sql = " SELECT ISNULL(STR(((SELECT VD.CANTIDADVENTA FROM VENTASDETALLE VD WHERE VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & " ) - (SELECT ISNULL ((sum (VE.CANTIDAD)),0)FROM REMISIONDETALLE VE,REMISION R WHERE R.CODREMISION=VE.CODREMISION AND VE.CODPRODUCTO =" & codigo_de_producto & "  AND R.CODVENTA = " & codigo_venta & ")),15,2),0)as PENDIENTE"

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                Pendi = dr.Item("PENDIENTE")
            End While
            dr.Close()

            EntPro = Pendi
            Return EntPro

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function BuscarConfiguracion(ByVal Codigo_Empresa As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()

        sql = ""
        sql = "SELECT V.CODCONFIG, V.CODEMPRESA, isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA, " & _
        " isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO, " & _
        " isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE, " & _
        " isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO, " & _
        " isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO" & _
        "/*, " & _
        " isnull(V.PORCINTERESCRED, 0) as PORCINTERESCRED --no existe el campo de PORINTERESCRED*/" & _
        " FROM VENTASCONFIG V" & _
        " WHERE V.CODEMPRESA = " & Codigo_Empresa & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)

        End Try
    End Function
    Public Function Producto_Sucursal(ByVal codigo_de_producto As String, ByVal codigo_sucursal As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()

        sql = ""

        sql = "SELECT ISNULL(PS.CANTIDAD,0) AS CANTIDAD FROM PRODUCTOSUCURSAL PS, SUCURSAL S WHERE PS.CODPRODUCTO = @CODPRODUCTO AND PS.CODSUCURSAL = '" & codigo_sucursal & "' AND PS.CODSUCURSAL = S.CODSUCURSAL "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(codigo_de_producto, ""))
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
        End Try

    End Function
    Function Entrega_Suc(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        Dim EntPro As String
        Dim Pendi As String
        sql = ""
        sql = " SELECT  isnull((Select RTRIM(MAX(S.NUMSUCURSAL)) AS DESSUC  from VENTASENTREGA EM, SUCURSAL S,VENTASDETALLE VD  where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO AND EM.CODSUCURSAL = S.CODSUCURSAL AND EM.CODPRODUCTO =" & codigo_de_producto & "  AND EM.CODVENTA = " & codigo_venta & "  ), ' ') as DESCRISUCURSALENTREGA  "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                Pendi = dr.Item("DESCRISUCURSALENTREGA")
            End While
            dr.Close()
            EntPro = Pendi
            Return EntPro

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function Total_Ventas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT STR (VD.CANTIDADVENTA,15,2) AS CANTIDADVENTA FROM VENTASDETALLE VD WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND VD.CODVENTA = " & codigo_venta & " "
        Dim Pendi As Decimal
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                Pendi = dr.Item("CANTIDADVENTA")
            End While
            dr.Close()

            Return Pendi

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function CargarComprobantes(ByVal codigo_empresa As Long, ByVal condicion As String) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, " & _
        "V.CODSUCURSAL, V.FECHAVENTA, ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, " & _
        "ISNULL(V.TOTALIVA, 0) AS TOTALIVA, ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, ISNULL(V.COTIZACION1, 0) AS COTIZACION1, " & _
        "ISNULL(V.COTIZACION2, 0) AS COTIZACION2, V.NUMVENTA, V.FECGRA, ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, " & _
        "V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
        "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
        "ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
        "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
        "ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO" & _
        " FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, " & _
        "TIPOCOMPROBANTE TC, VENDEDOR VD" & _
        " WHERE V.CODEMPRESA = " & codigo_empresa & " AND V.CODCLIENTE = C.CODCLIENTE " & _
        "AND V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODVENDEDOR = VD.CODVENDEDOR AND V.ESTADO = 9 "

        sql = sql & condicion

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Finally
        End Try
    End Function
    Public Function DevuelveMoneda(ByVal codVenta As Long) As Long
        Dim drMone As SqlDataReader
        Dim cmdMone As New SqlCommand
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()

        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta & ""
        cmdMone.Connection = cnn
        cmdMone.CommandText = sql
        Try
            drMone = cmdMone.ExecuteReader
            While drMone.Read
                Return CLng(drMone.Item("CODMONEDA"))
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If drMone IsNot Nothing Then drMone.Close()
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function TotalgeneralEntregado(ByVal codigo_de_producto As Long, ByVal CodEmpresa As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir()
        Dim Total As Decimal
        Dim Tot As String
        sql = ""

        sql = "SELECT ISNULL(SUM (VD.CANTIDAD),0) AS ENTREGADATOTAL" & _
      " FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO = " & codigo_de_producto & "  " & _
      " AND V.CODVENTA=VD.CODVENTA AND V.CODEMPRESA = " & CodEmpresa & "  "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()
            Try
                dr.Read()
                Tot = Math.Round(dr.Item("ENTREGADATOTAL"), 2)
                Total = Tot
                Return Total
            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(cnn)

            End Try
        Catch ex As Exception

        End Try

    End Function
    Public Function TotalgeneralVendido(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir()
        Dim Total As Decimal
        Dim Tot As Decimal
        sql = ""
        sql = "SELECT ISNULL(SUM (VD.CANTIDADVENTA),0) AS CANTIDADVENTA FROM VENTASDETALLE VD, ventas v " & _
         " WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND V.CODEMPRESA = " & codigo_empresa & "  AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                Tot = Math.Round(dr.Item("CANTIDADVENTA"), 2)
                Total = Tot
            End While
            dr.Close()

            Return Total

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function BuscaChofer(ByVal cod_vehiculo As Long, ByVal CODEMPRESA As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = " SELECT  RTRIM(C.NUMCHOFER) AS NUMCHOFER," & _
                                   "RTRIM(C.DESCHOFER) AS DESCHOFER, " & _
                                    " RTRIM (V.CODCHOFER) AS CODCHOFER  FROM " & _
                                    " CHOFERES C, " & _
                                    " VEHICULOS V WHERE " & _
                                    " V.CODVEHICULO = " & cod_vehiculo & " AND V.CODCHOFER = C.CODCHOFER AND V.CODEMPRESA = " & CODEMPRESA & " "

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds

    End Function
    Public Function Producto_Orden(ByVal codigo_de_producto As Long, ByVal codigo_orden As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir()

        sql = ""
        sql = "select isnull(OTD.CANTIDAD, 0) as CANTIDADORDEN from ORDENTRANSFERDETALLE OTD where OTD.CODPRODUCTO = " & codigo_de_producto & " and OTD.CODORDENTRANSFER = " & codigo_orden & " "
        Dim Pendi As Decimal
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                Pendi = dr.Item("CANTIDADORDEN")
            End While
            dr.Close()

            Return Pendi

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function drDetalleRemision2(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " & vbCrLf & _
        "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf & _
        "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, " & vbCrLf & _
        "isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," & vbCrLf & _
        "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," & vbCrLf & _
        "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" & vbCrLf & _
        "FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P" & vbCrLf & _
        "WHERE VD.CODVENTA=VE.CODVENTA" & vbCrLf & _
        "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=" & codigo_venta & " order by VD.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        End Try
    End Function
    Function Entrega_OrdenT(ByVal codigo_de_producto As Long, ByVal codigo_orden As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        Dim EntPro As String
        Dim Pendi As String
        sql = ""
        sql = "select isnull(sum(VE.CANTIDAD), 0) as ORDENENTREGADA " & vbCrLf & _
        "from VENTASENTREGA VE where VE.CODORDENTRANSFER = " & codigo_orden & " and VE.CODPRODUCTO = " & codigo_de_producto & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                Pendi = dr.Item("ORDENENTREGADA")
            End While
            dr.Close()
            EntPro = Pendi
            Return EntPro
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
