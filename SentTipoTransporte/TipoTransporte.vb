' Keeps the TIPOTRANSPORTE table of transport types for each company in SQL Server: it inserts a
' row under a newly computed code, updates or deletes a row by code, and returns DataSets listing
' a company's codes or one row's details. Every method gets its connection from ser.Abrir and
' passes it to ser.Cerrar in Finally or Catch. The connection, command, adapter and DataSet are
' instance fields that each call overwrites, so calls on one instance share them.
Imports System.Data
Imports System.Data.SqlClient
Imports BD
Imports Funcion
Imports System.Globalization

Public Class TipoTransporte

    Dim sql As String
    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim strFecha As String

    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date

#Region "INSERTAR UN REGISTRO"

    Public Function Insertar(ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal numTipoTransporte As String, ByVal desTipoTransporte As String) As Boolean

        Dim max As Long

        cnn = New SqlConnection
        cnn = ser.Abrir

        Try
            ' Me.max is the Funcion field, because the local max hides it. If this lookup throws,
            ' the connection is closed here before rethrowing, since the later Finally doesn't
            ' cover this block.
            max = Me.max.MaximoMas1("CODTRANSPORTE", "TIPOTRANSPORTE", cnn)
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try
        ' A returned 0 is stored as code 1, so the new CODTRANSPORTE is never 0.
        If max = 0 Then
            max = 1
        End If

        Try

            sql = ""
            sql = "INSERT INTO TIPOTRANSPORTE(CODTRANSPORTE, CODUSUARIO, CODEMPRESA, NUMTRANSPORTE, DESTRANSPORTE) VALUES( " & max & ", " & codUsuario & ", @codEmpresa, @numTipoTransporte, @desTipoTransporte)"

            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codEmpresa", codEmpresa)
            ' A Nothing argument becomes an empty string, because AddWithValue with Nothing would
            ' leave the parameter without a value.
            cmd.Parameters.AddWithValue("@numTipoTransporte", If(numTipoTransporte, String.Empty))
            cmd.Parameters.AddWithValue("@desTipoTransporte", If(desTipoTransporte, String.Empty))
            cmd.ExecuteNonQuery()

        Catch ex As Exception

            ' On failure the error is shown and False is returned, and Finally still closes the
            ' connection.
            MsgBox(ex.ToString)
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Returns True even when no row matches, since the row count from ExecuteNonQuery isn't
    ''' checked.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As String) As Boolean

        cnn = ser.Abrir
        sql = ""

        Try

            sql = "DELETE FROM TIPOTRANSPORTE WHERE CODTRANSPORTE = @codigo"

            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codigo", codigo)
            cmd.ExecuteNonQuery()

        Catch ex As Exception

            MsgBox(ex.ToString)
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Only CODUSUARIO and DESTRANSPORTE are written, and the row is matched by code alone.
    ''' numTipoTransporte is not used by the statement.
    ''' </summary>
    Public Function Modificar(ByVal codTipoTransporte As Long, ByVal codUsuario As Integer, ByVal numTipoTransporte As String, ByVal desTipotransporte As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir

        Try

            sql = ""
            sql = "UPDATE TIPOTRANSPORTE SET " & _
                    "CODUSUARIO = " & codUsuario & _
                    ", DESTRANSPORTE = @desTipotransporte" & _
                    " WHERE CODTRANSPORTE = " & codTipoTransporte & "" & ""

            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@desTipotransporte", If(desTipotransporte, String.Empty))
            cmd.ExecuteNonQuery()

        Catch ex As Exception

            MsgBox(ex.ToString)
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Errors from Fill reach the caller after the connection is closed, unlike in
    ''' DsRecorrerDescripcion.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CODTRANSPORTE FROM TIPOTRANSPORTE WHERE CODEMPRESA = " & cod_empresa & "" & "", cnn)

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
        ' RTRIM strips trailing blanks from both text columns before they reach the caller.
        da = New SqlDataAdapter("SELECT CODUSUARIO, RTRIM(DESTRANSPORTE) AS DESTRANSPORTE, RTRIM(NUMTRANSPORTE) AS NUMTRANSPORTE FROM TIPOTRANSPORTE WHERE CODTRANSPORTE = " & codigo_de_busqueda & " AND CODEMPRESA = " & cod_empresa & " " & "", cnn)
        Try
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            ' The error is shown, and the DataSet created before Fill is still returned, empty or
            ' partly filled.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

End Class
