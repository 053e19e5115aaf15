' Closes the open partial inventory counts (type 0) of one company and branch inside a single
' transaction. CierreInventarioParcial first writes one difference row per counted product into
' INVENTARIODIFERENCIA. It then reads per-product totals from LeerInventarioParcial to set branch
' stock and refresh the weighted average cost. Finally it closes each open partial inventory
' header returned by LeerInventarioParcialCabecera. Each Leer function opens its own connection in
' the shared cnn field and returns a live reader, so the caller has to keep that connection and
' close it after reading. Numbers are placed directly into SQL text after comma-decimal strings
' are rewritten with a decimal point.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class Inventario
    ''' <summary>
    ''' Returns 0 after committing. Returns 2, without committing, when the partial inventory reader
    ''' has no rows. Returns 1 when a step fails and the transaction is rolled back. With pendientes
    ''' True, stock becomes the counted quantity minus what open sales sold but have not delivered;
    ''' otherwise it becomes the counted quantity.
    ''' </summary>
    Public Function CierreInventarioParcial(ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String, ByVal pendientes As Boolean) As Long
        Dim dr1 As SqlClient.SqlDataReader
        Dim tran As SqlClient.SqlTransaction
        Dim cnnParcial As SqlClient.SqlConnection = Nothing
        Dim cnnCabecera As SqlClient.SqlConnection = Nothing
        ser1 = New BD.ABD
        cnn1 = New SqlClient.SqlConnection
        cmd1 = New SqlClient.SqlCommand
        cnn1 = ser1.Abrir
        ' Every write below runs through cmd1 inside this transaction. The readers returned by the
        ' Leer functions use their own connections and sit outside it.
        tran = cnn1.BeginTransaction(IsolationLevel.ReadCommitted, "CierreInventario")
        cmd1.Connection = cnn1
        cmd1.Transaction = tran
        ' @fecha is bound once and reused by the batched INSERTs, the stock INSERT or UPDATE, and
        ' both cost updates. A Nothing date is sent as an empty string.
        cmd1.Parameters.AddWithValue("@fecha", If(fecha, ""))

        ' strFecha receives the current date and time as text and is written as FECGRA when a new
        ' PRODUCTOSUCURSAL row is created.
        b = Date.Parse(Now(), formato)
        strFecha = b
        Try
            sql = ""
            ' Returns one row per product across every type 0 inventory of the branch and company
            ' whose ESTADO is not 1. Each row holds the summed count; the branch's current stock,
            ' initial stock, last inventory date and cost at last close (0 or '' when the branch
            ' has no row); the pending quantity; and the product's current average cost. Pending
            ' is the quantity sold in sales with ESTADO 0 minus the quantity delivered, e.g. 10
            ' sold and 4 delivered give 6.
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " & _
            " SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, " & _
            " ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & _
            " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS STOCKACTUAL, " & _
            " ISNULL((SELECT PS.STOCKINICIAL FROM PRODUCTOSUCURSAL PS " & _
            " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS STOCKINICIAL, " & _
            " ISNULL((SELECT PS.ULTIMOINVENTARIO FROM PRODUCTOSUCURSAL PS " & _
            " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), '') AS ULTIMOINVENTARIO, " & _
            " ISNULL((SELECT PS.COSTOPPALCIERRE FROM PRODUCTOSUCURSAL PS " & _
            " WHERE PS.CODPRODUCTO= ID.CODPRODUCTO AND PS.CODSUCURSAL =  " & codigo_sucursal & " ), 0) AS COSTOPPULTIMOINV, " & _
            " ISNULL((SELECT SUM (VD.CANTIDADVENTA) FROM VENTASDETALLE VD, ventas v " & _
            " WHERE(VD.CODPRODUCTO = ID.CODPRODUCTO And V.CODEMPRESA = " & codigo_empresa & ") " & _
            " AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 AND V.CODSUCURSAL = " & codigo_sucursal & "), 0) " & _
            " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO =  ID.CODPRODUCTO " & _
            " AND V.CODVENTA=VD.CODVENTA AND V.ESTADO = 0 AND V.CODEMPRESA = " & codigo_empresa & " AND V.CODSUCURSAL = " & codigo_sucursal & "),0) " & _
            " AS PENDIENTE, " & _
            " max(p.costopp) " & _
            " AS COSTOPPALCIERRE FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO" &
            " WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa &
            " GROUP BY ID.CODPRODUCTO ORDER BY ID.CODPRODUCTO  "

            Try
                ' New difference rows take consecutive codes after the current maximum. The check
                ' keeps the first code at 1 when Maximo returns -1.
                codDiferencia = max.Maximo("CODDIFERENCIA", "INVENTARIODIFERENCIA") + 1
                If codDiferencia = 0 Then codDiferencia = 1
                cmd1.CommandText = sql
                ' The timeout is in seconds (600 here). cmd1 keeps it for every later statement in
                ' this method.
                cmd1.CommandTimeout = 10 * 60
                dr = cmd1.ExecuteReader
                sql = ""
                While dr.Read
                    Dim cantidadEncontrada As String
                    Dim cantidadPendiente As String
                    Dim stockActual As String
                    Dim costoPPALCierre As String
                    Dim stockInicial As String
                    Dim costoPPultimoInventario As String

                    ' Each value is taken as text in the current culture. Dots are then dropped
                    ' and commas turned into dots so the value can sit in SQL: 1.234,5 becomes
                    ' 1234.5. A NULL becomes 0.
                    If IsDBNull(dr.Item("CANTIDADENCONTRADA")) = True Then
                        cantidadEncontrada = 0
                    Else
                        cantidadEncontrada = dr.Item("CANTIDADENCONTRADA")
                    End If

                    cantidadEncontrada = cantidadEncontrada.Replace(".", "")
                    cantidadEncontrada = cantidadEncontrada.Replace(",", ".")

                    If IsDBNull(dr.Item("PENDIENTE")) = True Then
                        cantidadPendiente = 0
                    Else
                        cantidadPendiente = dr.Item("PENDIENTE")
                    End If

                    cantidadPendiente = cantidadPendiente.Replace(".", "")
                    cantidadPendiente = cantidadPendiente.Replace(",", ".")

                    If IsDBNull(dr.Item("STOCKACTUAL")) = True Then
                        stockActual = 0
                    Else
                        stockActual = dr.Item("STOCKACTUAL")
                    End If

                    stockActual = stockActual.Replace(".", "")
                    stockActual = stockActual.Replace(",", ".")

                    If IsDBNull(dr.Item("COSTOPPALCIERRE")) = True Then
                        costoPPALCierre = 0
                    Else
                        costoPPALCierre = dr.Item("COSTOPPALCIERRE")
                    End If

                    costoPPALCierre = costoPPALCierre.Replace(".", "")
                    costoPPALCierre = costoPPALCierre.Replace(",", ".")

                    If IsDBNull(dr.Item("STOCKINICIAL")) = True Then
                        stockInicial = 0
                    Else
                        stockInicial = dr.Item("STOCKINICIAL")
                    End If

                    stockInicial = stockInicial.Replace(".", "")
                    stockInicial = stockInicial.Replace(",", ".")

                    If IsDBNull(dr.Item("COSTOPPULTIMOINV")) = True Then
                        costoPPultimoInventario = 0
                    Else
                        costoPPultimoInventario = dr.Item("COSTOPPULTIMOINV")
                    End If

                    costoPPultimoInventario = costoPPultimoInventario.Replace(".", "")
                    costoPPultimoInventario = costoPPultimoInventario.Replace(",", ".")

                    ' Statements are only accumulated here, one INSERT per product separated by
                    ' new lines, and run as one batch after dr is closed. ULTIMOINVENTARIO goes in
                    ' as quoted text.
                    sql = sql & " INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, " & _
                          "CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, " & _
                          "STOCKACTUAL, PENDIENTE, COSTOPPALCIERRE, STOCKINICIAL, ULTIMOINVENTARIO, COSTOPPULTIMOINV, " & _
                          "TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                          "VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & _
                          dr.Item("CODPRODUCTO") & ", " & _
                          "@fecha, " & _
                          cantidadEncontrada & ", " & _
                          stockActual & ", " & cantidadPendiente & ", " & _
                          "" & costoPPALCierre & ", " & stockInicial & ", '" & _
                          dr.Item("ULTIMOINVENTARIO") & "', " & _
                          "" & costoPPultimoInventario & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE()) " & vbNewLine
                    ' Every product gets its own code, so a run with 3 products starting at 41
                    ' uses 41, 42 and 43.
                    codDiferencia = codDiferencia + 1
                End While
                dr.Close()

                ' This runs before the batch executes. It opens a separate connection, kept in
                ' cnnParcial so the Finally block can close it after dr1 has been read. Its query
                ' covers only inventories with ESTADO 0, while the difference query above takes
                ' every ESTADO other than 1.
                dr1 = LeerInventarioParcial(codigo_empresa, codigo_sucursal, fecha)
                cnnParcial = cnn

                ' The batch is empty when the difference query returned no products.
                If sql <> "" Then
                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()
                End If

            Catch ex As Exception
                ' Errors while recording differences show a message and are rethrown, so the
                ' transaction is rolled back and the stock update below does not run.
                MsgBox(ex.ToString())
                Throw
            Finally

            End Try

            ' If LeerInventarioParcial failed, dr1 is Nothing, so this line throws and the outer
            ' Catch rolls back and returns 1.
            If dr1.HasRows = True Then

                Dim ultimoIdCabecera As Int64
                Dim s As Int32

                ultimoIdCabecera = 0

                'aqui voy a actualizar el stock
                s = 0
                While dr1.Read
                    sql = ""
                    ' isnull cannot turn a missing row into 0. When the branch has no row the
                    ' reader is empty and r keeps its initial 0, which selects the INSERT branch.
                    sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & dr1.Item("Codproducto") & ""
                    cmd1.CommandText = sql
                    dr = cmd1.ExecuteReader
                    Dim r As Int32
                    r = 0

                    ' Errors while reading the existence check are swallowed and leave r as it
                    ' was. The reader is closed in every case so cmd1 can run the next statement.
                    Try
                        While dr.Read
                            If dr.Item("existe") = 0 Then
                                r = 0
                            Else
                                r = 1
                            End If
                        End While

                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try

                    Dim cantidadInventario As String
                    Dim costoPPAlCierre As String

                    ' CANTIDADMENOSPENDIENTE is the counted sum minus pending, e.g. 20 counted
                    ' with 6 pending gives 14.
                    If pendientes = True Then
                        cantidadInventario = dr1.Item("CANTIDADMENOSPENDIENTE")
                    Else
                        cantidadInventario = dr1.Item("cantidad")
                    End If

                    cantidadInventario = cantidadInventario.Replace(".", "")
                    cantidadInventario = cantidadInventario.Replace(",", ".")

                    costoPPAlCierre = dr1.Item("costoppalcierre")

                    costoPPAlCierre = costoPPAlCierre.Replace(".", "")
                    costoPPAlCierre = costoPPAlCierre.Replace(",", ".")

                    If r = 0 Then

                        'Creo un nuevo producto en la Base
                        sql = ""
                        ' A new branch row starts with both CANTIDAD and STOCKINICIAL equal to the
                        ' counted quantity.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, " & _
                              " ULTIMOINVENTARIO, FECGRA, COSTOPPALCIERRE)" & _
                              " VALUES (" & dr1.Item("Codproducto") & ", " & _
                              " " & codigo_sucursal & ", " & _
                              cantidadInventario & ", " & _
                              cantidadInventario & "," & _
                              " @fecha, " & _
                              "'" & strFecha & "', " & _
                              costoPPAlCierre & ")"

                    Else
                        sql = ""
                        ' The expression reduces to the counted quantity: with CANTIDAD 10 and a
                        ' count of 7, 10 + ((10 - 7) * -1) = 7. STOCKINICIAL also gets 7, because
                        ' SQL Server evaluates the SET expressions against the row's values from
                        ' before the update.
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - " & cantidadInventario & ")* -1), " & _
                              " STOCKINICIAL = CANTIDAD + ((CANTIDAD - " & cantidadInventario & ")* -1), " & _
                              " ULTIMOINVENTARIO = @fecha, " & _
                              "FECGRA = GETDATE() " & _
                              " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & dr1.Item("Codproducto") & " "

                    End If

                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()

                    'Actualizo los costos promedios ponderados xq se hizo un inventario de apoyo
                    sql = ""
                    ' This update has no branch filter, so it touches the product in every branch.
                    ' A NULL FECHAPP becomes '', which SQL Server casts to its base date. It must
                    ' run before the PRODUCTOS update below, which moves FECHAPP to @fecha and
                    ' would make this comparison false.
                    sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE =  " & costoPPAlCierre & " WHERE CODPRODUCTO = " & dr1.Item("Codproducto") & " " & _
                          " and CAST(@fecha AS DATETIME) > isnull((select p.fechapp from productos p where CODPRODUCTO = " & dr1.Item("Codproducto") & " ),'') "
                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()

                    'solo actualizo los costos promedios ponderados cuando el inventario parcial tenga fecha mayor a la anterior.
                    sql = ""
                    ' The cost written is the max(p.costopp) read from PRODUCTOS itself, so the
                    ' value stays the same while FECHAPP and USUPP change. Rows with a NULL
                    ' FECHAPP are left alone because the comparison is unknown.
                    sql = "UPDATE PRODUCTOS SET COSTOPP =  " & costoPPAlCierre & ", FECHAPP = @fecha, USUPP = " & codigo_usuario & " WHERE CODPRODUCTO = " & dr1.Item("Codproducto") & _
                          " and CAST(@fecha AS DATETIME) > fechapp "
                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()

                End While

                ' This opens yet another connection. cnnCabecera keeps it for the Finally block,
                ' because cnn is overwritten by each Leer call.
                Dim drCabecera As SqlClient.SqlDataReader = LeerInventarioParcialCabecera(codigo_empresa, codigo_sucursal)
                cnnCabecera = cnn

                While drCabecera.Read
                    ' Headers are closed inside the transaction, so a later failure reopens them
                    ' on rollback.
                    sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & drCabecera.Item("codinventario") & " "

                    cmd1.CommandText = sql
                    cmd1.ExecuteNonQuery()
                End While

                ' The commit comes only after stock, cost and header updates have all succeeded.
                tran.Commit()
                Return 0
            Else
                ' This returns without Commit, so the difference rows written above are not
                ' committed.
                Return 2
            End If
        Catch ex As Exception
            Try
                ' The rollback uses the name given to BeginTransaction. If the rollback itself
                ' fails, the method still returns 1.
                tran.Rollback("CierreInventario")
            Catch ex2 As SqlClient.SqlException
                If tran.Connection IsNot Nothing Then
                    Return 1
                End If
            End Try
            Return 1
        Finally
            ' The transaction connection and both reader connections are closed here, whichever
            ' path was taken.
            ser.Cerrar(cnn1)
            If dr1 IsNot Nothing Then dr1.Close()
            If cnnParcial IsNot Nothing Then cnnParcial.Close()
            If cnnCabecera IsNot Nothing Then cnnCabecera.Close()

        End Try
    End Function

    ''' <summary>
    ''' Opens a new connection into the shared cnn field and returns an open reader on it, also
    ''' stored in dr1; the caller must close both. On error it shows the exception and returns
    ''' Nothing. It returns one row per product over open (ESTADO 0) type 0 inventories: counted
    ''' sum, pending quantity, count minus pending, and the product's current average cost.
    ''' </summary>
    Public Function LeerInventarioParcial(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String) As SqlClient.SqlDataReader
        cnn = New SqlClient.SqlConnection
        ser = New BD.ABD
        cnn = ser.Abrir
        Dim sql As String = ""
        sql = "select SUM(ID.cantidad) AS CANTIDAD, MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " & _
              " ISNULL((SELECT SUM (VD.CANTIDADVENTA) FROM VENTASDETALLE VD, ventas v " & _
              " WHERE VD.CODPRODUCTO = ID.CODPRODUCTO And V.CODEMPRESA = " & codigo_empresa & "  AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 AND V.CODSUCURSAL = " & codigo_sucursal & "), 0) " & _
              " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO = " & _
              " ID.CODPRODUCTO  AND V.CODVENTA=VD.CODVENTA AND V.ESTADO = 0 AND V.CODEMPRESA = " & codigo_empresa & " AND  V.CODSUCURSAL = " & codigo_sucursal & "),0) " & _
              " AS PENDIENTE, " & _
              " SUM(ID.cantidad) - " & _
              "  (ISNULL((SELECT SUM (VD.CANTIDADVENTA) FROM VENTASDETALLE VD, ventas v " & _
              " WHERE(VD.CODPRODUCTO = ID.CODPRODUCTO And V.CODEMPRESA = " & codigo_empresa & ")  AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 AND V.CODSUCURSAL = " & codigo_sucursal & "), 0) " & _
              " - ISNULL((SELECT SUM (VD.CANTIDAD)" & _
              " AS ENTREGADATOTAL FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO =  ID.CODPRODUCTO  AND V.CODVENTA=VD.CODVENTA AND V.ESTADO = 0 AND V.CODEMPRESA = " & codigo_empresa & " AND  V.CODSUCURSAL = " & codigo_sucursal & "),0)) " & _
              " AS CANTIDADMENOSPENDIENTE, " & _
              " max(p.costopp) " & _
              " AS COSTOPPALCIERRE " & _
              " from INVENTARIODETALLE ID, INVENTARIO I, PRODUCTOS P " & _
              "where ID.CODINVENTARIO = I.CODINVENTARIO AND " & _
              " I.TIPOINVENTARIO = 0 AND I.ESTADO = 0 AND ID.CODPRODUCTO = P.CODPRODUCTO AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & _
              " GROUP BY ID.CODPRODUCTO ORDER BY ID.CODPRODUCTO "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 10 * 60
            dr1 = cmd.ExecuteReader()
            Return dr1
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Returns the same columns, filters and connection handling as LeerInventarioParcial, with the
    ''' reader likewise left open for the caller.
    ''' </summary>
    Public Function LeerInventarioParcialConAjuste(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal DesdeFlia As String, ByVal HastaFlia As String, ByVal DesdeLinea As String, ByVal HastaLinea As String, ByVal DesdeTipo As String, ByVal HastaTipo As String) As SqlClient.SqlDataReader
        cnn = New SqlClient.SqlConnection
        ser = New BD.ABD
        cnn = ser.Abrir
        Dim sql As String = ""
        sql = "select SUM(ID.cantidad) AS CANTIDAD, " & _
              " MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " & _
              " ISNULL((SELECT SUM (VD.CANTIDADVENTA) FROM VENTASDETALLE VD, ventas v " & _
              " WHERE VD.CODPRODUCTO = ID.CODPRODUCTO And V.CODEMPRESA = " & codigo_empresa & "  AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 " & _
              " AND V.CODSUCURSAL = " & codigo_sucursal & "), 0) " & _
              " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL " & _
              " FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO =  ID.CODPRODUCTO  AND V.CODVENTA = VD.CODVENTA AND V.ESTADO = 0 " & _
              " AND V.CODEMPRESA = " & codigo_empresa & " " & _
              " AND  V.CODSUCURSAL = " & codigo_sucursal & "),0) " & _
              " AS PENDIENTE, " & _
              "SUM(ID.cantidad) - " & _
              "  (ISNULL((SELECT SUM (VD.CANTIDADVENTA)  FROM VENTASDETALLE VD, ventas v " & _
              " WHERE(VD.CODPRODUCTO = ID.CODPRODUCTO " & _
              " And V.CODEMPRESA = " & codigo_empresa & ")  AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 " & _
              " AND V.CODSUCURSAL = " & codigo_sucursal & "), 0) " & _
              " - ISNULL((SELECT SUM (VD.CANTIDAD) AS ENTREGADATOTAL " & _
              " FROM VENTASENTREGA VD, ventas V WHERE VD.CODPRODUCTO =  ID.CODPRODUCTO " & _
              " AND V.CODVENTA = VD.CODVENTA AND V.ESTADO = 0 " & _
              " AND V.CODEMPRESA = " & codigo_empresa & " " & _
              " AND  V.CODSUCURSAL = " & codigo_sucursal & "),0)) " & _
              " AS CANTIDADMENOSPENDIENTE, " & _
              " max(p.costopp) AS COSTOPPALCIERRE " & _
              " from INVENTARIODETALLE ID, INVENTARIO I, PRODUCTOS P " & _
              " where ID.CODINVENTARIO = I.CODINVENTARIO " & _
              " AND I.TIPOINVENTARIO = 0 AND I.ESTADO = 0 " & _
              " AND ID.CODPRODUCTO = P.CODPRODUCTO " & _
              " AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & " " & _
              " GROUP BY ID.CODPRODUCTO ORDER BY ID.CODPRODUCTO "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 10 * 60
            dr1 = cmd.ExecuteReader()
            Return dr1
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Lists the codes of open type 0 inventory headers as a live reader on a new connection held
    ''' in cnn. There is no Catch, so failures reach the caller.
    ''' </summary>
    Public Function LeerInventarioParcialCabecera(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select I.codInventario from INVENTARIO I where I.TIPOINVENTARIO = 0 AND I.ESTADO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & " "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 10 * 60
            dr = cmd.ExecuteReader()
            Return dr
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Works like LeerInventarioParcialCabecera but for open type 1 inventories. The returned
    ''' reader and the connection in cnn are left for the caller to close.
    ''' </summary>
    Public Function LeerInventarioGeneralCabecera(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select codInventario from INVENTARIO where ESTADO = 0 AND CODSUCURSAL = " & codigo_sucursal & " AND CODEMPRESA = " & codigo_empresa & " AND " & _
                   " TIPOINVENTARIO = 1 "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 10 * 60
            dr = cmd.ExecuteReader()
            Return dr
        Finally

        End Try
    End Function
End Class
