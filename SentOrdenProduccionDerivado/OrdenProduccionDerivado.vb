' Records, deletes and reads derived-product production orders in SQL Server, keeping the branch
' stock of raw materials in step. Insertar writes a header, one detail row per product and the
' raw-material rows inside one transaction, and subtracts each stock-tracked raw material from
' PRODUCTOSUCURSAL. Eliminar adds those quantities back and deletes the rows, child tables first,
' also in one transaction. Both write an audit entry on the same command. The DsRecorrer functions
' reload a saved order for display, while DsMateriaPrima and DsMateriaPrimaSucursal list a
' formula's raw materials and per-branch stock, either current or for a given date. Every method
' opens and closes the one shared connection itself and reuses the shared command and field
' tables, so calls on an instance must run one at a time.
Imports System.Data.SqlClient

Public Class OrdenProduccionDerivado
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' The connection is created empty in the constructor; each public method passes it to
    ''' ser.Abrir before use and to ser.Cerrar in its Finally block.
    ''' </summary>
    Private sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Scratch strings holding the current row's quantity and cost after conversion from
    ''' comma-decimal text; they are overwritten for every row.
    ''' </summary>
    Dim cantidad, costopromedio, costo As String

    ''' <summary>
    ''' Each Ds function clears and refills one of these tables and returns that same instance, so a
    ''' table a caller still holds is emptied by the next call. Rows.Clear keeps the columns, so a
    ''' later Fill with a different query adds its extra columns to the existing schema.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    ''' <summary>
    ''' Filled by both DsRecorrerMateriaPrima and DsMateriaPrima, so after both have run its columns
    ''' are the union of both queries, with DBNull in the columns the latest query did not return.
    ''' Insertar and Eliminar take a parameter of the same name, which hides this field inside them.
    ''' </summary>
    Dim dtMateriaPrima As New DataTable("MATERIAPRIMA")
    Dim dtMateriaPrimaSucursal As New DataTable("MATERIAPRIMASUCURSAL")
    ''' <summary>
    ''' Loop counters for Insertar's nested product and raw-material loops.
    ''' </summary>
    Dim i, ii As Integer

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Returns the new CODORDENPRODUCCION, or 0 after showing the error and rolling back; the order
    ''' number chosen is reported only through the audit entry. dtProductos rows need CANTIDAD,
    ''' COSTO, CODPRODUCTO, LIN and CODFORMULA; dtMateriaPrima rows need CANTIDAD, COSTO,
    ''' CODPRODUCTO, CODSUCURSAL and LIN.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Long, ByVal codSucursalPertenece As Long, ByVal codComprobante As Long, _
                             ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, _
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, _
                             ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Long
        Dim codigo As Long
        Dim numero As String
        ser.Abrir(sqlc)
        ' The transaction name matches the one passed to Rollback in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' One batch does all header work inside the transaction. The new key is MAX+1 read
            ' under UPDLOCK and HOLDLOCK, so a concurrent insert doing the same read waits until
            ' this transaction ends. The order number starts at DETPC.ULTIMO + 1 for this company,
            ' owning branch, IP and voucher type, or at 1 when no DETPC row exists. It is raised
            ' until no order of that voucher type uses it: ULTIMO 41 with order 42 already taken
            ' yields 43. ULTIMO is then set to the number used; without a DETPC row that UPDATE
            ' changes nothing.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "       @CONDICION INTEGER, " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "       @NUMORDEN INTEGER, " & vbCrLf & _
                  "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODORDENPRODUCCION), 0) + 1 FROM ORDENPRODUCCIONDERIVADO WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
                  "       SET @CONDICION = 10 " & vbCrLf & _
                  "       SET @NUMORDEN = ISNULL((SELECT D.ULTIMO+1 AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "       AND D.IP = @IP " & vbCrLf & _
                  "       AND D.CODCOMPROBANTE = " & codComprobante & "), 1) " & vbCrLf & _
                  "       WHILE @CONDICION = 10 " & vbCrLf & _
                  "	    BEGIN " & vbCrLf & _
                  "		    SELECT @EXISTE=ISNULL(MAX(CODORDENPRODUCCION),0) FROM ORDENPRODUCCIONDERIVADO " & vbCrLf & _
                  "           WHERE NUMEROOP = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                  "		    IF @EXISTE = 0 " & vbCrLf & _
                  "			BEGIN " & vbCrLf & _
                  "			    SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
                  "				SET @CONDICION=20 " & vbCrLf & _
                  "			END " & vbCrLf & _
                  "		    ELSE " & vbCrLf & _
                  "			BEGIN " & vbCrLf & _
                  "				SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf & _
                  "			END " & vbCrLf & _
                  "		END " & vbCrLf & _
                  "   INSERT INTO ORDENPRODUCCIONDERIVADO(CODORDENPRODUCCION, CODSUCURSAL, CODCOMPROBANTE, " & vbCrLf & _
                  "   NUMEROOP, FECHAOP, CODPROVEEDOR, OBSERVACION, CODMONEDA, COTIZACION1, COTIZACION2, " & vbCrLf & _
                  "   FECGRA, CODUSUARIO, CODEMPRESA)" & vbCrLf & _
                  "   VALUES(@CODIGO, " & codSucursal & ", " & codComprobante & ", " & vbCrLf & _
                  "   @NUMEROCOMPROBANTE, @FECHA, " & codProveedor & ", @OBSERVACION, " & codMoneda & ", " & vbCrLf & _
                  "   @COTIZACION1, @COTIZACION2, GETDATE(), " & codUsuario & ", " & codEmpresa & ") " & vbCrLf & _
                  "   UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                  "   WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "   AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & " " & _
                  "   SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(x, "") sends an empty string in place of Nothing, because AddWithValue with
            ' Nothing leaves the parameter without a value and the command fails.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))

            ' The batch ends with a single-row SELECT, so the reader yields CODIGO and NUMERO. It
            ' is closed before the command is reused for the detail inserts.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigo = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            ' Each product row becomes one detail row, and inside it every raw-material row is
            ' inserted paired with the current product's code. For example, 2 products and 3 raw
            ' materials give 2 detail rows and 6 raw-material rows.
            For i = 0 To dtProductos.Rows.Count - 1
                cantidad = dtProductos.Rows(i)("CANTIDAD")
                ' Converts comma-decimal text to the dot form SQL Server parses: "1.234,50" loses
                ' its thousands dots to become "1234,50" and then becomes "1234.50". Input must
                ' use this format, since "2.5" would turn into "25".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = dtProductos.Rows(i)("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' codigo is concatenated from the Long read back from the header batch; every
                ' other value goes in as a parameter.
                sql = "INSERT INTO ORDENPRODUCCIONDERIVADODETALLE(CODORDENPRODUCCION, CODPRODUCTO, CODLINEA, CANTIDAD, COSTO, CODFORMULA) " & _
                      "VALUES(" & codigo & ", @CODPRODUCTO, @CODLINEA, " & _
                      "@CANTIDAD, @COSTO, @CODFORMULA)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODLINEA", dtProductos.Rows(i)("LIN"))
                cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                cmd.Parameters.AddWithValue("@COSTO", If(costo, ""))
                cmd.Parameters.AddWithValue("@CODFORMULA", dtProductos.Rows(i)("CODFORMULA"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

                For ii = 0 To dtMateriaPrima.Rows.Count - 1
                    cantidad = dtMateriaPrima.Rows(ii)("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    costo = dtMateriaPrima.Rows(ii)("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO ORDENPRODUCCIONDERIVADOMATERIAPRIMA(CODORDENPRODUCCION, CODPRODUCTO, CODPRODUCTOMATERIAPRIMA, CODSUCURSAL, CODLINEA, CANTIDAD, COSTO) " & _
                          "VALUES(" & codigo & ", @CODPRODUCTO, " & _
                          "@CODPRODUCTOMATERIAPRIMA, @CODSUCURSAL, @CODLINEA, " & _
                          "@CANTIDAD, @COSTO)"

                    ' When ACTUALIZARSTOCK is 1 on the raw material's product, a stock decrement
                    ' is appended to the same command text, so the insert and the decrement
                    ' execute together; any other value inserts the row without touching
                    ' PRODUCTOSUCURSAL. The decrement uses the raw-material row's own CODSUCURSAL,
                    ' so stock can come from a branch other than the order's.
                    If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(ii)("CODPRODUCTO"), codEmpresa) = 1 Then
                        sql = sql + "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @CODPRODUCTOMATERIAPRIMA " & _
                                    "AND CODSUCURSAL = @CODSUCURSAL "
                    End If
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i)("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTOMATERIAPRIMA", dtMateriaPrima.Rows(ii)("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(ii)("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODLINEA", dtMateriaPrima.Rows(ii)("LIN"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                    cmd.Parameters.AddWithValue("@COSTO", If(costo, ""))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next
            Next

            'AUDITORIA
            auditoria.InsertarMovimiento("Orden de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), _
                           numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, _
                           fecha, Now.ToShortDateString, CStr(""), CStr(0), CStr(dtMateriaPrima.Rows.Count), 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commit comes after the audit call, so a failure while auditing also rolls back the
            ' order and the stock changes.
            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            ' If the rollback itself fails, the original error is still shown and 0 is returned.
            Try
                myTrans.Rollback("InsertarOrden")
            Catch vacio As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex.ToString)
                    Return 0
                End If
            End Try
            MsgBox(ex.ToString)
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns True after committing, or False after any failure, with no message shown. Stock is
    ''' restored from dtMateriaPrima rather than from the stored rows, so that table must hold the
    ''' quantities Insertar subtracted, in the same comma-decimal text format.
    ''' </summary>
    Public Function Eliminar(ByVal codOrden As Long, ByVal numero As String, ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal codProveedor As Long, _
                             ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                             ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, _
                             ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim j As Integer
            ' Stock is restored first, only for products with ACTUALIZARSTOCK = 1, adding each
            ' quantity back to that row's own branch. With an empty table, no stock changes and
            ' only the deletes run.
            For j = 0 To dtMateriaPrima.Rows.Count - 1
                cantidad = dtMateriaPrima.Rows(j)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(j)("CODPRODUCTO"), codEmpresa) = 1 Then
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = @CODSUCURSAL " & _
                                "AND CODPRODUCTO = @CODPRODUCTO "
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(j)("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtMateriaPrima.Rows(j)("CODPRODUCTO"))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                End If
            Next
            sql = ""
            ' Deletes run on raw materials, then detail, then header, all keyed by codOrden. An
            ' unknown code deletes nothing and the method still audits, commits and returns True.
            sql = "DELETE FROM ORDENPRODUCCIONDERIVADOMATERIAPRIMA WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONDERIVADODETALLE WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONDERIVADO WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'AUDITORIA
            auditoria.InsertarMovimiento("Orden de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), _
                           numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, _
                           fecha, Now.ToShortDateString, CStr(""), CStr(0), CStr(dtMateriaPrima.Rows.Count), 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarOrden")
            Catch exc As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists the keys of every order of one company in whatever order the server returns, since no
    ''' ORDER BY is given. On error the message is shown and the cleared or partly filled table is
    ''' returned.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()

        sql = ""
        sql = "SELECT CODORDENPRODUCCION FROM ORDENPRODUCCIONDERIVADO WHERE CODEMPRESA = " & codigo_empresa & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' The inner joins drop the order when its branch, voucher type, supplier or currency row is
    ''' missing, so an empty table can mean either no such order or a broken reference. FECHA is
    ''' text in style 103, day/month/year.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()

        sql = ""
        sql = "SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, OP.NUMEROOP AS NUMERO, CONVERT(VARCHAR(10), OP.FECHAOP, 103) AS FECHA, P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
              "RTRIM(P.APELLIDO)+' '+RTRIM(P.NOMBRE) AS PROVEEDOR, RTRIM(OP.OBSERVACION) AS OBSERVACION, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
              "RTRIM(M.DESMONEDA) AS DESMONEDA, OP.COTIZACION1, OP.COTIZACION2 FROM ORDENPRODUCCIONDERIVADO OP " & _
              "INNER JOIN SUCURSAL S ON OP.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR " & _
              "INNER JOIN MONEDA M ON OP.CODMONEDA = M.CODMONEDA " & _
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
    ''' Rows come in CODLINEA order; a NULL COSTO is returned as 0, but CANTIDAD is returned as
    ''' stored.
    ''' </summary>
    Public Function DsRecorrerProductos(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()

        sql = ""
        sql = "SELECT OD.CODFORMULA, OD.CODPRODUCTO, OD.CANTIDAD, ISNULL(OD.COSTO, 0) AS COSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO " & _
              "FROM ORDENPRODUCCIONDERIVADODETALLE OD " & _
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
    ''' CODPRODUCTOMATERIAPRIMA is renamed CODPRODUCTO and COSTO is renamed COSTOPROMEDIO, matching
    ''' the column names DsMateriaPrima returns into this same table. Rows come in CODLINEA order.
    ''' </summary>
    Public Function DsRecorrerMateriaPrima(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()

        sql = ""
        sql = " SELECT MT.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " MT.CODPRODUCTOMATERIAPRIMA AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              " U.CODMEDIDA AS CODMEDIDA, RTRIM(U.NUMMEDIDA) AS NUMMEDIDA, RTRIM(U.DESMEDIDA) AS DESMEDIDA, " & _
              " RTRIM(P.DESPRODUCTO) AS PRODUCTO, MT.CANTIDAD, ISNULL(MT.COSTO, 0) AS COSTOPROMEDIO " & _
              " FROM ORDENPRODUCCIONDERIVADOMATERIAPRIMA MT INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MT.CODSUCURSAL " & _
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

    Public Function DsMateriaPrima(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, ByVal codEmpresa As Long, ByVal cantidad As String, ByVal fecha As String, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal codFormula As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()

        sql = ""
        ' Parameters are cleared before and after the query, because cmd is shared and a leftover
        ' @FECHA or @CANTIDAD would otherwise reach the next query.
        cmd.Parameters.Clear()

        ' @CANTIDAD is bound as text and converted by SQL Server in the multiplication, so it must
        ' be text SQL Server can read as a number.
        cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))

        ' The date is compared as text with today's short date string, so only text in exactly
        ' that format counts as today. Any other text takes the first branch, which passes the
        ' date, CODPOLLITO and CODPOLLO to FN_STOCK_SUCURSAL. Today's branch reads
        ' PRODUCTOSUCURSAL.CANTIDAD directly. Missing stock becomes 0 in both.
        If fecha <> Now.ToShortDateString Then
            sql = "SELECT PFD.CODPRODUCTO, PFD.CANTIDAD, P.CODMEDIDA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, P.ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, " & _
            "M.CODMEDIDA, RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, RTRIM(M.DESMEDIDA) AS DESMEDIDA, " & _
            "(CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * @CANTIDAD) " & _
            "WHEN 1 THEN ISNULL(DBO.FN_STOCK_SUCURSAL(" & codigo_Sucursal & ", PFD.CODPRODUCTO, CAST(@FECHA AS DATETIME), " & CODPOLLITO & ", " & CODPOLLO & "), 0) END) AS STOCK " & _
            "FROM PRODUCCIONDERIVADOFORMULA PF INNER JOIN PRODUCCIONDERIVADOFORMULADETALLE PFD ON PF.CODFORMULA = PFD.CODFORMULA " & _
            "INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO " & _
            "INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
            "WHERE PF.ESTADO = 1 " & _
            "AND PF.CODPRODUCTO = " & codigo_producto & " " & _
            "AND PF.CODEMPRESA = " & codEmpresa & " " & _
            "AND PF.CODFORMULA = " & codFormula & " " & _
            "ORDER BY PFD.CODLINEA"
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        Else
            sql = "SELECT PFD.CODPRODUCTO, PFD.CANTIDAD, P.CODMEDIDA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, P.ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, " & _
              "M.CODMEDIDA, RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, RTRIM(M.DESMEDIDA) AS DESMEDIDA, " & _
              "(CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * @CANTIDAD) " & _
              "WHEN 1 THEN ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & _
              "WHERE PS.CODSUCURSAL = " & codigo_Sucursal & " AND PS.CODPRODUCTO = PFD.CODPRODUCTO), 0) " & _
              "END) AS STOCK FROM PRODUCCIONDERIVADOFORMULA PF INNER JOIN PRODUCCIONDERIVADOFORMULADETALLE PFD ON PF.CODFORMULA = PFD.CODFORMULA " & _
              "INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
              "WHERE PF.ESTADO = 1 " & _
              "AND PF.CODPRODUCTO = " & codigo_producto & " " & _
              "AND PF.CODEMPRESA = " & codEmpresa & " " & _
              "AND PF.CODFORMULA = " & codFormula & " " & _
              "ORDER BY PFD.CODLINEA"
        End If

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return dtMateriaPrima
    End Function

    ''' <summary>
    ''' Lists one product's stock in every branch whose CODSUCURSALPERTENECE is codigo_Sucursal,
    ''' lowest first; with today's date only branches holding more than zero appear.
    ''' </summary>
    Public Function DsMateriaPrimaSucursal(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, ByVal fecha As String, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrimaSucursal.Rows.Clear()

        sql = ""
        cmd.Parameters.Clear()

        ' The same text comparison with today's short date as in DsMateriaPrima chooses the query.
        ' In the dated query, ORDER BY names the stored PS.CANTIDAD rather than the computed
        ' CANTIDAD column, so rows are sorted by current stock.
        If fecha <> Now.ToShortDateString Then
            ' Every row passes its own PS.CODSUCURSAL to FN_STOCK_SUCURSAL. Branches
            ' with zero or negative stock are not filtered out here.
            sql = "SELECT PS.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                         "ISNULL(DBO.FN_STOCK_SUCURSAL(PS.CODSUCURSAL, PS.CODPRODUCTO, CAST(@FECHA AS DATETIME), " & CODPOLLITO & ", " & CODPOLLO & "), 0) AS CANTIDAD " & _
                         "FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & _
                         "WHERE S.CODSUCURSALPERTENECE = " & codigo_Sucursal & " AND PS.CODPRODUCTO = " & codigo_producto & " ORDER BY PS.CANTIDAD ASC"
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        Else
            sql = "SELECT PS.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, PS.CANTIDAD " & _
                         "FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & _
                         "WHERE S.CODSUCURSALPERTENECE = " & codigo_Sucursal & " AND PS.CODPRODUCTO = " & codigo_producto & " AND PS.CANTIDAD > 0 ORDER BY PS.CANTIDAD ASC"
        End If


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrimaSucursal)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Clearing here keeps @FECHA from lingering on the shared command for the next call.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return dtMateriaPrimaSucursal
    End Function

End Class
