' Inserts, updates, deletes and reads rows of the GASTOCOMPRA table, opening a connection through
' ABD at the start of each method and closing it with Cerrar before returning. Insertar works out
' the next CODGASTO itself before inserting. The two read methods return DataSets: first the codes
' belonging to a company, then the user, description and number for one code. The write methods
' show any database error in a message box and return False. The connection, command, adapter and
' DataSet fields are reused by every call.
Imports System.Data.SqlClient
Imports Funcion
Imports BD

Public Class GastosCompras
    Dim sql As String
    Dim ser As New ABD
    Dim max As New Funcion.Funcion
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date
    'FUNCIONES

    Function Insertar(ByVal codUsuario As Integer, _
                      ByVal codEmpresa As String, _
                      ByVal numGasto As String, _
                      ByVal desGasto As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim maxCodigo As Long
        ' A zero result from MaximoMas1 is replaced with 1, so the first key written is never 0.
        maxCodigo = max.MaximoMas1("CODGASTO", "GASTOCOMPRA", cnn)
        If maxCodigo = 0 Then
            maxCodigo = 1
        End If
        Try
            sql = ""
            ' The key and user id are integers joined into the SQL text. The string values go in
            ' as parameters, and a Nothing value is stored as an empty string through If(x, "").
            sql = "INSERT INTO GASTOCOMPRA(CODGASTO, CODUSUARIO, CODEMPRESA, NUMGASTO, DESGASTO) " & _
                        "VALUES(" & maxCodigo & ", " & _
                                    codUsuario & ", @codEmpresa, @numGasto, @desGasto)"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codEmpresa", codEmpresa)
            cmd.Parameters.AddWithValue("@numGasto", If(numGasto, ""))
            cmd.Parameters.AddWithValue("@desGasto", If(desGasto, ""))
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Insertar = False
            ' Exit Function inside Catch still runs Finally, so the connection is closed on
            ' failure too. The line that sets True is reached only when the insert succeeded.
            Exit Function
        Finally
            ser.Cerrar(cnn)
        End Try
        Insertar = True
    End Function

    Function Eliminar(ByVal codigo As String) As Boolean
        cnn = ser.Abrir()
        sql = ""
        Try
            sql = "DELETE FROM GASTOCOMPRA WHERE CODGASTO = @codigo"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codigo", codigo)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Eliminar = False
            Exit Function
        Finally
            ser.Cerrar(cnn)
        End Try
        Eliminar = True
    End Function


    Function Modificar(ByVal codGasto As Integer, _
                       ByVal codUsuario As Integer, _
                       ByVal numGasto As String, _
                       ByVal desGasto As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Try
            sql = ""
            ' Only CODUSUARIO and DESGASTO are changed. CODEMPRESA and NUMGASTO keep their stored
            ' values.
            sql = "UPDATE GASTOCOMPRA SET CODUSUARIO = " & codUsuario & ", DESGASTO = @desGasto" & _
                    " WHERE CODGASTO = " & codGasto & ""
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@desGasto", If(desGasto, ""))
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Modificar = False
            Exit Function
        Finally
            ser.Cerrar(cnn)
        End Try
        Modificar = True
    End Function

    Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' There is no ORDER BY, so the codes come back in whatever order the server returns them.
        da = New SqlDataAdapter("SELECT CODGASTO FROM GASTOCOMPRA WHERE CODEMPRESA = " & cod_empresa & "" + "", cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' RTRIM drops trailing blanks, so a value stored as 'A12   ' comes back as 'A12'. The
        ' aliases keep the original column names for callers.
        da = New SqlDataAdapter("SELECT CODUSUARIO, RTRIM(DESGASTO) AS DESGASTO, RTRIM(NUMGASTO) AS NUMGASTO FROM GASTOCOMPRA WHERE CODGASTO = " & codigo_de_busqueda & " " & _
                                "AND CODEMPRESA = " & cod_empresa & " ", cnn)
        Try
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        ' When Fill fails, the message is shown and the DataSet is still returned, possibly with
        ' no tables. Callers should check the table and row count before reading.
        Return ds
    End Function

End Class
