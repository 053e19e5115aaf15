' Data access for the TIPOCLIENTE table: one method each to insert, delete, update, list codes by
' company, read one row and fill a combo table. Each method opens a connection with ser.Abrir,
' runs one statement and closes it with ser.Cerrar in a Finally block. The connection, command,
' adapter and result fields are overwritten on every call, so one instance should not be used by
' overlapping calls. Errors are handled differently per method: Insertar and the DsRecorrer
' methods let exceptions through, Eliminar and Modificar return False, and CargarComboTipoCliente
' shows a message box.
Imports System.Data.SqlClient
Imports System
Imports BD.ABD
Public Class TipoCliente
    Dim sql As String
    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim strFecha As String
    Dim formato As New Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date
    Dim dt As DataTable

    Function Insertar(ByVal codTipoCliente As Integer, ByVal codUsuario As Integer, _
        ByVal codEmpresa As String, ByVal numTipoCliente As String, ByVal desTipoCliente As String) As Integer
        cnn = New SqlConnection
        cnn = ser.Abrir()
        ' The codTipoCliente argument is ignored and replaced by the value from max.MaximoMas1.
        ' The method returns the key actually used, so callers must read it from the return value.
        codTipoCliente = max.MaximoMas1("CODTIPOCLIENTE", "TIPOCLIENTE", cnn)
        ' If MaximoMas1 returns 0, the first key becomes 1.
        If codTipoCliente = 0 Then
            codTipoCliente = 1
        End If
        ' FECGRA gets the current time, converted to a string and sent as text.
        b = Date.Parse(Now, formato)
        strFecha = b
        Try
            sql = ""
            sql = "INSERT INTO TIPOCLIENTE(CODTIPOCLIENTE, CODUSUARIO, CODEMPRESA, NUMTIPOCLIENTE, " & _
                "DESTIPOCLIENTE, FECGRA) VALUES(@CODTIPOCLIENTE, @CODUSUARIO, " & _
                "@CODEMPRESA, @NUMTIPOCLIENTE, @DESTIPOCLIENTE, @FECGRA)"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", CStr(codTipoCliente))
            cmd.Parameters.AddWithValue("@CODUSUARIO", CStr(codUsuario))
            ' If converts a Nothing argument to an empty string, so Nothing is never passed as a
            ' parameter value.
            cmd.Parameters.AddWithValue("@CODEMPRESA", If(codEmpresa, ""))
            cmd.Parameters.AddWithValue("@NUMTIPOCLIENTE", If(numTipoCliente, ""))
            cmd.Parameters.AddWithValue("@DESTIPOCLIENTE", If(desTipoCliente, ""))
            cmd.Parameters.AddWithValue("@FECGRA", strFecha)
            cmd.ExecuteNonQuery()
        Finally
            ser.Cerrar(cnn)
        End Try
        Return codTipoCliente
    End Function
    Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean
        ' Abrir runs before the Try, so a failure to open the connection throws instead of
        ' returning False.
        cnn = ser.Abrir
        sql = ""
        Try
            sql = "DELETE FROM TIPOCLIENTE WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' A Nothing key fails on Trim inside the Try, so the method returns False. A key with
            ' no matching row deletes nothing and still returns True.
            cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", valor_de_la_clave_primaria.Trim)
            cmd.ExecuteNonQuery()
        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function
    Function Modificar(ByVal codTipoCliente As Integer, ByVal codUsuario As Integer, _
    ByVal numTipoCliente As String, ByVal desTipoCliente As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        b = Date.Parse(Now, formato)
        strFecha = b
        Try
            sql = ""
            sql = "UPDATE TIPOCLIENTE SET CODUSUARIO = @CODUSUARIO, NUMTIPOCLIENTE = @NUMTIPOCLIENTE, " & _
                "DESTIPOCLIENTE = @DESTIPOCLIENTE, FECGRA = @FECGRA " & _
                "WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODUSUARIO", CStr(codUsuario))
            cmd.Parameters.AddWithValue("@NUMTIPOCLIENTE", If(numTipoCliente, ""))
            cmd.Parameters.AddWithValue("@DESTIPOCLIENTE", If(desTipoCliente, ""))
            cmd.Parameters.AddWithValue("@FECGRA", strFecha)
            cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", CStr(codTipoCliente))
            cmd.ExecuteNonQuery()
        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function
    Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' cod_empresa is a Long, so it is written into the SQL as plain digits. The DataSet holds
        ' one table with a CODTIPOCLIENTE column.
        da = New SqlDataAdapter("SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE CODEMPRESA = " & cod_empresa & "", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' The row must match both the code and the company. For example, code 5 under company 2
        ' returns no rows when cod_empresa is 3.
        da = New SqlDataAdapter("SELECT CODUSUARIO, RTRIM(DESTIPOCLIENTE) AS DESTIPOCLIENTE, RTRIM(NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, FECGRA " & _
            "FROM TIPOCLIENTE WHERE CODTIPOCLIENTE = " & codigo_de_busqueda & " AND CODEMPRESA = " & cod_empresa & " ", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    Function CargarComboTipoCliente(ByVal EMPCODIGO As Long) As DataTable
        ' The table is created before the Try, so it is returned even when the query fails.
        dt = New DataTable("TipoCliente")
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        sql = ""

        sql = "SELECT CODTIPOCLIENTE AS CODTIPOCLIENTE, RTRIM(NUMTIPOCLIENTE) AS NUMERO, RTRIM(DESTIPOCLIENTE) AS DESCRIPCION  FROM TIPOCLIENTE WHERE CODEMPRESA = " & EMPCODIGO & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            ' After the message, execution continues and the empty or partly filled table is
            ' returned.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function
End Class
