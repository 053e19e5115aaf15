' Reads and writes expense types (TIPOGASTO) and their detail lines (TIPOGASTODET) for a company
' in SQL Server. Each write method opens its own connection through BD.ABD.Abrir and starts a
' named ReadCommitted transaction. It then runs its statement and commits. An exception raised
' inside its Try becomes a rollback and a 0 or False result, and BD.ABD.Cerrar closes the
' connection in Finally. New codes come from the Funcion helper's Maximo plus one, read separately
' from the INSERT that uses them, and text values travel as parameters while numeric values are
' concatenated into the SQL text. The DataSet methods close their connection before returning,
' while DescripcionDet returns a reader that still holds its connection open.
Imports BD.ABD

Public Class TipoGasto
    Private sql As String
    ''' <summary>
    ''' Helper that supplies Maximo for new codes, plus ExistePrioridad and EstablerPrioridad for
    ''' the priority flag of expense types.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private cmd As SqlClient.SqlCommand
    Private ds As DataSet
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Connection, transaction, command and reader live in fields and are reassigned by every call,
    ''' so after a call they refer to that call's objects.
    ''' </summary>
    Private cnn As SqlClient.SqlConnection
    Private myTrans As SqlClient.SqlTransaction
    Private strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture used by Modificar when it reparses the current time.
    ''' </summary>
    Private formato As New System.Globalization.CultureInfo("es-PY", True)
    Private fecha, b As DateTime

    Public Function Insertar(ByVal NumTipoGasto As String, ByVal DesTipoGasto As String, ByVal Prioridad As Integer, _
                             ByVal CodUsuario As Long, ByVal CodEmpresa As Long) As Long
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim Codigo As Long
        ' The new code is the table's current maximum plus one, taken before the transaction
        ' begins; for example, a maximum of 41 gives 42.
        Codigo = sentFuncion.Maximo("CODTIPOGASTO", "TIPOGASTO") + 1

        ' Maximo + 1 is 0 only when Maximo returns -1, and that case is mapped to the first code,
        ' 1.
        If Codigo = 0 Then
            Codigo = 1
        End If

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        ' When the new type has Prioridad 1 and ExistePrioridad reports a prioritized row for this
        ' company, EstablerPrioridad is called with the company, user, column names and 0 before
        ' the INSERT runs; these calls sit outside the Try below.
        If Prioridad = 1 Then
            If sentFuncion.ExistePrioridad("TIPOGASTO", "CODTIPOGASTO", CodEmpresa, "codempresa", "prioridad") = True Then
                sentFuncion.EstablerPrioridad("TIPOGASTO", CodUsuario, CodEmpresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If
        Try
            sql = ""
            ' Numeric arguments are spliced into the text, while the two strings go through
            ' parameters. FECGRA takes the server clock via GETDATE().
            sql = "INSERT INTO TIPOGASTO (CODTIPOGASTO, NUMTIPOGASTO, DESTIPOGASTO, PRIORIDAD, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                    " VALUES (" & Codigo & ", " & _
                    "@NumTipoGasto, " & _
                    "@DesTipoGasto," & _
                    "" & Prioridad & ", " & _
                    "" & CodUsuario & "," & _
                    "" & CodEmpresa & ", " & _
                    "GETDATE())"

            cmd.CommandText = sql
            ' A Nothing argument is sent as an empty string, so the column never receives NULL
            ' from here.
            cmd.Parameters.AddWithValue("@NumTipoGasto", If(NumTipoGasto, ""))
            cmd.Parameters.AddWithValue("@DesTipoGasto", If(DesTipoGasto, ""))
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            ' On success the caller gets the new CODTIPOGASTO. Any failure inside the Try gives 0,
            ' which a successful insert cannot return when Maximo is -1 or more.
            Insertar = Codigo
        Catch ex As Exception
            Try
                ' The rollback names the transaction given to BeginTransaction. Only a
                ' SqlException from the rollback is caught here, and any other exception type
                ' propagates after Finally runs.
                myTrans.Rollback("TipoGastoInsertar")
            Catch exRollback As SqlClient.SqlException
                ' Both paths lead to 0. Exit Function still passes through the outer Finally, so
                ' the connection is closed either way.
                If myTrans.Connection IsNot Nothing Then
                    Insertar = 0
                    Exit Function
                End If
            End Try
            Insertar = 0
        Finally
            obj.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the expense type with this CODTIPOGASTO across all companies, because the WHERE
    ''' clause has no company filter.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As Long) As Boolean
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM TIPOGASTO " & _
                "WHERE CODTIPOGASTO = " & valor_de_la_clave_primaria & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            ' True means the statement ran without error; the affected-row count is ignored, so a
            ' code that matches nothing still returns True.
            Eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoEliminar")
            Catch exRollback As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Eliminar = False
                    Exit Function
                End If
            End Try
            Eliminar = False
        Finally
            obj.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Updates by NUMTIPOGASTO within the company rather than by CODTIPOGASTO, so every row with
    ''' that number in the company changes, and the number itself is never altered.
    ''' </summary>
    Public Function Modificar(ByVal NumTipoGasto As String, ByVal DesTipoGasto As String, ByVal Prioridad As Integer, _
                              ByVal CodUsuario As Long, ByVal CodEmpresa As Long) As Boolean
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        b = DateTime.Parse(Now, formato)  'para obtener fecha con formato local 
        strFecha = b

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoModificar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        ' Same priority handling as Insertar: it runs before the Try and before the UPDATE.
        If Prioridad = 1 Then
            If sentFuncion.ExistePrioridad("TIPOGASTO", "CODTIPOGASTO", CodEmpresa, "codempresa", "prioridad") = True Then
                sentFuncion.EstablerPrioridad("TIPOGASTO", CodUsuario, CodEmpresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        Try
            sql = ""
            ' CODEMPRESA is set to the same value it is filtered on, so rows never move between
            ' companies. Zero matched rows still leads to a commit and True.
            sql = "UPDATE TIPOGASTO SET " & _
                    "DESTIPOGASTO = @DesTipoGasto, " & _
                    "CODUSUARIO = " & CodUsuario & ", " & _
                    "CODEMPRESA = " & CodEmpresa & ", " & _
                    "PRIORIDAD = " & Prioridad & ", " & _
                    "FECGRA = GETDATE () " & _
                    "WHERE NUMTIPOGASTO = @NumTipoGasto " & _
                    "AND CODEMPRESA = " & CodEmpresa & ""

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DesTipoGasto", If(DesTipoGasto, ""))
            cmd.Parameters.AddWithValue("@NumTipoGasto", If(NumTipoGasto, ""))
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoModificar")
            Catch exRollback As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Modificar = False
                    Exit Function
                End If
            End Try
            Modificar = False
        Finally
            obj.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns one table with the CODTIPOGASTO values of the company, in whatever order the server
    ''' yields since there is no ORDER BY.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal CodEmpresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT CODTIPOGASTO FROM TIPOGASTO WHERE CODEMPRESA = " & _
                                          CodEmpresa & "", cnn)
        ds = New DataSet
        da.Fill(ds)
        obj.Cerrar(cnn)
        Return ds
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' RTRIM removes trailing padding from the text columns. A code and company pair with no
        ' row yields an empty table, not Nothing.
        sql = "SELECT RTRIM(NUMTIPOGASTO) AS NUMTIPOGASTO, " & _
            "RTRIM(DESTIPOGASTO) AS DESTIPOGASTO, " & _
            "PRIORIDAD " & _
            "FROM TIPOGASTO " & _
            "WHERE CODTIPOGASTO = " & codigo_de_busqueda & " " & _
            "AND CODEMPRESA = " & codigo_empresa & ""

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        obj.Cerrar(cnn)
        Return ds
    End Function

    '********************************************TIPOGASTODET*******************************************************************
    Public Function InsertarDet(ByVal CodTipoGasto As Long, ByVal NumTipoGastoDet As String, ByVal DesTipoGastoDet As String, ByVal CodUsuario As Long, _
                             ByVal CodEmpresa As Long, ByVal CodPlanCuenta As String) As Long
        ' Inserts one detail line under CodTipoGasto. Note the return value below: it is the
        ' parent code on success and 0 on failure, not the new detail code.
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim Codigo As Long
        ' The detail code is the maximum over all TIPOGASTODET rows plus one, across every company
        ' and parent.
        Codigo = sentFuncion.Maximo("CODTIPOGASTODET", "TIPOGASTODET") + 1

        If Codigo = 0 Then
            Codigo = 1
        End If

        ' The String is compared numerically, so "0" turns into the unquoted SQL keyword NULL. Any
        ' other value is spliced into the VALUES list as typed, and a non-numeric string raises
        ' InvalidCastException at this comparison.
        If CodPlanCuenta = 0 Then
            CodPlanCuenta = "NULL"
        End If

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoDetInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' CODPLANCUENTA is the last value and is not quoted. It therefore must be a number or
            ' NULL.
            sql = "INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODTIPOGASTO,  NUMTIPOGASTODET, DESTIPOGASTODET, CODUSUARIO, CODEMPRESA, FECGRA, CODPLANCUENTA) " & _
                    " VALUES (" & Codigo & ", " & _
                    "" & CodTipoGasto & ", " & _
                    "@NumTipoGastoDet, " & _
                    "@DesTipoGastoDet," & _
                    "" & CodUsuario & "," & _
                    "" & CodEmpresa & ", " & _
                    "GETDATE()," & CodPlanCuenta & ")"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NumTipoGastoDet", If(NumTipoGastoDet, ""))
            cmd.Parameters.AddWithValue("@DesTipoGastoDet", If(DesTipoGastoDet, ""))
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            ' The caller receives the parent CodTipoGasto it passed in; the generated detail code
            ' in Codigo is not returned.
            InsertarDet = CodTipoGasto
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoDetInsertar")
            Catch exRollback As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    InsertarDet = 0
                    Exit Function
                End If
            End Try
            InsertarDet = 0
        Finally
            obj.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the detail lines matching the parent code, the detail number and the company. It
    ''' returns True even when nothing matched.
    ''' </summary>
    Public Function EliminarDet(ByVal Codigo_de_TipoGasto As Long, _
                                 ByVal Num_De_TipoGastoDet As String, _
                                 ByVal Codigo_de_Empresa As Long) As Boolean
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoDetEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM TIPOGASTODET " & _
                "WHERE CODTIPOGASTO = " & Codigo_de_TipoGasto & " " & _
                "AND NUMTIPOGASTODET = @NumTipoGastoDet " & _
                "AND CODEMPRESA = " & Codigo_de_Empresa & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NumTipoGastoDet", If(Num_De_TipoGastoDet, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            EliminarDet = True
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoDetEliminar")
            Catch exRollback As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    EliminarDet = False
                    Exit Function
                End If
            End Try
            EliminarDet = False
        Finally
            obj.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Saves every row of Detalle, which must have the columns Codigo and Descripcion, in one
    ''' transaction. Each row is inserted or updated depending on whether its number already exists
    ''' under this expense type.
    ''' </summary>
    Public Function GrabarColumnas(ByVal Codigo_De_TipoGasto As Integer, ByVal Codigo_De_Usuario As Long, _
                                    ByVal Codigo_De_Empresa As Long, ByVal Detalle As DataTable) As Boolean
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarDetColumnas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            Dim fila As Integer
            Dim maxcodigo As Long
            ' An empty Detalle skips the loop and commits an empty transaction, returning True.
            For fila = 0 To Detalle.Rows.Count - 1
                sql = ""
                ' The lookup matches the detail number within the company and within
                ' Codigo_De_TipoGasto, so only a number already used under this expense type sends
                ' this row to the UPDATE branch.
                sql = "SELECT MAX(CODTIPOGASTODET) AS maximo " & _
                    "FROM TIPOGASTODET " & _
                    "WHERE NUMTIPOGASTODET = @Codigo " & _
                    "AND CODEMPRESA = " & Codigo_De_Empresa & " " & _
                    "AND CODTIPOGASTO = " & Codigo_De_TipoGasto & " "

                Try
                    '  Funcion para obtener el ultimo codigo
                    Dim codigo As New SqlClient.SqlCommand(sql, cnn)
                    ' This lookup runs on the same connection as the pending transaction, so it
                    ' must be enlisted in myTrans to be allowed to execute.
                    codigo.Transaction = myTrans
                    codigo.Parameters.AddWithValue("@Codigo", Detalle.Rows(fila).Item("Codigo").ToString())
                    dr = codigo.ExecuteReader
                    While dr.Read
                        ' MAX over no matching rows still returns one row holding NULL. Assigning
                        ' that DBNull to a Long throws, and the Catch below turns it into 0, which
                        ' selects the INSERT branch.
                        maxcodigo = dr.Item("maximo")
                    End While
                Catch ex As Exception
                    maxcodigo = 0
                Finally
                    Try
                        ' The reader must be closed before cmd runs on the same connection. The
                        ' inner Try swallows a failure such as dr being Nothing when ExecuteReader
                        ' itself threw.
                        dr.Close()
                    Catch ex As Exception
                    End Try
                End Try

                If maxcodigo = 0 Then
                    Dim Codigo_Max_TipoGasto As Long
                    ' Each new line gets the table-wide maximum plus one. CODPLANCUENTA is left
                    ' out of the column list, so the database fills it.
                    Codigo_Max_TipoGasto = sentFuncion.Maximo("CODTIPOGASTODET", "TIPOGASTODET") + 1
                    sql = ""
                    sql = "INSERT INTO TIPOGASTODET(CODTIPOGASTODET, CODTIPOGASTO, NUMTIPOGASTODET, DESTIPOGASTODET, " & _
                        "CODUSUARIO, CODEMPRESA, FECGRA) " & _
                        "VALUES       (" & Codigo_Max_TipoGasto & ", " & Codigo_De_TipoGasto & ", " & _
                        "@Codigo, " & _
                        "@Descripcion, " & _
                        "" & Codigo_De_Usuario & ", " & Codigo_De_Empresa & ", " & _
                        "GETDATE())"
                    cmd.CommandText = sql
                    ' cmd is reused on every iteration. Without Clear, a second
                    ' AddWithValue("@Codigo") would duplicate the parameter name and the command
                    ' would fail.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@Codigo", Detalle.Rows(fila).Item("Codigo").ToString())
                    cmd.Parameters.AddWithValue("@Descripcion", Detalle.Rows(fila).Item("Descripcion").ToString())
                    cmd.ExecuteNonQuery()
                Else
                    sql = ""
                    ' This UPDATE filters on the number and the parent only, without CODEMPRESA.
                    ' It changes only the description, date and user.
                    sql = "UPDATE TIPOGASTODET SET " & _
                        "DESTIPOGASTODET = @Descripcion, " & _
                        "FECGRA = GETDATE(), " & _
                        "CODUSUARIO = " & Codigo_De_Usuario & " " & _
                        "WHERE NUMTIPOGASTODET = @Codigo " & _
                        "AND CODTIPOGASTO = " & Codigo_De_TipoGasto & " "
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@Descripcion", Detalle.Rows(fila).Item("Descripcion").ToString())
                    cmd.Parameters.AddWithValue("@Codigo", Detalle.Rows(fila).Item("Codigo").ToString())
                    cmd.ExecuteNonQuery()
                End If
            Next

            ' Every row is committed together; one failing statement rolls back all rows of
            ' Detalle.
            myTrans.Commit()
            GrabarColumnas = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarDetColumnas")
            Catch exRollback As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    GrabarColumnas = False
                    Exit Function
                End If
            End Try
            GrabarColumnas = False
        Finally
            obj.Cerrar(cnn)
        End Try
    End Function

    Public Function ModificarDet(ByVal CodTipoGasto As Long, ByVal NumTipoGastoDet As String, ByVal DesTipoGastoDet As String, ByVal CodUsuario As Long, _
                              ByVal CodEmpresa As Long, ByVal CodPlanCuenta As String) As Boolean
        ' Updates the detail lines matching the number, company and parent. It sets CODPLANCUENTA
        ' the same way InsertarDet inserts it.
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoDetModificar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        ' Here the comparison happens after the transaction has begun but outside the Try, so an
        ' InvalidCastException from it skips the rollback handler.
        If CodPlanCuenta = 0 Then
            CodPlanCuenta = "NULL"
        End If

        Try
            sql = ""
            ' CODPLANCUENTA is concatenated unquoted, so a "0" argument writes NULL and clears the
            ' linked account.
            sql = "UPDATE TIPOGASTODET SET " & _
                    "DESTIPOGASTODET = @DesTipoGastoDet, " & _
                    "CODUSUARIO = " & CodUsuario & ", " & _
                    "CODEMPRESA = " & CodEmpresa & ", " & _
                    " FECGRA = GETDATE (), " & _
                    "CODPLANCUENTA = " & CodPlanCuenta & " " & _
                    "WHERE NUMTIPOGASTODET = @NumTipoGastoDet " & _
                    "AND CODEMPRESA = " & CodEmpresa & " " & _
                    "AND CODTIPOGASTO = " & CodTipoGasto & ""

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DesTipoGastoDet", If(DesTipoGastoDet, ""))
            cmd.Parameters.AddWithValue("@NumTipoGastoDet", If(NumTipoGastoDet, ""))
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            ModificarDet = True
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoDetModificar")
            Catch exRollback As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    ModificarDet = False
                    Exit Function
                End If
            End Try
            ModificarDet = False
        Finally
            obj.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns one table with the CODTIPOGASTODET values of the given parent within the company.
    ''' </summary>
    Public Function DsRecorrerCodigoDet(ByVal CodEmpresa As Long, ByVal CodTipoGasto As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT CODTIPOGASTODET FROM TIPOGASTODET WHERE CODEMPRESA = " & _
                                          CodEmpresa & " AND CODTIPOGASTO = " & CodTipoGasto & " ", cnn)
        ds = New DataSet
        da.Fill(ds)
        obj.Cerrar(cnn)
        Return ds
    End Function

    Public Function DsRecorrerDescripcionDet(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' ISNULL maps a missing PREDETERMINADO to 0, so callers never see DBNull in that column.
        sql = "SELECT RTRIM(NUMTIPOGASTODET) AS NUMTIPOGASTODET, " & _
            "RTRIM(DESTIPOGASTODET) AS DESTIPOGASTODET, " & _
            "ISNULL(PREDETERMINADO, 0) AS PREDETERMINADO " & _
            "FROM TIPOGASTODET " & _
            "WHERE CODTIPOGASTODET = " & codigo_de_busqueda & " " & _
            "AND CODEMPRESA = " & codigo_empresa & ""

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        obj.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' The returned reader keeps cnn open. The caller owns it and must close it.
    ''' CommandBehavior.CloseConnection is passed, so closing the reader also closes the
    ''' connection.
    ''' </summary>
    Public Function DescripcionDet(ByVal Codigo_De_TipoGasto As Integer) As SqlClient.SqlDataReader
        cnn = New SqlClient.SqlConnection
        Dim obj As New BD.ABD
        cnn = obj.Abrir
        sql = ""
        ' The subquery fetches the account number linked by CODPLANCUENTA as VARCHAR(10). A line
        ' without an account gets '' through ISNULL. The outer WHERE filters only on CODTIPOGASTO,
        ' with no company condition.
        sql = " SELECT T.CODTIPOGASTODET, " & _
            "RTRIM(T.NUMTIPOGASTODET) AS NUMTIPOGASTODET, " & _
            "RTRIM(T.DESTIPOGASTODET) AS DESTIPOGASTODET, " & _
            " T.CODUSUARIO, T.CODEMPRESA, T.FECGRA, " & _
            "ISNULL(T.PREDETERMINADO, 0) AS PREDETERMINADO, " & _
            " ISNULL((SELECT CONVERT(VARCHAR(10),P.NUMPLANCUENTA,103) FROM PLANCUENTAS P WHERE P.CODPLANCUENTA=T.CODPLANCUENTA),'') AS PLANCUENTAS " & _
            " FROM TIPOGASTODET T WHERE CODTIPOGASTO = " & Codigo_De_TipoGasto
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' The reader is also stored in the dr field, so a later call on the same instance
            ' replaces that field but not the caller's reference.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function
End Class
