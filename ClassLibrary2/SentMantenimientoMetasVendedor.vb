' Stores and reads each seller's goal and bonus figures in VENDEDORMETASCOMISION, keyed by seller
' code and a from/to date pair, and answers related lookups on VENDEDOR, PRECIO and TIPOLISTA.
' Insertar, Modificar, Eliminar and EliminarTodo share one pattern: call ser.Abrir on sqlc, start
' a named transaction, run one statement and then an audit entry through the same cmd, and commit,
' or roll back on error and return False, with ser.Cerrar in Finally. The query methods fill
' either class-level tables, cleared first, or new local tables. Connections, commands, the reader
' and the sql strings are instance fields, so calls on one instance must not overlap.
Imports System.Data.SqlClient

Public Class SentMantenimientoMetasVendedor
    ''' <summary>
    ''' Used only to look up the seller's NUMVENDEDOR text that labels each audit entry.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' InsertarTabla is handed cmd while cmd still holds myTrans, after cmd's own statement has
    ''' run.
    ''' </summary>
    Dim Auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Dim sqlc As New SqlClient.SqlConnection
    ''' <summary>
    ''' sqlc1 is used only by RetornaCodListaDependientes and sqlc2 only by VerificaExistencia and
    ''' TraeMetas, so those calls never touch sqlc or cmd.
    ''' </summary>
    Dim sqlc1, sqlc2 As New SqlClient.SqlConnection 'para dependientes
    Dim cmd As New SqlClient.SqlCommand
    Dim cmd1, cmd2 As New SqlClient.SqlCommand 'para dependientes
    ''' <summary>
    ''' Replaced by each write call; it is only meaningful between BeginTransaction and Commit or
    ''' Rollback of that call.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql, sql1, sql2 As String 'sql1 y sql2 para dependientes

    ''' <summary>
    ''' dtCodigo, dtDescripcion and dt are returned by reference and emptied at the start of the
    ''' next call to their method, so a caller that keeps the table sees it cleared and refilled;
    ''' Rows.Clear keeps the columns, and Fill reuses any that match by name.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim ds As DataSet
    Dim dt As New DataTable("RESULTADO")

    ''' <summary>
    ''' Returns True only after the insert and its audit entry are both committed; any exception
    ''' shows its message, rolls back and returns False.
    ''' </summary>
    Public Function Insertar(ByVal Codigo_Vendedor As Long, _
                             ByVal ObjetivoQPV As Decimal, _
                             ByVal PlusQPV As Decimal, _
                             ByVal ObjetivoParcialQPV As Decimal, _
                             ByVal PlusParcialQPV As Decimal, _
                             ByVal ObjetivoImporte As Decimal, _
                             ByVal PlusImporte As Decimal, _
                             ByVal ObjetivoParcialImporte As Decimal, _
                             ByVal PlusParcialImporte As Decimal, _
                             ByVal fechaDesde As String, _
                             ByVal fechaHasta As String, _
                             ByVal Codigo_Empresa As Long, _
                             ByVal Codigo_Usuario As Long) As Boolean
        ser.Abrir(sqlc)
        ' BeginTransaction needs an open connection, so ser.Abrir must come first. The name given
        ' here is the one passed to Rollback below, and the two must stay equal for the rollback
        ' to target this transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        ' SqlClient refuses to run a command on a connection with a pending local transaction
        ' unless the command is enlisted in it, so this line is needed before any ExecuteNonQuery.
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The VALUES list follows the column list, not the parameter order of the signature
            ' (ObjetivoImporte comes second, PlusQPV third), so edits must keep both lists in the
            ' same order. Numbers are written into the text and only the dates are parameters.
            sql = " INSERT INTO VENDEDORMETASCOMISION(CODVENDEDOR, ObjetivoQPV,  ObjetivoImporte, PlusQPV, " & vbCrLf & _
 " PlusImporte, ObjetivoParcialQPV, " & vbCrLf & _
 " ObjetivoParcialImporte, PlusParcialQPV, PlusParcialImporte, " & vbCrLf & _
 " FECHADESDE, FECHAHASTA, codempresa,codusuario) " & vbCrLf & _
 " VALUES (" & Codigo_Vendedor & ", " & ObjetivoQPV & ",  " & ObjetivoImporte & ", " & PlusQPV & ", " & vbCrLf & _
 " " & PlusImporte & ", " & ObjetivoParcialQPV & ", " & vbCrLf & _
 " " & ObjetivoParcialImporte & ", " & PlusParcialQPV & ", " & PlusParcialImporte & ", " & vbCrLf & _
 " @fechaDesde, @fechaHasta," & Codigo_Empresa & "," & Codigo_Usuario & ") " & vbCrLf
            cmd.CommandText = sql
            ' cmd is shared by every method, so parameters left over from an earlier call are
            ' removed before this call adds its own; If(x, "") sends an empty string when a date
            ' is Nothing.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@fechaDesde", If(fechaDesde, ""))
            cmd.Parameters.AddWithValue("@fechaHasta", If(fechaHasta, ""))
            cmd.ExecuteNonQuery()
            ' Cleared again so the audit call receives cmd without this statement's date
            ' parameters.
            cmd.Parameters.Clear()
            ' The three numeric flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in both delete
            ' methods.
            Auditoria.InsertarTabla("Metas por vendedor", _
                                    "vendedor: " & funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Codigo_Vendedor, Codigo_Empresa), _
                                    " Metas Precio ", 1, 0, 0, Codigo_Usuario, _
                                    Codigo_Empresa, cmd)
            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("InsertarPrecio")
            Catch e As SqlException
                If (myTrans.Connection IsNot Nothing) Then
                    Insertar = False
                End If
            End Try
            Insertar = False
        Finally
            ' Runs after success and failure alike, so the connection is handed back to ser.Cerrar
            ' on every path.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every row for the seller with exactly this date pair. The row count is not checked,
    ''' so it returns True even when no row matched.
    ''' </summary>
    Public Function Eliminar(ByVal CodVendedor As Long, _
                             ByVal fechaDesde As String, _
                             ByVal fechaHasta As String, _
                             ByVal Codigo_Usuario As Long, _
                             ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Both dates must match exactly; a range that merely overlaps the stored one is left
            ' in place.
            sql = "DELETE FROM VENDEDORMETASCOMISION WHERE " & _
 " CODVENDEDOR = " & CodVendedor & " " & _
 " AND FECHADESDE = @fechaDesde " & _
 " AND FECHAHASTA = @fechaHasta "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@fechaDesde", If(fechaDesde, ""))
            cmd.Parameters.AddWithValue("@fechaHasta", If(fechaHasta, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Metas por vendedor", _
                                    "vendedor: " & funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CodVendedor, Codigo_Empresa), _
                                    " ", 0, 0, 1, Codigo_Usuario, _
                                    Codigo_Empresa, cmd)
            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("EliminarPrecios")
            Catch e As SqlException
                If (myTrans.Connection IsNot Nothing) Then
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Removes all goal rows of the seller whose code arrives in CodProducto, whatever their dates.
    ''' Unlike the other write methods it shows no message on failure and only returns False.
    ''' </summary>
    Public Function EliminarTodo(ByVal CodProducto As Long, _
                                 ByVal codigo_usuario As Long, _
                                 ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The statement has no placeholders, so it needs no parameters of its own.
            sql = "DELETE FROM VENDEDORMETASCOMISION WHERE CODVENDEDOR=" & CodProducto & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Auditoria.InsertarTabla("Metas por vendedor", _
                                    "vendedor: " & funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CodProducto, Codigo_Empresa), _
                                    "Registros Eliminados", 0, 0, 1, codigo_usuario, _
                                    Codigo_Empresa, cmd)
            myTrans.Commit()
            EliminarTodo = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch e As SqlException
                If (myTrans.Connection IsNot Nothing) Then
                    EliminarTodo = False
                End If
            End Try
            EliminarTodo = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the eight figures, CODUSUARIO and CODEMPRESA on every row matching the seller and
    ''' the exact date pair. The dates appear only in the WHERE clause, so changing a period means
    ''' Eliminar followed by Insertar. It returns True even when no row matched.
    ''' </summary>
    Public Function Modificar(ByVal CodVendedor As Long, _
                              ByVal ObjetivoQPV As Decimal, _
                              ByVal PlusQPV As Decimal, _
                              ByVal ObjetivoParcialQPV As Decimal, _
                              ByVal PlusParcialQPV As Decimal, _
                              ByVal ObjetivoImporte As Decimal, _
                              ByVal PlusImporte As Decimal, _
                              ByVal ObjetivoParcialImporte As Decimal, _
                              ByVal PlusParcialImporte As Decimal, _
                              ByVal fechaDesde As String, _
                              ByVal fechaHasta As String, _
                              ByVal Codigo_Empresa As Long, _
                              ByVal Codigo_Usuario As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE VENDEDORMETASCOMISION SET ObjetivoQPV = " & ObjetivoQPV & ", " & vbCrLf & _
 " PlusQPV = " & PlusQPV & ", ObjetivoParcialQPV = " & ObjetivoParcialQPV & ", " & vbCrLf & _
 " PlusParcialQPV = " & PlusParcialQPV & ", ObjetivoImporte = " & ObjetivoImporte & ", " & vbCrLf & _
 " PlusImporte = " & PlusImporte & ", ObjetivoParcialImporte = " & ObjetivoParcialImporte & ", " & vbCrLf & _
 " PlusParcialImporte = " & PlusParcialImporte & ", CODUSUARIO = " & Codigo_Usuario & ", " & vbCrLf & _
 " CODEMPRESA = " & Codigo_Empresa & " " & vbCrLf & _
 " WHERE codvendedor = " & CodVendedor & " " & vbCrLf & _
 " and fechadesde = @fechaDesde " & vbCrLf & _
 " and fechahasta = @fechaHasta"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@fechaDesde", If(fechaDesde, ""))
            cmd.Parameters.AddWithValue("@fechaHasta", If(fechaHasta, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Metas por vendedor", _
                                    "vendedor: " & funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CodVendedor, Codigo_Empresa), _
                                    " Modifica Metas por vendedor", 0, 1, 0, Codigo_Usuario, _
                                    Codigo_Empresa, cmd)
            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("ModificarPrecio")
            Catch e As SqlException
                If (myTrans.Connection IsNot Nothing) Then
                    Modificar = False
                End If
            End Try
            Modificar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns every seller code of the company in ascending order. Errors are swallowed, so a
    ''' failure looks the same as a company with no sellers: an empty table.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODVENDEDOR FROM VENDEDOR WHERE CODEMPRESA = " & Codigo_Empresa & " ORDER BY CODVENDEDOR"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns the seller's row under the alias names CODPRODUCTO, CODIGOBARRA and DESPRODUCTO, so
    ''' callers must read those names, not the VENDEDOR column names. RTRIM drops trailing spaces
    ''' from the number and the name.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODVENDEDOR AS CODPRODUCTO, " & _
            "RTRIM(NUMVENDEDOR) AS CODIGOBARRA, " & _
            "RTRIM(DESVENDEDOR) AS DESPRODUCTO " & _
            "FROM  VENDEDOR WHERE CODVENDEDOR = " & codigo_de_busqueda & " AND CODEMPRESA = " & empcodigo & ""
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

    ''' <summary>
    ''' The CASE turns the count of PRECIO rows for this company and product code into the text
    ''' 'True' or 'False'. A count of 0 gives 'False' and 3 gives 'True'.
    ''' </summary>
    Public Function ExistePrecio(ByVal Codigo_Producto As String, _
                                 ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad " & _
            "FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @codproducto) <= 0  then 'False' " & _
            "when (SELECT count(*) as cantidad " & _
            "FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @codproducto) > 0  then 'True' end as Existe "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codproducto", If(Codigo_Producto, ""))
            ' ExecuteReader sits in a Try that has only a Finally, so a failure here reaches the
            ' caller after the connection is closed.
            dr = cmd.ExecuteReader
            Try
                ' The scalar CASE query always yields exactly one row, so Read always finds it.
                dr.Read()
                ' This is a late-bound comparison of the column value with a string. If it throws,
                ' the empty Catch leaves the function at its default result, False.
                If dr("Existe") = "True" Then
                    ExistePrecio = True
                Else
                    ExistePrecio = False
                End If
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Works like ExistePrecio but counts goal rows for the seller and the exact date pair. The
    ''' code is written between quotes, so SQL Server converts that literal to compare it with
    ''' CODVENDEDOR.
    ''' </summary>
    Public Function ExisteDetalleCosto(ByVal Codigo_Vendedor As Long, _
                                        ByVal fechaDesde As String, _
                                        ByVal fechaHasta As String, _
                                        ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad " & _
            "FROM VENDEDORMETASCOMISION where " & _
            " CODVENDEDOR = '" & Codigo_Vendedor & "' " & _
            " AND fechadesde = @fechaDesde " & _
            " AND fechahasta = @fechaHasta " & _
            " ) <= 0  then 'False' " & _
            "when (SELECT count(*) as cantidad " & _
            "FROM VENDEDORMETASCOMISION where " & _
            " CODVENDEDOR = '" & Codigo_Vendedor & "' " & _
            " AND fechadesde = @fechaDesde " & _
            " AND fechahasta = @fechaHasta " & _
            " ) > 0  then 'True' end as Existe "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@fechaDesde", If(fechaDesde, ""))
            cmd.Parameters.AddWithValue("@fechaHasta", If(fechaHasta, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    ExisteDetalleCosto = True
                Else
                    ExisteDetalleCosto = False
                End If
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns every goal row of the seller, across all periods, joined with VENDEDOR for the
    ''' trimmed number and name. It shows the error and returns whatever rows were loaded if the
    ''' query fails.
    ''' </summary>
    Public Function CargarCosto(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "select RTRIM(V.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, " & _
                "  ObjetivoQPV, PlusQPV, ObjetivoParcialQPV," & _
                " PlusParcialQPV, ObjetivoImporte, PlusImporte,   " & _
                " ObjetivoParcialImporte,PlusParcialImporte, FECHADESDE AS FECHADESDE, " & _
                " FECHAHASTA AS FECHAHASTA  " & _
                                "from VENDEDORMETASCOMISION VL " & _
 " inner join VENDEDOR V on v.CODVENDEDOR = VL.CODVENDEDOR " & _
" WHERE V.CODVENDEDOR = " & codigo_de_busqueda & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Lists the TIPOLISTA entries whose CODLISTABASE is codlista within the company. ISNULL turns
    ''' NULLs into 0, so callers can convert the four columns without checking for DBNull. Each call
    ''' builds a new table, unlike the class-level tables.
    ''' </summary>
    Public Function RetornaCodListaDependientes(ByVal codlista As Long, ByVal empCodigo As Long) As DataTable
        Dim dtlistadep As New DataTable
        sql1 = ""
        sql1 = "SELECT ISNULL(TL.CODLISTA,0) AS CODLISTA, " & _
                            "ISNULL(TL.PORCENTAJE,0) AS PORCENTAJE, " & _
                            "ISNULL(TL.CODMONEDA,0) AS CODMONEDA, " & _
                            "ISNULL(TL.REDONDEO,0) AS REDONDEO " & _
                            " FROM TIPOLISTA TL WHERE TL.CODEMPRESA = " & empCodigo & " AND TL.CODLISTABASE = " & codlista & " "
        Try
            ser.Abrir(sqlc1)
            cmd1.Connection = sqlc1
            cmd1.CommandText = sql1
            da = New SqlDataAdapter(cmd1)
            da.Fill(dtlistadep)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc1)
        End Try
        Return dtlistadep
    End Function

    ''' <summary>
    ''' Returns PRECIOVENTA of the first matching PRECIO row as a String, or "0" when no row matches
    ''' or an error occurs. With no ORDER BY, the first of several matching rows is whichever SQL
    ''' Server returns first.
    ''' </summary>
    Public Function VerificaExistencia(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long) As String
        'El datatable recibe los datos y devuelve el precio existente en bd del producto
        Dim dt As New DataTable
        sql2 = ""
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " & _
               " FROM PRECIO WHERE CODEMPRESA = " & codempresa & " AND CODMONEDA = " & codmoneda & _
               " AND CODLISTA = " & codlista & "  AND CODPRODUCTO = " & codproducto & _
               " AND CODSUCURSAL = " & codsucursal & " "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlDataAdapter(cmd2)
            da.Fill(dt)
            Try
                If dt.Rows.Count = 0 Then
                    ' The function returns String, so this 0 reaches the caller as "0"; Finally
                    ' still closes sqlc2 before the value is returned.
                    Return 0
                Else
                    Return dt.Rows(0)("PRECIOVENTA")
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return 0
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc2)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Reads one goal column, chosen by campo_busqueda, from the seller's row whose period contains
    ''' fecha. BETWEEN includes both ends, so a fecha equal to fechadesde or fechahasta still
    ''' matches. It returns 0 when no row matches.
    ''' </summary>
    Public Function TraeMetas(ByVal codvendedor As Long, ByVal fecha As String, ByVal campo_busqueda As String, ByVal codigo_empresa As String) As Decimal
        Dim dt As New DataTable
        sql2 = ""
        ' Only the column name is built into the text, and it goes through NombreColumna first;
        ' the date is passed as a parameter.
        sql2 = "select " & NombreColumna(campo_busqueda) & "  AS IMPORTE " & _
                                " from VENDEDORMETASCOMISION VL  WITH (nolock) " & _
 " inner join VENDEDOR V  WITH (nolock) on v.CODVENDEDOR = VL.CODVENDEDOR " & _
" WHERE V.CODVENDEDOR = " & codvendedor & " and @fecha between fechadesde and fechahasta  "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            cmd2.Parameters.Clear()
            cmd2.Parameters.AddWithValue("@fecha", If(fecha, ""))
            da = New SqlDataAdapter(cmd2)
            da.Fill(dt)
            Try
                If dt.Rows.Count = 0 Then
                    Return 0
                Else
                    ' The lookup by "importe" finds the column aliased IMPORTE because DataTable
                    ' column lookup falls back to case-insensitive matching. A NULL value fails
                    ' the conversion to Decimal, which the inner Catch turns into a message and 0.
                    Return dt.Rows(0)("importe")
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return 0
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc2)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Brackets each dot-separated part after trimming it and doubling any ']'. For example,
    ''' "VL.PlusQPV " becomes "[VL].[PlusQPV]" and "a]b" becomes "[a]]b]". Nothing or "" splits into
    ''' one empty part and gives "[]".
    ''' </summary>
    Private Shared Function NombreColumna(ByVal campo As String) As String
        Dim partes As String() = If(campo, "").Split("."c)
        For i As Integer = 0 To partes.Length - 1
            partes(i) = "[" & partes(i).Trim().Replace("]", "]]") & "]"
        Next
        Return String.Join(".", partes)
    End Function
End Class
