' Records, edits, deletes and reads "canje" documents in SQL Server and keeps branch stock in step
' with them. Insertar, Eliminar and Modificar each open the shared connection, start a named
' Serializable transaction on it and bind the shared command to it. They then write header,
' note-credit, detail and stock rows, log an audit movement through the same command, and commit,
' or roll back on any exception. The DsRecorrer*, ProductoDatos and ProductoSucursal* readers open
' and close the connection around a single query. Every parameter goes through AgregarParametro as
' a string, which is why callers convert quantities and costs from "1.234,56" form into "1234.56"
' form first.
Imports System.Data.SqlClient
Public Class Canjes

	Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
	Dim ser As New BD.ABD
	''' <summary>
	''' One connection, command, transaction and reader are shared by all methods and reassigned on
	''' each call, so calls on one instance must not overlap.
	''' </summary>
	Dim sqlc As New SqlConnection
	Dim cmd As New SqlCommand
	Dim myTrans As SqlTransaction
	Dim sql As String
	Dim dr As SqlDataReader
	Dim da As SqlDataAdapter
	''' <summary>
	''' Scratch strings holding numeric text already converted to dot-decimal form, reused across
	''' loop iterations and methods.
	''' </summary>
	Dim costo_promedio As String
	Dim cantidad As String
	Dim costo As String
	Dim poriva As String
	Dim ultimocosto As String
    Dim montonc As String
	''' <summary>
	''' Result tables are fields that are cleared and refilled on each call, so every call returns
	''' the same DataTable instance and earlier references see the new rows.
	''' </summary>
	Dim dtCodigo As New DataTable("CODIGO")
	Dim dtDescripcion As New DataTable("DESCRIPCION")
	Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtNC As New DataTable("CANJENC")

	''' <summary>
	''' Returns the new CODCANJE on success and 0 on any failure. NumeroComprobante is ByVal, so the
	''' number generated in SQL is only kept locally for the audit call and is not passed back to
	''' the caller. detNotaCredito needs columns Monto, Codcomprobante, Numero, Observacion and
	''' codcompra. detalles needs Cantidad, CostoUltimo, CostoPromedio and Codproducto, plus
	''' vencimiento and LOTE for products that manage expiry.
	''' </summary>
	Public Function Insertar(ByVal Codigo_Sucursal As Long, ByVal Sucursal As Long, ByVal TipoComprobante As Long, _
	ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, _
	ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, _
    ByVal CodUsuario As Long, ByVal detalles As DataTable, ByVal ip As String, _
    ByVal importe As String, ByVal Observacion As String, ByVal CodProveedor As Long, _
    ByVal CodTransferencia As Long, ByVal ESTADOCANJE As Long, ByVal detNotaCredito As DataTable) As Long

		' The transaction name passed here is the one given to Rollback in the Catch block, and
		' every command below runs inside this transaction.
		ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.Serializable, "InsertarCanjes")
		cmd.Connection = sqlc
		cmd.Transaction = myTrans
        ' Server time is fetched once as text and embedded as FECGRA in the header and in any new
        ' stock rows, so every row written by this call carries the same stamp.
        Dim fecgra As String = funcion.ExecuteScalar("select getdate()")

		Try
			sql = ""
            ' The batch takes CODCANJE as MAX+1 and starts the document number at DETPC.ULTIMO+1
            ' for this empresa, sucursal, IP and comprobante, or at 1 if there is no such row. It
            ' then steps upward while CANJE already has that NUMCANJE for the comprobante and
            ' Codigo_Sucursal. Example: ULTIMO 7 with 8 and 9 taken ends at 10. CONDICION 10 keeps
            ' the loop running and 20 stops it. ULTIMO is then saved so the next call starts after
            ' the chosen number.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
             "SET @CODIGO = (SELECT ISNULL(MAX(CODCANJE), 0) + 1 FROM CANJE) " & _
             "SET @CONDICION = 10 " & _
             "SET @NUMORDEN = ISNULL((SELECT D.ULTIMO+1 AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa & " AND D.CODSUCURSAL = " & Sucursal & _
                " AND D.IP = @IP AND D.CODCOMPROBANTE = " & TipoComprobante & "), 1) " & _
             "WHILE @CONDICION = 10 " & _
                "	BEGIN " & _
                    "		SELECT @EXISTE=ISNULL(MAX(CODCANJE),0) FROM CANJE " & _
                       "       WHERE NUMCANJE = @NUMORDEN AND CODCOMPROBANTE = " & TipoComprobante & _
                       " AND CODSUCURSAL = " & Codigo_Sucursal & _
                    " 		IF @EXISTE = 0 " & _
                        "			BEGIN " & _
                            "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                            "				SET @CONDICION=20 " & _
                        "			END " & _
                    "		ELSE " & _
                        "			BEGIN " & _
                            "				SET @NUMORDEN=@NUMORDEN + 1 " & _
                        "			END " & _
                "		END " & _
            "INSERT INTO CANJE(CODCANJE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMCANJE, " & _
            "FECHACANJE,COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA, OBSERVACION, CODPROVEEDOR, CODTRANSFERENCIA) " & _
            "VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & Sucursal & ", @NUMEROCOMPROBANTE, @FECHACANJE, @COTIZACION1, @COTIZACION2,'" & fecgra & "', " & TipoComprobante & ", " & _
            CodMoneda & ", @OBSERVACION, " & CodProveedor & ", " & CodTransferencia & ") " & _
            "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & CodEmpresa & _
            " AND CODSUCURSAL = " & Sucursal & " AND CODCOMPROBANTE = " & TipoComprobante & _
            " SELECT @CODIGO AS CODCANJE, @NUMEROCOMPROBANTE AS NUMERO "

            ' Parameters are cleared before each statement because the command object is shared
            ' and still holds values from earlier calls.
            cmd.Parameters.Clear()
            AgregarParametro("@IP", ip)
            AgregarParametro("@FECHACANJE", Fecha)
            AgregarParametro("@COTIZACION1", Cotizacion1)
            AgregarParametro("@COTIZACION2", Cotizacion2)
            AgregarParametro("@OBSERVACION", Observacion)
            cmd.CommandText = sql
			' The final SELECT of the batch returns one row, so the loop just picks up the
			' generated code and number as the function result.
			dr = cmd.ExecuteReader
			Do While dr.Read
				Insertar = dr.Item("CODCANJE")
				NumeroComprobante = dr.Item("NUMERO")
			Loop
			dr.Close()

            ' One CANJENOTACREDITO row is written per credit note, linked by the CODCANJE read
            ' above, so this loop must run after the header batch.
            For i As Integer = 0 To detNotaCredito.Rows.Count - 1
                ' Converts "1.234,56" to "1234.56": thousands dots are removed first and then the
                ' decimal comma becomes a dot, so that SQL Server can convert the string
                ' parameter.
                montonc = detNotaCredito.Rows(i).Item("Monto")
                montonc = montonc.Replace(".", "")
                montonc = montonc.Replace(",", ".")

                ' The header's currency is used for both CODMONEDA and CODMONEDANC, and the note's
                ' quotations come from the header. CODFORCOBRO, ESTADO and CODDEVOLUCION are fixed
                ' literals.
                sql = "INSERT CANJENOTACREDITO (CODCANJE,CODMONEDA,CODFORCOBRO,CODCOMPROBANTE,NUMNOTACREDITO,IMPORTE,ESTADO,CODMONEDANC,COTIZACION1,COTIZACION2,CODDEVOLUCION,OBSERVACION,CODCOMPRA)" & _
                "VALUES(" & Insertar & "," & CodMoneda & ",4,@NCCOMPROBANTE,@NCNUMERO,@NCMONTO,0," & _
                CodMoneda & ",@NCCOTIZACION1, @NCCOTIZACION2,NULL, @NCOBSERVACION, @NCCODCOMPRA ) "

                cmd.Parameters.Clear()
                AgregarParametro("@NCCOMPROBANTE", detNotaCredito.Rows(i).Item("Codcomprobante"))
                AgregarParametro("@NCNUMERO", detNotaCredito.Rows(i).Item("Numero"))
                AgregarParametro("@NCMONTO", montonc)
                AgregarParametro("@NCCOTIZACION1", Cotizacion1)
                AgregarParametro("@NCCOTIZACION2", Cotizacion2)
                AgregarParametro("@NCOBSERVACION", detNotaCredito.Rows(i).Item("Observacion"))
                AgregarParametro("@NCCODCOMPRA", detNotaCredito.Rows(i).Item("codcompra"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Each detail line inserts a CANJEDETALLE row and adds its quantity to the branch
            ' stock. Products that manage expiry also update the per-lot expiry stock. LINEANUMERO
            ' is the row index, which DsRecorrerDetalle later orders by.
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows.Item(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows.Item(i).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows.Item(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                ' cantidad_vto is converted from the same Cantidad column as cantidad, so both
                ' stock updates add the same amount as the detail row.
                Dim cantidad_vto As String
                cantidad_vto = detalles.Rows.Item(i).Item("Cantidad")
                cantidad_vto = cantidad_vto.Replace(".", "")
                cantidad_vto = cantidad_vto.Replace(",", ".")

                Dim vencimiento As Long
                ' MANEJAVENC of the active product decides the path: 0 means a detail row without
                ' expiry data, and any other value means a row with expiry and lot. Only the value
                ' 1 also updates PRODUCTOSUCURSALVENCIMIENTO further down.
                vencimiento = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows.Item(i).Item("Codproducto"), CodEmpresa & " AND PRODUCTOACTIVO = 1")

                Dim fecha_vto As String
                Dim fecha_vto_fin As String
                ' These parameters are added before the branch and are not cleared before the
                ' expiry statement, so the second command reuses @DCODPRODUCTO, @DFECHA,
                ' @DCANTIDADVTO and @DLOTE.
                cmd.Parameters.Clear()
                AgregarParametro("@DCODPRODUCTO", detalles.Rows.Item(i).Item("Codproducto"))
                AgregarParametro("@DCANTIDAD", cantidad)
                AgregarParametro("@DCOSTOPROMEDIO", costo_promedio)
                AgregarParametro("@DCOSTO", costo)
                AgregarParametro("@DFECHA", Fecha)
                AgregarParametro("@DCANTIDADVTO", cantidad_vto)
                If vencimiento = 0 Then
                    fecha_vto = ""
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE @FECHA2 VARCHAR(10) " & _
                 "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                 "INSERT INTO CANJEDETALLE(CODCANJE,CODPRODUCTO,CANTIDADCANJE,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO) " & _
                    "VALUES (" & Insertar & ",@DCODPRODUCTO, @DCANTIDAD, @DCOSTOPROMEDIO, @DCOSTO, " & i & ") "
                Else
                    ' The row's expiry is parsed with CDate under the current culture, and only
                    ' its month and year are kept.
                    fecha_vto = detalles.Rows.Item(i).Item("vencimiento")
                    Dim mes_pro As Integer
                    mes_pro = CDate(fecha_vto).Month
                    Dim ano_pro As Integer
                    ano_pro = CDate(fecha_vto).Year
                    Dim end_day As Integer
                    ' Stored expiry is normalised to the last day of that month. Example: month 4
                    ' gives end_day 30 and text "30/4/" followed by the year. This same text is
                    ' used to match rows in PRODUCTOSUCURSALVENCIMIENTO.
                    end_day = (Date.DaysInMonth(ano_pro, mes_pro))
                    fecha_vto_fin = end_day & "/" & mes_pro & "/" & ano_pro
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE @FECHA2 VARCHAR(10) " & _
               "DECLARE @CANTIDAD NUMERIC(18,5) " & _
               "INSERT INTO CANJEDETALLE(CODCANJE,CODPRODUCTO,CANTIDADCANJE,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO, FECHAVCTO, LOTE) " & _
                  "VALUES (" & Insertar & ",@DCODPRODUCTO, @DCANTIDAD, @DCOSTOPROMEDIO, @DCOSTO, " & i & ", '" & fecha_vto_fin & "', @DLOTE) "
                    ' @DLOTE is added only on the expiry path, which is the only path whose SQL
                    ' refers to it.
                    AgregarParametro("@DLOTE", detalles.Rows(i).Item("LOTE"))
                End If

                ' Appended to either insert: adds the quantity to PRODUCTOSUCURSAL for this
                ' product and branch, or creates the row with that quantity and the canje date as
                ' ULTIMOINVENTARIO. On the non-expiry path fecha_vto_fin is Nothing, which
                ' concatenates as an empty string, so @FECHA2 is set to ''.
                sql = sql & " SET @CODPRODUCTO = @DCODPRODUCTO SET @CODSUCURSAL = " & Sucursal & " SET @FECHA = @DFECHA " & _
                 "SET @FECHA2 = '" & fecha_vto_fin & "'" & _
                "SET @CANTIDAD  = @DCANTIDADVTO" & _
                   " IF EXISTS(SELECT CODPRODUCTO " & _
                   "         FROM PRODUCTOSUCURSAL " & _
                   "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) BEGIN " & _
                   "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                   "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL END " & _
                   "ELSE BEGIN " & _
                   "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                   "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & _
                   "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,'" & fecgra & "',0,NULL) " & _
                   " END "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                Dim lotecom As String
                ' For expiry-managed products the same quantity is also added to the stock row
                ' keyed by product, branch, month-end expiry and lot, and that row is created if
                ' it is missing.
                If vencimiento = 1 Then
                    lotecom = funcion.Descripcion_Tabla("lote", "PRODUCTOSUCURSALVENCIMIENTO", "codsucursal = " & Sucursal & " and codproducto = " & detalles.Rows.Item(i).Item("Codproducto") & _
                    "and fechavcto = '" & fecha_vto.Replace("'", "''") & "' --  ", "", CodEmpresa)

                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE @FECHA2 VARCHAR(10) " & _
                  "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                  "/*PRODUCTOSUCURSALVENCIMIENTO*/ SET @CODPRODUCTO = @DCODPRODUCTO SET @CODSUCURSAL = " & Sucursal & " SET @FECHA = @DFECHA " & _
                  "SET @FECHA2 = '" & fecha_vto_fin & "'" & _
                 "SET @CANTIDAD  = @DCANTIDADVTO" & _
                   " IF EXISTS(SELECT CODPRODUCTO " & _
                    "         FROM PRODUCTOSUCURSALVENCIMIENTO " & _
                    "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND FECHAVCTO = @FECHA2 AND LOTE = @DLOTE ) BEGIN " & _
                    "	        UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND FECHAVCTO = @FECHA2 AND LOTE = @DLOTE END " & _
                    "ELSE BEGIN " & _
                    "	       INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                    "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, FECHAVCTO, LOTE) " & _
                    "	       VALUES(@CODPRODUCTO,@CODSUCURSAL, @CANTIDAD,0,@FECHA,NULL,'" & fecgra & "',0,NULL, @FECHA2, @DLOTE) " & _
                    " END "
                    ' This runs as a separate command after the detail and branch-stock batch,
                    ' within the same transaction.
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next

            cmd.Parameters.Clear()
            ' Marks the source transfer with the caller's ESTADOCANJE. Eliminar reads this column
            ' and resets it when it is 1.
            cmd.CommandText = "UPDATE TRANFERENCIA SET ESTADOCANJE = " & ESTADOCANJE & " WHERE CODTRANSFERENCIA = " & CodTransferencia & " "
            cmd.ExecuteNonQuery()

            ' The audit entry is written through cmd, so it joins this transaction and is rolled
            ' back with everything else. The three flags after the row count are 1,0,0 here, 0,1,0
            ' in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarMovimiento("Canje", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Sucursal, CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & "  ", NumeroComprobante, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Sucursal, CodEmpresa), importe, detalles.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)
			' Commit happens only after every statement and the audit entry have succeeded, so a
			' failure at any step leaves no partial canje.
			myTrans.Commit()
		Catch ex As Exception
			' Errors are shown to the user before rollback, and the caller only sees the return
			' value 0.
			MsgBox(ex.ToString)
			Try
				myTrans.Rollback("InsertarCanjes")
			Catch exIn As SqlException
				' If the rollback itself throws a SqlException the result is still 0, and the
				' connection is closed in Finally either way.
				If myTrans.Connection IsNot Nothing Then
					Return 0
				End If
			End Try
			Return 0
		Finally
			ser.Cerrar(sqlc)
		End Try

	End Function

    ''' <summary>
    ''' Undoes a canje inside one transaction and returns True on commit, False on any failure.
    ''' detalles must carry cantidad and CodProducto, plus VENCIMIENTO and LOTE for expiry-managed
    ''' products, which are the columns DsRecorrerDetalle returns.
    ''' </summary>
    Public Function Eliminar(ByVal codCanjes As Long, ByVal detalles As DataTable, ByVal sucursal As Long, ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
    ByVal tipocomprobante As Long, ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String, ByVal detNotaCredito As DataTable) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.Serializable, "EliminarCanjes")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            ' Both lookups go through funcion.ExecuteScalar rather than the transactional command,
            ' and the transfer code is concatenated into the second query.
            Dim codigotransferencia As Object = funcion.ExecuteScalar("SELECT CODTRANSFERENCIA FROM CANJE WHERE CODCANJE = " & codCanjes & " ")
            Dim EstadoCanje As String = funcion.ExecuteScalar("SELECT ESTADOCANJE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codigotransferencia & "")
            ' Only a transfer whose ESTADOCANJE is 1 is reset to 0. Other values are left as they
            ' are.
            If EstadoCanje = 1 Then
                sql = ""
                sql = "UPDATE TRANFERENCIA SET ESTADOCANJE = 0 WHERE CODTRANSFERENCIA = " & codigotransferencia & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            Dim cantidad As String
            ' Reverses Insertar's stock effect by subtracting each line's quantity from
            ' PRODUCTOSUCURSAL of the given branch. No row is created if none exists.
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows.Item(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                ' The quantity is passed as dot-decimal text, for example "1.234,5" becomes
                ' "1234.5" before it is subtracted.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @ECANTIDAD WHERE CODSUCURSAL = " & sucursal & _
                    " AND CODPRODUCTO = @ECODPRODUCTO"
                cmd.Parameters.Clear()
                AgregarParametro("@ECANTIDAD", cantidad)
                AgregarParametro("@ECODPRODUCTO", detalles.Rows(i).Item("CodProducto"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                Dim vencimiento As Long
                ' The expiry stock is only touched when MANEJAVENC is 1, matching the condition
                ' Insertar uses to add it.
                vencimiento = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows.Item(i).Item("Codproducto"), codempresa & " AND PRODUCTOACTIVO = 1")

                If vencimiento = 1 Then
                    ' The expiry row is matched by VENCIMIENTO and LOTE exactly as they come from
                    ' the detail table, so the format must match the stored FECHAVCTO.
                    cantidad = detalles.Rows.Item(i).Item("cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD - @ECANTIDAD WHERE CODSUCURSAL = " & sucursal & _
                        " AND CODPRODUCTO = @ECODPRODUCTO AND FECHAVCTO = @EVENCIMIENTO AND LOTE = @ELOTE "
                    cmd.Parameters.Clear()
                    AgregarParametro("@ECANTIDAD", cantidad)
                    AgregarParametro("@ECODPRODUCTO", detalles.Rows(i).Item("CodProducto"))
                    AgregarParametro("@EVENCIMIENTO", detalles.Rows(i).Item("VENCIMIENTO"))
                    AgregarParametro("@ELOTE", detalles.Rows(i).Item("LOTE"))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next
            ' Parameters are cleared because the delete statements below are built without any.
            cmd.Parameters.Clear()
            sql = ""
            ' Credit notes and detail lines are deleted before the CANJE header row they
            ' reference.
            sql = "DELETE FROM CANJENOTACREDITO WHERE CODCANJE = " & codCanjes & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM CANJEDETALLE WHERE CODCANJE = " & codCanjes & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM CANJE WHERE CODCANJE = " & codCanjes & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Logged through cmd so the audit entry commits or rolls back with the deletion.
            auditoria.InsertarMovimiento("Canjes", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursal, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursal, codempresa), importe, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Every failure path returns False. The Finally block always closes the
                ' connection.
                myTrans.Rollback("EliminarCanjes")
            Catch exIn As SqlException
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
    ''' Rewrites a canje in one batch: it reverses the stock moves of the stored detail, replaces
    ''' the detail, updates the header, and applies the new lines as a move from sucursalorigen to
    ''' sucursaldestino. detalles needs Cantidad, CostoUltimo, CostoPromedio, Codproducto and lote,
    ''' plus vencimiento for expiry-managed products.
    ''' </summary>
    Public Function Modificar(ByVal cod_CANJE As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_CANJE As String, _
                    ByVal fecha_CANJE As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, ByVal detalles As DataTable, ByVal Observacion As String, ByVal CodProveedor As Long) As Boolean
        Dim fecha_vto As String
        Dim detanterior As New DataTable("detanterior")
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.Serializable, "ModificarCanjes")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Loads the current detail together with the header's origin and destination branches.
            ' Lot and expiry come back as '' when NULL, with expiry in dd/mm/yyyy text.
            sql = "SELECT AD.CODCANJE AS CODCANJE, AD.CODPRODUCTO AS CODPRODUCTO, AD.CANTIDADCANJE AS CANTIDAD, A.CODSUCURSAL AS SUCURSALORIGEN, A.SUCURSALDESTINO AS SUCURSALDESTINO, " & _
            "ISNULL(AD.LOTE, '') AS lote, isnull(CONVERT(VARCHAR(10), AD.FECHAVCTO, 103), '') AS vencimiento " & _
            "FROM CANJEDETALLE AD, CANJE A WHERE AD.CODCANJE = " & cod_CANJE & " AND AD.CODCANJE = A.CODCANJE"
            Dim cantidad As String
            cmd.CommandText = sql
            ' The adapter reuses the transactional command, so this read runs inside the Modificar
            ' transaction.
            da = New SqlDataAdapter(cmd)
            da.Fill(detanterior)
            cmd.Parameters.Clear()
            sql = ""
            ' For each stored line it adds the quantity back to the origin and subtracts it from
            ' the destination, in both branch stock and expiry stock. Only statements are appended
            ' here; nothing runs until the single ExecuteNonQuery below.
            For i As Integer = 0 To detanterior.Rows.Count - 1
                cantidad = detanterior.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' The quantity is concatenated as a literal, for example "12,5" becomes "12.5",
                ' while the lot and expiry go in as parameters.
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & detanterior.Rows(i).Item("SUCURSALORIGEN") & _
                " AND CODPRODUCTO = " & detanterior.Rows(i).Item("CODPRODUCTO") & " " & vbCrLf
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & detanterior.Rows(i).Item("SUCURSALDESTINO") & _
                 " AND CODPRODUCTO = " & detanterior.Rows(i).Item("CODPRODUCTO") & " " & vbCrLf
                ' For lines without lot or expiry the parameters are '', so these expiry updates
                ' match only rows with those values.
                sql = sql & " UPDATE PRODUCTOSUCURSALvencimiento SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & detanterior.Rows(i).Item("SUCURSALORIGEN") & _
                " AND CODPRODUCTO = " & detanterior.Rows(i).Item("CODPRODUCTO") & " and lote = @ALOTE" & i & " and fechavcto = @AVTO" & i & " " & vbCrLf
                sql = sql & " UPDATE PRODUCTOSUCURSALvencimiento SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & detanterior.Rows(i).Item("SUCURSALDESTINO") & _
                          " AND CODPRODUCTO = " & detanterior.Rows(i).Item("CODPRODUCTO") & " and lote = @ALOTE" & i & " and fechavcto = @AVTO" & i & " " & vbCrLf
                ' The index suffix keeps parameter names unique inside the single batch, so row 2
                ' uses @ALOTE2 and @AVTO2.
                AgregarParametro("@ALOTE" & i, detanterior.Rows(i).Item("lote"))
                AgregarParametro("@AVTO" & i, detanterior.Rows(i).Item("vencimiento"))
            Next
            ' Old detail rows are deleted after the reversing statements and before the new detail
            ' is inserted, all within the same batch.
            sql = sql & " DELETE FROM CANJEDETALLE WHERE CODCANJE = " & cod_CANJE & " " & vbCrLf
            ' The header is updated in place, so CODCANJE stays the same, and FECGRA is set to the
            ' server time.
            sql = sql & " UPDATE CANJE SET CODMONEDA = " & codigo_moneda & _
            ", CODUSUARIO = " & codigo_usuario & _
            ", CODSUCURSAL = " & sucursalorigen & ", SUCURSALDESTINO = " & sucursaldestino & _
            ", CODCOMPROBANTE = " & codigo_comprobante & _
            ", NUMCANJE = @MNUMCANJE" & _
            ", FECHACANJE = @MFECHACANJE" & _
            ", COTIZACION1 = @MCOTIZACION1" & _
            ", COTIZACION2 = @MCOTIZACION2" & _
            ", OBSERVACION = @MOBSERVACION" & _
            ", CODPROVEEDOR = " & CodProveedor & _
            ", FECGRA = GETDATE() WHERE CODCANJE = " & cod_CANJE & " " & vbCrLf
            AgregarParametro("@MNUMCANJE", numero_CANJE)
            AgregarParametro("@MFECHACANJE", fecha_CANJE)
            AgregarParametro("@MCOTIZACION1", cotizacion1)
            AgregarParametro("@MCOTIZACION2", cotizacion2)
            AgregarParametro("@MOBSERVACION", Observacion)
            ' Each new line adds its detail insert and then four stock statements: subtract at the
            ' origin, add at the destination, each in branch stock and, when an expiry date
            ' exists, in expiry stock.
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows.Item(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows.Item(i).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows.Item(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                AgregarParametro("@MCODPRODUCTO" & i, detalles.Rows.Item(i).Item("Codproducto"))
                AgregarParametro("@MCANTIDAD" & i, cantidad)
                ' Negated text for rows that have to be created at the origin, for example "5.5"
                ' becomes "-5.5", so a new origin row starts below zero.
                AgregarParametro("@MNEGCANTIDAD" & i, "-" & cantidad)
                AgregarParametro("@MCOSTOPROMEDIO" & i, costo_promedio)
                AgregarParametro("@MCOSTO" & i, costo)
                AgregarParametro("@MLOTE" & i, detalles.Rows(i).Item("lote"))
                Dim vencimiento As Long
                ' When MANEJAVENC is 1 the line gets lot and month-end expiry and takes part in
                ' the expiry updates. Otherwise fecha_vto stays "" and the expiry blocks are
                ' skipped.
                vencimiento = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows.Item(i).Item("Codproducto"), codigo_empresa & " AND PRODUCTOACTIVO = 1")
                If vencimiento = 1 Then
                    Dim mes_pro As Integer
                    Dim ano_pro As Integer
                    Dim end_day As Integer
                    mes_pro = CDate(detalles.Rows(i).Item("vencimiento")).Month
                    ano_pro = CDate(detalles.Rows(i).Item("vencimiento")).Year
                    end_day = (Date.DaysInMonth(ano_pro, mes_pro))
                    ' Same month-end rule as Insertar: the expiry's month and year are kept and
                    ' the day becomes the last day of that month.
                    fecha_vto = end_day & "/" & mes_pro & "/" & ano_pro
                    sql = sql & " INSERT INTO CANJEDETALLE(CODCANJE,CODPRODUCTO,CANTIDADCANJE,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO, lote, fechavcto) VALUES (" & cod_CANJE & ",@MCODPRODUCTO" & i & ", @MCANTIDAD" & i & ", @MCOSTOPROMEDIO" & i & ", @MCOSTO" & i & "," & i & ", @MLOTE" & i & ", '" & fecha_vto & "' ) " & vbCrLf
                Else
                    fecha_vto = ""
                    sql = sql & " INSERT INTO CANJEDETALLE(CODCANJE,CODPRODUCTO,CANTIDADCANJE,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) VALUES (" & cod_CANJE & ",@MCODPRODUCTO" & i & ", @MCANTIDAD" & i & ", @MCOSTOPROMEDIO" & i & ", @MCOSTO" & i & "," & i & ") " & vbCrLf
                End If
                Dim existe As Integer = 0
                ' These existence checks run now, before the batch executes, so they see the stock
                ' rows as they were before this call.
                existe = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursalorigen & "' AND CODPRODUCTO = " & detalles.Rows.Item(i).Item("CodProducto") & " ---", codigo_empresa)
                vencimiento = 0
                Dim existevto As Integer = 0
                existevto = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSALvencimiento", "CODSUCURSAL", sucursalorigen & "' AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " AND FECHAVCTO = '" & fecha_vto & "' AND LOTE = '" & detalles.Rows(i).Item("lote").ToString.Replace("'", "''") & "' ---", codigo_empresa)

                cantidad = detalles.Rows.Item(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")


                ' If the origin has no row, one is created holding the negated quantity. Otherwise
                ' the quantity is subtracted from the existing row.
                If existe = 0 Then
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, " & _
                    "CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                    "VALUES (@MCODPRODUCTO" & i & ", " & _
                    sucursalorigen & ",@MNEGCANTIDAD" & i & ", 0,  @MFECHACANJE,GETDATE()) " & vbCrLf
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @MCANTIDAD" & i & " WHERE CODSUCURSAL = " & sucursalorigen & _
                   " AND CODPRODUCTO = @MCODPRODUCTO" & i & " " & vbCrLf
                End If
                '---- VENCIMIENTO -----
                If fecha_vto <> "" AndAlso existevto = 0 Then
                    ' New origin expiry rows start at the negated quantity and are keyed by
                    ' month-end expiry and lot.
                    sql = sql & " INSERT INTO PRODUCTOSUCURSALvencimiento(CODPRODUCTO, CODSUCURSAL, " & _
                    "CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, FECHAVCTO, lote) " & _
                    "VALUES (@MCODPRODUCTO" & i & ", " & _
                    sucursalorigen & ",@MNEGCANTIDAD" & i & ", 0,  @MFECHACANJE,GETDATE(), '" & fecha_vto & "', @MLOTE" & i & " ) " & vbCrLf
                ElseIf fecha_vto <> "" Then
                    sql = sql & " UPDATE PRODUCTOSUCURSALvencimiento SET CANTIDAD = CANTIDAD - @MCANTIDAD" & i & _
                    "  WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = @MCODPRODUCTO" & i & " and FECHAVCTO = '" & fecha_vto & "' AND LOTE = @MLOTE" & i & " " & vbCrLf
                End If

                existe = 0
                ' The same checks are repeated for the destination branch, which receives the
                ' positive quantity.
                existe = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursaldestino & "' AND CODPRODUCTO = " & detalles.Rows.Item(i).Item("CodProducto") & " ---", codigo_empresa)
                existevto = 0
                existevto = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSALvencimiento", "CODSUCURSAL", sucursaldestino & "' AND CODPRODUCTO = " & detalles.Rows.Item(i).Item("CodProducto") & " AND FECHAVCTO = '" & fecha_vto & "' AND LOTE = '" & detalles.Rows(i).Item("lote").ToString.Replace("'", "''") & "' ---", codigo_empresa)
                ' The destination gets a new row with the quantity, or its existing quantity is
                ' increased by it.
                If existe = 0 Then
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, " & _
                    "CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                    "VALUES (@MCODPRODUCTO" & i & ", " & _
                    sucursaldestino & ",@MCANTIDAD" & i & " , 0, @MFECHACANJE, GETDATE()) " & vbCrLf
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @MCANTIDAD" & i & _
                    " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = @MCODPRODUCTO" & i & " " & vbCrLf
                End If
                '------- VENCIMIENTO -----------
                If fecha_vto <> "" AndAlso existevto = 0 Then
                    ' The destination expiry row is created with the positive quantity or
                    ' increased by it, keyed like the origin row.
                    sql = sql & " INSERT INTO PRODUCTOSUCURSALvencimiento(CODPRODUCTO, CODSUCURSAL, " & _
                    "CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, FECHAVCTO, lote) " & _
                    "VALUES (@MCODPRODUCTO" & i & ", " & _
                    sucursaldestino & ",@MCANTIDAD" & i & ", 0,  @MFECHACANJE,GETDATE(), '" & fecha_vto & "', @MLOTE" & i & " ) " & vbCrLf
                ElseIf fecha_vto <> "" Then
                    sql = sql & " UPDATE PRODUCTOSUCURSALvencimiento SET CANTIDAD = CANTIDAD + @MCANTIDAD" & i & _
                    "  WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = @MCODPRODUCTO" & i & " and FECHAVCTO = '" & fecha_vto & "' AND LOTE = @MLOTE" & i & " " & vbCrLf
                End If
            Next
            ' The whole batch of reversals, deletes, header update, inserts and stock moves runs
            ' as one command inside the transaction.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Parameters are cleared before the audit call reuses cmd.
            cmd.Parameters.Clear()
            ' The audit records the origin and destination branch names and totalcosto as the
            ' amount, and it commits with the batch.
            auditoria.InsertarMovimiento("CANJE", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & "  ", numero_CANJE, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_CANJE, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codigo_empresa), totalcosto, detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The user sees the error message after the rollback attempt, and the method
                ' returns False.
                myTrans.Rollback("ModificarCanjes")
            Catch exIn As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists every CODCANJE of the empresa. Errors are swallowed, so a failure returns the cleared
    ''' table, possibly partly filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCANJE FROM CANJE WHERE CODEMPRESA = " & codigo_empresa & "  "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
	End Function
    ''' <summary>
    ''' Lists canje codes of the empresa restricted to one CODSUCURSAL and refills the shared
    ''' dtCodigo.
    ''' </summary>
    Public Function DsRecorrerCodigo_Sucursal(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        Me.sql = "SELECT CODCANJE FROM CANJE WHERE CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Runs the same empresa and CODSUCURSAL filter as DsRecorrerCodigo_Sucursal and returns the
    ''' shared dtCodigo.
    ''' </summary>
    Public Function DsRecorrerCodigo_SucursalDestino(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, Optional ByVal conf As Byte = 0) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        Me.sql = "SELECT CODCANJE FROM CANJE WHERE CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Loads one canje header with display names for currency, branch, comprobante, user, transfer,
    ''' proposer branch and supplier.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' All joins are INNER, so a canje lacking a matching transfer, supplier, user or
        ' destination branch returns no row. Dates come back as dd/mm/yyyy text (style 103).
        sql = "SELECT C.CODCANJE, C.CODMONEDA, C.CODCOMPROBANTE, C.CODSUCURSAL, CONVERT(VARCHAR(10), " & _
        "C.FECHACANJE, 103) AS FECHACANJE, C.COTIZACION1, C.COTIZACION2, C.NUMCANJE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
        "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
        "RTRIM(U.DESUSUARIO) AS USUARIO, ISNULL(RTRIM(C.OBSERVACION),'') AS OBSERVACION, T.NUMTRANSFERENCIA, C.CODTRANSFERENCIA, SU.DESSUCURSAL AS SUCTRANSFERENCIA, T.NROLEVANTE, T.ESTADOCANJE, " & _
        "C.CODPROVEEDOR, P.NUMPROVEEDOR, P.APELLIDO FROM CANJE C INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " & _
        "INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        "INNER JOIN USUARIO U ON C.CODUSUARIO = U.CODUSUARIO " & _
        "INNER JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = C.CODTRANSFERENCIA " & _
        "INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR " & _
        "INNER JOIN SUCURSAL SU ON SU.CODSUCURSAL = T.SUCURSALDESTINO " & _
        "WHERE C.CODCANJE = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Loads the detail lines of one canje, with the selling price taken from the given branch.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long, ByVal codSucursal As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        sql = ""
        ' Column names CANTIDAD, VENCIMIENTO and lote match what Eliminar reads, and DataTable
        ' column lookup ignores case. TOTAL is COSTOULTIMO times quantity. A product without a
        ' price row gets PRECIOVENTA 0 through the LEFT JOIN, and rows come in LINEANUMERO order.
        sql = "SELECT CD.CODCANJE AS CODCANJE, CD.CODPRODUCTO AS CODPRODUCTO, CD.CANTIDADCANJE AS CANTIDAD, " & _
                "ISNULL(CD.COSTOPROMEDIO,0) AS COSTOPROMEDIO, CD.COSTOULTIMO AS COSTOULTIMO,RTRIM(P.CODIGOBARRA) AS CODIGO, " & _
                "CD.COSTOULTIMO * CD.CANTIDADCANJE AS TOTAL, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESCRIPCION, P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA, " & _
                "isnull(CONVERT(VARCHAR(10), CD.fechavcto, 103), '') as VENCIMIENTO, ISNULL(CD.lote, '') as lote, ISNULL(PR.PRECIOVENTA, 0) AS PRECIOVENTA " & _
                "FROM CANJEDETALLE CD INNER JOIN PRODUCTOS P ON CD.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO AND CODSUCURSAL = " & codSucursal & _
                " WHERE CD.CODCANJE = " & codigo & " ORDER BY CD.LINEANUMERO "

        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Loads the credit notes linked to a canje. The codSucursal argument is not part of the query.
    ''' </summary>
    Public Function DsRecorrerNC(ByVal codigo As Long, ByVal codSucursal As Long) As DataTable
		dtNC.Rows.Clear()
		ser.Abrir(sqlc)
		cmd.Connection = sqlc
		sql = ""
		' A note without a purchase gets CODCOMPRA 0 and an empty NUMCOMPRA through the LEFT JOIN
		' and ISNULL.
		sql = "SELECT CN.CODCANJE AS CODCANJE,TP.DESCOMPROBANTE AS DESCOMPROBANTE,TP.NUMTIPOCOMPRO AS NUMTIPOCOMPRO, CN.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
        "CN.NUMNOTACREDITO AS NUMNOTACREDITO, CN.IMPORTE AS IMPORTE,ISNULL(CN.OBSERVACION,'') AS OBSERVACION, " & _
        "CN.COTIZACION1 AS COTIZACION1, CN.COTIZACION2, ISNULL(CN.CODCOMPRA,0) AS CODCOMPRA , ISNULL(RTRIM(C.NUMCOMPRA),'') AS NUMCOMPRA  " & _
        "FROM CANJENOTACREDITO CN INNER JOIN TIPOCOMPROBANTE TP ON TP.CODCOMPROBANTE = CN.CODCOMPROBANTE " & _
        "LEFT OUTER JOIN COMPRAS C ON C.CODCOMPRA = CN.CODCOMPRA " & _
        "WHERE  CN.CODCANJE  = " & codigo & " "

		Try
			cmd.CommandText = sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtNC)
		Catch ex As Exception
		Finally
			ser.Cerrar(sqlc)
		End Try
		Return dtNC
	End Function
	''' <summary>
	''' Returns product description, currency and cost fields, with COSTOPP defaulting to 0. The
	''' table is empty when the code does not exist.
	''' </summary>
	Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
		sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "
		Try
			cmd.Connection = sqlc
			cmd.CommandText = sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtProducto)
		Catch ex As Exception
		Finally
			ser.Cerrar(sqlc)
		End Try
		Return dtProducto
	End Function
	''' <summary>
	''' Returns the stock of a product at a branch, or 0 when there is no row or the query fails.
	''' </summary>
	Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
		ser.Abrir(sqlc)
		sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "
		Try
			cmd.Connection = sqlc
			cmd.CommandText = sql
			dr = cmd.ExecuteReader
			' Only the first row is read, since product and branch are expected to identify a
			' single stock row.
			If dr.HasRows Then
				dr.Read()
				ProductoSucursal = dr.Item("CANTIDAD")
			Else
				ProductoSucursal = 0.0
			End If
		Catch ex As Exception
            ' Any error is turned into 0, so a caller cannot tell a failure from zero stock.
            ProductoSucursal = 0.0
		Finally
			If dr IsNot Nothing Then dr.Close()
			ser.Cerrar(sqlc)
		End Try
    End Function
    ''' <summary>
    ''' Returns the stock of one product lot and expiry at a branch, or 0 when there is no row or on
    ''' error.
    ''' </summary>
    Public Function ProductoSucursalVencimiento(ByVal codigoProducto As Long, ByVal codigoSucursal As Long, ByVal lote As String, ByVal fecha As String) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        ' The lot and expiry date go in as string parameters, so fecha must match the stored
        ' FECHAVCTO when SQL Server converts it.
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " AND LOTE = @PLOTE AND FECHAVCTO = @PFECHA "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            AgregarParametro("@PLOTE", lote)
            AgregarParametro("@PFECHA", fecha)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ProductoSucursalVencimiento = dr.Item("CANTIDAD")
            Else
                ProductoSucursalVencimiento = 0.0
            End If
        Catch ex As Exception
            ProductoSucursalVencimiento = 0.0
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Adds a named parameter to the shared command, always as a string, so SQL Server converts it
    ''' to the column type. This is why numeric text is turned into dot-decimal form before it gets
    ''' here.
    ''' </summary>
    Private Sub AgregarParametro(ByVal nombre As String, ByVal valor As Object)
        ' Nothing and DBNull both become an empty string, so a missing value is sent as '' rather
        ' than NULL.
        If valor Is Nothing OrElse IsDBNull(valor) Then
            valor = ""
        End If
        cmd.Parameters.AddWithValue(nombre, valor.ToString)
    End Sub
End Class
