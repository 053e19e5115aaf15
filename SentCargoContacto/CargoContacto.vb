' Stores, changes, deletes and reads rows of the CARGOCONTACTO table. Each method gets a
' connection from ser.Abrir, runs one command or adapter fill, and returns the connection through
' ser.Cerrar in a Finally block. The class-level fields sql, cmd, da, ds, cnn, b and strFecha are
' overwritten by every call, so one instance should not run two calls at the same time. Insertar
' picks the new key itself and returns it, while the two Ds methods return datasets used to step
' through codes and to read one row's details.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization

Public Class CargoContacto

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
    ''' Culture used to parse the current time before it is stored as FECGRA.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As DateTime
    Dim b As DateTime



    Public Function Insertar(ByVal codCargo As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, _
                            ByVal numCargo As String, ByVal desCargo As String) As Integer


        cnn = New SqlConnection
        cnn = ser.Abrir
        Try

        ' The codCargo argument is not used as the key; it is replaced by what MaximoMas1 returns
        ' for CODCARGO in CARGOCONTACTO on this connection, and a result of 0 becomes 1.
        codCargo = max.MaximoMas1("CODCARGO", "CARGOCONTACTO", cnn)
        If codCargo = 0 Then
            codCargo = 1
        End If

        ' Now is parsed with the es-PY culture, and strFecha then holds that DateTime turned back
        ' into text, which is the value sent as @fecGra.
        b = DateTime.Parse(Now, formato)
        strFecha = b




            sql = ""

            sql = "INSERT INTO CARGOCONTACTO(" _
                    & "CODCARGO, " _
                    & "CODUSUARIO, " _
                    & "CODEMPRESA, " _
                    & "NUMCARGO, " _
                    & "DESCARGO, " _
                    & "FECGRA) VALUES(" _
                    & "@codCargo, " _
                    & "@codUsuario, " _
                    & "@codEmpresa, " _
                    & "@numCargo, " _
                    & "@desCargo, " _
                    & "@fecGra)"

            cmd = New SqlCommand(sql, cnn)
            ' Integer codes are sent as strings, and Nothing in any string argument is sent as an
            ' empty string.
            cmd.Parameters.AddWithValue("@codCargo", CStr(codCargo))
            cmd.Parameters.AddWithValue("@codUsuario", CStr(codUsuario))
            cmd.Parameters.AddWithValue("@codEmpresa", If(codEmpresa, ""))
            cmd.Parameters.AddWithValue("@numCargo", If(numCargo, ""))
            cmd.Parameters.AddWithValue("@desCargo", If(desCargo, ""))
            cmd.Parameters.AddWithValue("@fecGra", strFecha)
            cmd.ExecuteNonQuery()

        Finally
            ' There is no Catch here, so a failed insert still closes the connection but the
            ' exception reaches the caller.
            ser.Cerrar(cnn)
        End Try
        ' Callers must use this returned key, not the codCargo they passed in.
        Return codCargo

    End Function

    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean
        'Creacion del objeto de SqlConnection..............................
        cnn = ser.Abrir
        'LA INSTRUCCION SQL................................................
        sql = ""
        'EJECUCION DE LA INSTRUCCION SQL...................................
        Try
            sql = "DELETE FROM CARGOCONTACTO" _
                        & " WHERE CODCARGO = @codCargo"

            cmd = New SqlCommand(sql, cnn)
            ' The key is trimmed before matching. Any error gives False, while True is returned
            ' even when no row matched, because the affected-row count is not checked.
            cmd.Parameters.AddWithValue("@codCargo", valor_de_la_clave_primaria.Trim)
            cmd.ExecuteNonQuery()

        Catch
            Return False
        Finally
            ser.Cerrar(cnn)

        End Try
        Return True
    End Function

    Public Function Modificar(ByVal codCargo As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, _
                             ByVal numCargo As String, ByVal desCargo As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir

        b = DateTime.Parse(Now, formato)
        strFecha = b

        Try


            sql = ""

            ' Only CODUSUARIO, DESCARGO and FECGRA change; codEmpresa and numCargo are accepted
            ' but never written.
            sql = "UPDATE CARGOCONTACTO SET " _
                    & "CODUSUARIO = @codUsuario" _
                    & ", DESCARGO = @desCargo" _
                    & ", FECGRA = @fecGra" _
                    & " WHERE CODCARGO = @codCargo"


            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codUsuario", CStr(codUsuario))
            cmd.Parameters.AddWithValue("@desCargo", If(desCargo, ""))
            cmd.Parameters.AddWithValue("@fecGra", strFecha)
            cmd.Parameters.AddWithValue("@codCargo", CStr(codCargo))
            cmd.ExecuteNonQuery()

        Catch
            Return False
        Finally
            ser.Cerrar(cnn)

        End Try
        Return True

    End Function

    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        'EJECUCION DE LA INSTRUCCION SQL LLENANDO EL DATASET PARA PODER MOVERNOS DE UN REGISTRO HACIA ADELANTE
        'O HACIA ATRAS ENTRE LOS DIFERENTES REGISTROS DE NUESTRA TABLA........
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' Returns one table with the CODCARGO of each row for the company; cod_empresa is joined
        ' into the SQL text as a number.
        da = New SqlDataAdapter("SELECT CODCARGO FROM CARGOCONTACTO WHERE CODEMPRESA = " _
                                        & cod_empresa, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' DESCARGO and NUMCARGO come back right-trimmed; if no row matches both codes, the table
        ' has no rows.
        da = New SqlDataAdapter("SELECT CODUSUARIO, RTRIM(DESCARGO) AS DESCARGO, " _
                                & "RTRIM(NUMCARGO) AS NUMCARGO, FECGRA FROM " _
                                & "CARGOCONTACTO WHERE CODCARGO = " _
                                & codigo_de_busqueda & " AND CODEMPRESA = " _
                                & cod_empresa, cnn)
        ds = New DataSet
        Try
            ' Cerrar runs even if Fill fails, and the error still propagates.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
End Class
