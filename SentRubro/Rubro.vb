' Provides insert, delete, update and lookup operations on the RUBRO table through SqlClient. It
' takes connections from the ABD helper held in ser and closes each one with ser.Cerrar in a
' Finally block. Each write method opens a connection, begins a named ReadCommitted transaction
' and runs one command. It then commits and returns True, or rolls back and returns False. The
' DsRecorrer methods fill and return a DataSet, showing and rethrowing any error. Every call
' overwrites the shared instance fields, so an instance serves one call at a time.
Option Strict Off

Imports System.Data.SqlClient
Imports BD
Imports Funcion

Public Class Rubro
    Dim sql As String
    Dim ser As New BD.ABD
    Dim sentFuncion As New Funcion.Funcion
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim myTrans As SqlTransaction
    ''' <summary>
    ''' Holds the key computed for the row being inserted; only Insertar sets and reads it.
    ''' </summary>
    Dim CodrubroNuevo As Long


    Public Function Insertar(ByVal NUMRUBRO As String, ByVal DESRUBRO As String, ByVal CodUSU As Long, ByVal CodEmpresa As Long) As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarRubro")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        ' The new key is one above the value that sentFuncion.Maximo returns for codrubro in
        ' rubro: 41 gives CODRUBRO 42. This lookup does not run through cmd or myTrans.
        CodrubroNuevo = sentFuncion.Maximo("codrubro", "rubro") + 1

        Try
            sql = ""
            sql = "INSERT INTO RUBRO (CODRUBRO, CODUSUARIO, CODEMPRESA, NUMRUBRO, DESRUBRO, " & _
                       "FECGRA) VALUES (" & _
                       " " & CodrubroNuevo & ", " & CodUSU & ", " & CodEmpresa & ", @NUMRUBRO, @DESRUBRO, GETDATE())"
            cmd.CommandText = sql
            ' A Nothing argument is stored as an empty string instead of failing; any other value
            ' is kept as given.
            cmd.Parameters.AddWithValue("@NUMRUBRO", If(NUMRUBRO, ""))
            cmd.Parameters.AddWithValue("@DESRUBRO", If(DESRUBRO, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()

            Return True

        Catch ex As Exception
            ' If the rollback itself raises a SqlException, both paths inside the handler still
            ' end in returning False.
            Try
                myTrans.Rollback("InsertarRubro")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after either Return, so the connection goes back through ser.Cerrar on success
            ' and failure alike.
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function Eliminar(ByVal codrubro As Long) As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarRubro")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' A codrubro that matches no row still commits and returns True, since the
            ' affected-row count is not checked.
            sql = "DELETE FROM rubro WHERE codrubro = " & codrubro & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()

            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarRubro")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function Modificar(ByVal NUMrubro As String, ByVal DESrubro As String, ByVal CodUSU As Long, ByVal Codigo_De_Empresa As Long) As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarRubro")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' Rows are matched by NUMRUBRO within the company, not by CODRUBRO. Every match gets
            ' the new description, user and timestamp, and zero matches still returns True.
            sql = "UPDATE RUBRO SET DESRUBRO = @DESRUBRO, " & _
                    "CODUSUARIO = " & CodUSU & ", FECGRA = GETDATE () WHERE NUMRUBRO = @NUMRUBRO AND CODEMPRESA = " & Codigo_De_Empresa & " "
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DESRUBRO", If(DESrubro, ""))
            cmd.Parameters.AddWithValue("@NUMRUBRO", If(NUMrubro, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()

            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarRubro")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir
        sql = ""

        ' For company 7 this returns every CODRUBRO with CODEMPRESA = 7, in ascending order.
        sql = "SELECT CODRUBRO FROM RUBRO WHERE CODEMPRESA = " & Codigo_De_Empresa & " ORDER BY CODRUBRO"

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            ' On failure the error is shown in a message box and then raised to the caller.
            MsgBox(ex.ToString)
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try

        ' Reached only after a successful fill; no matching rows gives a table with zero rows.
        Return ds
    End Function

    Public Function DsRecorrerDescripcion(ByVal Codigo_De_Rubro As Long, ByVal CODEMPRESA As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir
        sql = ""

        ' RTRIM removes trailing spaces from both columns. The CODEMPRESA argument plays no part
        ' in this filter.
        sql = "SELECT RTRIM(L.NUMRUBRO) AS NUMRUBRO, RTRIM(L.DESRUBRO) AS DESRUBRO " & _
        "FROM RUBRO L " & _
        "WHERE L.CODRUBRO = " & Codigo_De_Rubro & ""

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function


End Class
