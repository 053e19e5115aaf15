' Reads and writes MAQUINACLIENTE rows, which link a client code to a machine code within a
' company, and loads related client, machine, branch and state data into DataTables. Each write
' method opens the shared connection, starts a named ReadCommitted transaction, runs one
' statement, and hands the same command to Auditoria.InsertarTabla before committing. On any error
' it rolls back and returns False. Read methods fill DataTables kept as fields and return those
' same objects. All methods share one SqlCommand and one SqlConnection, opened at the start of
' each call and closed in its Finally block.
Imports BD.ABD
Imports System.Data.SqlClient

Public Class MaquinaCliente
    Dim funcion As New Funcion.Funcion
    Dim Auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Dim sql As String
    ''' <summary>
    ''' Filled and returned by DsRecorrerCodigo; its rows are cleared on each call, so a table a
    ''' caller kept from an earlier call changes as well.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Filled and returned by DsRecorrerDescripcion, with the same reuse as dtCodigo.
    ''' </summary>
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    ''' <summary>
    ''' Shared by CargarDetPc and CargarMaquinaCliente; Rows.Clear keeps the columns, so once both
    ''' have run the table carries the columns of both queries.
    ''' </summary>
    Dim dt As New DataTable("Resultado")
    ''' <summary>
    ''' One command serves every method; each call resets Connection and CommandText, so calls on
    ''' one instance must not overlap.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim sqlc As New SqlConnection()
    ''' <summary>
    ''' Set by each write method before its Try, so the Catch can roll it back.
    ''' </summary>
    Dim myTrans As SqlTransaction

    '********************************************* INSERTAR LOS DATOS DEL DETALLE MAQUINA CLIENTE ****************************************
    Public Function Insertar(ByVal Codigo_Empresa As Int64, ByVal Codigo_Sucursal As Int64, ByVal CodCliente As String, ByVal CodMaquina As Int64, ByVal Estado As String, ByVal Observacion As String, ByVal Codigo_Usuario As Int64) As Boolean

        ' BeginTransaction needs an open connection, so Abrir must come first.
        ser.Abrir(sqlc)
        ' This name is the one Rollback uses below; change both together.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMaquinaDet")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The Int64 codes go straight into the text and the strings go as parameters; GETDATE
            ' stamps FECGRA with the server clock, and Codigo_Sucursal is not stored in the row.
            sql = "INSERT INTO MAQUINACLIENTE(CODCLIENTE, CODMAQUINA, CODESTADO, OBSERVACION, CODUSUARIO, CODEMPRESA, FECGRA) VALUES( @CodCliente, " & CodMaquina & ", @Estado, @Observacion, " & Codigo_Usuario & ", " & Codigo_Empresa & ", GETDATE()) "
            cmd.Parameters.Clear()
            ' If turns Nothing into an empty string, so every parameter carries a value.
            cmd.Parameters.AddWithValue("@CodCliente", If(CodCliente, ""))
            cmd.Parameters.AddWithValue("@Estado", If(Estado, ""))
            cmd.Parameters.AddWithValue("@Observacion", If(Observacion, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Parameters are cleared before cmd, still bound to myTrans, is handed to the audit
            ' call.
            cmd.Parameters.Clear()
            ' Codigo_Sucursal is used only to look up the branch description for the audit text;
            ' the numeric flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            Auditoria.InsertarTabla("Maquina por Cliente", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Numero de maquina:" & CodMaquina, 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Whether or not this rollback throws a SqlException, the caller receives False.
                myTrans.Rollback("InsertarMaquinaDet")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after Commit or Rollback alike, so the connection is closed on every path that
            ' reaches the Try.
            ser.Cerrar(sqlc)
        End Try
    End Function
    '********************************************* SI EXISTE EL CODIGO EN MAQUINA CLIENTE *************************************
    Public Function ExisteDetPc(ByVal Codigo_Ip As String, ByVal Codigo_Sucursal As Int64, ByVal Codigo_Empresa As Int64, ByVal Codigo_Comprobante As Int64) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        ' The CASE turns the count into text, for example 0 matching rows gives 'False' and 3 give
        ' 'True'; one @Codigo_Ip parameter serves both subqueries.
        sql = "select case when " & _
         "(SELECT count(*) as cantidad FROM MAQUINACLIENTE " & _
         "where CODCLIENTE = @Codigo_Ip and CODMAQUINA = " & Codigo_Comprobante & ") <= 0  then 'False' when " & _
         "(SELECT count(*) as cantidad FROM MAQUINACLIENTE " & _
         "where CODCLIENTE = @Codigo_Ip and CODMAQUINA = " & Codigo_Comprobante & ") > 0  then 'True' end as Existe "

        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Codigo_Ip", If(Codigo_Ip, ""))
            cmd.CommandText = sql
            cmd.Connection = sqlc
            dr = cmd.ExecuteReader
            Try
                ' The query has no FROM, so it always returns exactly one row to read.
                dr.Read()
                ' If reading or comparing throws, the empty Catch swallows it and the function
                ' ends without Return, giving the default False.
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch
            Finally
                ' The reader is closed before the outer Finally closes the connection.
                dr.Close()
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    '************************************************* ELIMINAR MAQUINA CLIENTE ******************************************
    Public Function Eliminar(ByVal Codigo_Usuario As Int64, ByVal Codigo_Empresa As Int64, ByVal Codigo_Sucursal As Int64, ByVal CodCliente As String, ByVal CodMaquina As Int64) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarMaquinaDet")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Deletes every row for the client and machine pair; zero matches still commits and
            ' returns True.
            sql = "DELETE FROM MAQUINACLIENTE WHERE CODCLIENTE = @CodCliente AND CODMAQUINA = " & CodMaquina & " "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodCliente", If(CodCliente, ""))
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The flags 0,0,1 mark this audit entry apart from Insertar and Modificar.
            Auditoria.InsertarTabla("Maquina por Cliente", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Numero de maquina:" & CodMaquina, 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMaquinaDet")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    '************************************************* MODIFICAR MAQUINA CLIENTE *****************************************
    Public Function Modificar(ByVal Codigo_Empresa As Int64, ByVal Codigo_Sucursal As Int64, ByVal CodCliente As String, ByVal CodMaquina As Int64, ByVal Estado As String, ByVal Observacion As String, ByVal Codigo_Usuario As Int64) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMaquinaDet")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' CODMAQUINA is set to the same value it is matched on, so only CODESTADO and
            ' OBSERVACION change; zero matching rows still returns True.
            sql = "UPDATE MAQUINACLIENTE SET CODMAQUINA = " & CodMaquina & ", CODESTADO = @Estado, OBSERVACION = @Observacion WHERE CODCLIENTE = @CodCliente AND CODMAQUINA = " & CodMaquina
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Estado", If(Estado, ""))
            cmd.Parameters.AddWithValue("@Observacion", If(Observacion, ""))
            cmd.Parameters.AddWithValue("@CodCliente", If(CodCliente, ""))
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Maquina por Cliente", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Numero de maquina:" & CodMaquina, 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarMaquinaDet")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' The dialog is modal and is shown after the rollback, so no transaction stays open
            ' while it is up.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    '************************************************* CARGA EN LA GRILLA EN MAQUINA CLIENTE *****************************************
    Public Function CargarDetPc(ByVal Codigo_empresa As Int64, ByVal CodCliente As String, ByVal Codigo_Sucursal As Int64) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Inner joins drop any link whose client, state or machine row is absent, and the branch
        ' filter uses the machine's CODSUCURSAL.
        sql = "SELECT MC.CODCLIENTE, C.NUMCLIENTE, C.APELLIDO, C.NOMBRE, C.RUC, MC.CODMAQUINA, M.NUMMAQUINA AS NUMERO, M.DESMAQUINA, MC.CODESTADO, E.DESCRIPCION, E.NUMESTADO, MC.OBSERVACION FROM MAQUINACLIENTE MC INNER JOIN CLIENTES C ON C.CODCLIENTE = MC.CODCLIENTE INNER JOIN ESTADOMAQUINA E ON E.CODESTADO = MC.CODESTADO INNER JOIN MAQUINA M ON M.CODMAQUINA = MC.CODMAQUINA WHERE MC.CODEMPRESA = " & Codigo_empresa & " AND M.CODSUCURSAL = " & Codigo_Sucursal & "  AND MC.CODCLIENTE = @CodCliente "
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodCliente", If(CodCliente, ""))
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fill appends to dt, which is why its rows were cleared first.
            da.Fill(dt)
        Catch ex As Exception
            ' After the message the table is returned with whatever rows were loaded before the
            ' error.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    '************************************************* RECORRER CODIGO *****************************************
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Int64) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' RTRIM removes trailing padding; a client code appears once per linked machine.
        sql = "SELECT RTRIM(CODCLIENTE) AS CODCLIENTE FROM MAQUINACLIENTE WHERE CODEMPRESA = " & Codigo_De_Empresa
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    '************************************************* RECORRER DESCRIPCION *****************************************
    Public Function DsRecorrerDescripcion(ByVal codSucursal As Int64, ByVal Codigo_De_Pc As String, ByVal Codigo_De_Empresa As Int64) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        ' Codigo_De_Pc is matched against NUMMAQUINA, not CODMAQUINA, and both joins also match on
        ' company.
        sql = "SELECT RTRIM(M.NUMMAQUINA) AS NUMMAQUINA, RTRIM(M.DESMAQUINA) AS NOMBRE, ISNULL(M.CODSUCURSAL,0) AS CODSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, M.TIPOMAQUINA, T.DESTIPO FROM MAQUINA M INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL AND S.CODEMPRESA = M.CODEMPRESA INNER JOIN TIPOMAQUINA T ON T.CODTIPO = M.TIPOMAQUINA AND T.CODEMPRESA = M.CODEMPRESA WHERE M.NUMMAQUINA = @Codigo_De_Pc AND M.CODSUCURSAL = " & codSucursal & " AND M.CODEMPRESA = " & Codigo_De_Empresa & " "
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Codigo_De_Pc", If(Codigo_De_Pc, ""))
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

    '************************************************* CARGA MAQUINA CLIENTE PARA TICKET *****************************************
    Public Function CargarMaquinaCliente(ByVal Codigo_empresa As Int64, ByVal CodCliente As String, ByVal Codigo_Sucursal As Int64) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Columns come in eight ACT, ANT, CAN groups, with REAL only in the first. ACT and CAN are
        ' constant 0, and ANT reads a stored MAQUINACLIENTE column with NULL shown as 0. Each
        ' group's aliases end in zero to seven ChrW(160) no-break spaces, for example ANT, then
        ' ANT with one, then ANT with two, so the DataTable gets distinct column names that look
        ' alike.
        sql = "SELECT MC.NUMMAQUINA AS NRO, M.NUMMAQUINA AS COD, 0 AS ACT, " &
        "ISNULL(MC.CORTOAC,0) AS ANT, 0 AS CAN, 0 AS REAL, 0 AS 'ACT" & ChrW(160) & "', " &
        "ISNULL(MC.LARGOAC,0) AS 'ANT" & ChrW(160) & "', 0 AS 'CAN" & ChrW(160) & "', 0 AS 'ACT" & StrDup(2, ChrW(160)) & "', " &
        "ISNULL(MC.CORTADOAC,0) AS 'ANT" & StrDup(2, ChrW(160)) & "', 0 AS 'CAN" & StrDup(2, ChrW(160)) & "', 0 AS 'ACT" & StrDup(3, ChrW(160)) & "', " &
        "ISNULL(MC.CLECHEAC,0) AS 'ANT" & StrDup(3, ChrW(160)) & "', 0 AS 'CAN" & StrDup(3, ChrW(160)) & "', 0 AS 'ACT" & StrDup(4, ChrW(160)) & "', " &
        "ISNULL(MC.CAPUAC,0) AS 'ANT" & StrDup(4, ChrW(160)) & "', 0 AS 'CAN" & StrDup(4, ChrW(160)) & "', 0 AS 'ACT" & StrDup(5, ChrW(160)) & "', " &
        "ISNULL(MC.CHOCOAC,0) AS 'ANT" & StrDup(5, ChrW(160)) & "', 0 AS 'CAN" & StrDup(5, ChrW(160)) & "', 0 AS 'ACT" & StrDup(6, ChrW(160)) & "', " &
        "ISNULL(MC.SOLAAC,0) AS 'ANT" & StrDup(6, ChrW(160)) & "', 0 AS 'CAN" & StrDup(6, ChrW(160)) & "', 0 AS 'ACT" & StrDup(7, ChrW(160)) & "', " &
        "ISNULL(MC.COCIDOAC,0) AS 'ANT" & StrDup(7, ChrW(160)) & "', 0 AS 'CAN" & StrDup(7, ChrW(160)) & "' " &
        "/*, MC.CODCLIENTE*/, MC.OBSERVACION, E.DESCRIPCION FROM " &
        "MAQUINACLIENTE MC INNER JOIN CLIENTES C ON C.CODCLIENTE = MC.CODCLIENTE " &
        "INNER JOIN ESTADOMAQUINA E ON E.CODESTADO = MC.CODESTADO " &
        "INNER JOIN MAQUINA M ON M.CODMAQUINA = MC.CODMAQUINA " &
        "WHERE MC.CODEMPRESA = " & Codigo_empresa & " AND M.CODSUCURSAL = " & Codigo_Sucursal & "  AND MC.CODCLIENTE = @CodCliente " &
        "ORDER BY CAST(MC.NUMMAQUINA AS NUMERIC)"
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodCliente", If(CodCliente, ""))
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fill appends to the shared dt, which was cleared above.
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

End Class
