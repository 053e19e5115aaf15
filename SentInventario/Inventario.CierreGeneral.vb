' Closes a branch's general inventory count (TIPOINVENTARIO = 1) inside one SQL transaction.
' CierreInventarioGeneral reads counted totals per product on a separate connection and records
' each one in INVENTARIODIFERENCIA against stock, pending deliveries and costs. It then calls
' LeerInventarioGeneral for the quantities to apply, zeroes the branch stock, rewrites it product
' by product and marks the count headers as closed. Both methods share the class fields ser, cnn,
' dr and sql, so the call to LeerInventarioGeneral replaces the ser and cnn that the closing
' method started with.
Imports System.Data.SqlClient
Imports BD


Partial Public Class Inventario

    '[METODO PARA EL CIERRE DE INVENTARIO]
    Public Function CierreInventarioGeneral(ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String, ByVal pendientes As Boolean) As Long
        ' Every write below runs through cmd2 on this connection and its transaction, so a failure
        ' that reaches the outer Catch rolls back the difference rows, stock changes and header
        ' updates together.
        ser = New ABD
        cnn = New SqlConnection
        cmd2 = New SqlCommand
        cnn = ser.Abrir
        ' These local copies are kept because LeerInventarioGeneral assigns new values to the
        ' shared ser and cnn fields; the Finally block uses them to close the transaction
        ' connection.
        Dim serTran As ABD = ser
        Dim cnnTran As SqlConnection = cnn
        Dim mitran As SqlTransaction
        mitran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreInventario")
        cmd2.Connection = cnn
        cmd2.Transaction = mitran
        ' @fecha is added once and reused by every statement cmd2 runs, as the close date for
        ' FECHACIERRE, ULTIMOINVENTARIO and FECHAPP.
        cmd2.Parameters.AddWithValue("@fecha", fecha)
        ' strFecha holds the current time parsed through formato, and is written as FECGRA when a
        ' product is first added to PRODUCTOSUCURSAL.
        b = Date.Parse(Now, formato)
        strFecha = b
        Try
            ' A second connection without the transaction reads the counted totals, so its reader
            ' can stay open while cmd2 inserts on the transaction connection.
            ser1 = New ABD
            cnn1 = New SqlConnection
            cmd1 = New SqlCommand
            cnn1 = ser1.Abrir
            cmd1.Connection = cnn1
            ' One row per product counted in any inventory of this branch and company whose ESTADO
            ' is not 1. Stock, initial stock, last inventory date and cost at last close come from
            ' PRODUCTOSUCURSAL, defaulting to 0 or an empty string when the product has no branch
            ' row. PENDIENTE is units sold minus units delivered on sales with ESTADO = 0.
            sql = ""
            '7-04-2022 STOCK ACTUAL YA NO LEE DE PRODUCTOS, LEE DE PRODUCTOSUCURSAL
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO," _
            & " SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA," _
            & " ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " _
            & " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS STOCKACTUAL, " _
            & " ISNULL((SELECT PS.STOCKINICIAL FROM PRODUCTOSUCURSAL PS " _
            & " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS STOCKINICIAL, " _
            & " ISNULL((SELECT PS.ULTIMOINVENTARIO FROM PRODUCTOSUCURSAL PS " _
            & " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), '') AS ULTIMOINVENTARIO, " _
            & " ISNULL((SELECT PS.COSTOPPALCIERRE FROM PRODUCTOSUCURSAL PS " _
            & " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS COSTOPPULTIMOINV, " _
            & " ISNULL((SELECT SUM (VD.CANTIDADVENTA) FROM VENTASDETALLE VD, ventas v " _
            & " WHERE(VD.CODPRODUCTO = ID.CODPRODUCTO And V.CODEMPRESA = " & codigo_empresa & ") " _
            & " AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 AND V.CODSUCURSAL = " & codigo_sucursal & "), 0) " _
            & " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO =  ID.CODPRODUCTO  AND V.CODVENTA=VD.CODVENTA AND V.ESTADO = 0 AND V.CODEMPRESA = " & codigo_empresa & " AND V.CODSUCURSAL = " & codigo_sucursal & "),0)  AS PENDIENTE," _
            & " max(p.costopp)  AS COSTOPPALCIERRE" _
            & " FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO" _
            & " INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO" _
            & " WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & " GROUP BY ID.CODPRODUCTO"

            '*************************CABECERA** INVENTARIO

            Try
                ' Difference codes start from MaximoMas1 and are incremented for each inserted
                ' row; a result of 0 is raised to 1 so numbering starts at 1.
                codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)

                If codDiferencia = 0 Then
                    codDiferencia = 1
                End If
                cmd1.CommandText = sql
                dr = cmd1.ExecuteReader
                'recorremos para obtener cantidad de existencias
                While dr.Read()
                    Dim cantContada As String
                    Dim stockActual As String
                    Dim pendiente As String
                    Dim costoPPULTIMOINV As String
                    Dim costoPPALCIERRE As String
                    Dim stockInicial As String
                    ' Each value becomes SQL literal text by deleting dots and turning the comma
                    ' into a dot, which expects the comma-decimal format: 1.234,5 becomes 1234.5.
                    cantContada = dr("CANTIDADENCONTRADA")
                    cantContada = cantContada.Replace(".", "")
                    cantContada = cantContada.Replace(",", ".")
                    stockActual = dr("STOCKACTUAL")
                    stockActual = stockActual.Replace(".", "")
                    stockActual = stockActual.Replace(",", ".")
                    pendiente = dr("PENDIENTE")
                    pendiente = pendiente.Replace(".", "")
                    pendiente = pendiente.Replace(",", ".")
                    costoPPALCIERRE = dr("COSTOPPALCIERRE")
                    costoPPALCIERRE = costoPPALCIERRE.Replace(".", "")
                    costoPPALCIERRE = costoPPALCIERRE.Replace(",", ".")
                    stockInicial = dr("STOCKINICIAL")
                    stockInicial = stockInicial.Replace(".", "")
                    stockInicial = stockInicial.Replace(",", ".")
                    costoPPULTIMOINV = dr("COSTOPPULTIMOINV")
                    costoPPULTIMOINV = costoPPULTIMOINV.Replace(".", "")
                    costoPPULTIMOINV = costoPPULTIMOINV.Replace(",", ".")
                    sql = ""
                    ' One difference row per product records the counted quantity against stock
                    ' and pending units, with COSTOPPALCIERRE taken from the current PRODUCTOS
                    ' cost; all rows of one close share the @fecha date and TIPOINVENTARIO 1.
                    sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, " _
                     & "STOCKACTUAL, PENDIENTE, COSTOPPALCIERRE, STOCKINICIAL, ULTIMOINVENTARIO, COSTOPPULTIMOINV, TIPOINVENTARIO, " _
                     & "CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & dr("CODPRODUCTO") & ", @fecha, " _
                     & cantContada & ", " & stockActual & ", " & pendiente & ", " & "" & costoPPALCIERRE & ",  " _
                     & stockInicial & ", '" & dr("ULTIMOINVENTARIO") & "', " & "" & costoPPULTIMOINV & ", 1, " & codigo_usuario & ", " & codigo_empresa _
                     & ", GETDATE())"

                    cmd2.CommandText = sql
                    'se ejecuta la consulta: Insert
                    cmd2.ExecuteNonQuery()

                    'incrementamos
                    codDiferencia = codDiferencia + 1
                End While

            Catch ex As Exception
                ' Errors here are shown and rethrown, so the whole close is rolled back.
                MsgBox(ex.ToString())
                Throw
            Finally
                ' The reader and the read connection are closed here whether or not the inserts
                ' succeeded.
                If dr IsNot Nothing Then dr.Close()
                ser1.Cerrar(cnn1)
            End Try
            'FIN DE CABECERA DE INVENTARIO

            '*********************************detalle de inventario************************************
            'BUSCAMOS DATOS PARA ACTUALIZAR EL STOCK
            Dim dr2 As SqlDataReader
            ' After this call, cnn and ser refer to the connection that owns dr2, while cmd2 stays
            ' bound to the transaction connection.
            dr2 = LeerInventarioGeneral(codigo_empresa, codigo_sucursal, fecha)
            ' When no inventory with ESTADO = 0 has rows, nothing is applied and the function
            ' returns 2 without committing.
            If dr2.HasRows() Then

                '6-04-2022 NUEVO CODIGO PARA PRODUCTOSUCURSAL
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0, STOCKINICIAL = 0, ULTIMOINVENTARIO = @fecha WHERE CODSUCURSAL = " & codigo_sucursal & " "
                ' Every product of the branch is zeroed first, so products absent from the count
                ' end with stock 0, and the later CANTIDAD + amount update in effect sets the
                ' counted value.
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()
                Dim idInventario As Long = 0
                Dim pri As Integer = 0
                Dim cantidadPro As String
                Dim costopp As String
                While dr2.Read
                    ' idInventario takes the CODINVENTARIO of the first row only.
                    If pri = 0 Then
                        idInventario = dr2("codinventario")
                        pri = 1
                    End If

                    sql = ""
                    sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND " _
                    & "CODPRODUCTO = " & dr2("CODPRODUCTO") & ""
                    cmd2.CommandText = sql
                    ' This reader shares cmd2's connection, so it is closed in Finally before the
                    ' next ExecuteNonQuery on that connection. No row leaves existe at 0 and leads
                    ' to an insert, and errors while reading only show a message.
                    dr = cmd2.ExecuteReader
                    Dim existe As Integer = 0
                    Try
                        While dr.Read

                            If dr("existe") = 0 Then
                                existe = 0
                            Else
                                existe = 1
                            End If
                        End While

                    Catch ex As Exception
                        MsgBox(ex.ToString)
                    Finally
                        dr.Close()
                    End Try

                    ' With pendientes, the applied stock is the counted quantity minus pending
                    ' units. For example, counted 10, sold 5 and delivered 2 gives 10 - (5 - 2) =
                    ' 7; otherwise the raw count of 10 is used.
                    If pendientes Then
                        cantidadPro = dr2("CANTIDADMENOSPENDIENTE")
                    Else
                        cantidadPro = dr2("cantidad")
                    End If
                    cantidadPro = cantidadPro.Replace(".", "")
                    cantidadPro = cantidadPro.Replace(",", ".")

                    costopp = dr2("costoppalcierre")
                    costopp = costopp.Replace(".", "")
                    costopp = costopp.Replace(",", ".")

                    If existe = 0 Then
                        sql = ""

                        ' A new branch row starts with both CANTIDAD and STOCKINICIAL equal to the
                        ' applied quantity.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, COSTOPPALCIERRE) VALUES (" _
                        & dr2("Codproducto") & ", " & "" & codigo_sucursal & ", " & cantidadPro & ", " & cantidadPro & ", @fecha, '" & strFecha & "', " & costopp & ")"
                        cmd2.CommandText = sql
                        cmd2.ExecuteNonQuery()
                    Else
                        sql = ""
                        '6 - 4 - 2022
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidadPro & ", STOCKINICIAL = STOCKINICIAL + " & cantidadPro & "," _
                            & " ULTIMOINVENTARIO = @fecha, FECGRA = GETDATE(), COSTOPPALCIERRE =  " & costopp & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dr2("Codproducto") & ""
                        cmd2.CommandText = sql
                        cmd2.ExecuteNonQuery()
                    End If

                    sql = ""
                    ' This update has no CODSUCURSAL filter, so it sets COSTOPPALCIERRE for the
                    ' product in every branch.
                    sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE =  " & costopp & " WHERE CODPRODUCTO = " & dr2("Codproducto") & " "
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()

                    sql = ""
                    ' COSTOPP is written back with the value read from PRODUCTOS in
                    ' LeerInventarioGeneral, and FECHAPP and USUPP are stamped with the close date
                    ' and the closing user.
                    sql = "UPDATE PRODUCTOS SET COSTOPP =  " & costopp & ", FECHAPP = @fecha, " _
                    & "USUPP = " & codigo_usuario & " WHERE CODPRODUCTO = " & dr2("Codproducto") & " "
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()

                End While
                dr2.Close()
                ' This closes the connection opened by LeerInventarioGeneral, not the transaction
                ' connection, which cmd2 still uses below.
                ser.Cerrar(cnn)

                'CABECERA** INVENTARIO
                Dim dr4 As SqlDataReader
                dr4 = LeerInventarioGeneralCabecera(codigo_empresa, codigo_sucursal)
                While dr4.Read()
                    ' Setting ESTADO = 1 on each header excludes these inventories from later
                    ' closes, since both queries skip ESTADO 1.
                    sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & dr4("codinventario") & " "
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()
                End While
                dr4.Close()
                'FIN DE CABECERA DE INVENTARIO
                mitran.Commit()
                ' Return codes: 0 means committed, 1 means failed (rolled back or rollback
                ' failed), and 2 means there was nothing to close.
                CierreInventarioGeneral = 0
            Else
                CierreInventarioGeneral = 2
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                ' Rollback names the transaction given to BeginTransaction.
                mitran.Rollback("CierreInventario")
            Catch exx As SqlException
                ' If rollback fails while the transaction still has a connection, the function
                ' returns 1 at once; Finally still runs and closes the connections.
                If mitran.Connection IsNot Nothing Then
                    CierreInventarioGeneral = 1
                    Exit Function
                End If
                MsgBox(exx.ToString)
            End Try
            CierreInventarioGeneral = 1
        Finally
            ser.Cerrar(cnn)
            ' cnnTran differs from cnn when LeerInventarioGeneral has replaced the shared field,
            ' so the transaction connection is closed separately here.
            If cnnTran IsNot cnn Then serTran.Cerrar(cnnTran)
        End Try


    End Function

    '[METODO PARA LEER LO INVENTARIADO GENERAL]
    Public Function LeerInventarioGeneral(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String) As SqlDataReader
        ' Opens a new connection into the shared ser and cnn fields and returns an open reader on
        ' it; the caller must close the reader and then cnn.
        ser = New ABD
        cnn = ser.Abrir
        ' Only inventories with ESTADO = 0 are read. Per product, the query returns the counted
        ' total, PENDIENTE (sold minus delivered on sales with ESTADO 0), CANTIDADMENOSPENDIENTE
        ' and the current PRODUCTOS cost, ordered by each product's latest inventory code.
        sql = ""
        '7-04-2022 ME LLEVO EL STOCK ACTUAL, YA QUE AHORA SE LEE DE PRODUCTOS SUCURSAL
        sql = "SELECT MAX(ID.CODINVENTARIO) as CODINVENTARIO, " _
        & " MAX(ID.CODPRODUCTO) AS CODPRODUCTO ," _
        & " SUM(ID.CANTIDAD) AS CANTIDAD, " _
        & " ISNULL((SELECT SUM (VD.CANTIDADVENTA) FROM VENTASDETALLE VD, ventas v " _
        & " WHERE VD.CODPRODUCTO = ID.CODPRODUCTO And V.CODEMPRESA = " & codigo_empresa & " " _
        & " AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 AND V.CODSUCURSAL = " & codigo_sucursal & "), 0) " _
        & " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO =  ID.CODPRODUCTO  AND V.CODVENTA=VD.CODVENTA AND V.ESTADO = 0 AND V.CODEMPRESA = " & codigo_empresa & " AND  V.CODSUCURSAL = " & codigo_sucursal & "),0)  AS PENDIENTE, " _
        & " SUM(ID.cantidad) -  " _
        & " (ISNULL((SELECT SUM (VD.CANTIDADVENTA) FROM VENTASDETALLE VD, ventas v " _
        & " WHERE(VD.CODPRODUCTO = ID.CODPRODUCTO And V.CODEMPRESA = " & codigo_empresa & ") " _
        & " AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 AND V.CODSUCURSAL = " & codigo_sucursal & "), 0) " _
        & " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO =  ID.CODPRODUCTO  AND V.CODVENTA=VD.CODVENTA AND V.ESTADO = 0 AND V.CODEMPRESA = " & codigo_empresa & " AND  V.CODSUCURSAL = " & codigo_sucursal & "),0)) " _
        & " AS CANTIDADMENOSPENDIENTE, " _
        & " max(p.costopp)  AS COSTOPPALCIERRE" _
        & " FROM INVENTARIODETALLE ID, INVENTARIO I, PRODUCTOS P" _
        & " WHERE ID.CODINVENTARIO = I.CODINVENTARIO AND " _
        & " I.TIPOINVENTARIO = 1 AND I.ESTADO = 0 AND ID.CODPRODUCTO = P.CODPRODUCTO AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & " GROUP BY ID.CODPRODUCTO ORDER BY MAX(I.CODINVENTARIO) "
        Try
            cmd = New SqlCommand(sql, cnn)
            ' The command timeout is raised to 600 seconds for this query.
            cmd.CommandTimeout = 600
            ' The reader is also left in the shared dr field, so the caller's dr and the returned
            ' reader are the same object until dr is reassigned.
            dr = cmd.ExecuteReader
            Return dr
        Finally
        End Try
    End Function

End Class
