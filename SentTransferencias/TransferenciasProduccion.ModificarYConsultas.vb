' Modifies an existing stock transfer between branches and reads back the data the transfer
' screens show. Modificar works inside one transaction. It reverses the stock movement of the
' stored lines, deletes them, rewrites the header, inserts the new lines and moves stock again,
' all as one batch of statements run by a single ExecuteNonQuery. Each query method opens the
' shared connection, works through the shared command, adapter or reader, and closes the
' connection in Finally. Most of them fill a class-level DataTable that they clear first and then
' return, so a later call empties the table an earlier caller still holds.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Globalization

Partial Public Class TransferenciasProduccion

#Region "MODIFICAR"

    ''' <summary>
    ''' Returns True only after the whole batch runs and commits; any exception rolls back and
    ''' returns False. The detalles table must have Cantidad, CostoUltimo, CostoPromedio and
    ''' CodProducto columns, with the numeric ones as text using dot thousands and comma decimals.
    ''' Quantities, costs, the number, the date and the quotes go in as parameters, while codes are
    ''' written straight into the SQL text.
    ''' </summary>
    Public Function Modificar(ByVal cod_transferencia As Long,
                              ByVal codigo_moneda As Long,
                              ByVal codigo_usuario As Long,
                              ByVal codigo_empresa As Long,
                              ByVal sucursalorigen As Integer,
                              ByVal sucursaldestino As Integer,
                              ByVal codigo_comprobante As Integer,
                              ByVal numero_transferencia As String,
                              ByVal fecha_transferencia As String,
                              ByVal cotizacion1 As String,
                              ByVal cotizacion2 As String,
                              ByVal totalcosto As String,
                              ByVal detalles As DataTable
                              ) As Boolean

        'DATATABLE QUE ME DEVUELVE TODOS LOS CODTRANSFERENCIA, COD_PRODUCTO y CANTIDAD.
        Dim dtDetAnterior As New DataTable("detanterior")

        'ABRIR CONEXION
        ser.Abrir(sqlc)
        ' The named transaction is set on the shared command before any statement runs. That way
        ' the read of the old lines and the final batch both run inside it, and the same name is
        ' passed to Rollback.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTransferencias")
        'ASIGNA A LA TRANSACCION
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try


            'BUSCO LOS DATOS QUE HAY EN DETALLE POR SI CAMBIARON LOS PRODUCTOS O CANTIDAD

            sql = ""
            ' Reads the stored lines joined with the header's origin and destination. This runs
            ' before the header UPDATE in the batch, so the reversal statements use the branches
            ' saved with the transfer, not the new ones.
            sql = "SELECT AD.CODTRANSFERENCIA AS CODTRANSFERENCIA, AD.CODPRODUCTO AS CODPRODUCTO, AD.CANTIDADTRANFERENCIA AS CANTIDAD, A.CODSUCURSAL AS SUCURSALORIGEN, A.SUCURSALDESTINO AS SUCURSALDESTINO FROM TRANSFERENCIASDETALLE AD, TRANFERENCIA A WHERE AD.CODTRANSFERENCIA = " & cod_transferencia & " AND AD.CODTRANSFERENCIA = A.CODTRANSFERENCIA"
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetAnterior)

            sql = ""

            'devuelvo las cantidades actualizadas
            Dim rows As Integer = dtDetAnterior.Rows.Count - 1

            Dim i As Integer = 0

            Dim cant_String As String


            'ARMO EL DELETE DE DETALLE PORQUE LO ESTOY TRAENDO EN UN NUEVO DATTABLE

            For i = 0 To rows

                ' Turns the stored quantity into text, drops its dots and then turns commas into
                ' dots. This is the same rewriting used on the new lines, so the number can be
                ' written into the SQL text.
                cant_String = dtDetAnterior.Rows(i).Item("CANTIDAD")
                cant_String = cant_String.Replace(".", "")
                cant_String = cant_String.Replace(",", ".")

                ' Reverses the old movement: the quantity goes back to the origin branch and out
                ' of the destination branch, on non-lot rows only. With no stored lines, rows is
                ' -1 and nothing is reversed.
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cant_String & " WHERE CODSUCURSAL = " & dtDetAnterior.Rows(i).Item("SUCURSALORIGEN") & " AND CODPRODUCTO = " & dtDetAnterior.Rows(i).Item("CODPRODUCTO") & " AND CODSUCLOTE IS NULL " & vbNewLine

                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cant_String & " WHERE CODSUCURSAL = " & dtDetAnterior.Rows(i).Item("SUCURSALDESTINO") & " AND CODPRODUCTO = " & dtDetAnterior.Rows(i).Item("CODPRODUCTO") & " AND CODSUCLOTE IS NULL " & vbNewLine

            Next

            'esta sentencia borra el detalle para una nueva carga
            sql = sql & " DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbNewLine
            ' The detail DELETE comes after the reversal statements and before the new inserts.
            ' The header gets its new branches, number, date and quotes, and FECGRA is reset to
            ' the server time.
            sql = sql & " UPDATE TRANFERENCIA SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & sucursalorigen & ", SUCURSALDESTINO = " & sucursaldestino & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMTRANSFERENCIA = @NUMTRANSFERENCIA, FECHATRANSFERENCIA = @FECHATRANSFERENCIA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, FECGRA = GETDATE() WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbNewLine


            Dim rows_det As Integer = detalles.Rows.Count - 1

            Dim codigo_promedio As Integer
            Dim parametros As New List(Of SqlParameter)
            Dim pendientes As New List(Of String)

            ' Each new line gets its own parameter names with the row index as suffix, so all
            ' lines can share one command. For example, row 2 uses @CANTIDAD2, @COSTOPROMEDIO2 and
            ' @COSTOULTIMO2. The same index, starting at 0, is stored as LINEANUMERO.
            For i = 0 To rows_det

                ' Worked example: "1.234,50" loses its dot and becomes "1234,50", and the comma
                ' becomes a dot, giving "1234.50". Decimal.Parse with the invariant culture then
                ' yields 1234.50. A value that still fails to parse throws and rolls back the
                ' whole change.
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = detalles.Rows(i).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costo_promedio = detalles.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                ' CodProducto must convert to Long; if it fails, it throws and the change is
                ' rolled back.
                Dim codProducto As Long = CLng(detalles.Rows(i).Item("CodProducto"))
                Dim pCantidad As String = "@CANTIDAD" & i
                Dim pCostoPromedio As String = "@COSTOPROMEDIO" & i
                Dim pCosto As String = "@COSTOULTIMO" & i
                parametros.Add(New SqlParameter(pCantidad, Decimal.Parse(cantidad, CultureInfo.InvariantCulture)))
                parametros.Add(New SqlParameter(pCostoPromedio, Decimal.Parse(costo_promedio, CultureInfo.InvariantCulture)))
                parametros.Add(New SqlParameter(pCosto, Decimal.Parse(costo, CultureInfo.InvariantCulture)))

                sql = sql & " INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) VALUES (" & cod_transferencia & "," & codProducto & ", " & pCantidad & ", " & "" & pCostoPromedio & ", " & pCosto & "," & i & ")" & " " & vbNewLine
                'INSERTO O MODIFICO PRODUCTOSUCURSAL 
                'Validacion del producto por sucursal orige
                codigo_promedio = 0
                ' Validar_Tabla runs before the batch is executed, so it only sees rows that
                ' already exist. A result of 0 is treated as no non-lot stock row for this product
                ' at the origin. The product and CODSUCLOTE conditions are appended to the branch
                ' value passed in.
                codigo_promedio = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursalorigen & "' AND CODPRODUCTO = " & codProducto & " AND CODSUCLOTE IS NULL ---", codigo_empresa)
                'asigna el valor a variable cant_String para la transaccion
                cant_String = detalles.Rows(i).Item("Cantidad")
                'Elimina punto y reemplaza la coma por punto para asignar a la consulta sql
                cant_String = cant_String.Replace(".", "")
                cant_String = cant_String.Replace(",", ".")

                'si no hay el producto por sucursal
                If codigo_promedio = 0 AndAlso Not pendientes.Contains(sucursalorigen & "|" & codProducto) Then

                    ' pendientes remembers branch|product pairs already given an INSERT in this
                    ' batch. If a product appears on two lines, the second still gets 0 from
                    ' Validar_Tabla but becomes an UPDATE instead of a second INSERT. A new origin
                    ' row starts at the negated quantity, and ULTIMOINVENTARIO takes the transfer
                    ' date parameter.
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & codProducto & ", " & sucursalorigen & ",-" & pCantidad & ", 0,  @FECHATRANSFERENCIA,GETDATE())" & " " & vbNewLine
                    pendientes.Add(sucursalorigen & "|" & codProducto)

                Else
                    ' If the origin row exists or is already pending, the line quantity is
                    ' subtracted from it.
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & pCantidad & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & codProducto & " AND CODSUCLOTE IS NULL " & vbNewLine

                End If

                'VALIDA PRODUCTOPORSUCURSAL PARA LA SUCURSAL DESTINO
                codigo_promedio = 0
                ' Runs the same check for the destination branch. A new destination row starts
                ' with the positive quantity, and an existing one is increased.
                codigo_promedio = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursaldestino & "' AND CODPRODUCTO = " & codProducto & " AND CODSUCLOTE IS NULL ---", codigo_empresa)

                'SI NO HAY EN PRODUCTOSUCURSAL
                If codigo_promedio = 0 AndAlso Not pendientes.Contains(sucursaldestino & "|" & codProducto) Then

                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & codProducto & ", " & sucursaldestino & "," & pCantidad & " , 0, @FECHATRANSFERENCIA, GETDATE())" & " " & vbNewLine
                    pendientes.Add(sucursaldestino & "|" & codProducto)
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & pCantidad & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & codProducto & " AND CODSUCLOTE IS NULL " & vbNewLine

                End If


            Next i

            ' The whole built text runs here as one batch. Apart from the initial read, nothing
            ' before this line has touched the stock or the lines.
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing argument is sent as an empty string. @FECHATRANSFERENCIA is also used by
            ' any PRODUCTOSUCURSAL inserts in the batch.
            cmd.Parameters.AddWithValue("@NUMTRANSFERENCIA", If(numero_transferencia, ""))
            cmd.Parameters.AddWithValue("@FECHATRANSFERENCIA", If(fecha_transferencia, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            ' Adds the per-line parameters gathered in the loop. The Clear just before removes any
            ' parameters left on the shared command.
            cmd.Parameters.AddRange(parametros.ToArray())
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rolls back under the same name used in BeginTransaction, discarding every
                ' statement of the batch.
                myTrans.Rollback("ModificarTransferencias")

            Catch ex2 As SqlException
                ' If Rollback itself throws a SqlException while the transaction still has a
                ' connection, the method returns False at once without showing the message.
                ' Otherwise the original error text is shown.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error" & vbNewLine & ex.Message)
            Return False
        Finally
            ' Clearing here keeps these parameters off the shared command for the next method that
            ' uses it, after both success and failure.
            cmd.Parameters.Clear()
            'CERRAR CONEXION
            ser.Cerrar(sqlc)
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Fills the shared dtCodigo with the 25 highest transfer codes of one company, highest first.
    ''' Errors are swallowed, so a failure returns the table empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable

        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT TOP 25 CODTRANSFERENCIA " & _
               "FROM TRANFERENCIA WHERE CODEMPRESA = " & codigo_empresa & " ORDER BY CODTRANSFERENCIA  DESC "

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

    'METODO PARA CARGAR EL DATATABLE CON LOS DATOS DEL FORMULARIO
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        ' The shared dtDescripcion is emptied first and still returned if the query fails, so a
        ' failure leaves it empty.
        dtDescripcion.Rows.Clear()
        'ABRIR CONEXION
        ser.Abrir(sqlc)

        ' Reads the header of one transfer with the names of its currency, branches, voucher type
        ' and user. The inner joins mean a transfer missing any of those returns no row. Driver,
        ' vehicle and lot branches are left joins and come back as empty strings or 0 when absent.
        ' FECHAGRABACION is dd/mm/yyyy, two spaces, then hh:mi from style 108 cut to five
        ' characters.
        sql = ""
        'PASO LA SENTENCIA SQL A STRING
        'AGREGADO RTRIM EN LAS RESPECTIVAS TABLAS
        sql = "SELECT T.CODTRANSFERENCIA, ISNULL(T.NROTIMBRADO,'') AS NROTIMBRADO, " & _
            "T.CODMONEDA, T.CODCOMPROBANTE, " & _
            "T.CODSUCURSAL, T.SUCURSALDESTINO, " & _
            "ISNULL(T.CODSUCLOTE,0) AS CODSUCLOTE , " & _
            " ISNULL(T.CODSUCLOTEORIGEN,0) AS CODSUCLOTEORIGEN , " & _
            " CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHATRANSFERENCIA, " & _
            "T.COTIZACION1, T.COTIZACION2, " & _
            "T.NUMTRANSFERENCIA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
            "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
            "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(SU.NUMSUCURSAL) AS NUMSUCURSALDES, " & _
            "RTRIM(SU.DESSUCURSAL) AS DESSUCURSALDES, RTRIM(ISNULL(SL.NUMSUCURSAL,'')) AS NUMSUCURSALLOTE, " & _
            "RTRIM(ISNULL(SL.DESSUCURSAL,'')) AS DESSUCURSALLOTE, RTRIM(ISNULL(SLO.NUMSUCURSAL,'')) AS NUMSUCLOTEORIGEN, " & _
            "RTRIM(ISNULL(SLO.DESSUCURSAL,'')) AS DESSUCLOTEORIGEN, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
            "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
            "ISNULL(T.ASR,0) AS ASR, " & _
            "RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & _
            "ISNULL(CODTICKETBAL, 0) AS CODTICKETBAL, " & _
            "RTRIM(ISNULL(CH.DESCHOFER, '')) AS CHOFER, " & _
            "RTRIM(ISNULL(CH.NUMCEDULA,'')) AS NUMCI, " & _
            "RTRIM(ISNULL(VH.CHAPANRO,'')) AS CHAPA, " & _
            "RTRIM(U.DESUSUARIO) AS USUARIO, " & vbNewLine & _
            "CONVERT(VARCHAR(10), T.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), T.FECGRA, 108) AS FECHAGRABACION " & vbNewLine & _
            "FROM TRANFERENCIA T " & _
            "INNER JOIN MONEDA M ON T.CODMONEDA = M.CODMONEDA " & _
            "INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN SUCURSAL SU ON T.SUCURSALDESTINO = SU.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN USUARIO U ON T.CODUSUARIO = U.CODUSUARIO " & _
            "LEFT JOIN CHOFERES CH ON T.CODCHOFER = CH.CODCHOFER " & _
            "LEFT JOIN VEHICULOS VH ON T.CODVEHICULO = VH.CODVEHICULO " & _
            "LEFT OUTER JOIN SUCURSAL SL ON T.CODSUCLOTE = SL.CODSUCURSAL " & _
            "LEFT OUTER JOIN SUCURSAL SLO ON T.CODSUCLOTEORIGEN = SLO.CODSUCURSAL " & _
            "WHERE T.CODTRANSFERENCIA = " & codigo & " "
        Try
            'SETEO DE PROPIEDADES
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception

        Finally
            'CERRAR CONEXION
            ser.Cerrar(sqlc)

        End Try

        'EVOLVER DATATABLE

        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the lines of one transfer in LINEANUMERO order, with TOTAL as last cost times
    ''' quantity; for example, 3 units at 1500 give 4500. Lines whose product is not in PRODUCTOS
    ''' are dropped by the inner join.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable

        ' dtDetalle is shared with DetallePorProducto, so calling either one clears what the other
        ' returned.
        dtDetalle.Rows.Clear()
        'ABRIR CONEXION
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        'VACIO LA VARIABLE SQL
        sql = ""
        sql = "SELECT TD.CODTRANSFERENCIA AS CODTRANSFERENCIA, TD.LINEANUMERO, " & _
                "TD.CODPRODUCTO AS CODPRODUCTO, " & _
                "TD.CANTIDADBRUTA, " & _
                "TD.CANTIDADMINIMA, " & _
                "TD.CANTIDADTRANFERENCIA AS CANTIDAD, " & _
                "TD.CANTIDADENVASE, " & _
                "ISNULL(TD.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
                "TD.COSTOULTIMO AS COSTOULTIMO," & _
                "RTRIM(P.CODIGOBARRA) AS CODIGO, " & _
                "TD.COSTOULTIMO * TD.CANTIDADTRANFERENCIA AS TOTAL, " & _
                "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESCRIPCION, " & _
                "P.CODMONEDA AS CODMONEDA, " & _
                "P.CODIVA AS CODIVA " & _
                "FROM TRANSFERENCIASDETALLE TD INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO " & _
                "WHERE TD.CODTRANSFERENCIA = " & codigo & " ORDER BY TD.LINEANUMERO "
        Try
            'SETEO LAS PROPIEDADES
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)


        Catch ex As Exception

        Finally
            'CERRAR CONEXION
            ser.Cerrar(sqlc)
        End Try
        'DEVUELVO EDL DATATABLE
        Return dtDetalle
    End Function


    ''' <summary>
    ''' Collapses the same lines to one row per product. Quantities are summed and costs and product
    ''' data take the MAX. LINEANUMERO is the lowest line, so rows follow each product's first line.
    ''' TOTAL is the highest last cost times the summed quantity: lines of 2 at 100 and 3 at 120
    ''' give 120 × 5 = 600.
    ''' </summary>
    Public Function DetallePorProducto(ByVal codigo As Long) As DataTable
        dtDetalle.Rows.Clear()
        'ABRIR CONEXION
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        'VACIO LA VARIABLE SQL
        sql = ""
        sql = "SELECT MAX(TD.CODTRANSFERENCIA) AS CODTRANSFERENCIA, MIN(TD.LINEANUMERO) AS LINEANUMERO, " & _
                "TD.CODPRODUCTO AS CODPRODUCTO, " & _
                "SUM(TD.CANTIDADBRUTA) AS CANTIDADBRUTA , " & _
                "SUM(TD.CANTIDADMINIMA) AS CANTIDADMINIMA, " & _
                "SUM(TD.CANTIDADTRANFERENCIA) AS CANTIDAD, " & _
                "SUM(TD.CANTIDADENVASE) AS CANTIDADENVASE, " & _
                "ISNULL(MAX(TD.COSTOPROMEDIO),0) AS COSTOPROMEDIO, " & _
                "MAX(P.CODMEDIDA) AS CODMEDIDA, " & _
                "MAX(TD.COSTOULTIMO) AS COSTOULTIMO," & _
                "RTRIM(MAX(P.CODIGOBARRA)) AS CODIGO, " & _
                "MAX(TD.COSTOULTIMO) * SUM(TD.CANTIDADTRANFERENCIA) AS TOTAL, " & _
                "ISNULL(RTRIM(MAX(P.DESPRODUCTO)),'') AS DESCRIPCION, " & _
                "MAX(P.CODMONEDA) AS CODMONEDA, " & _
                "MAX(P.CODIVA) AS CODIVA " & _
                "FROM TRANSFERENCIASDETALLE TD INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO " & _
                "WHERE TD.CODTRANSFERENCIA = " & codigo & "  GROUP BY TD.CODPRODUCTO ORDER BY LINEANUMERO "
        Try
            'SETEO LAS PROPIEDADES
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)


        Catch ex As Exception

        Finally
            'CERRAR CONEXION
            ser.Cerrar(sqlc)
        End Try
        'DEVUELVO EDL DATATABLE
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Loads the name, currency and costs of one product into the shared dtProducto, with COSTOPP
    ''' as 0 when null. A failed query returns the table empty.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable

        'ABRIR CONEXION
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()

        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, " & _
              "ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " & _
              "FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)

        Catch ex As Exception

        Finally
            'CERRAR CONEXION
            ser.Cerrar(sqlc)
        End Try

        Return dtProducto

    End Function

    ''' <summary>
    ''' Returns the non-lot stock of a product at a branch. A missing row and any error both give 0,
    ''' so the caller cannot tell them apart. The Return inside Try still runs Finally, which closes
    ''' the reader before the connection.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        'ABRIR CONEXION
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & _
                "WHERE PS.CODPRODUCTO = " & codigoProducto & " " & _
                "AND PS.CODSUCURSAL = " & codigoSucursal & " " & _
                "AND PS.CODSUCLOTE IS NULL "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' Only the first row is read, and its value is converted to Decimal on return.
                Return dr.Item("CANTIDAD")
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        Finally
            If dr IsNot Nothing Then dr.Close()
            'CERRAR CONEXION
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Works like ProductoSucursal, but reads the stock row of the given lot code instead of the
    ''' non-lot row.
    ''' </summary>
    Public Function ProductoSucursalTransferenciaLote(ByVal codigoProducto As Long, ByVal codigoSucursal As Long, ByVal codSucLote As Long) As Decimal
        'ABRIR CONEXION
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & _
                "WHERE PS.CODPRODUCTO = " & codigoProducto & " " & _
                "AND PS.CODSUCURSAL = " & codigoSucursal & " AND PS.CODSUCLOTE =  " & codSucLote
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Return dr.Item("CANTIDAD")
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        Finally
            If dr IsNot Nothing Then dr.Close()
            'CERRAR CONEXION
            ser.Cerrar(sqlc)
        End Try
    End Function
    'METODO PARA CARGAR EL DATATABLE CON LOS DATOS DE PRODUCTO ENVASE
    Public Function DsRecorrerEnvase(ByVal codigo As Long) As DataTable
        'ABRIR CONEXION
        ser.Abrir(sqlc)
        ' Loads the packaging rows of a transfer, with SUBTOTAL as quantity times weight (4 at 2.5
        ' gives 10) and LOTE as an empty string when null. There is no ORDER BY, so row order is
        ' left to the server.
        dtEnvase.Rows.Clear()
        sql = ""
        'PASO LA SENTENCIA SQL A STRING
        sql = " SELECT TE.CODPRODUCTO, TE.LINEANUMERO, " & _
              " E.CODENVASE, RTRIM(E.NUMENVASE) AS NUMENVASE, RTRIM(E.DESENVASE) AS DESENVASE, " & _
              " TE.CANTIDAD, TE.PESO, (TE.CANTIDAD * TE.PESO) AS SUBTOTAL,  TE.CONTROLARPESO, TE.CONTROLARSTOCK, ISNULL (TE.LOTE, '') AS LOTE  " & _
              "FROM TRANSFERENCIAENVASE TE INNER JOIN ENVASE E ON E.CODENVASE = TE.CODENVASE " & _
              " WHERE TE.CODTRANSFERENCIA = " & codigo
        Try
            'SETEO DE PROPIEDADES
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtEnvase)

        Catch ex As Exception
            ' Unlike the other readers here, this one shows the error to the user; the table is
            ' still returned, empty or partly filled.
            MsgBox(ex.ToString)
        Finally
            'CERRAR CONEXION
            ser.Cerrar(sqlc)
        End Try

        'EVOLVER DATATABLE
        Return dtEnvase
    End Function
End Class
