Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports System.Diagnostics.PerformanceCounter
Imports BD

Public Class Usuario
    ''' <summary>
    ''' Supplies and closes connections. Four methods replace it with a new instance before opening,
    ''' so later calls use that new instance.
    ''' </summary>
    Private ser As New ABD
    ''' <summary>
    ''' MaximoMas1 supplies the codes for new USUARIO and MODULOS rows. Each lookup runs on the same
    ''' connection before the transaction begins.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' These fields are shared by all methods and each call overwrites them, so afterwards they
    ''' hold the last call's SQL and objects. The write methods declare local cmd and myTrans, which
    ''' hide the cmd and myTrans fields.
    ''' </summary>
    Private sql As String
    Private cmd As SqlClient.SqlCommand
    Private ds As DataSet
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As SqlClient.SqlConnection
    Private tempUsuario As Long
    Dim myTrans As SqlClient.SqlTransaction
    Private strFecha As String
    ''' <summary>
    ''' Used to parse the current time in the write methods. CStr then turns it back into the text
    ''' written to FECGRA.
    ''' </summary>
    Private formato As New Globalization.CultureInfo("es-PY", True)
    Private fecha As DateTime
    Private b As DateTime

    'FUNCTION PARA INSERTAR USUARIO
    Public Function Insertar(ByVal Codigo_De_Empresa As Long, ByVal Descripcion_De_Usuario As String, _
    ByVal Contraseña As String, ByVal Nivel As Integer, ByVal Usuario_De_Grabación As String, ByVal codSucursal As String, ByVal email As String) As Long

        ' Stays 0 unless the insert commits, so 0 is the caller's only sign of failure once the
        ' transaction has begun.
        Dim resp As Long
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        ' Since VB compares Nothing equal to an empty string, both an empty and a Nothing email
        ' become DBNull, and EMAIL is stored as NULL.
        Dim valorEmail As Object
        If email = "" Then
            valorEmail = DBNull.Value
        Else
            valorEmail = email
        End If

        ' Now() is converted to text and parsed back with the es-PY culture. CStr then yields the
        ' string embedded in single quotes as the FECGRA literal.
        b = DateTime.Parse(Now(), formato)
        strFecha = CStr(b)
        Dim myTrans As SqlClient.SqlTransaction
        Try
            ' The code is computed before BeginTransaction, on the same connection. A result of 0
            ' is replaced by 1.
            tempUsuario = sentFuncion.MaximoMas1("CODUSUARIO", "USUARIO", cnn)
            If tempUsuario = 0 Then
                tempUsuario = 1
            End If
            ' If the code lookup or BeginTransaction throws, the connection is closed and the
            ' exception reaches the caller, unlike failures after this point.
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarUsuario")
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try
        cmd.Connection = cnn
        ' SqlClient refuses to run a command without its transaction while the connection has a
        ' local transaction pending, so this assignment is required.
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Codes, company and level are written into the text as numbers, while the strings go
            ' in as parameters. The vbNewLine only splits the statement text.
            sql = "INSERT INTO USUARIO(CODUSUARIO, CODEMPRESA, DESUSUARIO, PASSUSUARIO, NIVELCUENTA, USUGRA, FECGRA, CODSUCURSAL,EMAIL) " & _
            " VALUES (" & tempUsuario & ", " & Codigo_De_Empresa & ", @DESUSUARIO," & vbNewLine & _
            "@PASSUSUARIO, " & Nivel & ", @USUGRA, '" & strFecha & "', @CODSUCURSAL,@EMAIL)"
            cmd.CommandText = sql
            ' Appending an empty string turns a Nothing argument into an empty string, so every
            ' parameter receives a value.
            cmd.Parameters.AddWithValue("@DESUSUARIO", Descripcion_De_Usuario & "")
            cmd.Parameters.AddWithValue("@PASSUSUARIO", Contraseña & "")
            cmd.Parameters.AddWithValue("@USUGRA", Usuario_De_Grabación & "")
            cmd.Parameters.AddWithValue("@CODSUCURSAL", codSucursal & "")
            cmd.Parameters.AddWithValue("@EMAIL", valorEmail)
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            resp = tempUsuario
        Catch e As Exception
            Try
                ' Rolls back by the name given to BeginTransaction. A SqlException from the
                ' rollback itself is swallowed, and the result is 0 either way.
                myTrans.Rollback("InsertarUsuario")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    resp = 0
                End If
            End Try
            resp = 0
        Finally
            ' Runs on both success and failure, so the connection goes back through Cerrar on
            ' every path after the transaction began.
            ser.Cerrar(cnn)
        End Try

        Return resp

    End Function

    'FUNCTION PARA ELIMINAR 
    Public Function Eliminar(ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long) As Boolean
        Dim resp As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        b = DateTime.Parse(Now(), formato)
        strFecha = CStr(b)
        Dim myTrans As SqlClient.SqlTransaction
        Try
            ' Only a failure to begin the transaction reaches the caller as an exception. A
            ' failing DELETE is reported as False.
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarUsuario")
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Deletes the rows matching both company and user code, with both written into the
            ' text as numbers.
            sql = "DELETE FROM USUARIO WHERE CODEMPRESA = " & Codigo_De_Empresa & " AND CODUSUARIO = " & Codigo_De_Usuario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            ' True means the DELETE ran and committed. It is also True when no row matched,
            ' because the affected row count is not read.
            resp = True
        Catch e As Exception
            Try
                myTrans.Rollback("EliminarUsuario")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    resp = False
                End If
            End Try
            resp = False
        Finally
            ser.Cerrar(cnn)
        End Try

        Return resp

    End Function

    'FUNTION PARA MODIFICAR 
    Public Function Modificar(ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, ByVal Descripcion_De_Usuario As String, ByVal Contrasena As String, _
    ByVal Nivel As Integer, ByVal Usuario_De_Grabacion As Long, ByVal codSucursal As String, ByVal email As String) As Boolean
        Dim resp As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        Dim valorEmail As Object
        If email = "" Then
            valorEmail = DBNull.Value
        Else
            valorEmail = email
        End If

        b = DateTime.Parse(Now(), formato)
        strFecha = CStr(b)
        Dim myTrans As SqlClient.SqlTransaction
        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarUsuario")
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Unlike Insertar, USUGRA takes the numeric Usuario_De_Grabacion directly in the text,
            ' and FECGRA is reset to the current time string.
            sql = "UPDATE USUARIO SET DESUSUARIO = @DESUSUARIO, PASSUSUARIO = @PASSUSUARIO, " & vbNewLine & _
            "NIVELCUENTA = " & Nivel & ", USUGRA = " & Usuario_De_Grabacion & ", FECGRA = '" & strFecha & "', CODSUCURSAL =@CODSUCURSAL, EMAIL= @EMAIL " & vbNewLine & _
             "WHERE CODEMPRESA  = " & Codigo_De_Empresa & " And CODUSUARIO = " & Codigo_De_Usuario & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DESUSUARIO", Descripcion_De_Usuario & "")
            cmd.Parameters.AddWithValue("@PASSUSUARIO", Contrasena & "")
            cmd.Parameters.AddWithValue("@CODSUCURSAL", codSucursal & "")
            cmd.Parameters.AddWithValue("@EMAIL", valorEmail)
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            ' True once committed, including when the WHERE matched no row.
            resp = True
        Catch e As Exception
            Try
                myTrans.Rollback("ModificarUsuario")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    resp = False
                End If
            End Try
            resp = False
        Finally

            ser.Cerrar(cnn)
        End Try

        Return resp

    End Function

    'DATASET PARA RECORRER USUARIO
    Public Function DsRecorrerUsuario(ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' Lists only the user codes of one company. Fill puts them in the DataSet's single table,
        ' which is empty when the company has no users.
        sql = "SELECT CODUSUARIO FROM USUARIO WHERE CODEMPRESA = " & Codigo_De_Empresa & ""

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ' Closes the connection even when Fill throws. Because there is no Catch, the
            ' exception still reaches the caller.
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    'DATASET PARA RECORRER USUARIO DESCRIPCION
    Public Function DsRecorrerUsuarioDescripcion(ByVal Codigo_De_Usuario As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' The left join keeps users with no matching branch, and ISNULL then yields CODSUCURSAL 0
        ' and empty NUMSUCURSAL, DESSUCURSAL and EMAIL. RTRIM strips trailing blanks and also
        ' returns NIVELCUENTA as text.
        sql = "SELECT RTRIM(U.DESUSUARIO) AS DESUSUARIO, RTRIM(U.PASSUSUARIO) AS PASSUSUARIO, RTRIM(U.NIVELCUENTA)AS NIVELCUENTA  " & _
        ", ISNULL(S.CODSUCURSAL,0) As CODSUCURSAL " & vbNewLine & ", ISNULL(RTRIM(S.NUMSUCURSAL),'') As NUMSUCURSAL " & vbNewLine & _
        ", ISNULL(S.DESSUCURSAL,'') As DESSUCURSAL, ISNULL(U.EMAIL,'') AS EMAIL " & vbNewLine & _
         "FROM USUARIO U left join sucursal s on s.codsucursal = u.codsucursal WHERE U.CODUSUARIO = " & Codigo_De_Usuario & _
        " ORDER BY DESUSUARIO"
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

    'DATASET PARA RECORRER SISTEMAS
    Public Function DsRecorrerSistemas(ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' Returns every system of the company, with code, number and description, ordered by
        ' number.
        sql = "SELECT CODSISTEMAS, RTRIM(NUMSISTEMAS) AS NUMSISTEMAS, RTRIM(DESSISTEMAS) AS DESSISTEMAS FROM SISTEMAS WHERE " _
        & " CODEMPRESA = " & Codigo_De_Empresa & " ORDER BY NUMSISTEMAS "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function
    ''' <summary>
    ''' Same query as DsRecorrerSistemas, narrowed to one system code as well as the company.
    ''' </summary>
    Public Function DsRecorrerSistemas1(ByVal Codigo_De_Empresa As Long, ByVal Codigo_Sistema As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT CODSISTEMAS, RTRIM(NUMSISTEMAS) AS NUMSISTEMAS, RTRIM(DESSISTEMAS) AS DESSISTEMAS FROM SISTEMAS WHERE " _
        & " CODEMPRESA = " & Codigo_De_Empresa & " And CODSISTEMAS = " & Codigo_Sistema & " ORDER BY NUMSISTEMAS "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function
    'DATASET PARA RECORRER MODULOS
    Public Function DsRecorrerModulos(ByVal Codigo_De_Sistemas As Long, ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' Returns the modules of one system within one company, code and description only. There
        ' is no ORDER BY, so the server decides row order.
        sql = "SELECT RTRIM(CODMODULO) As CODMODULO, RTRIM(DESMODULO) AS DESMODULO FROM MODULOS WHERE CODSISTEMAS = " & Codigo_De_Sistemas & " And " _
        & "CODEMPRESA = " & Codigo_De_Empresa & " "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    'DATASET PARA RECORRER MODULOS DESCRIPCION
    Public Function DsRecorrerModulosDescripcion(ByVal Codigo_De_Modulo As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' Joins module to system through CODSISTEMAS in the WHERE clause, so a module whose system
        ' row is absent returns nothing. It filters by module code alone.
        sql = "SELECT RTRIM(M.CODMODULO)AS CODMODULO, RTRIM(M.DESMODULO) AS DESMODULO, RTRIM(S.DESSISTEMAS)AS DESSISTEMAS, " _
        & "RTRIM(M.CODSISTEMAS)AS CODSISTEMAS, RTRIM(S.NUMSISTEMAS) AS NUMSISTEMAS, RTRIM(M.USUARIO)AS USUARIO FROM " _
        & "MODULOS M, SISTEMAS S  WHERE M.CODSISTEMAS=S.CODSISTEMAS And  M.CODMODULO = " & Codigo_De_Modulo & " "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

    'DATASET PARA RECORRER MODULOS USUARIOS
    Public Function DsRecorrerModulosUsuarios(ByVal Codigo_De_Sistemas As Long, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Modulo As Long, ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' SELECT, INSERT, UPDATE, DELETE, PRINT and DESC are reserved words, so they need
        ' brackets, and the aliases add an S so result columns avoid those names. Returns one
        ' module's permission flags for a user, system and company.
        sql = "SELECT RTRIM(MU.CODMODULO)AS CODMODULO, RTRIM(MU.[SELECT])AS SELECTS, RTRIM(MU.[INSERT])AS INSERTS, " _
        & "RTRIM(MU.[UPDATE])AS UPDATES, RTRIM(MU.[DELETE])AS DELETES, RTRIM(MU.[PRINT])AS PRINTS, " _
        & "RTRIM(MU.LIMITECREDITO)AS LIMITECREDITO, RTRIM(MU.[DESC])AS DESCS, " _
        & "RTRIM(MU.VENCIDAS)AS VENCIDAS, RTRIM(MU.ANULAR)AS ANULAR, RTRIM(M.DESMODULO)AS DESMODULO FROM MODULOS M, MODULOUSUARIO MU " _
        & "WHERE M.CODSISTEMAS = " & Codigo_De_Sistemas & " And MU.CODMODULO = M.CODMODULO And MU.CODUSUARIO = " & Codigo_De_Usuario & " And " _
        & "MU.CODMODULO = " & Codigo_De_Modulo & " And MU.CODEMPRESA = " & Codigo_De_Empresa & " "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

    'DATAREADER PARA TODOS LOS USUARIOS
    Public Function TodosLosUsuarios(ByVal Codigo_De_Empresa As Long) As SqlDataReader
        ' Returns an open reader. With CommandBehavior.CloseConnection, the connection closes only
        ' when the caller closes the reader, so the caller must close it.
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        ' Lists each distinct name, password and level across every USUARIO row. The GROUP BY on
        ' the same columns yields the same rows as DISTINCT.
        sql = "SELECT DISTINCT DESUSUARIO AS Descripcion, RTRIM(PASSUSUARIO) AS PASSWORD, " _
        & "NIVELCUENTA AS NIVEL FROM USUARIO  GROUP BY DESUSUARIO, PASSUSUARIO, NIVELCUENTA ORDER BY DESUSUARIO "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try

    End Function


    'PARA COMPROBAR SI EXISTE EL USUARIO
    Public Function ExisteUsuario(ByVal Descripcion As String, ByVal Contrasenha As String, ByVal Codigo_De_Empresa As Long) As Boolean

        Dim Maximo As Long
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        ' MAX always returns exactly one row, which is NULL when no user matches the name,
        ' password and company.
        sql = "select max(codusuario) as maximo from usuario where desusuario = @desusuario" & _
        " AND passusuario = @passusuario and codempresa = " & Codigo_De_Empresa & ""
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@desusuario", Descripcion & "")
            cmd.Parameters.AddWithValue("@passusuario", Contrasenha & "")
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' Assigning a NULL maximum to a Long throws, and the inner Catch turns that into
                ' False. Any match gives True; the value itself is not used afterwards.
                Maximo = dr.Item("maximo")
                Return True
            Catch
                Return False
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch
            ' Errors raised while building or executing the query close the connection and are
            ' rethrown. So only the no-match case becomes False.
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try

    End Function


    'DATASET PARA RECORRER MODULOS
    Public Function DsRecorrerModulos1(ByVal Codigo_De_Sistemas As Long, ByVal Codigo_De_Usuario As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' Same permission columns as DsRecorrerModulosUsuarios, but returns every module of the
        ' system for which the user has a row.
        sql = "SELECT RTRIM(MU.CODMODULO)AS CODMODULO, RTRIM(MU.[SELECT])AS SELECTS, RTRIM(MU.[INSERT])AS INSERTS, " _
        & "RTRIM(MU.[UPDATE])AS UPDATES, RTRIM(MU.[DELETE])AS DELETES, RTRIM(MU.[PRINT])AS PRINTS, " _
        & "RTRIM(MU.LIMITECREDITO)AS LIMITECREDITO, RTRIM(MU.[DESC])AS DESCS, " _
        & "RTRIM(MU.VENCIDAS)AS VENCIDAS, RTRIM(MU.ANULAR)AS ANULAR, RTRIM(M.DESMODULO)AS DESMODULO FROM MODULOS M, MODULOUSUARIO MU " _
        & "WHERE M.CODSISTEMAS = " & Codigo_De_Sistemas & " AND MU.CODMODULO = M.CODMODULO AND MU.CODUSUARIO = " & Codigo_De_Usuario & " "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    'FUNCTION PARA INSERTAR EL MODULO DEL USUARIO
    Public Function InsertarModulosUsuario(ByVal Codigo_De_Modulo As Long, ByVal Codigo_De_Usuario As Long, ByVal ModSelect As Integer, _
    ByVal ModInsert As Integer, ByVal ModUpdate As Integer, ByVal ModDelete As Integer, ByVal ModPrint As Integer, ByVal ModVencidas As Integer, ByVal ModLimiteCredito As Integer, ByVal ModDesc As Integer, _
    ByVal ModAnular As Integer, ByVal Codigo_De_Empresa As Long) As Boolean
        Dim resp As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        b = DateTime.Parse(Now(), formato)
        strFecha = CStr(b)
        Dim myTrans As SqlClient.SqlTransaction
        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarModuloUsuario")
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            ' Every value is numeric and written straight into the text, so no parameters are
            ' added. FECGRA takes the client time string built above.
            sql = "INSERT INTO MODULOUSUARIO(CODUSUARIO, CODEMPRESA, CODMODULO, [SELECT], [INSERT], [UPDATE], [DELETE], [PRINT], " _
                & "VENCIDAS, LIMITECREDITO, [DESC], ANULAR, FECGRA) " _
                & "VALUES (" & Codigo_De_Usuario & ", " & Codigo_De_Empresa & ", " & Codigo_De_Modulo & ", " & ModSelect & ", " _
                & ModInsert & ", " & ModUpdate & ", " & ModDelete & ", " _
                & ModPrint & ", " & ModVencidas & ", " & ModLimiteCredito & ", " & ModDesc & ", " _
                & ModAnular & ", '" & strFecha & "') "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            resp = True
        Catch e As Exception
            ' Unlike the user methods, this shows the error message in a message box before
            ' rolling back, then still returns False.
            MsgBox("Error" & vbNewLine & e.Message)
            Try
                myTrans.Rollback("InsertarModuloUsuario")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    resp = False
                End If
            End Try
            resp = False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return resp
    End Function

    'FUNCTION PARA MODIFICAR EL MODULO DEL USUARIO
    Public Function ModificarModulosUsuario(ByVal Codigo_De_Modulo As Long, ByVal Codigo_De_Usuario As Long, ByVal ModSelect As Integer, _
    ByVal ModInsert As Integer, ByVal ModUpdate As Integer, ByVal ModDelete As Integer, ByVal ModPrint As Integer, _
    ByVal ModVencidas As Integer, ByVal ModLimiteCredito As Integer, ByVal ModDesc As Integer, ByVal ModAnular As Integer, ByVal Codigo_De_Empresa As Long) As Boolean
        Dim resp As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        b = DateTime.Parse(Now(), formato)
        strFecha = CStr(b)
        Dim myTrans As SqlClient.SqlTransaction
        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "UpdateModuloUsuario")
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            ' Rewrites the nine permission flags of the rows for this module and user. FECGRA
            ' keeps the value written at insert.
            sql = "UPDATE MODULOUSUARIO SET [SELECT] = " & ModSelect & ", [INSERT] = " & ModInsert & _
            ", [UPDATE] = " & ModUpdate & ", [DELETE] = " & ModDelete & ", [PRINT] = " & ModPrint & _
            ", VENCIDAS = " & ModVencidas & ", LIMITECREDITO = " & ModLimiteCredito & ", [DESC] = " & ModDesc & _
            ", ANULAR = " & ModAnular & _
            " WHERE CODMODULO = " & Codigo_De_Modulo & " AND CODUSUARIO = " & Codigo_De_Usuario & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            resp = True
        Catch e As Exception
            MsgBox("Error" & vbNewLine & e.Message)
            Try
                myTrans.Rollback("UpdateModuloUsuario")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    resp = False
                End If
            End Try
            resp = False
        Finally

            ser.Cerrar(cnn)
        End Try

        Return resp

    End Function

    'PARA SABER SI EXISTE EL MODULO DEL USUARIO 
    Public Function ExisteModuloUsuario(ByVal Codigo_De_Sistemas As Long, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Modulo As Long, ByVal Codigo_De_Empresa As Long) As Boolean

        Dim Maximo As Long
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        ' Filters on module and user code. MAX gives one row, which is NULL when the user has no
        ' row for the module.
        sql = "select max(codmodulo) as maximo from modulousuario WHERE CODMODULO = " & Codigo_De_Modulo & " AND CODUSUARIO = " & Codigo_De_Usuario & ""
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' A NULL maximum fails the Long assignment and becomes False; any match gives
                ' True.
                Maximo = dr.Item("maximo")
                Return True
            Catch
                Return False
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try
    End Function
    'PARA SABER SI EXISTE EL MODULO DE LA EMPRESA  TABLA MODULOS
    Public Function ExisteModulo(ByVal Descripcion_De_Modulo As String, ByVal codigo_De_Sistema As Long, ByVal Codigo_De_Empresa As Long) As Boolean

        ser = New ABD
        cnn = ser.Abrir
        ' DESMODULO is compared with LIKE, so % or _ in the description act as wildcards; without
        ' them the match is exact.
        sql = "SELECT CODMODULO AS CODIGO FROM MODULOS WHERE DESMODULO Like(@DESMODULO" & _
            ") AND CODSISTEMAS = " & codigo_De_Sistema & " AND CODEMPRESA = " & Codigo_De_Empresa
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@DESMODULO", Descripcion_De_Modulo & "")
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' A first code above 0 gives True. If no row comes back, Item throws, the empty
                ' Catch swallows it, and the function ends without a Return, yielding the default
                ' False.
                If dr.Item("Codigo") > 0 Then
                    Return True
                Else
                    Return False
                End If
            Catch
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try
    End Function
    'FUNCTION PARA INSERTAR NUEVO MODULO
    Public Function InsertarModulo(ByVal Descripcion_De_Modulo As String, ByVal Codigo_De_Sistemas As Long, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long) As Boolean
        Dim resp As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlClient.SqlTransaction
        Dim tempModulo As Long
        Try
            ' The new module code is taken as returned, without the 0-to-1 replacement Insertar
            ' makes, and is read before the transaction starts.
            tempModulo = sentFuncion.MaximoMas1("CODMODULO", "MODULOS", cnn)
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarModulos")
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' FECGRA comes from the server's GETDATE() rather than a client string, and USUARIO
            ' stores the creating user's code. The method reports only True or False, not the new
            ' code.
            sql = "INSERT INTO MODULOS(CODMODULO, CODSISTEMAS, CODEMPRESA, DESMODULO, USUARIO, FECGRA) " _
            & " VALUES (" & tempModulo & ", " & Codigo_De_Sistemas & ", " & Codigo_De_Empresa & ", @DESMODULO, " _
            & Codigo_De_Usuario & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DESMODULO", Descripcion_De_Modulo & "")
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            resp = True
        Catch e As Exception
            Try
                myTrans.Rollback("InsertarModulos")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    resp = False
                End If
            End Try
            resp = False
        Finally
            ser.Cerrar(cnn)
        End Try

        Return resp
    End Function

End Class
