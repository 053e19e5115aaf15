' Records, deletes and reads pasta production orders in SQL Server, and looks up formula
' ingredients and branch stock for them. Insertar and Eliminar each run their steps in one named
' transaction: header, product lines, raw-material lines, stock changes and an audit entry,
' committed together or rolled back. The read methods (DsRecorrer*, DsMateriaPrima*) each fill one
' of the class's DataTable fields and return it. Every method uses the same command, connection
' and transaction fields. It opens the connection through ser.Abrir and hands it to ser.Cerrar in
' Finally, so calls on one instance must not overlap.
Imports System.Data.SqlClient
Public Class OrdenProduccionPasta
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' The read methods reuse these tables, clearing their rows before refilling. A caller holding
    ''' a returned table sees it change on the next call to the same method. Rows.Clear keeps the
    ''' columns.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    ''' <summary>
    ''' DsRecorrerMateriaPrima and DsMateriaPrima both fill this table. Their differing columns can
    ''' build up on it under the adapter's default schema handling. Insertar's and Eliminar's
    ''' parameters of the same name hide this field.
    ''' </summary>
    Dim dtMateriaPrima As New DataTable("MATERIAPRIMA")
    Dim dtMateriaPrimaSucursal As New DataTable("MATERIAPRIMASUCURSAL")

    ''' <summary>
    ''' Shared by every method: each method assigns the connection, replaces CommandText and clears
    ''' Parameters before use.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim sqlc As New SqlConnection
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' These hold amounts converted from display text to invariant decimal text before they are
    ''' sent as parameters.
    ''' </summary>
    Dim cantidad, costopromedio, costo As String
    Dim i, ii As Integer
    '//-------- GRABACION ORDEN DE PRODUCCION DE PASTA ------------ //
    Public Function Insertar(ByVal codSucursal As Long, ByVal codSucursalPertenece As Long, ByVal codComprobante As Long, _
                             ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String, ByVal codMoneda As Long, _
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, _
                             ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Long

        ser.Abrir(sqlc)
        ' The transaction is named so the Catch block can roll it back by that name. The command
        ' must carry it, or statements on this connection would fail.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrdenPasta")
        'Asignamos la conexion y la transaccion
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim codigo As Long
        Dim numero As String

        Try

            sql = ""
            ' One batch computes the header code as MAX+1, starting at 1 for an empty table.
            ' UPDLOCK, HOLDLOCK keeps that range locked until the transaction ends, so a
            ' concurrent insert waits instead of reading the same maximum. The order number starts
            ' at DETPC.ULTIMO+1, or 1 if there is no row. It climbs past any number already used
            ' for this voucher type. Example: ULTIMO 41 with orders 42 and 43 existing gives 44.
            ' The batch then inserts the header, stores the number back in ULTIMO and selects code
            ' and number.
            sql = " DECLARE @EXISTE INTEGER, 
       @CONDICION INTEGER, 
       @NUMEROCOMPROBANTE INTEGER, 
       @NUMORDEN INTEGER, 
       @CODIGO AS NUMERIC(18) 
       SET @CODIGO = (SELECT ISNULL(MAX(CODORDENPRODUCCION), 0) + 1 FROM ORDENPRODUCCIONPASTA WITH (UPDLOCK, HOLDLOCK)) 
       SET @CONDICION = 10 
       SET @NUMORDEN = ISNULL((SELECT D.ULTIMO+1 AS ULTIMO FROM DETPC D 
       WHERE D.CODEMPRESA = " + CStr(codEmpresa) + " 
       AND D.CODSUCURSAL = " + CStr(codSucursalPertenece) + " 
       AND D.IP = @IP 
       AND D.CODCOMPROBANTE = " + CStr(codComprobante) + "), 1) 
       WHILE @CONDICION = 10 
	    BEGIN 
		    SELECT @EXISTE=ISNULL(MAX(CODORDENPRODUCCION),0) FROM ORDENPRODUCCIONPASTA 
           WHERE NUMEROOP = @NUMORDEN AND CODCOMPROBANTE = " + CStr(codComprobante) + " 
		    IF @EXISTE = 0 
			BEGIN 
			    SET @NUMEROCOMPROBANTE = @NUMORDEN 
				SET @CONDICION=20 
			END 
		    ELSE 
			BEGIN 
				SET @NUMORDEN=@NUMORDEN + 1 
			END 
		END 
   INSERT INTO ORDENPRODUCCIONPASTA(CODORDENPRODUCCION, CODSUCURSAL, CODCOMPROBANTE, 
   NUMEROOP, FECHAOP, CODPROVEEDOR, OBSERVACION, CODMONEDA, COTIZACION1, COTIZACION2, 
   FECGRA, CODUSUARIO, CODEMPRESA)
   VALUES(@CODIGO, " + CStr(codSucursal) + ", " + CStr(codComprobante) + ", 
   @NUMEROCOMPROBANTE, @FECHA, " + CStr(codProveedor) + ", @OBSERVACION, " + CStr(codMoneda) + ", 
   @COTIZACION1, @COTIZACION2, GETDATE(), " + CStr(codUsuario) + ", " + CStr(codEmpresa) + ") 
   UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE 
   WHERE IP = @IP AND CODEMPRESA = " + CStr(codEmpresa) + " 
   AND CODSUCURSAL = " + CStr(codSucursalPertenece) + " AND CODCOMPROBANTE = " + CStr(codComprobante) + "    SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Text values go as parameters, and a Nothing argument is sent as an empty string. The
            ' numeric codes are concatenated into the batch text above.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            dr = cmd.ExecuteReader

            ' If the batch yields no row, codigo keeps its default of 0 and numero stays Nothing.
            If dr.HasRows Then
                dr.Read()
                codigo = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If
            ' Parameters are cleared so values from the header batch do not carry over to the
            ' detail inserts.
            cmd.Parameters.Clear()

            'INSERTAR LOS DETALLES
            For i = 0 To dtProductos.Rows.Count - 1
                'cada detalle se debe insertar en un insert
                cantidad = dtProductos.Rows(i).Item("CANTIDAD")
                ' Turns display formatting into a SQL decimal by removing thousands dots, then
                ' making the comma the decimal point. Example: "1.234,56" becomes "1234,56", then
                ' "1234.56". The columns CANTIDAD and COSTO must hold text in that format.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = dtProductos.Rows(i).Item("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' One insert per product row, linked to the new header through codigo. LIN
                ' supplies the line number that the read methods later sort by.
                sql = "INSERT INTO ORDENPRODUCCIONPASTADETALLE(CODORDENPRODUCCION, CODPRODUCTO, CODLINEA, CANTIDAD, COSTO, CODFORMULA) VALUES(@CODORDEN, @CODPRODUCTO, @CODLINEA, @CANTIDAD, @COSTO, @CODFORMULA)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODORDEN", codigo)
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODLINEA", dtProductos.Rows(i).Item("LIN"))
                cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                cmd.Parameters.AddWithValue("@COSTO", If(costo, ""))
                cmd.Parameters.AddWithValue("@CODFORMULA", dtProductos.Rows(i).Item("CODFORMULA"))
                cmd.ExecuteNonQuery()

                'AHORA LA MATERIA PRIMA
                For ii = 0 To dtMateriaPrima.Rows.Count - 1
                    'cada detalle se debe insertar en un insert
                    cantidad = dtMateriaPrima.Rows(ii).Item("CANTIDAD")
                    ' Same conversion as for the products, applied to each raw-material row.
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    costo = dtMateriaPrima.Rows(ii).Item("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    sql = ""
                    ' This statement runs for every product row times every raw-material row.
                    ' Example: 2 products and 3 raw materials give 6 rows. Each row carries the
                    ' current outer product in @CODPRODUCTO and the ingredient in @CODPRODUCTOMP.
                    sql = "INSERT INTO ORDENPRODUCCIONPASTAMATERIAPRIMA(CODORDENPRODUCCION, CODPRODUCTO, CODPRODUCTOMATERIAPRIMA, CODSUCURSAL, CODLINEA, CANTIDAD, COSTO) VALUES(@CODORDEN, @CODPRODUCTO, @CODPRODUCTOMP, @CODSUCURSAL, @CODLINEA, @CANTIDAD, @COSTO)"

                    'VERIFICAMOS QUE EL PRODUCTO PERMITE MODIFICAR STOCK
                    If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", CStr(dtMateriaPrima.Rows(ii).Item("CODPRODUCTO")), codEmpresa) = 1 Then
                        ' When the check returns 1, the stock decrease is appended to the same
                        ' command text. It runs with the same parameters, lowering that branch's
                        ' stock by @CANTIDAD on each execution.
                        sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @CODPRODUCTOMP AND CODSUCURSAL = @CODSUCURSAL "
                    End If

                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODORDEN", codigo)
                    ' The product code comes from the outer loop's row i, not from the
                    ' raw-material table.
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtProductos.Rows(i).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTOMP", dtMateriaPrima.Rows(ii).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(ii).Item("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODLINEA", dtMateriaPrima.Rows(ii).Item("LIN"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                    cmd.Parameters.AddWithValue("@COSTO", If(costo, ""))
                    cmd.ExecuteNonQuery()
                Next
            Next
            cmd.Parameters.Clear()

            'GRABAR AUDITORIA 
            Dim sucursal, documento, moneda As String
            ' The audit text is built from descriptions looked up by code. The ingredient row
            ' count is passed as a number in the call below.
            sucursal = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), codEmpresa)
            documento = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), codEmpresa)
            moneda = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), codEmpresa)
            ' cmd still holds the open transaction, so the audit call gets the same connection.
            ' Eliminar passes 0, 0, 1 in the positions where this passes 1, 0, 0.
            auditoria.InsertarMovimiento("Orden de Producción PASTA ", sucursal, documento, numero & " ", moneda, cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commit happens only after the header, every detail, every stock change and the audit
            ' have succeeded. Any exception before this point leads to the rollback below.
            myTrans.Commit()

            ' Codes start at 1, so callers can treat a return of 0 as failure.
            Return codigo

        Catch ex As Exception
            Try
                ' Rollback undoes the header, the details, the DETPC counter and the stock
                ' decreases together.
                myTrans.Rollback("InsertarOrdenPasta")
            Catch exec As Exception
                ' If the rollback itself fails, both the rollback error and the original error
                ' are shown and 0 is returned.
                MsgBox(exec.ToString)
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex.ToString)
                    Return 0
                End If
            End Try
            ' The original error is shown to the user and 0 is returned instead of rethrowing.
            MsgBox(ex.ToString)
            Return 0
        Finally
            ' Runs on success, on failure and after the Return statements above, so the connection
            ' is always handed back.
            ser.Cerrar(sqlc)
        End Try
    End Function

    '//------------------ ELIMINAR ORDEN PASTA  --------------------- //
    Public Function Eliminar(ByVal codOrden As Long, ByVal numero As String, ByVal codSucursal As Long, ByVal codComprobante As Long, _
                            ByVal codProveedor As Long, ByVal fecha As String, _
                             ByVal observacion As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable, _
                             ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        ' Same pattern as Insertar: one named transaction covers the stock returns, the three
        ' deletes and the audit.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrdenPasta")
        'Asignamos la conexion y la transaccion
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim x As Integer
            ' The stock returned comes from the caller's table, not from stored rows. Its CANTIDAD
            ' text goes through the same dot/comma conversion, e.g. "2,5" becomes "2.5".
            For x = 0 To dtMateriaPrima.Rows.Count - 1
                'se devuelve al stock la cantidad de cada materia prima
                cantidad = dtMateriaPrima.Rows(x).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                'VERIFICAMOS QUE EL PRODUCTO PERMITE MODIFICAR STOCK
                If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", CStr(dtMateriaPrima.Rows(x).Item("CODPRODUCTO")), codEmpresa) = 1 Then
                    sql = ""
                    ' Adds the quantity back to the branch that supplied it. This reverses the
                    ' decrease made in Insertar, and only for products whose check returns 1.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO "
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", dtMateriaPrima.Rows(x).Item("CODSUCURSAL"))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtMateriaPrima.Rows(x).Item("CODPRODUCTO"))
                    cmd.ExecuteNonQuery()
                End If
            Next
            cmd.Parameters.Clear()

            sql = ""
            ' The code is concatenated into the text, and Parameters were cleared above.
            ' Raw-material rows and product lines are removed before the header row.
            sql = "DELETE FROM ORDENPRODUCCIONPASTAMATERIAPRIMA WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPRODUCCIONPASTADETALLE WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Each delete matches every row with this order code, so repeated raw-material rows
            ' from the insert loop are all removed.
            sql = "DELETE FROM ORDENPRODUCCIONPASTA WHERE CODORDENPRODUCCION = " & codOrden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'GRABAR AUDITORIA 
            Dim sucursal, documento, moneda As String
            sucursal = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), codEmpresa)
            documento = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), codEmpresa)
            moneda = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), codEmpresa)
            ' Logged inside the transaction, so a failed audit also undoes the deletes and the
            ' stock returns.
            auditoria.InsertarMovimiento("Orden de Producción PASTA ", sucursal, documento, numero & " ", moneda, cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", 0, dtMateriaPrima.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            ' True only after commit. Every failure path below returns False without showing a
            ' message.
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarOrdenPasta")
            Catch SqlExec As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    '//----------- FUNCION PARA RECORRER EL DATATABLE QUE ME TRAE EL CODIGO ------------ //
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ser.Abrir(sqlc)
        ' Lists every order code of the company, with no ORDER BY, so row order is not guaranteed.
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODORDENPRODUCCION FROM ORDENPRODUCCIONPASTA WHERE CODEMPRESA = " & codigo_empresa & ""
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

    '//------- FUNCION PARA RECORRER EL DATATABLE QUE ME TRAE LA DESCRIPCION DE LA ORDEN DE PRODUCCION----------- //
    Public Function DsRecorrerDescripcion(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Inner joins mean no row is returned if the branch, voucher type, provider, currency or
        ' user is missing. Style 103 gives dd/mm/yyyy. Style 108 cut to 5 characters gives hh:mm,
        ' e.g. "05/03/2024  14:07".
        sql = "SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              "OP.NUMEROOP AS NUMERO, CONVERT(VARCHAR(10), OP.FECHAOP, 103) AS FECHA, " & _
              "P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(P.APELLIDO)+' '+RTRIM(P.NOMBRE) AS PROVEEDOR, " & _
              "RTRIM(OP.OBSERVACION) AS OBSERVACION, " & _
              "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              "OP.COTIZACION1, OP.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & _
              "CONVERT(VARCHAR(10), OP.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), OP.FECGRA, 108) AS FECHAGRABACION " & _
              "FROM ORDENPRODUCCIONPASTA OP INNER JOIN SUCURSAL S ON OP.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR " & _
              "INNER JOIN MONEDA M ON OP.CODMONEDA = M.CODMONEDA " & _
              "INNER JOIN USUARIO U ON OP.CODUSUARIO = U.CODUSUARIO " & _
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

    '//------------ FUNCION PARA RECORRER EL DATATABLE QUE ME TRAE EL DETALLE DE LOS PRODUCTOS------------ //
    Public Function DsRecorrerProductos(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        ' Product lines come back in the order of the LIN value saved by Insertar.
        sql = "SELECT OD.CODFORMULA, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO " & _
            "FROM ORDENPRODUCCIONPASTADETALLE OD INNER JOIN PRODUCTOS P ON OD.CODPRODUCTO = P.CODPRODUCTO " & _
            "WHERE OD.CODORDENPRODUCCION = " & codOrden & " ORDER BY OD.CODLINEA"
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

    '//------------ FUNCION PARA RECORRER EL DATATABLE QUE ME TRAE EL DETALLE DE LA MATERIA PRIMA------------ //
    Public Function DsRecorrerMateriaPrima(ByVal codOrden As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""
        ' COSTO is aliased COSTOPROMEDIO so these rows use the same column name as
        ' DsMateriaPrima's.
        sql = " SELECT MT.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, "
        sql = sql & " MT.CODPRODUCTOMATERIAPRIMA AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, "
        sql = sql & " U.CODMEDIDA AS CODMEDIDA, RTRIM(U.NUMMEDIDA) AS NUMMEDIDA, RTRIM(U.DESMEDIDA) AS DESMEDIDA, "
        sql = sql & " RTRIM(P.DESPRODUCTO) AS PRODUCTO, MT.CANTIDAD, MT.COSTO AS COSTOPROMEDIO "
        sql = sql & " FROM ORDENPRODUCCIONPASTAMATERIAPRIMA MT INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MT.CODSUCURSAL "
        sql = sql & " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MT.CODPRODUCTOMATERIAPRIMA "
        sql = sql & " INNER JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA "
        sql = sql & " WHERE CODORDENPRODUCCION = " & codOrden & " "
        sql = sql & " ORDER BY MT.CODLINEA "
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
    ''' Returns the active formula's ingredients for one product, company and formula code. Each row
    ''' carries a STOCK column that depends on whether the ingredient tracks stock.
    ''' </summary>
    Public Function DsMateriaPrima(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, ByVal codEmpresa As Long, ByVal cantidad As String, ByVal codFormula As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrima.Rows.Clear()
        sql = ""
        ' For ACTUALIZARSTOCK 0, STOCK is formula quantity times @CANTIDAD: 0.5 per unit with
        ' cantidad "10" gives 5. For 1, it is the branch's PRODUCTOSUCURSAL quantity, or 0 with no
        ' row. Any other value yields NULL because the CASE has no ELSE. Only formulas with ESTADO
        ' = 1 are read.
        sql = "SELECT PFD.CODPRODUCTO, PFD.CANTIDAD, P.CODMEDIDA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS PRODUCTO, " & _
              "P.ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, P.CODMONEDA, M.CODMEDIDA, RTRIM(M.NUMMEDIDA) AS NUMMEDIDA, " & _
              "RTRIM(M.DESMEDIDA) AS DESMEDIDA, " & _
              "(CASE P.ACTUALIZARSTOCK WHEN 0 THEN (PFD.CANTIDAD * @CANTIDAD) " & _
                                  "WHEN 1 THEN ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODSUCURSAL = " & codigo_Sucursal & " AND PS.CODPRODUCTO = PFD.CODPRODUCTO), 0) END) AS STOCK " & _
              "FROM PRODUCCIONPASTAFORMULA PF INNER JOIN PRODUCCIONPASTAFORMULADETALLE PFD ON PF.CODFORMULA = PFD.CODFORMULA " & _
              "INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " & _
              "WHERE PF.ESTADO = 1 AND PF.CODPRODUCTO = " & codigo_producto & " AND PF.CODEMPRESA = " & codEmpresa & " AND PF.CODFORMULA = " & codFormula & " ORDER BY PFD.CODLINEA"


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' cantidad is sent as text, and SQL Server converts it for the multiplication. It
            ' needs a format the server accepts, such as "10" or "2.5".
            cmd.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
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
    ''' Lists, for one product, the branches that belong to the given branch and hold positive
    ''' stock, smallest quantity first.
    ''' </summary>
    Public Function DsMateriaPrimaSucursal(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtMateriaPrimaSucursal.Rows.Clear()
        sql = ""
        ' The filter is on CODSUCURSALPERTENECE, so the given branch's own stock only appears if
        ' it lists itself as its parent. Rows with zero or negative quantity are excluded.
        sql = "SELECT PS.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                "PS.CANTIDAD FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & _
                "WHERE S.CODSUCURSALPERTENECE = " & codigo_Sucursal & " AND PS.CODPRODUCTO = " & codigo_producto & " AND PS.CANTIDAD > 0 ORDER BY PS.CANTIDAD ASC"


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
