' Records, deletes and reads factory production orders in SQL Server, each stored as a header row,
' product lines and raw-material lines. Insertar and Eliminar run all their statements through one
' shared SqlCommand inside one transaction. They adjust branch stock only for materials whose
' product has ACTUALIZARSTOCK = 1, log an audit movement through that same command, and then
' commit, rolling back on any exception. The reader methods clear and refill DataTables held as
' fields and return those same instances, so a later call to a reader that shares the table
' refills what an earlier caller got. Every method opens and closes sqlc itself and reuses cmd,
' sql and the counters, so calls on one instance must not overlap.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class OrdenProduccionFabrica

    ''' <summary>
    ''' Supplies the Validar_Tabla check of a product's ACTUALIZARSTOCK flag and the
    ''' Descripcion_Tabla lookups of branch, voucher-type and currency names that are passed to the
    ''' audit entry.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Opens and closes sqlc at the start and end of every public method.
    ''' </summary>
    Private ser As New BD.ABD
    Private sqlc As SqlConnection
    ''' <summary>
    ''' One command object is reused by every method, so each method resets its Connection,
    ''' CommandText and, where needed, its Parameters before running.
    ''' </summary>
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    ''' <summary>
    ''' The result tables live as long as the instance. Rows.Clear keeps existing columns, so a
    ''' table filled by queries of different shapes keeps the union of their columns.
    ''' </summary>
    Private dtCodigo As DataTable = New DataTable("CODIGO")
    Private dtDescripcion As DataTable = New DataTable("DESCRIPCION")
    Private dtProducto As DataTable = New DataTable("PRODUCTO")
    ''' <summary>
    ''' Shared by DsRecorrerMateriaPrima, DsMateriaPrima and DsMateriaPrimaFormula; each call
    ''' empties the rows the previous one returned.
    ''' </summary>
    Private dtMateriaPrima As DataTable = New DataTable("MATERIAPRIMA")
    Private dtMateriaPrimaSucursal As DataTable = New DataTable("MATERIAPRIMASUCURSAL")
    Private i, ii As Integer
    ''' <summary>
    ''' Scratch text for quantities and costs while they are converted from comma-decimal form to
    ''' invariant form before Decimal.Parse.
    ''' </summary>
    Private cantidad, costopromedio, costo As String

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Returns the new CODORDENPRODUCCION, or 0 if anything fails. dtProductos rows need CANTIDAD,
    ''' COSTO, CODPRODUCTO, LIN and CODFORMULA; dtMateriaPrima rows need those minus CODFORMULA plus
    ''' CODSUCURSAL. CANTIDAD and COSTO are comma-decimal text, while cotizacion1 and cotizacion2
    ''' must already use a period as the decimal mark.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Long, ByVal codSucursalPertenece As Long, ByVal codComprobante As Long, ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Long
        ser.Abrir(sqlc)
        ' The transaction is named so that the Rollback in the Catch block can refer to the same
        ' name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codigo As Long
            Dim numero As String

            sql = ""
            ' One batch takes @CODIGO as the highest existing code plus one (41 gives 42, an empty
            ' table gives 1) and starts @NUMORDEN at DETPC.ULTIMO + 1 for this company,
            ' codSucursalPertenece, IP and voucher type, or at 1 if no such row exists. The loop
            ' then advances past numbers already used by this voucher type: if ULTIMO is 7 and
            ' orders 8 and 9 exist, the order gets 10. The batch inserts the header, writes the
            ' number back to DETPC and returns both values.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
            "       @CONDICION INTEGER, " & vbCrLf & _
            "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
            "       @NUMORDEN INTEGER, " & vbCrLf & _
            "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
            "       SET @CODIGO = (SELECT ISNULL(MAX(CODORDENPRODUCCION), 0) + 1 FROM ORDENPRODUCCIONFABRICA) " & vbCrLf & _
            "       SET @CONDICION = 10 " & vbCrLf & _
            "       SET @NUMORDEN = ISNULL((SELECT D.ULTIMO+1 AS ULTIMO FROM DETPC D " & vbCrLf & _
            "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
            "       AND D.IP = @IP " & vbCrLf & _
            "       AND D.CODCOMPROBANTE = " & codComprobante & "), 1) " & vbCrLf & _
            "       WHILE @CONDICION = 10 " & vbCrLf & _
            vbTab & "    BEGIN " & vbCrLf & _
            vbTab & vbTab & "    SELECT @EXISTE=ISNULL(MAX(CODORDENPRODUCCION),0) FROM ORDENPRODUCCIONFABRICA " & vbCrLf & _
            "           WHERE NUMEROOP = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
            vbTab & vbTab & "    IF @EXISTE = 0 " & vbCrLf & _
            vbTab & vbTab & vbTab & "BEGIN " & vbCrLf & _
            vbTab & vbTab & vbTab & "    SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "SET @CONDICION=20 " & vbCrLf & _
            vbTab & vbTab & vbTab & "END " & vbCrLf & _
            vbTab & vbTab & "    ELSE " & vbCrLf & _
            vbTab & vbTab & vbTab & "BEGIN " & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf & _
            vbTab & vbTab & vbTab & "END " & vbCrLf & _
            vbTab & vbTab & "END " & vbCrLf & _
            "   INSERT INTO ORDENPRODUCCIONFABRICA(CODORDENPRODUCCION, CODSUCURSAL, CODCOMPROBANTE, " & vbCrLf & _
            "   NUMEROOP, FECHAOP, CODPROVEEDOR, OBSERVACION, CODMONEDA, COTIZACION1, COTIZACION2, " & vbCrLf & _
            "   FECGRA, CODUSUARIO, CODEMPRESA)" & vbCrLf & _
            "   VALUES(@CODIGO, " & codSucursal & ", " & codComprobante & ", " & vbCrLf & _
            "   @NUMEROCOMPROBANTE, @FECHA, " & codProveedor & ", @OBSERVACION, " & codMoneda & ", " & vbCrLf & _
            "   @COTIZACION1, @COTIZACION2, GETDATE(), " & codUsuario & ", " & codEmpresa & ") " & vbCrLf & _
            "   UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
            "   WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "   AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & "    SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.Parameters.Clear()
            ' A Nothing IP, date or observation is sent as an empty string rather than as a
            ' database null.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            ' Parsed with the invariant culture, so the text must use a period as the decimal
            ' separator; text that cannot be parsed throws, and the whole insert is rolled back.
            cmd.Parameters.AddWithValue("@COTIZACION1", Decimal.Parse(cotizacion1, CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@COTIZACION2", Decimal.Parse(cotizacion2, CultureInfo.InvariantCulture))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            ' If no row comes back, codigo stays 0 and numero stays Nothing, and the detail
            ' inserts below use that 0.
            If dr.HasRows = True Then
                dr.Read()
                codigo = dr("CODIGO")
                numero = dr("NUMERO")
                ' The reader has to be closed before the same connection can run the detail
                ' inserts.
                dr.Close()
            End If
            cmd.Parameters.Clear()

            For i = 0 To dtProductos.Rows.Count - 1
                cantidad = dtProductos.Rows(i)("CANTIDAD")
                ' Periods are taken as thousands separators and removed, then the comma becomes
                ' the decimal point, so "1.234,56" turns into "1234.56" for the invariant parse.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtProductos.Rows(i)("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' The order code is concatenated in, and every line value goes in as a parameter.
                ' LIN is stored as CODLINEA, which the readers later sort by.
                sql = "INSERT INTO ORDENPRODUCCIONDETALLEFABRICA(CODORDENPRODUCCION, CODPRODUCTO, CODLINEA, CANTIDAD, COSTO, CODFORMULA) " & _
                    "VALUES(" & codigo & ", @CODPRODUCTO, @LIN, " & _
                    "@CANTIDAD, @COSTO, @CODFORMULA)"
                ' Parameters from the previous row or from the header batch must be removed before
                ' this row's parameters are added to the shared command.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@LIN", dtProductos.Rows(i)("LIN"))
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@COSTO", Decimal.Parse(costo, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODFORMULA", dtProductos.Rows(i)("CODFORMULA"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            For ii = 0 To dtMateriaPrima.Rows.Count - 1
                cantidad = dtMateriaPrima.Rows(ii)("CANTIDAD")
                ' Same comma-decimal conversion as for products: "12,5" becomes "12.5".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtMateriaPrima.Rows(ii)("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                'INSERTAR MATERIA PRIMA
                sql = ""
                ' Each material line is saved with its own CODSUCURSAL, the branch whose stock it
                ' draws from, which can differ from the order's branch.
                sql = "INSERT INTO ORDENPRODUCCIONMATERIAPRIMAFABRICA(CODORDENPRODUCCION, " & _
                " CODPRODUCTOMATERIAPRIMA, CODSUCURSAL, CODLINEA, CANTIDAD, COSTO) " & _
                "VALUES(" & codigo & ",  @CODPRODUCTO, @CODSUCURSAL, " & _
                "@LIN, @CANTIDAD, @COSTO)"

                'SOLO SI LA MATERIA PRIMA ACTUALIZA STOCK, DAR DE BAJA CON LA CANTIDAD REQUERIDA
                If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(ii)("CODPRODUCTO"), codEmpresa) = 1 Then
                    ' This is appended to the same batch, so the insert and the stock decrease run
                    ' in one round trip with the same @CANTIDAD. For example, a stock of 50 with a
                    ' CANTIDAD of "12,5" becomes 37.5. Materials not flagged for stock get only
                    ' the insert.
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @CODPRODUCTO " & "AND CODSUCURSAL = @CODSUCURSAL "
                End If
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtMateriaPrima.Rows(ii)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(ii)("CODSUCURSAL"))
                cmd.Parameters.AddWithValue("@LIN", dtMateriaPrima.Rows(ii)("LIN"))
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@COSTO", Decimal.Parse(costo, CultureInfo.InvariantCulture))
                cmd.CommandText = sql
                ' Runs once per material row. If it fails, the catch rolls back every earlier
                ' line, the header and the DETPC number.
                cmd.ExecuteNonQuery()

            Next
            cmd.Parameters.Clear()

            ' The audit call receives cmd, which still carries the open transaction. It passes the
            ' number with a trailing space and the count of material rows. Its flag arguments here
            ' are 1, 0, 0, while Eliminar passes 0, 0, 1.
            auditoria.InsertarMovimiento("Orden de Producción", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commits only after the header, all lines, all stock changes and the audit entry have
            ' succeeded.
            myTrans.Commit()
            Return codigo

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarOrden")
            Catch ex2 As Exception
                ' If the rollback itself throws while the transaction still has a connection, the
                ' method returns 0 without showing the message.
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            ' Shows the full exception text to the user before reporting failure as 0.
            MsgBox(ex.ToString)
            Return 0
        Finally
            ' Runs on every path, including the returns inside Try and Catch, so the connection is
            ' always handed back to ser.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Undoes an order in one transaction and returns True on commit and False on any error,
    ''' without a message box. Stock is restored from the dtMateriaPrima rows the caller passes, not
    ''' from the stored material lines, so those rows must carry the same products, branches and
    ''' quantities that Insertar used.
    ''' </summary>
    Public Function Eliminar(ByVal codOrden As Long, ByVal numero As String, ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim a As Integer

            ' Restores stock before any rows are deleted, so a failure here still leaves the order
            ' intact after rollback.
            For a = 0 To dtMateriaPrima.Rows.Count - 1
                cantidad = dtMateriaPrima.Rows(a)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' Only products flagged for stock were decreased by Insertar, so only those are
                ' added back.
                If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(a)("CODPRODUCTO"), codEmpresa) = 1 Then
                    sql = ""
                    ' This is the inverse of the decrease in Insertar: a stock of 37.5 plus "12,5"
                    ' returns to 50.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                    "WHERE CODSUCURSAL = @CODSUCURSAL " & _
                    "AND CODPRODUCTO = @CODPRODUCTO "

                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(a)("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtMateriaPrima.Rows(a)("CODPRODUCTO"))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            Next a
            ' The delete statements take no parameters, so the leftover material parameters are
            ' removed first.
            cmd.Parameters.Clear()

            sql = ""
            ' Material lines and product lines are removed before the header row that they
            ' reference by CODORDENPRODUCCION.
            sql = "DELETE FROM ORDENPRODUCCIONMATERIAPRIMAFABRICA " & _
            "WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONDETALLEFABRICA " & _
            "WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONFABRICA " & _
            "WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit entry mirrors the one in Insertar but uses the flag pattern 0, 0, 1, and
            ' it runs inside the transaction before the commit.
            auditoria.InsertarMovimiento("Orden de Producción", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarOrden")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Any failure, including a rollback that threw, ends as False.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Returns every order code of the company. With no ORDER BY, the row order is whatever the
    ''' server returns.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODORDENPRODUCCION FROM ORDENPRODUCCIONFABRICA WHERE CODEMPRESA = " & codigo_empresa & ""
        Try
            ' The connection is set again because the shared command may have been left pointing
            ' elsewhere by the last call.
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            ' On error the user sees the exception, and the table is returned anyway, empty or
            ' partly filled.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns at most one row describing the order. The inner joins mean that a missing branch,
    ''' voucher type, supplier, currency or user gives no row at all.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Style 103 formats dates as dd/mm/yyyy. Style 108 cut to five characters gives hh:mi, so
        ' FECHAGRABACION reads "dd/mm/yyyy  hh:mi" with two spaces between the parts.
        sql = "SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              "OP.NUMEROOP AS NUMERO, CONVERT(VARCHAR(10), OP.FECHAOP, 103) AS FECHA, P.CODPROVEEDOR, " & _
              "RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(P.APELLIDO)+' '+RTRIM(P.NOMBRE) AS PROVEEDOR, RTRIM(OP.OBSERVACION) AS OBSERVACION, " & _
              "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, OP.COTIZACION1, OP.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & _
              "CONVERT(VARCHAR(10), OP.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), OP.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              "FROM ORDENPRODUCCIONFABRICA OP INNER JOIN SUCURSAL S ON OP.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE T " & _
              "ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR INNER JOIN MONEDA M ON " & _
              "OP.CODMONEDA = M.CODMONEDA INNER JOIN USUARIO U ON OP.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              "WHERE OP.CODORDENPRODUCCION = " & codOrden & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the order's product lines with barcode and description, in the CODLINEA order that
    ''' Insertar stored from LIN. A line whose product no longer exists in PRODUCTOS is dropped by
    ''' the inner join.
    ''' </summary>
    Public Function DsRecorrerProductos(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT OD.CODFORMULA, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS PRODUCTO " & _
              "FROM ORDENPRODUCCIONDETALLEFABRICA OD " & _
              "INNER JOIN PRODUCTOS P ON OD.CODPRODUCTO = P.CODPRODUCTO " & _
              "WHERE OD.CODORDENPRODUCCION = " & codOrden & " " & _
              "ORDER BY OD.CODLINEA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Returns the order's material lines with branch, product and unit-of-measure text, ordered by
    ''' CODLINEA.
    ''' </summary>
    Public Function DsRecorrerMateriaPrima(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""
        ' The aliases CODPRODUCTO and COSTOPROMEDIO match the column names DsMateriaPrima
        ' produces, so both results fill dtMateriaPrima under the same names.
        sql = " SELECT MT.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " MT.CODPRODUCTOMATERIAPRIMA AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              " U.CODMEDIDA AS CODMEDIDA, RTRIM(U.NUMMEDIDA) AS NUMMEDIDA, RTRIM(U.DESMEDIDA) AS DESMEDIDA, " & _
              " RTRIM(P.DESPRODUCTO) AS PRODUCTOMP, MT.CANTIDAD, MT.COSTO AS COSTOPROMEDIO " & _
              " FROM ORDENPRODUCCIONMATERIAPRIMAFABRICA MT INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MT.CODSUCURSAL " & _
              " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MT.CODPRODUCTOMATERIAPRIMA " & _
              " INNER JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA " & _
              " WHERE CODORDENPRODUCCION = " & codOrden & " " & _
              " ORDER BY MT.CODLINEA "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrima
    End Function

    ''' <summary>
    ''' Lists the ingredients of every active formula (ESTADO = 1) of the company that produces
    ''' product codigo_producto, in formula line order. cantidad is the quantity to produce, as
    ''' invariant-culture text such as "40" or "2.5".
    ''' </summary>
    Public Function DsMateriaPrima(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, ByVal codEmpresa As Long, ByVal cantidad As String) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""

        sql = "SELECT PFD.CODPRODUCTO AS CODPRODUCTO , PFD.CANTIDAD, P.CODMEDIDA,PF.CODPRODUCTO AS PRODUCTO ,PF.RENDIMIENTO AS RENDIMIENTO, " & _
          "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTOMP, P.ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, M.CODMEDIDA, " & _
          "RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, RTRIM(M.DESMEDIDA) AS DESMEDIDA, " & _
          "(CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * @CANTIDAD) " & _
          "WHEN 1 THEN ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODSUCURSAL = " & codigo_Sucursal & " AND PS.CODPRODUCTO = PFD.CODPRODUCTO), 0) " & _
          "END) AS STOCK FROM PRODUCCIONFORMULAFABRICA PFF " & _
          " INNER JOIN PRODUCCIONFORMULAPRODUCTOFABRICA PF ON PF.CODFORMULA = PFF.CODFORMULA " & _
          " INNER JOIN PRODUCCIONFORMULADETALLEFABRICA PFD ON PF.CODFORMULA = PFD.CODFORMULA INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
          "WHERE PFF.ESTADO = 1 AND PF.CODPRODUCTO = " & codigo_producto & " AND PFF.CODEMPRESA = " & codEmpresa & " " & _
          "ORDER BY PFD.CODLINEA"

        Try
            ' The shared command may still hold parameters from an earlier call, so they are
            ' cleared before @CANTIDAD is added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrima
    End Function

    ''' <summary>
    ''' Runs the same ingredient query as DsMateriaPrima, but the value passed as codigo_producto is
    ''' compared with PFF.CODFORMULA, so callers pass a formula code here.
    ''' </summary>
    Public Function DsMateriaPrimaFormula(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, ByVal codEmpresa As Long, ByVal cantidad As String) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""

        sql = "SELECT PFD.CODPRODUCTO AS CODPRODUCTO , PFD.CANTIDAD, P.CODMEDIDA,PF.CODPRODUCTO AS PRODUCTO ,PF.RENDIMIENTO AS RENDIMIENTO, " & _
          "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTOMP, P.ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, M.CODMEDIDA, " & _
          "RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, RTRIM(M.DESMEDIDA) AS DESMEDIDA, " & _
          "(CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * @CANTIDAD) " & _
          "WHEN 1 THEN ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODSUCURSAL = " & codigo_Sucursal & " AND PS.CODPRODUCTO = PFD.CODPRODUCTO), 0) " & _
          "END) AS STOCK FROM PRODUCCIONFORMULAFABRICA PFF " & _
          " INNER JOIN PRODUCCIONFORMULAPRODUCTOFABRICA PF ON PF.CODFORMULA = PFF.CODFORMULA " & _
          " INNER JOIN PRODUCCIONFORMULADETALLEFABRICA PFD ON PF.CODFORMULA = PFD.CODFORMULA INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
          "WHERE PFF.ESTADO = 1 AND PFF.CODFORMULA = " & codigo_producto & " AND PFF.CODEMPRESA = " & codEmpresa & " " & _
          "ORDER BY PFD.CODLINEA"

        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrima
    End Function

    ''' <summary>
    ''' Returns one product's stock in every branch whose CODSUCURSALPERTENECE is the given branch.
    ''' Only positive quantities are included, smallest first: branches holding 0, 3 and 12 give
    ''' rows 3 then 12.
    ''' </summary>
    Public Function DsMateriaPrimaSucursal(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrimaSucursal.Rows.Clear()
        sql = ""
        sql = "SELECT PS.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "PS.CANTIDAD FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & _
              "WHERE S.CODSUCURSALPERTENECE = " & codigo_Sucursal & " " & _
              "AND PS.CODPRODUCTO = " & codigo_producto & " AND PS.CANTIDAD > 0 ORDER BY PS.CANTIDAD ASC"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrimaSucursal)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtMateriaPrimaSucursal
    End Function

End Class
