' Handles data access for the PAIS table (insert with a generated key, delete, update, listing by
' company) and reads image and date-range rows from IMAGENFLYER. Every method opens a connection
' through ser.Abrir, runs one command or adapter fill, and hands the connection back to
' ser.Cerrar. The connection, command, adapter and dataset live in shared fields, so one instance
' should not run two methods at once. Insert and update stamp FECGRA with the current time as
' culture-formatted text.
Imports BD.ABD
Imports Funcion.Funcion
Imports System.Data.SqlClient
Public Class EnvioFlyer
    Dim sql As String
    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim strFecha As String
    ''' <summary>
    ''' The True argument lets user overrides of the es-PY settings apply, so FECGRA text follows
    ''' that culture's general date/time pattern as set on the machine.
    ''' </summary>
    Dim formato As New Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date
    Function Insertar(ByVal codPais As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal numPais As String, _
                      ByVal desPais As String, ByVal prioRidad As String) As Integer
        cnn = New SqlConnection
        cnn = ser.Abrir
        ' The new key is whatever MaximoMas1 yields for CODPAIS in PAIS, and it replaces the
        ' incoming codPais argument. A result of 0 is turned into 1, and the final value is
        ' returned to the caller.
        codPais = max.MaximoMas1("CODPAIS", "PAIS", cnn)
        If codPais = 0 Then
            codPais = 1
        End If
        b = Now
        strFecha = b.ToString(formato)
        Try
            sql = ""
            sql = "INSERT INTO PAIS(CODPAIS, CODUSUARIO, CODEMPRESA, NUMPAIS, DESPAIS, FECGRA, PRIORIDAD)" & _
                    " VALUES(@CODPAIS, @CODUSUARIO, @CODEMPRESA, @NUMPAIS, @DESPAIS, @FECGRA, @PRIORIDAD)"
            cmd = New SqlCommand(sql, cnn)
            ' Numeric values are passed as text, and null strings become empty strings so no
            ' parameter is ever Nothing.
            cmd.Parameters.AddWithValue("@CODPAIS", CStr(codPais))
            cmd.Parameters.AddWithValue("@CODUSUARIO", CStr(codUsuario))
            cmd.Parameters.AddWithValue("@CODEMPRESA", If(codEmpresa, ""))
            cmd.Parameters.AddWithValue("@NUMPAIS", If(numPais, ""))
            cmd.Parameters.AddWithValue("@DESPAIS", If(desPais, ""))
            cmd.Parameters.AddWithValue("@FECGRA", If(strFecha, ""))
            cmd.Parameters.AddWithValue("@PRIORIDAD", If(prioRidad, ""))
            cmd.ExecuteNonQuery()
        Finally
            ser.Cerrar(cnn)
        End Try
        Return codPais
    End Function
    Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean
        cnn = ser.Abrir
        sql = ""
        Try
            sql = "DELETE FROM PAIS WHERE CODPAIS = @CODPAIS"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODPAIS", valor_de_la_clave_primaria.Trim)
            cmd.ExecuteNonQuery()
        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    Function Modificar(ByVal codPais As Integer, ByVal codUsuario As Integer, ByVal numPais As String, _
                       ByVal desPais As String, ByVal Prioridad As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        b = Now
        strFecha = b.ToString(formato)
        Try
            sql = ""
            sql = "UPDATE PAIS SET CODUSUARIO = @CODUSUARIO, DESPAIS = @DESPAIS, FECGRA = @FECGRA, PRIORIDAD = @PRIORIDAD WHERE CODPAIS = @CODPAIS"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODUSUARIO", CStr(codUsuario))
            cmd.Parameters.AddWithValue("@DESPAIS", If(desPais, ""))
            cmd.Parameters.AddWithValue("@FECGRA", If(strFecha, ""))
            cmd.Parameters.AddWithValue("@PRIORIDAD", If(Prioridad, ""))
            cmd.Parameters.AddWithValue("@CODPAIS", CStr(codPais))
            cmd.ExecuteNonQuery()
        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As System.Data.DataSet
        Dim sql As String
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' The Long company code is concatenated straight into the SQL, so only numeric text can
        ' appear there.
        sql = "SELECT CODPAIS FROM PAIS WHERE CODEMPRESA = " & cod_empresa & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return (ds)
    End Function
    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As System.Data.DataSet
        Dim sql As String
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' Style 103 renders dates as day/month/year text, and ISNULL turns a missing date into an
        ' empty string so callers always get a string column.
        sql = "SELECT IMAGEN, ISNULL(CONVERT(VARCHAR(10), FECHADESDE,103),'') AS FECHADESDE," & Chr(13) + Chr(10) & _
              "ISNULL(CONVERT(VARCHAR(10),FECHAHASTA,103),'') AS FECHAHASTA FROM IMAGENFLYER " & _
              "WHERE CODIMAGEN = " & codigo_de_busqueda & " AND CODEMPRESA = " & cod_empresa & " "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
    Function CargarPais(ByVal codigo_empresa As String) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        ' RTRIM strips trailing padding from DESPAIS so the description displays without trailing
        ' blanks.
        sql = "SELECT CODPAIS,RTRIM(DESPAIS) AS DESPAIS FROM PAIS WHERE CODEMPRESA = @CODEMPRESA "
        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CODEMPRESA", If(codigo_empresa, ""))
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

End Class
