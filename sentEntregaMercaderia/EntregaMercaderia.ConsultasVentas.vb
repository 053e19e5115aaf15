' Read-only queries that build the delivery screen's data for either a sale or a PRESUPUESTOVENTAS
' document: the header, its lines with quantities already delivered through
' REMISION/REMISIONDETALLE, the quantity still pending per product, and the company's VENTASCONFIG
' settings. Every method picks its tables from tipo, where 0 means the VENTAS tables and any other
' value means the PRESUPUESTOVENTAS tables, with the same column aliases in both branches so
' callers read one shape. Each call reassigns the class-level fields ser, cnn, sql, cmd, dr, da
' and ds, so calls must not overlap. Methods returning a DataSet, DataTable or String close the
' connection themselves. Methods returning a SqlDataReader leave it open for the caller to read
' and close it only when an error occurs.
Imports Funcion
Imports BD
Imports System.Data.SqlClient

Partial Public Class EntregaMercaderia

    ''' <summary>
    ''' Returns one header row for the document whose code is codigo_de_busqueda within company
    ''' codigo_empresa, joined to comprobante type, branch, client and seller. The three remision
    ''' subqueries take the MAX over remisions linked to the document and fall back to 0 or '' when
    ''' there are none. Dates use SQL Server style 103, dd/mm/yyyy, as text. Inner joins drop the
    ''' document if any joined row is absent, leaving an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion3(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, ByVal tipo As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' The tipo 0 branch reads VENTAS. The other branch reads PRESUPUESTOVENTAS and aliases
        ' NUMPRESUPUESTO, CODPRESUPUESTO and FECHAPRESUPUESTO to NUMVENTA, CODVENTA and
        ' FECHAVENTA, so callers use the same column names for both kinds.
        If tipo = 0 Then
            sql = " SELECT " & vbCrLf & _
                 "T.CODCOMPROBANTE,RTRIM (T.NUMTIPOCOMPRO)NUMTIPOCOMPRO,RTRIM (T.DESCOMPROBANTE) AS DESCOMPROBANTE, " & vbCrLf & _
                 "RTRIM (V.NUMVENTA) AS NUMVENTA,V.CODVENTA,ISNULL (RTRIM (V.DIRENVIO),'') AS DIRECCION," & vbCrLf & _
                 "V.CODSUCURSAL, S.NUMSUCURSAL,RTRIM (S.DESSUCURSAL) AS DESSUCURSAL, CONVERT (VARCHAR (10), (V.FECHAVENTA),103) AS FECHAVENTA, " & vbCrLf & _
                 "V.CODCLIENTE ,C.NUMCLIENTE,  (RTRIM(C.NOMBRE) + ', ' +RTRIM(C.APELLIDO) ) AS CLIENTE," & vbCrLf & _
                 "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODVENTA = V.CODVENTA ), 0) as CODREMISION," & vbCrLf & _
                 "isnull((Select CONVERT (VARCHAR (10), MAX(R.FECHAENTREGA),103)  AS FEC  from remision r, REMISIONDETALLE EM where r.CODVENTA = V.CODVENTA ),'') as FECHAENTREGA," & vbCrLf & _
                 "isnull((Select MAX(R.NUMREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODVENTA = V.CODVENTA ), '') as NUMREMISION," & vbCrLf & _
                 "VEN.CODVENDEDOR,RTRIM (VEN.NUMVENDEDOR) AS NUMVENDEDOR,ISNULL (RTRIM (VEN.DESVENDEDOR),'') AS DESVENDEDOR " & vbCrLf & _
                 "FROM VENTAS V, TIPOCOMPROBANTE T, SUCURSAL S, CLIENTES C, VENDEDOR VEN " & vbCrLf & _
                 "WHERE (V.CODCOMPROBANTE = T.CODCOMPROBANTE)" & vbCrLf & _
                 "AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODCLIENTE = C.CODCLIENTE AND V.CODVENDEDOR =VEN.CODVENDEDOR" & vbCrLf & _
                 "AND V.CODVENTA =@codigo_de_busqueda  AND V.CODEMPRESA = @codigo_empresa "
        Else
            sql = " SELECT " & vbCrLf & _
               "T.CODCOMPROBANTE,RTRIM (T.NUMTIPOCOMPRO)NUMTIPOCOMPRO,RTRIM (T.DESCOMPROBANTE) AS DESCOMPROBANTE," & vbCrLf & _
               "RTRIM (V.NUMPRESUPUESTO) AS NUMVENTA,V.CODPRESUPUESTO AS CODVENTA,ISNULL (RTRIM (V.DIRENVIO),'') AS DIRECCION," & vbCrLf & _
               "V.CODSUCURSAL, S.NUMSUCURSAL,RTRIM (S.DESSUCURSAL) AS DESSUCURSAL, CONVERT (VARCHAR (10), (V.FECHAPRESUPUESTO),103) AS FECHAVENTA, " & vbCrLf & _
               "V.CODCLIENTE ,C.NUMCLIENTE,  (RTRIM(C.NOMBRE) + ', ' +RTRIM(C.APELLIDO) ) AS CLIENTE," & vbCrLf & _
               "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODPRESUPUESTO = V.CODPRESUPUESTO ), 0) as CODREMISION," & vbCrLf & _
               "isnull((Select CONVERT (VARCHAR (10), MAX(R.FECHAENTREGA),103)  AS FEC  from remision r, REMISIONDETALLE EM where r.CODPRESUPUESTO = V.CODPRESUPUESTO ),'') as FECHAENTREGA," & vbCrLf & _
               "isnull((Select MAX(R.NUMREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODPRESUPUESTO = V.CODPRESUPUESTO ), '') as NUMREMISION," & vbCrLf & _
               "VEN.CODVENDEDOR,RTRIM (VEN.NUMVENDEDOR) AS NUMVENDEDOR,ISNULL (RTRIM (VEN.DESVENDEDOR),'') AS DESVENDEDOR " & vbCrLf & _
               "FROM PRESUPUESTOVENTAS V, TIPOCOMPROBANTE T, SUCURSAL S, CLIENTES C, VENDEDOR VEN " & vbCrLf & _
               "WHERE(V.CODCOMPROBANTE = T.CODCOMPROBANTE)" & vbCrLf & _
               "AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODCLIENTE = C.CODCLIENTE AND V.CODVENDEDOR =VEN.CODVENDEDOR" & vbCrLf & _
               "AND V.CODPRESUPUESTO =@codigo_de_busqueda AND   V.CODEMPRESA = @codigo_empresa "
        End If

        ' The adapter is rebuilt with the final SQL and the open connection. The search code and
        ' the company are bound as parameters rather than concatenated into the text.
        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@codigo_de_busqueda", codigo_de_busqueda)
        da.SelectCommand.Parameters.AddWithValue("@codigo_empresa", codigo_empresa)
        ds = New DataSet
        ' On failure the error text is shown, and the DataSet returned is the new one with
        ' whatever Fill added, possibly no table. The Finally block closes the connection on both
        ' paths.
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
    ''' Reads the VENTASCONFIG row of one company. Each setting is wrapped in isnull(...,0), so
    ''' callers get 0 instead of DBNull for unset values.
    ''' </summary>
    Function BuscarConfiguracion(ByVal Codigo_Empresa As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODCONFIG, V.CODEMPRESA, isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA, " & _
               " isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO, " & _
               " isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE, " & _
               " isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO, " & _
               " isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO, " & _
               " isnull(V.PORCINTERESCRED, 0) as PORCINTERESCRED" & _
               " FROM VENTASCONFIG V" & _
               " WHERE V.CODEMPRESA = @Codigo_Empresa" & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@Codigo_Empresa", Codigo_Empresa)
            ' The reader is returned while cnn stays open, because it still streams from that
            ' connection. On a SqlException the connection is closed and the function ends without
            ' a return value, so the caller gets Nothing. Other exception types are not caught
            ' here.
            dr = cmd.ExecuteReader
            Return dr
        Catch obEx As SqlException
            MsgBox("Error en la funcion BuscarConfiguracion" & vbCrLf & obEx.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Lists the lines of one document in LINEANUMERO order. For each product it adds
    ''' CANTIDADENTREGA (the sum of the quantities on all remisions of that document, or 0 when
    ''' there are none), CODENTREGA (the highest remision code containing that product) and
    ''' FECHAENTREGA (its latest delivery date).
    ''' </summary>
    Public Function drDetalleVentas2(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        If tipo = 0 Then
            sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " & vbCrLf & _
                "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,VD.LINEANUMERO, " & vbCrLf & _
                "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, " & vbCrLf & _
                "ISNULL((SELECT SUM((VD1.CANTIDAD)) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION " & vbCrLf & _
                "and re1.CODVENTA = VE.CODVENTA AND VD1.CODPRODUCTO = VD.CODPRODUCTO),0)CANTIDADENTREGA, " & vbCrLf & _
                "/*isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA,*/" & vbCrLf & _
                "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," & vbCrLf & _
                "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" & vbCrLf & _
                "FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P" & vbCrLf & _
                "WHERE VD.CODVENTA=VE.CODVENTA" & vbCrLf & _
                "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=@codigo_venta ORDER BY VD.LINEANUMERO"

        Else

            sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, " & vbCrLf & _
                  "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,VD.LINEANUMERO, " & vbCrLf & _
                  "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, " & vbCrLf & _
                  "ISNULL((SELECT SUM((VD1.CANTIDAD)) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION " & vbCrLf & _
                  "and re1.CODPRESUPUESTO =VE.CODPRESUPUESTO AND VD1.CODPRODUCTO = VD.CODPRODUCTO),0)CANTIDADENTREGA," & vbCrLf & _
                  "/*isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA,*/" & vbCrLf & _
                  "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," & vbCrLf & _
                  "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" & vbCrLf & _
                  "FROM PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P" & vbCrLf & _
                  "WHERE  VD.CODPRESUPUESTO=VE.CODPRESUPUESTO" & vbCrLf & _
                  "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=@codigo_venta ORDER BY VD.LINEANUMERO  "
        End If

        ' As in BuscarConfiguracion, the open reader keeps cnn in use after the return. Any
        ' exception shows a message, closes the connection and yields Nothing.
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codigo_venta", codigo_venta)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns the quantity still pending for one product of one document, as text: ordered
    ''' quantity minus everything already on remisions. For example, ordered 10 with remisions of 4
    ''' and 3 gives 3, formatted by STR as "           3.00".
    ''' </summary>
    Function Entrega_Ventas2(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal tipo As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        If tipo = 0 Then
            ' The ordered-quantity subquery must return at most one row. A product on two lines of
            ' the same document makes SQL Server raise an error, which reaches the Catch. When the
            ' product is not on the document, the subtraction is NULL and ISNULL turns the result
            ' into '0'. The delivered sum falls back to 0 when nothing was delivered.
            sql = " SELECT " & _
                  "ISNULL(STR(((SELECT VD.CANTIDADVENTA FROM VENTASDETALLE VD WHERE VD.CODVENTA = @codigo_venta AND VD.CODPRODUCTO = @codigo_de_producto )" & _
                  " - (SELECT ISNULL ((sum (VE.CANTIDAD)),0)FROM REMISIONDETALLE VE,REMISION R WHERE R.CODREMISION=VE.CODREMISION AND VE.CODPRODUCTO =@codigo_de_producto  AND R.CODVENTA = @codigo_venta)),15,2),0)as PENDIENTE"

        Else
            sql = " SELECT " & _
                  "ISNULL(STR(((SELECT VD.CANTIDAD FROM PRESUPUESTOVENTASDETALLE VD  WHERE VD.CODPRESUPUESTO = @codigo_venta AND VD.CODPRODUCTO = @codigo_de_producto )" & _
                  " - (SELECT ISNULL ((sum (VE.CANTIDAD)),0)FROM REMISIONDETALLE VE,REMISION R WHERE R.CODREMISION=VE.CODREMISION AND VE.CODPRODUCTO =@codigo_de_producto  AND  R.CODPRESUPUESTO = @codigo_venta)),15,2),0)as PENDIENTE"


        End If

        ' The query always returns exactly one row, so the loop stores that single value. After an
        ' exception, the message is shown and the function ends without a return value, giving
        ' Nothing. The connection is closed in Finally in both cases.
        Dim total As String
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codigo_venta", codigo_venta)
            cmd.Parameters.AddWithValue("@codigo_de_producto", codigo_de_producto)
            dr = cmd.ExecuteReader
            While dr.Read
                total = dr("PENDIENTE")
            End While
            Return total
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Loads the same line list as drDetalleVentas2 into a DataTable that stays usable after the
    ''' connection closes. Here CANTIDADENTREGA comes from an STR-formatted sum or '0'.
    ''' </summary>
    Function drDetallecompro(ByVal codigo_venta As Long, ByVal tipo As Long) As DataTable
        Dim d As New DataTable
        ser = New BD.ABD
        cnn = ser.Abrir
        d.Rows.Clear()
        If tipo = 0 Then
            sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " & vbCrLf & _
                "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,VD.LINEANUMERO, " & vbCrLf & _
                "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, " & vbCrLf & _
                "isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," & vbCrLf & _
                "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," & vbCrLf & _
                "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" & vbCrLf & _
                "FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P" & vbCrLf & _
                "WHERE VD.CODVENTA=VE.CODVENTA" & vbCrLf & _
                "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=@codigo_venta ORDER BY VD.LINEANUMERO"
        Else
            sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, " & vbCrLf & _
                "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,VD.LINEANUMERO, " & vbCrLf & _
                "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, " & vbCrLf & _
                "isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," & vbCrLf & _
                "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," & vbCrLf & _
                "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" & vbCrLf & _
                "FROM PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P" & vbCrLf & _
                "WHERE  VD.CODPRESUPUESTO=VE.CODPRESUPUESTO" & vbCrLf & _
                "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=@codigo_venta ORDER BY VD.LINEANUMERO  "
        End If

        ' The command is the shared cmd field, which is not created in this method. It must
        ' already have been assigned by an earlier call such as drDetalleVentas2 or
        ' Entrega_Ventas2, otherwise the Catch shows the resulting exception and the table is
        ' returned empty. Parameters.Clear drops parameters left by that earlier use before
        ' @codigo_venta is added again.
        Try
            cmd.CommandText = sql
            cmd.Connection = cnn
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codigo_venta", codigo_venta)
            da = New SqlDataAdapter(cmd)
            da.Fill(d)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Closing here is safe for the result, because Fill has already copied every row into
            ' d.
            ser.Cerrar(cnn)
        End Try
        Return d
    End Function

    ''' <summary>
    ''' Lists the lines of one specific remision (codigo) belonging to the document codigo_venta.
    ''' CANTIDADENTREGA22 is the quantity on this remision only, CANTIDADENTREGA is the sum over all
    ''' remisions of the document, and CANTIDADVENTA is the ordered quantity, or 0 when the product
    ''' is not on the document.
    ''' </summary>
    Public Function drDetalleVentas2(ByVal codigo As Long, ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        If tipo = 0 Then
            ' The "--" inside the string starts an SQL line comment that ends at the following
            ' vbCrLf. That line break is what keeps the rest of the SELECT active.
            sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO,-- max(str(VD.CANTIDADVENTA,15,2)) as CANTIDADVENTA, " & vbCrLf & _
                   "ISNULL((SELECT str(VD1.CANTIDADVENTA,15,2) FROM VENTASDETALLE VD1  WHERE VD1.CODVENTA = RE.CODVENTA AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf & _
                   "(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, (ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf & _
                   "(P.CODMONEDA) AS CODMONEDA, (P.CODIVA) AS CODIVA,  (V.ESTADO) AS ESTADO,(V.DIRENVIO) as DIRENVIO, " & vbCrLf & _
                   " str(red.CANTIDAD,15,2) as CANTIDADENTREGA22,(red.LINEANUMERO)LINEANUMERO," & vbCrLf & _
                   "ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) " & vbCrLf & _
                   "FROM REMISION RE1,REMISIONDETALLE VD1  " & vbCrLf & _
                   "WHERE(RE1.CODREMISION = VD1.CODREMISION)" & vbCrLf & _
                   "and re1.CODVENTA = RE.CODVENTA " & vbCrLf & _
                   "AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADENTREGA," & vbCrLf & _
                   "(RE.CODREMISION) as CODENTREGA," & vbCrLf & _
                   "ISNULL((RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf & _
                   " from REMISION  rE " & vbCrLf & _
                   "INNER JOIN REMISIONDETALLE RED ON RED.CODREMISION=rE.CODREMISION " & vbCrLf & _
                   " LEFT OUTER JOIN VENTAS V on rE.CODVENTA = V.CODVENTA " & vbCrLf & _
                   " inner join SUCURSAL SU on SU.CODSUCURSAL = rE.CODSUCURSAL " & vbCrLf & _
                   " LEFT OUTER JOIN TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = RE.CODCOMPROBANTE " & vbCrLf & _
                   " inner join CLIENTES C on  RE.CODCLIENTE = C.CODCLIENTE " & vbCrLf & _
                   " inner join EMPRESA E on RE.CODEMPRESA = E.CODEMPRESA " & vbCrLf & _
                   " inner join PRODUCTOS P on RED.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                   " inner join LINEA L on P.CODLINEA = L.CODLINEA " & vbCrLf & _
                   " inner join RUBRO R on P.CODRUBRO = R.CODRUBRO " & vbCrLf & _
                   " left outer join UNIDADMEDIDA U on U.CODMEDIDA = P.CODMEDIDA " & vbCrLf & _
                   " left outer join MARCA M on M.CODMARCA = P.CODMARCA " & vbCrLf & _
                   "WHERE  V.CODVENTA =@codigo_venta AND  RE.CODREMISION =@codigo ORDER BY LINEANUMERO "
        Else
            ' Same shape as the tipo 0 query, but the remision is linked to the document through
            ' CODPRESUPUESTO. The ordered quantity comes from PRESUPUESTOVENTASDETALLE.CANTIDAD.
            sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO,-- max(str(VD.CANTIDADVENTA,15,2)) as CANTIDADVENTA, " & vbCrLf & _
                "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1  WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf & _
                "(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, (ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf & _
                "(P.CODMONEDA) AS CODMONEDA, (P.CODIVA) AS CODIVA,  (V.ESTADO) AS ESTADO,(V.DIRENVIO) as DIRENVIO, " & vbCrLf & _
                " str(red.CANTIDAD,15,2) as CANTIDADENTREGA22,(RED.LINEANUMERO)LINEANUMERO," & vbCrLf & _
                "ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) " & vbCrLf & _
                "FROM REMISION RE1,REMISIONDETALLE VD1  " & vbCrLf & _
                "WHERE(RE1.CODREMISION = VD1.CODREMISION)" & vbCrLf & _
                "and re1.CODPRESUPUESTO = RE.CODPRESUPUESTO " & vbCrLf & _
                "AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADENTREGA," & vbCrLf & _
                "(RE.CODREMISION) as CODENTREGA," & vbCrLf & _
                "ISNULL((RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf & _
                " from REMISION  rE " & vbCrLf & _
                "INNER JOIN REMISIONDETALLE RED ON RED.CODREMISION=rE.CODREMISION " & vbCrLf & _
                " LEFT OUTER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO " & vbCrLf & _
                " inner join SUCURSAL SU on SU.CODSUCURSAL = rE.CODSUCURSAL " & vbCrLf & _
                " LEFT OUTER JOIN TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = RE.CODCOMPROBANTE " & vbCrLf & _
                " inner join CLIENTES C on  RE.CODCLIENTE = C.CODCLIENTE " & vbCrLf & _
                " inner join EMPRESA E on RE.CODEMPRESA = E.CODEMPRESA " & vbCrLf & _
                " inner join PRODUCTOS P on RED.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                " inner join LINEA L on P.CODLINEA = L.CODLINEA " & vbCrLf & _
                " inner join RUBRO R on P.CODRUBRO = R.CODRUBRO " & vbCrLf & _
                " left outer join UNIDADMEDIDA U on U.CODMEDIDA = P.CODMEDIDA " & vbCrLf & _
                " left outer join MARCA M on M.CODMARCA = P.CODMARCA " & vbCrLf & _
                "WHERE  V.CODPRESUPUESTO =@codigo_venta AND  RE.CODREMISION =@codigo ORDER BY LINEANUMERO "

        End If
            ' The reader is returned with cnn still open. On error the message is shown, the
            ' connection is closed, and the caller gets Nothing.
            Try
                cmd = New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@codigo_venta", codigo_venta)
                cmd.Parameters.AddWithValue("@codigo", codigo)
                dr = cmd.ExecuteReader
                Return dr
            Catch ex As Exception
                MsgBox(ex.ToString)
                ser.Cerrar(cnn)
            Finally
        End Try
    End Function
    ''' <summary>
    ''' Returns a reader over the ordered quantity of one product in one document, trimmed by RTRIM
    ''' so that 3 reads as "3.00". There is no row when the product is not on the document.
    ''' </summary>
    Public Function Producto_Ventas2(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""

        If tipo = 0 Then
            sql = "SELECT   RTRIM (STR (VD.CANTIDADVENTA,15,2))  AS CANTIDADVENTA FROM VENTASDETALLE VD WHERE VD.CODPRODUCTO = @codigo_de_producto AND VD.CODVENTA = @codigo_venta "
        Else
            sql = "SELECT   RTRIM (STR (VD.CANTIDAD,15,2))  AS CANTIDADVENTA FROM PRESUPUESTOVENTASDETALLE VD WHERE VD.CODPRODUCTO = @codigo_de_producto AND VD.CODPRESUPUESTO = @codigo_venta "

        End If
        ' The Catch shows no message: it only closes the connection, and the function then returns
        ' Nothing. On success the connection stays open for the returned reader.
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codigo_de_producto", codigo_de_producto)
            cmd.Parameters.AddWithValue("@codigo_venta", codigo_venta)
            dr = cmd.ExecuteReader
            Return dr
        Catch
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function


End Class
