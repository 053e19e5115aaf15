' Reads and writes client rows in ClientesIxmelix on SQL Server and runs lookup queries for
' cities, contacts and bank accounts. Insertar, Modificar and Eliminar each run their SQL and then
' an audit entry on the shared connection sqlc and command cmd inside one named transaction. If
' anything throws, they roll back and return False. The DataTable readers clear and refill one
' field table each and return that same instance, and every reader catches its own errors, either
' silently or with a message box. InsertarMostrador is a separate insert path with its own
' connection and command, no audit entry, and the new client code as its result.
Imports BD.ABD
Imports System.Data.SqlClient
Imports System.Data.OleDb

''' <summary>
''' Data access for ClientesIxmelix. Each write opens its own connection and transaction and closes
''' the connection in Finally.
''' </summary>
Public Class SentClientesIxmelix


    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Insertar, Modificar and Eliminar each hand it their command while that command still carries
    ''' the open transaction, just before Commit.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria


    Dim ser As New BD.ABD
    ''' <summary>
    ''' The connection, command and transaction are shared by every method except InsertarMostrador.
    ''' Because they are fields, whatever one call leaves on cmd stays there until the next call
    ''' overwrites or clears it.
    ''' </summary>
    Dim sqlc As New SqlClient.SqlConnection
    Dim cmd As New SqlClient.SqlCommand 'command
    Dim myTrans As SqlClient.SqlTransaction 'transaction

    ''' <summary>
    ''' Shared SQL text that each method rebuilds from an empty string before use.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' There is one result table per query method. Each call clears the rows and refills the same
    ''' instance, so a table a caller kept from an earlier call changes under it.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtZona As New DataTable("ZONA")
    Dim dtContacto As New DataTable("CONTACTO")
    Dim dtDatos As New DataTable("DATOS")

    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas

    ''' <summary>
    ''' cnn, strFecha and b are used only by InsertarMostrador, which opens its own connection
    ''' instead of sqlc.
    ''' </summary>
    Dim cnn As SqlClient.SqlConnection
    Dim strFecha As String
    ''' <summary>
    ''' Culture used in InsertarMostrador to parse the current time before it is turned back into
    ''' text for FECGRA.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date

    ''' <summary>
    ''' Turns Nothing into an empty string before adding the parameter. A SqlParameter whose value
    ''' is Nothing counts as not supplied, and the statement would then fail for that name.
    ''' </summary>
    Private Sub AgregarTexto(ByVal comando As SqlClient.SqlCommand, ByVal nombre As String, ByVal valor As String)
        If valor Is Nothing Then valor = ""
        comando.Parameters.Add(New SqlClient.SqlParameter(nombre, CObj(valor)))
    End Sub

    ''' <summary>
    ''' The literal text "NULL" is the sentinel the write methods put in empty codes; it is sent as
    ''' DBNull so the column is stored as NULL. Any other text is passed as a string and left to SQL
    ''' Server to convert to the column's numeric type.
    ''' </summary>
    Private Sub AgregarNumero(ByVal comando As SqlClient.SqlCommand, ByVal nombre As String, ByVal valor As String)
        If valor = "NULL" Then
            comando.Parameters.Add(New SqlClient.SqlParameter(nombre, CObj(DBNull.Value)))
        Else
            comando.Parameters.Add(New SqlClient.SqlParameter(nombre, CObj(valor)))
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after the insert, the optional birth-date update and the audit entry have
    ''' all run and the transaction has committed. Every failure ends in a rollback attempt and
    ''' False, so callers learn nothing more than success or failure.
    ''' </summary>
    Public Function Insertar(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal codtipocliente As String, ByVal fechaIngreso As String, ByVal fechaNac As String, ByVal dni As String, ByVal ruc As String, ByVal exento As String, ByVal inactivo As String, ByVal tipocliente As String, ByVal direccion As String, ByVal direnvio As String, ByVal codciudad As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcobrador As String, ByVal codvendedor As String, ByVal codcomision As String, ByVal limitecredito As String, ByVal diasvencimiento As String, ByVal porcentaje As String, ByVal codcuenta As String, ByVal condicionvta As String, ByVal obs As String, ByVal codSucursal As String, ByVal listaprecio As String, ByVal codzona As String, ByVal barrio As String, ByVal codchofer As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codRuta As String, ByVal codRubroCliente As String) As Boolean

        ' Val reads the leading number of a string and gives 0 for "" or text without digits. So
        ' "0", "" or "abc" all become the "NULL" sentinel, while "7" stays "7". The same rule is
        ' repeated for each optional foreign-key code below.
        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codtipocliente) = 0 Then
            codtipocliente = "NULL"
        End If
        If Val(codcobrador) = 0 Then
            codcobrador = "NULL"
        End If
        If Val(codvendedor) = 0 Then
            codvendedor = "NULL"
        End If
        ' The commission code is tested for an empty string rather than with Val. Here "" becomes
        ' NULL, but "0" is kept and stored as 0.
        If codcomision = "" Then
            codcomision = "NULL"
        End If
        If Val(codSucursal) = 0 Then
            codSucursal = "NULL"
        End If

        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If
        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        If Val(codchofer) = 0 Then
            codchofer = "NULL"
        End If

        If Val(codRuta) = 0 Then
            codRuta = "NULL"
        End If

        ' The string is compared numerically, so "-1" becomes "1", while "0" and "1" pass through
        ' unchanged. The same mapping applies to inactivo and tipocliente.
        If exento = -1 Then
            exento = 1
        End If

        If inactivo = -1 Then
            inactivo = 1
        End If

        If tipocliente = -1 Then
            tipocliente = 1
        End If

        If Val(codRubroCliente) = 0 Then
            codRubroCliente = "NULL"
        End If

        ' The connection has to be open before BeginTransaction. The transaction name given here
        ' is the one the Catch block rolls back to.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' The new key is computed as the current MAX(CODCLIENTE) + 1 in the same batch as the
            ' INSERT. For example, a maximum of 41 gives 42, and an empty table gives ISNULL 0 + 1
            ' = 1. FECHANACIMIENTO is always inserted as NULL. codUsuario and codEmpresa are Long
            ' values written straight into the text.
            sql &= "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTE), 0) + 1 FROM ClientesIxmelix) " _
                & "INSERT INTO ClientesIxmelix(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODTIPOCLIENTE, FECHAINGRESO, " _
                & "FECHANACIMIENTO, NUMCEDULA, RUC, CLIENTEEXENTO, DIRECCION, DIRENVIO, CODZONA, TELEFONO, CELULAR, FAX, " _
                & "EMAIL, WEB, CODCOBRADOR, CODVENDEDOR, CODIGOCOMISION, LIMCREDITO, DIASVENCIMIENTO, PORCENTAJE, " _
                & "CODPLANCUENTA, CONDICIONVENTA, OBSERVACION, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA, CODLISTA, " _
                & "ESTADOCLIENTE, CODCIUDAD, BARRIO, CODCHOFER, CODRUTA, CODRUBROCLIENTE, TIPOCLIENTE) " _
                & "VALUES(@CODIGO, @NUMCLIENTE, @NOMBRE, @APELLIDO, @CODTIPOCLIENTE, " _
                & "@FECHAINGRESO, " _
                & "NULL, @NUMCEDULA, @RUC, @CLIENTEEXENTO, @DIRECCION, @DIRENVIO, @CODZONA, " _
                & "@TELEFONO, @CELULAR, @FAX, @EMAIL, @WEB, @CODCOBRADOR, " _
                & "@CODVENDEDOR, @CODIGOCOMISION, @LIMCREDITO, @DIASVENCIMIENTO, @PORCENTAJE, " _
                & "@CODPLANCUENTA, @CONDICIONVENTA, @OBSERVACION, @CODSUCURSAL, " & codUsuario & ", " _
                & codEmpresa & ", GETDATE(), @CODLISTA, @ESTADOCLIENTE, @CODCIUDAD, @BARRIO, " _
                & "@CODCHOFER , @CODRUTA, @CODRUBROCLIENTE, @TIPOCLIENTE ) " & vbCrLf

            ' The birth date is set by a second statement appended to the same batch. @CODIGO
            ' exists only inside this batch, which is why the UPDATE cannot be a separate command.
            ' An empty fechaNac leaves the column NULL.
            If fechaNac <> "" Then
                sql &= "UPDATE ClientesIxmelix SET FECHANACIMIENTO = @FECHANACIMIENTO WHERE CODCLIENTE = @CODIGO "
                AgregarTexto(cmd, "@FECHANACIMIENTO", fechaNac)
            End If

            ' SqlClient matches parameters by name, so the order of these calls need not follow
            ' the column list.
            AgregarTexto(cmd, "@NUMCLIENTE", numcliente)
            AgregarTexto(cmd, "@NOMBRE", nombre)
            AgregarTexto(cmd, "@APELLIDO", apellido)
            AgregarNumero(cmd, "@CODTIPOCLIENTE", codtipocliente)
            AgregarTexto(cmd, "@FECHAINGRESO", fechaIngreso)
            AgregarTexto(cmd, "@NUMCEDULA", dni)
            AgregarTexto(cmd, "@RUC", ruc)
            AgregarNumero(cmd, "@CLIENTEEXENTO", exento)
            AgregarTexto(cmd, "@DIRECCION", direccion)
            AgregarTexto(cmd, "@DIRENVIO", direnvio)
            AgregarNumero(cmd, "@CODZONA", codzona)
            AgregarTexto(cmd, "@TELEFONO", telefono)
            AgregarTexto(cmd, "@CELULAR", celular)
            AgregarTexto(cmd, "@FAX", fax)
            AgregarTexto(cmd, "@EMAIL", mail)
            AgregarTexto(cmd, "@WEB", web)
            AgregarNumero(cmd, "@CODCOBRADOR", codcobrador)
            AgregarNumero(cmd, "@CODVENDEDOR", codvendedor)
            AgregarNumero(cmd, "@CODIGOCOMISION", codcomision)
            AgregarNumero(cmd, "@LIMCREDITO", limitecredito)
            AgregarNumero(cmd, "@DIASVENCIMIENTO", diasvencimiento)
            AgregarNumero(cmd, "@PORCENTAJE", porcentaje)
            AgregarNumero(cmd, "@CODPLANCUENTA", codcuenta)
            AgregarTexto(cmd, "@CONDICIONVENTA", condicionvta)
            AgregarTexto(cmd, "@OBSERVACION", obs)
            AgregarNumero(cmd, "@CODSUCURSAL", codSucursal)
            AgregarNumero(cmd, "@CODLISTA", listaprecio)
            AgregarNumero(cmd, "@ESTADOCLIENTE", inactivo)
            AgregarNumero(cmd, "@CODCIUDAD", codciudad)
            AgregarTexto(cmd, "@BARRIO", barrio)
            AgregarNumero(cmd, "@CODCHOFER", codchofer)
            AgregarNumero(cmd, "@CODRUTA", codRuta)
            AgregarNumero(cmd, "@CODRUBROCLIENTE", codRubroCliente)
            AgregarNumero(cmd, "@TIPOCLIENTE", tipocliente)

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()
            ' The parameters are cleared before cmd is handed to the audit call, so the audit
            ' receives the connection and transaction without this insert's values.
            cmd.Parameters.Clear()

            ' The audit text uses the caller's numcliente, not the generated CODCLIENTE. For
            ' example, numcliente "150" and dni "123" give "Codigo = 150 DNI = 123". The flags 1,
            ' 0, 0 here differ from Modificar's 0, 1, 0 and Eliminar's 0, 0, 1.
            auditoria.InsertarTabla("Clientes", "Codigo = " & numcliente & " DNI = " & dni, apellido & " " & nombre, 1, 0, 0, codUsuario, codEmpresa, cmd)


            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' If the rollback itself throws while the transaction still has a connection, False is
            ' returned with no message. Otherwise the original exception is shown and False is
            ' still returned.
            Try
                myTrans.Rollback("InsertarCliente")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' cmd is a field reused by every later call. Without this clear, the next call would
            ' add duplicate parameter names after a failure that happened before the first clear.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Updates the row whose CODCLIENTE equals codigo and audits the change in the same
    ''' transaction, using the same NULL and -1 normalisation as Insertar. It returns True only
    ''' after commit.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numCliente As String, ByVal nombre As String, ByVal apellido As String, ByVal codtipocliente As String, ByVal fechaingreso As String, ByVal fechanac As String, ByVal dni As String, ByVal ruc As String, ByVal exento As String, ByVal inactivo As String, ByVal tipocliente As String, ByVal direccion As String, ByVal direnvio As String, ByVal codciudad As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcobrador As String, ByVal codvendedor As String, ByVal codcomision As String, ByVal limitecredito As String, ByVal diasvencimiento As String, ByVal porcentaje As String, ByVal codcuenta As String, ByVal condicionvta As String, ByVal obs As String, ByVal codSucursal As String, ByVal listaprecio As String, ByVal codzona As String, ByVal barrio As String, ByVal codchofer As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codRuta As String, ByVal codRubroCliente As String) As Boolean

        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codtipocliente) = 0 Then
            codtipocliente = "NULL"
        End If
        If Val(codcobrador) = 0 Then
            codcobrador = "NULL"
        End If
        If Val(codvendedor) = 0 Then
            codvendedor = "NULL"
        End If

        If Val(codchofer) = 0 Then
            codchofer = "NULL"
        End If

        If Val(codSucursal) = 0 Then
            codSucursal = "NULL"
        End If
        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If
        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        If Val(codRuta) = 0 Then
            codRuta = "NULL"
        End If

        If codcomision = "" Then
            codcomision = "NULL"
        End If


        If exento = -1 Then
            exento = 1
        End If

        If inactivo = -1 Then
            inactivo = 1
        End If

        If tipocliente = -1 Then
            tipocliente = 1
        End If

        If Val(codRubroCliente) = 0 Then
            codRubroCliente = "NULL"
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' NUMCLIENTE is not in the SET list, so numCliente only feeds the audit text. codigo,
            ' codUsuario and codEmpresa are numbers concatenated into the text, and
            ' FECHANACIMIENTO is reset to NULL first.
            sql &= "UPDATE ClientesIxmelix SET NOMBRE = @NOMBRE, APELLIDO = @APELLIDO" _
                   & ", CODTIPOCLIENTE = @CODTIPOCLIENTE, FECHAINGRESO = @FECHAINGRESO" _
                   & ", FECHANACIMIENTO = NULL, NUMCEDULA = @NUMCEDULA, RUC = @RUC, CLIENTEEXENTO = @CLIENTEEXENTO" _
                   & ",  ESTADOCLIENTE = @ESTADOCLIENTE , DIRECCION = @DIRECCION" _
                   & ", DIRENVIO = @DIRENVIO, CODZONA = @CODZONA, TELEFONO = @TELEFONO, CELULAR = @CELULAR" _
                   & ", FAX = @FAX, EMAIL = @EMAIL, WEB = @WEB, CODCOBRADOR = @CODCOBRADOR" _
                   & ", CODVENDEDOR = @CODVENDEDOR, CODIGOCOMISION = @CODIGOCOMISION, LIMCREDITO = @LIMCREDITO" _
                   & ", DIASVENCIMIENTO = @DIASVENCIMIENTO, PORCENTAJE = @PORCENTAJE, CODPLANCUENTA = @CODPLANCUENTA" _
                   & ", CONDICIONVENTA = @CONDICIONVENTA, OBSERVACION = @OBSERVACION,  CODSUCURSAL = @CODSUCURSAL, CODLISTA = @CODLISTA, CODCIUDAD = @CODCIUDAD, BARRIO = @BARRIO,  CODCHOFER = @CODCHOFER" _
                   & ", TIPOCLIENTE  =  @TIPOCLIENTE , CODUSUARIO = " & codUsuario & ", CODEMPRESA = " & codEmpresa _
                   & ", FECGRA = GETDATE(), CODRUTA = @CODRUTA, CODRUBROCLIENTE = @CODRUBROCLIENTE " _
                   & " WHERE CODCLIENTE = " & codigo & " " & vbCrLf

            ' Because the first statement always clears the birth date, passing an empty fechanac
            ' removes a stored date, while a non-empty one sets it again in the same batch.
            If fechanac <> "" Then
                sql &= "UPDATE ClientesIxmelix SET FECHANACIMIENTO = @FECHANACIMIENTO WHERE CODCLIENTE = " & codigo & " "
                AgregarTexto(cmd, "@FECHANACIMIENTO", fechanac)
            End If

            AgregarTexto(cmd, "@NOMBRE", nombre)
            AgregarTexto(cmd, "@APELLIDO", apellido)
            AgregarNumero(cmd, "@CODTIPOCLIENTE", codtipocliente)
            AgregarTexto(cmd, "@FECHAINGRESO", fechaingreso)
            AgregarTexto(cmd, "@NUMCEDULA", dni)
            AgregarTexto(cmd, "@RUC", ruc)
            AgregarNumero(cmd, "@CLIENTEEXENTO", exento)
            AgregarNumero(cmd, "@ESTADOCLIENTE", inactivo)
            AgregarTexto(cmd, "@DIRECCION", direccion)
            AgregarTexto(cmd, "@DIRENVIO", direnvio)
            AgregarNumero(cmd, "@CODZONA", codzona)
            AgregarTexto(cmd, "@TELEFONO", telefono)
            AgregarTexto(cmd, "@CELULAR", celular)
            AgregarTexto(cmd, "@FAX", fax)
            AgregarTexto(cmd, "@EMAIL", mail)
            AgregarTexto(cmd, "@WEB", web)
            AgregarNumero(cmd, "@CODCOBRADOR", codcobrador)
            AgregarNumero(cmd, "@CODVENDEDOR", codvendedor)
            AgregarNumero(cmd, "@CODIGOCOMISION", codcomision)
            AgregarNumero(cmd, "@LIMCREDITO", limitecredito)
            AgregarNumero(cmd, "@DIASVENCIMIENTO", diasvencimiento)
            AgregarNumero(cmd, "@PORCENTAJE", porcentaje)
            AgregarNumero(cmd, "@CODPLANCUENTA", codcuenta)
            AgregarTexto(cmd, "@CONDICIONVENTA", condicionvta)
            AgregarTexto(cmd, "@OBSERVACION", obs)
            AgregarNumero(cmd, "@CODSUCURSAL", codSucursal)
            AgregarNumero(cmd, "@CODLISTA", listaprecio)
            AgregarNumero(cmd, "@CODCIUDAD", codciudad)
            AgregarTexto(cmd, "@BARRIO", barrio)
            AgregarNumero(cmd, "@CODCHOFER", codchofer)
            AgregarNumero(cmd, "@TIPOCLIENTE", tipocliente)
            AgregarNumero(cmd, "@CODRUTA", codRuta)
            AgregarNumero(cmd, "@CODRUBROCLIENTE", codRubroCliente)

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The audit flags are 0, 1, 0 for a modification. Parameters were cleared just above,
            ' so the audit gets the bare command with its transaction.
            auditoria.InsertarTabla("Clientes", "Codigo = " & numCliente & " DNI = " & dni, apellido & " " & nombre, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCliente")
            Catch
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

    ''' <summary>
    ''' Deletes by CODCLIENTE and writes an audit entry with flags 0, 0, 1 before committing. The
    ''' other arguments only build the audit text.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numCliente As String, ByVal nombre As String, ByVal apellido As String, ByVal dni As String, ByVal ruc As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' The affected-row count from ExecuteNonQuery is not checked. A codigo that matches no
            ' row still writes an audit entry and returns True.
            sql = "DELETE FROM ClientesIxmelix WHERE CODCLIENTE = " & codigo & " "
            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Clientes", "Codigo = " & numCliente & " DNI = " & dni, apellido & " " & nombre, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCliente")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Modificar, a failure here returns False without showing the
            ' exception.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists the CODCLIENTE values of one company: the argument is compared with CODEMPRESA, not
    ''' with a client code. Errors are swallowed, leaving the table empty or partly filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter

        sql = ""

        sql = "SELECT CODCLIENTE FROM ClientesIxmelix WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads the full description of one client, with codes and texts from the related lookup
    ''' tables, into dtDescripcion. On error the exception is shown and the table is returned as far
    ''' as it was filled.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        ' All joins are LEFT, so a client with a missing or unmatched lookup code still comes
        ' back, with 0 or '' in those columns. Style 103 formats dates as dd/mm/yyyy. An empty
        ' birth date comes back as '', which matches the empty-string test the write methods use.
        sql = " SELECT C.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " _
            & " RTRIM(C.NOMBRE) AS NOMBRE, RTRIM(C.APELLIDO) AS APELLIDO, " _
            & " RTRIM(C.NUMCEDULA) AS NUMCEDULA, RTRIM(C.RUC) AS RUC, " _
            & " RTRIM(C.DIRECCION) AS DIRECCION, RTRIM(C.DIRENVIO) AS DIRENVIO, " _
            & " ISNULL(P.CODPLANCUENTA, 0) AS CUENTACLIENTE, " _
            & " ISNULL(RTRIM(P.NUMPLANCUENTA), '') AS NUMPLANCUENTACLIENTE, " _
            & " ISNULL(RTRIM(P.DESPLANCUENTA), '') AS DESPLANCUENTACLIENTE, " _
            & " ISNULL(RTRIM(C.BARRIO),'') AS BARRIO, ISNULL(Z.CODZONA, 0) AS CODZONA, " _
            & " ISNULL(CC.CODCIUDAD, 0) AS CODCIUDAD, " _
            & " ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, " _
            & " ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " _
            & " ISNULL(C.CODCOBRADOR, 0) AS CODCOBRADOR, " _
            & " ISNULL(RTRIM(CO.NUMCOBRADOR), '') AS NUMCOBRADOR, " _
            & " ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR, " _
            & " ISNULL(C.CODVENDEDOR, 0) AS CODVENDEDOR, " _
            & " ISNULL(RTRIM(VE.NUMVENDEDOR), '') AS NUMVENDEDOR, " _
            & " ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR, " _
            & " ISNULL(CH.CODCHOFER, 0) AS CODCHOFER, " _
            & " ISNULL(RTRIM(CH.NUMCHOFER), '') AS NUMCHOFER, " _
            & " ISNULL(RTRIM(CH.DESCHOFER), '') AS DESCHOFER, " _
            & " ISNULL(RU.CODRUTA, 0) AS CODRUTA, " _
            & " ISNULL(RTRIM(RU.NUMRUTA), '') AS NUMRUTA, " _
            & " ISNULL(RTRIM(RU.DESRUTA), '') AS DESRUTA, " _
            & " ISNULL(TI.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, " _
            & " ISNULL(RTRIM(TI.NUMTIPOCLIENTE), '') AS NUMTIPOCLIENTE, " _
            & " ISNULL(RTRIM(TI.DESTIPOCLIENTE), '') AS DESTIPOCLIENTE, " _
            & " ISNULL(E.CODEJECUTIVOCTA, 0) AS CODEJECUTIVOCTA, " _
            & " ISNULL(RTRIM(E.NUMEJECUTIVO), '') AS NUMEJECUTIVOCTA, " _
            & " ISNULL(RTRIM(E.DESEJECUTIVO), '') AS DESEJECUTIVOCTA, " _
            & " ISNULL(RTRIM(C.NUMEROTOL), '') AS TOL, " _
            & " ISNULL(C.CLIENTEEXENTO, 0) AS EXENTO, " _
            & " ISNULL(C.ESTADOCLIENTE, 0) AS ESTADOCLIENTE, " _
            & " ISNULL(C.TIPOCLIENTE, 0) AS TIPOCLIENTE, " _
            & " ISNULL(S.CODSUCURSAL, 0) AS CODSUCURSAL, " _
            & " ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL, " _
            & " ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, " _
            & " RTRIM(C.TELEFONO) AS TELEFONO, RTRIM(C.CELULAR) AS CELULAR, RTRIM(C.FAX) AS FAX, " _
            & " RTRIM(C.EMAIL) AS EMAIL, RTRIM(C.WEB) AS WEB, " _
            & " C.LIMCREDITO AS CREDITO, C.PORCENTAJE AS PORCENTAJE, DIASVENCIMIENTO AS VENCIMIENTO, " _
            & " RTRIM(C.OBSERVACION) AS OBSERVACION, RTRIM(CONDICIONVENTA) AS CONDICIONVENTA, " _
            & " RTRIM(CONVERT(VARCHAR(10),C.FECHAINGRESO,103)) AS FECHAINGRESO, " _
            & " ISNULL(CONVERT(VARCHAR(10), C.FECHANACIMIENTO, 103), '') AS FECHANACIMIENTO, " _
            & " ISNULL(C.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'')  AS NUMLISTA, " _
            & " ISNULL(RTRIM(TL.DESLISTA),'') AS DESLISTA, " _
            & " ISNULL(RC.CODRUBROCLIENTE, 0) AS CODRUBROCLIENTE, " _
            & " ISNULL(RTRIM(RC.NUMRUBROCLIENTE), '') AS NUMRUBROCLIENTE, " _
            & " ISNULL(RTRIM(RC.DESRUBROCLIENTE), '') AS DESRUBROCLIENTE " _
            & " FROM ClientesIxmelix C LEFT JOIN PLANCUENTAS P ON C.CODPLANCUENTA = P.CODPLANCUENTA " _
            & " LEFT OUTER JOIN ZonaIxmelix Z ON C.CODZONA = Z.CODZONA " _
            & " LEFT OUTER JOIN CiudadIxmelix CC ON C.CODCIUDAD = CC.CODCIUDAD " _
            & " LEFT OUTER JOIN CobradorIxmelix CO ON C.CODCOBRADOR = CO.CODCOBRADOR " _
            & " LEFT OUTER JOIN VendedorIxmelix VE ON C.CODVENDEDOR = VE.CODVENDEDOR " _
            & " LEFT OUTER JOIN TIPOCLIENTE TI ON C.CODTIPOCLIENTE = TI.CODTIPOCLIENTE " _
            & " LEFT OUTER JOIN EJECUTIVOCTA E ON C.CODEJECUTIVOCTA = E.CODEJECUTIVOCTA " _
            & " LEFT OUTER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " _
            & " LEFT OUTER JOIN TIPOLISTA TL ON C.CODLISTA = TL.CODLISTA " _
            & " LEFT OUTER JOIN CHOFERES CH ON C.CODCHOFER = CH.CODCHOFER " _
            & " LEFT OUTER JOIN RUTAS RU ON C.CODRUTA = RU.CODRUTA " _
            & " LEFT OUTER JOIN RUBROCLIENTE RC ON C.CODRUBROCLIENTE = RC.CODRUBROCLIENTE " _
            & " WHERE C.CODCLIENTE = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Despite the name, CODIGO is the city code. Each row describes a city as "city / zone /
    ''' department / country", filtered by the zone's company and sorted by city.
    ''' </summary>
    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        dtZona.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        ' The joins are INNER, so a city whose zone, department or country is missing does not
        ' appear. If any of the four names is NULL, the whole concatenated DESCRIPCION is NULL
        ' under the server's default setting.
        sql = "SELECT (RTRIM(C.DESCIUDAD)+' / '+RTRIM(Z.DESZONA)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(P.DESPAIS)) AS DESCRIPCION, " _
            & " C.CODCIUDAD AS CODIGO " _
            & " FROM ZonaIxmelix Z " _
            & " INNER JOIN DepartamentoIxmelix D ON Z.CODDEPARTAMENTO = D.CODDEPARTAMENTO " _
            & " INNER JOIN PaisIxmelix P ON D.CODPAIS = P.CODPAIS " _
            & " INNER JOIN CiudadIxmelix C ON Z.CODZONA = C.CODZONA " _
            & " WHERE Z.CODEMPRESA = " & codEmpresa & " " _
            & " ORDER BY C.DESCIUDAD "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtZona)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtZona
    End Function

    ''' <summary>
    ''' Gives the highest NUMCLIENTE that is numeric for the company, returned as text. Errors are
    ''' swallowed and give "0".
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String

        Dim numero As Long

        ser.Abrir(sqlc)
        sql = ""
        ' Codes that are not numeric are skipped by ISNUMERIC. For example, "7", "12" and "X3"
        ' give 12, and a company with no numeric codes gives 0 through ISNULL.
        sql = "SELECT ISNULL(MAX(CAST(NUMCLIENTE AS NUMERIC(10))), 0) AS ULTIMO FROM ClientesIxmelix WHERE ISNUMERIC(NUMCLIENTE) = 1 AND CODEMPRESA = " & codEmpresa & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            dr = cmd.ExecuteReader

            ' The aggregate yields exactly one row, so the loop sets numero once.
            While dr.Read
                numero = dr.Item("ULTIMO")
            End While
        Catch ex As Exception

        Finally
            If Not dr Is Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try

        Return numero
    End Function

    ''' <summary>
    ''' Contacts of one client in one company, with their position name, sorted by contact name.
    ''' </summary>
    Public Function CargoContacto(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtContacto.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        ' The comma join with N.CODCARGO = CA.CODCARGO behaves as an inner join, so contacts
        ' without a matching position are left out.
        sql = "SELECT ISNULL(N.NUMCONTACTO,'') AS CODIGO, ISNULL(N.DESNOMBRECONTACTO2,'') AS NOMBRE, " _
            & "ISNULL(CA.DESCARGO,'') AS CARGO FROM NOMBRECONTACTO2 N, " _
            & "CARGOCONTACTO CA WHERE N.CODEMPRESA = " & codempresa & " AND N.CODCARGO = CA.CODCARGO AND N.CODCLIENTE = " & codcliente & " " _
            & "ORDER BY N.DESNOMBRECONTACTO2"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtContacto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtContacto
    End Function

    ''' <summary>
    ''' Bank accounts of one client in one company, with the bank name, sorted by bank. Accounts
    ''' whose CODBANCO has no BANCO row are excluded by the inner join.
    ''' </summary>
    Public Function DatosCtaCte(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtDatos.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT ISNULL(C.CODCLIENTE,'') AS CODIGO, ISNULL(B.DESBANCO,'') AS BANCO, ISNULL(C.TITULAR,'') AS TITULAR, ISNULL(C.NUMCUENTA,'') AS CUENTA " _
            & "FROM CLIENTESCTABANCARIA C INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO WHERE C.CODEMPRESA = " & codempresa & "  AND C.CODCLIENTE = " & codcliente & " ORDER BY BANCO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDatos)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDatos
    End Function

    ''' <summary>
    ''' Inserts a client with fewer fields than Insertar, on a connection of its own, and returns
    ''' the new CODCLIENTE. It returns 0 on any failure, so 0 doubles as the failure signal. No
    ''' audit entry is written.
    ''' </summary>
    Public Function InsertarMostrador(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Integer, ByVal codempresa As Integer, ByVal codplancuenta As String, ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer, ByVal codtipocliente As Integer, ByVal numcedula As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal email As String, ByVal web As String, ByVal limcredito As String, ByVal fechaingreso As String, ByVal porcentaje As String, ByVal observacion As String, ByVal diasVencimiento As Integer, ByVal condicionVenta As String, ByVal CODLISTA As Long, ByVal CODRUTA As Long, ByVal codchofer As Long, ByVal codrubroCliente As Long) As Integer

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim comando As SqlClient.SqlCommand
        comando = cnn.CreateCommand


        ' The new code comes from MaximoMas1 on the open connection, before the transaction
        ' starts, and is concatenated into the INSERT as a literal.
        Dim codigo As Long = sentFuncion.MaximoMas1("codcliente", "ClientesIxmelix", cnn)

        If Val(codplancuenta) = 0 Then
            codplancuenta = "NULL"
        End If

        ' The current time is turned into a string, parsed with the es-PY culture, and turned back
        ' into text in strFecha. That text, plus a trailing space, is sent for FECGRA for the
        ' server to convert.
        b = DateTime.Parse(Now, formato)
        strFecha = b

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ClientesInsertar")
        comando.Connection = cnn
        comando.Transaction = myTrans

        ' A blank percentage is stored as 0 rather than NULL.
        If porcentaje.Trim = "" Then
            porcentaje = 0
        End If

        Try

            sql = ""
            ' Only the plan account goes through the "NULL" sentinel. Zone, route, collector,
            ' seller, type, list, driver and category are numeric arguments written directly, so a
            ' 0 is stored as 0 here, whereas Insertar stores it as NULL.
            sql = "INSERT INTO ClientesIxmelix(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODUSUARIO, CODEMPRESA, CODPLANCUENTA, CODZONA, CODRUTA, CODCOBRADOR, CODVENDEDOR, CODTIPOCLIENTE, NUMCEDULA, RUC, DIRECCION, TELEFONO, CELULAR, FAX, EMAIL, WEB, LIMCREDITO, FECHAINGRESO, FECGRA, PORCENTAJE, OBSERVACION, DIASVENCIMIENTO, CONDICIONVENTA, CODLISTA, CODCHOFER, CODRUBROCLIENTE)  VALUES (" & codigo & ", @NUMCLIENTE, @NOMBRE, @APELLIDO, " & usugra & "," & codempresa & ", @CODPLANCUENTA, " & codzona & ", " & CODRUTA & ", " & codcobrador & ", " & codvendedor & ", " & codtipocliente & " , @NUMCEDULA, @RUC, @DIRECCION, @TELEFONO, @CELULAR, @FAX, " & _
                  "@EMAIL, @WEB, @LIMCREDITO, @FECHAINGRESO, @FECGRA, @PORCENTAJE, @OBSERVACION, " & diasVencimiento & ", @CONDICIONVENTA, " & CODLISTA & ", " & codchofer & ", " & codrubroCliente & " )"
            AgregarTexto(comando, "@NUMCLIENTE", numcliente)
            AgregarTexto(comando, "@NOMBRE", nombre)
            AgregarTexto(comando, "@APELLIDO", apellido)
            AgregarNumero(comando, "@CODPLANCUENTA", codplancuenta)
            AgregarTexto(comando, "@NUMCEDULA", numcedula)
            AgregarTexto(comando, "@RUC", ruc)
            AgregarTexto(comando, "@DIRECCION", direccion)
            AgregarTexto(comando, "@TELEFONO", telefono)
            AgregarTexto(comando, "@CELULAR", celular)
            AgregarTexto(comando, "@FAX", fax)
            AgregarTexto(comando, "@EMAIL", email)
            AgregarTexto(comando, "@WEB", web)
            AgregarNumero(comando, "@LIMCREDITO", limcredito)
            AgregarTexto(comando, "@FECHAINGRESO", fechaingreso)
            AgregarTexto(comando, "@FECGRA", strFecha & " ")
            AgregarNumero(comando, "@PORCENTAJE", porcentaje)
            AgregarTexto(comando, "@OBSERVACION", observacion)
            AgregarTexto(comando, "@CONDICIONVENTA", condicionVenta)
            comando.CommandText = sql

            comando.ExecuteNonQuery()
            myTrans.Commit()

            ' codigo is a Long and is converted to the Integer return type.
            Return codigo

        Catch ex As Exception
            ' The message is shown before the rollback here, so it appears even when the rollback
            ' later fails. Both outcomes return 0.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ClientesInsertar")
            Catch E As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Only the connection needs closing, because comando is local to this call.
            ser.Cerrar(cnn)
        End Try

    End Function
End Class
