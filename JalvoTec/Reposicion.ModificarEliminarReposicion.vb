' Reads and changes stock replenishment records (REPOSICION with its REPOSICIONDETALLE lines) and
' replenishment orders (ORDENREPOSICION with its detail tables) in SQL Server. Every method opens
' the shared connection with ser.Abrir and closes it with ser.Cerrar in its Finally block. The
' methods reuse the class-level cmd, sql and da, and the read methods clear, refill and return the
' shared tables dtCodigo, dtDescripcion and dtDetalle, so a table returned earlier is overwritten
' by the next call that uses it. The two writing methods run inside a named transaction held in
' myTrans: they commit on success, and on any exception they roll back and return False. Because
' the command and connection are shared, calls must not run at the same time.
Imports System.Data
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports SentAuditoria
Partial Public Class Reposicion

#Region "Declaracion de variables"

#End Region

#Region "DETALLES POR REPOSICION"
    ''' <summary>
    ''' Replaces a replenishment in one batch: it deletes all its detail lines, updates the header,
    ''' and inserts one line per row of detalles. It then writes an audit movement and commits. It
    ''' returns True only after Commit succeeds. With an empty detalles the header is still updated
    ''' and every old line is removed, with none put back.
    ''' </summary>
    Public Function ModificarReposicion(ByVal cod_Reposicion As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_Reposicion As String, ByVal fecha_Reposicion As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, ByVal detalles As DataTable, ByVal Observacion As String) As Boolean
        Dim dimmModificarReposicion As DataTable = New DataTable("detanterior")
        Dim rta As Boolean
        Dim detalle As Integer
        Dim dateTimeVcto As Date
        Dim dia As Integer
        Dim mes As Integer
        Dim anho As Integer
        Dim validardetalle As Long
        Dim vencimiento As String

        ser.Abrir(sqlc) 'llama para abrir la conexión contenida en clase SERVER
        ' The transaction name given here is the name Rollback uses in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarReposicion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cmd.Parameters.Clear()
            ' Text values go in as parameters, and If(x, "") turns Nothing into an empty string so
            ' that AddWithValue always gets a value. The numeric codes are concatenated into the
            ' SQL text instead.
            cmd.Parameters.AddWithValue("@NUMREPOSICION", If(numero_Reposicion, ""))
            cmd.Parameters.AddWithValue("@FECHAREPOSICION", If(fecha_Reposicion, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(Observacion, ""))
            sql = ""
            ' All statements accumulate in sql, separated by CRLF, and run together in the single
            ' ExecuteNonQuery below. The DELETE comes first so the re-inserted lines don't sit
            ' beside the old ones.
            sql = "DELETE FROM REPOSICIONDETALLE WHERE CODREPOSICION = " & cod_Reposicion & " " & vbCrLf
            sql = sql & " UPDATE REPOSICION SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & sucursalorigen & ", SUCURSALDESTINO = " & sucursaldestino & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMREPOSICION = @NUMREPOSICION, FECHAREPOSICION = @FECHAREPOSICION, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, OBSERVACION = @OBSERVACION, FECGRA = GETDATE() WHERE CODREPOSICION = " & cod_Reposicion & " " & vbCrLf
            ' Each row's parameter names carry its index (row 2 uses @CODPRODUCTO2, @CANTIDAD2 and
            ' so on), which lets every row share one command. The same index is stored as
            ' LINEANUMERO, so lines are numbered from 0 and DsRecorrerDetalle reads them back in
            ' this order.
            For detalle = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(detalle).Item("Cantidad")
                ' Turns dot-thousands, comma-decimal text into dot-decimal text: "1.234,50"
                ' becomes "1234,50" and then "1234.50". The order matters, because swapping the
                ' two Replace calls would strip out the decimal point just created. The same
                ' applies to costo and costo_promedio, and all three stay strings held in
                ' class-level fields.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(detalle).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows(detalle).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                ' Looks up MANEJAVENC for the row's product. The last argument carries the company
                ' code followed by an extra condition requiring PRODUCTOACTIVO = 1. Only a result
                ' of exactly 1 takes the lot-and-expiry insert branch.
                validardetalle = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows(detalle).Item("Codproducto"), codigo_empresa & " AND PRODUCTOACTIVO = 1")

                cmd.Parameters.AddWithValue("@CODPRODUCTO" & detalle, detalles.Rows(detalle).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD" & detalle, cantidad)
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO" & detalle, costo_promedio)
                cmd.Parameters.AddWithValue("@COSTOULTIMO" & detalle, costo)

                If validardetalle = 1 Then
                    ' The expiry is moved to the last day of its month, so any day in March of
                    ' year Y becomes "31/3/Y". A cell that can't convert to Date throws here,
                    ' which sends control to Catch and rolls back the whole modification.
                    dateTimeVcto = detalles.Rows(detalle).Item("vencimiento")
                    mes = dateTimeVcto.Month
                    anho = dateTimeVcto.Year
                    dia = Date.DaysInMonth(anho, mes)
                    vencimiento = dia & "/" & mes & "/" & anho

                    ' Concatenating with "" makes the lot value a string before it is bound.
                    cmd.Parameters.AddWithValue("@LOTE" & detalle, detalles.Rows(detalle).Item("lote") & "")
                    cmd.Parameters.AddWithValue("@FECHAVCTO" & detalle, vencimiento)
                    sql = sql & " INSERT INTO REPOSICIONDETALLE" &
                        "(CODREPOSICION,CODPRODUCTO,CANTIDADREPOSICION" &
                        ",COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO, lote, fechavcto) " &
                        "VALUES (" & cod_Reposicion & ", @CODPRODUCTO" & detalle & ", @CANTIDAD" & detalle &
                        ", @COSTOPROMEDIO" & detalle & ", @COSTOULTIMO" & detalle & "," & detalle & ", @LOTE" & detalle & ", @FECHAVCTO" & detalle & " ) " & vbCrLf
                Else

                    ' Products that don't manage expiry are inserted without lote or fechavcto.
                    ' DsRecorrerDetalle later reads those columns through ISNULL as empty strings.
                    sql = sql & " INSERT INTO REPOSICIONDETALLE" &
                        "(CODREPOSICION,CODPRODUCTO,CANTIDADREPOSICION" &
                        ",COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) " &
                        "VALUES (" & cod_Reposicion & ", @CODPRODUCTO" & detalle & ", @CANTIDAD" & detalle &
                        ", @COSTOPROMEDIO" & detalle & ", @COSTOULTIMO" & detalle & "," & detalle & ") " & vbCrLf
                End If

            Next

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Clearing the parameters keeps the numbered detail parameters off cmd before it is
            ' handed to the audit call. That call receives cmd while it is still bound to the open
            ' transaction.
            cmd.Parameters.Clear()

            ' The descriptions for origin branch, voucher type, currency and destination branch
            ' are looked up before logging. An exception from any of these lookups or from the
            ' audit insert happens before Commit, so it undoes the replenishment changes as well.
            auditoria.InsertarMovimiento("Reposicion", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & "  ", numero_Reposicion, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_Reposicion, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codigo_empresa), totalcosto, detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)


            myTrans.Commit()
            rta = True
        Catch ex As Exception
            ' If Rollback throws a SqlException while the transaction still has a connection, the
            ' method shows the message and returns False.
            Try
                myTrans.Rollback("ModificarReposicion")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex.Message)
                    rta = False
                    Return rta
                End If
            End Try
            ' Reached after a successful rollback, or when the rollback failed and the transaction
            ' no longer had a connection.
            MsgBox("Error" & vbCrLf & ex.Message)
            rta = False
        Finally
            ' Finally also runs after the early Return in the inner Catch, so the connection is
            ' closed on every path.
            ser.Cerrar(sqlc)
        End Try
        Return rta
    End Function

	 ''' <summary>
	 ''' Deletes a replenishment order by code only, removing its branch-detail rows, then its
	 ''' detail rows, then the header, each as a separate command within one transaction. Unlike
	 ''' ModificarReposicion it shows no message: any exception rolls back and returns False.
	 ''' </summary>
	 Public Function EliminarReposicion(ByVal codReposicion As Long, ByVal detalles As DataTable, ByVal sucursalorigen As Long, ByVal sucursaldestino As Long, ByVal codusuario As Long, ByVal codempresa As Long, _
		 ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
		 ByVal tipocomprobante As Long, ByVal codmoneda As Long, _
		 ByVal fecha As String, ByVal numero As String, ByVal importe As String) As Boolean
        Dim rta As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarReposicion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Child rows are removed before the ORDENREPOSICION header, and the header goes last.
            sql = "DELETE FROM ORDENREPOSICIONDETSUCURSAL WHERE CODREPOSICION = " & codReposicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENREPOSICIONDETALLE WHERE CODREPOSICION = " & codReposicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENREPOSICION WHERE CODREPOSICION = " & codReposicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

				myTrans.Commit()
				rta = True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarReposicion")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    rta = False
                End If
            End Try
            ' False is set on every failure path, whatever happened to the rollback.
            rta = False
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return rta
    End Function

#End Region

#Region "DATASET de POS COMPRAS"

    ''' <summary>
    ''' Returns every REPOSICION code for the company. Errors are swallowed, so a failed query
    ''' returns dtCodigo empty because it was cleared first, or partly filled if the failure came
    ''' mid-fill.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODREPOSICION FROM REPOSICION WHERE CODEMPRESA = " & codigo_empresa & "  "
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
    ''' Same as DsRecorrerCodigo but reads order codes from ORDENREPOSICION into the same shared
    ''' dtCodigo.
    ''' </summary>
    Public Function DsRecorrerCodigoOrdenReposicion(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODREPOSICION FROM ORDENREPOSICION WHERE CODEMPRESA = " & codigo_empresa & " "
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
    ''' Limits the codes to replenishments whose origin branch (CODSUCURSAL) matches, not the
    ''' destination.
    ''' </summary>
    Public Function DsRecorrerCodigo_Sucursal(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODREPOSICION FROM REPOSICION WHERE CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal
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
    ''' Loads one replenishment header with currency, origin branch, destination branch, voucher
    ''' type and user descriptions. Because every join is INNER, a header missing any of those
    ''' referenced rows returns no row. Style 103 formats the date as dd/mm/yyyy.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT " & vbCrLf &
            " R.CODREPOSICION, R.CODMONEDA, R.CODCOMPROBANTE, R.CODSUCURSAL, R.SUCURSALDESTINO, " & vbCrLf &
            " CONVERT(VARCHAR(10), R.FECHAREPOSICION, 103) AS FECHAREPOSICION, R.COTIZACION1, R.COTIZACION2, R.NUMREPOSICION, " & vbCrLf &
            " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf &
            " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbCrLf &
            " RTRIM(SU.NUMSUCURSAL) AS NUMSUCURSALDES, RTRIM(SU.DESSUCURSAL) AS DESSUCURSALDES, " & vbCrLf &
            " RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & vbCrLf &
            " RTRIM(U.DESUSUARIO) AS USUARIO, ISNULL(RTRIM(R.OBSERVACION),'') AS OBSERVACION " & vbCrLf &
            " FROM REPOSICION R " & vbCrLf &
            " INNER JOIN MONEDA M ON R.CODMONEDA = M.CODMONEDA " & vbCrLf &
            " INNER JOIN SUCURSAL S ON R.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
            " INNER JOIN SUCURSAL SU ON R.SUCURSALDESTINO = SU.CODSUCURSAL " & vbCrLf &
            " INNER JOIN TIPOCOMPROBANTE TC ON R.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf &
            " INNER JOIN USUARIO U ON R.CODUSUARIO = U.CODUSUARIO " & vbCrLf &
            " WHERE R.CODREPOSICION = " & codigo & " "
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
    ''' Loads one order header. DIASVENTA is the day difference between the from and to dates, so
    ''' the 1st to the 31st of a month gives 30. When TIPOPROVEEDOR is 0 the number and name come
    ''' from PROVEEDOR, otherwise from LABORATORIO, and both are left-joined on the same
    ''' CODPROVEEDOR. Each segment ends in CRLF, so a "--" inside the string only silences the rest
    ''' of its own SQL line.
    ''' </summary>
    Public Function DsRecorrerDescripcionOrdenReposicion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT " & vbCrLf &
            " REP.CODREPOSICION, REP.CODMONEDA, REP.CODCOMPROBANTE, REP.CODSUCURSAL, REP.SUCURSALDESTINO, " & vbCrLf &
            " CONVERT(VARCHAR(10), REP.FECHAREPOSICION, 103) AS FECHAREPOSICION, " & vbCrLf &
            " CONVERT(VARCHAR(10), REP.FECHAREPOSICIONDESDE, 103) AS FECHAREPOSICIONDESDE, " & vbCrLf &
            " CONVERT(VARCHAR(10), REP.FECHAREPOSICIONHASTA, 103) AS FECHAREPOSICIONHASTA, " & vbCrLf &
            " DATEDIFF(DAY,FECHAREPOSICIONDESDE,FECHAREPOSICIONHASTA) AS DIASVENTA, " & vbCrLf &
            " REP.CODPROVEEDOR AS CODPROVEEDOR, --PV.NUMPROVEEDOR AS NUMPROVEEDOR, " & vbCrLf &
            " REP.TIPOPROVEEDOR AS TIPOPROVEEDOR," & vbCrLf &
            " CASE WHEN REP.TIPOPROVEEDOR = 0 THEN " & vbCrLf &
            " RTRIM(PV.NUMPROVEEDOR) ELSE RTRIM(LA.NUMLABORATORIO) END AS NUMPROVEEDOR," & vbCrLf &
            " CASE WHEN REP.TIPOPROVEEDOR = 0 THEN " & vbCrLf &
            " RTRIM(PV.APELLIDO) + RTRIM(PV.NOMBRE) ELSE RTRIM(LA.DESLABORATORIO) END AS DESPROVEEDOR," & vbCrLf &
            " REP.STOCKMANTENER AS STOCKMANTENER, REP.STOCKTOPE AS STOCKTOPE, " & vbCrLf &
            " REP.COTIZACION1, REP.COTIZACION2, REP.NUMREPOSICION, " & vbCrLf &
            " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf &
            " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbCrLf &
            " --RTRIM(SU.NUMSUCURSAL) AS NUMSUCURSALDES, RTRIM(SU.DESSUCURSAL) AS DESSUCURSALDES, " & vbCrLf &
            " RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & vbCrLf &
            " RTRIM(U.DESUSUARIO) AS USUARIO, ISNULL(RTRIM(REP.OBSERVACION),'') AS OBSERVACION " & vbCrLf &
            " FROM ORDENREPOSICION REP " & vbCrLf &
            " INNER JOIN MONEDA M ON REP.CODMONEDA = M.CODMONEDA " & vbCrLf &
            " INNER JOIN SUCURSAL S ON REP.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
            " --INNER JOIN SUCURSAL SU ON REP.SUCURSALDESTINO = SU.CODSUCURSAL " & vbCrLf &
            " INNER JOIN TIPOCOMPROBANTE TC ON REP.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf &
            " INNER JOIN USUARIO U ON REP.CODUSUARIO = U.CODUSUARIO " & vbCrLf &
            " LEFT OUTER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = REP.CODPROVEEDOR " & vbCrLf &
            " LEFT OUTER JOIN LABORATORIO LA ON LA.CODLABORATORIO = REP.CODPROVEEDOR " & vbCrLf &
            " WHERE REP.CODREPOSICION = " & codigo & " "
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
    ''' Loads a replenishment's lines in LINEANUMERO order. TOTAL is COSTOULTIMO times quantity, so
    ''' 3 units at 12.5 gives 37.5. PRECIOVENTA comes from price list 1 for the given branch and is
    ''' 0 when there is no such price.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long, ByVal codSucursal As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        'Crear la sentencia sql
        sql = ""
        sql = " SELECT " & vbCrLf &
            " RD.CODREPOSICION AS CODREPOSICION, RD.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf &
            " RD.CANTIDADREPOSICION AS CANTIDAD, ISNULL(RD.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & vbCrLf &
            " RD.COSTOULTIMO AS COSTOULTIMO, RTRIM(P.CODIGOBARRA) AS CODIGO, RD.COSTOULTIMO * RD.CANTIDADREPOSICION AS TOTAL, " & vbCrLf &
            " ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESCRIPCION, " & vbCrLf &
            " P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA, " & vbCrLf &
            " ISNULL(CONVERT(VARCHAR(10), RD.fechavcto, 103), '') AS VENCIMIENTO, ISNULL(RD.lote, '') AS lote, " & vbCrLf &
            " ISNULL(PR.PRECIOVENTA, 0) AS PRECIOVENTA, " & vbCrLf &
            " ISNULL(RD.CANTIDADVENTADIA,0) AS VENTADIA, ISNULL(RD.PROMCANTIDADVENTA,0) AS PROMVENTA " & vbCrLf &
            " FROM REPOSICIONDETALLE RD " & vbCrLf &
            " INNER JOIN PRODUCTOS P ON RD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
            " LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO AND CODSUCURSAL = " & codSucursal & " AND PR.CODLISTA = 1 " & vbCrLf &
            " WHERE RD.CODREPOSICION = " & codigo & " " & vbCrLf &
            " ORDER BY RD.LINEANUMERO "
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
    ''' Loads an order's lines, keeping only rows whose TRANSFERIBLE is NULL. As a result,
    ''' ISNULL(TRANSFERIBLE, 2) returns 2 for every row this query can return. TOTAL uses the
    ''' ordered quantity CANTPEDIDO rather than a reposition quantity.
    ''' </summary>
    Public Function DsRecorrerDetalleOrdenReposicionPos(ByVal codigo As Long, ByVal codSucursal As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        'Crear la sentencia sql
        sql = ""
        sql = " SELECT " & vbCrLf &
            " RD.CODREPOSICION AS CODREPOSICION, ISNULL(RD.CODORDENCOMPRA,0) AS CODORDENCOMPRA, " & vbCrLf &
            " RD.CODPRODUCTO AS CODPRODUCTO, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESCRIPCION, RTRIM(P.CODIGOBARRA) AS CODIGO, " & vbCrLf &
            " P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA, " & vbCrLf &
            " RD.CANTSTOCK AS CANTSTOCK, RD.STOCKDIAS AS STOCKDIAS, " & vbCrLf &
            " ISNULL(RD.CANTIDADVENTA,0) AS CANTIDADVENTA, ISNULL(RD.PROMCANTIDADVENTA,0) AS PROMCANTIDADVENTA, " & vbCrLf &
            " ISNULL(RD.CANTPEDIDO,0) AS CANTPEDIDO, ISNULL(RD.CANTIDADCOMPRA,0) AS CANTIDADCOMPRA, " & vbCrLf &
            " ISNULL(RD.COSTOPROMEDIO,0) AS COSTOPROMEDIO, RD.COSTOULTIMO AS COSTOULTIMO, " & vbCrLf &
            " RD.COSTOULTIMO * RD.CANTPEDIDO AS TOTAL, " & vbCrLf &
            " RD.LINEANUMERO AS LINEANUMERO, ISNULL(RD.TRANSFERIBLE,2) AS TRANSFERIBLE , " & vbCrLf &
            " RD.MANEJAVENC AS MANEJAVENC " & vbCrLf &
            " FROM ORDENREPOSICIONDETALLE RD " & vbCrLf &
            " --INNER JOIN ORDENREPOSICIONDETSUCURSAL RDS ON RDS.CODREPOSICION = RD.CODREPOSICION " & vbCrLf &
            " INNER JOIN PRODUCTOS P ON RD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
            " WHERE RD.CODREPOSICION = " & codigo & " AND RD.TRANSFERIBLE IS NULL " & vbCrLf &
            " ORDER BY RD.LINEANUMERO "
        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            ' This is the only read method here that reports a failure to the user. It still
            ' returns dtDetalle, which is empty or partly filled.
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
#End Region

End Class
