' Reads delivery-note (remision) data for manual merchandise delivery: headers for a remission or
' a sale, and product lines comparing ordered with already-delivered quantities, taken from sales
' or from budgets depending on tipo. Each method builds its SQL in the shared sql variable, opens
' a connection through BD.ABD.Abrir into the shared cnn, and binds the keys as parameters. The
' DataSet methods fill and close their connection themselves. The reader methods return an open
' SqlDataReader whose connection stays open for the caller to close. Every method catches its own
' exceptions and shows them with MsgBox instead of propagating them.
Imports System.Data.SqlClient
Imports BD
Imports Funcion

Partial Public Class EntregaMercaderiaManualDE
    'Tipo=0 venta
    'tipo=1 presupuesto

    Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, ByVal tipo As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' MAX on every column plus GROUP BY V.CODVENTA collapses the rows multiplied by the
        ' VENTASDETALLE join into one row per sale. The driver columns pick the second provider
        ' when CODPROVEEDOR2 is non-zero and otherwise the first. With CODPROVEEDOR2=0 and
        ' CODPROVEEDOR1=7 this gives CODCHOFER 7, with P2's name and P2's RUC as NUMCHOFER. With
        ' CODPROVEEDOR2=5 it gives CODCHOFER 5, with P1's name and NUMCEDULA. Dates arrive as
        ' dd/mm/yyyy text (style 103).
        sql = "SELECT  MAX(T.CODCOMPROBANTE)CODCOMPROBANTE,MAX(RTRIM (T.NUMTIPOCOMPRO))NUMTIPOCOMPRO,MAX(RTRIM (T.DESCOMPROBANTE)) AS DESCOMPROBANTE," & vbCrLf &
            "MAX(TC.CODCOMPROBANTE)CODCOMPROBANTERE,MAX(RTRIM (TC.NUMTIPOCOMPRO))NUMTIPOCOMPRORE,MAX(RTRIM (TC.DESCOMPROBANTE)) AS DESCOMPROBANTERE," & vbCrLf &
            "MAX(RTRIM (V.NUMVENTA)) AS NUMVENTA,V.CODVENTA AS CODVENTA,MAX(ISNULL (RTRIM (RE.OBSERVACION),'')) AS DIRECCION,MAX(ISNULL(RE.ESTADO,0)) AS ESTADO," & vbCrLf &
            "/*MAX(RTRIM(CH.CODCHOFER)) AS CODCHOFER,MAX(RTRIM(CH.NUMCHOFER)) AS NUMCHOFER, MAX(RTRIM(CH.DESCHOFER)) AS CHOFER," & vbCrLf &
            "MAX(RTRIM(VH.CODVEHICULO)) AS CODVEHICULO,MAX(RTRIM(VH.NUMVEHICULO)) AS NUMVEHICULO, MAX(RTRIM(VH.DESVEHICULO)) AS VEHICULO,*/" & vbCrLf &
            "/*MAX(ISNULL(V.CODPROVEEDOR2,0)) AS CODCHOFER, MAX(RTRIM(P1.APELLIDO+' '+P1.NOMBRE)) AS CHOFER,MAX(ISNULL(P1.NUMCEDULA,0)) AS NUMCHOFER,*/" & vbCrLf &
            "MAX(ISNULL(V.CHAPAVEHICULO,'')) AS NUMVEHICULO, MAX(ISNULL(V.MARCAVEHICULO,'')) AS VEHICULO," & vbCrLf &
            "MAX(V.CODSUCURSAL)CODSUCURSAL, MAX(S.NUMSUCURSAL)NUMSUCURSAL,MAX(RTRIM (S.DESSUCURSAL)) AS DESSUCURSAL, MAX(CONVERT (VARCHAR (10), (V.FECHAVENTA),103)) AS FECHAVENTA, " & vbCrLf &
            "MAX(V.CODCLIENTE)CODCLIENTE ,MAX(C.NUMCLIENTE)NUMCLIENTE,  MAX((RTRIM(C.NOMBRE) + ', ' +RTRIM(C.APELLIDO)) ) AS CLIENTE," & vbCrLf &
            "MAX(RE.CODREMISION)as CODREMISION,MAX(CONVERT (VARCHAR (10), (RE.FECHAENTREGA),103)) as FECHAENTREGA,MAX(CONVERT (VARCHAR (10), (RE.FECHATERMINO),103)) as FECHATERMINO,MAX(RE.NUMREMISION) as NUMREMISION," & vbCrLf &
            "MAX(ISNULL(ME.CODMOTIVOEMISION, 0)) AS TIPOEMSION, MAX(RTRIM(ISNULL(ME.DESMOTIVOEMISION, 'NO ASIGNADO'))) AS DESMOTIVOEMSION, " & vbCrLf &
            "MAX(VEN.CODVENDEDOR)CODVENDEDOR,MAX(RTRIM (VEN.NUMVENDEDOR)) AS NUMVENDEDOR,MAX(ISNULL (RTRIM (VEN.DESVENDEDOR),'')) AS DESVENDEDOR, " & vbCrLf &
            "CASE WHEN MAX(ISNULL(V.CODPROVEEDOR2,0)) <> 0 THEN MAX(V.CODPROVEEDOR2) ELSE MAX(V.CODPROVEEDOR1) END AS CODCHOFER," & vbCrLf &
            "CASE WHEN MAX(ISNULL(V.CODPROVEEDOR2,0)) <> 0 THEN MAX(RTRIM(P1.APELLIDO+' '+P1.NOMBRE)) ELSE MAX(RTRIM(P2.APELLIDO+' '+P2.NOMBRE)) END AS CHOFER, " & vbCrLf &
            "CASE WHEN MAX(ISNULL(V.CODPROVEEDOR2,0)) <> 0 THEN MAX(ISNULL(P1.NUMCEDULA,0)) ELSE MAX(ISNULL(P2.RUC,0)) END AS NUMCHOFER" & vbCrLf &
            "FROM REMISION RE " & vbCrLf &
            "--INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf &
            "LEFT JOIN TIPOCOMPROBANTE TC ON RE.CODCOMPROBANTE = TC.CODCOMPROBANTE" & vbCrLf &
            "--INNER JOIN CHOFERES CH ON RE.CODCHOFER=CH.CODCHOFER" & vbCrLf &
            "--INNER JOIN VEHICULOS VH ON RE.CODVEHICULO=VH.CODVEHICULO" & vbCrLf &
            "LEFT JOIN VENTAS V ON V.CODVENTA=RE.CODVENTA" & vbCrLf &
            "LEFT JOIN VENTASDETALLE VD ON  V.CODVENTA=VD.CODVENTA" & vbCrLf &
            "LEFT JOIN CLIENTES C ON  V.CODCLIENTE = C.CODCLIENTE" & vbCrLf &
            "LEFT JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE" & vbCrLf &
            "LEFT JOIN PROVEEDOR P1 ON V.CODPROVEEDOR2 = P1.CODPROVEEDOR" & vbCrLf &
            "LEFT JOIN PROVEEDOR P2 ON ISNULL(V.CODPROVEEDOR1,0) = P2.CODPROVEEDOR" & vbCrLf &
            "LEFT JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL" & vbCrLf &
            "LEFT JOIN VENDEDOR VEN  ON  V.CODVENDEDOR =VEN.CODVENDEDOR" & vbCrLf &
            "LEFT JOIN MOTIVOEMISION ME ON RE.CODMOTIVOEMISION = ME.CODMOTIVOEMISION" & vbCrLf &
            "WHERE /* V.CODVENTA =" & codigo_de_busqueda & " AND */RE.CODREMISION=@CODREMISION  AND   V.CODEMPRESA = @CODEMPRESA " & vbCrLf &
            "GROUP BY V.CODVENTA"
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CODREMISION", codigo)
        ' The company filter applies to the joined sale. A remission with no sale, or whose sale
        ' belongs to another company, therefore yields an empty table despite the LEFT JOIN.
        da.SelectCommand.Parameters.AddWithValue("@CODEMPRESA", codigo_empresa)
        ds = New DataSet
        Try
            da.Fill(ds)

        Catch ex As Exception
            ' On failure the error text is shown and ds is still returned, possibly with no
            ' tables, so callers should check Tables.Count before using Tables(0).
            MsgBox(ex.ToString)
        Finally
            ' Runs on both success and failure, so the connection is released before ds is
            ' returned.
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Loads the header of one sale by CODVENTA and company, together with the highest remission
    ''' code, its number and the latest delivery date. These default to 0, '' and '' when the sale
    ''' has no remission.
    ''' </summary>
    Function DsRecorrerDescripcion2(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, ByVal tipo As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""

        ' The comma joins act as inner joins, so a sale missing its comprobante type, branch,
        ' client or seller returns no row. DIRECCION here comes from the sale's DIRENVIO, whereas
        ' DsRecorrerDescripcion fills it from the remission's OBSERVACION.
        sql = " SELECT  T.CODCOMPROBANTE,RTRIM (T.NUMTIPOCOMPRO)NUMTIPOCOMPRO,RTRIM (T.DESCOMPROBANTE) AS DESCOMPROBANTE," & vbCrLf &
            "RTRIM (V.NUMVENTA) AS NUMVENTA,V.CODVENTA,ISNULL (RTRIM (V.DIRENVIO),'') AS DIRECCION," & vbCrLf &
            "V.CODSUCURSAL, S.NUMSUCURSAL,RTRIM (S.DESSUCURSAL) AS DESSUCURSAL, CONVERT (VARCHAR (10), (V.FECHAVENTA),103) AS FECHAVENTA, " & vbCrLf &
            "V.CODCLIENTE ,C.NUMCLIENTE,  (RTRIM(C.NOMBRE) + ', ' +RTRIM(C.APELLIDO) ) AS CLIENTE," & vbCrLf &
            "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODVENTA = V.CODVENTA ), 0) as CODREMISION," & vbCrLf &
            "isnull((Select CONVERT (VARCHAR (10), MAX(R.FECHAENTREGA),103)  AS FEC  from remision r, REMISIONDETALLE EM where r.CODVENTA = V.CODVENTA ),'') as FECHAENTREGA," & vbCrLf &
            "isnull((Select MAX(R.NUMREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODVENTA = V.CODVENTA ), '') as NUMREMISION," & vbCrLf &
            "VEN.CODVENDEDOR,RTRIM (VEN.NUMVENDEDOR) AS NUMVENDEDOR,ISNULL (RTRIM (VEN.DESVENDEDOR),'') AS DESVENDEDOR " & vbCrLf &
            "FROM VENTAS V,TIPOCOMPROBANTE T,  SUCURSAL S , CLIENTES C,VENDEDOR VEN " & vbCrLf &
            " WHERE(V.CODCOMPROBANTE = T.CODCOMPROBANTE)" & vbCrLf &
            "AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODCLIENTE = C.CODCLIENTE AND V.CODVENDEDOR =VEN.CODVENDEDOR" & vbCrLf &
            "AND V.CODVENTA =@CODVENTA  AND V.CODEMPRESA = @CODEMPRESA "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CODVENTA", codigo_de_busqueda)
        da.SelectCommand.Parameters.AddWithValue("@CODEMPRESA", codigo_empresa)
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
    ''' <summary>
    ''' Loads the header of one remission, with its vehicle and driver, only when its PROCESO is 1.
    ''' </summary>
    Function DsRecorrerDescripcion_Remision(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' Aggregates without GROUP BY always return exactly one row, even when no remission
        ' matches. In that case every column is NULL, so existence must be tested on a column such
        ' as CODCOMPROBANTE rather than on Rows.Count. Because of the inner joins, a remission
        ' lacking its client, comprobante, branch, vehicle or driver also comes back as that
        ' all-NULL row. ELECTRONICO reads 0 when the comprobante type has no value set.
        sql = "SELECT max(R.CODSUCURSAL) AS CODSUCURSAL ,max(S.DESSUCURSAL) AS DESSUCURSAL, MAX(S.NUMSUCURSAL) AS NUMSUCURSAL," & vbCrLf &
            "max(R.NUMREMISION) As NUMREMISION," & vbCrLf &
            "max(Convert(VARCHAR, R.FECHAENTREGA, 103)) As FECHAENTREGA," & vbCrLf &
            "max(Convert(VARCHAR, R.FECHATERMINO, 103)) As FECHATERMINO," & vbCrLf &
            "max(R.CODCOMPROBANTE) As CODCOMPROBANTE," & vbCrLf &
            "max(TC.NUMTIPOCOMPRO) As NUMTICOMPROBANTE," & vbCrLf &
            "max(TC.DESCOMPROBANTE) As DESCOMPROBANTE," & vbCrLf &
            "max(ISNULL(RTRIM(CL.APELLIDO),'')) + ' ' + max(ISNULL(RTRIM(CL.NOMBRE),'')) AS CLIENTE, MAX(RTRIM(CL.NUMCLIENTE)) AS NUMCLIENTE, MAX(R.CODCLIENTE) AS CODCLIENTE, " & vbCrLf &
            "max(ISNULL(R.ESTADO,0)) As ESTADO," & vbCrLf &
            "max(R.CODVEHICULO) As CODVEHICULO, MAX(R.CODCHOFER) As CODCHOFER," & vbCrLf &
            "max(V.DESVEHICULO) As DESVEHICULO, MAX(V.CHAPANRO) As CHAPANRO, max(V.NUMVEHICULO) AS NUMVEHICULO, " & vbCrLf &
            "max(CH.DESCHOFER) As DESCHOFER, MAX(CH.NUMCHOFER) As NUMCHOFER, MAX(CH.CEDULA) As CEDULA,MAX(ISNULL(TC.ELECTRONICO,0)) AS ELECTRONICO " & vbCrLf &
            "FROM REMISION R " & vbCrLf &
            "INNER Join CLIENTES CL ON R.CODCLIENTE = CL.CODCLIENTE " & vbCrLf &
            "INNER Join TIPOCOMPROBANTE TC ON R.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf &
            "INNER Join SUCURSAL S ON R.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
            "INNER Join VEHICULOS V ON R.CODVEHICULO = V.CODVEHICULO " & vbCrLf &
            "INNER Join CHOFERES CH ON R.CODCHOFER = CH.CODCHOFER " & vbCrLf &
            "WHERE R.PROCESO = 1 AND R.CODREMISION = @CODREMISION"
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ' Here codigo_de_busqueda is a remission code, not a sale code.
        da.SelectCommand.Parameters.AddWithValue("@CODREMISION", codigo_de_busqueda)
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

    ''' <summary>
    ''' Lists every line of a sale (tipo 0) or of a budget (any other tipo), each with how much of
    ''' that product has already left in remissions. It returns an open reader. On error it shows
    ''' the message, closes the connection and, having no Return on that path, yields Nothing, so
    ''' callers must test for Nothing before reading.
    ''' </summary>
    Function drDetalleRemision(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        If tipo = 0 Then
            ' The subqueries sum, or take the MAX, over all remissions of the same sale and
            ' product, so CANTIDADENTREGA is cumulative. For example, ordering 10 and delivering 4
            ' and then 3 gives CANTIDADVENTA '10.00' and CANTIDADENTREGA '7.00'. STR(x,15,2)
            ' yields right-aligned 15-character text with leading spaces, which callers must trim
            ' or parse. CODENTREGA defaults to 0 and FECHAENTREGA to '' when nothing has been
            ' delivered.
            sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " & vbCrLf &
"RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
"P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, " & vbCrLf &
"isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where r.CODREMISION = EM.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," & vbCrLf &
"isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODREMISION = EM.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," & vbCrLf &
"isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where r.CODREMISION = EM.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" & vbCrLf &
"FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P" & vbCrLf &
"WHERE VD.CODVENTA=VE.CODVENTA" & vbCrLf &
"AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=@CODVENTA"
        Else
            ' Same shape as the sale query, with CODPRESUPUESTO aliased as CODVENTA and CANTIDAD
            ' as CANTIDADVENTA, so readers use the same column names for both sources. Delivered
            ' quantities are matched through REMISION.CODPRESUPUESTO.
            sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, " & vbCrLf &
"RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
"P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, " & vbCrLf &
"isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where r.CODREMISION = EM.CODREMISION and r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," & vbCrLf &
"isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODREMISION = EM.CODREMISION and r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," & vbCrLf &
"isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where r.CODREMISION = EM.CODREMISION and r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" & vbCrLf &
"FROM PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P" & vbCrLf &
"WHERE  VD.CODPRESUPUESTO=VE.CODPRESUPUESTO" & vbCrLf &
"AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=@CODVENTA "
        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            ' For a budget, this same @CODVENTA parameter carries the budget code.
            cmd.Parameters.AddWithValue("@CODVENTA", codigo_venta)
            ' ExecuteReader is called without CommandBehavior.CloseConnection, so closing the
            ' reader leaves cnn open and the connection must be closed separately. A later call to
            ' any method here overwrites the shared cnn and dr.
            dr = cmd.ExecuteReader

            Return dr

        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Lists, per product, what the remissions of one sale (tipo 0) or budget (otherwise) have
    ''' delivered, compared with what was ordered.
    ''' </summary>
    Function drDetalleVentas18(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        If tipo = 0 Then
            ' Grouping by sale and product merges each product across all its remissions.
            ' CANTIDADENTREGA1 is the largest single delivered quantity, while CANTIDADENTREGA is
            ' the total, so deliveries of 4 and 3 give '4.00' and '7.00'. CODENTREGA is the
            ' highest remission code. Rows are sorted by the sale detail line number. A delivered
            ' product absent from the sale detail gets a NULL LINEANUMERO, which SQL Server sorts
            ' first, and a CANTIDADVENTA of 0.
            sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO,-- max(str(VD.CANTIDADVENTA,15,2)) as CANTIDADVENTA, " & vbCrLf &
"ISNULL((SELECT str(VD1.CANTIDADVENTA,15,2) FROM VENTASDETALLE VD1  WHERE VD1.CODVENTA = RE.CODVENTA AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf &
"max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf &
"MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " & vbCrLf &
"STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA1,max(VD.LINEANUMERO)LINEANUMERO," & vbCrLf &
"MAX(RE.CODREMISION) as CODENTREGA,ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION and re1.CODVENTA = RE.CODVENTA AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADENTREGA," & vbCrLf &
"ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf &
"FROM REMISION RE " & vbCrLf &
"INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf &
"INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" & vbCrLf &
"INNER JOIN VENTAS V ON V.CODVENTA=RE.CODVENTA" & vbCrLf &
"LEFT JOIN VENTASDETALLE VD ON  V.CODVENTA=VD.CODVENTA AND VD.CODPRODUCTO=RED.CODPRODUCTO" & vbCrLf &
"WHERE  V.CODVENTA =@CODVENTA  " & vbCrLf &
"GROUP BY RE.CODVENTA,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"
        Else
            ' Budget variant with identical output columns, where the budget tables and
            ' REMISION.CODPRESUPUESTO replace the sale ones.
            sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " & vbCrLf &
"ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1  WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf &
"max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf &
"MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " & vbCrLf &
"STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA1,max(VD.LINEANUMERO)LINEANUMERO," & vbCrLf &
"--MAX(RE.CODREMISION) as CODENTREGA," & vbCrLf &
"MAX(RE.CODREMISION) as CODENTREGA,ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION and re1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADENTREGA," & vbCrLf &
"ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf &
"FROM REMISION RE " & vbCrLf &
"INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf &
"INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" & vbCrLf &
"INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" & vbCrLf &
"LEFT JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO AND VD.CODPRODUCTO=RED.CODPRODUCTO" & vbCrLf &
"WHERE  V.CODPRESUPUESTO =@CODVENTA  " & vbCrLf &
"GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"
        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODVENTA", codigo_venta)
            dr = cmd.ExecuteReader

            Return dr

        Catch ex As Exception
            ' As with the other readers, the error path closes the connection and the function
            ' then returns Nothing.
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Lists the lines of a single remission identified by codigo. Each line appears beside the
    ''' ordered quantity and the cumulative delivered quantity for its sale.
    ''' </summary>
    Function drDetalleVentas(ByVal codigo As Long, ByVal codigo_venta As Long, ByVal tipo As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        ' CANTIDADENTREGA22 is this remission's own quantity, while CANTIDADENTREGA sums that
        ' product over every remission of the same sale. If this remission sends 3 after an
        ' earlier one sent 4, the row shows '3.00' and '7.00'. Because REMISIONDETALLE is LEFT
        ' JOINed, a remission with no lines still returns one row, with NULL product columns.
        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO,-- max(str(VD.CANTIDADVENTA,15,2)) as CANTIDADVENTA, " & vbCrLf &
"ISNULL((SELECT str(VD1.CANTIDADVENTA,15,2) FROM VENTASDETALLE VD1  WHERE VD1.CODVENTA = RE.CODVENTA AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf &
"(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, (ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf &
"(P.CODMONEDA) AS CODMONEDA, (P.CODIVA) AS CODIVA,  (V.ESTADO) AS ESTADO/*,(V.DIRENVIO) as DIRENVIO*/, " & vbCrLf &
" str(red.CANTIDAD,15,2) as CANTIDADENTREGA22,(red.LINEANUMERO)LINEANUMERO," & vbCrLf &
"ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) " & vbCrLf &
"FROM REMISION RE1,REMISIONDETALLE VD1  " & vbCrLf &
"WHERE(RE1.CODREMISION = VD1.CODREMISION)" & vbCrLf &
"and re1.CODVENTA = RE.CODVENTA " & vbCrLf &
"AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADENTREGA," & vbCrLf &
"(RE.CODREMISION) as CODENTREGA," & vbCrLf &
"ISNULL((RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf &
" from REMISION  rE " & vbCrLf &
"left JOIN REMISIONDETALLE RED ON RED.CODREMISION=rE.CODREMISION " & vbCrLf &
" LEFT OUTER JOIN VENTAS V on rE.CODVENTA = V.CODVENTA " & vbCrLf &
" left join SUCURSAL SU on SU.CODSUCURSAL = rE.CODSUCURSAL " & vbCrLf &
" LEFT OUTER JOIN TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = RE.CODCOMPROBANTE " & vbCrLf &
" left join CLIENTES C on  RE.CODCLIENTE = C.CODCLIENTE " & vbCrLf &
" left join EMPRESA E on RE.CODEMPRESA = E.CODEMPRESA " & vbCrLf &
" left join PRODUCTOS P on RED.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
" left join LINEA L on P.CODLINEA = L.CODLINEA " & vbCrLf &
" left join RUBRO R on P.CODRUBRO = R.CODRUBRO " & vbCrLf &
" left outer join UNIDADMEDIDA U on U.CODMEDIDA = P.CODMEDIDA " & vbCrLf &
" --left outer join MARCA M on M.CODMARCA = P.CODMARCA " & vbCrLf &
"WHERE  /*V.CODVENTA =" & codigo_venta & " AND */ RE.CODREMISION =@CODREMISION ORDER BY LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODREMISION", codigo)
            ' The returned reader keeps cnn open, and it is the caller's job to close both.
            dr = cmd.ExecuteReader

            Return dr

        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Overload taking only a remission code, told apart from the two-argument version by argument
    ''' count. It returns that remission's products with their raw quantities and makes no
    ''' comparison against the sale or budget.
    ''' </summary>
    Function drDetalleRemision(ByVal codigo As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""

        ' The INNER JOIN drops any detail line whose product is not in PRODUCTOS. CANTIDAD comes
        ' back as a number, unlike the STR-formatted text quantities of the other readers.
        sql = "SELECT" & vbCrLf &
            " RD.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf &
            "ISNULL(RTrim(P.CODIGOBARRA),'') AS CODIGOBARRA, " & vbCrLf &
            "ISNULL(RTrim(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
            "RD.CANTIDAD " & vbCrLf &
            "FROM REMISIONDETALLE RD " & vbCrLf &
            "INNER Join PRODUCTOS P ON RD.CODPRODUCTO = P.CODPRODUCTO" & vbCrLf &
            " WHERE RD.CODREMISION = @CODREMISION"
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODREMISION", codigo)
            dr = cmd.ExecuteReader

            Return dr

        Catch ex As Exception
            ' On error the message is shown, the connection closed, and Nothing returned because
            ' no Return follows.
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function
End Class
