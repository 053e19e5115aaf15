' Stores supplier rows in PROVEEDOR and reads them back, along with zone, city, account,
' voucher-type, payment-condition and contact lookups. Each write method follows the same
' sequence: turn empty optional codes into NULL, open the shared connection through BD.ABD, start
' a named ReadCommitted transaction, build the SQL on the one shared SqlCommand, execute it, write
' an audit record through that same command, and commit. On an exception it rolls back and returns
' False. Finally then clears the parameters and closes the connection. Read methods reuse
' DataTable fields, clearing their rows and refilling them on each call. Connection, command,
' transaction and SQL text are instance fields, so calls on one instance must not overlap.
Imports System.Data.SqlClient
Imports BD.ABD
Imports SentAuditoria
Public Class Proveedor

    Dim oFuncion As Funcion.Funcion = New Funcion.Funcion
    Private ReadOnly oAuditoria As Auditoria = New Auditoria
    Private ReadOnly ser As BD.ABD = New BD.ABD
    ''' <summary>
    ''' This one command is used by every method. Each call sets its Connection and CommandText
    ''' before running, so nothing in its state should be carried from one call to the next.
    ''' </summary>
    Private ReadOnly cmd As SqlCommand = New SqlCommand
    ''' <summary>
    ''' Holds the transaction of the write that is running. Each write replaces it at its start, and
    ''' the name given to BeginTransaction must match the one later passed to Rollback.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' The result tables are fields. Each read clears the rows and refills the same instance, so a
    ''' table returned earlier changes when the method is called again.
    ''' </summary>
    Private ReadOnly dtCodigo As New DataTable("CODIGO")
    Private ReadOnly dtDescripcion As New DataTable("DESCRIPCION")
    Private ReadOnly dtZona As New DataTable("ZONA")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Holds 1 or 0 for the Exento flag. The COPIA methods set it just before concatenating it into
    ''' their SQL.
    ''' </summary>
    Dim auxExento As Integer


    Private ReadOnly dtContacto As New DataTable("CONTACTO")
    ''' <summary>
    ''' Connection shared by all methods. ser.Abrir opens it at the start of each call and
    ''' ser.Cerrar closes it in Finally.
    ''' </summary>
    Dim sqlc As SqlConnection = New SqlConnection

    ''' <summary>
    ''' Adds a text parameter. Nothing becomes an empty string, so text columns receive '' rather
    ''' than NULL.
    ''' </summary>
    Private Sub AgregarParametro(ByVal nombreParametro As String, ByVal valor As String)
        cmd.Parameters.AddWithValue(nombreParametro, If(valor, ""))
    End Sub

    ''' <summary>
    ''' Adds a parameter for an optional numeric column. Nothing, blanks, or the word NULL in any
    ''' casing produce DBNull; otherwise the trimmed text is sent and SQL Server converts it to the
    ''' column type. Example: " 15 " is sent as "15", and "null" is sent as DBNull.
    ''' </summary>
    Private Sub AgregarParametroNumerico(ByVal nombreParametro As String, ByVal valor As String)
        If valor Is Nothing OrElse valor.Trim() = "" OrElse String.Equals(valor.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            cmd.Parameters.AddWithValue(nombreParametro, DBNull.Value)
        Else
            cmd.Parameters.AddWithValue(nombreParametro, valor.Trim())
        End If
    End Sub

    ''' <summary>
    ''' Inserts a full supplier record and returns True on commit or False on any error. Text fields
    ''' go through parameters, while the voucher type, payment condition, user and company codes are
    ''' written into the SQL text. numproveedor, dni and ruc also make up the audit description.
    ''' </summary>
    Public Function Insertar(ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String,
                             ByVal dni As String, ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String,
                             ByVal codciudad As String, ByVal codzona As String, ByVal telefono As String,
                             ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String,
                             ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String,
                             ByVal plazoentrega As String, ByVal cantidaddias As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' Val returns 0 for "", for "0" and for text that does not start with a number, so any of
        ' these becomes "NULL". AgregarParametroNumerico later turns "NULL" into DBNull. Example:
        ' codzona "0" stores NULL in CODZONA.
        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If

        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If
        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        ' The transaction is begun on the newly opened connection and attached to the shared
        ' command before any SQL runs. SqlClient refuses to execute a command on a connection with
        ' a pending local transaction unless the command carries that transaction.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new key is computed in the same batch as the insert: MAX(CODPROVEEDOR)+1 across
            ' all companies, or 1 on an empty table. UPDLOCK with HOLDLOCK keeps the read range
            ' locked until the transaction ends, so two concurrent inserts cannot read the same
            ' maximum. Example: if the highest existing code is 41, the new row gets 42.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODPROVEEDOR), 0) + 1 FROM PROVEEDOR WITH (UPDLOCK, HOLDLOCK)) " &
                  "INSERT INTO PROVEEDOR(CODPROVEEDOR, NUMPROVEEDOR, NOMBRE, APELLIDO, NUMCEDULA, RUC, DIRECCION, CODZONA, CODCIUDAD, " &
                  "TELEFONO, CELULAR, FAX, EMAIL, WEB, CODPLANCUENTA, " &
                  "OBSERVACION, CODCOMPROBANTE,CODCONDICION,CODPLANCUENTACHEQUE, PLAZOENTREGA,CANTIDADDIAS, BENEFICIARIO, CODUSUARIO, CODEMPRESA, FECGRA) " &
                  "VALUES(@CODIGO, @NUMPROVEEDOR, @NOMBRE, @APELLIDO, @NUMCEDULA, @RUC, @DIRECCION, @CODZONA, @CODCIUDAD, " &
                  " @TELEFONO, @CELULAR, @FAX, @EMAIL, @WEB, @CODPLANCUENTA, @OBSERVACION, "
            ' A zero code means none was chosen and becomes a literal NULL; any other value is
            ' written as a number straight into the VALUES list. The order, CODCOMPROBANTE then
            ' CODCONDICION, must match the column list. Example: codcomprobante 3 and codcondicion
            ' 0 append " 3, NULL, ".
            If codcomprobante = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcomprobante & ", "
            End If

            If codcondicion = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcondicion & ", "
            End If


            ' Closes the VALUES list. The user and company codes are concatenated as numbers, and
            ' FECGRA takes the server time from GETDATE().
            sql = sql & " @CODPLANCUENTACHEQUE, @PLAZOENTREGA, @CANTIDADDIAS, @BENEFICIARIO," & codUsuario & ", " & codEmpresa & ",GETDATE())"

            ' The command is shared, so any parameters left from an earlier call are removed
            ' before this statement's set is added.
            cmd.Parameters.Clear()
            AgregarParametro("@NUMPROVEEDOR", numproveedor)
            AgregarParametro("@NOMBRE", nombre)
            AgregarParametro("@APELLIDO", apellido)
            AgregarParametro("@NUMCEDULA", dni)
            AgregarParametro("@RUC", ruc)
            AgregarParametro("@DIRECCION", direccion)
            AgregarParametro("@TELEFONO", telefono)
            AgregarParametro("@CELULAR", celular)
            AgregarParametro("@FAX", fax)
            AgregarParametro("@EMAIL", mail)
            AgregarParametro("@WEB", web)
            AgregarParametro("@OBSERVACION", obs)
            AgregarParametro("@BENEFICIARIO", beneficiario)
            AgregarParametroNumerico("@CODZONA", codzona)
            AgregarParametroNumerico("@CODCIUDAD", codciudad)
            AgregarParametroNumerico("@CODPLANCUENTA", codcuenta)
            AgregarParametroNumerico("@CODPLANCUENTACHEQUE", codcuentach)
            AgregarParametroNumerico("@PLAZOENTREGA", plazoentrega)
            AgregarParametroNumerico("@CANTIDADDIAS", cantidaddias)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Cleared again so the audit call receives the command without this insert's
            ' parameters.
            cmd.Parameters.Clear()

            ' Runs before Commit on the same command, which still carries the connection and the
            ' transaction. An exception here goes to Catch and rolls back the supplier insert as
            ' well. The three numbers after the description are 1,0,0 in the insert methods, 0,1,0
            ' in the update methods and 0,0,1 in Eliminar.
            oAuditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rolls back using the name given to BeginTransaction. If the rollback itself
                ' fails while the transaction still has a connection, the method returns False at
                ' once without showing the original error. If the connection is already gone, it
                ' falls through to the message box.
                myTrans.Rollback("InsertarProveedor")
            Catch ex2 As Exception
                If (myTrans.Connection Is Nothing) = False Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Runs after both Return True and Return False, so on every path the connection is
            ' closed and the shared command is left with no parameters.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Inserts a supplier with only the basic fields plus NROTIMBRADO. CODZONA and CODCIUDAD are
    ''' written as the fixed value 1, and this statement sets no other optional column. Key
    ''' generation, auditing and error handling match Insertar, except that the audit name is
    ''' "Proveedor Rapido".
    ''' </summary>
    Public Function InsertarRapido(ByVal numproveedor As String, _
     ByVal apellido As String, _
     ByVal nombre As String, _
     ByVal dni As String, _
     ByVal ruc As String, _
     ByVal direccion As String, _
     ByVal telefono As String, _
     ByVal celular As String, _
     ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal nroTimbrado As String) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DECLARE @CODIGO AS NUMERIC(18) " &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODPROVEEDOR), 0) + 1 FROM PROVEEDOR WITH (UPDLOCK, HOLDLOCK)) " &
                  "INSERT INTO PROVEEDOR(CODPROVEEDOR, NUMPROVEEDOR, NOMBRE, APELLIDO, NUMCEDULA, RUC, DIRECCION, " &
                   "TELEFONO, CELULAR, CODUSUARIO, CODEMPRESA, FECGRA, NROTIMBRADO, CODZONA, CODCIUDAD) " &
                  "VALUES(@CODIGO, @NUMPROVEEDOR, @NOMBRE, @APELLIDO, @NUMCEDULA, @RUC, @DIRECCION, " &
                   "@TELEFONO, @CELULAR, " & codUsuario & ", " & codEmpresa & ",GETDATE(), @NROTIMBRADO, 1,1)"

            cmd.Parameters.Clear()
            AgregarParametro("@NUMPROVEEDOR", numproveedor)
            AgregarParametro("@NOMBRE", nombre)
            AgregarParametro("@APELLIDO", apellido)
            AgregarParametro("@NUMCEDULA", dni)
            AgregarParametro("@RUC", ruc)
            AgregarParametro("@DIRECCION", direccion)
            AgregarParametro("@TELEFONO", telefono)
            AgregarParametro("@CELULAR", celular)
            AgregarParametro("@NROTIMBRADO", nroTimbrado)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            oAuditoria.InsertarTabla("Proveedor Rapido", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarProveedor")
            Catch ex2 As Exception
                If (myTrans.Connection Is Nothing) = False Then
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
    ''' Updates the supplier whose CODPROVEEDOR equals codigo. NUMPROVEEDOR is not changed;
    ''' numproveedor only feeds the audit text. CODUSUARIO, CODEMPRESA and FECGRA are overwritten
    ''' with the caller's values and the server time. Optional codes follow the same zero-to-NULL
    ''' rule as Insertar.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, _
                              ByVal dni As String, ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, ByVal codzona As String, _
                              ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, _
                              ByVal codcuenta As String, ByVal obs As String, ByVal plazoentrega As String, ByVal cantidaddias As String, _
                              ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If
        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If

        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If


        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The SET list is built in pieces, and every fragment ends with a comma because the
            ' last assignment, FECGRA, comes right before WHERE.
            sql = "UPDATE PROVEEDOR SET  NOMBRE = @NOMBRE, APELLIDO = @APELLIDO, " & _
                  " NUMCEDULA = @NUMCEDULA , RUC = @RUC, DIRECCION = @DIRECCION, " & _
                  " CODZONA = @CODZONA , CODCIUDAD = @CODCIUDAD, " & _
                  " TELEFONO = @TELEFONO, CELULAR = @CELULAR, " & _
                  " FAX = @FAX, EMAIL = @EMAIL, WEB = @WEB, BENEFICIARIO = @BENEFICIARIO, " & _
                  " CODPLANCUENTA = @CODPLANCUENTA, OBSERVACION = @OBSERVACION, CODUSUARIO = " & codUsuario & ", "


            If codcondicion <> 0 Then
                sql = sql & " CODCONDICION= " & codcondicion & " , "
            Else
                sql = sql & " CODCONDICION= NULL , "
            End If
            If codcomprobante <> 0 Then
                sql = sql & " CODCOMPROBANTE = " & codcomprobante & " ,"
            Else
                sql = sql & " CODCOMPROBANTE = NULL,"
            End If
            ' The WHERE clause matches on CODPROVEEDOR alone, and the row count from
            ' ExecuteNonQuery is not checked. A code with no matching row updates nothing, yet the
            ' method still audits, commits and returns True.
            sql = sql & " CODPLANCUENTACHEQUE= @CODPLANCUENTACHEQUE, " & _
                        " PLAZOENTREGA= @PLAZOENTREGA , CANTIDADDIAS = @CANTIDADDIAS, CODEMPRESA = " & codEmpresa & ", FECGRA = GETDATE() " & _
                        " WHERE CODPROVEEDOR = " & codigo & ""

            cmd.Parameters.Clear()
            AgregarParametro("@NOMBRE", nombre)
            AgregarParametro("@APELLIDO", apellido)
            AgregarParametro("@NUMCEDULA", dni)
            AgregarParametro("@RUC", ruc)
            AgregarParametro("@DIRECCION", direccion)
            AgregarParametro("@TELEFONO", telefono)
            AgregarParametro("@CELULAR", celular)
            AgregarParametro("@FAX", fax)
            AgregarParametro("@EMAIL", mail)
            AgregarParametro("@WEB", web)
            AgregarParametro("@BENEFICIARIO", beneficiario)
            AgregarParametro("@OBSERVACION", obs)
            AgregarParametroNumerico("@CODZONA", codzona)
            AgregarParametroNumerico("@CODCIUDAD", codciudad)
            AgregarParametroNumerico("@CODPLANCUENTA", codcuenta)
            AgregarParametroNumerico("@CODPLANCUENTACHEQUE", codcuentach)
            AgregarParametroNumerico("@PLAZOENTREGA", plazoentrega)
            AgregarParametroNumerico("@CANTIDADDIAS", cantidaddias)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Flags 0,1,0 mark this call as the update case of the same audit call the insert
            ' methods use.
            oAuditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarProveedor")
            Catch ex2 As Exception
                If (myTrans.Connection Is Nothing) = False Then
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
    ''' Deletes by CODPROVEEDOR and audits the removal in one transaction. Unlike the other write
    ''' methods, a failure returns False without showing a message.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numproveedor As String, ByVal dni As String, ByVal ruc As String, ByVal apellido As String, ByVal nombre As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' No parameters are added. The command relies on its collection being empty, which the
            ' Finally block of each other write method ensures.
            sql = "DELETE FROM PROVEEDOR WHERE CODPROVEEDOR = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            oAuditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarProveedor")
            Catch ex2 As Exception
                If (myTrans.Connection Is Nothing) = False Then
                    Return False
                End If
            End Try
            ' Only the return value reports the failure, so callers must check it.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' The argument is compared with CODEMPRESA, so this lists every supplier code of one company.
    ''' Errors are ignored, and the caller receives whatever the cleared table holds at that point.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODPROVEEDOR FROM PROVEEDOR WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads one supplier by CODPROVEEDOR together with the descriptions of its zone, city,
    ''' accounts, voucher type and payment condition.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Left joins keep the supplier even when a referenced code is NULL or has no matching row.
        ' The ISNULL defaults then give 0 for codes and a blank or empty string for texts. VALIDEZ
        ' is formatted with style 103 as dd/mm/yyyy, and the beneficiary column comes back under
        ' the alias BENEFICARIO.
        sql = "SELECT P.CODPROVEEDOR AS CODPROVEEDOR, " & _
              "RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
              "RTRIM(P.NOMBRE) AS NOMBRE, " & _
              "RTRIM(P.APELLIDO) AS APELLIDO, " & _
              "RTRIM(P.NUMCEDULA) AS NUMCEDULA, " & _
              "RTRIM(P.RUC) AS RUC, " & _
              "ISNULL(RTRIM(P.DIRECCION), ' ') AS DIRECCION, " & _
              "RTRIM(P.TELEFONO) AS TELEFONO, " & _
              "RTRIM(P.CELULAR) AS CELULAR, " & _
              "RTRIM(P.FAX) AS FAX, " & _
              "ISNULL(RTRIM(P.EMAIL), ' ') AS EMAIL, " & _
              "ISNULL(RTRIM(P.BENEFICIARIO),'') AS BENEFICARIO , " & _
              "ISNULL(RTRIM(P.WEB), ' ') AS WEB, " & _
              "ISNULL(C.CODCIUDAD,0) AS CODCIUDAD, " & _
              "ISNULL(Z.CODZONA, 0) AS CODZONA, " & _
              "ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, " & _
              "ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " & _
              "ISNULL(PC.CODPLANCUENTA, 0) AS CUENTAPROVEEDOR, " & _
              "ISNULL(RTRIM(PC.NUMPLANCUENTA), ' ') AS NUMCUENTAPROVEEDOR, " & _
              "ISNULL(RTRIM(PC.DESPLANCUENTA), ' ') AS DESCUENTAPROVEEDOR, " & _
              "ISNULL(TC.CODCOMPROBANTE, 0) AS CODCOMPROBANTE, " & _
              "ISNULL(RTRIM(TC.NUMTIPOCOMPRO), ' ') AS NUMCOMPROBANTE, " & _
              "ISNULL(RTRIM(TC.DESCOMPROBANTE), ' ') AS DESCOMPROBANTE, " & _
              "ISNULL(CC.CODCONDICION, 0) AS CODCONDICION, " & _
              "ISNULL(RTRIM(CC.NUMCONDICION), ' ') AS NUMCONDICION, " & _
              "ISNULL(RTRIM(CC.DESCONDICION), ' ') AS DESCONDICION, " & _
              "ISNULL(PCH.CODPLANCUENTA, 0) AS CUENTACHEQUE, " & _
              "ISNULL(RTRIM(PCH.NUMPLANCUENTA), ' ') AS NUMCUENTACHEQUE, " & _
              "ISNULL(RTRIM(PCH.DESPLANCUENTA), ' ') AS DESCUENTACHEQUE, " & _
              "RTRIM(P.OBSERVACION) AS OBSERVACION, " & _
              "ISNULL(RTRIM(P.NROTIMBRADO), ' ') AS NROTIMBRADO, " & _
              "CONVERT(VARCHAR(10), P.VALIDEZ, 103) AS VALIDEZ," & _
              "ISNULL(RTRIM(P.EXENTO), ' ') AS EXENTO, " & _
              "P.CANTIDADDIAS ,P.PLAZOENTREGA " & _
              "FROM PROVEEDOR P " & _
              "LEFT OUTER JOIN ZONA Z ON P.CODZONA = Z.CODZONA " & _
              "LEFT OUTER JOIN CIUDAD C ON P.CODCIUDAD = C.CODCIUDAD " & _
              "LEFT OUTER JOIN PLANCUENTAS PC ON P.CODPLANCUENTA = PC.CODPLANCUENTA " & _
              "LEFT OUTER JOIN PLANCUENTAS PCH ON P.CODPLANCUENTACHEQUE = PCH.CODPLANCUENTA " & _
              "LEFT OUTER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "LEFT OUTER JOIN CONDICIONPAGO CC ON P.CODCONDICION = CC.CODCONDICION " & _
              "WHERE P.CODPROVEEDOR = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns one row per city, labelled city / zone / department / country, with CODIGO holding
    ''' the city code. The inner joins drop any city whose zone has no matching department or
    ''' country. Errors are shown and leave the table empty.
    ''' </summary>
    Public Function Zona(ByVal codEmpresa As Long) As DataTable

        dtZona.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' Only zones belonging to the given company contribute. Under SQL Server's default
        ' setting, + propagates NULL, so a NULL in any of the four names makes the whole
        ' DESCRIPCION NULL.
        sql = "SELECT (RTRIM(C.DESCIUDAD)+' / '+RTRIM(Z.DESZONA)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(P.DESPAIS)) AS DESCRIPCION, " & _
              " C.CODCIUDAD AS CODIGO " & _
              " FROM ZONA Z " & _
              " INNER JOIN DEPARTAMENTO D ON Z.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " & _
              " INNER JOIN CIUDAD C ON Z.CODZONA = C.CODZONA " & _
              " WHERE Z.CODEMPRESA = " & codEmpresa & " " & _
              " ORDER BY C.DESCIUDAD "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtZona)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtZona
    End Function


    ''' <summary>
    ''' Returns the highest numeric NUMPROVEEDOR of a company as text. It returns "0" when there is
    ''' no such number or when the query fails.
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        ser.Abrir(sqlc)
        sql = ""
        ' Non-numeric values are filtered out before the cast. Example: '7', '12' and 'A3' give
        ' 12.
        sql = "SELECT ISNULL(MAX(CAST(NUMPROVEEDOR AS NUMERIC(10))), 0) AS ULTIMO FROM PROVEEDOR " & vbCrLf & _
        "WHERE ISNUMERIC(NUMPROVEEDOR) = 1 " & vbCrLf & _
        "AND CODEMPRESA = " & codEmpresa & ""
        Dim res As Long
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' The reader keeps the connection busy until it is closed, which Finally does before
            ' the connection itself is closed.
            dr = cmd.ExecuteReader
            While dr.Read
                ' The aggregate returns exactly one row, so the loop reads a single value. res is
                ' a Long and is returned as its string form.
                res = (dr("ULTIMO"))
            End While

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Lists the contacts of one supplier within one company, with each contact's position, sorted
    ''' by contact name.
    ''' </summary>
    Public Function CargoContacto(ByVal codproveedor As Long, ByVal codempresa As Long) As DataTable

        dtContacto.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' The comma join with N.CODCARGO = CA.CODCARGO acts as an inner join, so a contact whose
        ' position code has no CARGOCONTACTO row is left out. ISNULL turns a missing number, name
        ' or position into ''.
        sql = "SELECT " & _
              "ISNULL(N.NUMCONTACTO,'') AS CODIGO, " & _
              "ISNULL(N.DESNOMBRECONTACTO,'') AS NOMBRE, " & _
              "ISNULL(CA.DESCARGO,'') AS CARGO " & _
              "FROM NOMBRECONTACTO N,CARGOCONTACTO CA " & _
              "WHERE N.CODEMPRESA = " & codempresa & " " & _
              "AND N.CODCARGO = CA.CODCARGO " & _
              "AND N.CODPROVEEDOR = " & codproveedor & " ORDER BY N.DESNOMBRECONTACTO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtContacto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try


        Return dtContacto
    End Function


    ''' <summary>
    ''' Performs the same insert as Insertar and also stores NROTIMBRADO, EXENTO and, when given,
    ''' VALIDEZ.
    ''' </summary>
    Public Function InsertarCOPIA(ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String,
                             ByVal dni As String, ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String,
                             ByVal codciudad As String, ByVal codzona As String, ByVal telefono As String,
                             ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String,
                             ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String,
                             ByVal plazoentrega As String, ByVal cantidaddias As String, ByVal codUsuario As Long, ByVal Timbrado As String, ByVal validez As String,
                             ByVal Exento As Boolean, ByVal codEmpresa As Long) As Boolean

        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If

        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If

        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        ' Exento becomes 1 or 0 in the shared auxExento field, which is then written into the SQL
        ' text.
        If Exento = True Then
            auxExento = 1
        ElseIf Exento = False Then
            auxExento = 0
        End If


        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DECLARE @CODIGO AS NUMERIC(18) " &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODPROVEEDOR), 0) + 1 FROM PROVEEDOR WITH (UPDLOCK, HOLDLOCK)) " &
                  "INSERT INTO PROVEEDOR(CODPROVEEDOR, NUMPROVEEDOR, NOMBRE, APELLIDO, " &
                  "NUMCEDULA, RUC, DIRECCION, CODZONA, CODCIUDAD, " &
                  "TELEFONO, CELULAR, FAX, EMAIL, WEB, CODPLANCUENTA, " &
                  "OBSERVACION, CODCOMPROBANTE,CODCONDICION,CODPLANCUENTACHEQUE, PLAZOENTREGA,CANTIDADDIAS, BENEFICIARIO, CODUSUARIO," &
                  "NROTIMBRADO, VALIDEZ, EXENTO, CODEMPRESA, FECGRA) " &
                  "VALUES(@CODIGO, @NUMPROVEEDOR, @NOMBRE, @APELLIDO, @NUMCEDULA, @RUC, @DIRECCION, @CODZONA, @CODCIUDAD, " &
                  " @TELEFONO, @CELULAR, @FAX, @EMAIL, @WEB, @CODPLANCUENTA, @OBSERVACION, "
            If codcomprobante = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcomprobante & ", "
            End If

            If codcondicion = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcondicion & ", "
            End If


            ' VALIDEZ is inserted as NULL here, and the optional UPDATE below fills it.
            sql = sql & " @CODPLANCUENTACHEQUE, @PLAZOENTREGA, @CANTIDADDIAS, @BENEFICIARIO," & codUsuario & ",  @NROTIMBRADO, " & " Null , " & auxExento & "," & codEmpresa & ",GETDATE())"

            ' The second statement runs in the same batch and transaction and finds the new row
            ' through @CODIGO, which is still in scope. In Visual Basic, Nothing compares equal to
            ' "", so a missing validez counts as empty and the column stays NULL.
            If validez <> "" Then
                sql = sql & vbCrLf & " UPDATE PROVEEDOR SET VALIDEZ = @VALIDEZ WHERE CODPROVEEDOR = @CODIGO "
            End If

            cmd.Parameters.Clear()
            AgregarParametro("@NUMPROVEEDOR", numproveedor)
            AgregarParametro("@NOMBRE", nombre)
            AgregarParametro("@APELLIDO", apellido)
            AgregarParametro("@NUMCEDULA", dni)
            AgregarParametro("@RUC", ruc)
            AgregarParametro("@DIRECCION", direccion)
            AgregarParametro("@TELEFONO", telefono)
            AgregarParametro("@CELULAR", celular)
            AgregarParametro("@FAX", fax)
            AgregarParametro("@EMAIL", mail)
            AgregarParametro("@WEB", web)
            AgregarParametro("@OBSERVACION", obs)
            AgregarParametro("@BENEFICIARIO", beneficiario)
            AgregarParametro("@NROTIMBRADO", Timbrado)
            AgregarParametroNumerico("@CODZONA", codzona)
            AgregarParametroNumerico("@CODCIUDAD", codciudad)
            AgregarParametroNumerico("@CODPLANCUENTA", codcuenta)
            AgregarParametroNumerico("@CODPLANCUENTACHEQUE", codcuentach)
            AgregarParametroNumerico("@PLAZOENTREGA", plazoentrega)
            AgregarParametroNumerico("@CANTIDADDIAS", cantidaddias)
            ' @VALIDEZ is added only when the batch refers to it. It is sent as text, so SQL
            ' Server must convert the string to the column type. If that conversion fails, it
            ' throws and the whole insert is rolled back.
            If validez <> "" Then
                AgregarParametro("@VALIDEZ", validez)
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            oAuditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarProveedor")
            Catch ex2 As Exception
                If (myTrans.Connection Is Nothing) = False Then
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
    ''' Performs the same update as Modificar and also writes NROTIMBRADO, EXENTO and VALIDEZ.
    ''' </summary>
    Public Function ModificarCOPIA(ByVal codigo As Long, ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String,
                              ByVal dni As String, ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, ByVal codzona As String,
                              ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String,
                              ByVal codcuenta As String, ByVal obs As String, ByVal plazoentrega As String, ByVal cantidaddias As String,
                              ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                   ByVal Timbrado As String, ByVal validez As String, ByVal Exento As Boolean) As Boolean

        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If
        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If

        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        If Exento = True Then
            auxExento = 1
        ElseIf Exento = False Then
            auxExento = 0
        End If


        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' VALIDEZ is first set to NULL, so a call with an empty validez clears any stored
            ' value. A non-empty value is applied again by the second UPDATE below.
            sql = "UPDATE PROVEEDOR SET  NOMBRE = @NOMBRE, APELLIDO = @APELLIDO, " &
                  " NUMCEDULA = @NUMCEDULA , RUC = @RUC, DIRECCION = @DIRECCION, " &
                  " CODZONA = @CODZONA , CODCIUDAD = @CODCIUDAD, " &
                  " TELEFONO = @TELEFONO, CELULAR = @CELULAR, " &
                  " FAX = @FAX, EMAIL = @EMAIL, WEB = @WEB, BENEFICIARIO = @BENEFICIARIO, " &
                  " CODPLANCUENTA = @CODPLANCUENTA, OBSERVACION = @OBSERVACION, CODUSUARIO = " & codUsuario & ", " &
                  "NROTIMBRADO = @NROTIMBRADO, VALIDEZ = NULL, EXENTO = " & auxExento & ", "


            If codcondicion <> 0 Then
                sql = sql & " CODCONDICION= " & codcondicion & " , "
            Else
                sql = sql & " CODCONDICION= NULL , "
            End If
            If codcomprobante <> 0 Then
                sql = sql & " CODCOMPROBANTE = " & codcomprobante & " ,"
            Else
                sql = sql & " CODCOMPROBANTE = NULL,"
            End If
            sql = sql & " CODPLANCUENTACHEQUE= @CODPLANCUENTACHEQUE, " &
                        " PLAZOENTREGA= @PLAZOENTREGA , CANTIDADDIAS = @CANTIDADDIAS, CODEMPRESA = " & codEmpresa & ", FECGRA = GETDATE() " &
                        " WHERE CODPROVEEDOR = " & codigo & ""

            ' Both UPDATEs run in one command and one transaction. If the second statement fails,
            ' the first is rolled back too, so the row is never committed with VALIDEZ cleared by
            ' mistake.
            If validez <> "" Then
                sql = sql & vbCrLf & " UPDATE PROVEEDOR SET VALIDEZ = @VALIDEZ" &
                            " WHERE CODPROVEEDOR = " & codigo & " "
            End If

            cmd.Parameters.Clear()
            AgregarParametro("@NOMBRE", nombre)
            AgregarParametro("@APELLIDO", apellido)
            AgregarParametro("@NUMCEDULA", dni)
            AgregarParametro("@RUC", ruc)
            AgregarParametro("@DIRECCION", direccion)
            AgregarParametro("@TELEFONO", telefono)
            AgregarParametro("@CELULAR", celular)
            AgregarParametro("@FAX", fax)
            AgregarParametro("@EMAIL", mail)
            AgregarParametro("@WEB", web)
            AgregarParametro("@BENEFICIARIO", beneficiario)
            AgregarParametro("@OBSERVACION", obs)
            AgregarParametro("@NROTIMBRADO", Timbrado)
            AgregarParametroNumerico("@CODZONA", codzona)
            AgregarParametroNumerico("@CODCIUDAD", codciudad)
            AgregarParametroNumerico("@CODPLANCUENTA", codcuenta)
            AgregarParametroNumerico("@CODPLANCUENTACHEQUE", codcuentach)
            AgregarParametroNumerico("@PLAZOENTREGA", plazoentrega)
            AgregarParametroNumerico("@CANTIDADDIAS", cantidaddias)
            ' Added only when the second UPDATE is present, matching the condition used to build
            ' the SQL above.
            If validez <> "" Then
                AgregarParametro("@VALIDEZ", validez)
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            oAuditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarProveedor")
            Catch ex2 As Exception
                If (myTrans.Connection Is Nothing) = False Then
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


End Class
