' Stores, changes, deletes and reads rows of the MODULOSISTEMAS table through connections returned
' by ser.Abrir(). Each write method opens a connection, starts a named ReadCommitted transaction,
' runs one statement, commits and closes the connection in Finally. The read methods fill a new
' DataSet through a SqlDataAdapter. The connection, transaction, adapter, DataSet and SQL text
' live in shared fields, so calls on one instance overwrite each other's state and must not
' overlap.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports System.Data
Imports System.Globalization

Public Class ModuloSistema
    Private sql As String
    Private ser As New ABD
    Private sentFuncion As New Funcion.Funcion
    Private cmd As SqlCommand
    Private ds As DataSet
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection
    Private myTrans As SqlTransaction
    ''' <summary>
    ''' Holds the code produced by the most recent Insertar call.
    ''' </summary>
    Private CodModulo As Long
    Private strFecha As String
    Private formato As New System.Globalization.CultureInfo("es-PY", True)
    Private fecha, b As Date
    'INICIO METODO DE INSERCION'
    Public Function Insertar(ByVal DESMODULO As String, ByVal medio As String, ByVal sistema As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim command = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarSistemas")
        command.Connection = cnn
        command.Transaction = myTrans
        ' The new code is the current maximum plus one: if Maximo returns 7, the row is stored
        ' with code 8.
        CodModulo = sentFuncion.Maximo("CODMODULO", "MODULOSISTEMAS") + 1
        Try
            ' Only the code is concatenated into the text; a Nothing description or system is sent
            ' as an empty string.
            sql = "" : sql = "INSERT INTO MODULOSISTEMAS(CODMODULO, DESCRIPCION, MEDIO, SISTEMA, FecGra) VALUES ( " & CodModulo & ", @DESMODULO, @MEDIO, @SISTEMA, GETDATE())"
            command.CommandText = sql
            command.Parameters.AddWithValue("@DESMODULO", If(DESMODULO, ""))
            command.Parameters.AddWithValue("@MEDIO", medio)
            command.Parameters.AddWithValue("@SISTEMA", If(sistema, ""))
            command.ExecuteNonQuery()
            ' True is returned only after the commit. On an exception the message box is shown and
            ' the function ends without a Return, so it yields the Boolean default False.
            myTrans.Commit()
            Return True

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Runs on success and on failure, so the connection opened above is always closed.
            cnn.Close()
        End Try
    End Function
    'FINAL METODO DE INSERCION'
    'INICIO METODO DE ELIMINAR'
    Public Function Eliminar(ByVal codModulos As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim command = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarModulos")
        command.Connection = cnn
        command.Transaction = myTrans

        Try
            ' The result of ExecuteNonQuery is ignored, so a code that matches no row still
            ' commits and returns True.
            sql = "" : sql = "DELETE FROM Modulosistemas WHERE codModulo = " & codModulos & ""
            command.CommandText = sql
            command.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rolls back by the same name given to BeginTransaction. If the rollback itself
                ' throws a SqlException, False is still returned.
                myTrans.Rollback("EliminarModulos")
            Catch exmyTrans As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try

    End Function
    'FINAL METODO DE ELIMINAR'
    'INICIO METODO DE MODIIFICAR '
    Public Function Modificar(ByVal CodModulos As Long, ByVal DESMODULOS As String, ByVal MEDIO As Long, ByVal SISTEMA As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim command = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarModulos")
        command.Connection = cnn
        command.Transaction = myTrans

        Try
            ' MEDIO and the code are placed inside quotes in the text, while the description and
            ' system go in as parameters. FECGRA is reset to the server's current time.
            sql = "" : sql = "UPDATE MODULOSISTEMAS SET DESCRIPCION = @DESMODULOS, MEDIO = '" & MEDIO & "', " & _
                                "SISTEMA = @SISTEMA, FECGRA = GETDATE () WHERE CODMODULO = '" & CodModulos & "' "
            command.CommandText = sql
            command.Parameters.AddWithValue("@DESMODULOS", If(DESMODULOS, ""))
            command.Parameters.AddWithValue("@SISTEMA", If(SISTEMA, ""))
            command.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarModulos")
            Catch exMyTrans As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try

    End Function
    'FINAL METODO DE MODIFICAR'
    'INICIO METODO DE RECORRER CODIGO'   
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlConnection
        ' This local ABD hides the field of the same name for this method only.
        Dim ser As New BD.ABD
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        ' Returns every stored code, trimmed, in one table with a single column.
        da = New SqlDataAdapter("SELECT RTRIM(CODMODULO) As CODMODULO FROM MODULOSISTEMAS", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function
    'FINAL METODO DE RECORRER CODIGO' 
    'INICIO METODO QUE CARGA LOS DATOS'
    Public Function DsRecorrerDescripcion(ByVal Codigo_De_Modulos As Long, ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        ' The aliases DESMODULO, DESSISTEMAS and MEDIO are the column names the returned table
        ' exposes. A code with no row gives an empty table.
        sql = "" : sql = "SELECT RTRIM(CODMODULO) AS CODMODULO, RTRIM(DESCRIPCION) AS DESMODULO, " & _
            "RTRIM(SISTEMA)AS DESSISTEMAS, RTRIM(MEDIO)AS MEDIO FROM MODULOSISTEMAS WHERE  " & _
            "CODMODULO = " & Codigo_De_Modulos
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet()
        Try
            da.Fill(ds)
        Finally
            ' Fill leaves an already open connection open, so it is closed here even when Fill
            ' fails.
            cnn.Close()
        End Try
        Return ds
    End Function
    'FINAL METODO QUE CARGA LOS DATOS'

End Class
