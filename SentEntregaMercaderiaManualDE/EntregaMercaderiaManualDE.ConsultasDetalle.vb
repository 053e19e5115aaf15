' Reads delivery-note lines and sale or quote lines from the database, along with ordered and
' delivered quantities and one product's full record. Every method goes through class-level fields
' (ser, cnn or sqlc, cmd, da, sql, dr, ds and the shared tables), so a call can replace or empty
' what an earlier call left there. Methods that return a DataTable or DataSet open the connection,
' fill, and close it in Finally. The two methods that return a SqlDataReader leave the connection
' open, and the caller must close it after reading. Most failures are shown in a message box and
' swallowed, so the caller gets an empty table or Nothing instead of an exception.
Imports System.Data.SqlClient
Imports Funcion
Imports BD
Partial Public Class EntregaMercaderiaManualDE

    Public Function drDetalleCheck3(ByVal codigo As Long, ByVal cod_sucursal As Long,
                                    ByVal cod_comprobante As Long, ByVal fecha As String) As DataTable

        ' A new ABD replaces the shared ser, and its Abrir() returns the open connection kept in
        ' cnn. The Finally block below closes that connection.
        ser = New BD.ABD()
        cnn = ser.Abrir()
        ' Only the rows are cleared, so the columns from an earlier fill stay in place. Without
        ' the clear, Fill would add this delivery's lines after the previous call's lines.
        dtCodigo.Rows.Clear()
        sql = ""


        ' Joining PRESUPUESTOVENTASDETALLE on the quote code and product repeats each delivery line
        ' once per quote line holding that product. The GROUP BY folds them back to one row per quote, product and barcode,
        ' hence MAX rather than SUM: with the product on 3 quote lines, a 4-unit line would SUM to 12 while MAX
        ' keeps 4. Only the date part of FECHAENTREGA is compared, so a delivery at any hour of
        ' that day matches @fecha. Quantities come back as text from STR(x,15,2): 12.5 becomes
        ' "12.50" right-aligned in 15 characters, so callers must trim before parsing.
        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " + vbCrLf _
            + "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1 " _
            + " WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," + vbCrLf _
            + "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " + vbCrLf _
            + "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " + vbCrLf _
            + "STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," + vbCrLf _
            + "MAX(RE.CODREMISION) as CODENTREGA," + vbCrLf _
            + "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" + vbCrLf _
            + "FROM REMISION RE " + vbCrLf _
            + "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" + vbCrLf _
            + "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" + vbCrLf _
            + "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" + vbCrLf _
            + "LEFT JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO AND VD.CODPRODUCTO=RED.CODPRODUCTO" + vbCrLf _
            + "WHERE  RE.CODREMISION =" & codigo &
            " AND  RE.CODSUCURSAL = " & cod_sucursal &
            " AND cast(fechaentrega as date) = @fecha GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA " +
            " ORDER BY LINEANUMERO"

        Try
            cmd.CommandText = sql
            cmd.Connection = cnn
            ' The adapter builds its own SelectCommand from sql and cnn, so the @fecha parameter
            ' goes onto that command. The shared cmd set just above is not the one that runs.
            da = New SqlDataAdapter(sql, cnn)
            ' A Nothing date is sent as an empty string, so the parameter always carries a value
            ' when the query runs.
            da.SelectCommand.Parameters.AddWithValue("@fecha", If(fecha, ""))
            da.Fill(dtCodigo)

        Catch ex As Exception
            ' The error is swallowed here. The method still returns dtCodigo, which is then empty
            ' because its rows were cleared before the query.
            MsgBox(ex.ToString)
        Finally
            ' Runs on both success and failure, so the connection opened above is released either
            ' way.
            ser.Cerrar(cnn)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Runs the same query as drDetalleCheck3 but fills the class-level dtDetalle through the
    ''' shared cmd and the sqlc connection. It calls Abrir(sqlc) on the existing ser instead of
    ''' creating a new ABD, so ser must already be set before this is called.
    ''' </summary>
    Public Function DsRecorrerDetalleRemision2(ByVal codigo As Long, ByVal cod_sucursal As Long,
                                               ByVal cod_comprobante As Long, ByVal fecha As String) As DataTable

        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""

        ' The text matches the query in drDetalleCheck3 and drDetalleCheck2. The three methods
        ' return the same columns only while these three copies stay alike.
        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " + vbCrLf _
            + "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1 " _
            + " WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," + vbCrLf _
            + "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " + vbCrLf _
            + "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " + vbCrLf _
            + "STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," + vbCrLf _
            + "MAX(RE.CODREMISION) as CODENTREGA," + vbCrLf _
            + "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" + vbCrLf _
            + "FROM REMISION RE " + vbCrLf _
            + "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" + vbCrLf _
            + "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" + vbCrLf _
            + "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" + vbCrLf _
            + "LEFT JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO AND VD.CODPRODUCTO=RED.CODPRODUCTO" + vbCrLf _
            + "WHERE  RE.CODREMISION =" & codigo &
            " AND  RE.CODSUCURSAL = " & cod_sucursal &
            " AND cast(fechaentrega as date) = @fecha GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA " +
            " ORDER BY LINEANUMERO"

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            ' cmd is shared with other methods, and AddWithValue appends to its collection.
            ' Clearing first leaves exactly one @fecha, holding this call's value, instead of
            ' stale or repeated parameters from earlier calls.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
            ' Built from cmd, so the adapter runs with the connection and the @fecha parameter set
            ' on the lines just above.
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)

        Catch ex As Exception
            ' The error is swallowed, and dtDetalle comes back with no rows because they were
            ' cleared at the start.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Same query again, but it fills a DataTable created inside this method. Each call therefore
    ''' returns its own table, which later calls cannot clear or refill. It uses the existing ser,
    ''' so ser must already be set.
    ''' </summary>
    Public Function drDetalleCheck2(ByVal codigo As Long, ByVal cod_sucursal As Long,
                                    ByVal cod_comprobante As Long, ByVal fecha As String) As DataTable
        Dim dtDetalleCheck As New DataTable

        cnn = New SqlConnection

        ' Abrir() returns the connection actually used here. It takes the place of the
        ' SqlConnection created on the line above.
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        dtDetalleCheck.Rows.Clear()
        sql = ""

        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " + vbCrLf _
               + "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1 " _
               + " WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," + vbCrLf _
               + "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " + vbCrLf _
               + "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " + vbCrLf _
               + "STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," + vbCrLf _
               + "MAX(RE.CODREMISION) as CODENTREGA," + vbCrLf _
               + "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" + vbCrLf _
               + "FROM REMISION RE " + vbCrLf _
               + "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" + vbCrLf _
               + "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" + vbCrLf _
               + "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" + vbCrLf _
               + "LEFT JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO AND VD.CODPRODUCTO=RED.CODPRODUCTO" + vbCrLf _
               + "WHERE  RE.CODREMISION =" & codigo &
               " AND  RE.CODSUCURSAL = " & cod_sucursal &
               " AND cast(fechaentrega as date) = @fecha GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA " +
               " ORDER BY LINEANUMERO"

        Try
            cmd.CommandText = sql
            cmd.Connection = cnn
            ' As in drDetalleCheck3, the adapter's own SelectCommand runs the query and carries
            ' @fecha, not the shared cmd.
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@fecha", If(fecha, ""))
            da.Fill(dtDetalleCheck)

        Catch ex As Exception
            ' On failure the new table is returned with no rows and no columns.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtDetalleCheck
    End Function
    ''' <summary>
    ''' Lists every line of a sale (tipo = 0) or of a quote (any other tipo), in line-number order.
    ''' Each row also carries totals over all deliveries made against that document, with no date
    ''' limit. The result is a fresh DataTable, and the connection is closed before the method
    ''' returns.
    ''' </summary>
    Public Function drDetallecompro(ByVal codigo_venta As Long, ByVal tipo As Long) As DataTable
        Dim dt As New DataTable
        ser.Abrir(sqlc)

        dt.Rows.Clear()

        ' Both branches give the same column names, so callers can read either result the same
        ' way.
        If tipo = 0 Then
            ' Three correlated subqueries look only at deliveries tied to this sale and product.
            ' The first adds up the delivered quantity: deliveries of 3 and 2 units give "5.00"
            ' padded to 15 characters. The second takes the highest delivery code, and the third
            ' takes the latest delivery date. With no deliveries, ISNULL returns 0 for the
            ' quantity and the code.
            sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " + vbCrLf _
           + "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,VD.LINEANUMERO, " + vbCrLf _
           + "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, " + vbCrLf _
           + "isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI " +
           " from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," + vbCrLf _
           + "isnull((Select MAX(R.CODREMISION) AS COD  " +
           " from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," + vbCrLf _
           + "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC " +
           " from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" + vbCrLf _
           + "FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P" + vbCrLf _
           + "WHERE VD.CODVENTA=VE.CODVENTA" + vbCrLf _
           + "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=" & codigo_venta & " ORDER BY VD.LINEANUMERO"
        Else
            ' The quote code is aliased as CODVENTA and the quote's CANTIDAD as CANTIDADVENTA. The
            ' delivery subqueries match on CODPRESUPUESTO instead of CODVENTA.
            sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, " + vbCrLf _
            + "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,VD.LINEANUMERO, " + vbCrLf _
            + "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, " + vbCrLf _
            + "isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI " +
            " from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," + vbCrLf _
            + "isnull((Select MAX(R.CODREMISION) AS COD  " +
            " from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," + vbCrLf _
            + "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC " +
            " from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" + vbCrLf _
            + "FROM PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P" + vbCrLf _
            + "WHERE  VD.CODPRESUPUESTO=VE.CODPRESUPUESTO" + vbCrLf _
            + "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=" & codigo_venta & " ORDER BY VD.LINEANUMERO  "
        End If

        ' This query takes no parameters. Both codes are joined straight into the SQL text as
        ' numbers.
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)

        Catch ex As Exception
            ' On failure the error is shown and dt comes back with no rows.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns an open reader over one sale's lines, in line-number order, with delivered totals
    ''' across all deliveries. The connection in cnn stays open after a successful call, so the
    ''' caller must read the rows, then close the reader and the connection.
    ''' </summary>
    Public Function drDetalleVentas2(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader

        ser = New BD.ABD

        cnn = ser.Abrir()
        sql = ""

        sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " + vbCrLf _
        + "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,VD.LINEANUMERO, " + vbCrLf _
        + "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, " + vbCrLf _
        + "ISNULL((SELECT SUM((VD1.CANTIDAD)) FROM REMISION RE1,REMISIONDETALLE VD1 " +
            " WHERE RE1.CODREMISION=VD1.CODREMISION " + vbCrLf +
            "and re1.CODVENTA = VE.CODVENTA AND VD1.CODPRODUCTO = VD.CODPRODUCTO),0)CANTIDADENTREGA, " + vbCrLf +
            "/*isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI " +
            " from remision r, REMISIONDETALLE EM where r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA,*/" + vbCrLf _
            + "isnull((Select MAX(R.CODREMISION) AS COD  " +
            " from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," + vbCrLf _
            + "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC " +
            " from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" + vbCrLf _
            + "FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P" + vbCrLf _
            + "WHERE VD.CODVENTA=VE.CODVENTA" + vbCrLf _
            + "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=" & codigo_venta & " ORDER BY VD.LINEANUMERO"

        Try
            ' Replaces the shared cmd with a command bound to this connection. Methods that later
            ' use cmd get this object.
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()
            ' The reader is also kept in the shared dr field. The method returns while the
            ' connection is still open.
            Return dr

        Catch ex As Exception
            ' After a failure the connection is closed and control falls out of the function, so a
            ' VB function of this type returns Nothing. Callers must check for Nothing before
            ' reading.
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try


    End Function
    ''' <summary>
    ''' Returns an open reader that pairs every delivery line made against a quote with the quote's
    ''' own line for that product. The caller must close the reader and the connection held in cnn.
    ''' </summary>
    Public Function drDetallePresu(ByVal codigo_venta As Long) As SqlDataReader

        ser = New BD.ABD

        cnn = ser.Abrir()
        sql = ""

        ' The joins are inner and there is no GROUP BY. A product with no delivery yields no row,
        ' and a product delivered twice yields two rows, one per delivery line. There is no ORDER
        ' BY, so the row order is not fixed.
        sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, " + vbCrLf _
            + "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " + vbCrLf _
            + "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, " + vbCrLf _
            + "STR ((RED.CANTIDAD),15,2) as CANTIDADENTREGA,RE.CODREMISION AS  CODREMISION, FECHAENTREGA as FECHAENTREGA" + vbCrLf _
            + "FROM REMISION RE,REMISIONDETALLE RED,PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P" + vbCrLf _
            + "WHERE  RED.CODREMISION=RE.CODREMISION" + vbCrLf _
            + "AND VE.CODPRESUPUESTO=RE.CODPRESUPUESTO AND VD.CODPRESUPUESTO=VE.CODPRESUPUESTO AND VD.CODPRODUCTO=RED.CODPRODUCTO" + vbCrLf _
            + "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=" & codigo_venta & " "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()
            Return dr

        Catch ex As Exception
            MsgBox(ex.ToString)
            ' As in drDetalleVentas2, a failure closes the connection and the function returns
            ' Nothing.
            ser.Cerrar(cnn)
        Finally

        End Try


    End Function

    ''' <summary>
    ''' Loads one product of one company with the codes and descriptions of its family, line,
    ''' category, VAT, currency, unit, status, discount and three ledger accounts, plus its sale
    ''' price. Everything comes back as a single row in ds.Tables(0). A product that is not found
    ''' gives a table with no rows.
    ''' </summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipocli As Long, ByVal codigo_moneda As Long) As DataSet

        cnn = New SqlConnection
        da = New SqlDataAdapter

        cnn = ser.Abrir()
        sql = ""
        ' The DECLARE and SET statements produce no result set, so Fill receives only the final
        ' SELECT. Each lookup is a scalar subquery scoped to @EMPRE. A missing match becomes '' or
        ' 0 through ISNULL, and CAST to VARCHAR(40) cuts longer text to 40 characters. If any
        ' subquery matches more than one row, SQL Server raises an error. An example is two ORDEN
        ' = 1 prices for the same branch, client type and currency.
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOCLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " _
        + "SET @EMPRE = " & codigo_empresa & " " _
        + "SET @SUCU = " & codigo_sucursal & " " _
        + "SET @TIPOCLI = " & codigo_tipocli & " " _
        + "SET @MONEDAVENTA = " & codigo_moneda & " " _
        + "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, " _
        + "P.CODESTADOPRODUCTO, ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " _
        + "ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, " _
        + "ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, " _
        + "ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " _
        + "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " _
        + "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " _
        + "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " _
        + "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " _
        + "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP " _
        + "WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI " _
        + "AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " _
        + "FROM PRODUCTOS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""

        ' Both da and ds are shared fields that are replaced on every call, so a DataSet returned
        ' earlier stays unchanged.
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet

        ' There is no Catch here, unlike the other methods, so a database error reaches the caller
        ' instead of a message box.
        Try
            ' Fill opens nothing itself here, because cnn was already opened by ser.Abrir().
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

End Class
