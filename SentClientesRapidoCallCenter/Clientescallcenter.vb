' Reads and writes client records in SQL Server through ADO.NET: it inserts, updates, renumbers
' and deletes clients, and reads code lists, paging windows, one-client detail rows, signature
' images, cities, contacts, per-branch records and matches by identity document. Connections come
' from BD.ABD through Abrir and Cerrar. Each write method opens a named transaction, runs its SQL
' batch, hands the same command to the audit object, and then commits, or rolls back on any
' exception. Insertar and Modificar first normalise their text inputs, turning zero or empty codes
' into the text NULL, which AgregarParametroNumerico later sends as DBNull. Most methods share the
' class-level command, connection, adapter, SQL string and cached DataTables, so calls on one
' instance must not overlap, and a cached table returned earlier is emptied and refilled by the
' next call that uses it.
Imports System.Data.SqlClient
Imports System.Globalization
Imports Funcion

Public Class Clientescallcenter

    Dim funcionGeneral As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer used by every write method. Each call receives the command while it still
    ''' carries the open connection and transaction, and the call is made before the commit. The
    ''' three numeric flags mark the operation: 1,0,0 on inserts, 0,1,0 on updates and 0,0,1 on the
    ''' delete.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Helper whose Validar_Tabla and MaximoMas1 are used by the counter methods to look up a city
    ''' in the TAMIZAJE or EXTRAMURO tables and to get a next CODCLIENTE value.
    ''' </summary>
    Dim m_sentFuncion As New Funcion.Funcion
    Dim m_sentFuncion2 As New Funcion.Cadenas

    ''' <summary>
    ''' Connection used by the methods that call ser.Abrir() with no argument. Each of them replaces
    ''' it with the connection that call returns and closes it through ser.Cerrar in Finally.
    ''' </summary>
    Dim m_cnn As System.Data.SqlClient.SqlConnection
    Dim b As Date
    Dim fecha As Date
    ''' <summary>
    ''' Spanish (Paraguay) culture used to parse the current time in the counter methods; the True
    ''' argument makes it follow any user-overridden regional settings.
    ''' </summary>
    Dim formato As New CultureInfo("es-PY", True)
    ''' <summary>
    ''' Text form of b. InsertarMostrador writes it between quotes into its SQL, so this text's
    ''' format decides how SQL Server reads the value.
    ''' </summary>
    Dim strFecha As String

    ''' <summary>
    ''' Connection helper. Abrir(sqlc) opens the shared sqlc field, while Abrir() returns an open
    ''' connection. The methods that use it close the connection with Cerrar in Finally.
    ''' </summary>
    Private ser As New BD.ABD

    ''' <summary>
    ''' Cached result tables. The methods that fill them clear the rows first and return the same
    ''' instance, so a caller holding a table from an earlier call sees its rows replaced. Columns
    ''' are kept, and DataAdapter.Fill adds any new ones a later query brings.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtZona As New DataTable("ZONA")
    Private dtContacto As New DataTable("CONTACTO")
    Private dtDatos As New DataTable("DATOS")

    ''' <summary>
    ''' Command, connection and transaction shared by most methods. Each method reassigns
    ''' Connection, CommandText and Transaction before use, and Insertar and Modificar clear
    ''' Parameters in Finally so one call's parameters are not sent again with the next.
    ''' </summary>
    Private cmd As New SqlCommand
    Private sqlc As New SqlClient.SqlConnection
    Private myTrans As SqlTransaction

    ''' <summary>
    ''' Shared text of the last command built. Every method overwrites it before use, including
    ''' UpdateNumcliente, which otherwise works only with locals.
    ''' </summary>
    Private sql As String

    ''' <summary>
    ''' dr is used only by UltimoNumero. da and ds are replaced on each call that uses them.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private ds As DataSet

    ''' <summary>
    ''' Adds a text parameter and sends an empty string instead of Nothing, so the column receives
    ''' '' rather than NULL. AddWithValue infers the SQL type from the String value, so SQL Server
    ''' converts the text to the column's type.
    ''' </summary>
    Private Sub AgregarParametro(ByVal comando As SqlCommand, ByVal nombreParametro As String, ByVal valor As String)
        comando.Parameters.AddWithValue(nombreParametro, If(valor, ""))
    End Sub

    ''' <summary>
    ''' Adds a parameter for a numeric or nullable column. Nothing, or the word NULL in any letter
    ''' case and with any surrounding spaces, becomes DBNull; anything else is sent as trimmed text.
    ''' For example " null " gives DBNull and " 15 " gives "15". This is where the "NULL" markers
    ''' set by the write methods on empty codes take effect.
    ''' </summary>
    Private Sub AgregarParametroNumerico(ByVal comando As SqlCommand, ByVal nombreParametro As String, ByVal valor As String)
        If valor Is Nothing OrElse String.Equals(valor.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            comando.Parameters.AddWithValue(nombreParametro, DBNull.Value)
        Else
            comando.Parameters.AddWithValue(nombreParametro, valor.Trim())
        End If
    End Sub

    ''' <summary>
    ''' Inserts one client in a single transaction and returns True on commit, or False after a
    ''' rollback. Codes arrive as text, and a code whose Val is 0 is stored as NULL. codUsuario,
    ''' codEmpresa, mayorista and codCivil are numeric and go into the SQL as literals, so a
    ''' codCivil of 0 is stored as 0, not NULL. The error is shown in a message box, except when the
    ''' rollback itself fails while the transaction still holds its connection.
    ''' </summary>
    Public Function Insertar(ByVal numcliente As String,
                             ByVal nombre As String,
                             ByVal apellido As String,
                             ByVal codtipocliente As String,
                             ByVal fechaIngreso As String,
                             ByVal fechaNac As String,
                             ByVal dni As String,
                             ByVal ruc As String,
                             ByVal exento As String,
                             ByVal inactivo As String,
                             ByVal tipocliente As String,
                             ByVal direccion As String,
                             ByVal direnvio As String,
                             ByVal codciudad As String,
                             ByVal telefono As String,
                             ByVal celular As String,
                             ByVal fax As String,
                             ByVal mail As String,
                             ByVal web As String,
                             ByVal codcobrador As String,
                             ByVal codvendedor As String,
                             ByVal codcomision As String,
                             ByVal limitecredito As String,
                             ByVal diasvencimiento As String,
                             ByVal porcentaje As String,
                             ByVal codcuenta As String,
                             ByVal condicionvta As String,
                             ByVal obs As String,
                             ByVal codSucursal As String,
                             ByVal listaprecio As String,
                             ByVal codzona As String,
                             ByVal barrio As String,
                             ByVal codchofer As String,
                             ByVal codUsuario As Long,
                             ByVal codEmpresa As Long,
                             ByVal codRuta As String,
                             ByVal codRubroCliente As String,
                             ByVal mayorista As Short,
                             ByVal puntoCobranza As String,
                             ByVal grupoSanguineo As String,
                             ByVal numFicha As String,
                             ByVal codCivil As Long,
                             ByVal textoSexo As String,
                             ByVal NUP As String,
                             ByVal codHospital As String,
                             ByVal codPromotorTamizador As String,
                             ByVal codPromotorExtraMuro As String,
                             ByVal codPromotorTelemarketing As String,
                             ByVal codAsociado As String,
                             ByVal padre As String,
                             ByVal tipoIdentificacion As String) As Boolean

        ' Val reads only the leading number of the text, so "", "0" and "abc" all give 0 and the
        ' code becomes the marker "NULL", while "12" stays "12". The original text, not Val's
        ' result, is what is sent later, and AgregarParametroNumerico turns the marker into
        ' DBNull.
        If Val(codcuenta) = 0 Then codcuenta = "NULL"

        If Val(codtipocliente) = 0 Then codtipocliente = "NULL"
        If Val(codcobrador) = 0 Then codcobrador = "NULL"
        If Val(codvendedor) = 0 Then codvendedor = "NULL"

        ' These three are tested for emptiness instead of with Val, so a text such as "0" or "A+"
        ' is kept and stored as given.
        If codcomision = "" Then codcomision = "NULL"
        If grupoSanguineo = "" Then grupoSanguineo = "NULL"
        If numFicha = "" Then numFicha = "NULL"

        If Val(codSucursal) = 0 Then codSucursal = "NULL"
        If Val(codciudad) = 0 Then codciudad = "NULL"
        If Val(codzona) = 0 Then codzona = "NULL"
        If Val(codchofer) = 0 Then codchofer = "NULL"
        If Val(codRuta) = 0 Then codRuta = "NULL"
        If Val(puntoCobranza) = 0 Then puntoCobranza = "NULL"

        ' These String flags are compared numerically, so "-1", the integer value of a VB True, is
        ' rewritten as 1. "0" and "1" pass unchanged.
        If exento = -1 Then exento = 1
        If inactivo = -1 Then inactivo = 1
        If tipocliente = -1 Then tipocliente = 1

        If Val(codRubroCliente) = 0 Then codRubroCliente = "NULL"

        If Val(codHospital) = 0 Then codHospital = "NULL"

        If Val(codPromotorTamizador) = 0 Then codPromotorTamizador = "NULL"

        If Val(codPromotorExtraMuro) = 0 Then codPromotorExtraMuro = "NULL"

        If Val(codPromotorTelemarketing) = 0 Then codPromotorTelemarketing = "NULL"

        ' Same rule for the Short flag, which is then concatenated directly into the VALUES list.
        If mayorista = -1 Then mayorista = 1

        If textoSexo = "" Then textoSexo = "NULL"

        If Val(tipoIdentificacion) = 0 Then tipoIdentificacion = "NULL"

        ' Opens the shared sqlc and starts a transaction named InsertarCliente; Rollback passes
        ' the same name in Catch. A command on a connection with a pending local transaction must
        ' carry that transaction, which is why cmd.Transaction is set before the batch runs.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCliente")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' One batch does all the work. It declares @CODIGO as the current highest CODCLIENTE
            ' plus 1 (1 on an empty table), then inserts the row with that code, with
            ' FECHANACIMIENTO always NULL at first and CODVISUALIZA set to the highest
            ' CODVISUALIZA plus 1. Example: if the highest CODCLIENTE is 41, the new row gets 42.
            ' On an empty table MAX(CODVISUALIZA) has no ISNULL around it, so CODVISUALIZA stays
            ' NULL.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTE), 0) + 1 FROM CLIENTES) " & _
                    "INSERT INTO CLIENTES(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODTIPOCLIENTE, FECHAINGRESO, " &
                    "FECHANACIMIENTO, NUMCEDULA, RUC, CLIENTEEXENTO, DIRECCION, DIRENVIO, CODZONA, TELEFONO, CELULAR, " &
                    "FAX, EMAIL, WEB, CODCOBRADOR, CODVENDEDOR, CODIGOCOMISION, LIMCREDITO, DIASVENCIMIENTO, PORCENTAJE, " &
                    "CODPLANCUENTA, CONDICIONVENTA, OBSERVACION, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA, CODLISTA, " +
                    "ESTADOCLIENTE, CODCIUDAD, BARRIO, CODCHOFER, CODRUTA, CODRUBROCLIENTE, TIPOCLIENTE, MAYORISTA, PUNTOCOBRANZA, " +
                    "GRUPOSANGUINEO, NUMFICHA, CODCIVIL, SEXO, NUP,CODHOSPITAL,CODPROMOTORTAMIZAJE,CODPROMOTOREXTRAMURO,CODPROMOTORTELEMARKETING, " +
                    "CODIDENTIFICACION, CODVISUALIZA) " & _
                    "VALUES(@CODIGO, @NUMCLIENTE, @NOMBRE, @APELLIDO, @CODTIPOCLIENTE, " _
                    & "@FECHAINGRESO, NULL, @NUMCEDULA, @RUC, @CLIENTEEXENTO, @DIRECCION, " _
                    & "@DIRENVIO, @CODZONA, @TELEFONO, @CELULAR, @FAX, @EMAIL, " _
                    & "@WEB, @CODCOBRADOR, @CODVENDEDOR, @CODIGOCOMISION, @LIMCREDITO, @DIASVENCIMIENTO, @PORCENTAJE, @CODPLANCUENTA, " _
                    & "@CONDICIONVENTA, @OBSERVACION, @CODSUCURSAL, " & codUsuario & ", " & codEmpresa & ", GETDATE(), @CODLISTA, @ESTADOCLIENTE, @CODCIUDAD, " _
                    & "@BARRIO, @CODCHOFER , @CODRUTA, @CODRUBROCLIENTE, @TIPOCLIENTE, " & mayorista & ", @PUNTOCOBRANZA, @GRUPOSANGUINEO, " _
                    & "@NUMFICHA, " & codCivil & ", @SEXO, @NUP, @CODHOSPITAL, @CODPROMOTORTAMIZAJE, @CODPROMOTOREXTRAMURO, @CODPROMOTORTELEMARKETING, @CODIDENTIFICACION, (SELECT MAX(cast(CODVISUALIZA as numeric)) + 1 FROM CLIENTES)) " + vbCrLf
            ' Because this UPDATE runs in the same batch, it can still see @CODIGO and set the
            ' birth date on the new row. When fechaNac is empty the column keeps the NULL from the
            ' insert instead of receiving an empty text.
            If fechaNac <> "" Then sql += "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO WHERE CODCLIENTE = @CODIGO "
            cmd.CommandText = sql
            ' Free-text values go through AgregarParametro, where Nothing becomes ''. Codes, flags
            ' and amounts go through AgregarParametroNumerico, so the "NULL" markers set above
            ' become DBNull. GRUPOSANGUINEO, NUMFICHA and SEXO use the numeric helper so that
            ' their "NULL" markers are turned into DBNull too.
            AgregarParametro(cmd, "@NUMCLIENTE", numcliente)
            AgregarParametro(cmd, "@NOMBRE", nombre)
            AgregarParametro(cmd, "@APELLIDO", apellido)
            AgregarParametro(cmd, "@FECHAINGRESO", fechaIngreso)
            AgregarParametro(cmd, "@NUMCEDULA", dni)
            AgregarParametro(cmd, "@RUC", ruc)
            AgregarParametro(cmd, "@DIRECCION", direccion)
            AgregarParametro(cmd, "@DIRENVIO", direnvio)
            AgregarParametro(cmd, "@TELEFONO", telefono)
            AgregarParametro(cmd, "@CELULAR", celular)
            AgregarParametro(cmd, "@FAX", fax)
            AgregarParametro(cmd, "@EMAIL", mail)
            AgregarParametro(cmd, "@WEB", web)
            AgregarParametro(cmd, "@CONDICIONVENTA", condicionvta)
            AgregarParametro(cmd, "@OBSERVACION", obs)
            AgregarParametro(cmd, "@BARRIO", barrio)
            AgregarParametroNumerico(cmd, "@GRUPOSANGUINEO", grupoSanguineo)
            AgregarParametroNumerico(cmd, "@NUMFICHA", numFicha)
            AgregarParametroNumerico(cmd, "@SEXO", textoSexo)
            AgregarParametro(cmd, "@NUP", NUP)
            AgregarParametro(cmd, "@FECHANACIMIENTO", fechaNac)
            AgregarParametroNumerico(cmd, "@CODTIPOCLIENTE", codtipocliente)
            AgregarParametroNumerico(cmd, "@CLIENTEEXENTO", exento)
            AgregarParametroNumerico(cmd, "@CODZONA", codzona)
            AgregarParametroNumerico(cmd, "@CODCOBRADOR", codcobrador)
            AgregarParametroNumerico(cmd, "@CODVENDEDOR", codvendedor)
            AgregarParametroNumerico(cmd, "@CODIGOCOMISION", codcomision)
            AgregarParametroNumerico(cmd, "@LIMCREDITO", limitecredito)
            AgregarParametroNumerico(cmd, "@DIASVENCIMIENTO", diasvencimiento)
            AgregarParametroNumerico(cmd, "@PORCENTAJE", porcentaje)
            AgregarParametroNumerico(cmd, "@CODPLANCUENTA", codcuenta)
            AgregarParametroNumerico(cmd, "@CODSUCURSAL", codSucursal)
            AgregarParametroNumerico(cmd, "@CODLISTA", listaprecio)
            AgregarParametroNumerico(cmd, "@ESTADOCLIENTE", inactivo)
            AgregarParametroNumerico(cmd, "@CODCIUDAD", codciudad)
            AgregarParametroNumerico(cmd, "@CODCHOFER", codchofer)
            AgregarParametroNumerico(cmd, "@CODRUTA", codRuta)
            AgregarParametroNumerico(cmd, "@CODRUBROCLIENTE", codRubroCliente)
            AgregarParametroNumerico(cmd, "@TIPOCLIENTE", tipocliente)
            AgregarParametroNumerico(cmd, "@PUNTOCOBRANZA", puntoCobranza)
            AgregarParametroNumerico(cmd, "@CODHOSPITAL", codHospital)
            AgregarParametroNumerico(cmd, "@CODPROMOTORTAMIZAJE", codPromotorTamizador)
            AgregarParametroNumerico(cmd, "@CODPROMOTOREXTRAMURO", codPromotorExtraMuro)
            AgregarParametroNumerico(cmd, "@CODPROMOTORTELEMARKETING", codPromotorTelemarketing)
            AgregarParametroNumerico(cmd, "@CODIDENTIFICACION", tipoIdentificacion)
            ' Runs the insert and the optional update together. An error in either jumps to Catch,
            ' where the whole transaction is rolled back.
            cmd.ExecuteNonQuery()
            ' Parameters are emptied before the command is reused for the audit call, so this
            ' insert's values are not sent with it.
            cmd.Parameters.Clear()

            ' The audit entry names the client by numcliente and document number, not by the
            ' generated CODCLIENTE.
            auditoria.InsertarTabla("Clientes", "Codigo = " & numcliente & " DNI = " & dni, apellido & " " & nombre, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            ' If Rollback itself throws and the transaction still reports a connection, False is
            ' returned at once with no message. Otherwise execution continues and shows the
            ' original exception text.
            Try
                myTrans.Rollback("InsertarCliente")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Runs on every exit path, including the Returns above: the shared command is emptied
            ' and the shared connection is closed.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Changes only NUMCLIENTE of the client whose CODCLIENTE is codCliente, and audits the old and
    ''' new numbers in the same transaction. It uses its own local connection, transaction and
    ''' command, which shadow the class fields. Returns True on commit; on any error it rolls back
    ''' without a message and returns False.
    ''' </summary>
    Public Function UpdateNumcliente(ByVal codCliente As Long, ByVal numcliente_ant As String, ByVal numcliente_nue As String, ByVal codUsuario As Long, ByVal codEmpresa As String, ByVal descliente As String) As Boolean
        Dim ser As New BD.ABD, myTrans As SqlTransaction, cmd As SqlCommand

        ' Abrir with no argument returns an already open connection, so BeginTransaction is called
        ' directly. This connection is closed in Finally with Close, not Cerrar.
        Dim sqlc2 As SqlConnection = ser.Abrir()
        myTrans = sqlc2.BeginTransaction("ModificarCliente")


        ' The key is a Long concatenated into the text, while the new number is sent as a
        ' parameter; a Nothing new number is sent as ''.
        sql = "UPDATE CLIENTES SET NUMCLIENTE = @NUMCLIENTE WHERE CODCLIENTE = " & codCliente
        cmd = New SqlCommand(sql, sqlc2)
        AgregarParametro(cmd, "@NUMCLIENTE", numcliente_nue)
        Try
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()


            ' The audit call passes codCliente, a Long, where the other methods pass text. The
            ' description records the change from the old number to the new one.
            auditoria.InsertarTabla("CLIENTES", codCliente, "Cambio de codigo de cliente de " & numcliente_ant & " a " & numcliente_nue, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' A failed rollback is ignored here. The method then leaves the Try and reaches the
            ' final Return False after Finally.
            Try
                myTrans.Rollback()
            Catch

            End Try

        Finally
            Try
                sqlc2.Close()
            Catch

            End Try

        End Try
        ' Reached only when the Try did not return, that is, after an exception.
        Return False
    End Function


    ''' <summary>
    ''' Rewrites every listed column of the client whose CODCLIENTE is codigo and audits the change,
    ''' with the same normalisation, transaction and error handling as Insertar. numCliente is used
    ''' only in the audit text. Unlike Insertar, codCivil arrives as text and follows the Val rule,
    ''' so 0 is stored as NULL; CODCLIENTE_ASOCIADO and PADRE are written too.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long,
                              ByVal numCliente As String,
                              ByVal nombre As String,
                              ByVal apellido As String,
                              ByVal codtipocliente As String,
                              ByVal fechaingreso As String,
                              ByVal fechanac As String,
                              ByVal dni As String,
                              ByVal ruc As String,
                              ByVal exento As String,
                              ByVal inactivo As String,
                              ByVal tipocliente As String,
                              ByVal direccion As String,
                              ByVal direnvio As String,
                              ByVal codciudad As String,
                              ByVal telefono As String,
                              ByVal celular As String,
                              ByVal fax As String,
                              ByVal mail As String,
                              ByVal web As String,
                              ByVal codcobrador As String,
                              ByVal codvendedor As String,
                              ByVal codcomision As String,
                              ByVal limitecredito As String,
                              ByVal diasvencimiento As String,
                              ByVal porcentaje As String,
                              ByVal codcuenta As String,
                              ByVal condicionvta As String,
                              ByVal obs As String,
                              ByVal codSucursal As String,
                              ByVal listaprecio As String,
                              ByVal codzona As String,
                              ByVal barrio As String,
                              ByVal codchofer As String,
                              ByVal codUsuario As Long,
                              ByVal codEmpresa As Long,
                              ByVal codRuta As String,
                              ByVal codRubroCliente As String,
                              ByVal mayorista As Short,
                              ByVal puntoCobranza As String,
                              ByVal grupoSanguineo As String,
                              ByVal numFicha As String,
                              ByVal codCivil As String,
                              ByVal textoSexo As String,
                              ByVal NUP As String,
                              ByVal codHospital As String,
                              ByVal codTamizaje As String,
                              ByVal codExtraMuro As String,
                              ByVal codTelemarketing As String,
                              ByVal codAsociado As String,
                              ByVal padre As String,
                              ByVal tipoIdentificacion As String,
                              ByVal nroExpediente As String) As Boolean

        ' Same Val rule as in Insertar: a code whose leading number is 0 or missing becomes the
        ' marker "NULL" and is sent as DBNull.
        If Val(codcuenta) = 0 Then codcuenta = "NULL"

        If Val(codtipocliente) = 0 Then codtipocliente = "NULL"
        If Val(codcobrador) = 0 Then codcobrador = "NULL"
        If Val(codvendedor) = 0 Then codvendedor = "NULL"

        If Val(codchofer) = 0 Then codchofer = "NULL"
        If Val(codSucursal) = 0 Then codSucursal = "NULL"
        If Val(codciudad) = 0 Then codciudad = "NULL"
        If Val(codzona) = 0 Then codzona = "NULL"
        If Val(codRuta) = 0 Then codRuta = "NULL"
        If Val(puntoCobranza) = 0 Then puntoCobranza = "NULL"

        If codcomision = "" Then codcomision = "NULL"
        If grupoSanguineo = "" Then grupoSanguineo = "NULL"
        If numFicha = "" Then numFicha = "NULL"

        If exento = -1 Then exento = 1
        If inactivo = -1 Then inactivo = 1
        If tipocliente = -1 Then tipocliente = 1

        If Val(codRubroCliente) = 0 Then codRubroCliente = "NULL"

        If mayorista = -1 Then mayorista = 1

        If textoSexo = "" Then textoSexo = "NULL"

        ' codCivil is text here, so an empty value or "0" becomes NULL instead of a literal 0.
        If Val(codCivil) = 0 Then codCivil = "NULL"

        If Val(codHospital) = 0 Then codHospital = "NULL"

        If Val(codTamizaje) = 0 Then codTamizaje = "NULL"

        If Val(codExtraMuro) = 0 Then codExtraMuro = "NULL"

        If Val(codTelemarketing) = 0 Then codTelemarketing = "NULL"

        If Val(tipoIdentificacion) = 0 Then tipoIdentificacion = "NULL"

        ' The transaction name ModificarCliente is the one Rollback uses in Catch.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCliente")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM CLIENTES WHERE CODCLIENTE = " & codigo & " "
            ' The UPDATE first sets FECHANACIMIENTO to NULL, and the batch sets it again only when
            ' fechanac is given, so saving with an empty birth date clears the stored one.
            ' CODUSUARIO, CODEMPRESA, MAYORISTA and the WHERE key are numeric literals; every
            ' other value is a parameter.
            sql = "UPDATE CLIENTES SET NOMBRE = @NOMBRE, " & _
                "APELLIDO = @APELLIDO, " & _
                "CODTIPOCLIENTE = @CODTIPOCLIENTE, " & _
                "FECHAINGRESO = @FECHAINGRESO, " & _
                "FECHANACIMIENTO = NULL, " & _
                "NUMCEDULA = @NUMCEDULA, " & _
                "RUC = @RUC, " & _
                "CLIENTEEXENTO = @CLIENTEEXENTO, " &
                " ESTADOCLIENTE = @ESTADOCLIENTE , " & _
                "DIRECCION = @DIRECCION," & _
                "DIRENVIO = @DIRENVIO, " & _
                "CODZONA = @CODZONA, " & _
                "TELEFONO = @TELEFONO, " & _
                "CELULAR = @CELULAR, " & _
                "FAX = @FAX, " & _
                "EMAIL = @EMAIL, " & _
                "WEB = @WEB, " & _
                "CODCOBRADOR = @CODCOBRADOR, " & _
                "CODVENDEDOR = @CODVENDEDOR, " & _
                "CODIGOCOMISION = @CODIGOCOMISION, " & _
                "LIMCREDITO = @LIMCREDITO, " & _
                "DIASVENCIMIENTO = @DIASVENCIMIENTO, " & _
                "PORCENTAJE = @PORCENTAJE, " & _
                "CODPLANCUENTA = @CODPLANCUENTA, " & _
                "CONDICIONVENTA = @CONDICIONVENTA, " & _
                "OBSERVACION = @OBSERVACION, " & _
                " CODSUCURSAL = @CODSUCURSAL, " & _
                "CODLISTA = @CODLISTA, " & _
                "CODCIUDAD = @CODCIUDAD, " & _
                "BARRIO = @BARRIO, " & _
                " CODCHOFER = @CODCHOFER, " & _
                "TIPOCLIENTE  =  @TIPOCLIENTE , " & _
                "CODUSUARIO = " & codUsuario & ", " & _
                "CODEMPRESA = " & codEmpresa & ", " & _
                "FECGRA = GETDATE(), " & _
                "CODRUTA = @CODRUTA, " & _
                "CODRUBROCLIENTE = @CODRUBROCLIENTE, " & _
                "MAYORISTA = " & mayorista & ", " & _
                "PUNTOCOBRANZA = @PUNTOCOBRANZA, " & _
                "GRUPOSANGUINEO = @GRUPOSANGUINEO, " & _
                "NUMFICHA = @NUMFICHA, " & _
                " CODCIVIL = @CODCIVIL, " & _
                "SEXO = @SEXO, " & _
                "NUP = @NUP, " &
                "CODHOSPITAL= @CODHOSPITAL, " &
                "CODIDENTIFICACION = @CODIDENTIFICACION " + vbCrLf +
                " ,CODPROMOTORTAMIZAJE = @CODPROMOTORTAMIZAJE, CODPROMOTOREXTRAMURO = @CODPROMOTOREXTRAMURO, CODPROMOTORTELEMARKETING = @CODPROMOTORTELEMARKETING" &
                ", CODCLIENTE_ASOCIADO = @CODCLIENTE_ASOCIADO, PADRE = @PADRE WHERE CODCLIENTE = " & codigo & " " + vbCrLf

            ' Runs in the same batch and transaction as the UPDATE above, keyed by the same codigo
            ' literal.
            If fechanac <> "" Then sql += "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO WHERE CODCLIENTE = " & codigo & " "
            cmd.CommandText = sql
            AgregarParametro(cmd, "@NOMBRE", nombre)
            AgregarParametro(cmd, "@APELLIDO", apellido)
            AgregarParametro(cmd, "@FECHAINGRESO", fechaingreso)
            AgregarParametro(cmd, "@NUMCEDULA", dni)
            AgregarParametro(cmd, "@RUC", ruc)
            AgregarParametro(cmd, "@DIRECCION", direccion)
            AgregarParametro(cmd, "@DIRENVIO", direnvio)
            AgregarParametro(cmd, "@TELEFONO", telefono)
            AgregarParametro(cmd, "@CELULAR", celular)
            AgregarParametro(cmd, "@FAX", fax)
            AgregarParametro(cmd, "@EMAIL", mail)
            AgregarParametro(cmd, "@WEB", web)
            AgregarParametro(cmd, "@CONDICIONVENTA", condicionvta)
            AgregarParametro(cmd, "@OBSERVACION", obs)
            AgregarParametro(cmd, "@BARRIO", barrio)
            AgregarParametroNumerico(cmd, "@GRUPOSANGUINEO", grupoSanguineo)
            AgregarParametroNumerico(cmd, "@NUMFICHA", numFicha)
            AgregarParametroNumerico(cmd, "@SEXO", textoSexo)
            AgregarParametro(cmd, "@NUP", NUP)
            AgregarParametro(cmd, "@FECHANACIMIENTO", fechanac)
            AgregarParametroNumerico(cmd, "@CODTIPOCLIENTE", codtipocliente)
            AgregarParametroNumerico(cmd, "@CLIENTEEXENTO", exento)
            AgregarParametroNumerico(cmd, "@ESTADOCLIENTE", inactivo)
            AgregarParametroNumerico(cmd, "@CODZONA", codzona)
            AgregarParametroNumerico(cmd, "@CODCOBRADOR", codcobrador)
            AgregarParametroNumerico(cmd, "@CODVENDEDOR", codvendedor)
            AgregarParametroNumerico(cmd, "@CODIGOCOMISION", codcomision)
            AgregarParametroNumerico(cmd, "@LIMCREDITO", limitecredito)
            AgregarParametroNumerico(cmd, "@DIASVENCIMIENTO", diasvencimiento)
            AgregarParametroNumerico(cmd, "@PORCENTAJE", porcentaje)
            AgregarParametroNumerico(cmd, "@CODPLANCUENTA", codcuenta)
            AgregarParametroNumerico(cmd, "@CODSUCURSAL", codSucursal)
            AgregarParametroNumerico(cmd, "@CODLISTA", listaprecio)
            AgregarParametroNumerico(cmd, "@CODCIUDAD", codciudad)
            AgregarParametroNumerico(cmd, "@CODCHOFER", codchofer)
            AgregarParametroNumerico(cmd, "@TIPOCLIENTE", tipocliente)
            AgregarParametroNumerico(cmd, "@CODRUTA", codRuta)
            AgregarParametroNumerico(cmd, "@CODRUBROCLIENTE", codRubroCliente)
            AgregarParametroNumerico(cmd, "@PUNTOCOBRANZA", puntoCobranza)
            AgregarParametroNumerico(cmd, "@CODCIVIL", codCivil)
            AgregarParametroNumerico(cmd, "@CODHOSPITAL", codHospital)
            AgregarParametroNumerico(cmd, "@CODIDENTIFICACION", tipoIdentificacion)
            AgregarParametroNumerico(cmd, "@CODPROMOTORTAMIZAJE", codTamizaje)
            AgregarParametroNumerico(cmd, "@CODPROMOTOREXTRAMURO", codExtraMuro)
            AgregarParametroNumerico(cmd, "@CODPROMOTORTELEMARKETING", codTelemarketing)
            ' These two are passed as received. Nothing or "NULL" gives DBNull, while an empty
            ' text is sent as ''.
            AgregarParametroNumerico(cmd, "@CODCLIENTE_ASOCIADO", codAsociado)
            AgregarParametroNumerico(cmd, "@PADRE", padre)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Audited with the update flags 0,1,0, naming the client by numCliente and document
            ' number.
            auditoria.InsertarTabla("Clientes", "Codigo = " & numCliente & " DNI = " & dni, apellido & " " & nombre, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            ' Same rollback handling as in Insertar: when the rollback fails and the connection is
            ' still attached, False is returned without a message.
            Try
                myTrans.Rollback("ModificarCliente")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Empties the shared command and closes the shared connection on every exit path.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the client with CODCLIENTE = codigo and audits it in one transaction; the other
    ''' arguments only feed the audit text. Returns True on commit, or False after a rollback,
    ''' without showing any message.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long,
                             ByVal numCliente As String,
                             ByVal nombre As String,
                             ByVal apellido As String,
                             ByVal dni As String,
                             ByVal ruc As String,
                             ByVal codUsuario As Long,
                             ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCliente")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The key is a Long, so only digits reach the SQL text. No parameters are added in
            ' this method.
            sql = "DELETE FROM CLIENTES WHERE CODCLIENTE = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Audited with the delete flags 0,0,1 in the same transaction as the delete, so a
            ' failed audit also undoes the delete.
            auditoria.InsertarTabla("Clientes", "Codigo = " & numCliente & " DNI = " & dni, apellido & " " & nombre, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCliente")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the lowest and highest CODCLIENTE of company codigo as a two-row table, lowest
    ''' first. A company with no clients gives two DBNull rows. Errors are swallowed and an empty or
    ''' partial table is returned. The table is created new on each call, unlike the cached ones.
    ''' </summary>
    Public Function Extremos(ByVal codigo As Long) As DataTable
        Dim dtExtremo As New DataTable()

        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter()

        sql = ""
        ' The first value comes from TOP 1 with an ascending ORDER BY and the second from MAX.
        ' Both are limited by CODEMPRESA and read WITH (NOLOCK), so rows from uncommitted
        ' transactions can be counted.
        sql = "DECLARE @PRIMERO AS NUMERIC(18,0) SET @PRIMERO = (SELECT TOP 1 CODCLIENTE " & vbCrLf & _
            "FROM CLIENTES with(NOLOCK) WHERE CODEMPRESA = " & codigo & "ORDER BY CODCLIENTE)" & vbCrLf & _
            "SELECT @PRIMERO AS CODCLIENTE" & vbCrLf & _
            "UNION ALL" & vbCrLf & _
            "SELECT MAX(CODCLIENTE) AS CODCLIENTE FROM CLIENTES with(NOLOCK) WHERE CODEMPRESA = " & codigo
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' CommandTimeout is in seconds, and this value in practice keeps a long scan from
            ' timing out on the client side. It stays on the shared cmd for later calls that do
            ' not set it again.
            cmd.CommandTimeout = 900000000
            da = New SqlClient.SqlDataAdapter(cmd)
            ' On an exception the table may be partly filled or empty, and nothing reports the
            ' failure.
            da.Fill(dtExtremo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtExtremo
    End Function

    ''' <summary>
    ''' Fills the cached dtCodigo with every CODCLIENTE of company codigo, in the order the server
    ''' returns, since the query has no ORDER BY. Errors are swallowed and leave the table empty or
    ''' partly filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' Clearing the rows first keeps repeated calls from appending. The same instance is
        ' returned, so an earlier result held by a caller is replaced as well.
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter()

        sql = ""
        sql = "SELECT CODCLIENTE FROM CLIENTES with(NOLOCK) WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.CommandTimeout = 900000000
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Runs the same query into the same cached dtCodigo as DsRecorrerCodigo, so calling either one
    ''' replaces the other's result.
    ''' </summary>
    Public Function DtRecorrerCodigo(ByVal codigo As Long, ByVal Cantidad As Short, ByVal Pos As Long) As DataTable
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter()

        sql = ""
        sql = "SELECT CODCLIENTE FROM CLIENTES with(NOLOCK) WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.CommandTimeout = 900000000
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function


    ''' <summary>
    ''' Returns a window of client codes around Pos for company codigo: up to Cantidad codes below
    ''' Pos and up to Cantidad codes at or above Pos, merged in ascending order. The table is local
    ''' and the connection comes from ser.Abrir(), so this method leaves dtCodigo and sqlc alone.
    ''' Errors are swallowed, and the caller gets whatever rows were filled, possibly none.
    ''' </summary>
    Public Function DsRecorrerCodigoOptimizado(ByVal codigo As Long, ByVal Cantidad As Short, ByVal Pos As Long) As DataTable
        Dim dtCodigo As New DataTable

        m_cnn = New SqlConnection()
        m_cnn = Me.ser.Abrir()

        da = New SqlClient.SqlDataAdapter()
        ' Example: with codes 1 to 10, Cantidad 2 and Pos 5, ANTERIORES takes 4 and 3 (descending
        ' TOP), SIGUIENTES takes 5 and 6, and the final ORDER BY returns 3, 4, 5, 6. Pos 1 gives
        ' only 1 and 2, and a Pos past the last code gives only the last two.
        da = New SqlClient.SqlDataAdapter("WITH ANTERIORES AS(" & vbCrLf &
                    "SELECT TOP " & Cantidad & "  CODCLIENTE FROM CLIENTES WITH(NOLOCK) WHERE CODEMPRESA = " & codigo & vbCrLf &
                    "AND CODCLIENTE < " & Pos & vbCrLf &
                    "ORDER BY CODCLIENTE DESC )" & vbCrLf &
                    ", SIGUIENTES AS (" & vbCrLf &
                    "SELECT TOP " & Cantidad & "  CODCLIENTE FROM CLIENTES WITH(NOLOCK) WHERE CODEMPRESA = " & codigo & vbCrLf &
                    "AND CODCLIENTE >= " & Pos & vbCrLf &
                    "ORDER BY CODCLIENTE ASC ) " & vbCrLf &
                    "SELECT * FROM ANTERIORES" & vbCrLf &
                    "UNION ALL" & vbCrLf &
                    "SELECT * FROM SIGUIENTES" & vbCrLf &
                    "ORDER BY CODCLIENTE", m_cnn)

        Try
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(m_cnn)
        End Try

        Return dtCodigo
    End Function


    ''' <summary>
    ''' Returns one client's full detail row in the cached dtDescripcion: the client's own columns
    ''' plus the number and description of each linked record, such as plan account, zone, city,
    ''' collector, hospital, seller, driver, route, client type, executive, branch, price list,
    ''' client sector, collection point, civil status, the two MEDICO links, the telemarketing
    ''' seller and the identification type. Every lookup is a LEFT JOIN, so a missing link gives the
    ''' ISNULL default (0 for codes, '' for texts) instead of dropping the row. An unknown codigo
    ''' gives an empty table, and errors are shown in a message box.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""

        ' Dates come back as dd/mm/yyyy text (style 103). The associated client's name and number
        ' come from correlated subqueries on CLIENTES and give '' when CODCLIENTE_ASOCIADO is NULL
        ' or matches no row. The identification description falls back to NO ASIGNADO. IMAGENFIRMA
        ' has no ISNULL, so IMAGEN can be DBNull.
        sql = " SELECT C.CODCLIENTE,ISNULL(C.CODPROMOTORTAMIZAJE,0) as CODPROMOTORTAMIZAJE ,ISNULL(C.CODPROMOTOREXTRAMURO,0) AS CODPROMOTOREXTRAMURO
,ISNULL(C.CODPROMOTORTELEMARKETING,0)AS CODPROMOTORTELEMARKETING, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, 
 RTRIM(C.NOMBRE) AS NOMBRE, RTRIM(C.APELLIDO) AS APELLIDO, 
 RTRIM(C.NUMCEDULA) AS NUMCEDULA, RTRIM(C.RUC) AS RUC, 
 RTRIM(C.DIRECCION) AS DIRECCION, RTRIM(C.DIRENVIO) AS DIRENVIO, 
 ISNULL(P.CODPLANCUENTA, 0) AS CUENTACLIENTE, 
 ISNULL(RTRIM(P.NUMPLANCUENTA), '') AS NUMPLANCUENTACLIENTE, 
 ISNULL(RTRIM(P.DESPLANCUENTA), '') AS DESPLANCUENTACLIENTE, 
 ISNULL(RTRIM(C.BARRIO),'') AS BARRIO, ISNULL(Z.CODZONA, 0) AS CODZONA, 
 ISNULL(CC.CODCIUDAD, 0) AS CODCIUDAD, 
 ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, 
 ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, 
 ISNULL(C.CODCOBRADOR, 0) AS CODCOBRADOR, 
 ISNULL(RTRIM(CO.NUMCOBRADOR), '') AS NUMCOBRADOR, 
 ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR, 
ISNULL(H.CODHOSPITAL, 0) AS CODHOSPITAL, 
 ISNULL(RTRIM(H.NUMHOSPITAL), '') AS NUMHOSPITAL, 
 ISNULL(RTRIM(H.DESHOSPITAL), '') AS DESHOSPITAL, 
ISNULL(C.CODVENDEDOR, 0) AS CODVENDEDOR, 
 ISNULL(RTRIM(VE.NUMVENDEDOR), '') AS NUMVENDEDOR, 
 ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR, 
 ISNULL(CH.CODCHOFER, 0) AS CODCHOFER, 
 ISNULL(RTRIM(CH.NUMCHOFER), '') AS NUMCHOFER, 
 ISNULL(RTRIM(CH.DESCHOFER), '') AS DESCHOFER, 
 ISNULL(RU.CODRUTA, 0) AS CODRUTA, 
 ISNULL(RTRIM(RU.NUMRUTA), '') AS NUMRUTA, 
 ISNULL(RTRIM(RU.DESRUTA), '') AS DESRUTA, 
 ISNULL(TI.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, 
 ISNULL(RTRIM(TI.NUMTIPOCLIENTE), '') AS NUMTIPOCLIENTE, 
 ISNULL(RTRIM(TI.DESTIPOCLIENTE), '') AS DESTIPOCLIENTE, 
 ISNULL(E.CODEJECUTIVOCTA, 0) AS CODEJECUTIVOCTA, 
 ISNULL(RTRIM(E.NUMEJECUTIVO), '') AS NUMEJECUTIVOCTA, 
 ISNULL(RTRIM(E.DESEJECUTIVO), '') AS DESEJECUTIVOCTA, 
 ISNULL(RTRIM(C.NUMEROTOL), '') AS TOL, 
 ISNULL(C.CLIENTEEXENTO, 0) AS EXENTO, 
 ISNULL(C.ESTADOCLIENTE, 0) AS ESTADOCLIENTE, 
 ISNULL(C.TIPOCLIENTE, 0) AS TIPOCLIENTE, 
 /*ISNULL(IMAGENFIRMA, '')*/ IMAGENFIRMA AS IMAGEN, 
 ISNULL(S.CODSUCURSAL, 0) AS CODSUCURSAL, 
 ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL, 
 ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, 
 RTRIM(C.TELEFONO) AS TELEFONO, RTRIM(C.CELULAR) AS CELULAR, RTRIM(C.FAX) AS FAX, 
 RTRIM(C.EMAIL) AS EMAIL, RTRIM(C.WEB) AS WEB, 
 C.LIMCREDITO AS CREDITO, C.PORCENTAJE AS PORCENTAJE, DIASVENCIMIENTO AS VENCIMIENTO, 
 RTRIM(C.OBSERVACION) AS OBSERVACION, RTRIM(CONDICIONVENTA) AS CONDICIONVENTA, 
 RTRIM(CONVERT(VARCHAR(10),C.FECHAINGRESO,103)) AS FECHAINGRESO, 
 ISNULL(CONVERT(VARCHAR(10), C.FECHANACIMIENTO, 103), '') AS FECHANACIMIENTO, 
 ISNULL(C.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'')  AS NUMLISTA, 
 ISNULL(RTRIM(TL.DESLISTA),'') AS DESLISTA, 
 ISNULL(RC.CODRUBROCLIENTE, 0) AS CODRUBROCLIENTE, 
 ISNULL(RTRIM(RC.NUMRUBROCLIENTE), '') AS NUMRUBROCLIENTE, 
 ISNULL(RTRIM(RC.DESRUBROCLIENTE), '') AS DESRUBROCLIENTE, 
 ISNULL(C.MAYORISTA, 0) AS MAYORISTA, 
 ISNULL(PC.CODPUNTOCOBRANZA, 0) AS CODPUNTOCOBRANZA, 
 ISNULL(RTRIM(PC.NUMPUNTOCOBRANZA), '') AS NUMPUNTOCOBRANZA, 
 ISNULL(RTRIM(PC.DESPUNTOCOBRANZA), '') AS DESPUNTOCOBRANZA, 
 ISNULL(RTRIM(C.GRUPOSANGUINEO), '') AS GRUPOSANGUINEO, 
 ISNULL(EC.CODCIVIL, 0) AS CODCIVIL, 
 ISNULL(RTRIM(EC.NUMCIVIL), '') AS NUMCIVIL, 
 ISNULL(RTRIM(EC.DESCIVIL), '') AS DESCIVIL, 
 ISNULL(RTRIM(C.NUMFICHA), '') AS NUMFICHA, 
 ISNULL(RTRIM(C.SEXO), '') AS SEXO, 
 ISNULL(RTRIM(C.NUP), '') AS NUP, 
 ISNULL(RTRIM(ME.NUMMEDICO),'') AS  NUMMEDICOTAMIZAJE, 
 ISNULL(ME.DESMEDICO,'') AS DESMEDICOTAMIZAJE, 
 ISNULL(RTRIM(ME2.NUMMEDICO),'') AS  NUMMEDICOEXTRAMURO, 
 ISNULL(ME2.DESMEDICO,'') AS DESMEDICOEXTRAMURO ,
 ISNULL(RTRIM(V.NUMVENDEDOR),'') AS  NUMVENDEDORTELEMARKETING, 
 ISNULL(V.DESVENDEDOR,'') AS DESVENDEDORTELEMARKETING, 
ISNULL(C.PADRE,0) AS PADRE ,
ISNULL(C.CODCLIENTE_ASOCIADO,0) AS CODCLIENTE_ASOCIADO 
,rtrim(ISNULL((SELECT  LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)) AS APELLIDO FROM CLIENTES CL WHERE CL.CODCLIENTE= C.CODCLIENTE_ASOCIADO),'')) AS DESCLIENTE_ASOCIADO 
,ISNULL((SELECT  rtrim(CL.NUMCLIENTE) AS NUMCLIENTE FROM CLIENTES CL WHERE CL.CODCLIENTE= C.CODCLIENTE_ASOCIADO),'') AS NUMCLIENTE_ASOCIADO 

 , ISNULL((TID.CODIDENTIFICACION), 0) AS TIPOIDENTIFICACION, RTRIM(isnull(TID.DESCRIPCION,'NO ASIGNADO')) AS DESCRIPCION 
 FROM CLIENTES C with(NOLOCK) LEFT JOIN PLANCUENTAS P ON C.CODPLANCUENTA = P.CODPLANCUENTA 
 LEFT OUTER JOIN ZONA Z ON C.CODZONA = Z.CODZONA 
 LEFT OUTER JOIN HOSPITAL H with(NOLOCK) ON C.CODHOSPITAL = H.CODHOSPITAL
 LEFT OUTER JOIN CIUDAD CC ON C.CODCIUDAD = CC.CODCIUDAD 
 LEFT OUTER JOIN COBRADOR CO with(NOLOCK) ON C.CODCOBRADOR = CO.CODCOBRADOR 
 LEFT OUTER JOIN VENDEDOR VE with(NOLOCK) ON C.CODVENDEDOR = VE.CODVENDEDOR 
 LEFT OUTER JOIN TIPOCLIENTE TI ON C.CODTIPOCLIENTE = TI.CODTIPOCLIENTE 
 LEFT OUTER JOIN EJECUTIVOCTA E ON C.CODEJECUTIVOCTA = E.CODEJECUTIVOCTA 
 LEFT OUTER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL 
 LEFT OUTER JOIN TIPOLISTA TL ON C.CODLISTA = TL.CODLISTA 
 LEFT OUTER JOIN CHOFERES CH ON C.CODCHOFER = CH.CODCHOFER 
 LEFT OUTER JOIN RUTAS RU ON C.CODRUTA = RU.CODRUTA 
 LEFT OUTER JOIN RUBROCLIENTE RC ON C.CODRUBROCLIENTE = RC.CODRUBROCLIENTE 
 LEFT OUTER JOIN PUNTOCOBRANZA PC ON C.PUNTOCOBRANZA = PC.CODPUNTOCOBRANZA 
 LEFT OUTER JOIN ESTADOCIVIL EC ON C.CODCIVIL = EC.CODCIVIL 
 LEFT OUTER JOIN MEDICO ME ON C.CODPROMOTORTAMIZAJE = ME.CODMEDICO 
 LEFT OUTER JOIN MEDICO ME2 ON C.CODPROMOTOREXTRAMURO = ME2.CODMEDICO 
 LEFT OUTER JOIN VENDEDOR V ON C.CODPROMOTORTELEMARKETING = V.CODVENDEDOR
 LEFT OUTER JOIN TIPOIDENTIFICACION TID ON C.CODIDENTIFICACION = TID.CODIDENTIFICACION 
 WHERE C.CODCLIENTE = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.CommandTimeout = 900000000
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
    ''' Reads only the code and signature image of one client into the same cached dtDescripcion.
    ''' Rows.Clear keeps the columns and Fill adds any missing ones, so after DsRecorrerDescripcion
    ''' the table still has all the detail columns, now empty, with only CODCLIENTE and IMAGEN
    ''' filled. A caller must copy anything it needs from an earlier detail result before calling
    ''' this.
    ''' </summary>
    Public Function DsRecorrerImagen(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        sql = "select C.CODCLIENTE, " & vbCrLf &
        "C.IMAGENFIRMA as IMAGEN " & vbCrLf &
        "from CLIENTES C where C.CODCLIENTE= " & codigo & ""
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
    ''' Lists the cities of the zones that belong to company codEmpresa in the cached dtZona, as
    ''' DESCRIPCION (trimmed city name) and CODIGO (city code), sorted by name. The INNER JOINs keep
    ''' only zones that have a department linked to a country and at least one city, so a zone
    ''' missing any of those links adds nothing.
    ''' </summary>
    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        dtZona.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        ' The line starting with -- is a SQL line comment ended by its vbCrLf, so only that line
        ' is ignored. Removing the line breaks would turn the rest of the query into comment as
        ' well.
        sql = "SELECT " & vbCrLf & _
            "--(RTRIM(C.DESCIUDAD)+' / '+RTRIM(Z.DESZONA)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(P.DESPAIS)) AS DESCRIPCION, " & vbCrLf & _
            " (RTRIM(C.DESCIUDAD)) AS DESCRIPCION, " & vbCrLf & _
            " C.CODCIUDAD AS CODIGO " & vbCrLf & _
            " FROM ZONA Z " & vbCrLf & _
            " INNER JOIN DEPARTAMENTO D ON Z.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & vbCrLf & _
            " INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " & vbCrLf & _
            " INNER JOIN CIUDAD C ON Z.CODZONA = C.CODZONA " & vbCrLf & _
            " WHERE Z.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            " ORDER BY C.DESCIUDAD " & vbCrLf
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtZona)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtZona
    End Function

    ''' <summary>
    ''' Returns, as text, the highest NUMCLIENTE that SQL Server's ISNUMERIC accepts for company
    ''' codEmpresa. For example, numbers "7", "12" and "A3" give "12". When there is no numeric
    ''' number, or on any error, ultimo keeps its default and "0" is returned.
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        Dim ultimo As Long

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMCLIENTE AS NUMERIC(10))), 0) AS ULTIMO FROM CLIENTES WHERE ISNUMERIC(NUMCLIENTE) = 1 AND CODEMPRESA = " & codEmpresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' The query yields one row, so the loop reads it once. dr is closed in Finally before
            ' the connection.
            While (dr.Read())
                ultimo = dr.Item("ULTIMO")
            End While
        Catch ex As Exception

        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try

        Return ultimo
    End Function

    ''' <summary>
    ''' Lists the contacts of client codcliente in company codempresa as CODIGO, NOMBRE and CARGO,
    ''' sorted by name, in the cached dtContacto. The comma join with N.CODCARGO = CA.CODCARGO acts
    ''' as an inner join, so a contact whose position code has no CARGOCONTACTO row is left out.
    ''' Errors are shown in a message box.
    ''' </summary>
    Public Function CargoContacto(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtContacto.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(N.NUMCONTACTO,'') AS CODIGO, " & _
            "ISNULL(N.DESNOMBRECONTACTO2,'') AS NOMBRE, " & _
            "ISNULL(CA.DESCARGO,'') AS CARGO " & _
            "FROM NOMBRECONTACTO2 N, CARGOCONTACTO CA " & _
            "WHERE N.CODEMPRESA = " & codempresa & " " & _
            "AND N.CODCARGO = CA.CODCARGO " & _
            "AND N.CODCLIENTE = " & codcliente & " " & _
            "ORDER BY N.DESNOMBRECONTACTO2"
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
    ''' Lists client codcliente's per-branch records from CLIENTESFICHAS for company codempresa,
    ''' with branch description, file number and the last sale date at that branch, sorted by
    ''' branch, in the cached dtDatos. The last sale is MAX(FECHAVENTA) from VENTAS for the same
    ''' client and branch. With no sales, ISNULL converts '' to the date type, which SQL Server
    ''' reads as that type's base date. Records whose branch has no SUCURSAL row are left out by the
    ''' INNER JOIN.
    ''' </summary>
    Public Function DatosCtaCte(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtDatos.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""

        sql = "SELECT ISNULL(C.CODCLIENTE,'') AS CODIGO, " & _
            "ISNULL(B.DESSUCURSAL,'') AS SUCURSAL, " & _
            "ISNULL(C.NUMFICHA,'') AS NUMFICHA, " & _
            " ISNULL((SELECT max(FECHAVENTA) FROM VENTAS WHERE CODCLIENTE = C.CODCLIENTE AND CODSUCURSAL = C.CODSUCURSAL),'') AS ULTIMA " & _
            "FROM CLIENTESFICHAS C INNER JOIN SUCURSAL B ON C.CODSUCURSAL = B.CODSUCURSAL " & _
            "WHERE C.CODEMPRESA = " & codempresa & "  AND C.CODCLIENTE = " & codcliente & " ORDER BY SUCURSAL "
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

#Region "Cliente Mostrador"
    ''' <summary>
    ''' Updates a subset of a client's columns and links screening and outreach detail rows to
    ''' that client, all in one transaction. It returns False on failure after showing the error.
    ''' </summary>
    Public Function ModificarMostrador(ByVal numcliente As String,
                            ByVal nombre As String,
                            ByVal apellido As String,
                            ByVal usugra As Integer,
                            ByVal codempresa As Integer,
                            ByVal codplancuenta As String,
                            ByVal codzona As Integer,
                            ByVal codcobrador As Integer,
                            ByVal codvendedor As Integer,
                            ByVal codtipocliente As Integer,
                            ByVal numcedula As String,
                            ByVal ruc As String,
                            ByVal direccion As String,
                            ByVal telefono As String,
                            ByVal celular As String,
                            ByVal fax As String,
                            ByVal email As String,
                            ByVal web As String,
                            ByVal limcredito As String,
                            ByVal fechaingreso As String,
                            ByVal porcentaje As String,
                            ByVal observacion As String,
                            ByVal diasVencimiento As Integer,
                            ByVal condicionVenta As String,
                            ByVal CODLISTA As Long,
                            ByVal CODRUTA As Long,
                            ByVal codchofer As Long,
                            ByVal codrubroCliente As Long,
                            ByVal mayorista As Short,
                            ByVal codCivil As Long,
                            ByVal textoSexo As String,
                            ByVal nroFicha As String,
                            ByVal fechaNacimiento As String,
                            ByVal codciudad_maestro As Long,
                            ByVal codsucursal As Long,
                            ByVal codtamizaje As Long,
                            ByVal VALOR As Long,
                            ByVal codAsociado As String,
                            ByVal Padre As String,
                            ByVal codHospital As String) As Boolean

        m_cnn = New SqlConnection()

        ' Uses its own connection from ser.Abrir() and a local command created from it, so the
        ' shared cmd and sqlc are not involved.
        m_cnn = Me.ser.Abrir()
        Dim cmd As SqlCommand = m_cnn.CreateCommand()

        ' The detail rows below are linked to the client given in numcliente.
        Dim codciudad_paciente As Long = m_sentFuncion.Validar_Tabla("CODCIUDAD", "TAMIZAJE", "CODTAMIZAJE", codtamizaje, codempresa)
        If mayorista = -1 Then mayorista = 1

        ' VB's = treats Nothing as equal to "", so an empty or missing associated code becomes
        ' "null". AgregarParametroNumerico matches that without regard to case and sends DBNull.
        If codAsociado = "" Then codAsociado = "null"
        If codzona = 0 Then codzona = 1

        b = Date.Parse(Now, formato)
        strFecha = b


        ' The transaction name ClientesModificar must match the one given to Rollback in Catch.
        myTrans = m_cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ClientesModificar")

        cmd.Connection = m_cnn
        cmd.Transaction = myTrans
        If porcentaje.Trim = "" Then
            porcentaje = 0
        End If
        If codAsociado Is Nothing Then codAsociado = "null"

        Try
            sql = ""

            sql = " UPDATE CLIENTES SET " & vbCrLf &
                " APELLIDO = @APELLIDO, " & _
                "  NOMBRE = @NOMBRE, " & _
                "  CODRUTA = " & CODRUTA & " ,codcobrador = " & codcobrador & ", " & _
                " CODTIPOCLIENTE = " & codtipocliente & " ," & _
                "NUMCEDULA = @NUMCEDULA, " & _
                " RUC = @RUC, " & _
                " DIRECCION = @DIRECCION , " & _
                " FECHANACIMIENTO = @FECHANACIMIENTO , " & _
                " TELEFONO = @TELEFONO , " & _
                " CELULAR = @CELULAR , " & _
                " FAX= @FAX , " & _
                " EMAIL = @EMAIL , " & _
                " WEB = @WEB, " & _
                " LIMCREDITO = @LIMCREDITO , " & _
                " FECGRA = GETDATE() , " & _
                " OBSERVACION = @OBSERVACION, " & _
                " CODLISTA = " & CODLISTA & ", " & _
                " /*CODCHOFER = " & codchofer & " ,*/ " & _
                " CODRUBROCLIENTE = " & codrubroCliente & " , " & _
                " CODHOSPITAL = @CODHOSPITAL , " & _
                " CODCIUDAD = " & codciudad_maestro & " , " & _
                " /*MAYORISTA,*/ " & _
                " /*NUMFICHA, */ " & _
                "CODCIVIL = " & codCivil & ", " & _
                " SEXO = @SEXO , " & _
                " CODVENDEDOR = " & codvendedor & ", " & vbCrLf &
                " PADRE = @PADRE, " & vbCrLf &
                " CODCLIENTE_ASOCIADO = @CODCLIENTE_ASOCIADO " & vbCrLf &
                " WHERE CODCLIENTE = @CODCLIENTE " & vbCrLf


            cmd.CommandText = sql
            AgregarParametro(cmd, "@APELLIDO", apellido)
            AgregarParametro(cmd, "@NOMBRE", nombre)
            AgregarParametro(cmd, "@NUMCEDULA", numcedula)
            AgregarParametro(cmd, "@RUC", ruc)
            AgregarParametro(cmd, "@DIRECCION", direccion)
            AgregarParametro(cmd, "@FECHANACIMIENTO", fechaNacimiento)
            AgregarParametro(cmd, "@TELEFONO", telefono)
            AgregarParametro(cmd, "@CELULAR", celular)
            AgregarParametro(cmd, "@FAX", fax)
            AgregarParametro(cmd, "@EMAIL", email)
            AgregarParametro(cmd, "@WEB", web)
            AgregarParametro(cmd, "@LIMCREDITO", limcredito)
            AgregarParametro(cmd, "@OBSERVACION", observacion & " ")
            AgregarParametro(cmd, "@SEXO", textoSexo)
            AgregarParametroNumerico(cmd, "@CODHOSPITAL", codHospital)
            AgregarParametroNumerico(cmd, "@PADRE", Padre)
            AgregarParametroNumerico(cmd, "@CODCLIENTE_ASOCIADO", codAsociado)
            ' The WHERE key is the numcliente argument sent through the numeric helper. It is
            ' matched against CODCLIENTE, the internal code, not NUMCLIENTE. A "NULL" or Nothing
            ' value here matches no row.
            AgregarParametroNumerico(cmd, "@CODCLIENTE", numcliente)
            cmd.ExecuteNonQuery()

            ' These two UPDATEs reuse the command while its parameters are still bound, so
            ' @CODCLIENTE and @NUMCEDULA keep their values; that is why Parameters.Clear comes
            ' only after them. The same codtamizaje is used as CODTAMIZAJE in TAMIZAJEDETALLE and
            ' as CODEXTRAMURO in EXTRAMURODETALLE, and only rows with the same document number are
            ' relinked. A code of 0 skips both.
            If codtamizaje <> 0 Then
                sql = ""

                sql = "UPDATE TAMIZAJEDETALLE SET CODCLIENTEMAESTRO = @CODCLIENTE  WHERE CODTAMIZAJE = " & codtamizaje & " AND NUMCEDULA = @NUMCEDULA"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            If codtamizaje <> 0 Then
                sql = ""

                sql = "UPDATE EXTRAMURODETALLE SET CODCLIENTEMAESTRO = @CODCLIENTE  WHERE CODEXTRAMURO = " & codtamizaje & " AND NUMCEDULA = @NUMCEDULA"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' Parameters are emptied only now, after the detail updates and before the command
            ' goes to the audit object.
            cmd.Parameters.Clear()

            ' Audited as table ClientesMostrador with the update flags 0,1,0, naming the client by
            ' numcliente and document number.
            auditoria.InsertarTabla("ClientesMostrador", "Codigo = " & numcliente & " DNI = " & numcedula, apellido & " " & nombre, 0, 1, 0, usugra, codempresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' Here the error is shown before the rollback is tried. Only a SqlException from
            ' Rollback is caught, and then False is returned either way. Any other exception type
            ' thrown by Rollback leaves the method as an exception after Finally closes the
            ' connection.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ClientesModificar")
            Catch ioex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.ser.Cerrar(m_cnn)
        End Try
    End Function

    Public Function InsertarMostrador(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Integer, ByVal codempresa As Integer, ByVal codplancuenta As String, ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer, ByVal codtipocliente As Integer, ByVal numcedula As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal email As String, ByVal web As String, ByVal limcredito As String, ByVal fechaingreso As String, ByVal porcentaje As String, ByVal observacion As String, ByVal diasVencimiento As Integer, ByVal condicionVenta As String, ByVal CODLISTA As Long, ByVal CODRUTA As Long, ByVal codchofer As Long, ByVal codrubroCliente As Long, ByVal mayorista As Short, ByVal codCivil As Long, ByVal textoSexo As String, ByVal nroFicha As String, ByVal fechaNacimiento As String, ByVal codciudad_maestro As Long, ByVal codsucursal As Long, ByVal codtamizaje As Long, ByVal codHospital As String, ByVal VALOR As Long, ByVal codAsociado As String, ByVal padre As String) As Integer
        m_cnn = New SqlConnection()

        m_cnn = Me.ser.Abrir()
        Dim cmd As SqlCommand = m_cnn.CreateCommand()

        ' codCliente starts with MaximoMas1's value but is overwritten by ExecuteScalar with the
        ' code the insert batch itself assigns. That later value is the one used for the detail
        ' rows and returned.
        Dim codCliente As Long = m_sentFuncion.MaximoMas1("codcliente", "Clientes", m_cnn)
        Dim codciudad_paciente As Long = m_sentFuncion.Validar_Tabla("CODCIUDAD", "TAMIZAJE", "CODTAMIZAJE", codtamizaje, codempresa)
        ' When the TAMIZAJE lookup gives 0, the same code is tried as CODEXTRAMURO, just as
        ' codtamizaje serves both detail tables below.
        If codciudad_paciente = 0 Then codciudad_paciente = m_sentFuncion.Validar_Tabla("CODCIUDAD", "EXTRAMURO", "CODEXTRAMURO", codtamizaje, codempresa)
        ' An empty observation is stored as a fixed note instead of ''.
        If observacion = "" Then observacion = "Paciente ingresado por ClienteRapido"
        ' The String is compared with 0 numerically, so "0" becomes the marker "NULL" and is sent
        ' as DBNull through @CODPLANCUENTA.
        If codplancuenta = 0 Then codplancuenta = "NULL"

        Dim codCiudad As Long
        ' Example: a looked-up city of 7 with master city 3 gives 7, and a lookup result of 0
        ' gives 3. If both are 0, str_ciudad below becomes the SQL literal null.
        If codciudad_paciente = 0 Then
            codCiudad = codciudad_maestro
        Else
            codCiudad = codciudad_paciente
        End If

        If mayorista = -1 Then mayorista = 1

        ' Now is turned into text by the current culture and parsed back with formato. strFecha
        ' keeps the result as text and is written between quotes into FECGRA, so SQL Server reads
        ' it according to the session's date settings.
        b = Date.Parse(Now, formato)
        strFecha = b


        myTrans = m_cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ClientesInsertar")

        cmd.Connection = m_cnn
        cmd.Transaction = myTrans
        ' An empty percentage becomes "0" before it goes through the numeric helper.
        If porcentaje.Trim = "" Then
            porcentaje = 0
        End If
        Dim str_ciudad As String = ""
        If codCiudad = 0 Then
            str_ciudad = "null"
        Else
            str_ciudad = codCiudad
        End If
        ' A blank or "0" associated code becomes "null", which is sent as DBNull. Trim is called
        ' on the argument, so it must not be Nothing.
        If codAsociado.Trim = "" Or codAsociado = "0" Then codAsociado = "null"
        Try
            sql = ""

            ' One batch computes @CODIGO as the highest CODCLIENTE plus 1, inserts the row with
            ' it, and ends with SELECT @CODIGO so ExecuteScalar returns the new code. Following
            ' the column order, FECHAINGRESO takes GETDATE() and FECGRA takes the quoted strFecha.
            ' CODVISUALIZA is the highest existing CODVISUALIZA plus 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTE), 0) + 1 FROM CLIENTES) " &
                  "INSERT INTO clientes(CODCLIENTE, NUMCLIENTE, NOMBRE, " & _
            " APELLIDO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & _
            " CODPLANCUENTA, CODZONA, CODRUTA, CODCOBRADOR, CODVENDEDOR, " & _
            " CODTIPOCLIENTE, NUMCEDULA, RUC, DIRECCION, " & _
            " TELEFONO, CELULAR, FAX, EMAIL, WEB, LIMCREDITO, FECHAINGRESO, " & _
            " FECGRA, PORCENTAJE, OBSERVACION, DIASVENCIMIENTO, " & _
            " CONDICIONVENTA, CODLISTA, CODCHOFER, CODRUBROCLIENTE, MAYORISTA, NUMFICHA, " & _
            " CODCIVIL, SEXO, FECHANACIMIENTO, CODCIUDAD,CODHOSPITAL, CODCLIENTE_ASOCIADO, PADRE, CODVISUALIZA) " & _
            " VALUES (@CODIGO, @NUMCEDULA, @NOMBRE, @APELLIDO, " & usugra & "," & codempresa & ", " & codsucursal & ", @CODPLANCUENTA, " & codzona & ", " & CODRUTA & ", " & codcobrador & ", " & codvendedor & ", " & codtipocliente & _
            " , @NUMCEDULA, @RUC,@DIRECCION,@TELEFONO,@CELULAR,@FAX, " & _
            " @EMAIL,@WEB, @LIMCREDITO, " & _
            " getdate() ,'" & strFecha & " ', @PORCENTAJE, @OBSERVACION, " & diasVencimiento & ", @CONDICIONVENTA, " & CODLISTA & ", " & codchofer & ", " & codrubroCliente & ", " & mayorista & ", @NUMFICHA, " & codCivil & ", @SEXO, @FECHANACIMIENTO, " & str_ciudad & " , @CODHOSPITAL , @CODCLIENTE_ASOCIADO, @PADRE, " &
            " (SELECT MAX(cast(CODVISUALIZA as numeric)) + 1 FROM CLIENTES)) SELECT @CODIGO"


            cmd.CommandText = sql
            AgregarParametro(cmd, "@NUMCEDULA", numcedula)
            AgregarParametro(cmd, "@NOMBRE", nombre)
            AgregarParametro(cmd, "@APELLIDO", apellido)
            AgregarParametro(cmd, "@RUC", ruc)
            AgregarParametro(cmd, "@DIRECCION", direccion)
            AgregarParametro(cmd, "@TELEFONO", telefono)
            AgregarParametro(cmd, "@CELULAR", celular)
            AgregarParametro(cmd, "@FAX", fax)
            AgregarParametro(cmd, "@EMAIL", email)
            AgregarParametro(cmd, "@WEB", web)
            AgregarParametro(cmd, "@OBSERVACION", observacion)
            AgregarParametro(cmd, "@CONDICIONVENTA", condicionVenta)
            AgregarParametro(cmd, "@NUMFICHA", nroFicha)
            AgregarParametro(cmd, "@SEXO", textoSexo)
            AgregarParametro(cmd, "@FECHANACIMIENTO", fechaNacimiento)
            AgregarParametroNumerico(cmd, "@CODPLANCUENTA", codplancuenta)
            AgregarParametroNumerico(cmd, "@LIMCREDITO", limcredito)
            AgregarParametroNumerico(cmd, "@PORCENTAJE", porcentaje)
            AgregarParametroNumerico(cmd, "@CODHOSPITAL", codHospital)
            AgregarParametroNumerico(cmd, "@CODCLIENTE_ASOCIADO", codAsociado)
            AgregarParametroNumerico(cmd, "@PADRE", padre)
            ' ExecuteScalar returns the first column of the first row, here @CODIGO from the final
            ' SELECT, and CLng turns that decimal value into a Long.
            codCliente = CLng(cmd.ExecuteScalar())

            ' As in ModificarMostrador, @NUMCEDULA is still bound when these run, and the new code
            ' is concatenated into the text. A codtamizaje of 0 skips both updates.
            If codtamizaje <> 0 Then
                sql = ""

                sql = "UPDATE TAMIZAJEDETALLE SET CODCLIENTEMAESTRO = " & codCliente & "  WHERE CODTAMIZAJE = " & codtamizaje & " AND NUMCEDULA = @NUMCEDULA"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            If codtamizaje <> 0 Then
                sql = ""

                sql = "UPDATE EXTRAMURODETALLE SET CODCLIENTEMAESTRO = " & codCliente & "  WHERE CODEXTRAMURO = " & codtamizaje & " AND NUMCEDULA = @NUMCEDULA"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' Parameters are emptied only after both detail updates, just before the audit call.
            cmd.Parameters.Clear()

            ' Audited with the insert flags 1,0,0 and the numcliente argument, not the generated
            ' code.
            auditoria.InsertarTabla("ClientesMostrador", "Codigo = " & numcliente & " DNI = " & numcedula, apellido & " " & nombre, 1, 0, 0, usugra, codempresa, cmd)

            myTrans.Commit()
            Return codCliente

        Catch ex As Exception
            ' Only the exception message is shown. Callers detect the failure from the 0 return.
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("ClientesInsertar")
            Catch ioex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox(ex.Message)
                    Return 0
                End If
            End Try
            Return 0
        Finally
            Me.ser.Cerrar(m_cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet whose single table lists the clients of company codigo_empresa whose
    ''' NUMCEDULA equals num_cedula, with name, document, code, number and admission date as
    ''' dd/mm/yyyy text. An empty table means no match, and Nothing means the query failed.
    ''' </summary>
    Public Function CoincidenciasCedula(ByVal num_cedula As String, ByVal codigo_empresa As Long) As DataSet

        m_cnn = New SqlConnection()

        m_cnn = Me.ser.Abrir()

        da = New SqlClient.SqlDataAdapter()
        sql = ""
        sql = "SELECT RTRIM(CL.APELLIDO) + ' '  + RTRIM(CL.NOMBRE) AS CLIENTE, RTRIM(CL.NUMCEDULA) AS CEDULA, " & vbCrLf & _
              " CL.CODCLIENTE AS CODCLIENTE , CL.NUMCLIENTE AS NUMCLIENTE, CONVERT(VARCHAR, CL.FECHAINGRESO, 103) AS INGRESO " & vbCrLf & _
              " FROM CLIENTES CL " & vbCrLf & _
              " WHERE CL.NUMCEDULA = @NUMCEDULA AND CL.CODEMPRESA = " & codigo_empresa

        Try

            da = New SqlClient.SqlDataAdapter(sql, m_cnn)
            ' The document number is a parameter on the adapter's SelectCommand. A Nothing value
            ' is sent as '' and then matches only clients stored with an empty or blank document.
            AgregarParametro(da.SelectCommand, "@NUMCEDULA", num_cedula)
            ds = New DataSet()
            da.Fill(ds)
            ' The DataSet is returned after Finally has closed the connection.
            Return ds
        Catch ex As Exception
            Return Nothing
        Finally
            Me.ser.Cerrar(m_cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns one client's detail row like DsRecorrerDescripcion, but the client must also belong
    ''' to company codigo_empresa, the city number and name come from subqueries, and there are no
    ''' identification type columns. It replaces dtDescripcion with a new table, so a table returned
    ''' before this call is no longer cleared by later calls.
    ''' </summary>
    Public Function DsRecorrerDescripcionMos(ByVal codigo As Long, ByVal codigo_empresa As Long) As DataTable
        dtDescripcion.Rows.Clear()

        m_cnn = New SqlConnection()

        m_cnn = Me.ser.Abrir()

        da = New SqlClient.SqlDataAdapter()

        sql = ""

        sql = " SELECT C.CODCLIENTE,ISNULL(C.CODPROMOTORTAMIZAJE,0) as CODPROMOTORTAMIZAJE ,ISNULL(C.CODPROMOTOREXTRAMURO,0) AS CODPROMOTOREXTRAMURO  " & vbCrLf &
        ",ISNULL(C.CODPROMOTORTELEMARKETING,0)AS CODPROMOTORTELEMARKETING, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE,   " & vbCrLf &
        "RTRIM(C.NOMBRE) AS NOMBRE, /*LTRIM(*/RTRIM(APELLIDO)/*+' '+ RTRIM(NOMBRE))*/ AS APELLIDO,   " & vbCrLf &
        "RTRIM(C.NUMCEDULA) AS NUMCEDULA, RTRIM(C.RUC) AS RUC,   " & vbCrLf &
        "RTRIM(C.DIRECCION) AS DIRECCION, RTRIM(C.DIRENVIO) AS DIRENVIO,   " & vbCrLf &
        "ISNULL(P.CODPLANCUENTA, 0) AS CUENTACLIENTE,   " & vbCrLf &
        "ISNULL(RTRIM(P.NUMPLANCUENTA), '') AS NUMPLANCUENTACLIENTE,  " & vbCrLf &
        "ISNULL(RTRIM(P.DESPLANCUENTA), '') AS DESPLANCUENTACLIENTE,   " & vbCrLf &
        "ISNULL(RTRIM(C.BARRIO),'') AS BARRIO, ISNULL(Z.CODZONA, 0) AS CODZONA,   " & vbCrLf &
        "ISNULL((SELECT RTRIM(CI.NUMCIUDAD) FROM CIUDAD CI WHERE CI.CODCIUDAD = C.CODCIUDAD AND C.CODEMPRESA = " & codigo_empresa & "),'') AS NUMCIUDAD, " & vbCrLf &
        "ISNULL((SELECT RTRIM(CI.DESCIUDAD) FROM CIUDAD CI WHERE CI.CODCIUDAD = C.CODCIUDAD AND C.CODEMPRESA = " & codigo_empresa & "),'') AS DESCIUDAD, " & vbCrLf &
        "ISNULL(CC.CODCIUDAD, 0) AS CODCIUDAD,   " & vbCrLf &
        "ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA,   " & vbCrLf &
        "ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA,   " & vbCrLf &
        "ISNULL(C.CODCOBRADOR, 0) AS CODCOBRADOR,   " & vbCrLf &
        "ISNULL(RTRIM(CO.NUMCOBRADOR), '') AS NUMCOBRADOR,   " & vbCrLf &
        "ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR,   " & vbCrLf &
        "ISNULL(H.CODHOSPITAL, 0) AS CODHOSPITAL,   " & vbCrLf &
        "ISNULL(RTRIM(H.NUMHOSPITAL), '') AS NUMHOSPITAL,   " & vbCrLf &
        "ISNULL(RTRIM(H.DESHOSPITAL), '') AS DESHOSPITAL,   " & vbCrLf &
        "ISNULL(C.CODVENDEDOR, 0) AS CODVENDEDOR,   " & vbCrLf &
        "ISNULL(RTRIM(VE.NUMVENDEDOR), '') AS NUMVENDEDOR,   " & vbCrLf &
        "ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR,   " & vbCrLf &
        "ISNULL(CH.CODCHOFER, 0) AS CODCHOFER,   " & vbCrLf &
        "ISNULL(RTRIM(CH.NUMCHOFER), '') AS NUMCHOFER,   " & vbCrLf &
        "ISNULL(RTRIM(CH.DESCHOFER), '') AS DESCHOFER,   " & vbCrLf &
        "ISNULL(RU.CODRUTA, 0) AS CODRUTA,   " & vbCrLf &
        "ISNULL(RTRIM(RU.NUMRUTA), '') AS NUMRUTA,   " & vbCrLf &
        "ISNULL(RTRIM(RU.DESRUTA), '') AS DESRUTA,   " & vbCrLf &
        "ISNULL(TI.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE,   " & vbCrLf &
        " ISNULL(RTRIM(TI.NUMTIPOCLIENTE), '') AS NUMTIPOCLIENTE,   " & vbCrLf &
        " ISNULL(RTRIM(TI.DESTIPOCLIENTE), '') AS DESTIPOCLIENTE,   " & vbCrLf &
        " ISNULL(E.CODEJECUTIVOCTA, 0) AS CODEJECUTIVOCTA,   " & vbCrLf &
        "ISNULL(RTRIM(E.NUMEJECUTIVO), '') AS NUMEJECUTIVOCTA,   " & vbCrLf &
        "ISNULL(RTRIM(E.DESEJECUTIVO), '') AS DESEJECUTIVOCTA,   " & vbCrLf &
        "ISNULL(RTRIM(C.NUMEROTOL), '') AS TOL,   " & vbCrLf &
        "ISNULL(C.CLIENTEEXENTO, 0) AS EXENTO,   " & vbCrLf &
        "ISNULL(C.ESTADOCLIENTE, 0) AS ESTADOCLIENTE,   " & vbCrLf &
        "ISNULL(C.TIPOCLIENTE, 0) AS TIPOCLIENTE,   " & vbCrLf &
        "/*ISNULL(IMAGENFIRMA, '')*/ IMAGENFIRMA AS IMAGEN,   " & vbCrLf &
        "ISNULL(S.CODSUCURSAL, 0) AS CODSUCURSAL,   " & vbCrLf &
        "ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL,   " & vbCrLf &
        "ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL,   " & vbCrLf &
        "RTRIM(C.TELEFONO) AS TELEFONO, RTRIM(C.CELULAR) AS CELULAR, RTRIM(C.FAX) AS FAX,   " & vbCrLf &
        "RTRIM(C.EMAIL) AS EMAIL, RTRIM(C.WEB) AS WEB,   " & vbCrLf &
        "C.LIMCREDITO AS CREDITO, C.PORCENTAJE AS PORCENTAJE, DIASVENCIMIENTO AS VENCIMIENTO,   " & vbCrLf &
        "RTRIM(C.OBSERVACION) AS OBSERVACION, RTRIM(CONDICIONVENTA) AS CONDICIONVENTA,   " & vbCrLf &
        "RTRIM(CONVERT(VARCHAR(10),C.FECHAINGRESO,103)) AS FECHAINGRESO,   " & vbCrLf &
        "ISNULL(CONVERT(VARCHAR(10), C.FECHANACIMIENTO , 103), '') AS FECHANACIMIENTO,   " & vbCrLf &
        "ISNULL(C.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'')  AS NUMLISTA,   " & vbCrLf &
        "ISNULL(RTRIM(TL.DESLISTA),'') AS DESLISTA,   " & vbCrLf &
        "ISNULL(RC.CODRUBROCLIENTE, 0) AS CODRUBROCLIENTE,   " & vbCrLf &
        "ISNULL(RTRIM(RC.NUMRUBROCLIENTE), '') AS NUMRUBROCLIENTE,   " & vbCrLf &
        "ISNULL(RTRIM(RC.DESRUBROCLIENTE), '') AS DESRUBROCLIENTE,   " & vbCrLf &
        "ISNULL(C.MAYORISTA, 0) AS MAYORISTA,   " & vbCrLf &
        "ISNULL(PC.CODPUNTOCOBRANZA, 0) AS CODPUNTOCOBRANZA,  " & vbCrLf &
        "ISNULL(RTRIM(PC.NUMPUNTOCOBRANZA), '') AS NUMPUNTOCOBRANZA,   " & vbCrLf &
        "ISNULL(RTRIM(PC.DESPUNTOCOBRANZA), '') AS DESPUNTOCOBRANZA,   " & vbCrLf &
        "ISNULL(RTRIM(C.GRUPOSANGUINEO), '') AS GRUPOSANGUINEO,   " & vbCrLf &
        "ISNULL(EC.CODCIVIL, 0) AS CODCIVIL,   " & vbCrLf &
        "ISNULL(RTRIM(EC.NUMCIVIL), '') AS NUMCIVIL,   " & vbCrLf &
        "ISNULL(RTRIM(EC.DESCIVIL), '') AS DESCIVIL,   " & vbCrLf &
        "ISNULL(RTRIM(C.NUMFICHA), '') AS NUMFICHA,   " & vbCrLf &
        "ISNULL(RTRIM(C.SEXO), '') AS SEXO,   " & vbCrLf &
        "ISNULL(RTRIM(C.NUP), '') AS NUP,   " & vbCrLf &
        "ISNULL(RTRIM(ME.NUMMEDICO),'') AS  NUMMEDICOTAMIZAJE,   " & vbCrLf &
        "ISNULL(ME.DESMEDICO,'') AS DESMEDICOTAMIZAJE,   " & vbCrLf &
        "ISNULL(RTRIM(ME2.NUMMEDICO),'') AS  NUMMEDICOEXTRAMURO,   " & vbCrLf &
        "ISNULL(ME2.DESMEDICO,'') AS DESMEDICOEXTRAMURO ,  " & vbCrLf &
        "ISNULL(RTRIM(V.NUMVENDEDOR),'') AS  NUMVENDEDORTELEMARKETING,   " & vbCrLf &
        "ISNULL(V.DESVENDEDOR,'') AS DESVENDEDORTELEMARKETING, " & vbCrLf &
        "ISNULL(C.PADRE,0) AS PADRE ," & vbCrLf &
        "ISNULL(C.CODCLIENTE_ASOCIADO,0) AS CODCLIENTE_ASOCIADO " & vbCrLf &
        ",ISNULL((SELECT  LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)) AS APELLIDO FROM CLIENTES CL WHERE CL.CODCLIENTE= C.CODCLIENTE_ASOCIADO),'') AS DESCLIENTE_ASOCIADO " & vbCrLf &
        ",ISNULL((SELECT  CL.NUMCLIENTE AS NUMCLIENTE FROM CLIENTES CL WHERE CL.CODCLIENTE= C.CODCLIENTE_ASOCIADO),'') AS NUMCLIENTE_ASOCIADO " & vbCrLf & _
        ""

        ' The FROM part is appended separately with &=. The joins are those of
        ' DsRecorrerDescripcion without the TIPOIDENTIFICACION join, and the WHERE uses both
        ' numeric arguments as literals.
        sql &= vbCrLf &
        "FROM CLIENTES C with(NOLOCK) LEFT JOIN PLANCUENTAS P ON C.CODPLANCUENTA = P.CODPLANCUENTA   " & vbCrLf &
        "LEFT OUTER JOIN ZONA Z ON C.CODZONA = Z.CODZONA   " & vbCrLf &
        " LEFT OUTER JOIN HOSPITAL H with(NOLOCK) ON C.CODHOSPITAL = H.CODHOSPITAL  " & vbCrLf &
        "LEFT OUTER JOIN CIUDAD CC ON C.CODCIUDAD = CC.CODCIUDAD   " & vbCrLf &
        "LEFT OUTER JOIN COBRADOR CO with(NOLOCK) ON C.CODCOBRADOR = CO.CODCOBRADOR   " & vbCrLf &
        "LEFT OUTER JOIN VENDEDOR VE with(NOLOCK) ON C.CODVENDEDOR = VE.CODVENDEDOR   " & vbCrLf &
        "LEFT OUTER JOIN TIPOCLIENTE TI ON C.CODTIPOCLIENTE = TI.CODTIPOCLIENTE   " & vbCrLf &
        "LEFT OUTER JOIN EJECUTIVOCTA E ON C.CODEJECUTIVOCTA = E.CODEJECUTIVOCTA   " & vbCrLf &
        "LEFT OUTER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL   " & vbCrLf &
        "LEFT OUTER JOIN TIPOLISTA TL ON C.CODLISTA = TL.CODLISTA   " & vbCrLf &
        "LEFT OUTER JOIN CHOFERES CH ON C.CODCHOFER = CH.CODCHOFER   " & vbCrLf &
        "LEFT OUTER JOIN RUTAS RU ON C.CODRUTA = RU.CODRUTA   " & vbCrLf &
        "LEFT OUTER JOIN RUBROCLIENTE RC ON C.CODRUBROCLIENTE = RC.CODRUBROCLIENTE   " & vbCrLf &
        "LEFT OUTER JOIN PUNTOCOBRANZA PC ON C.PUNTOCOBRANZA = PC.CODPUNTOCOBRANZA   " & vbCrLf &
        "LEFT OUTER JOIN ESTADOCIVIL EC ON C.CODCIVIL = EC.CODCIVIL   " & vbCrLf &
        "LEFT OUTER JOIN MEDICO ME ON C.CODPROMOTORTAMIZAJE = ME.CODMEDICO   " & vbCrLf &
        "LEFT OUTER JOIN MEDICO ME2 ON C.CODPROMOTOREXTRAMURO = ME2.CODMEDICO   " & vbCrLf &
        "LEFT OUTER JOIN VENDEDOR V ON C.CODPROMOTORTELEMARKETING = V.CODVENDEDOR  " & vbCrLf &
        " where c.codempresa = " & codigo_empresa & " and c.codcliente = " & codigo & " "
        Try
            da = New SqlClient.SqlDataAdapter(sql, m_cnn)
            ' A new DataTable is created before Fill instead of clearing rows, so this result
            ' carries only this query's columns.
            dtDescripcion = New DataTable()
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Me.ser.Cerrar(m_cnn)
        End Try
        Return dtDescripcion
    End Function

#End Region
End Class
