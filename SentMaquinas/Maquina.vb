' Keeps the MAQUINA table of machines per company and branch: it inserts, deletes and updates
' machine rows and reads them back as DataTables. Each write opens the shared connection through
' ser.Abrir and starts a named transaction. It runs its statement and then the audit insert on the
' same shared command, so both commit or roll back together. Finally, ser.Cerrar closes the
' connection. Reads fill one of three DataTable fields after clearing its rows. Because the
' connection, command, SQL text and tables are fields, calls on one instance share them, and a
' later read refills a table that an earlier call returned.
Imports System.Data.sqlclient
Public Class Maquina
    Dim funcion As New Funcion.Funcion
    Dim Auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Dim sqlc As sqlclient.SqlConnection
    Dim cmd As sqlclient.SqlCommand
    Dim myTrans As sqlclient.SqlTransaction
    Dim sql As String
    'variable de parametros recuperar codigos 
    Dim dtCodigo As New DataTable("CODIGO")
    'variable de parametros recuperar descripcion nombre
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    'variable de guardar descripcion de los tipos de maquinas
    Dim dtTipo As New DataTable("TIPO")
    Dim dr As sqlclient.SqlDataReader
    Dim da As sqlclient.SqlDataAdapter
    Dim ds As DataSet
    Dim dt As New DataTable
    ''' <summary>
    ''' The connection is created empty here. Every method passes it to ser.Abrir before use and to
    ''' ser.Cerrar in its Finally block.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    Public Function Insertar(ByVal Codigo_Ip As String, ByVal Descripcion_Pc As String, _
           ByVal Nombre_Pc As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, _
           ByVal Codigo_Sucursal As Long, ByVal Chica As String) As Boolean
        ' Stays False unless the commit line is reached.
        Insertar = False
        ser.Abrir(sqlc)
        ' The transaction name must match the name passed to Rollback in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMaquina")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DECLARE @CODIGO AS VARCHAR(20) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODMAQUINA),0) + 1 FROM MAQUINA WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO MAQUINA(CODMAQUINA, CODUSUARIO, CODEMPRESA,CODSUCURSAL, NUMMAQUINA, DESMAQUINA, " & _
                  "TIPOMAQUINA, FECGRA, CHICA) "
            ' The numeric codes are Long values concatenated into the text. The text fields go in
            ' as parameters: Codigo_Ip becomes NUMMAQUINA, Nombre_Pc becomes DESMAQUINA and
            ' Descripcion_Pc becomes TIPOMAQUINA.
            sql = sql + "VALUES (@CODIGO, " & Codigo_De_Usuario & ", " & Codigo_De_Empresa & ", " & Codigo_Sucursal & ", " & _
            "@NUMMAQUINA, " & _
            "@DESMAQUINA, @TIPOMAQUINA, GETDATE(), @CHICA)"
            ' The command object is reused by every method, so parameters left over from an
            ' earlier call are removed first.
            cmd.Parameters.Clear()
            ' If(x, "") replaces a Nothing argument with an empty string, so every placeholder
            ' gets a value.
            cmd.Parameters.AddWithValue("@NUMMAQUINA", If(Codigo_Ip, ""))
            cmd.Parameters.AddWithValue("@DESMAQUINA", If(Nombre_Pc, ""))
            cmd.Parameters.AddWithValue("@TIPOMAQUINA", If(Descripcion_Pc, ""))
            cmd.Parameters.AddWithValue("@CHICA", If(Chica, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit row is written through the same cmd, so it joins this transaction. If the
            ' audit write throws, the machine insert is rolled back too. The three numeric flags
            ' are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            Auditoria.InsertarTabla("Habilitar Maquina", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_De_Empresa), "Numero de maquina:" & Codigo_Ip & " Nombre maquina: " & Nombre_Pc & " Tipo: " & Descripcion_Pc, 1, 0, 0, Codigo_De_Usuario, Codigo_De_Empresa, cmd)
            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            Try
                ' Returns False whether the rollback succeeds or fails with a SqlException.
                myTrans.Rollback("InsertarMaquina")
            Catch exRollback As SqlException
                If myTrans.Connection Is Nothing Then
                Else : Return (False)
                End If
            End Try
            Return (False)
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Eliminar(ByVal Codigo_De_Pc As String, ByVal codSucursal As Long, ByVal Nombre_PC As String, ByVal Descripcion_PC As String, ByVal usucodigo As Long, ByVal codEmpresa As Long) As Boolean
        Eliminar = False
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarMaquina")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Removes every row with this machine number in the given branch and company. When no
            ' row matches, the method still audits, commits and returns True.
            sql = "DELETE FROM MAQUINA " & _
                  "WHERE NUMMAQUINA = @NUMMAQUINA " & _
                  "AND CODSUCURSAL = " & codSucursal & " AND CODEMPRESA = " & codEmpresa & " "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMMAQUINA", If(Codigo_De_Pc, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' As in Insertar, the audit shares the command and transaction, so a failed audit
            ' undoes the delete.
            Auditoria.InsertarTabla("Habilitar Maquina", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), "Numero de maquina:" & Codigo_De_Pc & " Nombre: " & Nombre_PC & " tipo: " & Descripcion_PC, 0, 0, 1, usucodigo, codEmpresa, cmd)
            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMaquina")
            Catch exRollback As SqlException
                If myTrans.Connection Is Nothing Then
                Else : Return (False)
                End If
            End Try
            Return (False)
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Modificar(ByVal Codigo_De_Pc As String, ByVal Nombre_De_Pc As String, ByVal Descripcion_De_Pc As String, _
            ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, ByVal Codigo_Sucursal As Long, _
            ByVal Chica As String) As Boolean
        Modificar = False
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMaquina")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' CODSUCURSAL is set to the same value the WHERE clause filters on, so this update
            ' never moves a machine to another branch. When no row matches, the result is still
            ' True.
            sql = "UPDATE MAQUINA SET TIPOMAQUINA = " & _
                  "@TIPOMAQUINA, DESMAQUINA = @DESMAQUINA, " & _
                  "CODUSUARIO = " & Codigo_De_Usuario & ", " & _
                  " CODSUCURSAL = " & Codigo_Sucursal & ", FECGRA = GETDATE (), CHICA = @CHICA  WHERE NUMMAQUINA = @NUMMAQUINA" & _
                  " and CODSUCURSAL = " & Codigo_Sucursal & " and CodEmpresa = " & Codigo_De_Empresa & " "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@TIPOMAQUINA", If(Descripcion_De_Pc, ""))
            cmd.Parameters.AddWithValue("@DESMAQUINA", If(Nombre_De_Pc, ""))
            cmd.Parameters.AddWithValue("@CHICA", If(Chica, ""))
            cmd.Parameters.AddWithValue("@NUMMAQUINA", If(Codigo_De_Pc, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit text is built from the arguments rather than from the stored row.
            Auditoria.InsertarTabla("Habilitar Maquina", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_De_Empresa), "Numerom de maquina:" & Codigo_De_Pc & " Nombre maquina: " & Nombre_De_Pc & " Tipo: " & Descripcion_De_Pc, 0, 1, 0, Codigo_De_Usuario, Codigo_De_Empresa, cmd)
            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            ' Unlike Insertar and Eliminar, this method shows the full exception text to the user
            ' before rolling back.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarMaquina")
            Catch exRollback As SqlException
                If myTrans.Connection Is Nothing Then
                Else : Return (False)
                End If
            End Try
            Return (False)
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataTable
        ' Clearing only the rows keeps the columns from the previous fill. The caller gets back
        ' the same table instance each time.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Rows come grouped by branch, then by trimmed machine number, with the company code
        ' concatenated as a number.
        sql = "SELECT CODMAQUINA, RTRIM(NUMMAQUINA) AS NUMMAQUINA, CODSUCURSAL, CODEMPRESA FROM MAQUINA WHERE CODEMPRESA = " & Codigo_De_Empresa & " ORDER BY CODSUCURSAL, NUMMAQUINA"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New sqlclient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            ' On error the message is shown and the table is returned empty.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCodigo)
    End Function
    Public Function DsRecorrerDescripcion(ByVal codSucursal As Long, ByVal Codigo_De_Pc As String, ByVal Codigo_De_Empresa As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The inner joins drop any machine whose branch or machine type has no matching row for
        ' the same company. Such a machine yields an empty table, just as a machine number that
        ' does not exist would.
        sql = "SELECT RTRIM(M.NUMMAQUINA) AS NUMMAQUINA, RTRIM(M.DESMAQUINA) AS NOMBRE, " & _
              "ISNULL(M.CODSUCURSAL,0) AS CODSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, M.TIPOMAQUINA, T.DESTIPO " & _
              "FROM MAQUINA M INNER JOIN SUCURSAL S " & _
              "ON M.CODSUCURSAL = S.CODSUCURSAL AND S.CODEMPRESA = M.CODEMPRESA " & _
              "INNER JOIN TIPOMAQUINA T ON T.CODTIPO = M.TIPOMAQUINA AND T.CODEMPRESA = M.CODEMPRESA " & _
              "WHERE M.NUMMAQUINA = @NUMMAQUINA " & _
              "AND M.CODSUCURSAL = " & codSucursal & " AND M.CODEMPRESA = " & Codigo_De_Empresa & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing machine number is sent as an empty string, which matches no row unless one
            ' is stored empty.
            cmd.Parameters.AddWithValue("@NUMMAQUINA", If(Codigo_De_Pc, ""))
            da = New sqlclient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtDescripcion)
    End Function
    Public Function Tipo(ByVal codEmpresa As Long) As DataTable
        dtTipo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Returns type descriptions and codes for one company, sorted by description, for use as a
        ' lookup list.
        sql = "SELECT RTRIM(T.DESTIPO) AS DESCRIPCION, T.CODTIPO AS CODIGO " & _
        "FROM TIPOMAQUINA T WHERE T.CODEMPRESA = " & codEmpresa & " ORDER BY T.DESTIPO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New sqlclient.SqlDataAdapter(cmd)
            ' Any failure here is silently ignored, and the caller receives an empty table.
            da.Fill(dtTipo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtTipo)
    End Function
End Class
