' Closes all open partial inventories of a branch inside one transaction. For each counted product
' it first saves a snapshot row in INVENTARIODIFERENCIA with counted, current, initial and pending
' quantities and costs. Then, for each product from LeerInventarioParcial, it creates or corrects
' the PRODUCTOSUCURSAL stock and updates average costs. Finally it marks each header from
' LeerInventarioParcialCabecera as closed and commits. Every statement goes through cmd1 on one
' connection and transaction, sharing the @fecha parameter; the result is 0 on success, 1 after a
' failure and rollback, and 2 when LeerInventarioParcial yields no rows.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class Inventario
    Public Function CierreInventarioParcialConAjustes_Otro(ByVal Sucursal As Integer, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String, ByVal IpMaquina As String, ByVal CodComprobante As String, ByVal Mas As String, ByVal Menos As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal DesdeFlia As String, ByVal HastaFlia As String, ByVal DesdeLinea As String, ByVal HastaLinea As String, ByVal DesdeTipo As String, ByVal HastaTipo As String, ByVal pendientes As Boolean) As Long
        Dim productos As SqlDataReader = Nothing
        'SER1 = SERVICIO UTILIZADO PARA LA CONEXION GENERAL
        '-------------------------------------------
        ser1 = New BD.ABD
        'CONEXION GENERAL
        cnn1 = New SqlConnection
        'COMMAND GENERAL
        cmd1 = New SqlCommand
        'ABRE LA CONEXION Y EMPIEZA TRANSACCION
        '-------------------------------------------
        cnn1 = ser1.Abrir
        ' All commands below are bound to this transaction, so the snapshot rows, stock changes
        ' and header closings are either all kept by the commit or all discarded by the rollback
        ' in the outer Catch.
        Dim tran As SqlTransaction = cnn1.BeginTransaction(IsolationLevel.ReadCommitted, "CierreInventario")
        cmd1.Connection = cnn1
        cmd1.Transaction = tran
        ' Added once, @fecha stays on cmd1 for every later statement: it fills FECHACIERRE,
        ' ULTIMOINVENTARIO and FECHAPP and is compared with FECHAPP.
        cmd1.Parameters.AddWithValue("@fecha", fecha)
        'HACE ESTO PARA ACTUALIZAR EL ESTADO DEL INVENTARIO CABECERA
        b = Date.Parse(Now, formato)
        strFecha = b
        Try
            'SELECT DE TODOS LOS PRODUCTOS PERTENECIENTES AL INVENTARIO PARCIAL
            '----------------------------------------------------------------------------------------------------
            Sql = ""
            ' Returns one row per product counted in any open (ESTADO other than 1) partial
            ' (TIPOINVENTARIO 0) inventory of this branch and company. CANTIDADENCONTRADA adds the
            ' counts across those inventories, and the PRODUCTOSUCURSAL columns fall back to 0 or
            ' an empty string when the branch has no row. PENDIENTE is units sold in open sales
            ' (ESTADO 0) minus units delivered for them, so 12 sold and 5 delivered gives 7.
            Sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " _
                & " SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, " _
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
                & " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO = " _
                & " ID.CODPRODUCTO  AND V.CODVENTA=VD.CODVENTA AND V.ESTADO = 0 AND V.CODEMPRESA = " & codigo_empresa & " AND V.CODSUCURSAL = " & codigo_sucursal & "),0)  AS PENDIENTE, " _
                & " max(p.costopp)  AS COSTOPPALCIERRE" _
                & " FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO" _
                & " WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa _
                & " GROUP BY ID.CODPRODUCTO ORDER BY ID.CODPRODUCTO  "

            Dim cont As Integer
            Try
                ' determina que la de diferencia sea la que tiene el numero siguiente al máximo
                codDiferencia = max.Maximo("CODDIFERENCIA", "INVENTARIODIFERENCIA") + 1
                If codDiferencia = 0 Then
                    codDiferencia = 1
                End If

                cmd1.CommandText = Sql
                cmd1.CommandTimeout = 10 * 60
                dr = cmd1.ExecuteReader


                sql = ""
                ' The INSERTs are only collected while dr is open and run after it is closed, so
                ' no other command executes on cmd1 while its reader is active. Each entry pairs
                ' the statement with that row's ULTIMOINVENTARIO.
                Dim inserciones As New List(Of KeyValuePair(Of String, String))
                'recorre el total de productos
                While (dr.Read())
                    Dim cantidad_encontrada As String
                    Dim cantidad_pendiente As String
                    Dim stockActual As String
                    Dim costoPp As String
                    Dim stock_inicial As String
                    Dim costo_pp_ultimo_inv As String

                    If IsDBNull(dr.Item("CANTIDADENCONTRADA")) Then
                        cantidad_encontrada = 0
                    Else
                        cantidad_encontrada = dr.Item("CANTIDADENCONTRADA")
                    End If
                    ' Turns the value's text into a SQL numeric literal by dropping thousands
                    ' points and making the decimal comma a point, so 1.234,5 becomes 1234.5. A
                    ' null becomes 0, and every column below gets the same treatment.
                    cantidad_encontrada = cantidad_encontrada.Replace(".", "")
                    cantidad_encontrada = cantidad_encontrada.Replace(",", ".")

                    If IsDBNull(dr.Item("PENDIENTE")) Then
                        cantidad_pendiente = 0
                    Else
                        cantidad_pendiente = dr.Item("PENDIENTE")
                    End If
                    cantidad_pendiente = cantidad_pendiente.Replace(".", "")
                    cantidad_pendiente = cantidad_pendiente.Replace(",", ".")

                    If IsDBNull(dr.Item("STOCKACTUAL")) Then
                        stockActual = 0
                    Else
                        stockActual = dr.Item("STOCKACTUAL")
                    End If
                    stockActual = stockActual.Replace(".", "")
                    stockActual = stockActual.Replace(",", ".")

                    If IsDBNull(dr.Item("COSTOPPALCIERRE")) Then
                        costoPp = 0
                    Else
                        costoPp = dr.Item("COSTOPPALCIERRE")
                    End If
                    costoPp = costoPp.Replace(".", "")
                    costoPp = costoPp.Replace(",", ".")


                    If IsDBNull(dr.Item("STOCKINICIAL")) Then
                        stock_inicial = 0
                    Else
                        stock_inicial = dr.Item("STOCKINICIAL")
                    End If
                    stock_inicial = stock_inicial.Replace(".", "")
                    stock_inicial = stock_inicial.Replace(",", ".")

                    If IsDBNull(dr.Item("COSTOPPULTIMOINV")) Then
                        costo_pp_ultimo_inv = 0
                    Else
                        costo_pp_ultimo_inv = dr.Item("COSTOPPULTIMOINV")
                    End If
                    costo_pp_ultimo_inv = costo_pp_ultimo_inv.Replace(".", "")
                    costo_pp_ultimo_inv = costo_pp_ultimo_inv.Replace(",", ".")

                    Dim insercion As String = " INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, " _
                    & "STOCKACTUAL, PENDIENTE, COSTOPPALCIERRE, STOCKINICIAL, ULTIMOINVENTARIO, COSTOPPULTIMOINV, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) " _
                    & "VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & dr.Item("CODPRODUCTO") & ", " _
                    & "@fecha, " & cantidad_encontrada & ", " & stockActual & ", " _
                    & "" & cantidad_pendiente & ", " & costoPp & ", " & stock_inicial & ", @ultimoInventario, " _
                    & "" & costo_pp_ultimo_inv & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE()) " & vbCrLf
                    ' ULTIMOINVENTARIO is kept aside and sent through the @ultimoInventario
                    ' parameter rather than concatenated like the numbers.
                    inserciones.Add(New KeyValuePair(Of String, String)(insercion, CStr(dr.Item("ULTIMOINVENTARIO"))))
                    ' Each product gets its own code, so three products starting at 41 use 41, 42
                    ' and 43.
                    codDiferencia = codDiferencia + 1
                End While
                dr.Close()
                productos = LeerInventarioParcial(codigo_empresa, codigo_sucursal, fecha)
                If (inserciones.Count > 0) Then
                    ' One parameter object is reused, with only its Value changing per statement.
                    ' It is removed afterwards so later commands carry only @fecha.
                    Dim pUltimoInventario As SqlParameter = cmd1.Parameters.AddWithValue("@ultimoInventario", "")
                    For Each insercion As KeyValuePair(Of String, String) In inserciones
                        cmd1.CommandText = insercion.Key
                        pUltimoInventario.Value = insercion.Value
                        cmd1.ExecuteNonQuery()
                    Next
                    cmd1.Parameters.Remove(pUltimoInventario)
                End If

            Catch ex As Exception
                ' Rethrowing lets the outer Catch roll back and return 1.
                MsgBox(ex.ToString)
                Throw
            Finally

            End Try
            ' With no products nothing below runs, and 2 is returned without a commit.
            If productos.HasRows Then
                Dim total_diferencia As Long = 0
                'recorre el total de productos para la actualizacio de cotizaciones y verificar el estado del producto
                Dim i = 0
                While (productos.Read())
                    sql = ""
                    ' cont becomes 1 only when a branch row with a non-zero code is read. With no
                    ' row it stays 0, which picks INSERT over UPDATE.
                    sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & productos.Item("Codproducto") & ""
                    cmd1.CommandText = sql
                    dr = cmd1.ExecuteReader
                    cont = 0
                    Try
                        While (dr.Read())
                            If dr.Item("existe") = 0 Then
                                cont = 0
                            Else
                                cont = 1
                            End If
                        End While
                    Catch
                    Finally
                        ' Closed even if reading fails, because cmd1 runs the next statement.
                        dr.Close()
                    End Try

                    Dim cantidad_encontrada As String
                    ' With pendientes set, the stock to apply is the count minus what is still
                    ' pending delivery; otherwise it is the raw count.
                    If pendientes Then
                        cantidad_encontrada = productos.Item("CANTIDADMENOSPENDIENTE")
                    Else
                        cantidad_encontrada = productos.Item("cantidad")
                    End If

                    cantidad_encontrada = cantidad_encontrada.Replace(".", "")
                    cantidad_encontrada = cantidad_encontrada.Replace(",", ".")

                    Dim costoPp As String = productos.Item("costoppalcierre")
                    costoPp = costoPp.Replace(".", "")
                    costoPp = costoPp.Replace(",", ".")

                    ' A new branch row starts with CANTIDAD and STOCKINICIAL both equal to the
                    ' counted quantity.
                    If cont = 0 Then
                        'inserta el producto en la sucursal
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, COSTOPPALCIERRE) " _
                            & "VALUES (" & productos.Item("Codproducto") & ", " & "" & codigo_sucursal & ", " _
                            & cantidad_encontrada & ", " & cantidad_encontrada & ", @fecha, '" & strFecha & "', " & costoPp & ")"
                    Else
                        'actualiza el producto en la sucursal
                        sql = ""
                        ' The expression reduces to the counted quantity: with CANTIDAD 10 and a
                        ' count of 7, 10 + ((10 - 7) * -1) is 7. SQL Server evaluates SET
                        ' expressions against the row before the update, so STOCKINICIAL also ends
                        ' at 7.
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - " & cantidad_encontrada & ")* -1), " _
                            & "STOCKINICIAL = CANTIDAD + ((CANTIDAD - " & cantidad_encontrada & ")* -1), " _
                            & "ULTIMOINVENTARIO = @fecha, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & productos.Item("Codproducto") & " "

                    End If
                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()


                    ' Sets the closing cost on the product's rows in every branch, not only this
                    ' one, and only when the closing date is later than FECHAPP, which is replaced
                    ' by an empty string when null. This must run before the PRODUCTOS update,
                    ' because that update moves FECHAPP to the closing date and would make this
                    ' condition false.
                    sql = ""
                    'actualiza el costopp al cerrar si la fecha anterior a la fecha nueva
                    'costo pps de la sucursal
                    sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE =  " & costoPp & " WHERE CODPRODUCTO = " & productos.Item("Codproducto") & " " _
                        & " and CAST(@fecha AS DATETIME) > isnull((select p.fechapp from productos p where CODPRODUCTO = " & productos.Item("Codproducto") & " ),'') "
                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()

                    ' Also applies only when the closing date is later than FECHAPP. A null
                    ' FECHAPP makes the comparison not true, so that row keeps its cost.
                    sql = ""
                    'costos pps empresa
                    sql = "UPDATE PRODUCTOS SET COSTOPP =  " & costoPp & ", FECHAPP = @fecha, USUPP = " & codigo_usuario & " WHERE CODPRODUCTO = " & productos.Item("Codproducto") & " and CAST(@fecha AS DATETIME) > fechapp "
                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()
                End While

                Dim cabeceras = LeerInventarioParcialCabecera(codigo_empresa, codigo_sucursal)
                While cabeceras.Read
                    ' Setting ESTADO to 1 keeps these details out of the first query, so a later
                    ' closing does not apply the same counts again.
                    Sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & cabeceras.Item("codinventario") & " "
                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()
                End While

                'saca fuera los valores que estan en cm1
                tran.Commit()
                ' 0 is returned only after the commit has succeeded.
                Return 0
            Else
                Return 2
            End If

        Catch ex As Exception
            Try
                ' Rolls back under the name given at BeginTransaction. If the rollback itself
                ' raises a SqlException, the result is still 1.
                tran.Rollback("CierreInventario")
            Catch exSql As SqlException
                If Not tran.Connection Is Nothing Then
                    Return 1
                End If
            End Try
            Return 1
        Finally
            ' The connection is closed on every path, including the return of 2.
            ser.Cerrar(cnn1)
        End Try

    End Function

End Class
