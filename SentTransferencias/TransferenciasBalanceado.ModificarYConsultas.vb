' Rewrites an existing stock transfer between two branches and reads transfers, their lines,
' packaging and per-branch stock back into DataTables. Modificar reads the stored lines first,
' then builds one SQL batch that undoes their stock effect, deletes them, updates the header and
' inserts the new lines with their stock movements, and runs that batch inside one transaction.
' Each query method opens the shared connection, fills a DataTable field held by the instance,
' closes the connection and returns that same table. All methods share the command, adapter, sql
' string and connection fields, so calls on one instance must not run at the same time.
Imports BD.Cn
Imports BD.ABD
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Globalization
Imports Funcion
Imports SentAuditoria.Auditoria
Partial Public Class TransferenciasBalanceado

    ''' <summary>
    ''' Returns True only after the whole batch commits. Returns False after a rollback. The branch,
    ''' currency, user and voucher codes go straight into the SQL text, while the number, date and
    ''' rates are sent as parameters.
    ''' </summary>
    Public Function Modificar(ByVal cod_transferencia As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_transferencia As String, ByVal fecha_transferencia As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, ByVal detalles As System.Data.DataTable) As Boolean

        Dim dtdetanterior As New DataTable("detanterior")

        ser.Abrir(sqlc)
        ' The transaction is given a name so that the Rollback in the Catch block can refer to it
        ' by that same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""

            'Obtener el detalle anterior antes de borrar

            sql = "SELECT AD.CODTRANSFERENCIA AS CODTRANSFERENCIA, AD.CODPRODUCTO AS CODPRODUCTO, AD.CANTIDADTRANFERENCIA AS CANTIDAD, A.CODSUCURSAL AS SUCURSALORIGEN, A.SUCURSALDESTINO AS SUCURSALDESTINO FROM TRANSFERENCIASDETALLE AD, TRANFERENCIA A WHERE AD.CODTRANSFERENCIA = " & cod_transferencia & " AND AD.CODTRANSFERENCIA = A.CODTRANSFERENCIA"
            ' The join supplies, for each stored line, its quantity and the origin and destination
            ' branches as they stood before this call. They are read here because the batch below
            ' deletes these lines and may change both branches.
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtdetanterior)

            sql = ""
            Dim i As Integer
            Dim cantidad_anterior As String
            For i = 0 To dtdetanterior.Rows.Count - 1

                ' Quantities arrive with "." as the thousands separator and "," as the decimal
                ' separator. For example, "1.234,5" becomes "1234,5", then "1234.5", which SQL
                ' accepts as a literal.
                cantidad_anterior = CStr(dtdetanterior.Rows(i).Item("CANTIDAD"))
                cantidad_anterior = cantidad_anterior.Replace(".", "")
                cantidad_anterior = cantidad_anterior.Replace(",", ".")

                ' Reverses the old movement: the quantity goes back to the old origin and leaves
                ' the old destination. Only rows with no lot (CODSUCLOTE IS NULL) are touched.
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad_anterior & " WHERE CODSUCURSAL = " & dtdetanterior.Rows(i).Item("SUCURSALORIGEN") & " AND CODPRODUCTO = " & dtdetanterior.Rows(i).Item("CODPRODUCTO") & " AND CODSUCLOTE IS NULL " & vbNewLine
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad_anterior & " WHERE CODSUCURSAL = " & dtdetanterior.Rows(i).Item("SUCURSALDESTINO") & " AND CODPRODUCTO = " & dtdetanterior.Rows(i).Item("CODPRODUCTO") & " AND CODSUCLOTE IS NULL " & vbNewLine

            Next

            'Eliminar los anteriores items cargado.
            sql = sql & " DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbNewLine
            'Update Cabecera
            sql = sql & " UPDATE TRANFERENCIA SET " & _
            "CODMONEDA = " & codigo_moneda & ", " & _
            "CODUSUARIO = " & codigo_usuario & ", " & _
            "CODSUCURSAL = " & sucursalorigen & ", " & _
            "SUCURSALDESTINO = " & sucursaldestino & ", " & _
            "CODCOMPROBANTE = " & codigo_comprobante & ", " & _
            "NUMTRANSFERENCIA = @NUMTRANSFERENCIA, " & _
            "FECHATRANSFERENCIA = @FECHATRANSFERENCIA, " & _
            "COTIZACION1 = @COTIZACION1, " & _
            "COTIZACION2 = @COTIZACION2, " & _
            "FECGRA = GETDATE() WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbNewLine

            'Insert Detalle.

            Dim parametros As New List(Of SqlParameter)
            Dim j As Integer
            ' Each new line adds four parameters, one INSERT into the detail table, and one stock
            ' statement for each branch.
            For j = 0 To detalles.Rows.Count - 1

                Dim codigo_producto As Long = Convert.ToInt64(detalles.Rows(j).Item("Codproducto"))
                cantidad = CStr(detalles.Rows(j).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = CStr(detalles.Rows(j).Item("CostoUltimo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = CStr(detalles.Rows(j).Item("CostoPromedio"))
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                ' The row index is appended to the parameter names so that all lines can share one
                ' command. Row 0 uses @CODPRODUCTO0, row 1 uses @CODPRODUCTO1, and so on.
                Dim pProducto As String = "@CODPRODUCTO" & j
                Dim pCantidad As String = "@CANTIDAD" & j
                Dim pCostoPromedio As String = "@COSTOPROMEDIO" & j
                Dim pCosto As String = "@COSTOULTIMO" & j
                parametros.Add(New SqlParameter(pProducto, codigo_producto))
                parametros.Add(New SqlParameter(pCantidad, Decimal.Parse(cantidad, NumberStyles.Number, CultureInfo.InvariantCulture)))
                parametros.Add(New SqlParameter(pCostoPromedio, Decimal.Parse(costo_promedio, NumberStyles.Number, CultureInfo.InvariantCulture)))
                parametros.Add(New SqlParameter(pCosto, Decimal.Parse(costo, NumberStyles.Number, CultureInfo.InvariantCulture)))

                ' LINEANUMERO is the row index, so it starts at 0 and follows the order of the
                ' rows in the detalles table.
                sql = sql & " INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) VALUES (" & cod_transferencia & "," & pProducto & ", " & pCantidad & ", " & "" & pCostoPromedio & ", " & pCosto & "," & j & ")" & " " & vbNewLine

                Dim existe As Integer = 0
                ' This check runs now, before the batch executes, so it sees the database without
                ' the reversal and deletes above. A result of 0 makes the batch guard the
                ' statement with its own IF NOT EXISTS check, which is evaluated when the batch
                ' runs.
                existe = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", "" & sucursalorigen & "' AND CODPRODUCTO = " & codigo_producto & " ---", codigo_empresa)
                cantidad = CStr(detalles.Rows(j).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                If existe = 0 Then
                    ' If the origin branch has no row without a lot, a new row is created with
                    ' CANTIDAD set to minus the moved quantity. Its stock starts negative, and the
                    ' transfer date is stored as ULTIMOINVENTARIO.
                    sql = sql & " IF NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & pProducto & " AND CODSUCLOTE IS NULL) INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & pProducto & ", " & sucursalorigen & ",-" & pCantidad & ", 0,  @FECHATRANSFERENCIA,GETDATE())" & " ELSE UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & pCantidad & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & pProducto & " AND CODSUCLOTE IS NULL " & vbNewLine
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & pCantidad & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & pProducto & " AND CODSUCLOTE IS NULL " & vbNewLine
                End If
                existe = 0
                existe = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", "" & sucursaldestino & "' AND CODPRODUCTO = " & codigo_producto & " ---", codigo_empresa)
                If existe = 0 Then
                    ' At the destination the mirror case applies: a new row starts at plus the
                    ' moved quantity, and an existing row is increased by it.
                    sql = sql & " IF NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & pProducto & " AND CODSUCLOTE IS NULL) INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & pProducto & ", " & sucursaldestino & "," & pCantidad & " , 0, @FECHATRANSFERENCIA, GETDATE())" & " ELSE UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & pCantidad & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & pProducto & " AND CODSUCLOTE IS NULL " & vbNewLine
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & pCantidad & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & pProducto & " AND CODSUCLOTE IS NULL " & vbNewLine
                End If

            Next

            ' The command object is shared, so parameters left over from earlier calls are cleared
            ' first. If(x, "") sends an empty string in place of a Nothing argument.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMTRANSFERENCIA", If(numero_transferencia, ""))
            cmd.Parameters.AddWithValue("@FECHATRANSFERENCIA", If(fecha_transferencia, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddRange(parametros.ToArray())
            cmd.CommandText = sql
            ' The whole batch goes to the server in one call. If any statement fails, the
            ' exception leads to a rollback and nothing is committed.
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If the rollback itself throws a SqlException while the transaction still has a
                ' connection, the method returns False without showing the message. In any other
                ' case the original error is shown.
                myTrans.Rollback("ModificarTransferencias")
            Catch errorER As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error" & vbNewLine & ex.Message)
            Return False
        Finally
            ' The Finally block also runs after each Return above. It clears the parameters and
            ' closes the shared connection.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable

        ' The same DataTable instance is returned on every call. Any error is shown to the user,
        ' and the table then comes back empty because its rows were already cleared.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' Returns the 25 highest transfer codes for the company, highest first.
        sql = "SELECT TOP 25 CODTRANSFERENCIA FROM TRANFERENCIA WHERE CODEMPRESA = " & codigo_empresa & " ORDER BY CODTRANSFERENCIA  DESC "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns one header row with display fields. The currency, both branches, the voucher type
    ''' and the user are inner joins, so a transfer missing any of them gives no row. Lot branches,
    ''' driver and vehicle are outer joins and default to 0 or '' when absent.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' Style 103 formats dates as dd/mm/yyyy. Style 108 cut to 5 characters gives hh:mm, so
        ' FECHAGRABACION looks like "dd/mm/yyyy  hh:mm".
        sql = "SELECT T.CODTRANSFERENCIA, ISNULL(T.NROTIMBRADO,'') AS NROTIMBRADO, T.CODMONEDA, T.CODCOMPROBANTE, T.CODSUCURSAL, T.SUCURSALDESTINO, ISNULL(T.CODSUCLOTE,0) AS CODSUCLOTE ,  ISNULL(T.CODSUCLOTEORIGEN,0) AS CODSUCLOTEORIGEN ,  " & vbNewLine & _
        "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHATRANSFERENCIA, T.COTIZACION1, T.COTIZACION2, T.NUMTRANSFERENCIA, " & vbNewLine & _
        "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbNewLine & _
        "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbNewLine & _
        "RTRIM(SU.NUMSUCURSAL) AS NUMSUCURSALDES, RTRIM(SU.DESSUCURSAL) AS DESSUCURSALDES, " & vbNewLine & _
        "RTRIM(ISNULL(SL.NUMSUCURSAL,'')) AS NUMSUCURSALLOTE, RTRIM(ISNULL(SL.DESSUCURSAL,'')) AS DESSUCURSALLOTE, " & vbNewLine & _
        "RTRIM(ISNULL(SLO.NUMSUCURSAL,'')) AS NUMSUCLOTEORIGEN, RTRIM(ISNULL(SLO.DESSUCURSAL,'')) AS DESSUCLOTEORIGEN, " & vbNewLine & _
        "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, ISNULL(T.ASR,0) AS ASR, " & vbNewLine & _
        "RTRIM(U.DESUSUARIO) AS DESUSUARIO, ISNULL(CODTICKETBAL, 0) AS CODTICKETBAL, " & vbNewLine & _
        "RTRIM(ISNULL(CH.DESCHOFER, '')) AS CHOFER, RTRIM(ISNULL(CH.NUMCEDULA,'')) AS NUMCI, RTRIM(ISNULL(VH.CHAPANRO,'')) AS CHAPA, " & _
        " CONVERT(VARCHAR(10), T.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), T.FECGRA, 108) AS FECHAGRABACION " & vbNewLine & _
        "FROM TRANFERENCIA T INNER JOIN MONEDA M ON T.CODMONEDA = M.CODMONEDA " & vbNewLine & _
        "INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL " & vbNewLine & _
        "INNER JOIN SUCURSAL SU ON T.SUCURSALDESTINO = SU.CODSUCURSAL " & vbNewLine & _
        "INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbNewLine & _
        "INNER JOIN USUARIO U ON T.CODUSUARIO = U.CODUSUARIO " & vbNewLine & _
        "LEFT OUTER JOIN SUCURSAL SL ON T.CODSUCLOTE = SL.CODSUCURSAL " & vbNewLine & _
        "LEFT OUTER JOIN SUCURSAL SLO ON T.CODSUCLOTEORIGEN = SLO.CODSUCURSAL " & vbNewLine & _
        "LEFT JOIN CHOFERES CH ON T.CODCHOFER = CH.CODCHOFER " & _
        "LEFT JOIN VEHICULOS VH ON T.CODVEHICULO = VH.CODVEHICULO " & _
        "WHERE T.CODTRANSFERENCIA = " & codigo & " "
        ' Errors are ignored here. The caller gets the cleared table, which may be empty or partly
        ' filled.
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
    ''' Fills dtDetalle, the same instance that DetallePorProducto fills, so calling either one
    ''' replaces rows the other returned.
    ''' </summary>
    Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable

        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc

        sql = ""
        ' TOTAL is COSTOULTIMO times the transferred quantity for each line. Rows are ordered by
        ' LINEANUMERO, and lines whose product is missing from PRODUCTOS are dropped by the inner
        ' join.
        sql = "SELECT TD.CODTRANSFERENCIA AS CODTRANSFERENCIA, TD.LINEANUMERO, TD.CODPRODUCTO AS CODPRODUCTO, TD.CANTIDADBRUTA, TD.CANTIDADMINIMA, TD.CANTIDADTRANFERENCIA AS CANTIDAD, " & _
        "TD.CANTIDADENVASE, ISNULL(TD.COSTOPROMEDIO,0) AS COSTOPROMEDIO, TD.COSTOULTIMO AS COSTOULTIMO," & _
        "RTRIM(P.CODIGOBARRA) AS CODIGO, TD.COSTOULTIMO * TD.CANTIDADTRANFERENCIA AS TOTAL, " & _
        "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESCRIPCION, P.CODMONEDA AS CODMONEDA, " & _
        "P.CODIVA AS CODIVA " & _
        "FROM TRANSFERENCIASDETALLE TD INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO " & _
        "WHERE TD.CODTRANSFERENCIA = " & codigo & " " & _
        "ORDER BY TD.LINEANUMERO "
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

    Function DetallePorProducto(ByVal codigo As Long) As DataTable

        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc

        sql = ""
        sql = "SELECT MAX(TD.CODTRANSFERENCIA) AS CODTRANSFERENCIA, MIN(TD.LINEANUMERO) AS LINEANUMERO, TD.CODPRODUCTO AS CODPRODUCTO, SUM(TD.CANTIDADBRUTA) AS CANTIDADBRUTA , SUM(TD.CANTIDADMINIMA) AS CANTIDADMINIMA, SUM(TD.CANTIDADTRANFERENCIA) AS CANTIDAD, " & _
        "SUM(TD.CANTIDADENVASE) AS CANTIDADENVASE, ISNULL(MAX(TD.COSTOPROMEDIO),0) AS COSTOPROMEDIO, MAX(P.CODMEDIDA) AS CODMEDIDA, MAX(TD.COSTOULTIMO) AS COSTOULTIMO," & _
        "RTRIM(MAX(P.CODIGOBARRA)) AS CODIGO, MAX(TD.COSTOULTIMO) * SUM(TD.CANTIDADTRANFERENCIA) AS TOTAL, " & _
        "ISNULL(RTRIM(MAX(P.DESPRODUCTO)),'') AS DESCRIPCION, MAX(P.CODMONEDA) AS CODMONEDA, " & _
        "MAX(P.CODIVA) AS CODIVA " & _
        "FROM TRANSFERENCIASDETALLE TD INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO " & _
        "WHERE TD.CODTRANSFERENCIA = " & codigo & "  " & _
        "GROUP BY TD.CODPRODUCTO ORDER BY LINEANUMERO "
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
    ''' Returns the product's description, currency and costs into the shared dtProducto table.
    ''' COSTOPP becomes 0 when it is NULL, and errors leave the table empty.
    ''' </summary>
    Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, " & _
        "CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " & _
        "FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "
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
    ''' Returns the stock without a lot for the product in the branch. The value is 0 when no row
    ''' exists, and also when the query or the CDec conversion fails, for example on a NULL
    ''' quantity.
    ''' </summary>
    Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT PS.CANTIDAD " & _
        "FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND " & _
        "PS.CODSUCURSAL = " & codigoSucursal & " AND PS.CODSUCLOTE IS NULL "
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' Only the first row is read if several match.
            If dr.HasRows = True Then
                dr.Read()
                Return CDec(dr.Item("CANTIDAD"))
            Else
                Return CDec(0)
            End If

        Catch ex As Exception
            Return CDec(0)
        Finally
            If dr IsNot Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as ProductoSucursal, but for one specific lot branch. It also falls back to 0
    ''' when there is no row or an error occurs.
    ''' </summary>
    Function ProductoSucursalTransferenciaLote(ByVal codigoProducto As Long, ByVal codigoSucursal As Long, ByVal codSucLote As Long) As Decimal
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT PS.CANTIDAD " & _
        "FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND " & _
        "PS.CODSUCURSAL = " & codigoSucursal & " AND PS.CODSUCLOTE =  " & codSucLote

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                Return CDec(dr.Item("CANTIDAD"))
            Else
                Return CDec(0)
            End If

        Catch ex As Exception
            Return CDec(0)
        Finally
            ' dr is a shared field. It is closed here so that the next reader on the shared
            ' connection can open.
            If dr IsNot Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the packaging lines of the transfer. Unlike the other query methods, errors are
    ''' shown to the user with the full exception text.
    ''' </summary>
    Function DsRecorrerEnvase(ByVal codigo As Long) As DataTable

        ser.Abrir(sqlc)
        dtEnvase.Rows.Clear()

        sql = ""
        ' SUBTOTAL is quantity times unit weight, and LOTE becomes '' when it is NULL. There is no
        ' ORDER BY, so the row order is whatever the server returns.
        sql = " SELECT TE.CODPRODUCTO, " & _
            "TE.LINEANUMERO, " & _
            " E.CODENVASE, RTRIM(E.NUMENVASE) AS NUMENVASE, RTRIM(E.DESENVASE) AS DESENVASE, " & _
            " TE.CANTIDAD, TE.PESO, (TE.CANTIDAD * TE.PESO) AS SUBTOTAL, " & _
            " TE.CONTROLARPESO, TE.CONTROLARSTOCK, ISNULL (TE.LOTE, '') AS LOTE " & _
            " FROM TRANSFERENCIAENVASE TE INNER JOIN ENVASE E ON E.CODENVASE = TE.CODENVASE " & _
            " WHERE TE.CODTRANSFERENCIA = " & codigo
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtEnvase)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtEnvase
    End Function
End Class
