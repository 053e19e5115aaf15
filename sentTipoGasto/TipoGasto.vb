' Stores expense types in the TIPOGASTO table and their detail lines in TIPOGASTODET on SQL
' Server, and reads them back as DataSets or an open reader. Each write method opens its own
' connection through BD.ABD and runs its SQL in a named ReadCommitted transaction. It returns the
' new key or True on success, and 0 or False on any exception after a rollback attempt, and it
' closes the connection in Finally. The fields cnn, myTrans, sql, da, ds, dr and cmd are
' reassigned by every call, so one instance must not serve overlapping calls. New keys are
' computed as the current maximum plus one.
Imports System.Data.SqlClient
Imports System.Globalization
Public Class TipoGasto
    ''' <summary>
    ''' Holds the SQL text of the current call only; every method overwrites it before use.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' Helper that supplies maximum keys and priority handling; it is never given this class's
    ''' connection or transaction.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Connection for the current call, replaced by a fresh one from abd.Abrir at the start of
    ''' every method.
    ''' </summary>
    Dim cnn As SqlConnection
    ''' <summary>
    ''' Transaction of the current write call, shared through the field so the Catch blocks can roll
    ''' back what the Try block started.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture, used only when Modificar parses the current time.
    ''' </summary>
    Dim formato As New CultureInfo("es-PY", True)
    Dim fecha As DateTime
    Dim b As DateTime

#Region "Métodos para Actualizar la Base de Datos"
    ''' <summary>
    ''' Returns the new CODTIPOGASTO, or 0 if the insert fails.
    ''' </summary>
    Public Function Insertar(ByVal NumTipoGasto As String, ByVal DesTipoGasto As String, ByVal Prioridad As Integer, _
                             ByVal CodUsuario As Long, ByVal CodEmpresa As Long) As Long
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir()
        Dim cmmCmd As SqlCommand
        cmmCmd = cnn.CreateCommand
        ' Example: if Maximo returns 41, the new key is 42. The check below only changes the key
        ' when Maximo returns -1.
        Dim CodTipoGasto As Long = sentFuncion.Maximo("CODTIPOGASTO", "TIPOGASTO") + 1
        If CodTipoGasto = 0 Then
            CodTipoGasto = 1
        End If
        ' The transaction is named so that the Rollback in the Catch block can refer to the same
        ' name.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoInsertar")
        cmmCmd.Connection = cnn
        cmmCmd.Transaction = myTrans
        ' The priority step runs before the Try block and outside myTrans, so a later rollback
        ' does not undo it, and its exceptions reach the caller instead of producing 0.
        If Prioridad = 1 Then
            If sentFuncion.ExistePrioridad("TIPOGASTO", "CODTIPOGASTO", CodEmpresa, "codempresa", "prioridad") Then
                sentFuncion.EstablerPrioridad("TIPOGASTO", CodUsuario, CodEmpresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        Try
            sql = ""
            ' Numeric values are concatenated into the SQL text, while the two strings go in as
            ' parameters. A Nothing string is stored as an empty string.
            sql = "INSERT INTO TIPOGASTO (CODTIPOGASTO, NUMTIPOGASTO, DESTIPOGASTO, PRIORIDAD, " & _
                  "CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  " VALUES (" & CodTipoGasto & ", @NumTipoGasto, @DesTipoGasto," & _
                  Prioridad & ", " & CodUsuario & "," & CodEmpresa & ", GETDATE())"
            cmmCmd.CommandText = sql
            cmmCmd.Parameters.AddWithValue("@NumTipoGasto", If(NumTipoGasto, ""))
            cmmCmd.Parameters.AddWithValue("@DesTipoGasto", If(DesTipoGasto, ""))
            cmmCmd.ExecuteNonQuery()
            myTrans.Commit()
            Return CodTipoGasto
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoInsertar")
            Catch exs As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Runs after every Return above, so the connection is closed on success and on failure
            ' alike.
            abd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by CODTIPOGASTO alone, with no company filter. It returns True even when no row
    ''' matched, because the affected-row count is ignored.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As Long) As Boolean
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir()
        Dim cmmCmd As SqlCommand
        cmmCmd = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoEliminar")
        cmmCmd.Connection = cnn
        cmmCmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM TIPOGASTO " & _
                  "WHERE CODTIPOGASTO = " & valor_de_la_clave_primaria & ""

            cmmCmd.CommandText = sql
            cmmCmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoEliminar")
            Catch exs As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            abd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Finds the row by NUMTIPOGASTO and CODEMPRESA rather than by CODTIPOGASTO. It rewrites the
    ''' description, user, priority and timestamp, and returns True even if no row matched.
    ''' </summary>
    Public Function Modificar(ByVal NumTipoGasto As String, ByVal DesTipoGasto As String, ByVal Prioridad As Integer, _
                              ByVal CodUsuario As Long, ByVal CodEmpresa As Long) As Boolean
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir()
        Dim cmmCmd As SqlCommand
        cmmCmd = cnn.CreateCommand
        b = DateTime.Parse(Now(), formato)
        strFecha = b
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoModificar")
        cmmCmd.Connection = cnn
        cmmCmd.Transaction = myTrans

        ' Same priority handling as in Insertar: it happens outside this transaction, and an
        ' exception here reaches the caller.
        If Prioridad = 1 Then
            If sentFuncion.ExistePrioridad("TIPOGASTO", "CODTIPOGASTO", CodEmpresa, "codempresa", "prioridad") Then
                sentFuncion.EstablerPrioridad("TIPOGASTO", CodUsuario, CodEmpresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        Try
            sql = ""
            ' FECGRA is taken from the server clock through GETDATE(), not from the local time
            ' parsed above.
            sql = "UPDATE TIPOGASTO SET DESTIPOGASTO = @DesTipoGasto, " & _
                  "CODUSUARIO = " & CodUsuario & ", CODEMPRESA = " & CodEmpresa & ", " & _
                  "PRIORIDAD = " & Prioridad & ", " & _
                  "FECGRA = GETDATE () " & _
                  "WHERE NUMTIPOGASTO = @NumTipoGasto AND CODEMPRESA = " & CodEmpresa & ""

            cmmCmd.CommandText = sql
            cmmCmd.Parameters.AddWithValue("@DesTipoGasto", If(DesTipoGasto, ""))
            cmmCmd.Parameters.AddWithValue("@NumTipoGasto", If(NumTipoGasto, ""))
            cmmCmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoModificar")
            Catch exs As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            abd.Cerrar(cnn)
        End Try
    End Function
#End Region

#Region "Métodos para Recorrer los Registros"
    ''' <summary>
    ''' Returns one table holding the CODTIPOGASTO values of a company. There is no ORDER BY, so the
    ''' server decides the row order.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal CodEmpresa As Long) As DataSet
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir()

        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CODTIPOGASTO FROM TIPOGASTO WHERE CODEMPRESA = " & CodEmpresa & "", cnn)

        ds = New DataSet
        da.Fill(ds)

        ' The connection is closed only when Fill succeeds; an exception from Fill goes straight
        ' to the caller.
        abd.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns at most one row for the given key and company, or an empty table if none matches.
    ''' RTRIM removes trailing blanks from the fixed-width text columns.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        Dim abd As New BD.ABD

        cnn = New SqlConnection
        cnn = abd.Abrir()

        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT RTRIM(NUMTIPOGASTO) AS NUMTIPOGASTO, RTRIM(DESTIPOGASTO) AS DESTIPOGASTO, " & _
              "PRIORIDAD FROM TIPOGASTO WHERE CODTIPOGASTO = " & codigo_de_busqueda & _
              " AND CODEMPRESA = " & codigo_empresa & ""

        da = New SqlDataAdapter(sql, cnn)

        ds = New DataSet
        da.Fill(ds)

        abd.Cerrar(cnn)
        Return ds
    End Function
#End Region


#Region "Métodos para Actualizar la Base de Datos DETALLE"

    ''' <summary>
    ''' Returns the new CODTIPOGASTODET, or 0 if the insert fails. CodPlanCuenta is taken as text
    ''' and is placed verbatim into the SQL.
    ''' </summary>
    Public Function InsertarDet(ByVal CodTipoGasto As Long, ByVal NumTipoGastoDet As String, ByVal DesTipoGastoDet As String, _
                             ByVal CodUsuario As Long, ByVal CodEmpresa As Long, ByVal CodPlanCuenta As String) As Long
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir()
        Dim cmmCmd As SqlCommand
        cmmCmd = cnn.CreateCommand
        ' Uses the same maximum-plus-one rule as Insertar, here over TIPOGASTODET: a maximum of 7
        ' gives 8.
        Dim CodTipoGastoDet As Long = sentFuncion.Maximo("CODTIPOGASTODET", "TIPOGASTODET") + 1
        If CodTipoGastoDet = 0 Then
            CodTipoGastoDet = 1
        End If

        ' VB compares the string numerically, so "0" becomes the literal NULL in the VALUES list.
        ' A value such as "15" is inserted as 15.
        If CodPlanCuenta = 0 Then
            CodPlanCuenta = "NULL"
        End If
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoDetInsertar")
        cmmCmd.Connection = cnn
        cmmCmd.Transaction = myTrans
        Try
            sql = ""
            ' CodTipoGasto is not checked against TIPOGASTO here; the caller must pass an existing
            ' header key.
            sql = "INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODTIPOGASTO,  NUMTIPOGASTODET, DESTIPOGASTODET, " & _
                  "CODUSUARIO, CODEMPRESA, FECGRA, CODPLANCUENTA) " & _
                  " VALUES (" & CodTipoGastoDet & ", " & CodTipoGasto & ", @NumTipoGastoDet, @DesTipoGastoDet," & _
                  CodUsuario & "," & CodEmpresa & ", GETDATE()," & CodPlanCuenta & ")"
            cmmCmd.CommandText = sql
            cmmCmd.Parameters.AddWithValue("@NumTipoGastoDet", If(NumTipoGastoDet, ""))
            cmmCmd.Parameters.AddWithValue("@DesTipoGastoDet", If(DesTipoGastoDet, ""))
            cmmCmd.ExecuteNonQuery()
            myTrans.Commit()
            Return CodTipoGastoDet
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoDetInsertar")
            Catch exs As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            abd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the detail lines that match the header key, the detail number and the company
    ''' together. It returns True even if nothing was deleted.
    ''' </summary>
    Public Function EliminarDet(ByVal Codigo_de_TipoGasto As Long, ByVal Num_De_TipoGastoDet As String, ByVal Codigo_de_Empresa As Long) As Boolean
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir()
        Dim cmmCmd As SqlCommand
        cmmCmd = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoDetEliminar")
        cmmCmd.Connection = cnn
        cmmCmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM TIPOGASTODET " & _
                  "WHERE CODTIPOGASTO = " & Codigo_de_TipoGasto & _
                  " AND NUMTIPOGASTODET = @NumTipoGastoDet AND CODEMPRESA = " & Codigo_de_Empresa & ""

            cmmCmd.CommandText = sql
            cmmCmd.Parameters.AddWithValue("@NumTipoGastoDet", If(Num_De_TipoGastoDet, ""))
            cmmCmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoDetEliminar")
            Catch exs As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            abd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Inserts or updates one detail line for each row of Detalle, which must have "Codigo" and
    ''' "Descripcion" columns. Everything runs in one transaction, so either all rows are saved or,
    ''' after a rollback, none are.
    ''' </summary>
    Public Function GrabarColumnas(ByVal Codigo_De_TipoGasto As Integer, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, _
                                    ByVal Detalle As DataTable) As Boolean

        cnn = New SqlConnection
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        Dim cmmCmd As SqlCommand
        cmmCmd = cnn.CreateCommand
        Dim ConDet As Long
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarDetColumnas")
        cmmCmd.Connection = cnn
        cmmCmd.Transaction = myTrans

        Dim cmd As SqlCommand
        Try
            Dim i As Integer
            ' An empty Detalle skips the loop, commits an empty transaction and returns True.
            For i = 0 To Detalle.Rows.Count - 1
                sql = ""

                ' Looks for an existing detail line with the same number under this header and
                ' company. MAX always yields one row, which is NULL when nothing matches.
                sql = "SELECT MAX(CODTIPOGASTODET) AS maximo FROM TIPOGASTODET " & _
                        "WHERE NUMTIPOGASTODET = @Codigo AND CODEMPRESA = " & Codigo_De_Empresa & _
                        " AND CODTIPOGASTO = " & Codigo_De_TipoGasto & " "
                Try
                    cmd = New SqlCommand(sql, cnn)
                    cmd.Transaction = myTrans
                    cmd.Parameters.AddWithValue("@Codigo", Detalle.Rows(i).Item("Codigo").ToString())
                    dr = cmd.ExecuteReader
                    ' When no line matches, dr("maximo") is DBNull, and assigning it to the Long
                    ' throws. The inner Catch then sets ConDet to 0, which sends the row down the
                    ' insert path.
                    While dr.Read()
                        ConDet = dr("maximo")
                    End While
                Catch ex As Exception
                    ConDet = 0
                Finally
                    ' The reader must be closed before cmmCmd runs on the same connection, because
                    ' the connection allows only one open reader. The empty Catch also covers a dr
                    ' that was never opened in this pass.
                    Try
                        dr.Close()
                    Catch ex As Exception
                    End Try
                End Try

                ' cmmCmd is reused for every row; without the clear, AddWithValue would add
                ' @Codigo and @Descripcion again on each pass.
                cmmCmd.Parameters.Clear()
                If ConDet = 0 Then 'Inserta una nueva columna
                    ' The new key is read inside the transaction, and ISNULL makes it 1 for an
                    ' empty table. Example: a highest CODTIPOGASTODET of 7 gives 8.
                    cmmCmd.CommandText = "SELECT ISNULL(MAX(CODTIPOGASTODET), 0) + 1 FROM TIPOGASTODET"
                    Dim CodigoDet As Long = cmmCmd.ExecuteScalar()
                    sql = ""
                    ' The insert path leaves CODPLANCUENTA unset.
                    sql = "INSERT INTO TIPOGASTODET(CODTIPOGASTODET, CODTIPOGASTO, NUMTIPOGASTODET, DESTIPOGASTODET, CODUSUARIO, " & _
                          "CODEMPRESA, FECGRA) VALUES       (" & CodigoDet & ", " & Codigo_De_TipoGasto & ", @Codigo" & _
                          ", @Descripcion, " & Codigo_De_Usuario & ", " & Codigo_De_Empresa & ", GETDATE())"
                    cmmCmd.CommandText = sql
                    cmmCmd.Parameters.AddWithValue("@Codigo", Detalle.Rows(i).Item("Codigo").ToString())
                    cmmCmd.Parameters.AddWithValue("@Descripcion", Detalle.Rows(i).Item("Descripcion").ToString())
                    cmmCmd.ExecuteNonQuery()
                Else 'Modifica la columna existente
                    sql = ""
                    ' The update path matches on NUMTIPOGASTODET and CODTIPOGASTO only, and leaves
                    ' CODPLANCUENTA unchanged.
                    sql = "UPDATE TIPOGASTODET SET DESTIPOGASTODET = @Descripcion, " & _
                          "FECGRA = GETDATE(), CODUSUARIO = " & Codigo_De_Usuario & " WHERE NUMTIPOGASTODET = @Codigo" & _
                          " AND CODTIPOGASTO = " & Codigo_De_TipoGasto & " "

                    cmmCmd.CommandText = sql
                    cmmCmd.Parameters.AddWithValue("@Descripcion", Detalle.Rows(i).Item("Descripcion").ToString())
                    cmmCmd.Parameters.AddWithValue("@Codigo", Detalle.Rows(i).Item("Codigo").ToString())
                    cmmCmd.ExecuteNonQuery()

                End If
            Next

            ' Reached only after every row has succeeded. Any failure jumps to the outer Catch,
            ' which rolls back the rows already written in this transaction.
            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarDetColumnas")
            Catch exs As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            abd.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Updates a detail line found by number, company and header. CodPlanCuenta is a Long here, so
    ''' 0 is written as 0, unlike InsertarDet, which turns "0" into NULL.
    ''' </summary>
    Public Function ModificarDet(ByVal CodTipoGasto As Long, ByVal NumTipoGastoDet As String, ByVal DesTipoGastoDet As String, _
                          ByVal CodUsuario As Long, ByVal CodEmpresa As Long, ByVal CodPlanCuenta As Long) As Boolean
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir()
        Dim cmmCmd As SqlCommand
        cmmCmd = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoDetModificar")
        cmmCmd.Connection = cnn
        cmmCmd.Transaction = myTrans

        Try
            sql = ""
            ' The plan account and the numeric filters are concatenated into the SQL, while the
            ' description and the detail number are parameters.
            sql = "UPDATE TIPOGASTODET SET DESTIPOGASTODET = @DesTipoGastoDet, " & _
                  "CODUSUARIO = " & CodUsuario & ", CODEMPRESA = " & CodEmpresa & ", " & _
                  " FECGRA = GETDATE (), CODPLANCUENTA = " & CodPlanCuenta & _
                  "WHERE NUMTIPOGASTODET = @NumTipoGastoDet AND CODEMPRESA = " & CodEmpresa & _
                  " AND CODTIPOGASTO = " & CodTipoGasto & ""

            cmmCmd.CommandText = sql
            cmmCmd.Parameters.AddWithValue("@DesTipoGastoDet", If(DesTipoGastoDet, ""))
            cmmCmd.Parameters.AddWithValue("@NumTipoGastoDet", If(NumTipoGastoDet, ""))
            cmmCmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoDetModificar")
            Catch exs As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            abd.Cerrar(cnn)
        End Try
    End Function
#End Region

#Region "Métodos para Recorrer los Registros DETALLE"
    ''' <summary>
    ''' Returns the CODTIPOGASTODET keys of one header within one company, in whatever order the
    ''' server returns them.
    ''' </summary>
    Public Function DsRecorrerCodigoDet(ByVal CodEmpresa As Long, ByVal CodTipoGasto As Long) As DataSet
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir()

        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CODTIPOGASTODET FROM TIPOGASTODET WHERE CODEMPRESA = " & CodEmpresa & " AND " & _
                                "CODTIPOGASTO = " & CodTipoGasto & " ", cnn)
        ds = New DataSet
        da.Fill(ds)

        abd.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns at most one detail row for the given key and company. A NULL PREDETERMINADO is
    ''' reported as 0.
    ''' </summary>
    Public Function DsRecorrerDescripcionDet(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT RTRIM(NUMTIPOGASTODET) AS NUMTIPOGASTODET, RTRIM(DESTIPOGASTODET) AS DESTIPOGASTODET, ISNULL(PREDETERMINADO, 0) AS PREDETERMINADO" & _
              " FROM TIPOGASTODET WHERE CODTIPOGASTODET = " & codigo_de_busqueda & _
              " AND CODEMPRESA = " & codigo_empresa & ""
        da = New SqlDataAdapter(sql, cnn)

        ds = New DataSet
        da.Fill(ds)

        abd.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns an open reader over all detail lines of a header, with no company filter. The reader
    ''' was opened with CloseConnection, so the caller must close it, and closing it also closes the
    ''' connection.
    ''' </summary>
    Public Function DescripcionDet(ByVal Codigo_De_TipoGasto As Integer) As SqlDataReader
        Dim abd As New BD.ABD
        cnn = New SqlConnection
        cnn = abd.Abrir
        sql = ""
        ' The subquery gives the NUMPLANCUENTA of the linked account, and ISNULL turns a missing
        ' or unset account into an empty string.
        sql = " SELECT T.CODTIPOGASTODET, RTRIM(T.NUMTIPOGASTODET) AS NUMTIPOGASTODET, RTRIM(T.DESTIPOGASTODET) AS DESTIPOGASTODET, " & _
              " T.CODUSUARIO, T.CODEMPRESA, T.FECGRA, ISNULL(T.PREDETERMINADO, 0) AS PREDETERMINADO, " & _
              " ISNULL((SELECT CONVERT(VARCHAR(10),P.NUMPLANCUENTA,103) FROM PLANCUENTAS P WHERE P.CODPLANCUENTA=T.CODPLANCUENTA),'') AS PLANCUENTAS " & _
              " FROM TIPOGASTODET T WHERE CODTIPOGASTO = " & Codigo_De_TipoGasto
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function
#End Region

End Class
