' Handles database work for dependents linked to a client, plus some client-level lookups and a
' full client insert. Most methods open the shared connection sqlc through ser.Abrir, build text
' in the shared sql field, run it on the shared cmd and close through ser.Cerrar in Finally. Write
' methods open a named transaction first and hand cmd to auditoria.InsertarTabla before
' committing, so the audit call gets the command while it is still bound to that transaction. Read
' methods fill DataTables held as fields, clearing them on each call, so an earlier result is
' replaced. Because cmd, sql, myTrans and the tables are shared fields, calls on one instance must
' not overlap.
Imports System.Data
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient
Imports BD.ABD
Public Class ClienteDependiente
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria

    Private ser As New BD.ABD
    Private sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String

    ''' <summary>
    ''' Each table is created once per instance and refilled by its method, so callers always
    ''' receive the same object back.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtZona As New DataTable("ZONA")
    Dim dtContacto As New DataTable("CONTACTO")
    Dim dtDatos As New DataTable("DATOS")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim cnn As SqlConnection
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date

    ''' <summary>
    ''' A Nothing value becomes an empty string, so AddWithValue always gets a String and every
    ''' parameter is sent as text for SQL Server to convert to the column type.
    ''' </summary>
    Private Sub AgregarParametro(ByVal comando As SqlCommand, ByVal nombre As String, ByVal valor As String)
        comando.Parameters.AddWithValue(nombre, If(valor, ""))
    End Sub

    Public Function Insertar(ByVal codclientedepen As String, ByVal codcliente As String, ByVal codusuario As String, ByVal codempresa As String, ByVal ceduladepen As String, ByVal nombredepen As String, ByVal apellidodepen As String, ByVal activo As Boolean) As Boolean
        ser.Abrir(sqlc)
        ' The command must carry both the connection and the transaction, because a command on a
        ' connection with an open local transaction fails unless its Transaction is set.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim Valor As String
        ' Valor is a String, so 1 or 0 is stored as "1" or "0" and pasted into the SQL as the
        ' ACTIVO literal, giving "GETDATE(), 1 )" when activo is True.
        If activo Then
            Valor = 1
        Else
            Valor = 0
        End If
        Try
            sql = ""
            ' The new key is computed inside the same batch: ISNULL makes an empty table start at
            ' 1, and a current maximum of 41 yields 42.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTEDEPEN), 0) + 1 FROM CLIENTEDEPENDIENTE) " & _
                  "INSERT INTO CLIENTEDEPENDIENTE(CODCLIENTEdepen, CODCLIENTE, CODUSUARIO, CODEMPRESA, CEDULADEPEN, NOMBREDEPEN, APELLIDODEPEN, FECGRA, ACTIVO) " & _
                  "VALUES(@CODIGO, @CODCLIENTE, @CODUSUARIO, @CODEMPRESA, @CEDULADEPEN, " & _
                  "@NOMBREDEPEN, @APELLIDODEPEN, GETDATE(), " & Valor & " ) "
            cmd.CommandText = sql
            AgregarParametro(cmd, "@CODCLIENTE", codcliente)
            AgregarParametro(cmd, "@CODUSUARIO", codusuario)
            AgregarParametro(cmd, "@CODEMPRESA", codempresa)
            AgregarParametro(cmd, "@CEDULADEPEN", ceduladepen)
            AgregarParametro(cmd, "@NOMBREDEPEN", nombredepen)
            AgregarParametro(cmd, "@APELLIDODEPEN", apellidodepen)
            cmd.ExecuteNonQuery()
            ' Clearing here hands the audit call a command with no leftover parameters from the
            ' insert.
            cmd.Parameters.Clear()
            ' The audit key is the cédula text, not the generated code. The three flag bytes are
            ' 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in Eliminar. CLng throws on non-numeric
            ' codusuario or codempresa, which sends control to Catch and rolls back the insert.
            auditoria.InsertarTabla("ClienteDependiente", "Codigo = " & ceduladepen, apellidodepen & " " & nombredepen, CByte(1), CByte(0), CByte(0), CLng(codusuario), CLng(codempresa), cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If Rollback itself throws while the transaction still has a connection, the method
            ' returns False silently; otherwise it falls through to the message and returns False.
            Try
                myTrans.Rollback("InsertarCliente")
            Catch sqlConExc As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Insertar = False
        Finally
            ' Clearing again in Finally keeps parameters from a failed call off the shared cmd,
            ' where they would collide with the next method's names.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal nombre As String, ByVal apellido As String, ByVal codcliente As String, ByVal ceduladepen As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal activo As Boolean) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        'Variable para obtener el valor de "activo"
        Dim Valor As String
        If activo Then
            Valor = 1
        Else
            Valor = 0
        End If
        Try
            sql = ""
            ' Only the name, surname and client code are parameters; the key and ACTIVO are pasted
            ' in, and the cédula is not updated, being used only for the audit text.
            sql = "UPDATE CLIENTEDEPENDIENTE SET NOMBREDEPEN = @NOMBRE, APELLIDODEPEN = @APELLIDO, CODCLIENTE = @CODCLIENTE, " & _
            " FECGRA = GETDATE(), ACTIVO = " & Valor & " WHERE CODCLIENTEdepen = " & codigo & " " & vbCrLf

            cmd.CommandText = sql
            AgregarParametro(cmd, "@NOMBRE", nombre)
            AgregarParametro(cmd, "@APELLIDO", apellido)
            AgregarParametro(cmd, "@CODCLIENTE", codcliente)
            ' Parameters are cleared before auditing for the same reason as in Insertar.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            'Audita(AUDITOR)
            auditoria.InsertarTabla("Clientes", "Codigo = " & ceduladepen, apellido & " " & nombre, CByte(0), CByte(1), CByte(0), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCliente")
            Catch sqlConExc As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal ceduladepen As String, ByVal nombre As String, ByVal apellido As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarClienteDependiente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The numeric key is concatenated directly, so the statement uses no parameters and
            ' nothing needs clearing.
            sql = "DELETE FROM CLIENTEDEPENDIENTE WHERE CODCLIENTEDEPEN = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("ClienteDependiente", "Codigo = " & ceduladepen, apellido & " " & nombre, CByte(0), CByte(0), CByte(1), codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarClienteDependiente")
            Catch sqlConExc As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike the other write methods, a failure here shows no message and just returns
            ' False.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' The argument is matched against CODEMPRESA, so the table holds the dependent keys of a whole
    ''' company. Errors are swallowed, leaving the table empty or partly filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODCLIENTEDEPEN " & _
            "FROM CLIENTEDEPENDIENTE " & _
            "WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCodigo)
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The inner join returns no row for a dependent whose CODCLIENTE has no match in CLIENTES.
        ' CLIENTE is built as trimmed surname, a space, then trimmed name.
        sql = " SELECT CD.CODCLIENTEDEPEN, RTRIM(CD.CEDULADEPEN) AS CEDULADEPEN,  " & _
                    "RTRIM(CD.NOMBREDEPEN) AS NOMBRE, RTRIM(CD.APELLIDODEPEN) AS APELLIDO,  " & _
            "CD.CODCLIENTE AS CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE,  " & _
            "RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE) AS CLIENTE, CD.ACTIVO  " & _
            "FROM CLIENTEDEPENDIENTE CD INNER JOIN CLIENTES C ON C.CODCLIENTE = CD.CODCLIENTE  " & _
            "WHERE CD.CODCLIENTEDEPEN = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' On error the message is shown and the cleared table is still returned.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtDescripcion)
    End Function

    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        Dim resultado As Long
        ser.Abrir(sqlc)
        sql = ""
        ' ISNUMERIC excludes non-numeric NUMCLIENTE values before the cast. A company with no
        ' numeric numbers gives 0.
        sql = "SELECT ISNULL(MAX(CAST(NUMCLIENTE AS NUMERIC(10))), 0) AS ULTIMO FROM CLIENTES " & _
        "WHERE ISNUMERIC(NUMCLIENTE) = 1 AND CODEMPRESA = " & codEmpresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' The query yields one row, so the loop assigns once. The Long is converted on return,
            ' so a maximum of 150 becomes "150". Any error is ignored and 0 is returned.
            While dr.Read
                resultado = CType(dr("ULTIMO"), Long)
            End While
        Catch ex As Exception

        Finally
            ' The reader must be closed before the connection is released, since an open reader
            ' holds the connection.
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return resultado
    End Function

    Public Function DatosCtaCte(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtDatos.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' ISNULL turns missing values into empty strings. The inner join drops accounts whose
        ' CODBANCO has no row in BANCO. Rows are sorted by bank description.
        sql = "SELECT ISNULL(C.CODCLIENTE,'') AS CODIGO, " & _
              "ISNULL(B.DESBANCO,'') AS BANCO, ISNULL(C.TITULAR,'') AS TITULAR, " & _
              "ISNULL(C.NUMCUENTA,'') AS CUENTA FROM CLIENTESCTABANCARIA C " & _
              "INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " & _
              "WHERE C.CODEMPRESA = " & codempresa & " " & _
              " AND C.CODCLIENTE = " & codcliente & _
              " ORDER BY BANCO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDatos)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Return (dtDatos)
    End Function

    Public Function InsertarMostrador(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, _
ByVal usugra As Integer, ByVal codempresa As Integer, ByVal codplancuenta As String, _
ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer, _
ByVal codtipocliente As Integer, ByVal numcedula As String, ByVal ruc As String, _
ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, _
ByVal email As String, ByVal web As String, ByVal limcredito As String, _
ByVal fechaingreso As String, ByVal porcentaje As String, ByVal observacion As String, _
ByVal diasVencimiento As Integer, ByVal condicionVenta As String, ByVal CODLISTA As Long, _
ByVal CODRUTA As Long, ByVal codchofer As Long, ByVal codrubroCliente As Long) As Integer

        cnn = New SqlConnection
        ' This path uses the connection returned by the parameterless ser.Abrir and its own
        ' command cmdX, not the shared sqlc and cmd.
        cnn = ser.Abrir

        'Instanciamos un Command Object para poder acceder al metodo CreateCommand         
        Dim cmdX As SqlCommand
        cmdX = cnn.CreateCommand

        ' The new client code is taken before the transaction begins, on the same connection.
        Dim codigo As Long = sentFuncion.MaximoMas1("codcliente", "Clientes", cnn)

        ' CDbl needs numeric text and runs outside the Try. A zero value is replaced by the
        ' literal NULL so the column receives SQL NULL, while any other value is pasted in
        ' unchanged.
        If CDbl(codplancuenta) = 0 Then
            codplancuenta = "NULL"
        End If

        'Manejo de fecha
        b = Now
        ' The current time is formatted with the es-PY culture and pasted in quotes as FECGRA, so
        ' the server must be able to parse that text as a date.
        strFecha = b.ToString(formato)

        'Lo que se hace a continuacion es controlar la transaccion, conectando y desconectando manualmente, por ser procesos largos.

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadUncommitted, "ClientesInsertar")
        cmdX.Connection = cnn
        cmdX.Transaction = myTrans

        ' A blank percentage is replaced by 0, which becomes the string "0" before being sent as a
        ' parameter.
        If porcentaje.Trim = "" Then
            porcentaje = 0
        End If
        Try
            sql = ""
            sql = "INSERT INTO clientes(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODUSUARIO, CODEMPRESA, CODPLANCUENTA, CODZONA, CODRUTA, CODCOBRADOR, " & _
                        "CODVENDEDOR, CODTIPOCLIENTE, NUMCEDULA, RUC, DIRECCION, " & _
                        "TELEFONO, CELULAR, FAX, EMAIL, WEB, LIMCREDITO, FECHAINGRESO, FECGRA, " & _
                        "PORCENTAJE, OBSERVACION, DIASVENCIMIENTO, CONDICIONVENTA, CODLISTA, CODCHOFER, CODRUBROCLIENTE) " & _
                " VALUES (" & _
                        "" & codigo & ", @NUMCLIENTE, @NOMBRE, @APELLIDO, " & usugra & "," & codempresa & ", " & codplancuenta & ", " & codzona & ", " & CODRUTA & ", " & codcobrador & ", " & codvendedor & ", " & codtipocliente & " , @NUMCEDULA, " & _
                        "@RUC,@DIRECCION,@TELEFONO,@CELULAR,@FAX,  " & _
                        "@EMAIL,@WEB, @LIMCREDITO,  @FECHAINGRESO,'" & strFecha & " ', @PORCENTAJE, @OBSERVACION, " & diasVencimiento & ", @CONDICIONVENTA, " & CODLISTA & ", " & codchofer & ", " & codrubroCliente & " )"

            'utilizamos el objeto Command que devuelve Conexion.CreateCommand (cnx.CreateCommand())
            'Debemos asignarle que parametros utilizara
            'Le pasamos el la propiedad CommandText el Query INSERT
            cmdX.CommandText = sql
            AgregarParametro(cmdX, "@NUMCLIENTE", numcliente)
            AgregarParametro(cmdX, "@NOMBRE", nombre)
            AgregarParametro(cmdX, "@APELLIDO", apellido)
            AgregarParametro(cmdX, "@NUMCEDULA", numcedula)
            AgregarParametro(cmdX, "@RUC", ruc)
            AgregarParametro(cmdX, "@DIRECCION", direccion)
            AgregarParametro(cmdX, "@TELEFONO", telefono)
            AgregarParametro(cmdX, "@CELULAR", celular)
            AgregarParametro(cmdX, "@FAX", fax)
            AgregarParametro(cmdX, "@EMAIL", email)
            AgregarParametro(cmdX, "@WEB", web)
            AgregarParametro(cmdX, "@LIMCREDITO", limcredito)
            AgregarParametro(cmdX, "@FECHAINGRESO", fechaingreso)
            AgregarParametro(cmdX, "@PORCENTAJE", porcentaje)
            AgregarParametro(cmdX, "@OBSERVACION", observacion)
            AgregarParametro(cmdX, "@CONDICIONVENTA", condicionVenta)
            'Al Ejecutar usamos executeNonQuery ya que no espera un resultado
            cmdX.ExecuteNonQuery()
            myTrans.Commit()
            ' The generated client code is returned so the caller can refer to the new row.
            Return CInt(codigo)
        Catch ex As Exception
            ' The message is shown before the rollback here, unlike the other write methods.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ClientesInsertar")
            Catch sqlConExc As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            'Con Return False obligamos la salida del metodo
            Return False
        Finally
            ' Closing through ser.Cerrar runs on success and failure alike.
            ser.Cerrar(cnn)
        End Try

    End Function
End Class
