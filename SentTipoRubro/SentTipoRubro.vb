' Keeps the TIPORUBRO rows of each company: it inserts them under a newly computed code, updates
' and deletes them, returns them as DataSets, and finds the highest numeric NUMTIPORUBRO. Each
' method gets its connection from ser.Abrir, runs one command and closes the connection in a
' Finally block. The connection, command, adapter and DataSet are fields that every call
' overwrites. Insertar and Modificar share two rules: a priority of 1 triggers the
' ExistePrioridad/EstablerPrioridad calls before the write, and a codIVA of "0" is stored as
' database NULL.
Imports System.Data.SqlClient

Public Class SentTipoRubro
    Dim ser As New BD.ABD
    Dim sentFuncion As New Funcion.Funcion()
    Dim sql As String
    Dim cmd As New SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim codTipoRubroGuardado As Long
    Dim sqlc As New SqlConnection
    Dim strFecha As String
    ''' <summary>
    ''' Culture used only to parse the current time into b before it is saved as FECGRA.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As DateTime
    Dim b As Date
    Dim myTrans As System.Data.SqlClient.SqlTransaction
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDatos As New DataTable("DATOS")
    Dim sentFuncion2 As New Funcion.Cadenas()

    Public Sub New()
        ser = New BD.ABD
    End Sub

    Public Function Insertar(ByVal CODTIPORUBRO As Long, ByVal codusuario As Long, ByVal codempresa As Long,  ByVal NUMTIPORUBRO As String, ByVal DESTIPORUBRO As String, ByVal prioridad As Long, codIVA As String) As Long

        cnn = New SqlConnection
        cnn = ser.Abrir
        Try
        ' The code passed in is always replaced by what MaximoMas1 computes from the CODTIPORUBRO
        ' column of TIPORUBRO, so the argument's value never reaches the database.
        CODTIPORUBRO = sentFuncion.MaximoMas1("CODTIPORUBRO", "TIPORUBRO", cnn)

        'Long
        If CODTIPORUBRO = 0 Then
            ' A result of 0 becomes 1, so a valid key is never 0 and the 0 returned on failure
            ' stays distinguishable.
            CODTIPORUBRO = 1
        End If
        'String
        b = DateTime.Parse(Now, formato)
        strFecha = b

        ' EstablerPrioridad runs before the INSERT, so whatever it writes with the value 0 is done
        ' before this row exists.
        If prioridad = 1 Then
            If (sentFuncion.ExistePrioridad("TIPORUBRO", "CODTIPORUBRO", codempresa, "codempresa", "prioridad")) Then
                sentFuncion.EstablerPrioridad("TIPORUBRO", codusuario, codempresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        If codIVA = "0" Then
            codIVA = "NULL"
        End If

        Try
            sql = ""


            ' The numeric values are embedded as quoted literals, while the text fields, date and
            ' IVA go in as parameters.
            sql = "INSERT INTO TIPORUBRO(CODTIPORUBRO, CODUSUARIO, CODEMPRESA, " & _
                    " NUMTIPORUBRO, DESTIPORUBRO, PRIORIDAD, FECGRA, codIVA) " & _
                    " VALUES ('" & CODTIPORUBRO & "', '" & codusuario & "', '" & codempresa & "', " & _
                    " @NUMTIPORUBRO, @DESTIPORUBRO, '" & prioridad & "', " & _
                    " @FECGRA, @CODIVA)"


            cmd = New SqlCommand(sql, cnn)
            ' If(x, "") turns Nothing into an empty string, so the parameter always has a value.
            cmd.Parameters.AddWithValue("@NUMTIPORUBRO", If(NUMTIPORUBRO, ""))
            cmd.Parameters.AddWithValue("@DESTIPORUBRO", If(DESTIPORUBRO, ""))
            cmd.Parameters.AddWithValue("@FECGRA", strFecha)
            cmd.Parameters.AddWithValue("@CODIVA", If(codIVA = "NULL", DBNull.Value, CObj(codIVA)))
            cmd.ExecuteNonQuery()
        Catch
            ' An INSERT failure returns 0. A failure inside MaximoMas1 or the priority calls is
            ' not caught and reaches the caller, with the outer Finally still closing the
            ' connection.
            Return 0
        Finally
            cnn.Close()
        End Try
        Finally
            cnn.Close()
        End Try
        Return CODTIPORUBRO
    End Function

    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean
        'SqlConnection
        cnn = ser.Abrir
        'String
        sql = ""
        Try

            sql = "DELETE FROM TIPORUBRO WHERE CODTIPORUBRO = @CODTIPORUBRO"
            cmd = New SqlCommand(sql, cnn)
            ' The key is trimmed before binding. The method returns True even when no row matched,
            ' because the affected-row count is not checked.
            cmd.Parameters.AddWithValue("@CODTIPORUBRO", valor_de_la_clave_primaria.Trim)
            cmd.ExecuteNonQuery()

        Catch
            Return False
        Finally
            cnn.Close()
        End Try
        Return True
    End Function
    Public Function Modificar(ByVal CODTIPORUBRO As Long, ByVal codusuario As Long, ByVal codempresa As Long, ByVal NUMTIPORUBRO As String, ByVal DESTIPORUBRO As String, ByVal prioridad As Long, codIVA As String) As Boolean
        'SqlConnection
        cnn = New SqlConnection
        cnn = ser.Abrir
        'String

        b = DateTime.Parse(Now, formato)
        strFecha = b

        If prioridad = 1 Then
            If (sentFuncion.ExistePrioridad("TIPORUBRO", "CODTIPORUBRO", codempresa, "codempresa", "prioridad")) Then
                sentFuncion.EstablerPrioridad("TIPORUBRO", codusuario, codempresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        If codIVA = "0" Then
            codIVA = "NULL"
        End If

        Try
            sql = ""
            ' CODTIPORUBRO appears in both SET and WHERE, so the key is rewritten with its own
            ' value and never changes.
            sql = "UPDATE TIPORUBRO SET CODTIPORUBRO ='" & CODTIPORUBRO & "', " & _
                    " codusuario = '" & codusuario & "', codempresa = '" & codempresa & " ', " & _
                    " NUMTIPORUBRO = @NUMTIPORUBRO, DESTIPORUBRO = @DESTIPORUBRO , " & _
                    " prioridad = '" & prioridad & " ', FECGRA = @FECGRA, " & _
                    " codIVA = @CODIVA " & _
                    " WHERE CODTIPORUBRO ='" & CODTIPORUBRO & "'"
            cmd = New SqlCommand(sql, cnn)
            ' A space is appended to both text fields, and Nothing becomes " ".
            ' DsRecorrerDescripcion and ComBoCentroDeCostos rtrim these columns, so readers do not
            ' see the space.
            cmd.Parameters.AddWithValue("@NUMTIPORUBRO", NUMTIPORUBRO & " ")
            cmd.Parameters.AddWithValue("@DESTIPORUBRO", DESTIPORUBRO & " ")
            cmd.Parameters.AddWithValue("@FECGRA", strFecha)
            cmd.Parameters.AddWithValue("@CODIVA", If(codIVA = "NULL", DBNull.Value, CObj(codIVA)))
            cmd.ExecuteNonQuery()
        Catch
            Return False
        Finally
            cnn.Close()
        End Try
        Return True
    End Function
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        'SqlConnection
        cnn = New SqlConnection
        cnn = ser.Abrir
        'SqlDataAdapter
        da = New SqlDataAdapter
        ' Returns only the codes of the given company, with one row per rubro.
        da = New SqlDataAdapter("SELECT CODTIPORUBRO FROM TIPORUBRO WHERE CODEMPRESA = " & codigo_empresa & "", cnn)
        'DataSet
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        'SqlConnection
        cnn = New SqlConnection
        cnn = ser.Abrir
        'SqlDataAdapter
        da = New SqlDataAdapter
        ' The LEFT JOIN keeps rubros without IVA. For them the IVA text columns come back as ''
        ' and CODIVA as 0, which is the same "0" that Insertar and Modificar turn back into NULL.
        da = New SqlDataAdapter("SELECT T.CODTIPORUBRO, T.codusuario, T.codempresa, " & _
        " rtrim(T.NUMTIPORUBRO) as NUMTIPORUBRO, rtrim(T.DESTIPORUBRO) as DESTIPORUBRO, " & _
        " ISNULL(rtrim(I.DESIVA),'') as DESIVA, ISNULL(rtrim(I.NUMIVA),'') as NUMIVA, " & _
        " ISNULL(rtrim(T.CODIVA),0) as CODIVA, " & _
        " T.prioridad, T.fecgra" & _
        " FROM TIPORUBRO T" & _
        " LEFT JOIN IVA I ON T.CODIVA = I.CODIVA" & _
        " WHERE T.CODTIPORUBRO = " & codigo_de_busqueda & " AND T.codempresa = " & codigo_empresa & "", cnn)
        'Dataset
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function
    Public Function ComBoCentroDeCostos(ByVal Codigo_De_Empresa As Integer) As DataSet
        'SqlConnection
        cnn = New SqlConnection
        cnn = ser.Abrir
        'SqlDataAdapter
        da = New SqlDataAdapter
        'String
        sql = ""
        sql = "SELECT CODTIPORUBRO, RTRIM(NUMTIPORUBRO) AS NUMTIPORUBRO, " & _
        " RTRIM(DESTIPORUBRO) AS DESTIPORUBRO FROM TIPORUBRO " & _
        " WHERE CODEMPRESA = " & Codigo_De_Empresa & " "
        da = New SqlDataAdapter(sql, cnn)
        'DataSet
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ' The connection is passed to ser.Cerrar and then closed directly as well.
            ser.Cerrar(cnn)
            cnn.Close()
        End Try
        Return ds
    End Function
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        'SqlConnection
        ser.Abrir(sqlc)
        'String
        sql = ""
        ' Only values that ISNUMERIC accepts are cast. For example, with "7", "12" and "A3" the
        ' result is 12, and with no numeric values it is 0.
        sql = "SELECT ISNULL(MAX(CAST(NUMTIPORUBRO AS NUMERIC(10))), 0) AS ULTIMO FROM TIPORUBRO " & _
            " WHERE ISNUMERIC(NUMTIPORUBRO) = 1 AND CODEMPRESA = " & codEmpresa & ""

        Dim valor As Long
        Try
            'Asociammos el comando con la conexión
            cmd.Connection = sqlc
            'Asociammos el script a emplear
            cmd.CommandText = sql
            'Ejecutamos el comando
            dr = cmd.ExecuteReader()
            'Recorremos el datareader para visualizar los datos

            While dr.Read()

                ' The query yields a single row, so the loop assigns valor once. The Long is
                ' returned through the String return type.
                valor = dr("ULTIMO")


            End While

        Catch e As Exception
            ' The exception is rethrown unchanged, and the Finally block still closes the reader,
            ' when one was opened, and releases sqlc.
            Throw
        Finally
            '  Si hemos ejecuado el DataReader entonces ciérralo
            If dr IsNot Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
        ' An error is passed on to the caller.
        Return valor
    End Function
End Class
