' Stores and reads collector rows in the COBRADOR table. It inserts them with the next free code,
' updates them, deletes them by code and loads codes or details for one company. Each method opens
' a connection with ser.Abrir and closes it with ser.Cerrar in a Finally block, so the connection
' is released even when a command throws. The connection, command, adapter, dataset and date text
' are class fields that every call overwrites. Insert and update also stamp FECGRA with the
' current time and store USUARIO as SQL NULL when the user id is zero.
Imports Funcion
Imports BD
Imports System.Data.SqlClient
Public Class Cobrador

    Private sql As String

    Private ser As New BD.ABD
    Private max As New Funcion.Funcion

    Private cmd As SqlCommand
    Private ds As DataSet
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection

    Private strFecha As String
    Private formato As New System.Globalization.CultureInfo("es-PY", True)
    Private fecha As Date
    Private b As DateTime

    'Insertar 
    Public Function Insertar(ByVal codCobrador As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal numCobrador As String, _
                            ByVal desCobrador As String,  ByVal Usuario As Long) As Integer
        cnn = New SqlConnection
        cnn = ser.Abrir
        Try
        ' The codCobrador passed in is replaced by the value MaximoMas1 returns for the
        ' CODCOBRADOR column, and a result of 0 becomes 1.
        codCobrador = max.MaximoMas1("CODCOBRADOR", "COBRADOR", cnn)
        If codCobrador = 0 Then codCobrador = 1
        Dim NUSUARIO As String

        ' Zero means no user, so the bare word NULL is spliced unquoted into the SQL. Any other id
        ' goes in as its digits, so 15 gives USUARIO = 15.
        If Usuario = 0 Then
            NUSUARIO = "NULL"
        Else
            NUSUARIO = Usuario
        End If

        ' Now is converted to text and parsed back under es-PY. CStr then formats it with the
        ' thread's current culture, and that text is what the server receives for FECGRA.
        b = Date.Parse(Now, formato)
        strFecha = CStr(b)

            sql = ""
            sql = "INSERT INTO COBRADOR(CODCOBRADOR, CODUSUARIO, CODEMPRESA, NUMCOBRADOR, DESCOBRADOR, FECGRA, USUARIO) " & _
                  "VALUES( '" & codCobrador & "', '" & codUsuario & "', @CODEMPRESA, @NUMCOBRADOR, @DESCOBRADOR,'" & strFecha & "', " & NUSUARIO & ")"
            cmd = New SqlCommand(sql, cnn)
            ' Nothing becomes an empty string because AddWithValue given Nothing supplies no value
            ' and the command fails.
            cmd.Parameters.AddWithValue("@CODEMPRESA", If(codEmpresa, ""))
            cmd.Parameters.AddWithValue("@NUMCOBRADOR", If(numCobrador, ""))
            cmd.Parameters.AddWithValue("@DESCOBRADOR", If(desCobrador, ""))
            cmd.ExecuteNonQuery()

        Finally
            ser.Cerrar(cnn)
        End Try
        ' The generated code is returned so the caller knows the stored key. Exceptions from the
        ' insert propagate after the connection is closed.
        Return codCobrador
    End Function

    'Eliminar
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean
        Dim aRet As Boolean
        cnn = ser.Abrir
        sql = ""
        Try
            sql = "DELETE FROM COBRADOR WHERE CODCOBRADOR = @CODCOBRADOR"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODCOBRADOR", valor_de_la_clave_primaria.Trim)
            cmd.ExecuteNonQuery()

        Catch
            ' Any exception yields False, and the Finally block still closes the connection.
            aRet = False
            Return aRet

        Finally
            ser.Cerrar(cnn)

        End Try

        ' True only means no exception occurred; it is returned even when no row had that code.
        aRet = True

        Return aRet
    End Function

    'Modificar
    Public Function Modificar(ByVal codCobrador As Integer, ByVal codUsuario As Integer,
                              ByVal numCobrador As String, ByVal desCobrador As String, ByVal Usuario As Long) As Boolean
        Dim NUSUARIO As String

        cnn = New SqlConnection
        cnn = ser.Abrir
        b = Date.Parse(Now, formato)
        strFecha = CStr(b)

        If Usuario = 0 Then
            NUSUARIO = "NULL"
        Else
            NUSUARIO = Usuario
        End If


        Try
            sql = ""
            ' Only CODUSUARIO, DESCOBRADOR, FECGRA and USUARIO change, and the row is matched by
            ' codCobrador alone.
            sql = "UPDATE COBRADOR SET CODUSUARIO = '" & codUsuario & "', DESCOBRADOR = @DESCOBRADOR, " & _
                  "FECGRA = '" & strFecha & "', USUARIO = " & NUSUARIO & "  WHERE CODCOBRADOR = '" & codCobrador & "'"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@DESCOBRADOR", If(desCobrador, ""))
            cmd.ExecuteNonQuery()

        Catch
            Return False

        Finally
            ser.Cerrar(cnn)

        End Try
       
        Return True

    End Function

    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        Try
            ' The result holds one table of CODCOBRADOR values, which is empty when the company
            ' has no collectors.
            da = New SqlDataAdapter("SELECT CODCOBRADOR FROM COBRADOR WHERE CODEMPRESA = " & cod_empresa & "" & "", cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        ' The subquery fetches the name of the user from USUARIO in the same company. ISNULL turns
        ' a missing match or a NULL USUARIO into an empty string.
        sql = "SELECT C.CODUSUARIO, RTRIM(C.DESCOBRADOR) AS DESCOBRADOR, " & _
                  "RTRIM(C.NUMCOBRADOR) AS NUMCOBRADOR, " & _
                  "ISNULL((SELECT RTRIM(U.DESUSUARIO) FROM USUARIO U WHERE U.CODUSUARIO = C.USUARIO AND U.CODEMPRESA = " & cod_empresa & "), '') AS USUARIO " & _
              "FROM COBRADOR C WHERE C.CODCOBRADOR = " & codigo_de_busqueda & "" & "" & " AND C.CODEMPRESA = " & cod_empresa & ""

        da = New SqlDataAdapter
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

End Class
