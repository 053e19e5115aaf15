' Checks an account number against a named table: OBJECT_ID first confirms the table exists, then
' a MAX query on the same connection gives a single value that is converted to Boolean.
Imports System.Data.SqlClient
Imports BD.ABD
Public Class Contabilidad
    Private ser As New BD.ABD
    Private sql As String
    Private cmd As SqlClient.SqlCommand
    Private ds As DataSet
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As New SqlClient.SqlConnection

    Public Function VerificarMadre(ByVal cuenta_contable As Long, ByVal nombre_tabla As String) As Boolean
        ser = New BD.ABD()
        cnn = ser.Abrir()
        sql = ""
        Try
            cmd = New SqlCommand("SELECT OBJECT_ID(@tabla)", cnn)
            cmd.Parameters.AddWithValue("@tabla", nombre_tabla)
            Dim objeto As Object = cmd.ExecuteScalar()
            ' An unknown table name gives NULL, so the result is False before the second query
            ' runs.
            If objeto Is Nothing OrElse IsDBNull(objeto) Then
                cnn.Close()
                Return False
            End If
            ' The number goes in as a literal, so MAX returns it when the table has rows and NULL
            ' when the table is empty.
            sql = "SELECT MAX(" & cuenta_contable & ") AS existe FROM " & nombre_tabla & ""
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()
            Try
                dr.Read()
                ' A nonzero value gives True and zero gives False. An empty table's DBNull makes
                ' CBool throw, and the Catch returns False.
                Return CBool(dr("existe"))
            Catch ex As Exception
                Return False
            Finally
                dr.Close()
                cnn.Close()
            End Try

        Finally
            cnn.Close()
        End Try
    End Function
End Class
