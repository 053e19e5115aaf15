' Data access for the Familia table, scoped by company code. Insertar, Modificar and Eliminar each
' get a connection from ABD and run one command inside a named ReadCommitted transaction. On
' success they commit and return True; on any exception they roll back and return False. The two
' DsRecorrer methods fill a DataSet with one query each. Every method closes its connection
' through Cerrar in Finally, and each call overwrites the shared connection, transaction, adapter
' and dataset fields.
Imports System.Data
Imports System.Data.SqlClient
Imports BD

Public Class frmFamilia
    Dim sql As String
    ''' <summary>
    ''' ser supplies the connection through Abrir and closes it through Cerrar.
    ''' </summary>
    Dim ser As New ABD()
    ''' <summary>
    ''' Maximo gives the current highest code, which Insertar uses to derive the next key.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion()

    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim CodFamilia As String


    ''' <summary>
    ''' Number and description are sent as parameters, with Nothing becoming an empty string. User
    ''' and company codes are concatenated into the SQL, and FecGra takes the server's time.
    ''' </summary>
    Function Insertar(ByVal NUMFAMILIA As String, ByVal DESFAMILIA As String, ByVal CODUSUARIO As Long, ByVal CODEMPRESA As Long) As Boolean
        cnn = New SqlConnection()
        ' Abrir's connection replaces the empty one and must already be open, since
        ' BeginTransaction needs an open connection.
        cnn = ser.Abrir()

        Dim cmdTrans As SqlCommand = cnn.CreateCommand
        ' The transaction name is the same one Catch passes to Rollback.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarFamilia")

        cmdTrans.Connection = cnn
        ' While the connection has a pending transaction, a command without it throws when
        ' executed.
        cmdTrans.Transaction = myTrans

        ' The new key is one more than the current maximum, e.g. 41 gives 42, and is read inside
        ' the transaction's Try block.
        Try
            Dim CodFamilia As Long = sentFuncion.Maximo("codfamilia", "familia") + 1
            sql = ""
            sql = "INSERT INTO Familia(CodFamilia, CodUsuario, Codempresa, Numfamilia, FecGra, desfamilia) VALUES (" + CStr(CodFamilia) + ", " + CStr(CODUSUARIO) + ", '" + CStr(CODEMPRESA) + "', @NumFamilia, GETDATE(), @DesFamilia)"

            cmdTrans.CommandText = sql
            cmdTrans.Parameters.AddWithValue("@NumFamilia", If(NUMFAMILIA, ""))
            cmdTrans.Parameters.AddWithValue("@DesFamilia", If(DESFAMILIA, ""))
            cmdTrans.ExecuteNonQuery()
            myTrans.Commit()

            Return True
        Catch ex As Exception
            ' If Rollback fails with a SqlException, False is still returned. Other exception
            ' types from Rollback propagate after Finally runs.
            Try
                myTrans.Rollback("InsertarFamilia")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after either Commit or Rollback, so the connection is closed in both cases.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by internal code only, without a company filter. If no row matches, the transaction
    ''' still commits and the method returns True.
    ''' </summary>
    Function Eliminar(ByVal CODFAMILIA As Long) As Boolean
        cnn = New SqlConnection()
        cnn = ser.Abrir()

        Dim cmdTrans As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarFamilia")

        cmdTrans.Connection = cnn
        cmdTrans.Transaction = myTrans

        Try

            sql = ""
            sql = "DELETE FROM FAMILIA WHERE CODFAMILIA = " & CODFAMILIA & ""

            cmdTrans.CommandText = sql
            cmdTrans.ExecuteNonQuery()
            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarFamilia")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' The first argument is matched against CODFAMILIA, not NUMFAMILIA. For example, "42" updates
    ''' the row whose code is 42 in that company, and its number stays unchanged. If no row matches,
    ''' the method still returns True.
    ''' </summary>
    Function Modificar(ByVal Numero_de_Familia As String, ByVal Descripicion_de_Familia As String, ByVal Codigo_De_Usuario As Long, ByVal CODEMPRESA As Long) As Boolean
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        Dim cmdTrans As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarFamilia")

        cmdTrans.Connection = cnn
        cmdTrans.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE FAMILIA SET DESFAMILIA = @DesFamilia,CODUSUARIO = " & Codigo_De_Usuario & ", FECGRA = GETDATE ()  WHERE CODFAMILIA = @NumFamilia AND CODEMPRESA = " & CODEMPRESA & ""

            cmdTrans.CommandText = sql
            cmdTrans.Parameters.AddWithValue("@DesFamilia", If(Descripicion_de_Familia, ""))
            cmdTrans.Parameters.AddWithValue("@NumFamilia", If(Numero_de_Familia, ""))
            cmdTrans.ExecuteNonQuery()
            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarFamilia")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the company's family codes in ascending order, so a caller can step through them.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal Codigo_de_la_Empresa As Long) As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir()

        da = New SqlDataAdapter()

        sql = ""
        sql = "SELECT CODFAMILIA FROM FAMILIA WHERE CODEMPRESA = " & Codigo_de_la_Empresa & " ORDER BY CODFAMILIA"

        da = New SqlDataAdapter(sql, cnn)

        ds = New DataSet
        Try
            ' If Fill throws, the connection is still closed and the exception reaches the caller.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Returns the row's number and description with trailing spaces trimmed. The table is empty
    ''' when the code does not belong to that company.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal Codigo_de_Familia As Long, ByVal Codigo_de_la_Empresa As Long) As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir()


        da = New SqlDataAdapter()

        sql = ""
        sql = "SELECT RTRIM(NUMFAMILIA) as NUMFAMILIA, RTRIM(DesFamilia) as DesFamilia FROM Familia WHERE CODFAMILIA = " & Codigo_de_Familia & " AND CodEmpresa = " & Codigo_de_la_Empresa & ""

        da = New SqlDataAdapter(sql, cnn)

        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function
End Class
