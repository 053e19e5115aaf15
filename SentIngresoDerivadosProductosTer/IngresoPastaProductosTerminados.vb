' Records finished pasta production entering stock, reverses such entries, and looks them up for
' browsing and validation. Insertar runs one transaction that writes a header with a new code and
' voucher number, then one detail row per line of the caller's table while updating product costs,
' then adds each line's quantity to branch stock, and finally logs an audit movement. Eliminar
' works through the same tables in the other direction: it subtracts stock, deletes details,
' deletes the header, then logs. All methods share the sqlc, cmd, dr, da and sql fields, so calls
' on one instance must not overlap. The read methods refill class-level DataTables and return
' them, so each call overwrites the table handed out by the previous call.
Imports System.Data.SqlClient

Public Class IngresoPastaProductosTerminados
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria

    Private ser As New BD.ABD
    Private sqlc As SqlClient.SqlConnection
    Private cmd As SqlClient.SqlCommand

    Private myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As Data.SqlClient.SqlDataAdapter

    ''' <summary>
    ''' Working strings reused by every loop iteration; each holds a quantity or cost after it is
    ''' converted from "1.234,5" style input to "1234.5" style text for SQL parameters.
    ''' </summary>
    Dim cantidad As String
    Dim costopromedio As String
    Dim costo As String

    ''' <summary>
    ''' These tables are cleared and refilled on each lookup and returned by reference, so their
    ''' column layout comes from the first Fill and persists across calls.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtIngresoProducto As New DataTable("INGRESOPRODUCTO")
    ''' <summary>
    ''' Insertar's loops use this class-level i; Eliminar declares its own local i instead.
    ''' </summary>
    Dim i, ii As Integer

    ''' <summary>
    ''' Only creates the objects; every public method opens the connection through ser.Abrir at its
    ''' start and hands it to ser.Cerrar when done.
    ''' </summary>
    Sub New()
        sqlc = New SqlConnection
        cmd = New SqlCommand
    End Sub

    ''' <summary>
    ''' Returns the new CODINGRESOPROTER, or 0 when anything fails. dtDetalle needs the columns
    ''' Cantidad, Costo, LIN, CODPRODUCTO and CODORDEN, with Cantidad and Costo written with "." for
    ''' thousands and "," for decimals.
    ''' </summary>
    Public Function Insertar(ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codSucursalPertenece As Long, ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtDetalle As DataTable, ByVal codigo_ip As String) As Long
        Dim codIngresoProducto As Long
        Dim numero As String

        ser.Abrir(sqlc)
        ' BeginTransaction needs the connection that ser.Abrir left open; the transaction name is
        ' repeated in Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarIngresoProductoPasta")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            'Insertando el Cabecera
            sql = ""
            ' One batch does the whole header: @CODIGO is the highest existing code plus one (41
            ' gives 42, an empty table gives 1). @NUMERO starts at DETPC.ULTIMO + 1 for this
            ' company, owning branch, IP and voucher type, and the loop steps past numbers already
            ' stored for this voucher type: with ULTIMO 15 and 16 already used, it settles on 17.
            ' DETPC.ULTIMO is then set to the number used so the next entry starts after it, and
            ' the final SELECT hands the code and number back.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "       @CONDICION INTEGER, " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "       @NUMERO INTEGER, " & vbCrLf & _
                  "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESOPROTER), 0) + 1 FROM PRODUCCIONPASTAINGRESOPRODUCTO) " & vbCrLf & _
                  "       SET @CONDICION = 10 " & vbCrLf & _
                  "       SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "       AND D.IP = @PIP " & vbCrLf & _
                  "       AND D.CODCOMPROBANTE = " & codComprobante & ") " & vbCrLf & _
                  "       WHILE @CONDICION = 10 " & vbCrLf & _
                  vbTab & "    BEGIN " & vbCrLf & _
                  vbTab & vbTab & "    SELECT @EXISTE=ISNULL(MAX(CODINGRESOPROTER),0) " & vbCrLf & _
                  "           FROM PRODUCCIONPASTAINGRESOPRODUCTO " & vbCrLf & _
                  "           WHERE NUMCOMPROBANTE =@NUMERO AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                  vbTab & vbTab & "    IF @EXISTE = 0 " & vbCrLf & _
                  vbTab & vbTab & vbTab & "BEGIN " & vbCrLf & _
                  vbTab & vbTab & vbTab & vbTab & "SET @NUMEROCOMPROBANTE = @NUMERO " & vbCrLf & _
                  vbTab & vbTab & vbTab & vbTab & "SET @CONDICION=20 " & vbCrLf & _
                  vbTab & vbTab & vbTab & "END " & vbCrLf & _
                  vbTab & vbTab & "ELSE " & vbCrLf & _
                  vbTab & vbTab & vbTab & "BEGIN " & vbCrLf & _
                  vbTab & vbTab & vbTab & vbTab & "SET @NUMERO=@NUMERO + 1 " & vbCrLf & _
                  vbTab & vbTab & vbTab & "END " & vbCrLf & _
                  vbTab & vbTab & "END " & vbCrLf & _
                  "       INSERT INTO PRODUCCIONPASTAINGRESOPRODUCTO(CODINGRESOPROTER, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
                  "       CODPROVEEDOR, NUMCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHACOMPROBANTE, FECGRA) " & vbCrLf & _
                  "       VALUES (@CODIGO, " & codComprobante & ", " & codUsuario & ", " & vbCrLf & _
                  "       " & codEmpresa & ", " & codSucursal & ", " & codProveedor & ", " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE, " & codMoneda & ", @PCOTIZACION1, @PCOTIZACION2, @PFECHA, GETDATE()) " & vbCrLf & _
                  "       UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                  "       WHERE IP = @PIP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & "" & _
                  "        SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The rates and date travel as strings, so SQL Server converts them when the header
            ' row is inserted.
            cmd.Parameters.AddWithValue("@PIP", codigo_ip)
            cmd.Parameters.AddWithValue("@PCOTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@PCOTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@PFECHA", fecha)
            dr = cmd.ExecuteReader
            ' The reader must be closed before cmd runs the detail statements on the same
            ' connection, because a connection allows one open reader at a time.
            If dr.HasRows Then
                dr.Read()
                codIngresoProducto = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If

            'insertando el Detalle
            For i = 0 To dtDetalle.Rows.Count - 1
                ' The quantity "1.250,75" loses "." to give "1250,75" and then has "," replaced to
                ' give "1250.75".
                cantidad = dtDetalle.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = dtDetalle.Rows(i)("Costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' Besides the detail row, the product's last cost and COSTOPP become this line's
                ' cost, and the old last cost moves to COSTOANTERIOR. With a stored cost of 10 and
                ' two lines of the same product at 12 and then 13, the product ends with
                ' COSTOANTERIOR 12 and ULTIMOCOSTO 13.
                sql = " INSERT INTO PRODUCCIONPASTAINGRESOPRODUCTODET(CODLINEA, CODINGRESOPROTER, CODPRODUCTO, " & vbCrLf & _
                   "       CANTIDAD, COSTO, CODORDENPRODUCCION) " & vbCrLf & _
                   "       VALUES(@PLIN, " & codIngresoProducto & ", @PCODPRODUCTO, " & vbCrLf & _
                   "       @PCANTIDAD, @PCOSTO, @PCODORDEN) " & vbCrLf & _
                   "       " & vbCrLf & _
                   "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                   "       ULTIMOCOSTO = @PCOSTO, " & vbCrLf & _
                   "       COSTOPP = @PCOSTO " & vbCrLf & _
                   "       WHERE CODPRODUCTO = @PCODPRODUCTO"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' LIN, CODPRODUCTO and CODORDEN go to the database exactly as they are in the row,
                ' with no conversion.
                cmd.Parameters.AddWithValue("@PLIN", dtDetalle.Rows(i)("LIN"))
                cmd.Parameters.AddWithValue("@PCODPRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@PCOSTO", costo)
                cmd.Parameters.AddWithValue("@PCODORDEN", dtDetalle.Rows(i)("CODORDEN"))
                cmd.ExecuteNonQuery()
            Next

            Dim fechaPrecio As String
            ' Built as "01/" plus month and year with no zero padding, so the third month gives
            ' "01/3/" plus the year; CDate reads fecha in the current culture's date format.
            fechaPrecio = "01/" & CDate(fecha).Month & "/" & CDate(fecha).Year

            ' Stock is updated for codSucursal, not codSucursalPertenece. A product with no
            ' PRODUCTOSUCURSAL row for that branch gets one with the line's quantity and an
            ' initial stock of 0; otherwise the quantity is added. Two lines of the same product
            ' therefore create the row once and add to it the second time.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf & _
                      "       DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf & _
                      "       SET @CODPRODUCTO = @PCODPRODUCTO " & vbCrLf & _
                      "       SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                      "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                      "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,  FECGRA )" & vbCrLf & _
                      "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @PCANTIDAD, 0, '" & fechaPrecio & "' , GETDATE()) " & vbCrLf & _
                      "       END " & vbCrLf & _
                      "       ELSE " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @PCANTIDAD " & vbCrLf & _
                      "           WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                      "       END "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCODPRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next


            'AUDITORIA DE INSERTAR INGRESO PRODUCTO
            cmd.Parameters.Clear()
            ' The 1, 0, 0 arguments set this movement apart from the deletion, which passes 0, 0,
            ' 1 in the same positions.
            auditoria.InsertarMovimiento("Ingreso de Producción de PASTA", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtDetalle.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' Commit comes only after the stock updates and the audit call have succeeded, so any
            ' failure before it is handled by the Catch below.
            myTrans.Commit()
            Insertar = codIngresoProducto
        Catch ex As Exception
            Try
                ' Undoes everything since BeginTransaction. If the rollback itself throws while
                ' the transaction still has a connection, the method returns 0 without showing a
                ' message; the Finally block still runs.
                myTrans.Rollback("InsertarIngresoProductoPasta")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Insertar = 0
                    Exit Function
                End If
            End Try
            ' Shows the full exception text to the user and signals failure with 0.
            MsgBox(ex.ToString)
            Insertar = 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Reverses an entry identified by codIngreso; dtDetalle must carry the same lines and
    ''' quantities that were entered. It returns True on commit and False on any exception, without
    ''' showing a message.
    ''' </summary>
    Public Function Eliminar(ByVal codIngreso As Long, ByVal numero As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtDetalle As DataTable) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIngresoProductoPasta")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim i As Integer
            ' Subtracts each line's quantity from the branch stock before the detail rows are
            ' removed. The quantity is read from the "cantidad" column, and DataTable column
            ' lookup ignores case. Product costs and the DETPC counter are not changed here.
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @PCANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @PCODPRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@PCODPRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.ExecuteNonQuery()
            Next
            ' The delete statements below build their key into the SQL text, so the old parameters
            ' are removed.
            cmd.Parameters.Clear()

            'Eliminando los Detalles
            sql = ""
            ' Details are removed before the header row they belong to.
            sql = "DELETE FROM PRODUCCIONPASTAINGRESOPRODUCTODET WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Eliminando la Cabecera
            sql = ""
            sql = "DELETE FROM PRODUCCIONPASTAINGRESOPRODUCTO WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Same audit call as Insertar, but with the 0, 0, 1 arguments that mark a deletion.
            auditoria.InsertarMovimiento("Ingreso de Producción de PASTA", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtDetalle.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            Try
                ' Whether or not the rollback succeeds, the result is False; the nested branches
                ' all set the same value.
                myTrans.Rollback("EliminarIngresoProductoPasta")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Eliminar = False
                Else
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists every entry code for a company. On error the message is shown and the table comes back
    ''' empty or partly filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        ser.Abrir(sqlc)
        ' Rows.Clear keeps the columns, so a later Fill adds rows to the same layout.
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODINGRESOPROTER FROM PRODUCCIONPASTAINGRESOPRODUCTO WHERE CODEMPRESA = " & codEmpresa
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns at most one header row with readable descriptions. All joins are INNER, so an entry
    ''' whose voucher type, branch, supplier, currency or user row is missing returns no rows at
    ''' all.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Style 103 formats dates as dd/mm/yyyy; style 108 cut to five characters keeps only hh:mm
        ' for the save time.
        sql = "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & vbCrLf & _
          "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & vbCrLf & _
          "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & vbCrLf & _
          "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS PROVEEDOR, PT.NUMCOMPROBANTE AS NUMERO, " & vbCrLf & _
          "CONVERT(VARCHAR(10), PT.FECHACOMPROBANTE, 103) AS FECHACOMPROBANTE, " & vbCrLf & _
          "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
          "PT.COTIZACION1, PT.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & vbCrLf & _
          "CONVERT(VARCHAR(10), PT.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PT.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
          "FROM PRODUCCIONPASTAINGRESOPRODUCTO PT " & vbCrLf & _
          "INNER JOIN TIPOCOMPROBANTE T ON PT.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbCrLf & _
          "INNER JOIN SUCURSAL S ON PT.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
          "INNER JOIN PROVEEDOR P ON PT.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf & _
          "INNER JOIN MONEDA M ON PT.CODMONEDA = M.CODMONEDA " & vbCrLf & _
          "INNER JOIN USUARIO U ON PT.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
          "WHERE PT.CODINGRESOPROTER = " & codIngresoProducto
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Returns the detail lines of one entry. The voucher columns come from the production order
    ''' the line points to, not from the entry header, and lines whose product or order is missing
    ''' are left out by the INNER JOINs.
    ''' </summary>
    Public Function DrRecorrerDetalle(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtIngresoProducto.Rows.Clear()
        sql = ""
        sql = "SELECT PI.CODINGRESOPROTER, P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PI.CANTIDAD, PI.COSTO, T.CODCOMPROBANTE AS CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, OPC.CODORDENPRODUCCION AS CODORDENPRODUCCION, RTRIM(OPC.NUMEROOP) AS NUMERO FROM PRODUCCIONPASTAINGRESOPRODUCTODET PI INNER JOIN PRODUCTOS P ON PI.CODPRODUCTO = P.CODPRODUCTO INNER JOIN ORDENPRODUCCIONPASTA OPC ON PI.CODORDENPRODUCCION = OPC.CODORDENPRODUCCION INNER JOIN TIPOCOMPROBANTE T ON OPC.CODCOMPROBANTE = T.CODCOMPROBANTE WHERE PI.CODINGRESOPROTER = " & codIngresoProducto & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtIngresoProducto)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtIngresoProducto
    End Function

    ''' <summary>
    ''' Returns a message and sets estado through ByRef. When the order has no line for the product,
    ''' the cantidad ordered is 0, so the message explains that and estado becomes 1; otherwise the
    ''' message is "0" and estado is 0. The quantity comparisons sit inside a block comment in the
    ''' batch, so the quantity sent does not change the result.
    ''' </summary>
    Public Function VerificaCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long, ByVal cantidad As String, ByRef estado As Integer) As String
        Dim mensaje As String

        ' Same conversion as in Insertar: "3,5" becomes "3.5" before being sent as @PCANTIDAD.
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")

        ser.Abrir(sqlc)
        sql = ""
        sql = " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
              "	    @CODPRODUCTO AS NUMERIC(18), " & _
              "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
              "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
              "	    @CANTIDADINGRESADA AS NUMERIC(18,5), " & _
              "       @ESTADO AS TINYINT, " & _
              "	    @MENSAJE AS VARCHAR(100) " & _
              "        SET @CODORDENPRODUCCION = " & codOrdenProduccion & " " & _
              "       SET @CODPRODUCTO = " & codProducto & " " & _
              "       SET @CANTIDADINGRESADA = @PCANTIDAD " & _
              "       SET @MENSAJE = '0' " & _
              "       SET @ESTADO = 0 " & _
              " " & _
              "		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONPASTADETALLE " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
              " " & _
              "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONPASTAINGRESOPRODUCTODET " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
              " " & _
              "        IF @CANTIDADORDEN = 0 " & _
              "        BEGIN " & _
              "           SET @MENSAJE = 'No existen Ordenes de Producción para el código ingresado...' " & _
              "           SET @ESTADO = 1 " & _
              "        END " & _
              "      /* ELSE IF @CANTIDADRECIBIDA = 0 " & _
              "        BEGIN " & _
              "           IF (@CANTIDADINGRESADA > @CANTIDADORDEN) " & _
              "           BEGIN " & _
              "               SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la cantidad producida...' " & _
              "               SET @ESTADO = 1 " & _
              "           END " & _
              "      END " & _
              "       " & _
              "        ELSE IF ((@CANTIDADRECIBIDA + @CANTIDADINGRESADA) > @CANTIDADORDEN) " & _
              "        BEGIN " & _
              "            SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la producida mas la que ya fue recibida...' " & _
              "            SET @ESTADO = 1 " & _
              "        END*/ " & _
              "        SELECT @MENSAJE AS MENSAJE, @ESTADO AS ESTADO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
            dr = cmd.ExecuteReader
            ' The batch ends with a single SELECT of variables, so the loop reads exactly one row.
            While dr.Read()
                mensaje = dr("MENSAJE")
                estado = dr("ESTADO")
            End While
            Return mensaje
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Closes the reader even when an exception was raised, so the connection can be closed
            ' and reused.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return mensaje
    End Function

    ''' <summary>
    ''' Returns how much of an order line is still open. With 100 ordered and 35 already received it
    ''' returns 65; with nothing received, 100; with no order line, 0. If more was received than
    ''' ordered, the result is negative, for example 100 and 120 give -20.
    ''' </summary>
    Public Function DevuelveCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long) As Decimal
        Dim cantidad As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
              "	    @CODPRODUCTO AS NUMERIC(18), " & _
              "	    @CANTIDADORDEN AS NUMERIC(18,5), " & _
              "	    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
              "	    @CANTIDAD AS NUMERIC(18,5) " & _
              "       SET @CODORDENPRODUCCION = " & codOrdenProduccion & " " & _
              "       SET @CODPRODUCTO = " & codProducto & "  " & _
              "		SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONPASTADETALLE " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
              " " & _
              "		SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONPASTAINGRESOPRODUCTODET " & _
              "		WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              "		AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
              " " & _
              "        IF @CANTIDADORDEN = 0 " & _
              "        BEGIN " & _
              "           SET @CANTIDAD = 0 " & _
              "        END " & _
              "        ELSE IF @CANTIDADRECIBIDA = 0 " & _
              "        BEGIN " & _
              "           SET @CANTIDAD = @CANTIDADORDEN " & _
              "        END " & _
              "        ELSE " & _
              "        BEGIN " & _
              "           SET @CANTIDAD = (@CANTIDADORDEN - @CANTIDADRECIBIDA) " & _
              "        END " & _
              "        SELECT @CANTIDAD AS CANTIDAD "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read()
                    cantidad = dr("CANTIDAD")
                End While
            Else
                cantidad = 0
            End If
            ' On success the value is returned from inside Try; the Finally block still closes the
            ' reader and connection before the method exits.
            Return cantidad
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        ' Reached only after an exception has been shown, so callers receive 0 on failure, the
        ' same value as for a product with no order line.
        Return 0
    End Function
End Class
