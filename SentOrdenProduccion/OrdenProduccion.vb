' Stores, deletes and reads production orders in SQL Server, each order being a header row, its
' product lines and the raw-material lines consumed. Insertar and Eliminar each open sqlc, run
' every statement through the single shared cmd inside one transaction, write an audit movement on
' that same command and then commit, rolling back on any error. The DsRecorrer and DsMateriaPrima
' methods open the connection, fill a DataTable field through a new adapter and close it again.
' Because cmd, sqlc, sql and the result tables are instance fields, calls on one instance share
' that state and must not overlap.
Imports System.Data.SqlClient

Partial Public Class OrdenProduccion

    ''' <summary>
    ''' funcion supplies the per-product ACTUALIZARSTOCK check and the descriptions sent to the
    ''' audit, auditoria records the movement, and ser receives sqlc through Abrir and Cerrar at the
    ''' start and end of each method.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD

    ''' <summary>
    ''' Created once in New and reused by every method, each of which resets cmd.Connection and
    ''' cmd.CommandText before running its own SQL.
    ''' </summary>
    Dim sqlc As SqlConnection

    Dim cmd As SqlCommand
    ''' <summary>
    ''' Set by Insertar and Eliminar; the name given to BeginTransaction is the one passed back to
    ''' Rollback.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String

    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' Hold quantity and cost text after conversion from comma-decimal form to the dot-decimal form
    ''' the parameters receive.
    ''' </summary>
    Dim cantidad, costopromedio, costo As String

    ''' <summary>
    ''' Each result table is a field that is cleared and refilled on every call, so a table returned
    ''' earlier changes when the same method runs again. DsRecorrerMateriaPrima and DsMateriaPrima
    ''' both fill dtMateriaPrima; Rows.Clear keeps existing columns, so after both have run the
    ''' table holds the columns of both queries.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtMateriaPrima As New DataTable("MATERIAPRIMA")
    Dim dtMateriaPrimaSucursal As New DataTable("MATERIAPRIMASUCURSAL")

    ''' <summary>
    ''' Loop counters for Insertar's product and raw-material loops; Eliminar declares its own local
    ''' i.
    ''' </summary>
    Dim i, ii As Integer

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Returns the new CODORDENPRODUCCION, or 0 when any step fails and the transaction is rolled
    ''' back. The dtMateriaPrima parameter hides the field of the same name inside this method.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Long, ByVal codSucursalPertenece As Long, ByVal codComprobante As Long, ByVal codProveedor As Long, _
                             ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Long
        Dim numero, resultado As String
        'Aquí se abre la conexion
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            ' The batch computes the new key as MAX(CODORDENPRODUCCION)+1, which gives 1 on an
            ' empty table. It then inserts the header and stores the chosen order number in
            ' DETPC.ULTIMO for this company, branch, IP and voucher type, and returns both values
            ' as one row.
            sql = ""
            ' The order number starts at DETPC.ULTIMO+1, or 1 when no DETPC row matches, and the
            ' loop moves up while that NUMEROOP already exists for the voucher type. For example,
            ' with ULTIMO 7 and numbers 8 and 9 already taken, the loop settles on 10. If no DETPC
            ' row matches, the closing UPDATE changes nothing.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "       @CONDICION INTEGER, " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "       @NUMORDEN INTEGER, " & vbCrLf & _
                  "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODORDENPRODUCCION), 0) + 1 FROM ORDENPRODUCCION) " & vbCrLf & _
                  "       SET @CONDICION = 10 " & vbCrLf & _
                  "       SET @NUMORDEN = ISNULL((SELECT D.ULTIMO+1 AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "       AND D.IP = @IP " & vbCrLf & _
                  "       AND D.CODCOMPROBANTE = " & codComprobante & "), 1) " & vbCrLf & _
                  "       WHILE @CONDICION = 10 " & vbCrLf & _
                  "	    BEGIN " & vbCrLf & _
                  "		    SELECT @EXISTE=ISNULL(MAX(CODORDENPRODUCCION),0) FROM ORDENPRODUCCION " & vbCrLf & _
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
                  "   INSERT INTO ORDENPRODUCCION(CODORDENPRODUCCION, CODSUCURSAL, CODCOMPROBANTE, " & vbCrLf & _
                  "   NUMEROOP, FECHAOP, CODPROVEEDOR, OBSERVACION, CODMONEDA, COTIZACION1, COTIZACION2, " & vbCrLf & _
                  "   FECGRA, CODUSUARIO, CODEMPRESA)" & vbCrLf & _
                  "   VALUES(@CODIGO, " & codSucursal & ", " & codComprobante & ", " & vbCrLf & _
                  "   @NUMEROCOMPROBANTE, @FECHAOP, " & codProveedor & ", @OBSERVACION, " & codMoneda & ", " & vbCrLf & _
                  "   @COTIZACION1, @COTIZACION2, GETDATE(), " & codUsuario & ", " & codEmpresa & ") " & vbCrLf & _
                  "   UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                  "   WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "   AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & " " & _
                  "   SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            ' Only the text values travel as parameters, with Nothing replaced by an empty string.
            ' The numeric codes are concatenated directly into the batch text.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@FECHAOP", If(fecha, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.CommandText = sql
            ' The reader must be closed before the detail inserts, because they run on the same
            ' connection. If no row comes back, Insertar keeps its default 0, numero stays
            ' Nothing, and the details are written with key 0.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Insertar = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            ' For each product row, one ORDENPRODUCCIONDETALLE row is written under the key
            ' returned by the batch.
            For i = 0 To dtProductos.Rows.Count - 1

                ' Converts comma-decimal text by dropping the thousands dots and then turning the
                ' comma into a dot, so "1.234,5" becomes "1234,5" and then "1234.5".
                cantidad = dtProductos.Rows(i)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = dtProductos.Rows(i)("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO ORDENPRODUCCIONDETALLE(CODORDENPRODUCCION, CODPRODUCTO, CODLINEA, CANTIDAD, COSTO, CODFORMULA) VALUES(" & Insertar & ", @CODPRODUCTO, @CODLINEA, @CANTIDAD, @COSTO, @CODFORMULA)"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODLINEA", dtProductos.Rows(i)("LIN"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.Parameters.AddWithValue("@CODFORMULA", dtProductos.Rows(i)("CODFORMULA"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                ' Each pass of the product loop inserts every row of dtMateriaPrima again, tagged
                ' with the current product's code. With two product rows and three raw-material
                ' rows, six material rows are inserted, and any stock decrement runs twice per
                ' material.
                For ii = 0 To dtMateriaPrima.Rows.Count - 1

                    cantidad = dtMateriaPrima.Rows(ii)("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    costo = dtMateriaPrima.Rows(ii)("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO ORDENPRODUCCIONMATERIAPRIMA(CODORDENPRODUCCION, CODPRODUCTO, CODPRODUCTOMATERIAPRIMA, CODSUCURSAL, CODLINEA, CANTIDAD, " & _
                          "COSTO) VALUES(" & Insertar & ", @CODPRODUCTO, @CODPRODUCTOMATERIAPRIMA, " & _
                          "@CODSUCURSAL, @CODLINEA, @CANTIDAD, @COSTO)"

                    ' When Validar_Tabla returns 1 for the material's ACTUALIZARSTOCK flag, a
                    ' decrement of PRODUCTOSUCURSAL for the material's own branch is appended to
                    ' the same batch, so both statements share the parameters set below.
                    If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(ii)("CODPRODUCTO"), codEmpresa) = 1 Then
                        sql = sql + " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @CODPRODUCTOMATERIAPRIMA " & "AND CODSUCURSAL = @CODSUCURSAL "
                    End If

                    ' Clearing first matters because cmd is shared, and parameters from the
                    ' previous statement would otherwise remain attached.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i)("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTOMATERIAPRIMA", dtMateriaPrima.Rows(ii)("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(ii)("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODLINEA", dtMateriaPrima.Rows(ii)("LIN"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    cmd.Parameters.AddWithValue("@COSTO", costo)
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

            Next
            cmd.Parameters.Clear()

            ' The audit receives cmd, which still carries the open transaction. It is passed the
            ' order number, the descriptions looked up for branch, voucher type and currency, and
            ' the material row count. The flags here are 1, 0, 0, against 0, 0, 1 in Eliminar.
            auditoria.InsertarMovimiento("Orden de Producción", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
            funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
            cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Nothing written above is permanent until this commit succeeds.
            myTrans.Commit()

        Catch ex As Exception

            ' Undoes all inserts and stock changes for the transaction named at BeginTransaction.
            ' If the rollback itself throws while the transaction still has a connection, the
            ' method returns 0 without showing the message.
            Try
                myTrans.Rollback("InsertarOrden")

            Catch ex2 As Exception

                If myTrans.Connection IsNot Nothing Then
                    Insertar = 0
                    Exit Function
                End If

            End Try

            ' Shows the original error text, not any rollback error, before returning 0.
            MsgBox(ex.ToString)
            Insertar = 0
            Exit Function

        Finally
            ' Runs on every path, including the Exit Function calls in the Catch block, so the
            ' connection is always handed back to Cerrar.
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Returns True after the stock is restored and the order's three tables are cleared and
    ''' committed, and False after a rollback. Unlike Insertar, it shows no message box.
    ''' </summary>
    Public Function Eliminar(ByVal codOrden As Long, ByVal numero As String, ByVal codSucursal As Long, ByVal codComprobante As Long, _
                             ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, ByVal codigo_ip As String, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim i As Integer
        'Aquí se abre la conexion
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrden")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            ' Adds each material quantity back to PRODUCTOSUCURSAL for its branch, only for
            ' products whose ACTUALIZARSTOCK check returns 1. This mirrors the decrement in
            ' Insertar, using the quantities supplied in dtMateriaPrima.
            For i = 0 To dtMateriaPrima.Rows.Count - 1

                cantidad = dtMateriaPrima.Rows(i)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtMateriaPrima.Rows(i)("CODPRODUCTO"), codEmpresa) = 1 Then
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = @CODSUCURSAL " & "AND CODPRODUCTO = @CODPRODUCTO "
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(i)("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtMateriaPrima.Rows(i)("CODPRODUCTO"))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            Next
            cmd.Parameters.Clear()

            ' Child rows are deleted first and the header last, so no material or detail row is
            ' left referring to a deleted header.
            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONMATERIAPRIMA WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONDETALLE WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODUCCION WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Orden de Producción", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
            funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
            cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)

            ' Eliminar is set only after the commit succeeds; any failure before that goes to the
            ' Catch block.
            myTrans.Commit()
            Eliminar = True

        Catch ex As Exception

            ' Only a SqlException from Rollback is caught here; when the transaction still has a
            ' connection, the method returns False at once.
            Try
                myTrans.Rollback("EliminarOrden")
            Catch ex0 As SqlException

                If myTrans.Connection IsNot Nothing Then
                    Eliminar = False
                    Exit Function
                End If

            End Try

            Eliminar = False
            Exit Function

        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Returns the codes of every order for the company in whatever order the server yields them.
    ''' On error it shows the message and returns the table as far as it was filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        'Aquí se abre la coneccion
        ser.Abrir(sqlc)
        ' The same table instance is returned on each call, so it is emptied before refilling.
        dtCodigo.Rows.Clear()

        sql = ""
        sql = "SELECT CODORDENPRODUCCION FROM ORDENPRODUCCION WHERE CODEMPRESA = " & codigo_empresa & ""
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            'Aqui cerramos la coneccion
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo

    End Function

    ''' <summary>
    ''' Returns at most one row, holding the order header with branch, voucher type, supplier and
    ''' currency codes and texts. Because all the joins are INNER, the result is empty if any
    ''' referenced row is missing.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codOrden As Long) As DataTable
        'Aquí se abre la coneccion
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()

        sql = ""
        ' Style 103 formats FECHAOP as dd/mm/yyyy, and the supplier name is built as trimmed
        ' surname, a space, then trimmed first name.
        sql = "SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, T.CODCOMPROBANTE, " & _
              "RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, OP.NUMEROOP AS NUMERO, " & _
              "CONVERT(VARCHAR(10), OP.FECHAOP, 103) AS FECHA, P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
              "RTRIM(P.APELLIDO)+' '+RTRIM(P.NOMBRE) AS PROVEEDOR, RTRIM(OP.OBSERVACION) AS OBSERVACION, M.CODMONEDA, " & _
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, OP.COTIZACION1, OP.COTIZACION2 " & _
              "FROM ORDENPRODUCCION OP INNER JOIN SUCURSAL S ON OP.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR " & _
              "INNER JOIN MONEDA M ON OP.CODMONEDA = M.CODMONEDA " & _
              "WHERE OP.CODORDENPRODUCCION = " & codOrden & ""
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            'Aqui cerramos la coneccion
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Returns the order's product lines with barcode and description, sorted by CODLINEA so they
    ''' come back in entry order.
    ''' </summary>
    Public Function DsRecorrerProductos(ByVal codOrden As Long) As DataTable
        'Aquí se abre la coneccion
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()

        sql = ""
        sql = "SELECT OD.CODFORMULA, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS PRODUCTO " & _
              "FROM ORDENPRODUCCIONDETALLE OD INNER JOIN PRODUCTOS P ON OD.CODPRODUCTO = P.CODPRODUCTO " & _
              "WHERE OD.CODORDENPRODUCCION = " & codOrden & " " & _
              "ORDER BY OD.CODLINEA"
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProducto)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            'Aqui cerramos la coneccion
            ser.Cerrar(sqlc)
        End Try

        Return dtProducto

    End Function

    ''' <summary>
    ''' Returns the order's raw-material lines with branch, barcode and unit of measure. The stored
    ''' cost is exposed as COSTOPROMEDIO, and the rows are sorted by line.
    ''' </summary>
    Public Function DsRecorrerMateriaPrima(ByVal codOrden As Long) As DataTable
        'Aquí se abre la coneccion
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()

        sql = ""
        sql = " SELECT MT.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " MT.CODPRODUCTOMATERIAPRIMA AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              " U.CODMEDIDA AS CODMEDIDA, RTRIM(U.NUMMEDIDA) AS NUMMEDIDA, RTRIM(U.DESMEDIDA) AS DESMEDIDA, " & _
              " RTRIM(P.DESPRODUCTO) AS PRODUCTO, MT.CANTIDAD, MT.COSTO AS COSTOPROMEDIO " & _
              " FROM ORDENPRODUCCIONMATERIAPRIMA MT INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MT.CODSUCURSAL " & _
              " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MT.CODPRODUCTOMATERIAPRIMA " & _
              " INNER JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA " & _
              " WHERE CODORDENPRODUCCION = " & codOrden & " " & _
              " ORDER BY MT.CODLINEA "

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            'Aqui cerramos la coneccion
            ser.Cerrar(sqlc)
        End Try

        Return dtMateriaPrima

    End Function

    ''' <summary>
    ''' Lists the ingredients of the product's active formula (ESTADO = 1) for the company, in
    ''' formula line order. Each row carries a STOCK figure whose meaning depends on the
    ''' ingredient's ACTUALIZARSTOCK flag.
    ''' </summary>
    Public Function DsMateriaPrima(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, codEmpresa As Long, cantidad As String) As DataTable
        'Aquí se abre la coneccion
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()

        sql = ""
        ' With ACTUALIZARSTOCK 0, STOCK is the formula quantity times @CANTIDAD, so 2.5 per unit
        ' with cantidad "4" gives 10. With 1, STOCK is the ingredient's stock in codigo_Sucursal,
        ' or 0 if that branch has no row. Any other flag value leaves STOCK NULL.
        sql = "SELECT PFD.CODPRODUCTO, PFD.CANTIDAD, P.CODMEDIDA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS PRODUCTO, P.ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, " & _
              "M.CODMEDIDA, RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, RTRIM(M.DESMEDIDA) AS DESMEDIDA, (CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * " & _
              "@CANTIDAD) WHEN 1 THEN ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODSUCURSAL = " & codigo_Sucursal & " " & _
              "AND PS.CODPRODUCTO = PFD.CODPRODUCTO), 0) END) AS STOCK " & _
              "FROM PRODUCCIONFORMULA PF INNER JOIN PRODUCCIONFORMULADETALLE PFD ON PF.CODFORMULA = PFD.CODFORMULA " & _
              "INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
              "WHERE PF.ESTADO = 1 AND PF.CODPRODUCTO = " & codigo_producto & " " & _
              "AND PF.CODEMPRESA = " & codEmpresa & " ORDER BY PFD.CODLINEA"
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Cleared before and after use, so the @CANTIDAD parameter does not remain on the
            ' shared command for later methods.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrima)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            'Aqui cerramos la coneccion
            ser.Cerrar(sqlc)
        End Try

        Return dtMateriaPrima

    End Function

    ''' <summary>
    ''' Lists the branches belonging to codigo_Sucursal that hold a positive stock of the product,
    ''' smallest stock first.
    ''' </summary>
    Public Function DsMateriaPrimaSucursal(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long) As DataTable
        'Aquí se abre la coneccion
        ser.Abrir(sqlc)
        dtMateriaPrimaSucursal.Rows.Clear()

        sql = ""
        sql = "SELECT PS.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, PS.CANTIDAD " & _
              "FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & _
              "WHERE S.CODSUCURSALPERTENECE = " & codigo_Sucursal & " " & _
              "AND PS.CODPRODUCTO = " & codigo_producto & " AND PS.CANTIDAD > 0 " & _
              "ORDER BY PS.CANTIDAD ASC"
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtMateriaPrimaSucursal)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            'Aqui cerramos la coneccion
            ser.Cerrar(sqlc)
        End Try

        Return dtMateriaPrimaSucursal

    End Function

End Class
