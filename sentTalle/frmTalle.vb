' Data access for the Talle table. Insert, update and delete each run in their own named
' ReadCommitted transaction on a connection taken from ser.Abrir, and each returns True or False
' instead of throwing. The read methods return either a filled DataSet, whose connection is closed
' before it is returned, or an open SqlDataReader whose connection closes only when the reader is
' closed. Each method reassigns the shared cnn, sql, myTrans, da and ds fields, so no values carry
' over from one call to the next. Company and user codes are concatenated into the SQL text, while
' the talle code and description are sent as parameters.
Imports MB = System.Windows.Forms.MessageBox
Imports System.Data.SqlClient
Imports Funcion.Funcion
Public Class frmTalle

    Dim sql As String
    ''' <summary>
    ''' Supplies open connections through Abrir and closes them through Cerrar; CargarTalles
    ''' replaces it with a fresh instance.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim sentFuncion As New Funcion.Funcion
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim CodTalle As String
    Function Insertar(ByVal Codigo_Del_Talle As String, ByVal Descripcion_Del_Talle As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long) As Boolean


        ' ***  Funcion Insertar ***____________________________________________
        '  Sirve para Insertar un talle a la tabla Talle de la base de datos
        '____________________________________________________________________________
        cnn = New SqlConnection
        ' Abrir must hand back an open connection, since BeginTransaction below fails on a closed
        ' one.
        cnn = ser.Abrir
        ' se inicia la transaccion a la base de datos
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' This runs outside the Try, so a failure here reaches the caller as an exception rather
        ' than a False result; the transaction name is reused by Rollback.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTalle")
        cmd.Connection = cnn
        ' SqlClient requires the command to carry the pending transaction, otherwise
        ' ExecuteNonQuery throws.
        cmd.Transaction = myTrans

        Dim VarCodigo_Del_Talle As String = Codigo_Del_Talle
        Dim VarDescripcion_Del_Talle As String = Descripcion_Del_Talle
        Dim VarCodigo_De_Usuario As Long = Codigo_De_Usuario
        Dim VarCodigo_De_Empresa As Long = Codigo_De_Empresa

        Try
            sql = ""
            sql = "INSERT INTO Talle(CodUsuario, CodEmpresa, NumTalle, DesTalle, FecGra) VALUES ("

            sql = sql & CStr(VarCodigo_De_Usuario) & ", " & _
            CStr(VarCodigo_De_Empresa) & ", @NumTalle, @DesTalle, GETDATE())"


            cmd.CommandText = sql
            ' A Nothing argument becomes an empty string, so the parameter still has a value and
            ' is stored as "" instead of being reported as not supplied.
            cmd.Parameters.AddWithValue("@NumTalle", If(VarCodigo_Del_Talle, ""))
            cmd.Parameters.AddWithValue("@DesTalle", If(VarDescripcion_Del_Talle, ""))
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If the rollback itself raises a SqlException, it is swallowed, and every path
                ' out of this Catch returns False.
                myTrans.Rollback("InsertarTalle")
            Catch exDos As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Finally also runs after Return, so the connection is closed on both success and
            ' failure.
            ser.Cerrar(cnn)
        End Try
        '____________________________________________________________________________

    End Function
    ''' <summary>
    ''' Deletes every row whose NumTalle matches, with no company filter. It returns True even when
    ''' no row matched, because the count from ExecuteNonQuery is not checked.
    ''' </summary>
    Function Eliminar(ByVal Codigo_Del_Talle As String) As Boolean
        ' ***  Funcion Eliminar ***____________________________________________
        '  Sirve para Eliminar un talle de la tabla Talle de la base de datos
        '____________________________________________________________________________
        cnn = New SqlConnection
        cnn = ser.Abrir
        ' se inicia la transaccion a la base de datos
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTalle")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Dim VarCodigo_Del_Talle As String = Codigo_Del_Talle

        Try
            sql = ""

            sql = "DELETE FROM Talle WHERE NUMTALLE = @NumTalle"

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NumTalle", If(VarCodigo_Del_Talle, ""))
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTalle")
            Catch exDos As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        '____________________________________________________________________________


    End Function
    ''' <summary>
    ''' Rewrites the description, user and timestamp of the row matching both the talle code and the
    ''' company. True means the transaction committed, not that a row changed.
    ''' </summary>
    Function Modificar(ByVal Codigo_Del_Talle As String, ByVal Descripcion_Del_Talle As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long) As Boolean
        ' ***  Funcion Modificar ***____________________________________________
        '  Sirve para Modificar el talle en la tabla TalleS de la base de datos
        '____________________________________________________________________________
        cnn = New SqlConnection
        cnn = ser.Abrir
        ' se inicia la transaccion a la base de datos
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTalle")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Dim VarCodigo_Del_Talle As String = Codigo_Del_Talle
        Dim VarDescripcion_Del_Talle As String = Descripcion_Del_Talle
        Dim VarCodigo_De_Usuario As Long = Codigo_De_Usuario
        Dim VarCodigo_De_Empresa As Long = Codigo_De_Empresa

        Try
            sql = ""
            sql = "UPDATE Talle SET DesTalle = @DesTalle, CODUSUARIO = " & CStr(VarCodigo_De_Usuario) & ", FECGRA = GETDATE () WHERE NumTalle = @NumTalle and CodEmpresa = " & CStr(VarCodigo_De_Empresa) & " "

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DesTalle", If(VarDescripcion_Del_Talle, ""))
            cmd.Parameters.AddWithValue("@NumTalle", If(VarCodigo_Del_Talle, ""))
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarTalle")
            Catch exDos As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        '____________________________________________________________________________

    End Function
    ''' <summary>
    ''' Returns the codes of one company ordered by NumTalle. With no Catch, a Fill error propagates
    ''' after Finally closes the connection.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet
        ' ***  Funcion DsRecorrerCodigo ***_______________________________________
        '  Sirve para obtener los codigos de la tabla TalleS
        '_____________________________________________________________________________
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT NUMTALLE FROM Talle WHERE CodEmpresa = " & CStr(Codigo_De_Empresa) & " ORDER BY NumTalle"
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            ' Fill copies the rows into the DataSet, so it stays usable after Cerrar.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
        '_____________________________________________________________________________
    End Function
    ''' <summary>
    ''' Returns the trimmed code and description of one talle in one company; the table is empty
    ''' when nothing matches.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal Codigo_De_Talle As String, ByVal Codigo_De_Empresa As Long) As DataSet
        '*** Funcion DsRecorrerDescripcion***"
        '* Aqui se obtiene el codigo y la descripcion del Talle
        '_____________________________________________________________________________
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' RTRIM strips trailing spaces, so a stored "M   " comes back as "M".
        sql = "SELECT RTRIM(NUMTalle) as NUMTalle, RTRIM(DesTalle) as DesTalle FROM Talle WHERE NumTalle = @NumTalle AND CodEmpresa = " & CStr(Codigo_De_Empresa) & "  "
        Try
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@NumTalle", If(Codigo_De_Talle, ""))
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
        '_____________________________________________________________________________
    End Function

    ''' <summary>
    ''' Returns an open reader that the caller must close; closing it also closes cnn.
    ''' </summary>
    Function CargarTalles(ByVal Codigo_Empresa As Long) As SqlDataReader

        ' ***  Funcion CargarTalles ***_______________________________________
        '  Sirve para CargarLos valores de la tabla de TalleS en un COMBO
        '****************************************************************************
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT RTRIM(NUMTALLE) as NUMTALLE, RTRIM(DESTALLE) as DESTALLE FROM Talle WHERE CodEmpresa = " & CStr(Codigo_Empresa) & "  "
        Try

            cmd = New SqlCommand(sql, cnn)
            ' CloseConnection ties the connection to the reader's lifetime, which is why Cerrar is
            ' not called on the success path.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch
            ' Only when the reader could not be created is the connection closed here, before the
            ' original exception is rethrown.
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try
        '****************************************************************************
    End Function

End Class
