' Data access for pre-mix production orders for derived products: it records an order with its
' products and raw materials, deletes one, and reads back its header, lines and formula
' components. Insertar and Eliminar each open the shared connection, run every statement on the
' one shared command inside a named transaction, write an audit entry through that same command
' and commit. On any error they roll back and return 0 or False. The read methods refill
' class-level DataTables and return those same instances. Calls on one instance run one at a time,
' because every method reassigns the shared connection, command, SQL text and tables.
Imports System.Data.SqlClient
Public Class OrdenProduccionPreMezclaDerivados
    ''' <summary>
    ''' Helper used for the stock flag lookup (Validar_Tabla) and for descriptions written to the
    ''' audit entry (Descripcion_Tabla).
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' One connection and one command serve every method. Each method opens the connection through
    ''' ser.Abrir at its start and closes it through ser.Cerrar in its Finally block.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Scratch strings that hold a quantity or cost while it is reformatted, before ValorNumerico
    ''' parses it.
    ''' </summary>
    Dim cantidad, costopromedio, costo As String
    ''' <summary>
    ''' Each table is cleared and refilled by its read method and returned by reference, so a caller
    ''' still holding an earlier result sees it replaced by the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    ''' <summary>
    ''' Filled by both DsMateriaPrima and DsRecorrerMateriaPrima. Rows.Clear keeps the existing
    ''' columns, so columns added by one method's fill stay on the table, empty, after the other
    ''' method fills it.
    ''' </summary>
    Dim dtMateriaPrima As New DataTable("MATERIAPRIMA")
    Dim dtMateriaPrimaSucursal As New DataTable("MATERIAPRIMASUCURSAL")
    ''' <summary>
    ''' Loop counters for Insertar. Eliminar declares its own locals with the same names.
    ''' </summary>
    Dim i, ii As Integer

    ''' <summary>
    ''' Parses with the invariant culture, so '.' is the only accepted decimal point. Strings in
    ''' local format must first drop '.' thousands separators and turn ',' into '.'. For example,
    ''' "1.234,56" becomes "1234.56", which parses to 1234.56. An unparseable value throws, and
    ''' inside Insertar or Eliminar that triggers the rollback.
    ''' </summary>
    Private Function ValorNumerico(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns the new CODORDENPRODUCCION, or 0 on failure. Cotizacion1 and cotizacion2 go straight
    ''' to ValorNumerico, so they must already use '.' as the decimal point. CANTIDAD and COSTO in
    ''' both tables are expected in ',' decimal format.
    ''' </summary>
    Function Insertar(ByVal codSucursal As Long, ByVal codSucursalPertenece As Long, ByVal codComprobante As Long, _
    ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, _
    ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, _
    ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Long
        ser.Abrir(sqlc)
        ' The named transaction lets the Catch roll back to "InsertarOrden". Every insert, stock
        ' change and the audit entry commit or fail together.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codigo As Long
            Dim Nro As String
            'Inserto el comprobante interno
            sql = ""
            ' Batch that reserves both numbers and writes the header in one round trip. UPDLOCK,
            ' HOLDLOCK keeps the MAX read locked until the transaction ends, so two concurrent
            ' inserts cannot take the same MAX+1 code. The order number starts at DETPC.ULTIMO+1
            ' for this company, branch, IP and voucher type, or 1 when no DETPC row exists. The
            ' loop then skips numbers already used for this voucher type; with ULTIMO = 7 and
            ' orders 8 and 9 already present, it settles on 10. DETPC is advanced to the chosen
            ' number, and the final SELECT returns the code and number.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "       @CONDICION INTEGER, " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "       @NUMORDEN INTEGER, " & vbCrLf & _
                  "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODORDENPRODUCCION), 0) + 1 FROM ORDENPRODUCCIONPREMEZCLA WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
                  "       SET @CONDICION = 10 " & vbCrLf & _
                  "       SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1, 1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "       AND D.IP = @IP " & vbCrLf & _
                  "       AND D.CODCOMPROBANTE = " & codComprobante & "), 1) " & vbCrLf & _
                  "       WHILE @CONDICION = 10 " & vbCrLf & _
                  "	    BEGIN " & vbCrLf & _
                  "		    SELECT @EXISTE=ISNULL(MAX(CODORDENPRODUCCION),0) FROM ORDENPRODUCCIONPREMEZCLA " & vbCrLf & _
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
                  "   INSERT INTO ORDENPRODUCCIONPREMEZCLA(CODORDENPRODUCCION, CODSUCURSAL, CODCOMPROBANTE, " & vbCrLf & _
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
            ' @IP selects the DETPC counter row, so numbering is kept separately per workstation
            ' address.
            cmd.Parameters.AddWithValue("@IP", codigo_ip)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@OBSERVACION", observacion)
            cmd.Parameters.AddWithValue("@COTIZACION1", ValorNumerico(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", ValorNumerico(cotizacion2))
            ' The batch's closing SELECT yields one row. The reader must be closed before the
            ' command is reused for the detail inserts below.
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                ' Nro is used only for the audit entry; the method returns codigo.
                Nro = dr.Item("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()
            'Detalle de productos a producir
            For i = 0 To dtProductos.Rows.Count - 1
                ' Turns a value like "2.500,75" into "2500.75" before ValorNumerico parses it.
                cantidad = dtProductos.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtProductos.Rows(i).Item("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                sql = ""
                ' The header code goes into the SQL text, while the row values are passed as
                ' parameters. The parameter list is cleared first because the command still
                ' carries the header's parameters.
                sql = "INSERT INTO ORDENPRODUCCIONPREMEZCLADETALLE(CODORDENPRODUCCION, CODPRODUCTO, CODLINEA, " & _
                "CANTIDAD, COSTO, CODFORMULA) " & _
                "VALUES(" & codigo & ", @CODPRODUCTO, @CODLINEA, @CANTIDAD, @COSTO, @CODFORMULA)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODLINEA", dtProductos.Rows(i).Item("LIN"))
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@COSTO", ValorNumerico(costo))
                cmd.Parameters.AddWithValue("@CODFORMULA", dtProductos.Rows(i).Item("CODFORMULA"))
                cmd.ExecuteNonQuery()
                ' Every raw-material row is written under each product row, since the inner loop
                ' walks the whole table each time. With 2 products and 3 materials, six rows are
                ' inserted and any stock subtraction runs six times.
                For ii = 0 To dtMateriaPrima.Rows.Count - 1
                    cantidad = dtMateriaPrima.Rows(ii).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costo = dtMateriaPrima.Rows(ii).Item("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")
                    'Materia prima a utilizar para la producción
                    sql = ""
                    sql = "INSERT INTO ORDENPRODUCCIONPREMEZCLAMATERIAPRIMA(CODORDENPRODUCCION, CODPRODUCTO, " & _
                    "CODPRODUCTOMATERIAPRIMA, CODSUCURSAL, " & _
                    "CODLINEA, CANTIDAD, COSTO) " & _
                    "VALUES(" & codigo & ", @CODPRODUCTO, @CODPRODUCTOMATERIAPRIMA, @CODSUCURSAL, " & _
                    "@CODLINEA, @CANTIDAD, @COSTO) "
                    'Verificamos si se actualiza stock
                    If (funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(ii).Item("CODPRODUCTO"), codEmpresa)) = 1 Then
                        ' Appended only when Validar_Tabla returns 1 for the material's
                        ' ACTUALIZARSTOCK flag. The branch's stock is lowered by @CANTIDAD in the
                        ' same batch as the insert, with the same parameter values.
                        sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @CODPRODUCTOMATERIAPRIMA " & _
                                     "AND CODSUCURSAL = @CODSUCURSAL "
                    End If
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    ' @CODPRODUCTO ties the material row to the product of the outer loop, while
                    ' @CODPRODUCTOMATERIAPRIMA is the component itself.
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTOMATERIAPRIMA", dtMateriaPrima.Rows(ii).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(ii).Item("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODLINEA", dtMateriaPrima.Rows(ii).Item("LIN"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                    cmd.Parameters.AddWithValue("@COSTO", ValorNumerico(costo))
                    cmd.ExecuteNonQuery()
                Next
            Next
            cmd.Parameters.Clear()
            ' The audit entry receives cmd, which at this point still carries the open connection
            ' and the transaction. The integer flags in the later positions differ from the ones
            ' Eliminar passes. Nro gets a trailing space appended before it is passed.
            auditoria.InsertarMovimiento("Orden de Producción Pre-Mezcla para Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", _
            "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", _
            "CODCOMPROBANTE", codComprobante, codEmpresa), Nro & " ", funcion.Descripcion_Tabla("DESMONEDA", _
            "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, _
            "", 0, dtMateriaPrima.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            Try
                ' If the rollback itself throws while the transaction still has a connection, the
                ' method returns 0 at once without showing the message. Otherwise the error text
                ' is shown and 0 is returned.
                myTrans.Rollback("InsertarOrden")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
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
    ''' Returns True when the order and its rows were deleted and committed. Only codOrden and the
    ''' material table drive the database changes; the other arguments feed the audit entry.
    ''' </summary>
    Function Eliminar(ByVal codOrden As Long, ByVal numero As String, ByVal codSucursal As Long, ByVal codComprobante As Long, _
    ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, _
    ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, _
    ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, ByVal codUsuario As Long, _
    ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim i, ii As Integer
            ' Adds each material quantity back to its branch's stock, using the same ',' format
            ' conversion and ACTUALIZARSTOCK check as Insertar. This runs once per row of the
            ' table passed in, so the caller supplies the rows to restore, for example those from
            ' DsRecorrerMateriaPrima.
            For i = 0 To dtMateriaPrima.Rows.Count - 1
                cantidad = dtMateriaPrima.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                'Actualizamos el stock
                If (funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(i).Item("CODPRODUCTO"), codEmpresa)) = 1 Then
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = @CODSUCURSAL " & _
                    "AND CODPRODUCTO = @CODPRODUCTO "
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(i).Item("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtMateriaPrima.Rows(i).Item("CODPRODUCTO"))
                    cmd.ExecuteNonQuery()
                End If
            Next
            ' Clearing here matters because the DELETE statements below take no parameters and
            ' would otherwise carry the last stock update's values.
            cmd.Parameters.Clear()
            'delete de orden de produccion materia prima
            sql = ""
            ' Children are removed before the header: material rows, then product lines, then the
            ' order itself. That way no row referencing CODORDENPRODUCCION is left behind once the
            ' header is gone.
            sql = "DELETE FROM ORDENPRODUCCIONPREMEZCLAMATERIAPRIMA WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'delete de orden de produccion detalle
            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONPREMEZCLADETALLE WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'delete de orden de produccion
            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONPREMEZCLA WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Same audit call as Insertar, with the caller-supplied number and a different pattern
            ' in the integer flags.
            auditoria.InsertarMovimiento("Orden de Producción Pre-Mezcla para Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", _
            "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", _
            "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", _
            "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, _
            "", 0, dtMateriaPrima.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Only an SqlException from the rollback is caught here. Unlike Insertar, this
                ' method shows no message and reports failure only through False.
                myTrans.Rollback("EliminarOrden")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists every order code for one company, used to walk through orders. On error it shows the
    ''' message and returns whatever rows were loaded.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODORDENPRODUCCION FROM ORDENPRODUCCIONPREMEZCLA WHERE CODEMPRESA = " & codigo_empresa & ""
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
    ''' Reads one order's header with display fields. Style 103 formats dates as dd/mm/yyyy, and the
    ''' 5-character style-108 cut keeps only hh:mi of the recording time. Because every join is
    ''' INNER, an order whose branch, voucher type, supplier, currency or user row is missing
    ''' returns no row.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbCrLf & _
               "T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, " & vbCrLf & _
               "OP.NUMEROOP AS NUMERO, CONVERT(VARCHAR(10), OP.FECHAOP, 103) AS FECHA, " & vbCrLf & _
               "P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(P.APELLIDO)+' '+RTRIM(P.NOMBRE) AS PROVEEDOR, " & vbCrLf & _
               "RTRIM(OP.OBSERVACION) AS OBSERVACION, " & vbCrLf & _
               "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
               "OP.COTIZACION1, OP.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & vbCrLf & _
               "CONVERT(VARCHAR(10), OP.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), OP.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
               "FROM ORDENPRODUCCIONPREMEZCLA OP INNER JOIN SUCURSAL S ON OP.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
               "INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbCrLf & _
               "INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf & _
               "INNER JOIN MONEDA M ON OP.CODMONEDA = M.CODMONEDA " & vbCrLf & _
               "INNER JOIN USUARIO U ON OP.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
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

    Function DsRecorrerProductos(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        ' Product lines come back in the order they were entered (CODLINEA), with barcode and
        ' description joined from PRODUCTOS.
        sql = "SELECT OD.CODFORMULA, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        "RTRIM(P.DESPRODUCTO) AS PRODUCTO " & _
        "FROM ORDENPRODUCCIONPREMEZCLADETALLE OD INNER JOIN PRODUCTOS P ON OD.CODPRODUCTO = P.CODPRODUCTO " & _
        "WHERE OD.CODORDENPRODUCCION = " & codOrden & _
        " ORDER BY OD.CODLINEA"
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
    ''' Reads the stored materials of an order. The component code is aliased CODPRODUCTO and COSTO
    ''' is aliased COSTOPROMEDIO, so the columns line up with those DsMateriaPrima returns. Rows
    ''' come back sorted by CODLINEA.
    ''' </summary>
    Function DsRecorrerMateriaPrima(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""
        sql = " SELECT MT.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        " MT.CODPRODUCTOMATERIAPRIMA AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        " U.CODMEDIDA AS CODMEDIDA, RTRIM(U.NUMMEDIDA) AS NUMMEDIDA, RTRIM(U.DESMEDIDA) AS DESMEDIDA, " & _
        " RTRIM(P.DESPRODUCTO) AS PRODUCTO, MT.CANTIDAD, MT.COSTO AS COSTOPROMEDIO " & _
        " FROM ORDENPRODUCCIONPREMEZCLAMATERIAPRIMA MT INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MT.CODSUCURSAL " & _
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
    ''' Lists the components of one active formula (ESTADO = 1) for a product and company. The STOCK
    ''' column depends on ACTUALIZARSTOCK: with 0, it is the component quantity times the requested
    ''' amount, e.g. 0.5 per unit × 10 gives 5. With 1, it is the component's current stock in the
    ''' given branch, or 0 with no PRODUCTOSUCURSAL row. Any other flag value yields NULL.
    ''' </summary>
    Function DsMateriaPrima(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, ByVal codEmpresa As Long, ByVal cantidad As String, ByVal codFormula As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""
        sql = "SELECT PFD.CODPRODUCTO, PFD.CANTIDAD, P.CODMEDIDA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
         "RTRIM(P.DESPRODUCTO) AS PRODUCTO, P.ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, " & _
         "M.CODMEDIDA, RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, RTRIM(M.DESMEDIDA) AS DESMEDIDA, " & _
         "(CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * @CANTIDAD) WHEN 1 THEN " & _
         "ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODSUCURSAL = " & codigo_Sucursal & " AND PS.CODPRODUCTO = PFD.CODPRODUCTO), 0) END) " & _
         "AS STOCK " & _
         "FROM PRODUCCIONPREMEZCLAFORMULA PF INNER JOIN PRODUCCIONPREMEZCLAFORMULADETALLE PFD ON PF.CODFORMULA = PFD.CODFORMULA " & _
         "INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO " & _
         "INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
         "WHERE PF.ESTADO = 1 AND PF.CODPRODUCTO = " & codigo_producto & " AND PF.CODEMPRESA = " & codEmpresa & " AND PF.CODFORMULA = " & codFormula & _
         " ORDER BY PFD.CODLINEA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Parameters are cleared because the shared command may still hold values from an
            ' earlier call. Cantidad is parsed without the ',' conversion, so it must already use
            ' '.' as the decimal point.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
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
    ''' Lists the branches that belong to the given branch (CODSUCURSALPERTENECE) and hold positive
    ''' stock of the product, smallest quantity first. Branches with zero or negative stock are left
    ''' out.
    ''' </summary>
    Function DsMateriaPrimaSucursal(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrimaSucursal.Rows.Clear()
        sql = ""
        sql = "SELECT PS.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        "PS.CANTIDAD " & _
        "FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & _
        "WHERE S.CODSUCURSALPERTENECE = " & codigo_Sucursal & " " & _
        "AND PS.CODPRODUCTO = " & codigo_producto & " " & _
        "AND PS.CANTIDAD > 0 ORDER BY PS.CANTIDAD ASC"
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
