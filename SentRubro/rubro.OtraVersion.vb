Imports System.Data.SqlClient
Imports BD
Imports Funcion

''' <summary>
''' Connection, transaction and SQL text are kept in fields shared by every method, so an instance
''' should serve one call at a time.
''' </summary>
Public Class rubro

    Dim sql As String
    Dim ser As New BD.ABD
    Dim sentFuncion As New Funcion.Funcion
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim myTrans As SqlTransaction
    Dim Codrubro As Long

    ''' <summary>
    ''' Adds a category for the company and returns True only after Commit; any failure inside the
    ''' Try ends in False, never in an exception.
    ''' </summary>
    Public Function Insertar(ByVal NUMRUBRO As String, ByVal DESRUBRO As String, ByVal CODLINEA As String, ByVal CodUSU As Long, ByVal CodEmpresa As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir      'conexion con la base de datos
        Dim cmd As SqlCommand

        cmd = cnn.CreateCommand
        'inicio la transaccion que esta dentro del procedimiento
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarRubro")

        'establezco los objetos command y transaccion para que la transaccion se sincronice
        'con la ejecucion  del comando
        cmd.Connection = cnn
        ' SqlClient throws on execute if a command on a connection with an open transaction has no
        ' Transaction set.
        cmd.Transaction = myTrans

        'Obtengo Maximo Numero
        Codrubro = sentFuncion.Maximo("codrubro", "rubro")
        'sumo uno al ultimo Codigo de la BD
        Codrubro = Codrubro + 1

        Try
            sql = "" 'ESTABLEZCO LOS PARAMETROS QUE UTILIZARE EN LA INSTRUCCION
            ' CODrubro is the value from sentFuncion.Maximo plus one, e.g. 41 gives 42. FecGra
            ' takes the server clock, not the client's.
            sql = "INSERT INTO RUBRO (CODrubro, CODlinea, CodUsuario, CodEmpresa, Numrubro, Desrubro, FecGra) VALUES ( " & Codrubro & ", @CODLINEA, " & CodUSU & ", " & CodEmpresa & ", @NUMRUBRO, @DESRUBRO, GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODLINEA", CODLINEA)
            ' A Nothing number or description is stored as an empty string, while CODLINEA is
            ' passed as given.
            cmd.Parameters.AddWithValue("@NUMRUBRO", If(NUMRUBRO, ""))
            cmd.Parameters.AddWithValue("@DESRUBRO", If(DESRUBRO, ""))
            cmd.ExecuteNonQuery()

            myTrans.Commit()    'si la inserccion del registro se realizo con exito
            Return True  'Retorno True
        Catch ex As Exception

            Try
                ' The name matches the one given to BeginTransaction, so the whole transaction is
                ' undone.
                myTrans.Rollback("InsertarRubro")
            Catch ie As SqlException
                'si Commit o rollback generan una execpcion es probable que  
                'la transaccion nunca haya sido realizada por el servidor
                'de la base de datos,
                'o que haya sido terminada pro causa de un problema con la conexion
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Callers only learn that the change failed; the exception is not passed on.
            Return False
        Finally
            ' Runs on every path, including after Return True, so the connection is never left
            ' open here.
            cnn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Deletes by codrubro alone, with no company filter, and returns True even when no row had
    ''' that code.
    ''' </summary>
    Public Function Eliminar(ByVal codrubro As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir

        Dim cmd As SqlCommand

        cmd = cnn.CreateCommand()

        'inicio la transaccion que esta dentro del procedimiento
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarRubro")

        'establezco los objetos command y transaccion para que la transaccion se sincronice
        'con la ejecucion  del comando
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM rubro" & " WHERE codrubro = " & codrubro & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()    'si la eliminacion del registro se realizo con exito
            Return True  'Retorno True
        Catch ex As Exception

            Try
                myTrans.Rollback("EliminarRubro")
            Catch ie As SqlException
                'si Commit o rollback generan una execpcion es probable que  
                'la transaccion nunca haya sido realizada por el servidor
                'de la base de datos,
                'o que haya sido terminada pro causa de un problema con la conexion
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' The row is found by its number within the company. Neither the number nor codrubro changes,
    ''' and True is returned even if no row matched.
    ''' </summary>
    Public Function Modificar(ByVal NUMrubro As String, ByVal DESrubro As String, ByVal codlinea As String, ByVal CodUSU As Long, ByVal Codigo_De_Empresa As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir      'conexion con la base de datos
        Dim cmd As SqlCommand

        cmd = cnn.CreateCommand

        'inicio la transaccion que esta dentro del procedimiento
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarRubro")


        'establezco los objetos command y transaccion para que la transaccion se sincronice
        'con la ejecucion  del comando
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE rubro" & " SET Desrubro = @DESRUBRO, codlinea = @CODLINEA, CODUSUARIO = " & CodUSU & ", FECGRA = GETDATE ()  WHERE Numrubro = @NUMRUBRO and CodEmpresa = " & Codigo_De_Empresa & " "
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DESRUBRO", If(DESrubro, ""))
            cmd.Parameters.AddWithValue("@CODLINEA", codlinea)
            cmd.Parameters.AddWithValue("@NUMRUBRO", If(NUMrubro, ""))
            cmd.ExecuteNonQuery()

            myTrans.Commit()    'si la modificacion del registro se realizo con exito
            Return True  'Retorno True
        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarRubro")
            Catch ie As SqlException
                'si Commit o rollback generan una execpcion es probable que  
                'la transaccion nunca haya sido realizada por el servidor
                'de la base de datos,
                'o que haya sido terminada pro causa de un problema con la conexion
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns one table of codes ordered by category number, and an empty table for a company with
    ''' no categories.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir 'Iniciando la conexion

        da = New SqlClient.SqlDataAdapter  'Instanciando el adaptador
        sql = "" 'Limpiando la varible sql

        'Creando la consulta para obtener el Codigo del Rubro
        sql = "SELECT codrubro" & _
        " FROM rubro WHERE CodEmpresa = " & Codigo_De_Empresa & " ORDER BY NumRUBRO" 'Rellenado la varible sql
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet

        Try
            da.Fill(ds)
        Finally
            cnn.Close()        'Cerrando la conexion
        End Try

        Return ds 'Retornando la varible resultado de la consulta
    End Function

    ''' <summary>
    ''' The inner join to LINEA drops a category whose line is missing, giving an empty table. RTRIM
    ''' strips trailing padding from the text columns.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal Codigo_De_Rubro As Long, ByVal CODEMPRESA As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir 'Iniciando la conexion

        da = New SqlClient.SqlDataAdapter  'Instanciando el adaptador
        sql = "" 'Limpiando la varible sql

        'Creando la consulta para obtener el Descripcion del Rubro
        sql = "SELECT RTRIM(L.NUMRUBRO) AS NUMRUBRO, RTRIM(L.DESRUBRO) AS DESRUBRO, L.CODLINEA, RTRIM(F.NUMLINEA) AS NUMLINEA, RTRIM(F.DESLINEA) AS DESLINEA " & _
        " FROM RUBRO L, LINEA F WHERE  L.CODRUBRO = " & Codigo_De_Rubro & " AND L.CODLINEA = F.CODLINEA " 'Rellenado la varible sql
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet

        Try
            da.Fill(ds)
        Finally
            cnn.Close()        'Cerrando la conexion
        End Try

        Return ds 'Retornando la varible resultado de la consulta
    End Function


End Class
