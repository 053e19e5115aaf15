' Closes the open stock counts of one company branch, either the general counts (TIPOINVENTARIO =
' 1) or the partial ones (TIPOINVENTARIO = 0), and turns the counted quantities into branch stock
' in PRODUCTOSUCURSAL. Each closing first reads per-product totals on a connection of its own,
' then writes one INVENTARIODIFERENCIA row per product inside a transaction on another connection.
' It then gets an open reader of the count detail from LeerInventarioGeneral or
' LeerInventarioParcial, inserts or updates stock row by row, marks the counts with ESTADO = 1 and
' commits. The reader methods overwrite the shared class fields (ser, cnn, cmd, dr, sql), so each
' closing keeps local references to the connections it must close. Both closings return 0 on
' commit, 2 when the detail reader has no rows and 1 after an error inside their main Try.
Imports System.Data.SqlClient
Imports BD.ABD

Partial Public Class Inventario_Cierre

#Region "Variables"

#End Region

#Region "Métodos"
    ''' <summary>
    ''' General closing: it records the differences, sets every stock row of the branch to zero and
    ''' then rebuilds the stock from the counted quantities, all in one transaction.
    ''' </summary>
    Public Function CierreInventarioGeneral(ByVal codigo_usuario As Long, _
                                            ByVal codigo_empresa As Long, _
                                            ByVal codigo_sucursal As Integer, _
                                            ByVal fecha As String) As Long
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cmd2 = New SqlCommand
        cnn = ser.Abrir()
        ' cnnTrans keeps the transaction connection because LeerInventarioGeneral later points the
        ' cnn field at its own reading connection, and Finally must close both.
        Dim cnnTrans As SqlConnection = cnn
        Dim trans As SqlTransaction = _
        cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreInventario")
        cmd2.Connection = cnn
        cmd2.Transaction = trans
        ' @fecha is added once and stays on cmd2 while its CommandText changes, so every later
        ' statement can use it as the closing date.
        cmd2.Parameters.Add(New SqlParameter("@fecha", fecha & ""))

        ' strFecha is the current time converted to text and becomes FECGRA of inserted
        ' PRODUCTOSUCURSAL rows, while the updates use GETDATE().
        b = Now
        strFecha = CType(b, String)

        Try
            ser1 = New BD.ABD
            cnn1 = New SqlClient.SqlConnection
            cmd1 = New SqlCommand

            ' The summary is read on a second connection outside the transaction, so its reader
            ' can stay open while cmd2 runs inserts on the transaction connection.
            cnn1 = ser1.Abrir()
            cmd1.Connection = cnn1

            sql = ""
            ' One row per product of the branch's general counts that are not closed (ESTADO <>
            ' 1): total counted quantity, stock from PRODUCTOSUCURSAL or 0 when the product has no
            ' row there, and COSTOPP as closing cost unless it is null or 0, in which case
            ' ULTIMOCOSTO is used.
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " & _
                  "SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, " & _
                  "ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & _
                  "CASE ISNULL(MAX(P.COSTOPP), 0) WHEN 0 THEN MAX(P.ULTIMOCOSTO) ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE " & _
                  "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
                  "INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO " & _
                  "LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO " & _
                  " AND PS.CODSUCURSAL = " & codigo_sucursal & " " & _
                  "WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 1 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & " " & _
                  "GROUP BY ID.CODPRODUCTO"
            Try
                ' Difference numbers start at the value max.MaximoMas1 returns for CODDIFERENCIA,
                ' with 0 replaced by 1, and each inserted row takes the next number.
                codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)
                If codDiferencia = 0 Then
                    codDiferencia = 1
                End If

                cmd1.CommandText = sql
                dr = cmd1.ExecuteReader

                While dr.Read
                   Dim cantidad As String
                   cantidad = dr.Item("CANTIDADENCONTRADA")
                   ' The value is converted to text, the dots are dropped and the comma becomes a
                   ' dot, so a quantity rendered as 1.234,5 becomes 1234.5, which SQL Server reads
                   ' as a decimal literal in the INSERT.
                   cantidad = cantidad.Replace(".", "")
                   cantidad = cantidad.Replace(",", ".")

                   Dim stock As String
                   stock = dr.Item("STOCKACTUAL")
                   stock = stock.Replace(".", "")
                   stock = stock.Replace(",", ".")

                   Dim costo As String
                   costo = dr.Item("COSTOPPALCIERRE")
                   costo = costo.Replace(".", "")
                   costo = costo.Replace(",", ".")

                   'INSERTAR INVENTARIO DIFERENCIA ===================================================================================================
                   sql = ""
                   ' TIPOINVENTARIO is written as 1, matching the general counts that were summed.
                   sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & _
                         codDiferencia & ", " & codigo_sucursal & ", " & dr.Item("CODPRODUCTO") & ", @fecha, " & cantidad & ", " & stock & ", " & costo & ", 1, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE())"
                   cmd2.CommandText = sql
                   cmd2.ExecuteNonQuery()
                   codDiferencia += 1
               End While

            Catch ex As Exception
                ' Rethrowing hands the error to the outer Catch, which rolls back the transaction,
                ' and Finally still closes the summary reader and its connection.
                Throw
            Finally
                dr.Close()
                ser1.Cerrar(cnn1)
            End Try

            'INVENTARIO STOCK SISTEMA ==============================================================================================================================
            Dim re As SqlDataReader
            ' The detail reader comes back open on a new connection held in the cnn field, ordered
            ' by CODINVENTARIO, and the state marking below depends on that order.
            re = LeerInventarioGeneral(codigo_empresa, codigo_sucursal)

            ' Stock is reset only when there is count detail to apply.
            If re.HasRows = True Then
                'Poner a cero Stock actual
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0, STOCKINICIAL = 0, ULTIMOINVENTARIO = @fecha " & _
                      "WHERE CODSUCURSAL = " & codigo_sucursal & " "
                ' Every stock row of the branch goes to zero first, so uncounted products end at
                ' zero and counted ones end at the sum of their detail rows, e.g. rows of 3 and 4
                ' give 0 + 3 + 4 = 7.
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()

                'Traerme el inventario
                Dim _Numero As Long = 0
                Dim _Cantidad As String
                Dim cf As Integer = 0
                ' _Numero holds the inventory whose rows are being applied, and cf makes it take
                ' the first row's CODINVENTARIO only once.
                While re.Read()
                    If cf = 0 Then
                        _Numero = re.Item("codinventario")
                        cf = 1
                    End If

                    sql = ""
                    ' No row comes back when the product has no stock row in the branch, so reg
                    ' stays 0 and an INSERT is built; a found nonzero code sets reg to 1 and an
                    ' UPDATE is built.
                    sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & _
                          " AND CODPRODUCTO = " & re.Item("CODPRODUCTO") & ""

                    cmd2.CommandText = sql
                    dr = cmd2.ExecuteReader
                    Dim reg As Integer = 0
                    Try

                        While dr.Read()
                            If dr.Item("existe") = 0 Then
                                reg = 0
                            Else
                                reg = 1
                            End If
                        End While

                    Catch ex As Exception
                        ' An error here is only shown, and the loop goes on with reg as it was
                        ' last set.
                        MsgBox(ex.ToString)
                    Finally
                        dr.Close()
                    End Try

                    _Cantidad = re.Item("cantidad")
                    _Cantidad = _Cantidad.Replace(".", "")
                    _Cantidad = _Cantidad.Replace(",", ".")

                    ' A new stock row takes the counted quantity both as CANTIDAD and as
                    ' STOCKINICIAL.
                    If reg = 0 Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                              "VALUES (" & re.Item("Codproducto") & ", " & codigo_sucursal & _
                              ", " & _Cantidad & ", " & _Cantidad & ", @fecha, '" & strFecha & "')"
                    Else
                        sql = ""
                        ' Adding instead of assigning lets several detail rows of the same product
                        ' accumulate on the zeroed stock.
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & _Cantidad & "," & _
                              " STOCKINICIAL = STOCKINICIAL + " & _Cantidad & "," & _
                              " ULTIMOINVENTARIO = @fecha, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & _
                              " AND CODPRODUCTO = " & re.Item("Codproducto") & ""
                    End If

                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()

                    'poner estado
                    If _Numero <> re.Item("codinventario") Then
                        ' A change of CODINVENTARIO means the previous inventory is finished, so
                        ' it is marked closed; with rows from inventories 5, 5, 8, inventory 5 is
                        ' marked when the first row of 8 arrives.
                        sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & _Numero & ""
                        cmd2.CommandText = sql
                        cmd2.ExecuteNonQuery()
                        _Numero = re.Item("codinventario")
                    End If

                End While
                re.Close()
                ' The last inventory is never followed by a change of CODINVENTARIO, so it is
                ' marked here after the loop.
                sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & _Numero & ""
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()

                'commit
                trans.Commit() : Return 0

            Else : Return 2

            End If

        Catch ex As Exception
            ' The message is shown before the rollback, and the method returns 1 whether or not
            ' the rollback succeeds.
            MsgBox(ex.ToString)
            Try
                ' Passing the name given to BeginTransaction rolls back the whole transaction,
                ' difference rows and stock changes included.
                trans.Rollback("CierreInventario")

            Catch ex2 As SqlException

                If Not trans.Connection Is Nothing Then
                    Return 1
                End If
                MsgBox(ex2.ToString)
            End Try
            Return 1

        Finally
            ' cnn now refers to the reading connection from LeerInventarioGeneral, and the next
            ' line closes the transaction connection when it is a different object.
            ser.Cerrar(cnn)
            If Not cnnTrans Is cnn Then ser.Cerrar(cnnTrans)
        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader over the detail rows of open (ESTADO = 0) general counts of the
    ''' branch and company, and the caller must close it through the connection left in the cnn
    ''' field.
    ''' </summary>
    Public Function LeerInventarioGeneral(ByVal codigo_empresa As Long, _
                                          ByVal codigo_sucursal As Integer) As SqlDataReader
        ser = New BD.ABD
        ' ser and cnn are class fields, so calling this replaces any connection a caller had
        ' stored there.
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ID.CODINVENTARIO, " & _
              "ID.CODPRODUCTO, " & _
              "ID.CANTIDAD, " & _
              "ISNULL(ID.COSTOPP,0) AS COSTOPROMEDIO, " & _
              "I.TIPOINVENTARIO " & _
              "FROM INVENTARIODETALLE ID, INVENTARIO I " & _
              "WHERE ID.CODINVENTARIO = I.CODINVENTARIO AND  I.TIPOINVENTARIO = 1 " & _
              "AND I.ESTADO = 0 " & _
              "AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & " " & _
              "ORDER BY I.CODINVENTARIO "

        Try
            cmd = New SqlCommand(sql, cnn)
            ' The reader is returned still open, and closing its connection is left to the caller.
            dr = cmd.ExecuteReader
            Return dr

        Finally
        End Try
    End Function

    ''' <summary>
    ''' Partial closing works like the general one for TIPOINVENTARIO = 0 but does not zero the
    ''' branch stock, so only counted products get their stock set to the counted total.
    ''' </summary>
    Public Function CierreInventarioParcial(ByVal codigo_usuario As Long, _
                                            ByVal codigo_empresa As Long, _
                                            ByVal codigo_sucursal As Integer, _
                                            ByVal fecha As String) As Long
        cnn = New SqlClient.SqlConnection
        ' The ser field is used as it already stands, and the transaction connection is kept in
        ' cnnTrans so Finally can close it.
        cnn = ser.Abrir()
        Dim cnnTrans As SqlConnection = cnn
        Dim cnnLectura As SqlConnection = Nothing

        ' The local cmd shadows the cmd field, so LeerInventarioParcial, which sets the field,
        ' does not replace this transaction command.
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CierreInventario")
        cmd.Connection = cnn
        cmd.Transaction = tr
        cmd.Parameters.Add(New SqlParameter("@fecha", fecha & ""))

        b = Now
        strFecha = CType(b, String)


        Try
            ser1 = New BD.ABD
            cnn1 = New SqlClient.SqlConnection
            cmd1 = New SqlCommand

            cnn1 = ser1.Abrir()
            cmd1.Connection = cnn1

            sql = ""
            ' This is the same per-product summary as in the general closing, restricted to
            ' partial counts (TIPOINVENTARIO = 0) that are not closed.
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, " & _
                  "SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, " & _
                  "ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & _
                  "CASE ISNULL(MAX(P.COSTOPP), 0) WHEN 0 THEN MAX(P.ULTIMOCOSTO) ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE " & _
                  "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
                  "INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO " & _
                  "LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO " & _
                  " AND PS.CODSUCURSAL = " & codigo_sucursal & " " & _
                  "WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & " " & _
                  "GROUP BY ID.CODPRODUCTO"
            Try
                codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)
                If codDiferencia = 0 Then
                    codDiferencia = 1
                End If

                cmd1.CommandText = sql
                dr = cmd1.ExecuteReader

                While dr.Read

                    Dim cantidad As String
                    cantidad = dr.Item("CANTIDADENCONTRADA")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    Dim stock As String
                    stock = dr.Item("STOCKACTUAL")
                    stock = stock.Replace(".", "")
                    stock = stock.Replace(",", ".")


                    Dim costo As String
                    costo = dr.Item("COSTOPPALCIERRE")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    'INSERTAR INVENTARIO DIFERENCIA
                    sql = ""
                    ' TIPOINVENTARIO is written as 0 for partial counts, and numbering continues
                    ' from codDiferencia as in the general closing.
                    sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & _
                    codDiferencia & ", " & codigo_sucursal & ", " & dr.Item("CODPRODUCTO") & ", @fecha, " & cantidad & ", " & stock & ", " & costo & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE())"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    codDiferencia += 1
                End While


            Catch ex As Exception
                MsgBox(ex.ToString)
                ' Here the error is shown and then rethrown, so the outer Catch still rolls back.
                Throw
            Finally
                dr.Close()
                ser1.Cerrar(cnn1)
            End Try


            'INVENTARIO STOCK SISTEMA
            Dim re As SqlDataReader
            ' One row per product comes back with its summed counted quantity, on a reader left
            ' open on the new connection stored in cnn.
            re = LeerInventarioParcial(codigo_empresa, codigo_sucursal, 0, 0, 0, 0, 0, 0)
            ' cnnLectura keeps that reading connection so Finally can close it if cnn no longer
            ' refers to it.
            cnnLectura = cnn

            If re.HasRows = True Then
                Dim _Numero As Long = 0
                Dim _Cantidad As String
                Dim cf As Integer = 0

                While re.Read()

                    sql = ""
                    ' This is the same existence test as in the general closing: no row or a code
                    ' of 0 leads to an INSERT, and any other code leads to an UPDATE.
                    sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & _
                           " and codproducto = " & re.Item("Codproducto") & ""
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Dim reg As Integer = 0
                    ' Errors in this test are silently swallowed, leaving reg at 0 so that an
                    ' INSERT is attempted.
                    Try

                        While dr.Read()
                            If dr.Item("existe") = 0 Then
                                reg = 0
                            Else
                                reg = 1
                            End If
                        End While

                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try

                    _Cantidad = re.Item("cantidad")
                    _Cantidad = _Cantidad.Replace(".", "")
                    _Cantidad = _Cantidad.Replace(",", ".")

                    If reg = 0 Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & _
                        re.Item("Codproducto") & ", " & codigo_sucursal & ", " & _Cantidad & ", " & _Cantidad & ", @fecha, '" & strFecha & "')"
                    Else
                        sql = ""
                        ' CANTIDAD + ((CANTIDAD - q) * -1) equals q, and SQL Server evaluates both
                        ' SET expressions on the old CANTIDAD, so both columns become the counted
                        ' total; e.g. stock 10 with count 7 gives 10 + (3 * -1) = 7.
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - " & _Cantidad & ")* -1), STOCKINICIAL = CANTIDAD + ((CANTIDAD - " & _Cantidad & ")* -1)" & _
                        ", ULTIMOINVENTARIO = @fecha, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & re.Item("Codproducto") & " "
                    End If

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()


                End While


                Dim redos As SqlDataReader
                ' Each CODINVENTARIO that LeerInventarioParcialCabecera returns is set to ESTADO =
                ' 1 in the same transaction, before the commit.
                redos = LeerInventarioParcialCabecera(codigo_empresa, codigo_sucursal)

                While redos.Read()
                    sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & redos.Item("codinventario") & " "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End While

                'commit
                tr.Commit()
                Return 0
            Else

                ' With no count detail nothing is committed, so the difference rows inserted above
                ' are not committed either.
                Return 2

            End If
        Catch ex As Exception
            Try
                tr.Rollback("CierreInventario")

            Catch ex2 As SqlException

                If Not tr.Connection Is Nothing Then
                    Return 1
                End If
            End Try
            ' No message is shown here, and 1 is returned whether or not the rollback succeeds.
            Return 1
        Finally
            ser.Cerrar(cnn)
            ' The reading connection is closed only when it is a different object from cnn, so no
            ' connection is closed twice.
            If Not cnnLectura Is Nothing AndAlso Not cnnLectura Is cnn Then ser.Cerrar(cnnLectura)
            If Not cnnTrans Is cnn Then ser.Cerrar(cnnTrans)
        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader with one row per product from open partial counts of the branch and
    ''' company, and the caller closes it through the connection left in cnn.
    ''' </summary>
    Public Function LeerInventarioParcial(ByVal codigo_empresa As Long, _
                                         ByVal codigo_sucursal As Integer, _
                                         ByVal DesdeFlia As String, _
                                         ByVal HastaFlia As String, _
                                         ByVal DesdeLinea As String, _
                                         ByVal HastaLinea As String, _
                                         ByVal DesdeTipo As String, _
                                         ByVal HastaTipo As String) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select SUM(ID.cantidad) AS CANTIDAD, MAX(isnull(ID.costopp,0)) as costopromedio, MAX(ID.CODPRODUCTO) AS CODPRODUCTO" & _
              " from INVENTARIODETALLE ID, INVENTARIO I, PRODUCTOS P where ID.CODINVENTARIO = I.CODINVENTARIO AND  I.TIPOINVENTARIO = 0 AND I.ESTADO = 0" & _
              " and id.CODPRODUCTO = p.CODPRODUCTO" & _
              " AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa & "" & _
              " /*and p.CODfamilia BETWEEN @DesdeFlia AND @HastaFlia" & _
              " and p.CODLINEA BETWEEN @DesdeLinea AND @HastaLinea" & _
              " and p.CODRUBRO BETWEEN @DesdeTipo AND @HastaTipo" & _
              "*/ GROUP BY ID.CODPRODUCTO /*ORDER BY ID.CODPRODUCTO*/" & _
              " /*UNION" & _
              " select 0 as cantidad,CASE ISNULL(P.COSTOPP, 0) WHEN 0 THEN P.ULTIMOCOSTO ELSE P.COSTOPP END  AS COSTOPPROMEDIO, P.CODPRODUCTO AS CODPRODUCTO" & _
              " FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO and ps.codproducto not in" & _
              " (select codproducto from INVENTARIODETALLE ID,INVENTARIO I WHERE  I.CODINVENTARIO = ID.CODINVENTARIO" & _
              " and I.ESTADO <> 1 AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA =" & codigo_empresa & ") WHERE PS.CODSUCURSAL = " & codigo_sucursal & "" & _
              " AND P.CODEMPRESA = " & codigo_empresa & ""
        sql = sql & " AND P.codfamilia BETWEEN @DesdeFlia AND @HastaFlia" & _
                   " AND P.CODLINEA BETWEEN @DesdeLinea AND @HastaLinea" & _
                   " AND P.CODRUBRO BETWEEN @DesdeTipo AND @HastaTipo*/" & _
                   "ORDER BY cantidad desc"

        ' The six range values go as string parameters, and an argument of Nothing becomes an
        ' empty string through the & "" concatenation.
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.Add(New SqlParameter("@DesdeFlia", DesdeFlia & ""))
            cmd.Parameters.Add(New SqlParameter("@HastaFlia", HastaFlia & ""))
            cmd.Parameters.Add(New SqlParameter("@DesdeLinea", DesdeLinea & ""))
            cmd.Parameters.Add(New SqlParameter("@HastaLinea", HastaLinea & ""))
            cmd.Parameters.Add(New SqlParameter("@DesdeTipo", DesdeTipo & ""))
            cmd.Parameters.Add(New SqlParameter("@HastaTipo", HastaTipo & ""))
            dr = cmd.ExecuteReader
            Return dr

        Finally
        End Try
    End Function
#End Region
End Class
