' Reads and writes rows of the PRECIO table, where each row is keyed by branch, product, customer
' type, priority, currency and company. Each write method gets a connection from the BD.ABD helper
' and runs one SQL statement inside a named ReadCommitted transaction. It commits, then reports
' success or failure through its return value instead of throwing, and hands the connection to
' ser.Cerrar on every path. The read methods fill a new DataSet from a SELECT. Every method
' reassigns the class-level connection, SQL text and related fields, so calls running at the same
' time on one instance overwrite each other's state.
Imports BD.ABD
Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports System.Globalization
Public Class SentPrecio
    Dim ser As New BD.ABD
    Dim sentfuncion As New Funcion.Funcion
    Dim sql As String
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    ''' <summary>
    ''' Returns codproducto after a successful commit and 0 after any failure. The SQL text is built
    ''' by concatenating the values, and usugra and codempresa are written as quoted literals,
    ''' unlike the other numbers. FECGRA takes the database server's GETDATE rather than a client
    ''' time.
    ''' </summary>
    Public Function Insertar(ByVal codsucursal As Integer, ByVal codproducto As Integer, ByVal codtipocliente As Integer, ByVal codprioridad As Integer, ByVal codmoneda As Integer, ByVal precioventa As Integer, ByVal usugra As Integer, ByVal codempresa As Integer) As Integer
        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir()
        ' This local cmd hides the class-level cmd field, which is only used by ValidarNuevo.
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' The transaction is named so the Rollback below can name it too. The command must be
        ' enlisted on it, because SqlClient refuses to run a command on a connection with a
        ' pending local transaction unless the command's Transaction is set.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PreciosInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "INSERT INTO PRECIO(CODSUCURSAL, CODPRODUCTO, CODUSUARIO, CODEMPRESA, CODTIPOCLIENTE, CODPRIORIDAD, CODMONEDA, PRECIOVENTA, FECGRA) " & _
                  " VALUES (" & codsucursal & ", " & codproducto & ", " & _
                  "'" & usugra & "','" & codempresa & "', " & codtipocliente & "," & codprioridad & "," & codmoneda & " ," & precioventa & ", GETDATE ())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return codproducto
        Catch ex As Exception
            Try
                ' Only a SqlException from the rollback is caught here. Whether or not the
                ' connection is still attached, the method ends up returning 0.
                myTrans.Rollback("PreciosInsertar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Finally runs after the return value has been chosen, so the connection is released
            ' on success and on failure alike.
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes every row that matches all six key values. It returns True even when no row matched,
    ''' because the row count from ExecuteNonQuery is not checked.
    ''' </summary>
    Public Function Eliminar(ByVal codsucursal As Integer, ByVal codproducto As Integer, ByVal codtipocliente As Integer, ByVal codprioridad As Integer, ByVal codmoneda As Integer, ByVal codempresa As Integer) As Boolean
        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PreciosEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM PRECIO" & _
                  " WHERE CODSUCURSAL=" & codsucursal & " AND " & _
                  "CODPRODUCTO=" & codproducto & " AND" & _
                  " CODTIPOCLIENTE=" & codtipocliente & " AND" & _
                  " CODPRIORIDAD = " & codprioridad & " AND" & _
                  " CODMONEDA = " & codmoneda & " AND" & _
                  " CODEMPRESA=" & codempresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The rollback mirrors Insertar: a SqlException raised while rolling back still
                ' leads to False.
                myTrans.Rollback("PreciosEliminar")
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
    ''' <summary>
    ''' Changes only CODUSUARIO and PRECIOVENTA, and leaves FECGRA as it was. The six key values
    ''' choose the rows. As in Eliminar, True means the statement ran, not that any row changed.
    ''' </summary>
    Public Function Modificar(ByVal codsucursal As Integer, ByVal codproducto As Integer, ByVal codtipocliente As Integer, ByVal codprioridad As Integer, ByVal codmoneda As Integer, ByVal precioventa As Integer, ByVal usugra As Integer, ByVal codempresa As Integer) As Boolean
        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PreciosModificar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE PRECIO SET CODUSUARIO=" & usugra & ", PRECIOVENTA = " & precioventa & _
                  " WHERE CODSUCURSAL=" & codsucursal & " AND " & _
                  "CODPRODUCTO=" & codproducto & " AND" & _
                  " CODTIPOCLIENTE=" & codtipocliente & " AND" & _
                  " CODPRIORIDAD = " & codprioridad & " AND" & _
                  " CODMONEDA = " & codmoneda & " AND" & _
                  " CODEMPRESA=" & codempresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("PreciosModificar")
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

    ''' <summary>
    ''' Returns one column, CODPRODUCTO, for every price row of the company. There is no DISTINCT,
    ''' so a product priced in two currencies appears twice, for example two rows with product 5.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal empcodigo As Long) As DataSet


        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODPRODUCTO FROM PRECIO WHERE CODEMPRESA = " & empcodigo & ""
        ' This replaces the empty adapter created just above. The adapter holds the SQL and the
        ' connection that Fill uses.
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            ' There is no Catch, so an error from Fill propagates to the caller after Finally has
            ' closed the connection.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' The fixed text lists six tables with no join conditions, so varwhere is the whole filter. It
    ''' must supply the table joins itself, as DsRecorrerDescripcionbuscar writes them out, or the
    ''' result is the cross product of all six tables.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal empcodigo As Long, ByVal varwhere As String) As DataSet
        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT PR.CODTIPOCLIENTE, RTRIM(TC.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, " & _
                                "RTRIM(TC.DESTIPOCLIENTE) AS DESTIPOCLIENTE, " & _
                                "PR.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL," & _
                                "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                                "PR.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
                                " RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
                                "PR.CODPRIORIDAD, RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD, " & _
                                "RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD, " & _
                                "PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & _
                                "PR.CODUSUARIO, PR.CODEMPRESA, PR.PRECIOVENTA, PR.FECGRA" & _
                                " FROM PRECIO PR, SUCURSAL S, MONEDA M, TIPOCLIENTE TC," & _
                                " PRECIOPRIORIDAD PP, PRODUCTOS PO" & _
                                " WHERE " & varwhere & " ", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Uses the same column list as DsRecorrerDescripcion, but with fixed inner joins on customer
    ''' type, currency, product, branch and priority. A price row shows up only if all five lookup
    ''' rows exist. For example, a price whose CODMONEDA has no MONEDA row is left out.
    ''' </summary>
    Public Function DsRecorrerDescripcionbuscar(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataSet
        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT PR.CODTIPOCLIENTE,RTRIM(TC.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE," & _
                                "RTRIM(TC.DESTIPOCLIENTE) AS DESTIPOCLIENTE," & _
                                " PR.CODSUCURSAL,RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                                "PR.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
                                " RTRIM(M.DESMONEDA) AS DESMONEDA, PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD,RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD, " & _
                                " PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, PR.CODUSUARIO, PR.CODEMPRESA, PR.PRECIOVENTA, " & _
                                "PR.FECGRA FROM PRECIO PR, SUCURSAL S, MONEDA M, TIPOCLIENTE TC, " & _
                                "PRECIOPRIORIDAD PP, PRODUCTOS PO WHERE " & _
                                "PR.CODPRODUCTO = " & codigo_de_busqueda & " AND " & _
                                "PR.CODEMPRESA = " & empcodigo & " AND " & _
                                "PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND " & _
                                "PR.CODMONEDA = M.CODMONEDA  AND " & _
                                "PR.CODPRODUCTO = PO.CODPRODUCTO  AND " & _
                                "PR.CODSUCURSAL = S.CODSUCURSAL AND " & _
                                "PR.CODPRIORIDAD = PP.CODPRIORIDAD", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function


    ''' <summary>
    ''' Returns the largest value of nombre_campo in nombre_tabla among rows that match four
    ''' column/value pairs plus codempresa. Column and table names are written into the SQL text,
    ''' while the values are bound as parameters.
    ''' </summary>
    Public Function ValidarNuevo(ByVal nombre_campo As String, _
                                 ByVal nombre_tabla As String, ByVal campo_buscado1 As String, ByVal campo_buscado2 As String, _
                                 ByVal campo_buscado3 As String, ByVal campo_buscado5 As String, ByVal variable_text1 As String, ByVal variable_text2 As String, _
                                 ByVal variable_text3 As String, ByVal variable_text5 As String, ByVal codigo_empresa As Long) As Long
        ' A new BD.ABD instance replaces the shared ser before the connection is opened.
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado1 & " = @valor1 and " & campo_buscado2 & " = @valor2 and " & campo_buscado3 & " = @valor3 and " & campo_buscado5 & " = @valor5 and codempresa = @codempresa "
        cmd = New SqlCommand(sql, cnn)
        ' If() turns a Nothing argument into an empty string, so the parameter always has a value
        ' to send.
        cmd.Parameters.AddWithValue("@valor1", If(variable_text1, ""))
        cmd.Parameters.AddWithValue("@valor2", If(variable_text2, ""))
        cmd.Parameters.AddWithValue("@valor3", If(variable_text3, ""))
        cmd.Parameters.AddWithValue("@valor5", If(variable_text5, ""))
        cmd.Parameters.AddWithValue("@codempresa", codigo_empresa.ToString())
        ' Clearing dr first means that if ExecuteReader fails, Finally does not close a reader
        ' left over from an earlier call.
        dr = Nothing
        Try
            dr = cmd.ExecuteReader()
            dr.Read()
            ' MAX returns a single row even when nothing matches; the value is then NULL, and
            ' converting DBNull to Long throws, which the Catch turns into 0. With matching values
            ' 3 and 7 the result is 7.
            Return dr("maximo")
        Catch
            Return 0
        Finally
            ' The reader is closed before the connection is given back to ser.Cerrar.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
