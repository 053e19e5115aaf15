''' <summary>
''' Stores and reads ESTADOPRODUCTO rows for each company with ADO.NET against SQL Server. Each
''' write method takes a connection from ser.Abrir, starts a named ReadCommitted transaction, runs
''' one statement and commits. On failure it rolls back, and in every case it closes the connection
''' in Finally, returning True only after a commit. The read methods fill a new DataSet and close
''' the connection even when Fill throws. Connection, transaction, adapter and DataSet live in
''' instance fields that each call overwrites, so one instance should not run two calls at once.
''' </summary>
Public Class EstadoProducto

#Region " Atributos "

    Private sql As String
    Private ser As New BD.ABD
    ''' <summary>
    ''' Its Maximo method supplies the current highest key, which Insertar uses to build the next
    ''' one.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion

    Private cmd As SqlClient.SqlCommand
    Private ds As DataSet
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As SqlClient.SqlConnection
    Private myTrans As SqlClient.SqlTransaction

#End Region

#Region " Método "

    '*********************************************************************************************
    ' INSERTAR
    '*********************************************************************************************
    Public Function Insertar(ByVal NUMESTADOPRODUCTO As String, _
                             ByVal DESESTADOPRODUCTO As String, _
                             ByVal CODUSUARIO As Long, _
                             ByVal CODEMPRESA As Long) As Boolean

        cnn = New SqlClient.SqlConnection()
        ' The new SqlConnection is discarded here, replaced by the one from Abrir. That connection
        ' must already be open, because BeginTransaction is called on it directly.
        cnn = ser.Abrir

        Dim cmdTrans As SqlClient.SqlCommand
        cmdTrans = cnn.CreateCommand

        ' The name given here is the one Rollback uses below, so the two strings must stay
        ' identical.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarEstadoProducto")
        cmdTrans.Connection = cnn
        ' SqlClient refuses to run a command on a connection with a pending transaction unless the
        ' command's Transaction is set to it.
        cmdTrans.Transaction = myTrans

        ' The key is the table-wide maximum plus one, read through sentFuncion and not through
        ' cmdTrans. For example, if the highest CODESTADOPRODUCTO is 7, the new row gets 8.
        Dim CODESTADOPRODUCTO As Long = sentFuncion.Maximo("CODESTADOPRODUCTO", "ESTADOPRODUCTO") + 1

        Try
            sql = ""
            ' The numeric values are concatenated into the text, while both strings go in as
            ' parameters.
            sql = "INSERT INTO ESTADOPRODUCTO (CODESTADOPRODUCTO, CodUsuario, Codempresa, NumESTADOPRODUCTO, FecGra, " & _
                  "desESTADOPRODUCTO) VALUES (" & CODESTADOPRODUCTO & ", " & CODUSUARIO & ", '" & CODEMPRESA & "', @NUMESTADOPRODUCTO, " & _
                  "GETDATE(), @DESESTADOPRODUCTO)"
            cmdTrans.CommandText = sql
            ' A Nothing argument is stored as an empty string, not as NULL.
            cmdTrans.Parameters.AddWithValue("@NUMESTADOPRODUCTO", If(NUMESTADOPRODUCTO, ""))
            cmdTrans.Parameters.AddWithValue("@DESESTADOPRODUCTO", If(DESESTADOPRODUCTO, ""))
            cmdTrans.ExecuteNonQuery()
            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            Try
                ' Rolling back to the transaction's own name undoes the whole insert.
                myTrans.Rollback("InsertarEstadoProducto")
            Catch ex2 As SqlClient.SqlException
                ' Whether or not the rollback failure leaves a connection, the result is False.
                ' Exit Function still runs Finally, so the connection is closed.
                If myTrans.Connection IsNot Nothing Then
                    Insertar = False
                    Exit Function
                End If
            End Try
            Insertar = False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    '*********************************************************************************************
    ' ELIMINAR
    '*********************************************************************************************
    Public Function Eliminar(ByVal CODESTADOPRODUCTO As Long) As Boolean

        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir

        Dim cmdTrans As SqlClient.SqlCommand
        cmdTrans = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEstadoProducto")
        cmdTrans.Connection = cnn
        cmdTrans.Transaction = myTrans

        Try
            sql = ""
            ' Only the code is matched, not the company. If no row matches, ExecuteNonQuery
            ' affects zero rows without throwing, the commit proceeds and the result is True.
            sql = "DELETE FROM ESTADOPRODUCTO WHERE CODESTADOPRODUCTO = " & CODESTADOPRODUCTO & ""
            cmdTrans.CommandText = sql
            cmdTrans.ExecuteNonQuery()
            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarEstadoProducto")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Eliminar = False
                    Exit Function
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    '*********************************************************************************************
    ' MODIFICAR
    '*********************************************************************************************
    Public Function Modificar(ByVal NUMESTADOPRODUCTO As String, _
                              ByVal DESESTADOPRODUCTO As String, _
                              ByVal CODUSUARIO As Long, _
                              ByVal CODEMPRESA As Long) As Boolean

        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir

        Dim cmdTrans As SqlClient.SqlCommand
        cmdTrans = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarEstadoProducto")
        cmdTrans.Connection = cnn
        cmdTrans.Transaction = myTrans

        Try
            sql = ""
            ' Rows are found by NUMESTADOPRODUCTO within the company, and CODESTADOPRODUCTO is
            ' left unchanged. If no row matches, nothing is updated and the result is still True.
            sql = "UPDATE ESTADOPRODUCTO SET DESESTADOPRODUCTO = @DESESTADOPRODUCTO, " & _
                  "CODUSUARIO = " & CODUSUARIO & ", " & _
                  "FECGRA = GETDATE() " & _
                  "WHERE NUMESTADOPRODUCTO = @NUMESTADOPRODUCTO " & _
                  "AND CODEMPRESA = " & CODEMPRESA & ""
            cmdTrans.CommandText = sql
            cmdTrans.Parameters.AddWithValue("@DESESTADOPRODUCTO", If(DESESTADOPRODUCTO, ""))
            cmdTrans.Parameters.AddWithValue("@NUMESTADOPRODUCTO", If(NUMESTADOPRODUCTO, ""))
            cmdTrans.ExecuteNonQuery()
            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarEstadoProducto")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Modificar = False
                    Exit Function
                End If
            End Try
            Modificar = False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    '*********************************************************************************************
    ' RECORRER CODIGO
    '*********************************************************************************************
    Public Function DsRecorrerCodigo(ByVal CODEMPRESA As Long) As DataSet

        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir

        da = New SqlClient.SqlDataAdapter

        sql = ""
        ' The ascending order lets callers step through a company's codes one by one.
        sql = "SELECT CODESTADOPRODUCTO FROM ESTADOPRODUCTO WHERE CODEMPRESA = " & CODEMPRESA & " ORDER BY " & _
              "CODESTADOPRODUCTO"

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            ' The Finally closes the connection, but unlike the write methods, an error from Fill
            ' reaches the caller.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

    '*********************************************************************************************
    ' RECORRER DESCRIPCION
    '*********************************************************************************************
    Public Function DsRecorrerDescripcion(ByVal CODESTADOPRODUCTO As Long, ByVal CODEMPRESA As Long) As DataSet

        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir

        da = New SqlClient.SqlDataAdapter

        sql = ""
        ' RTRIM strips trailing blanks, so fixed-width values come back unpadded. If no row
        ' matches, the DataSet holds an empty table.
        sql = "SELECT RTRIM(NUMESTADOPRODUCTO) as NUMESTADOPRODUCTO, " & _
              "RTRIM(DesESTADOPRODUCTO) as DesESTADOPRODUCTO " & _
              "FROM ESTADOPRODUCTO " & _
              "WHERE CODESTADOPRODUCTO = " & CODESTADOPRODUCTO & " " & _
              "AND CodEmpresa = " & CODEMPRESA & ""

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

#End Region

End Class
