' Maintains client records in the CLIENTES table of a SQL Server database: it inserts, updates and
' deletes clients and reads client lists, details, contacts and bank accounts into DataTables.
' Most write methods follow one sequence: normalize the text arguments, pass sqlc to ser.Abrir,
' start a named ReadCommitted transaction on it, run a parameterized batch on the shared cmd,
' clear its parameters, hand the same cmd to auditoria.InsertarTabla, then commit, or roll back
' and return False. Blank or zero codes are turned into the text "NULL", which Valor maps to
' DBNull.Value when binding. Most read methods clear and refill a DataTable kept in a field, so
' repeated calls return the same table instance.
Imports System.Data.SqlClient
''' <summary>
''' All methods work through the shared fields below (connection, command, transaction, sql text and
''' result tables), so an instance has to serve one call at a time; a second call started meanwhile
''' would overwrite cmd, myTrans, sql and the tables the first call is using.
''' </summary>
Public Class ClientesSimple
 
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Each audited write method passes this object the command still bound to its connection and
    ''' transaction, after the main statement has run and before Commit.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria

    '----------------- VARIABLES PRIVADAS ---------------------
    Private ser As BD.ABD
    ''' <summary>
    ''' Connection used by most methods; cargarClienteModifcar uses sqlc2 and InsertarMostrador uses
    ''' cnn instead.
    ''' </summary>
    Private sqlc As SqlConnection
    ''' <summary>
    ''' Used only by cargarClienteModifcar through cmd2, so that query never changes the Connection,
    ''' CommandText or Parameters of cmd.
    ''' </summary>
    Private sqlc2 As SqlConnection
    ''' <summary>
    ''' Shared command: each method that uses it resets Connection and CommandText, and the write
    ''' methods also set Transaction and clear Parameters so the next call starts without stale
    ''' parameters.
    ''' </summary>
    Private cmd As SqlCommand
    Private cmd2 As SqlCommand
    ''' <summary>
    ''' Holds the transaction of the write currently running; each write method replaces it before
    ''' starting its batch.
    ''' </summary>
    Private myTrans As SqlTransaction
    ''' <summary>
    ''' SQL text rebuilt from scratch at the start of each method.
    ''' </summary>
    Private sql As String
    ''' <summary>
    ''' Result tables created once in the constructor and cleared before each refill, so a table
    ''' returned by an earlier call is emptied by the next call of the same method;
    ''' dtClienteModificar is the exception, being created anew per call.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private dtZona As DataTable
    Private dtContacto As DataTable
    Private dtDatos As DataTable
    Private dtClienteModificar As DataTable
    ''' <summary>
    ''' Reader used only by UltimoNumero.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' Adapter recreated in each read method around the command it fills from.
    ''' </summary>
    Private da As SqlDataAdapter
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    '--------------
    Dim cnn As SqlConnection
    ''' <summary>
    ''' strFecha, formato and b are used only by InsertarMostrador to produce the text written to
    ''' FECGRA.
    ''' </summary>
    Dim strFecha As String
    Dim formato As New Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date

    ''' <summary>
    ''' Builds the named result tables, both commands and both connections once; no connection
    ''' string is assigned here, so whatever sqlc and sqlc2 need to open has to come from ser.Abrir.
    ''' </summary>
    Public Sub New()
        ser = New BD.ABD
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtZona = New DataTable("ZONA")
        dtContacto = New DataTable("CONTACTO")
        dtDatos = New DataTable("DATOS")

        cmd = New SqlCommand
        cmd2 = New SqlCommand

        sqlc = New SqlConnection
        sqlc2 = New SqlConnection
    End Sub

    ''' <summary>
    ''' Maps the marker text "NULL", or a missing string, to DBNull.Value so the column is stored as
    ''' SQL NULL; any other text, e.g. "5", is bound as the string "5" and left to SQL Server to
    ''' convert to the column type; an empty string stays an empty string.
    ''' </summary>
    Private Function Valor(ByVal texto As String) As Object
        If texto Is Nothing OrElse texto = "NULL" Then
            Return DBNull.Value
        End If
        Return texto
    End Function

    ''' <summary>
    ''' Inserts one client together with its audit record in a single transaction and returns True
    ''' only after Commit; every failure ends in a rollback attempt and False, with the connection
    ''' closed in Finally.
    ''' </summary>
    Public Function Insertar(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal codtipocliente As String,
                             ByVal fechaIngreso As String, ByVal fechaNac As String, ByVal dni As String, ByVal ruc As String, ByVal exento As String,
                             ByVal inactivo As String, ByVal tipocliente As String,
                             ByVal direccion As String, ByVal direnvio As String, ByVal codciudad As String, ByVal telefono As String, ByVal celular As String,
                             ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcobrador As String,
                             ByVal codvendedor As String, ByVal codcomision As String, ByVal limitecredito As String, ByVal diasvencimiento As String,
                             ByVal porcentaje As String, ByVal codcuenta As String, ByVal condicionvta As String, ByVal obs As String, ByVal codSucursal As String,
                             ByVal listaprecio As String, ByVal codzona As String, ByVal barrio As String, ByVal codchofer As String,
                             ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codRuta As String, ByVal codRubroCliente As String, ByVal tipoIdentificacion As String,
                             ByVal nrocasa As String, ByVal txtciudadset As String, ByVal Email2 As String, ByVal EmailSet As String) As Boolean
        ' Val reads the leading number of the text, so "", "0" and "abc" all give 0 and the code
        ' becomes the "NULL" marker that Valor later binds as DBNull; for example codzona "0" ends
        ' as DBNull.Value while "12" stays "12".
        If Val(tipoIdentificacion) = 0 Then
            tipoIdentificacion = "NULL"
        End If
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
        ' The commission code is checked for emptiness instead of with Val, so "0" or non-numeric
        ' text is kept and bound as given.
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

        ' The comparison converts the text to a number, so exento, inactivo and tipocliente must
        ' hold numeric text; -1 is rewritten to 1 and any other value, such as 0 or 1, passes
        ' unchanged. Text that does not convert throws here, before any connection is opened.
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

        If Val(txtciudadset) = 0 Then
            txtciudadset = "NULL"
        End If

        If Val(nrocasa) = 0 Then
            nrocasa = "NULL"
        End If

        ' BeginTransaction needs an open connection, so ser.Abrir must have opened sqlc by this
        ' point; the transaction is named so the rollback below can refer to it by the same name.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' One batch both computes the new key and inserts: @CODIGO is the highest CODCLIENTE
            ' plus one, or 1 for an empty table (highest 41 gives 42). FECHANACIMIENTO is inserted
            ' as a NULL literal, and codUsuario and codEmpresa are written as numeric literals
            ' rather than parameters.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTE), 0) + 1 FROM CLIENTES) " +
                "INSERT INTO CLIENTES(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODTIPOCLIENTE," +
                " FECHAINGRESO, FECHANACIMIENTO, NUMCEDULA, RUC, CLIENTEEXENTO, DIRECCION, DIRENVIO," +
                " CODZONA, TELEFONO, CELULAR, FAX, EMAIL, WEB, CODCOBRADOR, CODVENDEDOR, CODIGOCOMISION," +
                " LIMCREDITO, DIASVENCIMIENTO, PORCENTAJE, CODPLANCUENTA, CONDICIONVENTA, OBSERVACION, " +
                "CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA, CODLISTA," + vbCrLf +
                "ESTADOCLIENTE, CODCIUDAD, BARRIO, CODCHOFER, CODRUTA, CODRUBROCLIENTE, TIPOCLIENTE, " + vbCrLf +
                " CODIDENTIFICACION, EMAIL2, EMAILSET, CODCIUDADDE, NUMEROCASA) VALUES(@CODIGO, " +
                "@NUMCLIENTE, @NOMBRE, @APELLIDO, @CODTIPOCLIENTE, @FECHAINGRESO" +
                ", NULL, @NUMCEDULA, @RUC, @CLIENTEEXENTO, @DIRECCION, @DIRENVIO" +
                ", @CODZONA, @TELEFONO, @CELULAR, @FAX, @EMAIL" +
                ", @WEB, @CODCOBRADOR, @CODVENDEDOR, @CODIGOCOMISION" +
                ", @LIMCREDITO, @DIASVENCIMIENTO, @PORCENTAJE, @CODPLANCUENTA, " +
                "@CONDICIONVENTA, @OBSERVACION, @CODSUCURSAL, " + CStr(codUsuario) + ", " + CStr(codEmpresa) +
                ", GETDATE(), @CODLISTA, @ESTADOCLIENTE, @CODCIUDAD, @BARRIO, " +
                "@CODCHOFER , @CODRUTA,@CODRUBROCLIENTE, @TIPOCLIENTE,@CODIDENTIFICACION,@EMAIL2, @EMAILSET, @CODCIUDADDE,@NUMEROCASA" +
                " ) " & vbCrLf
            ' The birth date is set by a second statement in the same batch, reusing @CODIGO, so
            ' it runs only when a date was supplied; an empty or Nothing fechaNac leaves the
            ' column NULL.
            If fechaNac <> "" Then
                sql = sql + "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO WHERE CODCLIENTE = @CODIGO "
                cmd.Parameters.AddWithValue("@FECHANACIMIENTO", fechaNac)
            End If
            ' Free-text fields use If(x, "") so a Nothing argument is stored as empty text, while
            ' code and numeric fields go through Valor so the "NULL" marker becomes SQL NULL.
            cmd.Parameters.AddWithValue("@NUMCLIENTE", If(numcliente, ""))
            cmd.Parameters.AddWithValue("@NOMBRE", If(nombre, ""))
            cmd.Parameters.AddWithValue("@APELLIDO", If(apellido, ""))
            cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", Valor(codtipocliente))
            cmd.Parameters.AddWithValue("@FECHAINGRESO", If(fechaIngreso, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(dni, ""))
            cmd.Parameters.AddWithValue("@RUC", If(ruc, ""))
            cmd.Parameters.AddWithValue("@CLIENTEEXENTO", Valor(exento))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@DIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@CODZONA", Valor(codzona))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(celular, ""))
            cmd.Parameters.AddWithValue("@FAX", If(fax, ""))
            cmd.Parameters.AddWithValue("@EMAIL", If(mail, ""))
            cmd.Parameters.AddWithValue("@WEB", If(web, ""))
            cmd.Parameters.AddWithValue("@CODCOBRADOR", Valor(codcobrador))
            cmd.Parameters.AddWithValue("@CODVENDEDOR", Valor(codvendedor))
            cmd.Parameters.AddWithValue("@CODIGOCOMISION", Valor(codcomision))
            cmd.Parameters.AddWithValue("@LIMCREDITO", Valor(limitecredito))
            cmd.Parameters.AddWithValue("@DIASVENCIMIENTO", Valor(diasvencimiento))
            cmd.Parameters.AddWithValue("@PORCENTAJE", Valor(porcentaje))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", Valor(codcuenta))
            cmd.Parameters.AddWithValue("@CONDICIONVENTA", If(condicionvta, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(obs, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", Valor(codSucursal))
            ' listaprecio gets no Val check in this method, so a "0" list code is bound as "0"
            ' rather than NULL, unlike Insertar_ClienteMostrador.
            cmd.Parameters.AddWithValue("@CODLISTA", Valor(listaprecio))
            cmd.Parameters.AddWithValue("@ESTADOCLIENTE", Valor(inactivo))
            cmd.Parameters.AddWithValue("@CODCIUDAD", Valor(codciudad))
            cmd.Parameters.AddWithValue("@BARRIO", If(barrio, ""))
            cmd.Parameters.AddWithValue("@CODCHOFER", Valor(codchofer))
            cmd.Parameters.AddWithValue("@CODRUTA", Valor(codRuta))
            cmd.Parameters.AddWithValue("@CODRUBROCLIENTE", Valor(codRubroCliente))
            cmd.Parameters.AddWithValue("@TIPOCLIENTE", Valor(tipocliente))
            cmd.Parameters.AddWithValue("@CODIDENTIFICACION", Valor(tipoIdentificacion))
            cmd.Parameters.AddWithValue("@EMAIL2", If(Email2, ""))
            cmd.Parameters.AddWithValue("@EMAILSET", If(EmailSet, ""))
            cmd.Parameters.AddWithValue("@CODCIUDADDE", Valor(txtciudadset))
            cmd.Parameters.AddWithValue("@NUMEROCASA", Valor(nrocasa))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Parameters are cleared before cmd is handed to auditoria.InsertarTabla, which
            ' receives it still bound to sqlc and myTrans; the audit text combines numcliente, dni
            ' and limitecredito, and the three numeric flags are 1, 0, 0 here, 0, 1, 0 in the
            ' update methods and 0, 0, 1 in Eliminar.
            cmd.Parameters.Clear()

            ' Inserto en la tabla de auditoria
            auditoria.InsertarTabla("Clientes", "Codigo = " + numcliente + " DNI = " + dni + " LIMITECREDITO = " + limitecredito, apellido + " " + nombre, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commit runs only after the audit call returns; an exception raised there sends
            ' control to the rollback below instead.
            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            Try
                ' Rollback can itself throw, for example when the transaction is no longer usable,
                ' hence the inner Try.
                myTrans.Rollback("InsertarCliente")
            Catch ex3 As Exception
                ' When the rollback fails while the transaction still reports a connection, the
                ' method returns False at once without the message box; Finally still clears the
                ' parameters and closes sqlc.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Shows the full exception text to the user before returning False.
            MsgBox(ex.ToString)
            Insertar = False
        Finally
            ' Clearing again here covers the failure path, where the parameters added before the
            ' exception would otherwise remain on the shared cmd.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Same insert-and-audit sequence as Insertar, without the house number, second city, Email2
    ''' and EmailSet columns, which this INSERT omits and so receive whatever the table gives
    ''' omitted columns.
    ''' </summary>
    Public Function Insertar_ClienteMostrador(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal codtipocliente As String,
                    ByVal fechaIngreso As String, ByVal fechaNac As String, ByVal dni As String, ByVal ruc As String, ByVal exento As String, ByVal inactivo As String, ByVal tipocliente As String,
                    ByVal direccion As String, ByVal direnvio As String, ByVal codciudad As String, ByVal telefono As String, ByVal celular As String,
                    ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcobrador As String,
                    ByVal codvendedor As String, ByVal codcomision As String, ByVal limitecredito As String, ByVal diasvencimiento As String,
                    ByVal porcentaje As String, ByVal codcuenta As String, ByVal condicionvta As String, ByVal obs As String, ByVal codSucursal As String,
                    ByVal listaprecio As String, ByVal codzona As String, ByVal barrio As String, ByVal codchofer As String,
                    ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codRuta As String, ByVal codRubroCliente As String, ByVal tipoIdentificacion As String) As Boolean
        If Val(tipoIdentificacion) = 0 Then
            tipoIdentificacion = "NULL"
        End If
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
        ' Unlike Insertar, a zero or blank price list code is turned into the "NULL" marker here,
        ' so CODLISTA is stored as SQL NULL.
        If Val(listaprecio) = 0 Then
            listaprecio = "NULL"
        End If
        If Val(codRuta) = 0 Then
            codRuta = "NULL"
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
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Key generation is the same MAX plus one inside the batch as in Insertar; the column
            ' list ends at CODIDENTIFICACION.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTE), 0) + 1 FROM CLIENTES) " +
                "INSERT INTO CLIENTES(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODTIPOCLIENTE," +
                " FECHAINGRESO, FECHANACIMIENTO, NUMCEDULA, RUC, CLIENTEEXENTO, DIRECCION, DIRENVIO," +
                " CODZONA, TELEFONO, CELULAR, FAX, EMAIL, WEB, CODCOBRADOR, CODVENDEDOR, CODIGOCOMISION," +
                " LIMCREDITO, DIASVENCIMIENTO, PORCENTAJE, CODPLANCUENTA, CONDICIONVENTA, OBSERVACION, " +
                "CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA, CODLISTA, " + vbCrLf +
                 "ESTADOCLIENTE, CODCIUDAD, BARRIO, CODCHOFER, CODRUTA, CODRUBROCLIENTE, TIPOCLIENTE, " + vbCrLf +
                " CODIDENTIFICACION) VALUES(@CODIGO, @NUMCLIENTE, @NOMBRE, @APELLIDO, @CODTIPOCLIENTE, @FECHAINGRESO" +
                ", NULL, @NUMCEDULA, @RUC, @CLIENTEEXENTO, @DIRECCION, @DIRENVIO, @CODZONA, @TELEFONO" +
                ", @CELULAR, @FAX, @EMAIL, @WEB, @CODCOBRADOR, @CODVENDEDOR, @CODIGOCOMISION" +
                ", @LIMCREDITO, @DIASVENCIMIENTO, @PORCENTAJE, @CODPLANCUENTA, @CONDICIONVENTA, @OBSERVACION, @CODSUCURSAL" +
                ", " + CStr(codUsuario) + ", " + CStr(codEmpresa) + ", GETDATE(), @CODLISTA, @ESTADOCLIENTE, @CODCIUDAD, @BARRIO, @CODCHOFER , @CODRUTA,@CODRUBROCLIENTE, @TIPOCLIENTE ,@CODIDENTIFICACION" +
                " ) " & vbCrLf
            ' Birth date is applied by a follow-up UPDATE on @CODIGO only when supplied, exactly
            ' as in Insertar.
            If fechaNac <> "" Then
                sql = sql + "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO WHERE CODCLIENTE = @CODIGO "
                cmd.Parameters.AddWithValue("@FECHANACIMIENTO", fechaNac)
            End If
            cmd.Parameters.AddWithValue("@NUMCLIENTE", If(numcliente, ""))
            cmd.Parameters.AddWithValue("@NOMBRE", If(nombre, ""))
            cmd.Parameters.AddWithValue("@APELLIDO", If(apellido, ""))
            cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", Valor(codtipocliente))
            cmd.Parameters.AddWithValue("@FECHAINGRESO", If(fechaIngreso, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(dni, ""))
            cmd.Parameters.AddWithValue("@RUC", If(ruc, ""))
            cmd.Parameters.AddWithValue("@CLIENTEEXENTO", Valor(exento))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@DIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@CODZONA", Valor(codzona))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(celular, ""))
            cmd.Parameters.AddWithValue("@FAX", If(fax, ""))
            cmd.Parameters.AddWithValue("@EMAIL", If(mail, ""))
            cmd.Parameters.AddWithValue("@WEB", If(web, ""))
            cmd.Parameters.AddWithValue("@CODCOBRADOR", Valor(codcobrador))
            cmd.Parameters.AddWithValue("@CODVENDEDOR", Valor(codvendedor))
            cmd.Parameters.AddWithValue("@CODIGOCOMISION", Valor(codcomision))
            cmd.Parameters.AddWithValue("@LIMCREDITO", Valor(limitecredito))
            cmd.Parameters.AddWithValue("@DIASVENCIMIENTO", Valor(diasvencimiento))
            cmd.Parameters.AddWithValue("@PORCENTAJE", Valor(porcentaje))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", Valor(codcuenta))
            cmd.Parameters.AddWithValue("@CONDICIONVENTA", If(condicionvta, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(obs, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", Valor(codSucursal))
            cmd.Parameters.AddWithValue("@CODLISTA", Valor(listaprecio))
            cmd.Parameters.AddWithValue("@ESTADOCLIENTE", Valor(inactivo))
            cmd.Parameters.AddWithValue("@CODCIUDAD", Valor(codciudad))
            cmd.Parameters.AddWithValue("@BARRIO", If(barrio, ""))
            cmd.Parameters.AddWithValue("@CODCHOFER", Valor(codchofer))
            cmd.Parameters.AddWithValue("@CODRUTA", Valor(codRuta))
            cmd.Parameters.AddWithValue("@CODRUBROCLIENTE", Valor(codRubroCliente))
            cmd.Parameters.AddWithValue("@TIPOCLIENTE", Valor(tipocliente))
            cmd.Parameters.AddWithValue("@CODIDENTIFICACION", Valor(tipoIdentificacion))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Cleared so the audit call receives cmd, still bound to sqlc and myTrans, without
            ' this insert's parameters.
            cmd.Parameters.Clear()

            ' Inserto en la tabla de auditoria
            auditoria.InsertarTabla("Clientes", "Codigo = " + numcliente + " DNI = " + dni + " LIMITECREDITO = " + limitecredito, apellido + " " + nombre, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commit covers the client insert and follows the audit call; any earlier exception
            ' leads to the named rollback.
            myTrans.Commit()
            Insertar_ClienteMostrador = True
        Catch ex As Exception
            Try
                ' The rollback uses the same name given to BeginTransaction above.
                myTrans.Rollback("InsertarCliente")
            Catch ex3 As Exception
                ' A failed rollback with a still-connected transaction returns False without
                ' showing the message; Finally still runs.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Insertar_ClienteMostrador = False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites all editable columns of the client whose CODCLIENTE equals codigo and audits the
    ''' change in one transaction; numCliente is not written to the table and is used only in the
    ''' audit text.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numCliente As String, ByVal nombre As String, ByVal apellido As String, ByVal codtipocliente As String, ByVal fechaingreso As String,
                              ByVal fechanac As String, ByVal dni As String, ByVal ruc As String, ByVal exento As String,
                              ByVal inactivo As String, ByVal tipocliente As String, ByVal direccion As String, ByVal direnvio As String,
                              ByVal codciudad As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String,
                              ByVal mail As String, ByVal web As String, ByVal codcobrador As String, ByVal codvendedor As String,
                              ByVal codcomision As String, ByVal limitecredito As String, ByVal diasvencimiento As String,
                              ByVal porcentaje As String, ByVal codcuenta As String, ByVal condicionvta As String, ByVal obs As String,
                              ByVal codSucursal As String, ByVal listaprecio As String, ByVal codzona As String, ByVal barrio As String,
                              ByVal codchofer As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codRuta As String, ByVal codRubroCliente As String, ByVal tipoIdentificacion As String,
                             ByVal nrocasa As String, ByVal txtciudadset As String, ByVal Email2 As String, ByVal EmailSet As String) As Boolean
        ' Same normalization as Insertar: codes whose leading number is 0 become the "NULL"
        ' marker, codcomision only when empty, and -1 flags become 1.
        If Val(tipoIdentificacion) = 0 Then
            tipoIdentificacion = "NULL"
        End If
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

        If Val(txtciudadset) = 0 Then
            txtciudadset = "NULL"
        End If

        If Val(nrocasa) = 0 Then
            nrocasa = "NULL"
        End If

        ' Opens sqlc and starts a transaction named "ModificarCliente", the name the rollback
        ' below uses.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' FECHANACIMIENTO is reset to NULL on every update and the key is concatenated as a
            ' number; the WHERE has no CODEMPRESA filter, and if no row has that CODCLIENTE
            ' nothing changes while the method still commits and returns True.
            sql = "UPDATE CLIENTES SET NOMBRE = @NOMBRE, APELLIDO = @APELLIDO, CODTIPOCLIENTE = " +
                            "@CODTIPOCLIENTE, FECHAINGRESO = @FECHAINGRESO, FECHANACIMIENTO = NULL, NUMCEDULA = @NUMCEDULA" +
                            ", RUC = @RUC, CLIENTEEXENTO = @CLIENTEEXENTO,  ESTADOCLIENTE = @ESTADOCLIENTE , DIRECCION = @DIRECCION" +
                            ", DIRENVIO = @DIRENVIO, CODZONA = @CODZONA, TELEFONO = @TELEFONO, CELULAR = @CELULAR" +
                            ", FAX = @FAX, EMAIL = @EMAIL, WEB = @WEB, CODCOBRADOR = @CODCOBRADOR, CODVENDEDOR = " +
                            "@CODVENDEDOR, CODIGOCOMISION = @CODIGOCOMISION, LIMCREDITO = @LIMCREDITO, DIASVENCIMIENTO = " +
                            "@DIASVENCIMIENTO, PORCENTAJE = @PORCENTAJE, CODPLANCUENTA = @CODPLANCUENTA, CONDICIONVENTA = @CONDICIONVENTA" +
                            ", OBSERVACION = @OBSERVACION,  CODSUCURSAL = @CODSUCURSAL, CODLISTA = @CODLISTA, CODCIUDAD = @CODCIUDAD, BARRIO = @BARRIO, " +
                            " CODCHOFER = @CODCHOFER, TIPOCLIENTE  =  @TIPOCLIENTE , CODUSUARIO = " + CStr(codUsuario) + ", CODEMPRESA = " + CStr(codEmpresa) + ", FECGRA = GETDATE(), CODRUTA = @CODRUTA, CODRUBROCLIENTE = @CODRUBROCLIENTE   , CODIDENTIFICACION = @CODIDENTIFICACION " + vbCrLf +
                            ", EMAIL2 = @EMAIL2, " + vbCrLf +
                            " EMAILSET = @EMAILSET, NUMEROCASA = @NUMEROCASA, " + vbCrLf +
                            " CODCIUDADDE = @CODCIUDADDE WHERE CODCLIENTE = " + CStr(codigo) + " " & vbCrLf
            ' A second statement restores the birth date only when one was supplied, so an empty
            ' fechanac leaves the column NULL after the update.
            If fechanac <> "" Then
                sql = sql + "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO WHERE CODCLIENTE = " + CStr(codigo) + " "
                cmd.Parameters.AddWithValue("@FECHANACIMIENTO", fechanac)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", If(nombre, ""))
            cmd.Parameters.AddWithValue("@APELLIDO", If(apellido, ""))
            cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", Valor(codtipocliente))
            cmd.Parameters.AddWithValue("@FECHAINGRESO", If(fechaingreso, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(dni, ""))
            cmd.Parameters.AddWithValue("@RUC", If(ruc, ""))
            cmd.Parameters.AddWithValue("@CLIENTEEXENTO", Valor(exento))
            cmd.Parameters.AddWithValue("@ESTADOCLIENTE", Valor(inactivo))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@DIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@CODZONA", Valor(codzona))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(celular, ""))
            cmd.Parameters.AddWithValue("@FAX", If(fax, ""))
            cmd.Parameters.AddWithValue("@EMAIL", If(mail, ""))
            cmd.Parameters.AddWithValue("@WEB", If(web, ""))
            cmd.Parameters.AddWithValue("@CODCOBRADOR", Valor(codcobrador))
            cmd.Parameters.AddWithValue("@CODVENDEDOR", Valor(codvendedor))
            cmd.Parameters.AddWithValue("@CODIGOCOMISION", Valor(codcomision))
            cmd.Parameters.AddWithValue("@LIMCREDITO", Valor(limitecredito))
            cmd.Parameters.AddWithValue("@DIASVENCIMIENTO", Valor(diasvencimiento))
            cmd.Parameters.AddWithValue("@PORCENTAJE", Valor(porcentaje))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", Valor(codcuenta))
            cmd.Parameters.AddWithValue("@CONDICIONVENTA", If(condicionvta, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(obs, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", Valor(codSucursal))
            cmd.Parameters.AddWithValue("@CODLISTA", Valor(listaprecio))
            cmd.Parameters.AddWithValue("@CODCIUDAD", Valor(codciudad))
            cmd.Parameters.AddWithValue("@BARRIO", If(barrio, ""))
            cmd.Parameters.AddWithValue("@CODCHOFER", Valor(codchofer))
            cmd.Parameters.AddWithValue("@TIPOCLIENTE", Valor(tipocliente))
            cmd.Parameters.AddWithValue("@CODRUTA", Valor(codRuta))
            cmd.Parameters.AddWithValue("@CODRUBROCLIENTE", Valor(codRubroCliente))
            cmd.Parameters.AddWithValue("@CODIDENTIFICACION", Valor(tipoIdentificacion))
            cmd.Parameters.AddWithValue("@EMAIL2", If(Email2, ""))
            cmd.Parameters.AddWithValue("@EMAILSET", If(EmailSet, ""))
            cmd.Parameters.AddWithValue("@NUMEROCASA", Valor(nrocasa))
            cmd.Parameters.AddWithValue("@CODCIUDADDE", Valor(txtciudadset))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Cleared before the shared cmd, still bound to sqlc and myTrans, is passed to the
            ' audit call.
            cmd.Parameters.Clear()

            ' Audit flags 0, 1, 0 here, against 1, 0, 0 in the insert methods.
            auditoria.InsertarTabla("Clientes", "Codigo = " + numCliente + " DNI = " + dni + " LIMITECREDITO = " + limitecredito, apellido + " " + nombre, 0, 1, 0, codUsuario, codEmpresa, cmd)

            ' Commit follows the audit call; an exception in either the update or the audit leads
            ' to the rollback below.
            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCliente")
            Catch ex3 As Exception
                ' When the rollback itself fails and the transaction still has a connection,
                ' returns False immediately, skipping the message box.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Modificar = False
        Finally
            ' Covers the failure path, where parameters added before the exception would otherwise
            ' stay on cmd.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns a fresh table per call with the client's number, names, RUC, ID number, phones,
    ''' address and its price list and client type; it runs on sqlc2 and cmd2 so it leaves the
    ''' shared cmd untouched.
    ''' </summary>
    Public Function cargarClienteModifcar(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtClienteModificar = New DataTable("dtDatosClienteModificar")
        dtClienteModificar.Rows.Clear()
        ser.Abrir(sqlc2)

        sql = ""
        ' Both joins are INNER, so a client whose CODLISTA or CODTIPOCLIENTE is NULL or has no
        ' match, as the insert methods can store, yields no row. The client key and company are
        ' concatenated as numbers.
        sql = "SELECT
            RTRIM(NUMCLIENTE) AS NUMCLIENTE,
            RTRIM(APELLIDO) AS APELLIDO, RTRIM(NOMBRE) AS NOMBRE,
            RTRIM(ISNULL(C.RUC,'')) AS RUC,
            RTRIM(ISNULL(C.NUMCEDULA,'')) AS NUMCEDULA,
            RTRIM(ISNULL(C.TELEFONO,'')) AS TELEFONO, RTRIM(ISNULL(CELULAR,'')) AS CELULAR,
            RTRIM(ISNULL(C.DIRECCION,'')) AS DIRECCION,
            TL.NUMLISTA AS NUMLISTA, TL.DESLISTA AS DESLISTA, TLC.NUMTIPOCLIENTE AS NUMTIPOCLIENTE, TLC.DESTIPOCLIENTE AS DESTIPOCLIENTE
            FROM CLIENTES C
            INNER JOIN TIPOLISTA TL ON C.CODLISTA = TL.CODLISTA
            INNER JOIN TIPOCLIENTE TLC ON C.CODTIPOCLIENTE = TLC.CODTIPOCLIENTE  " & vbCrLf & "WHERE C.CODCLIENTE  = " + CStr(codcliente) + " AND C.CODEMPRESA = " + CStr(codempresa)
        Try
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql
            cmd2.CommandTimeout = 900000000

            da = New SqlDataAdapter(cmd2)
            ' Any error is swallowed, so the caller gets the table with whatever Fill loaded,
            ' possibly no rows and no columns.
            da.Fill(dtClienteModificar)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc2)
        End Try
        Return dtClienteModificar
    End Function

    ''' <summary>
    ''' Updates only address and phone of one client and audits it in a transaction: the single
    ''' address fills both DIRECCION and DIRENVIO, and the single phone fills both TELEFONO and
    ''' CELULAR.
    ''' </summary>
    Public Function ModiciarClienteSetConDatosYaPrecargado(ByVal codcliente As Long, ByVal numcliente As String, ByVal direccion As String, ByVal telefono As String, ByVal codempresa As Long, ByVal codusuario As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Filters by CODCLIENTE only; codempresa is used just for the audit call, and a
            ' missing client updates nothing while still returning True.
            sql = "UPDATE CLIENTES SET DIRECCION = @DIRECCION, DIRENVIO = @DIRECCION, TELEFONO = @TELEFONO, CELULAR = @TELEFONO WHERE CODCLIENTE = " + CStr(codcliente)
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Inserto en la tabla de auditoria
            auditoria.InsertarTabla("Clientes", "Codigo = " + numcliente, "MODIFICACION DE DIRECCION = " + direccion + " TELEFONO = " + telefono, 0, 1, 0, codusuario, codempresa, cmd)

            ' Commit follows the audit call; an exception in either leads to rollback.
            myTrans.Commit()
            ModiciarClienteSetConDatosYaPrecargado = True
        Catch ex As Exception
            Try
                ' Shares the transaction name "ModificarCliente" with Modificar, matching its own
                ' BeginTransaction above.
                myTrans.Rollback("ModificarCliente")
            Catch ex3 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            ModiciarClienteSetConDatosYaPrecargado = False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one client by CODCLIENTE and audits it with flags 0, 0, 1 in a transaction; unlike
    ''' the other write methods it shows no message on failure and simply returns False.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numCliente As String, ByVal nombre As String, ByVal apellido As String, ByVal dni As String, ByVal ruc As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The key is concatenated as a number; when no row matches, nothing is deleted and the
            ' audit and commit still happen.
            sql = "DELETE FROM CLIENTES WHERE CODCLIENTE = " + CStr(codigo) + " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Inserto en la tabla de auditoria
            auditoria.InsertarTabla("Clientes", "Codigo = " + numCliente + " DNI = " + dni, apellido + " " + nombre, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCliente")
            Catch ex3 As Exception
                ' A failed rollback on a transaction that still has a connection returns False
                ' directly; Finally closes sqlc in either case.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists every CODCLIENTE of one company: the argument is compared with CODEMPRESA, not with a
    ''' client code.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable   ' DATATABLE PARA RECORRER CODIGOS
        ' Rows are removed but the columns from earlier fills stay, so later fills reuse the same
        ' schema.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT CODCLIENTE FROM CLIENTES WHERE CODEMPRESA = " + CStr(codigo) + ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            ' Errors are swallowed and the table is returned empty or partially filled.
            da.Fill(dtCodigo)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns one row with every field of the client whose CODCLIENTE equals the argument, plus
    ''' the number and description of each linked record.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable  ' DATATABLE PARA RECORRER DESCRIPCION
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' All joins are LEFT, so the client row comes back even when a linked record is missing;
        ' ISNULL then gives 0 for codes and '' for texts, e.g. a client without a zone returns
        ' CODZONA 0 and NUMZONA ''. Dates use style 103 (dd/mm/yyyy), DESCIUDADDE joins city,
        ' district and department with " \ ", and a missing identification type reads 'NO
        ' ASIGNADO'.
        sql = " SELECT C.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " & vbCrLf &
          " RTRIM(C.NOMBRE) AS NOMBRE, RTRIM(C.APELLIDO) AS APELLIDO, " & vbCrLf &
          " RTRIM(C.NUMCEDULA) AS NUMCEDULA, RTRIM(C.RUC) AS RUC, " & vbCrLf &
          " RTRIM(C.DIRECCION) AS DIRECCION, RTRIM(C.DIRENVIO) AS DIRENVIO, " & vbCrLf &
          " ISNULL(P.CODPLANCUENTA, 0) AS CUENTACLIENTE, " & vbCrLf &
          " ISNULL(RTRIM(P.NUMPLANCUENTA), '') AS NUMPLANCUENTACLIENTE, " & vbCrLf &
          " ISNULL(RTRIM(P.DESPLANCUENTA), '') AS DESPLANCUENTACLIENTE, " & vbCrLf &
          " ISNULL(RTRIM(C.BARRIO),'') AS BARRIO, ISNULL(Z.CODZONA, 0) AS CODZONA, " & vbCrLf &
          " ISNULL(CC.CODCIUDAD, 0) AS CODCIUDAD, " & vbCrLf &
          " ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, " & vbCrLf &
          " ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " & vbCrLf &
          " ISNULL(C.CODCOBRADOR, 0) AS CODCOBRADOR, " & vbCrLf &
          " ISNULL(RTRIM(CO.NUMCOBRADOR), '') AS NUMCOBRADOR, " & vbCrLf &
          " ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR, " & vbCrLf &
          " ISNULL(C.CODVENDEDOR, 0) AS CODVENDEDOR, " & vbCrLf &
          " ISNULL(RTRIM(VE.NUMVENDEDOR), '') AS NUMVENDEDOR, " & vbCrLf &
          " ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR, " & vbCrLf &
          " ISNULL(CH.CODCHOFER, 0) AS CODCHOFER, " & vbCrLf &
          " ISNULL(RTRIM(CH.NUMCHOFER), '') AS NUMCHOFER, " & vbCrLf &
          " ISNULL(RTRIM(CH.DESCHOFER), '') AS DESCHOFER, " & vbCrLf &
          " ISNULL(RU.CODRUTA, 0) AS CODRUTA, " & vbCrLf &
          " ISNULL(RTRIM(RU.NUMRUTA), '') AS NUMRUTA, " & vbCrLf &
          " ISNULL(RTRIM(RU.DESRUTA), '') AS DESRUTA, " & vbCrLf &
          " ISNULL(TI.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, " & vbCrLf &
          " ISNULL(RTRIM(TI.NUMTIPOCLIENTE), '') AS NUMTIPOCLIENTE, " & vbCrLf &
          " ISNULL(RTRIM(TI.DESTIPOCLIENTE), '') AS DESTIPOCLIENTE, " & vbCrLf &
          " ISNULL(E.CODEJECUTIVOCTA, 0) AS CODEJECUTIVOCTA, " & vbCrLf &
          " ISNULL(RTRIM(E.NUMEJECUTIVO), '') AS NUMEJECUTIVOCTA, " & vbCrLf &
          " ISNULL(RTRIM(E.DESEJECUTIVO), '') AS DESEJECUTIVOCTA, " & vbCrLf &
          " ISNULL(RTRIM(C.NUMEROTOL), '') AS TOL, " & vbCrLf &
          " ISNULL(C.CLIENTEEXENTO, 0) AS EXENTO, " & vbCrLf &
          " ISNULL(C.ESTADOCLIENTE, 0) AS ESTADOCLIENTE, " & vbCrLf &
          " ISNULL(C.TIPOCLIENTE, 0) AS TIPOCLIENTE, " & vbCrLf &
          " ISNULL(S.CODSUCURSAL, 0) AS CODSUCURSAL, " & vbCrLf &
          " ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL, " & vbCrLf &
          " ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, " & vbCrLf &
          " RTRIM(C.TELEFONO) AS TELEFONO, RTRIM(C.CELULAR) AS CELULAR, RTRIM(C.FAX) AS FAX, " & vbCrLf &
          " RTRIM(C.EMAIL) AS EMAIL, RTRIM(C.WEB) AS WEB, " & vbCrLf &
          " C.LIMCREDITO AS CREDITO, C.PORCENTAJE AS PORCENTAJE, DIASVENCIMIENTO AS VENCIMIENTO, " & vbCrLf &
          " RTRIM(C.OBSERVACION) AS OBSERVACION, RTRIM(CONDICIONVENTA) AS CONDICIONVENTA, " & vbCrLf &
          " RTRIM(CONVERT(VARCHAR(10),C.FECHAINGRESO,103)) AS FECHAINGRESO, " & vbCrLf &
          " ISNULL(CONVERT(VARCHAR(10), C.FECHANACIMIENTO, 103), '') AS FECHANACIMIENTO, " & vbCrLf &
          " ISNULL(C.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'')  AS NUMLISTA, " & vbCrLf &
          " ISNULL(RTRIM(TL.DESLISTA),'') AS DESLISTA, " & vbCrLf &
          " ISNULL(RC.CODRUBROCLIENTE, 0) AS CODRUBROCLIENTE, " & vbCrLf &
          " ISNULL(RTRIM(RC.NUMRUBROCLIENTE), '') AS NUMRUBROCLIENTE, " & vbCrLf &
          " ISNULL(RTRIM(RC.DESRUBROCLIENTE), '') AS DESRUBROCLIENTE " & vbCrLf &
          " ,ISNULL((TID.CODIDENTIFICACION), 0) AS TIPOIDENTIFICACION, RTRIM(isnull(TID.DESCRIPCION,'NO ASIGNADO')) AS DESCRIPCION, " & vbCrLf &
          " ISNULL(CDE.CODCIUDADDE, 0) AS CIUDADDE, ISNULL(CDE.DESCIUDADDE, '') + ' \ ' + ISNULL(CDE.DESDISTRITO, '') + ' \ ' + ISNULL(CDE.DESDEPARTAMENTO, '') AS DESCIUDADDE, C.NUMEROCASA AS NROCASA, " & vbCrLf &
          " ISNULL(RTRIM(C.EMAIL2), '') AS EMAIL2, ISNULL(RTRIM(C.EMAILSET), '') AS EMAILSET " & vbCrLf &
          " FROM CLIENTES C LEFT JOIN PLANCUENTAS P ON C.CODPLANCUENTA = P.CODPLANCUENTA " & vbCrLf &
          " LEFT OUTER JOIN ZONA Z ON C.CODZONA = Z.CODZONA " & vbCrLf &
          " LEFT OUTER JOIN CIUDAD CC ON C.CODCIUDAD = CC.CODCIUDAD " & vbCrLf &
          " LEFT OUTER JOIN COBRADOR CO ON C.CODCOBRADOR = CO.CODCOBRADOR " & vbCrLf &
          " LEFT OUTER JOIN VENDEDOR VE ON C.CODVENDEDOR = VE.CODVENDEDOR " & vbCrLf &
          " LEFT OUTER JOIN TIPOCLIENTE TI ON C.CODTIPOCLIENTE = TI.CODTIPOCLIENTE " & vbCrLf &
          " LEFT OUTER JOIN EJECUTIVOCTA E ON C.CODEJECUTIVOCTA = E.CODEJECUTIVOCTA " & vbCrLf &
          " LEFT OUTER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
          " LEFT OUTER JOIN TIPOLISTA TL ON C.CODLISTA = TL.CODLISTA " & vbCrLf &
          " LEFT OUTER JOIN CHOFERES CH ON C.CODCHOFER = CH.CODCHOFER " & vbCrLf &
          " LEFT OUTER JOIN RUTAS RU ON C.CODRUTA = RU.CODRUTA " & vbCrLf &
          " LEFT OUTER JOIN RUBROCLIENTE RC ON C.CODRUBROCLIENTE = RC.CODRUBROCLIENTE " & vbCrLf &
          " LEFT OUTER JOIN TIPOIDENTIFICACION TID ON C.CODIDENTIFICACION = TID.CODIDENTIFICACION " & vbCrLf &
          " LEFT OUTER JOIN CIUDADDE CDE ON C.CODCIUDADDE = CDE.CODCIUDADDE" & vbCrLf &
          " WHERE C.CODCLIENTE = " + CStr(codigo) + ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' Errors are shown to the user and the table is returned with whatever was loaded.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Lists the cities of one company's zones with a combined description and CODCIUDAD returned
    ''' as CODIGO, sorted by city name.
    ''' </summary>
    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        dtZona.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' INNER joins keep only cities whose zone, department and country all exist; DESCRIPCION
        ' reads "city / zone / department / country", and under SQL Server's default NULL
        ' concatenation a NULL in any part makes the whole description NULL.
        sql = "SELECT (RTRIM(C.DESCIUDAD)+' / '+RTRIM(Z.DESZONA)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(P.DESPAIS)) AS DESCRIPCION, " &
            " C.CODCIUDAD AS CODIGO " &
            " FROM ZONA Z " &
            " INNER JOIN DEPARTAMENTO D ON Z.CODDEPARTAMENTO = D.CODDEPARTAMENTO " &
            " INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " &
            " INNER JOIN CIUDAD C ON Z.CODZONA = C.CODZONA " &
            " WHERE Z.CODEMPRESA = " + CStr(codEmpresa) + " " &
            " ORDER BY C.DESCIUDAD "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            ' Errors are swallowed and the possibly empty table is returned.
            da.Fill(dtZona)
        Catch ex As Exception

        End Try
        Return dtZona
    End Function

    ''' <summary>
    ''' Returns the highest purely numeric NUMCLIENTE of a company as text, or "0" when none exists;
    ''' for numbers '15', 'A3' and '120' the result is "120", since 'A3' fails ISNUMERIC.
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        ser.Abrir(sqlc)
        sql = ""
        ' Only rows passing ISNUMERIC are cast, so alphanumeric client numbers never reach the
        ' NUMERIC(10) cast.
        sql = "SELECT ISNULL(MAX(CAST(NUMCLIENTE AS NUMERIC(10))), 0) AS ULTIMO FROM CLIENTES WHERE ISNUMERIC(NUMCLIENTE) = 1 AND CODEMPRESA = " + CStr(codEmpresa) + ""
        Dim ultimo As Long
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            dr = cmd.ExecuteReader

            ' The aggregate always produces exactly one row, so the loop body runs once and ISNULL
            ' guarantees a value.
            While dr.Read
                ultimo = dr("ULTIMO")
            End While
        Catch ex As Exception

        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return ultimo
    End Function

    ''' <summary>
    ''' Lists one client's contacts within a company with number, name and position title, sorted by
    ''' name.
    ''' </summary>
    Public Function CargoContacto(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtContacto.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The comma join with N.CODCARGO = CA.CODCARGO acts as an inner join, so contacts without
        ' a matching position are left out.
        sql = "SELECT ISNULL(N.NUMCONTACTO,'') AS CODIGO, ISNULL(N.DESNOMBRECONTACTO2,'') AS NOMBRE, " & vbCrLf &
         "ISNULL(CA.DESCARGO,'') AS CARGO " & vbCrLf &
         "FROM NOMBRECONTACTO2 N, CARGOCONTACTO CA " & vbCrLf &
         "WHERE N.CODEMPRESA = " + CStr(codempresa) + " AND N.CODCARGO = CA.CODCARGO AND " & vbCrLf &
         "N.CODCLIENTE = " + CStr(codcliente) + " " & vbCrLf &
         "ORDER BY N.DESNOMBRECONTACTO2"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtContacto)

        Catch ex As Exception
            ' Errors are shown to the user and the table is returned as loaded.
            MsgBox(ex.ToString)
        End Try
        Return dtContacto
    End Function

    ''' <summary>
    ''' Lists one client's bank accounts within a company with bank name, holder and account number,
    ''' sorted by bank name.
    ''' </summary>
    Public Function DatosCtaCte(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtDatos.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The INNER join with BANCO drops accounts whose CODBANCO has no matching bank.
        sql = "SELECT ISNULL(C.CODCLIENTE,'') AS CODIGO, ISNULL(B.DESBANCO,'') AS BANCO, " & vbCrLf &
            "ISNULL(C.TITULAR,'') AS TITULAR, ISNULL(C.NUMCUENTA,'') AS CUENTA " & vbCrLf &
            "FROM CLIENTESCTABANCARIA C " & vbCrLf &
            "INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " & vbCrLf &
            "WHERE C.CODEMPRESA = " + CStr(codempresa) + "  AND C.CODCLIENTE = " + CStr(codcliente) + " " & vbCrLf &
            "ORDER BY BANCO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDatos)

        Catch ex As Exception
            ' Errors are shown and the possibly empty table is returned.
            MsgBox(ex.ToString)
        End Try
        Return dtDatos
    End Function

    ''' <summary>
    ''' Inserts a client with fewer fields and no audit record and returns the new CODCLIENTE, or 0
    ''' on failure; the integer codes are written as literals, so a 0 zone, route or seller is
    ''' stored as 0 rather than NULL.
    ''' </summary>
    Public Function InsertarMostrador(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Integer, ByVal codempresa As Integer,
                             ByVal codplancuenta As String, ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer,
                             ByVal codtipocliente As Integer, ByVal numcedula As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String,
                             ByVal celular As String, ByVal fax As String, ByVal email As String, ByVal web As String, ByVal limcredito As String,
                             ByVal fechaingreso As String, ByVal porcentaje As String, ByVal observacion As String, ByVal diasVencimiento As Integer, ByVal condicionVenta As String, ByVal CODLISTA As Long, ByVal CODRUTA As Long, ByVal codchofer As Long,
                             ByVal codrubroCliente As Long) As Integer
        cnn = New SqlClient.SqlConnection
        ' The connection returned by ser.Abrir() replaces the one created just above, and the
        ' local cmd below, created from it, hides the shared cmd field within this method.
        cnn = ser.Abrir()
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim codigo As Long

        ' The key comes from sentFuncion.MaximoMas1, called on cnn before the transaction begins;
        ' the same value is written as CODCLIENTE and returned on success.
        codigo = sentFuncion.MaximoMas1("codcliente", "Clientes", cnn)

        ' The string is compared numerically with 0, so "0" becomes the "NULL" marker and is
        ' stored as SQL NULL; text that is not numeric throws here, outside the Try, and the
        ' exception reaches the caller.
        If codplancuenta = 0 Then
            codplancuenta = "NULL"
        End If

        ' Now is converted to text with the current culture, parsed back with the es-PY culture,
        ' and CStr formats it again with the current culture; the resulting text goes into the SQL
        ' as a quoted literal for FECGRA, so SQL Server has to read that text under its own date
        ' settings.
        b = DateTime.Parse(Now, formato)
        strFecha = CStr(b)

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ClientesInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        ' A blank percentage becomes "0" so PORCENTAJE is bound as 0 rather than as empty text.
        If porcentaje.Trim = "" Then
            porcentaje = 0
        End If

        Try
            sql = ""
            ' Only the free-text fields, the account code, the credit limit, the entry date and
            ' the percentage are parameters; the key, user, company and integer codes are
            ' concatenated as numbers.
            sql = "INSERT INTO clientes(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODUSUARIO, CODEMPRESA, CODPLANCUENTA," +
                " CODZONA, CODRUTA, CODCOBRADOR, CODVENDEDOR, CODTIPOCLIENTE, NUMCEDULA, RUC, DIRECCION, TELEFONO, CELULAR," +
                " FAX, EMAIL, WEB, LIMCREDITO, FECHAINGRESO, FECGRA, PORCENTAJE, OBSERVACION, DIASVENCIMIENTO, CONDICIONVENTA, CODLISTA, CODCHOFER, CODRUBROCLIENTE) " +
                " VALUES (" + CStr(codigo) + ", @NUMCLIENTE, @NOMBRE, @APELLIDO, " + CStr(usugra) + "," + CStr(codempresa) + ", @CODPLANCUENTA, " +
                CStr(codzona) + ", " + CStr(CODRUTA) + ", " + CStr(codcobrador) + ", " + CStr(codvendedor) + ", " + CStr(codtipocliente) + " , @NUMCEDULA, @RUC,@DIRECCION,@TELEFONO,@CELULAR,@FAX, " + _
                " @EMAIL,@WEB, @LIMCREDITO,  @FECHAINGRESO,'" + strFecha + " ', @PORCENTAJE, @OBSERVACION, " +
                CStr(diasVencimiento) + ", @CONDICIONVENTA, " + CStr(CODLISTA) + ", " + CStr(codchofer) + ", " + CStr(codrubroCliente) + " )"
            cmd.Parameters.AddWithValue("@NUMCLIENTE", If(numcliente, ""))
            cmd.Parameters.AddWithValue("@NOMBRE", If(nombre, ""))
            cmd.Parameters.AddWithValue("@APELLIDO", If(apellido, ""))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", Valor(codplancuenta))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(numcedula, ""))
            cmd.Parameters.AddWithValue("@RUC", If(ruc, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(celular, ""))
            cmd.Parameters.AddWithValue("@FAX", If(fax, ""))
            cmd.Parameters.AddWithValue("@EMAIL", If(email, ""))
            cmd.Parameters.AddWithValue("@WEB", If(web, ""))
            cmd.Parameters.AddWithValue("@LIMCREDITO", Valor(limcredito))
            cmd.Parameters.AddWithValue("@FECHAINGRESO", If(fechaingreso, ""))
            cmd.Parameters.AddWithValue("@PORCENTAJE", Valor(porcentaje))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@CONDICIONVENTA", If(condicionVenta, ""))
            cmd.CommandText = sql
            ' One INSERT and no audit call, so Commit right after covers just this row.
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            InsertarMostrador = codigo
        Catch ex As Exception
            ' Here the message is shown before the rollback, the reverse of the other write
            ' methods.
            MsgBox(ex.ToString)
            Try
                ' Only a SqlException from the rollback is caught; any other exception type thrown
                ' by Rollback propagates to the caller after Finally runs.
                myTrans.Rollback("ClientesInsertar")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            ' Returns 0 on every failure that reaches this point, which callers can tell apart
            ' from a real key since generated keys start at 1 or above.
            Return 0
        Finally
            ' Closes cnn on success and failure alike; the Return statements above still pass
            ' through this block.
            ser.Cerrar(cnn)
        End Try
    End Function


End Class
