' Inserts, updates, deletes and reads rows of the Concepto table for one company. Each method
' opens its own connection through BD.ABD and closes it in a Finally block. The write methods run
' their SQL inside a named ReadCommitted transaction. They commit on success, roll back by that
' name on any exception, and report failure through the return value instead of rethrowing. Before
' an insert or update with priority 1, helper calls on Funcion.Funcion check for an existing
' priority for the company and reset it; the two read methods fill a new DataSet with no
' transaction.
Imports Funcion
Imports BD
Imports System.Data.SqlClient

Public Class SentConcepto

    'Declarar las variables

    Dim sql As String
    Dim sentFuncion As New Funcion.Funcion
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As DateTime

    '-------------------------------------------------------------
    ' Proceso de Inserción
    '-------------------------------------------------------------

    Function Insertar(ByVal numConcepto As String, ByVal desConcepto As String, ByVal prioridad As String, ByVal usugra As Integer, ByVal codempresa As Integer) As Integer

        cnn = New SqlConnection 'Abre conexión
        Dim objBD As New BD.ABD
        cnn = objBD.Abrir

        Dim cmd2 As SqlCommand = cnn.CreateCommand
        ' The new key is the current largest codConcepto plus one, read through Funcion before the
        ' transaction starts; for example, a maximum of 41 gives 42, which is built into the
        ' INSERT text and returned.
        Dim code As Long = sentFuncion.Maximo("codConcepto", "Concepto") + 1 'Captura el siguente numerador

        b = DateTime.Parse(Now, formato)
        strFecha = b 'Capturar fecha actual

        'proceso de transacciones controladas en .NET

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConceptoInsertar")
        cmd2.Connection = cnn
        cmd2.Transaction = myTrans

        ' VB converts the string to a number for this comparison, so "1" enters the branch. None
        ' of the Funcion calls below are passed cnn or myTrans.
        If prioridad = 1 Then

            'Antes de insertar, verificar que no exista la prioridad

            If sentFuncion.ExistePrioridad("Concepto", "CODConcepto", codempresa, "codempresa", "prioridad") = True Then
                ' Runs only when ExistePrioridad reports an existing priority for the company, and
                ' always before the new row is written; the final argument passed is 0.
                sentFuncion.EstablerPrioridad("Concepto", usugra, codempresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        Try
            sql = ""
            ' codConcepto, usugra and codempresa are concatenated into the text, while the user
            ' strings and the priority go in as parameters; FECGRA is taken from the server clock
            ' through getdate.
            sql = "INSERT INTO Concepto " & _
            "(codConcepto, numConcepto, desConcepto, CODUSUARIO, CODEMPRESA, PRIORIDAD, FECGRA) " & _
            " VALUES (" & code & ", @numConcepto, @desConcepto, " & usugra & "," & codempresa & "," & _
            "@prioridad, getdate ())"
            cmd2.CommandText = sql
            ' A Nothing string is sent as an empty string rather than as a null parameter value.
            cmd2.Parameters.AddWithValue("@numConcepto", If(numConcepto, ""))
            cmd2.Parameters.AddWithValue("@desConcepto", If(desConcepto, ""))
            cmd2.Parameters.AddWithValue("@prioridad", prioridad)
            cmd2.ExecuteNonQuery()
            myTrans.Commit()
            ' Success returns the new codConcepto; the Catch paths return False, which becomes 0
            ' in this Integer function.
            Return code
        Catch myException As Exception

            Try
                ' Rolls back using the name given at BeginTransaction; if the rollback itself
                ' raises a SqlException, the method still returns False.
                myTrans.Rollback("ConceptoInsertar")
            Catch myRollbackException As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ' Runs after either Return, so the connection is closed on both success and failure.
            objBD.Cerrar(cnn) 'Cerrar la conexion
        End Try

    End Function

    '-------------------------------------------------------------
    ' Proceso de Eliminación
    '-------------------------------------------------------------

    Function Eliminar(ByVal valor_de_la_clave_primaria As Long) As Boolean

        cnn = New SqlConnection 'Abre conexión
        Dim objBD As New BD.ABD
        cnn = objBD.Abrir

        Dim cmd2 As SqlCommand = cnn.CreateCommand
        b = DateTime.Parse(Now, formato)
        strFecha = b 'Capturar fecha actual

        'proceso de transacciones controladas en .NET

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConceptoEliminar")
        cmd2.Connection = cnn
        cmd2.Transaction = myTrans

        Try
            sql = ""
            ' If no row has this codConcepto, the delete affects nothing but still commits and
            ' returns True.
            sql = "DELETE FROM Concepto WHERE codConcepto = " & valor_de_la_clave_primaria & "" 'valor de la clave primaria que desea eliminar

            cmd2.CommandText = sql
            cmd2.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch myException As Exception

            Try
                myTrans.Rollback("ConceptoEliminar")
            Catch myRollbackException As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            objBD.Cerrar(cnn) 'Cerrar la conexion
        End Try

    End Function

    '-------------------------------------------------------------
    ' Proceso de Modificación
    '-------------------------------------------------------------

    Function Modificar(ByVal numConcepto As String, ByVal desConcepto As String, ByVal prioridad As String, ByVal usugra As Integer, ByVal codempresa As Integer) As Integer

        cnn = New SqlConnection 'Abre conexión
        Dim objBD As New BD.ABD
        cnn = objBD.Abrir

        Dim cmd2 As SqlCommand = cnn.CreateCommand
        b = DateTime.Parse(Now, formato)
        strFecha = b 'Capturar fecha actual

        'proceso de transacciones controladas en .NET

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConceptoModificar")
        cmd2.Connection = cnn
        cmd2.Transaction = myTrans

        If prioridad = 1 Then

            'Antes de insertar, verificar que no exista la prioridad
            If sentFuncion.ExistePrioridad("Concepto", "CODConcepto", codempresa, "codempresa", "prioridad") = True Then
                sentFuncion.EstablerPrioridad("Concepto", usugra, codempresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        Try
            sql = ""
            ' The row is located by numConcepto and company, not by codConcepto, and CODEMPRESA is
            ' set to the same value it is matched on. If no row matches, nothing changes, yet the
            ' commit still happens and -1 is returned.
            sql = "UPDATE Concepto SET desConcepto=@desConcepto, " & _
             "CODUSUARIO=" & usugra & ", CODEMPRESA=" & codempresa & ", " & _
             "PRIORIDAD = @prioridad, FECGRA = GETDATE () " & _
             "WHERE numConcepto=@numConcepto AND CODEMPRESA = " & codempresa & ""

            cmd2.CommandText = sql
            cmd2.Parameters.AddWithValue("@desConcepto", If(desConcepto, ""))
            cmd2.Parameters.AddWithValue("@numConcepto", If(numConcepto, ""))
            cmd2.Parameters.AddWithValue("@prioridad", prioridad)
            cmd2.ExecuteNonQuery()
            myTrans.Commit()
            ' -1, the integer value of True, signals success; failure paths return False, which is
            ' 0.
            Return -1
        Catch myException As Exception

            Try
                myTrans.Rollback("ConceptoModificar")
            Catch myRollbackException As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            objBD.Cerrar(cnn) 'Cerrar la conexion
        End Try

    End Function

    '-------------------------------------------------------------
    ' Procedimiento para recorrer los códigos y con este obtener la descripción
    '-------------------------------------------------------------

    Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet

        cnn = New SqlConnection 'Abre conexión
        Dim objBD As New BD.ABD
        cnn = objBD.Abrir

        da = New SqlDataAdapter
        Try
            ' Selects only codConcepto for every row of the company; each value can then be passed
            ' to DsRecorrerDescripcion to get its text.
            da = New SqlDataAdapter("SELECT codConcepto FROM Concepto WHERE CODEMPRESA = " & cod_empresa & "", cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ' There is no Catch here, so a Fill error reaches the caller after the connection has
            ' been closed.
            objBD.Cerrar(cnn)
        End Try

        Return ds

    End Function

    '-------------------------------------------------------------
    ' Proceso de visualización de descripción por codigo
    '-------------------------------------------------------------

    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlConnection 'Abre conexión
        Dim objBD As New BD.ABD
        cnn = objBD.Abrir

        da = New SqlDataAdapter
        sql = ""
        ' rtrim strips trailing spaces from the two text columns. The table holds a row for each
        ' Concepto matching both the code and the company, and is empty when nothing matches.
        sql = "SELECT rtrim(numConcepto) as numConcepto, rtrim(desConcepto) as desConcepto, PRIORIDAD FROM Concepto WHERE codConcepto = " & codigo_de_busqueda & " AND CODEMPRESA = " & codigo_empresa & ""

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ' As in DsRecorrerCodigo, a failure in Fill propagates once this Finally has closed
            ' the connection.
            objBD.Cerrar(cnn)
        End Try

        Return ds

    End Function

End Class
